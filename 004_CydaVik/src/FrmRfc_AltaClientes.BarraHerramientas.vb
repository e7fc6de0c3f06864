' Toolbar handlers for the client RFC registration form: new, save, delete, query, the online
' portal and the help PDF. Each handler hands its work to a form procedure and puts the focus back
' on the client code box. Save, query and help show any exception in a message box, while New
' ignores it. Delete runs two guards before anything is removed: it refuses rows whose RFC holds a
' reserved status text, and it refuses clients that have already been invoiced.
Imports System.IO
Imports System.Data.SqlClient

Partial Public Class FrmRfc_AltaClientes
    Inherits System.Windows.Forms.Form

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Clears the form for a new entry.
            Proceso_cancelar()
            txtCli.Focus()

            Cursor.Current = Cursors.Default
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Try
            Cursor.Current = Cursors.WaitCursor

            ' When validation fails, nothing is saved.
            If Valida_Rfc() = False Then Exit Sub

            Proceso_grabar()
            txtCli.Focus()

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message.ToString())

        End Try

    End Sub

    Private Sub BorrarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton1.Click
        ' These status values mark special records rather than real taxpayer RFCs, so they can
        ' never be deleted.
        If txtRfc.Text = "ZFACTURA" Or txtRfc.Text = "CANCELADA" Or txtRfc.Text = "NO TIMBRADA" Then
            MessageBox.Show("No se permite borrar este registro", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The invoice lookup reports its result through the shared flag bolFac, so this call must
        ' come before the flag is tested.
        Leer_CdxFactura()
        If bolFac = True Then
            MessageBox.Show("No se permite la baja de este cliente " & vbCr & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " & ctxtNombre.Text.Trim _
                            & vbCr & "porque tiene movimientos. Ya le fué facturado. ", "No Autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub

        End If

        Try
            Proceso_borrar()
            txtCli.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())

        End Try

    End Sub

    Private Sub ConsultarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarToolStripButton.Click
        Try
            Cursor.Current = Cursors.WaitCursor

            Proceso_consultarClientes()


            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message.ToString())

        End Try

    End Sub

    Private Sub PortalToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortalToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        ' Starting a URL opens it in the default browser.
        System.Diagnostics.Process.Start("http://www.sat.gob.mx/")
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AyudaToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AyudaToolStripButton1.Click
        ' The path is joined from shared folder strings with no separators added, so each part
        ' must supply its own.
        strPdf = strPF & strDirSie & strDirFac & "\Ins_ConsultarRfcEnSAT.pdf"

        Try
            proProc = New System.Diagnostics.Process
            proProc.StartInfo.FileName = strPdf
            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal

            proProc.Start()

            ' Close frees only the Process object; the PDF viewer stays open.
            proProc.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        End Try
    End Sub


End Class
