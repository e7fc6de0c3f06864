Partial Class DetalleImpuestos
End Class
