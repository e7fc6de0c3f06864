' Handles cancelling a stamped invoice. It finds an optional related invoice by searching up to
' three databases in turn, then sends a cancellation request built from the invoice UUID and the
' chosen relation type to an external service. The service's XML reply is reduced to status codes
' and messages, which callers can record in RfcCanc along with the request and raw response.
' Separate steps mark RfcCardex rows, queue a notification in RfcEnv and reset accounting entries.
' Most methods share state through form-level fields rather than parameters, so values such as
' mUuidRel, statusCanc and strMsgTim must be set by one method before another reads them.
#Region "Imports"
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Xml
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ZXing
Imports ZXing.Common
Imports ZXing.Rendering
Imports ZXing.QrCode
#End Region

Partial Public Class frmRfc_CancelarFactura
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblRfc As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtFactura As System.Windows.Forms.TextBox
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents txtCli As System.Windows.Forms.Label
    Friend WithEvents lblFeSer As System.Windows.Forms.Label
    Friend WithEvents lstResult As System.Windows.Forms.ListBox
    Friend WithEvents lblMon As System.Windows.Forms.Label
    Friend WithEvents lblImporteTexto As System.Windows.Forms.Label
    Friend WithEvents cmbTipRel As System.Windows.Forms.ComboBox
    Friend WithEvents txtFacCxc As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider

    ' *************************************************************************************************
    ' Declara conexión con la base de datos
    ' *************************************************************************************************
    Private cnnBDRFC As SqlConnection
    ''' <summary>
    ''' Used only by Leer_FacRel, which points it at one of three databases according to intFacBD
    ''' and closes and disposes it after each lookup.
    ''' </summary>
    Private cnnBDRFCfactura As SqlConnection
    ' *************************************************************************************************
    ' Declara el acceso a la BD por medio de comandos
    ' *************************************************************************************************
    Private dapFacturas As SqlDataAdapter
    ''' <summary>
    ''' SQL text for the RfcEnv insert, built in Grabar_Mail and handed to Actualiza_datos through
    ''' strDatos.
    ''' </summary>
    Private strFacturas As String
    ''' <summary>
    ''' Statement that Actualiza_datos runs; callers must assign it immediately before calling.
    ''' </summary>
    Private strDatos As String
    Private cmdDatos As SqlCommand
    Private dapFactura As SqlDataAdapter
    Private cmdFactura As SqlCommand
    Private dasFactura As DataSet
    Private darFactura As SqlDataReader
    Private strFacturaX As String
    Private dapCdx As SqlDataAdapter
    Private dasCdx As DataSet
    Private davCdx As DataView
    Private strCdx As String
    Private intI As Integer
    Private bolExisteRegistro As Boolean
    ''' <summary>
    ''' Selects which dialog Exhibe_mensaje shows (1 = confirm cancellation, 2 = related-record
    ''' warning).
    ''' </summary>
    Private intMensaje As Integer
    ''' <summary>
    ''' Holds the Yes/No result of the confirmation dialog in Exhibe_mensaje.
    ''' </summary>
    Private Respuesta
    ''' <summary>
    ''' Value written into RfcCardex_StatusFac by Proceso_CancelarCardex.
    ''' </summary>
    Private strCero As String
    Private strEmail1 As String
    Private dr1 As DataRow
    Private strFechaG As String
    Private strAsunto As String
    Private strMensaje As String
    Private decTca As Decimal
    Private strMsgTim As String
    Private CertificadoPac As String
    Private ClaveCertPac As String
    ''' <summary>
    ''' Set to True by CancelarSf only when the first two status elements of the reply both read
    ''' "200".
    ''' </summary>
    Private bolTimbrar As Boolean
    ''' <summary>
    ''' Connection string for the second database searched by Leer_FacRel (intFacBD = 1) and tested
    ''' by PruebaConexion_BDRfcAnt.
    ''' </summary>
    Private strcnnBDRfcAnt As String
    ''' <summary>
    ''' Connection string for the third database searched by Leer_FacRel (intFacBD = 2) and tested
    ''' by PruebaConexion_BDRfcAnt2.
    ''' </summary>
    Private strcnnBDRfcAnt2 As String
    Private strTipRel As String
    Private strUuid As String
    ''' <summary>
    ''' Related invoice number typed in txtFacCxc; 0 when the text is not a valid integer.
    ''' </summary>
    Private intFacRel As Integer
    Private intFac As Integer
    ''' <summary>
    ''' Index of the database Leer_FacRel queries: 0 = main, 1 = strcnnBDRfcAnt, 2 =
    ''' strcnnBDRfcAnt2.
    ''' </summary>
    Private intFacBD As Integer
    ''' <summary>
    ''' Set by Leer_FacRel when the lookup returned a row; drives the fallback search in
    ''' txtFacCxc_KeyDown.
    ''' </summary>
    Private bolExisteFac As Boolean
    ''' <summary>
    ''' When False, txtFacCxc_KeyDown never searches the second or third database.
    ''' </summary>
    Private bolCnxBDRfcAnt As Boolean
    Private bolCnxBDRfcAnt2 As Boolean
    ''' <summary>
    ''' Unmodified reply from the cancellation service, kept before CancelarSf strips the wrapper
    ''' element.
    ''' </summary>
    Private strRespXML As String
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    'Declaracion para Cancelar factura Sellada
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Private strEnvio As String

    ''' <summary>
    ''' Series of the related invoice as read by Leer_FacRel, trimmed; empty when the column cannot
    ''' be read.
    ''' </summary>
    Private strSerRel As String
    ''' <summary>
    ''' Nullable so an absent related date can be written as NULL by InsertNewCancel.
    ''' </summary>
    Private datFacRel As Date?
    ''' <summary>
    ''' statusUUID value from the last reply; it is not reset at the start of CancelarSf, so it
    ''' keeps the previous value if parsing fails before it is read.
    ''' </summary>
    Private statusUUIDCanc As String
    ''' <summary>
    ''' Reset to 0 on each CancelarSf call, set to 1 when both status values are "200", then to 2
    ''' when statusUUID is "211", which overrides 1.
    ''' </summary>
    Private statusCanc As Integer

    ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Public Shared Sub AddWatermarkImage(ByVal sourceFile As String, ByVal outputFile As String, ByVal watermarkImage As String)
        ' Stamps one image, centred, over every page of sourceFile and writes the result to
        ' outputFile.
        Dim reader As PdfReader = Nothing
        Dim viewRect As iTextSharp.text.Rectangle
        Dim stamper As PdfStamper = Nothing
        Dim fs As IO.FileStream = Nothing
        Dim img As iTextSharp.text.Image = Nothing
        Dim cb As PdfContentByte = Nothing
        Dim i As Integer = 0
        Dim np As Integer
        Try
            reader = New PdfReader(sourceFile)

            ' The centre point comes from page 1 alone, including its rotation, and is reused for
            ' every page; pages of another size get the image at the same absolute position.
            viewRect = reader.GetPageSizeWithRotation(1)

            fs = New IO.FileStream(outputFile, IO.FileMode.Create)
            stamper = New PdfStamper(reader, fs)

            img = iTextSharp.text.Image.GetInstance(watermarkImage)

            ' Images larger than the page in either dimension are scaled down proportionally.
            ' Example: on a 600x800 page, a 1200x400 image becomes 600x200 and is placed at (0,
            ' 300).
            If img.Width > viewRect.Width OrElse img.Height > viewRect.Height Then
                img.ScaleToFit(viewRect.Width, viewRect.Height)
                Dim absX As Single = (viewRect.Width - img.ScaledWidth) / 2
                Dim absY As Single = (viewRect.Height - img.ScaledHeight) / 2
                img.SetAbsolutePosition(absX, absY)
            Else
                ' Smaller images keep their natural size. Example: 200x100 on a 612x792 page is
                ' placed at (206, 346).
                Dim absX As Single = (viewRect.Width - img.Width) / 2
                Dim absY As Single = (viewRect.Height - img.Height) / 2
                img.SetAbsolutePosition(absX, absY)
            End If

            np = reader.NumberOfPages

            For i = 1 To np

                ' Over-content draws on top of the existing page content, so the image covers text
                ' instead of sitting behind it.
                cb = stamper.GetOverContent(i)

                cb.AddImage(img)

            Next

            ' Closing the stamper writes the finished PDF to the stream; the reader is closed only
            ' after that.
            stamper.Close()
            reader.Close()
        Catch ex As Exception
            ' On failure, the partly written output and the source are released before the
            ' exception is raised again to the caller.
            If fs IsNot Nothing Then fs.Close()
            If reader IsNot Nothing Then reader.Close()
            Throw ex
        End Try

    End Sub

    Private Sub Proceso_CancelarCardex()

        Try

            ' Marks every cardex row for the invoice in txtFactura; the values are spliced into
            ' the SQL through PreparaStr.
            strCdx = "UPDATE RfcCardex " & _
                "SET RfcCardex_StatusFac = " & PreparaStr(strCero) & " " & _
                "WHERE RfcCardex_Factura = " & PreparaStr(txtFactura.Text)

            ' Assigning UpdateCommand does not execute anything; the statement actually runs in
            ' Actualiza_datos through strDatos.
            dapCdx.UpdateCommand = New SqlClient.SqlCommand(strCdx, cnnBDRFC)
            strDatos = strCdx
            Actualiza_datos()
            dapCdx.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Any intMensaje value other than 1 or 2 shows nothing and leaves Respuesta unchanged.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        ' Escoje mensaje a exhibir
        Select Case intMensaje
            Case 1
                ' Cancelar
                Respuesta = MessageBox.Show("Desea cancelar la factura?" + Chr(13) + _
                    Chr(13) + _
                    "Factura: " + txtFactura.Text + "  " + Mid(lblFecha.Text, 1, 10) + Chr(13) + _
                    "Cliente: " + lblRfc.Text.Trim + "  " + lblNombre.Text.Trim + Chr(13) + _
                    "Aviso: Una vez cancelada, ya no podrá recuperarla.", _
                    "Cuidado!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            Case 2
                ' Registro relacionado
                MessageBox.Show("El registro está relacionado", _
                    "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub

    Private Sub Actualiza_datos()

        Try
            ' Abre la conexion con la BD
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            ' Opening fails if cnnBDRFC is already open, so callers must not leave it open between
            ' calls.
            cnnBDRFC.Open()
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDRFC)

            ' Errors are shown in a message box and not rethrown, so callers cannot tell whether
            ' the statement ran.
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
            cnnBDRFC.Close()
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
        End Try
    End Sub

    Private Sub Grabar_Mail()

        ' Formatea fecha
        strFechaG = Format(Today.Date, "yyyyMMdd").ToString

        mCliCve = txtCli.Text
        mCliNom = lblNombre.Text.Trim
        Try
            ' If lblFecha cannot be cut, mFec keeps its previous value.
            mFec = Mid(lblFecha.Text, 1, 10)
        Catch ex As Exception

        End Try
        ' Subject key: series, invoice number, a space and the invoice date, e.g. "A" + "123" + "
        ' " + date.
        mFac = lblFeSer.Text.Trim + txtFactura.Text.Trim + " " + mFec


        ' Graba e-mail
        strAsunto = mFac + " CANCELADA"
        ' Positional insert with no column list, so the value order must match the RfcEnv table's
        ' column order; the second value is a literal "0".
        strFacturas = "INSERT INTO RfcEnv VALUES (" + _
            PreparaStr(strFechaG) + "," + _
            PreparaStr("0") + "," + _
            PreparaStr(mCliCve) + "," + _
            PreparaStr(mCliNom) + "," + _
            PreparaStr(strEmail1) + "," + _
            PreparaStr(strAsunto) + "," + _
            PreparaStr(strMensaje) + ")"
        dapFacturas.InsertCommand = New SqlClient.SqlCommand(strFacturas, cnnBDRFC)
        strDatos = strFacturas
        Actualiza_datos()
    End Sub
    Private Sub SolucionFactible()

        ' The service credentials are trimmed copies of mUsuPac and mPswPac, read by CancelarSf.
        CertificadoPac = mUsuPac.Trim
        ClaveCertPac = mPswPac.Trim
        lstResult.Items.Clear()

        ' Without a UUID the invoice was never stamped, so the service is not called and only
        ' strMsgTim is set.
        If mUuid = "" Then
            strMsgTim = "Esta factura no fué timbrada."
        Else
            CancelarSf()
        End If
    End Sub
    'Cancelar factura Sellada
    ' *******************************************************************************************************
    Public Function CancelarSf()
        bolTimbrar = False
        Dim resultXML As String
        Dim sifei As New SF_ConectorWS_TypeLib.Timbrar
        ' Declara e inicializa las interfaces de salida
        Dim retCancelxml As New XmlDocument


        Dim lin1 As String
        Dim lin2 As String
        mUuid = mUuid.ToString()
        ' The relation code is the first two characters of the selected combo text.
        strTipRel = Mid(cmbTipRel.SelectedItem, 1, 2)
        ' Only the first relation type carries a related UUID. Example: "U1|" + code + "|U2"
        ' versus "U1|" + code for the others. The related UUID is whatever Leer_FacRel last
        ' stored, or empty.
        If cmbTipRel.SelectedIndex = 0 Then
            strUuid = mUuid + "|" + strTipRel + "|" + mUuidRel
        Else
            strUuid = mUuid + "|" + strTipRel
        End If
        strEnvio = strUuid

        ' The call receives the trimmed credentials, the values in mFeRutCer, mFeRutSel and
        ' mFeSelPsw, the pipe-joined UUID string and mStaFac.
        resultXML = sifei.cancelar(CertificadoPac, ClaveCertPac, mFeRutCer, mFeRutSel, mFeSelPsw, strUuid, mStaFac)
        strRespXML = resultXML
        statusCanc = 0

        lin2 = resultXML
        ' The CFDIResultadoCancelacion wrapper tags are removed by plain text replacement; what
        ' remains must still be a single well-formed XML root or LoadXml throws.
        lin1 = lin2.Replace("<CFDIResultadoCancelacion>", "")
        resultXML = lin1.Replace("</CFDIResultadoCancelacion>", "")


        Try
            retCancelxml.LoadXml(resultXML)
            Try
                ' Both of the first two status elements must be "200". If fewer than two exist,
                ' the indexer yields Nothing and the inner Catch puts the exception text in
                ' strMsgTim.
                If retCancelxml.GetElementsByTagName("status")(0).InnerText = "200" AndAlso
                   retCancelxml.GetElementsByTagName("status")(1).InnerText = "200" Then
                    bolTimbrar = True
                    statusCanc = 1
                End If
                ' Joins the first two mensaje elements with two spaces; a missing element aborts
                ' the remaining parsing, so statusUUIDCanc is not updated.
                strMsgTim = retCancelxml.GetElementsByTagName("mensaje")(0).InnerText & "  " & retCancelxml.GetElementsByTagName("mensaje")(1).InnerText
                statusUUIDCanc = retCancelxml.GetElementsByTagName("statusUUID")(0).InnerText
                ' The "211" check does not depend on the status checks above and can turn a 0
                ' result into 2.
                If statusUUIDCanc = "211" Then
                    statusCanc = 2
                End If
            Catch ex As Exception
                strMsgTim = ex.Message.ToString
            End Try

        Catch ex As Exception
            strMsgTim = ex.Message.ToString
        End Try

        Return resultXML

    End Function
    ''' <summary>
    ''' Green labels and grid caption mark amounts shown in dollars; Exhibe_Pesos uses blue for
    ''' pesos.
    ''' </summary>
    Private Sub Exhibe_Dolares()
        lblMon.Text = "Dólares"
        lblMon.ForeColor = System.Drawing.Color.Green
        lblImporteTexto.ForeColor = System.Drawing.Color.Green
        grdCdx.CaptionText = "Factura  en  Dólares"
        grdCdx.CaptionBackColor = System.Drawing.Color.Green
    End Sub

    Private Sub Exhibe_Pesos()
        lblMon.Text = "Pesos"
        lblMon.ForeColor = System.Drawing.Color.Blue
        lblImporteTexto.ForeColor = System.Drawing.Color.Blue
        grdCdx.CaptionText = "Factura  en  Pesos"
        grdCdx.CaptionBackColor = System.Drawing.Color.Blue
    End Sub

    Private Sub Convierte_a_Dolares()
        ' Convierte Importes
        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1
                Try
                    dr1 = dasCdx.Tables("tblGrid").Rows(intI)
                    ' Toma tipo de cambio para conversión
                    decTca = dr1("aTca")
                    ' Rates below 1, including 0, are treated as 1, which avoids division by zero
                    ' and leaves the amounts unchanged.
                    If decTca < 1 Then
                        decTca = 1
                    End If
                    ' Convierte a Dólares
                    dr1("aUnitario") = dr1("aUnitario") / decTca
                    dr1("aExtension") = dr1("aUnitario") * dr1("aCantidad")
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If
    End Sub


    Private Sub txtFacCxc_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtFacCxc.KeyDown
        ' Only Enter or Down Arrow starts the lookup; other keys do nothing here.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                ' Non-numeric or empty text becomes 0, which clears the related UUID instead of
                ' searching.
                intFacRel = CInt(txtFacCxc.Text)
            Catch ex As Exception
                intFacRel = 0
            End Try
            intFac = intFacRel
            ErrorProv.SetError(txtFacCxc, "")
            If intFac > 0 Then

                intFacBD = 0

                ' Searches the main database first, then the second only if bolCnxBDRfcAnt is set,
                ' then the third only if bolCnxBDRfcAnt2 is also set. Each call resets mUuidRel,
                ' so the last database searched decides its value.
                Call Leer_FacRel()

                If Not bolExisteFac Then

                    If bolCnxBDRfcAnt Then

                        intFacBD = 1

                        Call Leer_FacRel()

                        If Not bolExisteFac Then
                            If bolCnxBDRfcAnt2 Then

                                intFacBD = 2

                                Call Leer_FacRel()

                                ' The error marker appears only after all three databases were
                                ' searched; if a fallback database is not connected, the search
                                ' stops silently.
                                If Not bolExisteFac Then
                                    Beep()
                                    ErrorProv.SetError(txtFacCxc, "No existe el documento relacionado para este cliente.")
                                    txtFacCxc.Focus()
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                mUuidRel = ""
            End If
        End If
    End Sub
    Private Sub txtFacCxc_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFacCxc.KeyPress
        ' Enter, Tab and Escape are swallowed so they do not insert characters or beep; digits and
        ' control keys pass through and everything else is rejected.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
                Exit Sub
            End If
        End If
    End Sub
    Private Sub Leer_FacRel()
        Try
            mUuidRel = ""

            bolExisteRegistro = False
            bolExisteFac = False

            ' intFacBD values other than 0, 1 and 2 leave the connection closed, so the query
            ' below fails and its message is shown.
            Select Case intFacBD
                Case 0
                    With cnnBDRFCfactura
                        .ConnectionString = modstrcnnBDRFC
                        .Open()
                    End With
                Case 1
                    With cnnBDRFCfactura
                        .ConnectionString = strcnnBDRfcAnt
                        .Open()
                    End With
                Case 2
                    With cnnBDRFCfactura
                        .ConnectionString = strcnnBDRfcAnt2
                        .Open()
                    End With
            End Select
            ' Left-pads the client code with zeros to five characters and writes it back to
            ' txtCli. Example: "42" becomes "00042". A code longer than five gives StrDup a
            ' negative count, which throws and is reported by the Catch below.
            txtCli.Text = StrDup(5 - Len(txtCli.Text.Trim()), "0") & txtCli.Text.Trim()
            strFacturaX = "SELECT * FROM vwRfcFactura " + _
                "WHERE aNumeroFactura = " + PreparaStr(CStr(intFacRel)) + " AND " + _
                "aCli = " + PreparaStr(Me.txtCli.Text)
            ' The same query runs twice: once through the adapter into dasFactura, and once
            ' through the reader that supplies the fields below.
            cmdFactura = New SqlClient.SqlCommand(strFacturaX, cnnBDRFCfactura)
            dapFactura.SelectCommand = New SqlClient.SqlCommand(strFacturaX, cnnBDRFCfactura)
            dasFactura = New DataSet
            dapFactura.Fill(dasFactura, "tblFactura")
            darFactura = cmdFactura.ExecuteReader

            If darFactura.HasRows Then
                If darFactura.Read Then
                    Try
                        ' Columns are read by position: ordinal 53 as the related UUID, 2 as its
                        ' date and 37 as its series. Each one falls back (empty, today, empty)
                        ' when it cannot be read, for example when it is NULL.
                        mUuidRel = darFactura.GetString(53)
                    Catch ex As Exception
                        mUuidRel = ""
                    End Try
                    Try
                        datFacRel = darFactura.GetDateTime(2)
                    Catch ex As Exception
                        datFacRel = Today.Date
                    End Try
                    Try
                        strSerRel = darFactura.GetString(37).Trim
                    Catch ex As Exception
                        strSerRel = ""
                    End Try
                    bolExisteFac = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The connection is closed and disposed on every exit path, including a failed open.
            If cmdFactura IsNot Nothing Then cmdFactura.Dispose()
            dapFactura.Dispose()
            If darFactura IsNot Nothing Then darFactura.Close()
            cnnBDRFCfactura.Close()
            cnnBDRFCfactura.Dispose()
        End Try
    End Sub

    Private Sub cmbTipRel_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbTipRel.SelectedIndexChanged
        ' Only the first relation type allows a related invoice number; types 1 to 3 clear and
        ' lock the box. Clearing the text does not clear mUuidRel.
        Select Case cmbTipRel.SelectedIndex
            Case 0
                txtFacCxc.Text = ""
                txtFacCxc.Enabled = True
            Case 1, 2, 3
                txtFacCxc.Text = ""
                txtFacCxc.Enabled = False
        End Select
    End Sub
    ''' <summary>
    ''' Returns an empty string on success or when cnnBDRFC is already open (nothing is tested
    ''' then), otherwise the connection error text. The five-second timeout keeps an unreachable
    ''' server from stalling the form.
    ''' </summary>
    Public Function PruebaConexion_BDRfcAnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String

        If cnnBDRFC.State <> System.Data.ConnectionState.Open Then
            Try
                ' This leaves cnnBDRFC configured for the other database afterwards, which
                ' Actualiza_datos overrides by resetting the connection string.
                cnnBDRFC.ConnectionString = strcnnBDRfcAnt + ";Connect Timeout=5"
                cnnBDRFC.Open()
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            Finally
                cnnBDRFC.Close()
                cnnBDRFC.Dispose()
            End Try

        End If
        Return String.Empty
    End Function
    Public Function PruebaConexion_BDRfcAnt2(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String

        ' Same test as PruebaConexion_BDRfcAnt, but against strcnnBDRfcAnt2.
        If cnnBDRFC.State <> System.Data.ConnectionState.Open Then
            Try
                cnnBDRFC.ConnectionString = strcnnBDRfcAnt2 + ";Connect Timeout=5"
                cnnBDRFC.Open()
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            Finally
                cnnBDRFC.Close()
                cnnBDRFC.Dispose()
            End Try

        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Records one cancellation attempt in RfcCanc with parameterized values. Blank optional
    ''' strings and a related invoice of 0 or less are stored as NULL, while a missing UUID or
    ''' reason aborts the insert. Returns True only when a row was inserted.
    ''' </summary>
    Public Function InsertNewCancel(factura As Integer, _
                                serie As String, _
                                fechaFactura As DateTime, _
                                uuid As String, _
                                motivo As String, _
                                facturaRelacionada As Integer, _
                                serieRelacionada As String, _
                                fechaFacturaRelacionada As Date?, _
                                uuidRelacionada As String, _
                                status As Integer, _
                                statusUuid As String, _
                                envioPac As String, _
                                respPac As String) As Boolean
        Dim retorno As Boolean = False

        Try
            Dim query As String = "INSERT INTO [dbo].[RfcCanc] ( " & _
                                 "[RfcCanc_FechaCancelacion], " & _
                                 "[RfcCanc_Factura], " & _
                                 "[RfcCanc_Serie], " & _
                                 "[RfcCanc_FechaFactura], " & _
                                 "[RfcCanc_Uuid], " & _
                                 "[RfcCanc_Motivo], " & _
                                 "[RfcCanc_FacturaRelacionada], " & _
                                 "[RfcCanc_SerieRelacionada], " & _
                                 "[RfcCanc_FechaFacturaRelacionada], " & _
                                 "[RfcCanc_UuidRelacionada], " & _
                                 "[RfcCanc_Status], " & _
                                 "[RfcCanc_StatusUUID], " & _
                                 "[RfcCanc_EnvioPac], " & _
                                 "[RfcCanc_RespPac]) " & _
                                  "VALUES ( " & _
                                 "@fechaCancelacion, " & _
                                 "@factura, " & _
                                 "@serie, " & _
                                 "@fechaFactura, " & _
                                 "@uuid, " & _
                                 "@motivo, " & _
                                 "@facturaRelacionada, " & _
                                 "@serieRelacionada, " & _
                                 "@fechaFacturaRelacionada, " & _
                                 "@uuidRelacionada, " & _
                                 "@status, " & _
                                 "@statusUuid, " & _
                                 "@envioPac, " & _
                                 "@respPac)"
            Using connection As SqlConnection = New SqlConnection(modstrcnnBDRFC)
                Using command As SqlCommand = New SqlCommand(query, connection)
                    ' The cancellation time is taken from the local machine clock at insert time,
                    ' not from the service reply.
                    command.Parameters.Add("@fechaCancelacion", SqlDbType.DateTime).Value = DateTime.Now

                    command.Parameters.Add("@factura", SqlDbType.Int).Value = factura


                    If serie Is Nothing OrElse Trim(serie) = "" Then
                        command.Parameters.Add("@serie", SqlDbType.VarChar, 10).Value = DBNull.Value
                    Else
                        command.Parameters.Add("@serie", SqlDbType.VarChar, 10).Value = Trim(serie)
                    End If

                    command.Parameters.Add("@fechaFactura", SqlDbType.DateTime).Value = fechaFactura

                    If uuid Is Nothing OrElse Trim(uuid) = "" Then
                        ' Thrown inside the Try, so the caller gets False and a log entry rather
                        ' than an exception.
                        Throw New Exception("El UUID de la factura es obligatorio.")
                    Else
                        command.Parameters.Add("@uuid", SqlDbType.VarChar, 50).Value = Trim(uuid)
                    End If
                    If motivo Is Nothing OrElse Trim(motivo) = "" Then
                        Throw New Exception("El motivo de cancelación es obligatorio.")
                    Else
                        ' The reason is limited to three characters by the parameter size.
                        command.Parameters.Add("@motivo", SqlDbType.VarChar, 3).Value = Trim(motivo)
                    End If


                    If facturaRelacionada <= 0 Then
                        command.Parameters.Add("@facturaRelacionada", SqlDbType.Int).Value = DBNull.Value
                    Else
                        command.Parameters.Add("@facturaRelacionada", SqlDbType.Int).Value = facturaRelacionada
                    End If

                    If serieRelacionada Is Nothing OrElse Trim(serieRelacionada) = "" Then
                        command.Parameters.Add("@serieRelacionada", SqlDbType.VarChar, 10).Value = DBNull.Value
                    Else
                        command.Parameters.Add("@serieRelacionada", SqlDbType.VarChar, 10).Value = Trim(serieRelacionada)
                    End If

                    If fechaFacturaRelacionada.HasValue Then
                        command.Parameters.Add("@fechaFacturaRelacionada", SqlDbType.DateTime).Value = fechaFacturaRelacionada.Value
                    Else
                        command.Parameters.Add("@fechaFacturaRelacionada", SqlDbType.DateTime).Value = DBNull.Value
                    End If

                    If uuidRelacionada Is Nothing OrElse Trim(uuidRelacionada) = "" Then
                        command.Parameters.Add("@uuidRelacionada", SqlDbType.VarChar, 50).Value = DBNull.Value
                    Else
                        command.Parameters.Add("@uuidRelacionada", SqlDbType.VarChar, 50).Value = Trim(uuidRelacionada)
                    End If

                    command.Parameters.Add("@status", SqlDbType.Int).Value = status

                    If statusUuid Is Nothing OrElse Trim(statusUuid) = "" Then
                        command.Parameters.Add("@statusUuid", SqlDbType.VarChar, 50).Value = DBNull.Value
                    Else
                        command.Parameters.Add("@statusUuid", SqlDbType.VarChar, 50).Value = Trim(statusUuid)
                    End If

                    ' The request and response texts are stored untrimmed in unlimited-length
                    ' columns; only an exactly empty string becomes NULL.
                    If envioPac Is Nothing OrElse envioPac = "" Then
                        command.Parameters.Add("@envioPac", SqlDbType.VarChar, -1).Value = DBNull.Value
                    Else
                        command.Parameters.Add("@envioPac", SqlDbType.VarChar, -1).Value = envioPac
                    End If

                    If respPac Is Nothing OrElse respPac = "" Then
                        command.Parameters.Add("@respPac", SqlDbType.VarChar, -1).Value = DBNull.Value
                    Else
                        command.Parameters.Add("@respPac", SqlDbType.VarChar, -1).Value = respPac
                    End If


                    connection.Open()
                    retorno = command.ExecuteNonQuery() > 0
                End Using
            End Using
        Catch ex As Exception
            ' The dialog appears only when mMet is "0", but every error is written with
            ' Grabar_Bitacoras.
            If mMet = "0" Then
                MsgBox("Error al grabar en tabla RfcCanc" & vbCrLf & vbCrLf & ex.Message)
            End If
            Call Grabar_Bitacoras("Error al grabar en tabla RfcCanc - " & ex.ToString, 0)
            retorno = False
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Resets the accounting entry for an invoice only when its RfcCntFacturas row exists and has
    ''' status 1. The entry and its cardex are deleted before the status is set to 0, and neither
    ''' result is checked.
    ''' </summary>
    Public Sub CancelPolCnt(ByVal factura As Integer, ByVal serie As String)
        Dim polizaId As String = String.Empty
        Dim conId As Integer = 0
        Dim status As Integer = 0
        If ObtenerPolizaYStatus(factura, serie, polizaId, conId, status) Then
            polizaId = polizaId
            status = status
            conId = conId
            If status = 1 Then
                ' cambiar el estado a cancelado
                BorrarPolizaYCardex(polizaId)
                ActualizarStatusFactura(conId, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the ByRef outputs from the first matching RfcCntFacturas row and returns True. When no
    ''' row matches they keep the caller's values. An error, such as a NULL status column, returns
    ''' False, though poliza may already have been assigned.
    ''' </summary>
    Public Function ObtenerPolizaYStatus(factura As Integer, serie As String, ByRef poliza As String, ByRef con As Integer, ByRef status As Integer) As Boolean
        Dim retorno As Boolean = False

        Try

            Dim query As String = "SELECT RfcCntFacturas_Con, RfcCntFacturas_Pol, RfcCntFacturas_Sta FROM RfcCntFacturas WHERE RfcCntFacturas_Factura = @Factura AND RfcCntFacturas_Serie = @Serie"
            Using connection As SqlConnection = New SqlConnection(modstrcnnBDRFC)

                Using command As SqlCommand = New SqlCommand(query, connection)
                    command.Parameters.AddWithValue("@Factura", factura)
                    command.Parameters.AddWithValue("@Serie", serie)

                    connection.Open()

                    Using reader As SqlDataReader = command.ExecuteReader()

                        If reader.Read() Then
                            poliza = reader("RfcCntFacturas_Pol").ToString()
                            con = Convert.ToInt32(reader("RfcCntFacturas_Con"))
                            status = Convert.ToInt32(reader("RfcCntFacturas_Sta"))
                            retorno = True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


        Return retorno
    End Function

    ''' <summary>
    ''' Actualiza el estado de la factura en la base de datos para Modulo Contable
    ''' </summary>
    ''' <param name="idCon">El identificador único de la factura que se va a actualizar.</param>
    ''' <param name="nuevoStatus">El nuevo estado que se asignará a la factura.</param>
    ''' <returns>Devuelve True si la actualización se realizó correctamente, False en caso contrario.</returns>
    Public Function ActualizarStatusFactura(idCon As Integer, nuevoStatus As Integer) As Boolean
        Dim actualizacionExitosa As Boolean = False
        Try
            ' Matches by RfcCntFacturas_Con, not by invoice number, so the identifier comes from
            ' ObtenerPolizaYStatus.
            Dim query As String = "UPDATE RfcCntFacturas SET RfcCntFacturas_Sta = @Status WHERE RfcCntFacturas_Con = @Id"
            Using connection As SqlConnection = New SqlConnection(modstrcnnBDRFC)

                Using command As SqlCommand = New SqlCommand(query, connection)
                    command.Parameters.AddWithValue("@Status", nuevoStatus)
                    command.Parameters.AddWithValue("@Id", idCon)

                    connection.Open()

                    Dim filasAfectadas As Integer = command.ExecuteNonQuery()

                    ' Zero affected rows (unknown id) returns False, the same as a failure
                    ' reported through Logger.Show.
                    If filasAfectadas > 0 Then
                        actualizacionExitosa = True
                    End If
                End Using
            End Using
        Catch ex As Exception
            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


        Return actualizacionExitosa
    End Function


End Class
