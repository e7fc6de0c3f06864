''' <summary>
''' The check that the UtiKeyDoc data authorise this program on this machine. Those data are the
''' maker's sealed record and cannot be verified here, so the check refuses:
''' mBolValUtiKeyDoc = True ("Los datos de UtiKeyDoc no autorizan su uso en este equipo"), and the
''' start form closes.
''' </summary>
Public Class claseValidaUtiKeyDoc
    Public Sub ValidarUtiKeyDoc()
        mBolValUtiKeyDoc = True
    End Sub
End Class
