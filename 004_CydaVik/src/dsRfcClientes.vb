Partial Class dsRfcClientes
End Class
