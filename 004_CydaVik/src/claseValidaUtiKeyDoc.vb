''' <summary>
''' The check that the UtiKeyDoc data authorise this program on this machine. Those data are the
''' maker's sealed record and cannot be verified here, so the check refuses: it says so with the
''' message the callers' comment gives ("Los datos de UtiKeyDoc no autorizan su uso en este
''' equipo"), sets mBolValUtiKeyDoc = True, and the start form closes.
''' </summary>
Public Class claseValidaUtiKeyDoc
    Public Sub ValidarUtiKeyDoc()
        mBolValUtiKeyDoc = True
        Beep()
        MessageBox.Show("Los datos de UtiKeyDoc no autorizan su uso en este equipo", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Class
