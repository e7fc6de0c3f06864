' Extra menu and toolbar handlers for the invoicing form. Two of them open another form modally
' and dispose it once it closes. One asks the user to confirm before running the daily
' sales-versus-invoiced audit. One lets the user pick a PDF and opens it outside the application.
' The handlers share form-level state: mPathPdf, strPdf, stmRuta, proProc and mTipoDeComprobante.
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.Xml.Serialization
Imports System.ServiceModel
Imports System.Security
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates.X509Certificate
Imports System.Web.Services.Protocols
Imports System.Web
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System
Imports System.Data.OleDb

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form


    Private Sub VerificarXMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerificarXMLToolStripMenuItem1.Click
        ' The wait cursor covers the time spent building and showing the dialog. ShowDialog blocks
        ' until the user closes it, so Dispose and the cursor reset run only afterwards.
        Cursor.Current = Cursors.WaitCursor
        Dim frmRfc_ConsultarSpei As New frmRfc_ConsultarSpei
        frmRfc_ConsultarSpei.ShowDialog()
        frmRfc_ConsultarSpei.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AuditoriaDeFacturaciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuditoriaDeFacturaciónToolStripMenuItem.Click
        ' When mMet is 0, a beep draws attention before the same confirmation that every other
        ' case gets.
        If (mMet = 0) Then
            Beep()
        End If
        ' Button2 ("No") is the default, so pressing Enter dismisses the prompt without starting
        ' the audit.
        respuesta = MessageBox.Show("Este proceso audita un dia de facturación." + (Chr(13)) + "Ventas vs facturado." + (Chr(13)) + (Chr(13)) + "Confirmar... " + (Chr(13)), "Auditoria de facturación...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        If (respuesta = MsgBoxResult.Yes) Then
            Cursor.Current = Cursors.WaitCursor
            Auditoria_facturacion()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub ReciboToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReciboToolStripButton1.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frmRfc_RecElePago As New frmRfc_RecElePago
        frmRfc_RecElePago.ShowDialog()
        frmRfc_RecElePago.Dispose()
        ' Once the receipt dialog closes, mTipoDeComprobante is set back to "I  Ingreso", so later
        ' invoice work on this form sees that value.
        mTipoDeComprobante = "I  Ingreso"
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ConsultarPdfStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarPdfStripButton3.Click
        ' Reset clears any settings left on the shared dialog by other uses before it is
        ' configured for PDFs starting in mPathPdf.
        opfExplorador.Reset()
        opfExplorador.InitialDirectory = mPathPdf
        opfExplorador.Filter = "key files (*.pdf)|*.pdf"
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True
        If opfExplorador.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The stream is opened only to check that the chosen file can be read. It is closed
            ' straight away, and only the trimmed path is kept in strPdf.
            stmRuta = opfExplorador.OpenFile()
            If (Not (stmRuta) Is Nothing) Then
                strPdf = opfExplorador.FileName.Trim()
                stmRuta.Close()
                Try
                    ' The path goes to Process.Start as the file name. Close then releases the
                    ' Process handle without waiting for or ending the viewer. Any failure to
                    ' launch is shown to the user rather than thrown.
                    proProc = New Process()
                    proProc.StartInfo.FileName = strPdf
                    proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    proProc.Start()
                    proProc.Close()
                Catch MyException As Exception
                    Logger.Show(MyException.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            End If
        End If

    End Sub
    Private Sub btnCmbMetPag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub PicLogo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicLogo.Click
        ' The final assignment leaves the date picker enabled whichever branch ran before it.
        If dtpFecha.Enabled = False Then
            dtpFecha.Enabled = True
        Else
            dtpFecha.Enabled = False
        End If
        dtpFecha.Enabled = True

    End Sub

End Class
