' This part of frmKio_Web writes a list of accounting entries through InsertCntCdx, one entry at a
' time, and closes the form from a picture click after checking a typed key. The click does
' nothing while BGWFacSem is running. MovimientoContable holds the data for one entry.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Mail
Imports System.Data.Common
Imports System.Security.Cryptography
Imports System.Net.Security
Imports System.Data.SqlClient
Imports System.Web.Services.Protocols

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    Private Sub InsertarMovimientos(ByVal lista As List(Of MovimientoContable), ByVal strClave As String, ByVal mUuid As String, ByVal rfcBen As String)
        ' Every entry gets the same strClave, mUuid and rfcBen and a final argument of 1; an empty
        ' list writes nothing. The parameter mUuid hides the module field of the same name inside
        ' this method.
        For i = 0 To lista.Count - 1
            InsertCntCdx(strClave, lista(i).Cuenta, lista(i).Nombre, lista(i).Descripcion, lista(i).Referencia, lista(i).Cargo, lista(i).Abono, mUuid, rfcBen, 1)
        Next
    End Sub
    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        If BGWFacSem.IsBusy Then Return
        ' Both branches end with Exit Do, so the loop runs only once.
        Do
            strPsw = InputBox("", "Clave de acceso para cerrar...")

            If strPsw = "<CLAVE_CIERRE>" Then
                Me.Close()
                Exit Do
            Else
                ' When mMet equals 1, a wrong key is ignored without showing any message.
                If mMet <> 1 Then
                    MessageBox.Show("Contraseña inválida", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Exit Do
            End If
        Loop
    End Sub

    Private Class MovimientoContable
        Public Cuenta As String
        Public Nombre As String
        Public Descripcion As String
        Public Referencia As String
        Public Cargo As Decimal
        Public Abono As Decimal
    End Class
End Class
