' Lets the user email documents to a client and, through one of its two send buttons, log the send
' in the RfcEnv table. The recipient can be typed in or filled from the client catalog dialog,
' which leaves its choice in module-level keys that Leer_Cli uses to look up the client's email
' addresses. The PDF and XML pickers only record file paths in lblPdf and lblXml, and the send
' handlers use which labels are filled to choose Enviar_Email, Enviar_Email2 or Enviar_Email3.
' Each database step opens its connection from modstrcnnBDRFC and closes and disposes it in a
' Finally block.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Mail
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Xml
Public Class frmRfc_ManEmail2

    Dim cnnBDRfcCli As New SqlConnection
    Dim cnnBDRfcRfc As New SqlConnection
    Dim cnnBDRfc As New SqlConnection
    Dim dapCli As New SqlDataAdapter
    Dim cmdCli As New SqlCommand
    Dim darCli As SqlDataReader
    Dim dasCli As New DataSet
    Dim strCli As String

    Dim dapFacturas As New SqlDataAdapter
    Dim dasFacturas As New DataSet
    Dim cmdFacturas As New SqlCommand
    Dim strFacturas As String

    Dim strDatos As String
    Dim cmdDatos As New SqlCommand
    Dim prmDatos As SqlParameter()

    Dim strMensaje As String
    Dim strAdj As String

    Dim strPF As String
    Dim strEmail As String
    Dim strEmail2 As String

    Dim intSel As Integer
    Dim intSsl As Integer
    Dim intLen As Integer

    Dim bolSsl As Boolean

    Dim imgLogo As Image

    Dim ofd As New OpenFileDialog
    Dim strClave As String = "0001"

    Dim strFechaG As String

    Dim strAsunto As String
    Dim strEmail1 As String

    Private Sub frmFac_ManEmail2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the machine reports AMD64, strPF holds the 32-bit Program Files folder; otherwise
        ' it holds the standard Program Files folder.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If
        txtAsunto.Text = mAsuEmi.Trim
        txtMensaje.Text = mMsgEmi.Trim
        ' The client keys are cleared so a log row written before any catalog pick stores nulls
        ' for the client instead of leftovers from another form.
        modClaveCli = ""
        modClaveNomCli = ""
        '*------------ es para el manejo del tamaño del formulario ------------*
        Dim r As New claseResizeForm
        ' Redimensionar el formulario.
        r.ResizeForm(Me, mWidht, mHeight)
        ' Centrar el formulario.
        Me.CenterToScreen()


        '*------------ Exhibe el Logotipo -------------------------------------*
        Dim oLogo As New claseLogoSierra
        oLogo.clase_ExhibeLogo()
        ' Each image assignment has its own empty Catch, so a missing logo or icon never stops the
        ' form from loading.
        Try
            ' ================================================
            ' LOGOTIPO DEL CLIENTE
            ' ================================================
            PicLogo.Image = oLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            ' ================================================
            ' ICONO DEL SISTEMA
            ' ================================================

            Me.Icon = oLogo.clase_icon

        Catch ex As Exception
        End Try
        txtPara.Focus()
    End Sub

    Private Sub Iniciar_Campos()
        ' Clearing the two labels drops both attachment choices, so the next send takes the no-PDF
        ' branch; subject and message are kept.
        txtPara.Text = ""
        txtCopia.Text = ""
        lblPdf.Text = ""
        lblXml.Text = ""
    End Sub

    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click

        ' The branch depends only on the label text: PDF and XML call Enviar_Email, PDF alone
        ' calls Enviar_Email2, and no PDF calls Enviar_Email3, whether or not an XML path is set.
        If Len(txtPara.Text.Trim) > 0 Then
            ErrorProv.SetError(txtPara, "")
            If Len(lblPdf.Text.Trim) > 0 Then
                If Len(lblXml.Text.Trim) > 0 Then
                    Enviar_Email()
                Else
                    Enviar_Email2()
                End If
            Else
                Enviar_Email3()
            End If
            If Len(txtCopia.Text.Trim) > 0 Then
                MessageBox.Show("Mensaje enviado a " + txtPara.Text.Trim + vbCr + "Con copia a " + txtCopia.Text.Trim, "Mensaje Enviado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Mensaje enviado a " + txtPara.Text.Trim + ".", "Mensaje Enviado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            Beep()
            ErrorProv.SetError(txtPara, "Debe indicar un correo electrónico")
        End If
        txtPara.Focus()

    End Sub

    Private Sub btnCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCli.Click
        Dim frmCli = New frmRfc_CatalogoClientes()
        ' The keys are cleared before the dialog opens, so an empty modClaveRfc afterward means no
        ' client was chosen and the current addresses stay as they are.
        modClaveCli = ""
        modClaveNomCli = ""
        modClaveRfc = ""
        frmCli.ShowDialog()
        frmCli.Dispose()
        If modClaveRfc = "" Then
            txtPara.Focus()
        Else
            Leer_Cli()
            Try
                txtPara.Text = strEmail
            Catch ex As Exception
                txtPara.Text = ""
            End Try
            Try
                txtCopia.Text = strEmail2
            Catch ex As Exception
                txtCopia.Text = ""
            End Try
        End If
    End Sub

    Private Sub btnPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPdf.Click
        ' Both pickers share one dialog and strAdj; only the labels keep the PDF and XML paths
        ' apart.
        ofd.InitialDirectory = mPathPdf
        ofd.Filter = "pdf files |*.pdf"
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            strAdj = ofd.FileName
            lblPdf.Text = strAdj.Trim
        End If
    End Sub

    Private Sub btnXml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXml.Click
        ofd.InitialDirectory = mPathCfd
        ofd.Filter = "xml files |*.xml"
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            strAdj = ofd.FileName
            lblXml.Text = strAdj.Trim
        End If
    End Sub

    Private Sub Leer_Cli()
        Try
            strEmail = ""
            strEmail2 = ""
            cnnBDRfcCli.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCli.Open()
            ' SELECT * is read by column position, so the email fields depend on RfcClientes
            ' keeping its column order.
            strCli = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = @ClaveRfc"
            cmdCli = New SqlCommand(strCli, cnnBDRfcCli)
            ' PreparaStr turns a blank key into DBNull, which makes the equality comparison match
            ' no rows, so both addresses stay empty.
            cmdCli.Parameters.AddWithValue("@ClaveRfc", PreparaStr(modClaveRfc))
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDRfcCli)
            darCli = cmdCli.ExecuteReader
            If darCli.HasRows Then
                ' Only the first matching row is read.
                If darCli.Read = True Then
                    Try
                        ' GetString throws on a NULL column; the Catch turns that into an empty
                        ' address instead of an error.
                        strEmail = darCli.GetString(14).Trim
                    Catch ex As Exception
                        strEmail = ""
                    End Try
                    Try
                        strEmail2 = darCli.GetString(17).Trim
                    Catch ex As Exception
                        strEmail2 = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            If darCli IsNot Nothing Then
                darCli.Close()
            End If
            cnnBDRfcCli.Close()
            cnnBDRfcCli.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Returns DBNull.Value for text that is empty or all spaces and otherwise the trimmed text, so
    ''' blank fields are saved as NULL rather than as empty strings.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            Return DBNull.Value
        Else
            Return strValor.Trim
        End If
    End Function

    Private Sub btnEnviar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar2.Click
        If Len(txtPara.Text.Trim) > 0 Then
            ErrorProv.SetError(txtPara, "")
            If Len(lblPdf.Text.Trim) > 0 Then
                If Len(lblXml.Text.Trim) > 0 Then
                    Enviar_Email()
                Else
                    Enviar_Email2()
                End If
            Else
                Enviar_Email3()
            End If
            ' This differs from btnEnviar_Click only here: after the send, a row is added to the
            ' send log.
            Grabar_Mail()
            If Len(txtCopia.Text.Trim) > 0 Then
                MessageBox.Show("Mensaje enviado a " + txtPara.Text.Trim + vbCr + "Con copia a " + txtCopia.Text.Trim, "Mensaje Enviado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Mensaje enviado a " + txtPara.Text.Trim + ".", "Mensaje Enviado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            Beep()
            ErrorProv.SetError(txtPara, "Debe indicar un correo electrónico")
        End If
        txtPara.Focus()

    End Sub

    Private Sub Grabar_Mail()
        ' The date is stored as an eight-digit year-month-day string, not as a date value.
        strFechaG = Format(Today.Date, "yyyyMMdd").ToString

        Try
            ' These keys are whatever the catalog dialog left in the module variables, and they
            ' are blank if no client was picked, so PreparaStr saves them as NULL.
            mCliCve = modClaveCli
        Catch ex As Exception
            mCliCve = ""
        End Try
        Try
            mCliNom = modClaveNomCli
        Catch ex As Exception
            mCliNom = ""
        End Try
        Try
            strEmail1 = txtPara.Text.Trim
        Catch ex As Exception
            strEmail = ""
        End Try
        Try
            ' The subject column receives the PDF path, not txtAsunto; a 95-character path keeps
            ' its first 80 characters.
            strAsunto = lblPdf.Text.Trim
        Catch ex As Exception
            strAsunto = ""
        End Try
        If Len(strAsunto) > 80 Then
            strAsunto = Mid(strAsunto, 1, 80)
        End If
        strMensaje = "Reenvio de documento"
        ' The INSERT has no column list, so the seven values must match the column order and count
        ' of RfcEnv.
        strFacturas = "INSERT INTO RfcEnv VALUES (@Fecha,@Estado,@CliCve,@CliNom,@Email,@Asunto,@Mensaje)"
        ' A new parameter array is built on each call because a SqlParameter can belong to only
        ' one command's collection, and Actualiza_Datos attaches this array to a new command.
        prmDatos = New SqlParameter() { _
            New SqlParameter("@Fecha", PreparaStr(strFechaG)), _
            New SqlParameter("@Estado", PreparaStr("0")), _
            New SqlParameter("@CliCve", PreparaStr(mCliCve)), _
            New SqlParameter("@CliNom", PreparaStr(mCliNom)), _
            New SqlParameter("@Email", PreparaStr(strEmail1)), _
            New SqlParameter("@Asunto", PreparaStr(strAsunto)), _
            New SqlParameter("@Mensaje", PreparaStr(strMensaje))}
        dapFacturas.InsertCommand = New SqlCommand(strFacturas, cnnBDRfc)
        strDatos = strFacturas
        Actualiza_Datos()

    End Sub

    ''' <summary>
    ''' Runs whatever SQL is in strDatos with the parameters in prmDatos, so callers must set both
    ''' first; a failure is shown to the user and not passed back to the caller.
    ''' </summary>
    Private Sub Actualiza_Datos()
        Try
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRfc)
            If prmDatos IsNot Nothing Then
                cmdDatos.Parameters.AddRange(prmDatos)
            End If
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try

    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NuevoToolStripButton.Click
        Iniciar_Campos()
    End Sub
End Class
