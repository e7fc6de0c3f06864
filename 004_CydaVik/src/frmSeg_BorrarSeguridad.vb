Imports System.Data.SqlClient

''' <summary>
''' Depura la bitácora de seguridad (RfcSeguridad): borra los registros hasta la fecha indicada
''' (ese día incluido), después de confirmarlo, y deja constancia del borrado en la misma bitácora.
''' </summary>
Public Class frmSeg_BorrarSeguridad

    Private Sub frmSeg_BorrarSeguridad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The cutoff date starts one month before today, so pressing Borrar without changing it
        ' keeps only the last month of records.
        dtpFechaFin.Value = Today.AddMonths(-1)

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        Try
            ' Any failure while setting the icon is ignored, so the form still opens without it.
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        Dim strFecha As String = Format(dtpFechaFin.Value, "dd/MM/yyyy")
        ' No is the default button, so pressing Enter cancels the delete instead of confirming it.
        If MessageBox.Show("Desea borrar la bitácora de seguridad hasta el " & strFecha & "?", "Aviso!", _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Exit Sub
        End If

        Dim intBorrados As Integer
        Cursor.Current = Cursors.WaitCursor
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                Using cmdSeg As New SqlCommand("DELETE FROM RfcSeguridad WHERE RfcSeguridad_Fecha < @FechaFin", cnnBDRFC)
                    ' The query uses "<" against the day after the chosen date, so the whole
                    ' chosen day is deleted. For example, choosing 15/03 deletes everything before
                    ' 16/03 00:00, including a record from 15/03 23:59.
                    cmdSeg.Parameters.Add("@FechaFin", SqlDbType.DateTime).Value = dtpFechaFin.Value.Date.AddDays(1)
                    cnnBDRFC.Open()
                    intBorrados = cmdSeg.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            ' If the delete fails, no log entry is written and the form stays open so the user can
            ' retry.
            Cursor.Current = Cursors.Default
            MessageBox.Show("Error al borrar: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Cursor.Current = Cursors.Default

        ' The log entry is written only after the delete. It therefore carries the real count and
        ' is never removed by this same delete.
        strTipo = "B"
        strActividad = "Baja: Seguridad hasta " & strFecha & ", " & intBorrados & " registros"
        Registra_seguridad()
        MessageBox.Show("Registros borrados: " & intBorrados, "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.Close()
    End Sub

End Class
