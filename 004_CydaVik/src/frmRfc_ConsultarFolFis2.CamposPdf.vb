' Loads a stamped CFDI XML from the path in strTxt and copies its header, issuer, receiver and
' stamp attributes into form-level fields and labels. Each attribute is read on its own, so a
' missing one only blanks or zeroes that field. Crear_QrImage writes a QR image file under
' mPathCfdRe, and Cargar_Imagen copies that file's bytes, or a fallback picture, into the aJpg
' column of the tabFac rows. Leer_Rfc finds the issuer's IVA key and then calls Leer_Iva for the
' rate, while Leer_SatBan resolves a bank name. Carga_Combos must run before Asignar_campos2,
' because the regime match walks the combo entries it adds.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports ZXing
Imports System.Drawing.Imaging

Partial Public Class frmRfc_ConsultarFolFis2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the invoice fields from the XML. If no version attribute is found it returns early,
    ''' and every field read after that point keeps its previous value.
    ''' </summary>
    Private Sub Asignar_campos2()

        Dim xmlDoc As New XmlDocument()
        ' With no resolver, external DTDs and entities referenced by the file are not fetched.
        xmlDoc.XmlResolver = Nothing

        Try

            ' A missing or malformed file is ignored here. The document then stays empty, the
            ' version lookup fails, and the method exits.
            xmlDoc.Load(strTxt)

        Catch ex As Exception

        End Try

        ' bolVer is reset on each call so that a result from an earlier file cannot let this one
        ' pass.
        bolVer = False

        Try

            ' GetElementsByTagName matches the prefixed name literally, so the file must use the
            ' cfdi and tfd prefixes. The lowercase spelling is tried first and the capitalised one
            ' second.
            strVersion = xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes("version").Value
            bolVer = True

        Catch ex As Exception

            bolVer = False

        End Try

        If bolVer = False Then

            Try

                strVersion = xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes("Version").Value
                bolVer = True

            Catch ex As Exception

                bolVer = False

            End Try

        End If

        If bolVer = False Then
            Exit Sub
        End If

        mCliFol = "Versión " & strVersion

        Try

            mFeFol = xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes("Folio").Value

        Catch ex As Exception

            mFeFol = ""

        End Try

        Try

            modMoneda = xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes("Moneda").Value

        Catch ex As Exception

            modMoneda = ""

        End Try

        Try

            mFeSer = xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes("Serie").Value

        Catch ex As Exception

            mFeSer = ""

        End Try

        Try

            mTipoDeComprobante = xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes("TipoDeComprobante").Value

        Catch ex As Exception

            mTipoDeComprobante = ""

        End Try

        ' Whatever TipoDeComprobante was read, the text shown is always this fixed payment type
        ' plus the export code appended on the next line.
        mTipoDeComprobante = "P  Pago"

        mTipoDeComprobante = mTipoDeComprobante & "            Exportación 01"

        Try

            modCodPos = xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes("LugarExpedicion").Value

        Catch ex As Exception

            modCodPos = ""

        End Try

        mLugExp = mLugExp

        Try

            ' CDate parses the attribute with the current culture, and the result is reformatted
            ' as day/month/year. If parsing fails the date is left empty.
            strFec = Format(CDate(xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes("Fecha").Value), "dd/MM/yyyy").ToString

        Catch ex As Exception

            strFec = ""

        End Try

        Try

            strUuid = xmlDoc.GetElementsByTagName("tfd:TimbreFiscalDigital")(0).Attributes("UUID").Value

        Catch ex As Exception

            strUuid = ""

        End Try

        Try

            ' The subtotal is kept as display text with grouping. For example, 1234.5 becomes
            ' "1,234.50" under a culture that groups with commas, and any failure gives "0.00".
            strSub = Format(CDec(xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes("SubTotal").Value), "#,##0.00").ToString

        Catch ex As Exception

            strSub = "0.00"

        End Try

        Try

            ' Formatting and then parsing back rounds the discount to two decimals, so 12.3456
            ' becomes 12.35. A missing attribute gives 0.
            decDsc = CDec(Format(CDec(xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes("Descuento").Value), "#,##0.00").ToString)

        Catch ex As Exception

            decDsc = CDec("0.00")

        End Try

        Try

            mdecDsc = CDec(Format(decDsc, "#,##0.00").ToString)

        Catch ex As Exception

            mdecDsc = CDec("0.00")

        End Try

        ' The discount labels are only made visible here and are never hidden, so they stay shown
        ' from an earlier invoice until the form is reset.
        If decDsc > 0 Then

            lblTitDsc.Visible = True
            lblDsc.Visible = True

            lblDsc.Text = mdecDsc

        End If

        ' The previous company name is saved before modNombreEmpresa is overwritten with the
        ' issuer's name from the XML.
        strNombreEmpresa = modNombreEmpresa

        Try

            modNombreEmpresa = xmlDoc.GetElementsByTagName("cfdi:Emisor")(0).Attributes("Nombre").Value

        Catch ex As Exception

            modNombreEmpresa = ""

        End Try

        Try

            strCveRfc = xmlDoc.GetElementsByTagName("cfdi:Emisor")(0).Attributes("Rfc").Value

        Catch ex As Exception

            strCveRfc = ""

        End Try

        modRfc = strCveRfc

        Try

            strRegFis = xmlDoc.GetElementsByTagName("cfdi:Emisor")(0).Attributes("RegimenFiscal").Value

        Catch ex As Exception

            strRegFis = ""

        End Try

        ' Selects each of the 20 entries added by Carga_Combos (indexes 0 to 19) and compares its
        ' three-digit prefix with the regime code. For example, "612" stops on "612 Personas
        ' Físicas…". As a side effect, the combo is left on the last entry it checked.
        intI = 0

        Do

            cmbRegFis.SelectedIndex = intI

            If Mid(cmbRegFis.SelectedItem, 1, 3) = strRegFis Then

                mRegFisEmpNom = cmbRegFis.SelectedItem

                Exit Do

            End If

            intI = intI + 1

        Loop While intI <= 19

        ' When no entry matches, the loop ends on index 19 and the issuer's regime is left empty.
        If Mid(cmbRegFis.SelectedItem, 1, 3) <> strRegFis Then mRegFisEmpNom = ""

        Try

            strNom = xmlDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes("Nombre").Value

        Catch ex As Exception

            strNom = ""

        End Try

        Try

            mCliCol = xmlDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes("RegimenFiscalReceptor").Value

        Catch ex As Exception

            mCliCol = ""

        End Try

        Try

            mCliCp = xmlDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes("DomicilioFiscalReceptor").Value

        Catch ex As Exception

            mCliCp = ""

        End Try

        Try

            strRfc = xmlDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes("Rfc").Value

        Catch ex As Exception

            strRfc = ""

        End Try

        ' The receiver RFC, regime, postal code and CFDI use are stored as read, with empty text
        ' when an attribute is missing.
        mCliRfc = strRfc

        Try

            mCtaPag = xmlDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes("UsoCFDI").Value

        Catch ex As Exception

            mCtaPag = ""

        End Try

        modPai = modPai

    End Sub

    ''' <summary>
    ''' Builds a 150×150 QR code for str. It first deletes the old file and ignores the error raised
    ''' when no file exists.
    ''' </summary>
    Public Sub Crear_QrImage(ByVal str As String)

        Try

            Kill(mPathCfdRe & "QRcfdi.jpg")

        Catch ex As Exception

        End Try

        Try

            Dim Writer As New BarcodeWriter()
            Writer.Format = BarcodeFormat.QR_CODE
            Writer.Options.Height = 150
            Writer.Options.Width = 150

            ' Write returns an object whose Save is late-bound, so the call relies on the returned
            ' bitmap having a Save(Stream, ImageFormat) overload.
            Dim result As Object = Writer.Write(str)

            ' The bytes written are PNG even though the name ends in .jpg. If writing fails, an empty
            ' file may remain in place of the image.
            Using fsQr As New FileStream(mPathCfdRe & "QRcfdi.jpg", FileMode.Create)
                result.Save(fsQr, ImageFormat.Png)
            End Using

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Puts the same image bytes into the aJpg column of each row, indexing tabFac by position up
    ''' to davFac.Count.
    ''' </summary>
    Private Sub Cargar_Imagen()

        cnnBDOpeFac.ConnectionString = modstrcnnBDRFC

        cnnBDOpeFac.Open()

        For intI = 0 To davFac.Count - 1

            Try

                dr1 = dasFac.Tables("tabFac").Rows(intI)

            Catch ex As Exception

            End Try

            Try

                If File.Exists(mPathCfdRe & "QRcfdi.jpg") Then

                    fs = New FileStream(mPathCfdRe & "QRcfdi.jpg", FileMode.Open)

                Else

                    ' When no QR file exists, the fallback picture is read from the drive of the
                    ' current directory. Mid takes its first two characters, such as "C:".
                    fs = New FileStream(Mid(CurDir, 1, 2) & "\SierraDocs\Imag\sierra1x.png", FileMode.Open)

                End If

                br = New BinaryReader(fs)

                Dim buffer As Byte() = New Byte(fs.Length) {}

                buffer = br.ReadBytes(Convert.ToInt32(fs.Length))

                ' On any read error the row's aJpg value is left unchanged, and Finally still
                ' closes the reader and stream.
                dr1.Item("aJpg") = buffer

            Catch ex As Exception

            Finally

                If br IsNot Nothing Then br.Close()
                If fs IsNot Nothing Then fs.Close()

            End Try

        Next

        cnnBDOpeFac.Close()
        cnnBDOpeFac.Dispose()

    End Sub

    ''' <summary>
    ''' Each entry starts with its SAT code. Only the regime list is cleared first, so a second call
    ''' adds the payment forms again as duplicates.
    ''' </summary>
    Private Sub Carga_Combos()

        cmbForPag.Items.Add("01 Efectivo")
        cmbForPag.Items.Add("02 Cheque nominativo")
        cmbForPag.Items.Add("03 Transferencia electrónica de fondos")
        cmbForPag.Items.Add("04 Tarjeta de crédito")
        cmbForPag.Items.Add("05 Monedero electrónico")
        cmbForPag.Items.Add("06 Dinero electrónico")
        cmbForPag.Items.Add("08 Vales de despensa")
        cmbForPag.Items.Add("12 Dación en pago")
        cmbForPag.Items.Add("13 Pago por subrogación")
        cmbForPag.Items.Add("14 Pago por consignación")
        cmbForPag.Items.Add("15 Condonación")
        cmbForPag.Items.Add("17 Compensación")
        cmbForPag.Items.Add("23 Novación")
        cmbForPag.Items.Add("24 Confusión")
        cmbForPag.Items.Add("25 Remisión de deuda")
        cmbForPag.Items.Add("26 Prescripción o caducidad")
        cmbForPag.Items.Add("27 A satisfacción del acreedor")
        cmbForPag.Items.Add("28 Tarjeta de débito")
        cmbForPag.Items.Add("29 Tarjeta de servicios")
        cmbForPag.Items.Add("30 Aplicacion de anticipos")

        cmbRegFis.Items.Clear()

        cmbRegFis.Items.Add("601 General de Ley Personas Morales")
        cmbRegFis.Items.Add("603 Personas Morales con Fines no Lucrativos")
        cmbRegFis.Items.Add("605 Sueldos y Salarios e Ingresos Asimilables a Salarios")
        cmbRegFis.Items.Add("606 Arrendamiento")
        cmbRegFis.Items.Add("607 Régimen de Enajenacion o Adquisición de Bienes")
        cmbRegFis.Items.Add("608 Demás ingresos")
        cmbRegFis.Items.Add("609 Consolidación")
        cmbRegFis.Items.Add("610 Residentes en el Extranjero sin Establecimiento Permanente en México")
        cmbRegFis.Items.Add("611 Ingresos por Dividendos (socios y accionistas)")
        cmbRegFis.Items.Add("612 Personas Físicas con Actividades Empresariales y Profesionales")
        cmbRegFis.Items.Add("614 Ingresos por intereses")
        cmbRegFis.Items.Add("615 Régimen de los ingresos por obtencion de premios")
        cmbRegFis.Items.Add("616 Sin obligaciones fiscales")
        cmbRegFis.Items.Add("620 Sociedades Cooperativas de Producción que optan por diferir sus ingresos")
        cmbRegFis.Items.Add("621 Incorporación Fiscal")
        cmbRegFis.Items.Add("622 Actividades Agrícolas, Ganaderas, Silvícolas y Pequeras")
        cmbRegFis.Items.Add("623 Opcional para Grupos de Sociedades")
        cmbRegFis.Items.Add("624 Coordinados")
        cmbRegFis.Items.Add("625 Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas")
        cmbRegFis.Items.Add("626 Régimen Simplificado de Confianza")
        cmbRegFis.Visible = True

    End Sub

    ''' <summary>
    ''' Looks up the bank whose key is mCveBan. The name is taken from the second column, and
    ''' bolExisteBan is set only when a row is read.
    ''' </summary>
    Private Sub Leer_SatBan()

        Try

            mNomBan = ""

            bolExisteBan = False

            ' The connection string is set on every call because the same connection field is
            ' closed and disposed at the end of each call.
            cnnBDBan.ConnectionString = modstrcnnBDRFC
            cnnBDBan.Open()

            strBan = "SELECT * FROM RfcSatBan WHERE RfcSatBan_Cve = " & PreparaStr(mCveBan)

            cmdBan = New SqlClient.SqlCommand(strBan, cnnBDBan)
            dapBan.SelectCommand = New SqlClient.SqlCommand(strBan, cnnBDBan)

            darBan = cmdBan.ExecuteReader

            If darBan.HasRows = True Then

                If darBan.Read = True Then

                    Try

                        mNomBan = darBan.GetString(1).Trim

                    Catch ex As Exception

                        mNomBan = ""

                    End Try

                    bolExisteBan = True

                End If

            End If


        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)

        Finally

            If cmdBan IsNot Nothing Then cmdBan.Dispose()
            dapBan.Dispose()
            If darBan IsNot Nothing Then darBan.Close()
            cnnBDBan.Close()
            cnnBDBan.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the issuer by strCveRfc, so Asignar_campos2 must have set that RFC first. If no row
    ''' is found, the IVA key stays "1" and Leer_Iva is not called.
    ''' </summary>
    Private Sub Leer_Rfc()

        Try

            strClaveIva = "1"

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = " & PreparaStr(strCveRfc)

            cmdClientes = New SqlClient.SqlCommand(strClientes, cnnBDRFC)
            dapClientes.SelectCommand = New SqlClient.SqlCommand(strClientes, cnnBDRFC)

            darClientes = cmdClientes.ExecuteReader

            If darClientes.HasRows = True Then

                If darClientes.Read = True Then

                    Try

                        ' Column 12 holds the IVA key. If reading it fails, the key becomes empty,
                        ' and Leer_Iva then searches for an empty key.
                        strClaveIva = darClientes.GetString(12).Trim

                    Catch ex As Exception

                        strClaveIva = ""

                    End Try

                    ' Leer_Iva is called while this reader is still open. It uses its own
                    ' connection, cnnBDRFCIva.
                    Leer_Iva()

                End If

            End If


        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)

        Finally

            If cmdClientes IsNot Nothing Then cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Gets the IVA percentage for strClaveIva. It defaults to 16 when no row matches, and
    ''' modDecPorIva is changed only when a row is read.
    ''' </summary>
    Private Sub Leer_Iva()

        Try

            decPorcIva = 16

            cnnBDRFCIva.ConnectionString = modstrcnnBDRFC
            cnnBDRFCIva.Open()

            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(strClaveIva)

            cmdIvas = New SqlClient.SqlCommand(strIvas, cnnBDRFCIva)
            dapIvas.SelectCommand = New SqlClient.SqlCommand(strIvas, cnnBDRFCIva)

            darIvas = cmdIvas.ExecuteReader

            If darIvas.HasRows = True Then

                If darIvas.Read = True Then

                    Try

                        ' The decimal from column 1 goes through text and back, so 8 becomes "8"
                        ' and then 8. A read error gives a rate of 0.
                        strPorcIva = darIvas.GetDecimal(1)

                    Catch ex As Exception

                        strPorcIva = "0"

                    End Try

                    decPorcIva = CDec(strPorcIva)

                    modDecPorIva = decPorcIva

                End If

            End If


        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)

        Finally

            If cmdIvas IsNot Nothing Then cmdIvas.Dispose()
            dapIvas.Dispose()
            If darIvas IsNot Nothing Then darIvas.Close()
            cnnBDRFCIva.Close()
            cnnBDRFCIva.Dispose()

        End Try

    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click

        Cursor.Current = Cursors.WaitCursor

        Iniciar_Forma()
        Inicializa_Filtros()

        ' Clearing strTxt removes the loaded XML path, and the PDF and assign buttons stay
        ' disabled until they are enabled again.
        strTxt = ""

        PdfToolStripButton1.Enabled = False
        AsignarToolStripButton1.Enabled = False

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click

        Try

            ' The form closes only when Asigna_campos completes. On an exception it stays open
            ' and the error is shown.
            Asigna_campos()
            Me.Close()

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)

        End Try

    End Sub

    Private Sub RespaldarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RespaldarToolStripButton.Click

    End Sub

    ''' <summary>
    ''' Crear_Pdf produces the document from the fields filled by Asignar_campos2.
    ''' </summary>
    Private Sub PdfToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PdfToolStripButton1.Click

        Crear_Pdf()

    End Sub

    Private Sub AsignarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsignarToolStripButton1.Click

    End Sub

End Class
