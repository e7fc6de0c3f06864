Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Xsl
Imports System.Xml.XPath

Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the checks in a fixed order: schema, certificate decoding, private key, certificate
    ''' number and seal. A schema failure or a certificate that cannot be decoded returns False at
    ''' once. Each of the last three checks only clears bolEsq, so all of them still run, the list
    ''' shows every result, and strMsgTim keeps the message of the last failure.
    ''' </summary>
    Public Function Valida() As Boolean

        Dim attributes As XmlAttributeCollection
        Dim noCertificadoText As String
        Dim i As Int16
        Dim validationHandler As System.Xml.Schema.ValidationEventHandler
        Dim certificado As X509Certificate2
        Dim prvKey As RSACryptoServiceProvider
        Dim strNoSerCert As String
        Dim bolEsq As Boolean
        bolEsq = True
        ' Validate reports each problem to ValidationEventHandler, which clears validSchema, so
        ' validSchema must already be True for a clean document to pass.
        validationHandler = AddressOf ValidationEventHandler
        doc.Schemas.Add("http://www.sat.gob.mx/cfd/3", esquemaCFDv3)
        doc.Validate(validationHandler)

        If validSchema Then
            lstResult.Items.Add("OK Esquema valido")
        Else
            lstResult.Items.Add("Esquema NO valido")
            Valida = False : Exit Function
        End If

        ' The document is saved to memory as UTF-8 without a byte order mark, so the transform
        ' below reads exactly the saved text.
        Dim msXml As New System.IO.MemoryStream
        Dim xtwXml As New XmlTextWriter(msXml, UTF8withoutBOM)
        doc.Save(xtwXml)
        ' Attributes come from the first Comprobante element in the CFD 3 namespace.
        attributes = doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        Try
            ' The certificado attribute holds the certificate in Base64. A bad string or bad
            ' certificate data goes to the Catch and ends validation with False.
            certificado = New X509Certificate2(
             Convert.FromBase64String(attributes("certificado").Value)
            )
        Catch ex As System.Exception
            lstResult.Items.Add(ex)
            strMsgTim = ex.ToString
            Valida = False : Exit Function
        End Try

        ' Validación de que el certificado no tenga llave privada
        If certificado.HasPrivateKey Then
            lstResult.Items.Add("ERROR El certificado contiene una llave privada")
            strMsgTim = "ERROR El certificado contiene una llave privada"
            bolEsq = False
        Else
            lstResult.Items.Add("OK El certificado no contiene una llave privada")
        End If

        ' Validar numero  de certificado contra certificado
        strNoSerCert = ""
        ' GetSerialNumberString gives two hex digits per byte. The loop keeps the characters at
        ' odd indexes 1, 3, 5 and so on, which is the second digit of each pair. For "30313233" it
        ' keeps "0123", so a serial whose bytes are ASCII digits becomes those digits.
        noCertificadoText = certificado.GetSerialNumberString()
        For i = 1 To noCertificadoText.Length
            If i Mod 2 = 1 Then
                strNoSerCert = strNoSerCert & noCertificadoText.Chars(i)
            End If
        Next

        ' The match is exact, with no trimming and no case folding.
        If strNoSerCert = attributes("noCertificado").Value Then
            lstResult.Items.Add("OK Numero de certificado")
        Else
            lstResult.Items.Add(String.Format("NO coincide el numero de certificado {0} {1}", strNoSerCert, attributes("noCertificado").Value))
            strMsgTim = String.Format("NO coincide el numero de certificado {0} {1}", strNoSerCert, attributes("noCertificado").Value.ToString)
            bolEsq = False
        End If

        ' The XSLT in xsltCadenaoriginal turns the saved invoice into its original string, written
        ' to a second memory stream.
        Dim msCadenaOriginal As New System.IO.MemoryStream
        Dim xtwCadenaOriginal As New XmlTextWriter(msCadenaOriginal, UTF8withoutBOM)
        Dim xsltConcatenador As New XslCompiledTransform
        xsltConcatenador.Load(xsltCadenaoriginal)

        ' Inicia proceso de validación Cadena Original y Sello del CFD  --- Empieza
        msXml.Position = 0

        ' msXml.Position was set back to 0 because saving leaves the stream at its end; otherwise
        ' the XPathDocument would start reading at the end.
        Dim doctoXml As XPathDocument = New XPathDocument(msXml)
        xsltConcatenador.Transform(doctoXml, xtwCadenaOriginal)
        Dim shaM As New SHA1CryptoServiceProvider
        msCadenaOriginal.Position = 0
        Dim CadenaOriginal As String
        ' The text writer escapes &, quotes, < , > and apostrophes as entities, and the
        ' replacements below turn them back into literal characters, so the verified bytes hold
        ' the plain string and not entity text.
        CadenaOriginal = Encoding.UTF8.GetString(msCadenaOriginal.ToArray())
        CadenaOriginal = Replace(CadenaOriginal, "&amp;", "&")
        CadenaOriginal = Replace(CadenaOriginal, "&quot;", Chr(34))
        CadenaOriginal = Replace(CadenaOriginal, "&lt;", "<")
        CadenaOriginal = Replace(CadenaOriginal, "&gt;", ">")
        CadenaOriginal = Replace(CadenaOriginal, "&apos;", "'")
        ' The unescaped text is encoded again as UTF-8 into a new stream, which replaces the
        ' transform output.
        msCadenaOriginal = New System.IO.MemoryStream(Encoding.UTF8.GetBytes(CadenaOriginal))


        ' Only the certificate's public key is used, since verifying a seal needs no private key.
        prvKey = certificado.PublicKey.Key
        ' VerifyData hashes the original string bytes with SHA-1 and checks them against the
        ' Base64-decoded sello attribute.
        If prvKey.VerifyData(msCadenaOriginal.ToArray(), shaM, Convert.FromBase64String(attributes("sello").Value)) Then
            lstResult.Items.Add("OK Sello valido")
        Else
            lstResult.Items.Add("ERROR Sello es invalido")
            strMsgTim = "ERROR El Sello es invalido"
            bolEsq = False
        End If
        ' True only when the private key, certificate number and seal checks all passed.
        Return bolEsq
    End Function

    ''' <summary>
    ''' Appends a deep copy of tim's root element under the Complemento child of doc's root.
    ''' ImportNode is required because a node that belongs to another XmlDocument cannot be appended
    ''' directly. If there is no Complemento child in the CFD 3 namespace, elem is Nothing and the
    ''' append fails. The merged document then goes to WriteXmlDoc.
    ''' </summary>
    Public Sub Integra()
        Dim elem As XmlElement
        Dim docTim As XmlDocument = tim
        Dim importNode As XmlNode
        elem = doc.DocumentElement("Complemento", "http://www.sat.gob.mx/cfd/3")
        importNode = doc.ImportNode(docTim.DocumentElement, True)
        elem.AppendChild(importNode)
        WriteXmlDoc(doc)
    End Sub

    ''' <summary>
    ''' Serializes the document as UTF-8 without a byte order mark, shows the text in the list and
    ''' keeps the same text in archxml.
    ''' </summary>
    Public Sub WriteXmlDoc(ByVal xml As XmlDocument)
        Dim msXml As New System.IO.MemoryStream
        Dim xtwXml As New XmlTextWriter(msXml, UTF8withoutBOM)

        xml.Save(xtwXml)
        lstResult.Items.Add(UTF8withoutBOM.GetString(msXml.ToArray()))
        archxml = UTF8withoutBOM.GetString(msXml.ToArray())

    End Sub

    Private Sub Nombre_ArchivoXml()
        'Se checa no se encuentre incluido algun caracter que no sea valido para los nombres de archivos 
        Try
            ' Each listed character becomes a space, then runs of spaces are shortened. For
            ' example, "S.A. de C.V." becomes "S A  de C V " and then "S A de C V ".
            mCli = Replace(mCli, ".", " ")
            mCli = Replace(mCli, "-", " ")
            mCli = Replace(mCli, ",", " ")
            mCli = Replace(mCli, "'", " ")
            mCli = Replace(mCli, "\", " ")
            mCli = Replace(mCli, "/", " ")
            mCli = Replace(mCli, ":", " ")
            mCli = Replace(mCli, "*", " ")
            mCli = Replace(mCli, "?", " ")
            mCli = Replace(mCli, "<", " ")
            mCli = Replace(mCli, ">", " ")
            mCli = Replace(mCli, "|", " ")
            mCli = Replace(mCli, Chr(34), " ")
            mCli = Replace(mCli, "    ", " ")
            mCli = Replace(mCli, "   ", " ")
            mCli = Replace(mCli, "  ", " ")
        Catch nEx As Exception
        End Try

        ' strReferencia is serie and folio, then the date and the client name, separated by
        ' spaces. strDocXml puts it under mPathCfd with ".xml", the same path that Crear_Xml
        ' writes to.
        strReferencia = mFeSer & mFac & " " & mFec & " " & mCli
        strDocXml = mPathCfd & strReferencia & ".xml"

    End Sub
    ''' <summary>
    ''' Handler que se dispara con el problema de validación
    ''' </summary>
    ''' <param name="sender">El origen de la llamada al método</param>
    ''' <param name="e">Los argumentos que describen el problema</param>
    Public Sub ValidationEventHandler(ByVal sender As Object, ByVal e As ValidationEventArgs)
        Select Case e.Severity
            Case XmlSeverityType.Error
                lstResult.Items.Add("Error: {0}" + e.Message)
                strMsgTim = "Error: {0}" + e.Message.ToString
            Case XmlSeverityType.Warning
                lstResult.Items.Add("Warning: {0}" + e.Message)
                strMsgTim = "Warning: {0}" + e.Message.ToString
        End Select
        ' Validation errors and warnings both clear the flag, so a warning alone also fails
        ' Valida's schema check.
        validSchema = False
    End Sub
    ''' <summary>
    ''' Valida si existe nota de venta, si esta archivada o no.
    ''' </summary>
    Private Sub Imprimir_Factura()
        ' Reads the latest date among invoices of type "F". An invoice dated before it is refused,
        ' so invoice dates cannot go backwards.
        cnnBDRfcFec.ConnectionString = modstrcnnBDRFC
        cnnBDRfcFec.Open()
        strFec = "SELECT MAX(RfcFacturas_Fecha) FROM RfcFacturas " _
        & "WHERE RfcFacturas_Tip = " & PreparaStr("F")
        cmdFec = New SqlCommand(strFec, cnnBDRfcFec)
        Try
            ' If the query fails for any reason, datFecha becomes today, and then only dates
            ' before today are refused.
            datFecha = cmdFec.ExecuteScalar
        Catch ex As Exception
            datFecha = Today
        End Try
        cnnBDRfcFec.Close()
        cnnBDRfcFec.Dispose()
        ' The picker value, time included, is compared with a bare date, so an invoice on the same
        ' day as the last one passes.
        If dtpFecha.Value < datFecha.Date Then
            MessageBox.Show("La fecha " & dtpFecha.Value.ToShortDateString & " de la factura, es menor que " & vbCr & _
            "la última fecha " & datFecha.Date.ToShortDateString & " facturada." & vbCr & _
            "no se permite facturar...", "No autorizado...", _
             MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtClaveRfc.Focus() : Exit Sub
        End If

        ' The RFC is validated unless the checkbox is set or character 18 of mVecRfc is "1". A
        ' failed validation returns before anything is printed.
        If Not chkRfc.Checked Then
            'Bandera 1 : Activa - Desactiva Validar RFC Automaticamente.	'Si La Bandera es 1 Desactiva la Opcion	
            If Not Mid(mVecRfc, 18, 1) = "1" Then

                If Not Validar_Rfc() Then
                    txtClaveRfc.Focus()
                    Exit Sub
                End If

            End If
        End If
        ' The previous modMensaje is saved and put back after printing, so the typed message
        ' applies only to this run.
        strMsgAnt = modMensaje
        modMensaje = txtMsg.Text.Trim
        ' modMesOpe must equal the invoice month as two digits; March gives "03".
        If CBool(modMesOpe = Format(dtpFecha.Value.Month, "00").ToString) Then
            modDecIva = decIva
            modDecPorIva = decPorcIva
            ' A zero rate becomes 16 here, which is the same rule Crear_Xml uses.
            If modDecPorIva = 0 Then
                modDecPorIva = 16
            End If
            mLugExp = mLugExp.Trim
            modLugExp = mLugExp
            decTotSub = decSubtotal
            decTotTot = decTotal
            decPiv = decPorcIva
            decTotIva = decIva

            mLeyenda = ""

            ' Character 22 of mVecRfc adds the validity legend with the approval date. Either
            ' character 22 or character 1 sets modRep to 14 and turns strFolio into an integer
            ' string ("007" becomes "7"), so strFolio must be numeric. Otherwise modRep is 3.
            If Mid(mVecRfc, 22, 1) = "1" Then
                mLeyenda = "Este comprobante tendrá una vigencia de dos años contados a partir de la fecha de aprobación de la asignación de folios, la cual es: " & mdatFecApr.ToShortDateString
                'Genera cadena original a partir del RFC
                mFeFol = CInt(strFolio).ToString.Trim
                modRep = 14
            ElseIf Mid(mVecRfc, 1, 1) = "1" Then
                'Genera cadena original a partir del Cliente
                mFeFol = CInt(strFolio).ToString.Trim
                modRep = 14
            Else
                modRep = 3
            End If
            Proceso_imprimir()
        Else
            MessageBox.Show("Mes fuera de período de facturación" & Chr(13) & _
                                 "El mes actual de facturación es " & modMesOpe & Chr(13) & _
                                 "No se permite facturar.  Modifique el mes.", "Status", _
                                 MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If
        ' Restoring modMensaje and calling Proceso_cancelar happen after printing and after the
        ' month refusal, but not after the earlier Exit Sub paths.
        modMensaje = strMsgAnt
        Proceso_cancelar()
        Beep()
    End Sub

    Private Sub btnCanc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCanc.Click
        ' After the form is cleared, the RFC entry and the new-client button are enabled again and
        ' the email field is emptied and locked, ready for the next client.
        Cursor.Current = Cursors.WaitCursor
        Proceso_cancelar()
        txtClaveRfc.Enabled = True
        btnAltCli.Enabled = True
        txtEmail.Text = ""
        txtEmail.Enabled = False
        txtClaveRfc.Focus()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnTeclado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTeclado.Click

        ' Val reads the leading number of strVerSO, so "6.1" gives 6.1 and starts the system
        ' on-screen keyboard. Lower values start FreeVK.exe.
        If Val(strVerSO) >= 6 Then
            Process.Start("c:\Windows\System32\Osk.exe")
        Else
            Process.Start("c:\Windows\System32\FreeVK.exe")
        End If

    End Sub

    Private Sub Habilita_Imprimir()

        Try
            ' Each check only returns early. A non-numeric txtSku makes the comparison with 0
            ' throw, and the Catch returns as well.
            If txtClaveRfc.Text = "" Then
                Exit Sub
            End If

        Catch ex As Exception
            Exit Sub
        End Try

        Try
            If txtSku.Text = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Exit Sub
        End Try

        Try
            If davCardex.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        ' Button2 makes No the default, so pressing Enter does not close the kiosk.
        respuesta = MessageBox.Show("Desea cerrar el Kiosco de Facturación ?" & Chr(13), "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If respuesta = vbYes Then
            ProOsk = Process.GetProcesses

            For Each proProc In ProOsk

                If Val(strVerSO) >= 6 Then

                    ' ProcessName has no ".exe", so "osk" matches Osk.exe. The name is chosen by
                    ' the same version rule btnTeclado_Click used to start the keyboard. The match
                    ' is case-sensitive.
                    If proProc.ProcessName = "osk" Then proProc.Kill()

                Else

                    If proProc.ProcessName = "FreeVK" Then proProc.Kill()

                End If

            Next

            ' frmFin is shown modally, so Cancelar runs only after it closes.
            frmFin.ShowDialog()
            Cancelar()
        End If

    End Sub

    Private Sub PicLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicLogo.Click

        respuesta = MessageBox.Show("Desea cerrar el Kiosco de Facturación ?" & Chr(13), "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If respuesta = vbYes Then

            ProOsk = Process.GetProcesses

            For Each proProc In ProOsk

                If Val(strVerSO) >= 6 Then

                    If proProc.ProcessName = "osk" Then proProc.Kill()

                Else

                    If proProc.ProcessName = "FreeVK" Then proProc.Kill()

                End If
            Next

            frmFin.ShowDialog()
            Cancelar()
        End If

    End Sub

    Private Sub PicCfd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicCfd.Click

        Exhibe_Clientes()

    End Sub
    ''' <summary>
    ''' frmKio_ConCli runs modally. Afterwards, a non-empty modClaveCli is loaded through Leer_Cli.
    ''' An empty value, or an exception while loading, resets the form the same way btnCanc_Click
    ''' does and sets bolError.
    ''' </summary>
    Private Sub Exhibe_Clientes()

        Cursor.Current = Cursors.WaitCursor

        Dim frmNew As frmKio_ConCli
        frmNew = New frmKio_ConCli()
        ' Muestra el nuevo formulario de forma
        ' bloqueante.
        frmNew.ShowDialog()
        Cursor.Current = Cursors.Default
        bolError = False
        Try

            If modClaveCli <> "" Then


                modClaveCli = modClaveCli
                modClaveNomCli = modClaveNomCli
                modClaveRfc = modClaveRfc
                txtCli.Text = modClaveCli
                Leer_Cli()
            Else
                Proceso_cancelar()
                bolError = True
                txtClaveRfc.Enabled = True
                btnAltCli.Enabled = True
                txtEmail.Text = ""
                txtEmail.Enabled = False
                txtClaveRfc.Focus()
            End If

        Catch ex As Exception
            Proceso_cancelar()
            bolError = True
            txtClaveRfc.Enabled = True
            btnAltCli.Enabled = True
            txtEmail.Text = ""
            txtEmail.Enabled = False
            txtClaveRfc.Focus()
        End Try

    End Sub
    Private Sub Instalar_Venta()
        ' The backup name takes characters 7 to 10 of txtSku, then "20", then characters 11 and
        ' 12. If those characters are "031524", the name is "BK03152024.zip".
        strBKmmddaaaa = "BK" & Mid(txtSku.Text, 7, 4) & "20" & Mid(txtSku.Text, 11, 2) & ".zip"
        strFechaG = Format(dtpFecha.Value.Date, "yyyyMMdd")
        Cursor.Current = Cursors.WaitCursor
        ' Old strOrder1 and backup zip files are removed from mstrPathRfc before new ones are
        ' fetched.
        Borrar_archivos()
        ' A sale from today is copied live from the server's order.que. Any other date needs that
        ' day's backup zip.
        If datFecSel = Today.Date Then
            Try
                strFue = "\\" & mSvrRed & "\c\pos\order.que"
                strDes = mstrPathRfc & "\order1.que"
                FileCopy(strFue, strDes)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                bolErrTransf = True
            End Try
        Else
            strFue = modPathVenta & "\" & strBKmmddaaaa
            ' A zip already in modPathVenta is used as is. Otherwise it is copied from the
            ' server's ZBack folder, and a copy failure only sets the flag.
            If Not File.Exists(strFue) Then
                Try
                    strFue = "\\" & mSvrRed & "\c\BDrive\ZBack\" & strBKmmddaaaa
                    strDes = modPathVenta & "\" & strBKmmddaaaa
                    FileCopy(strFue, strDes)
                Catch ex2 As Exception
                    bolErrTransf = True
                End Try
            End If
            strDes = modPathVenta & "\" & strBKmmddaaaa
            ' Without the zip, the form closes and nothing else runs.
            If Not File.Exists(strDes) Then
                MessageBox.Show("No localizó la nota de venta  " & mFolX & Chr(13) & Chr(13), "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor.Current = Cursors.Default
                bolErrTransf = True
                txtSku.Text = ""
                Me.Close()
                Exit Sub
            End If
            ' A failed copy here is ignored, and the order1.que check below decides the outcome.
            Try
                strFue = modPathVenta & "\" & strBKmmddaaaa
                strDes = mstrPathRfc & "\" & strBKmmddaaaa
                FileCopy(strFue, strDes)
            Catch ex As Exception
            End Try

            Descompacta_Bk()
        End If
        strDes = mstrPathRfc & "\order1.que"
        ' Success depends only on order1.que existing in mstrPathRfc. On success, the sale date
        ' goes to modDatVenta and bolErrTransf is cleared.
        If Not File.Exists(strDes) Then
            MessageBox.Show("No localizó la nota de venta  " & mFolX & Chr(13) & Chr(13), "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bolErrTransf = True
        Else
            modDatVenta = datFecSel
            txtSku.Text = ""
            bolErrTransf = False
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Borrar_archivos()
        ' Making mstrPathRfc the current folder lets the relative names and the Bk*.zip pattern
        ' resolve there. A file that is missing raises an error, which is ignored.
        ChDir(mstrPathRfc)
        Try
            Kill(strOrder1)
        Catch ex As Exception
        End Try
        Try
            Kill(strBKmmddaaaa)
        Catch ex As Exception
        End Try
        Try
            Kill("Bk*.zip")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the module values for the HTTP transfer; Traer_Archivo_Http uses modPathCarpPcHtp as
    ''' its working folder.
    ''' </summary>
    Private Sub Traer_archivos()
        modPathCarpPcHtp = mstrPathRfc
        modArchHtp = strBKmmddaaaa
        modPathSvrSieSqlHtp = modPathUrl.Trim
        modPathCarpSvrSieHtp = modPathVenta2
        modTitHtp = "Administrador Sierra  -  Transferir archivos  -  HTTP"
        Traer_Archivo_Http()
        ChDir(modPathCarpPcHtp)
    End Sub

    Private Sub Traer_Archivo_Http()
        ' Crear_Temps runs first, and Borrar_Temp runs on every path through the SigExp label.
        Crear_Temps()
        ChDir(modPathCarpPcHtp)
        strSistema = strPF & "\Utilerias SIERRA\Utilerias de Base de Datos SQL\TrfHtp.exe"
        Try
            proLoc = New Diagnostics.Process
            proLoc.StartInfo.FileName = strSistema
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proLoc.Start()
            ' WaitForExit blocks until TrfHtp.exe ends, so the file check below sees its result.
            ' If the program cannot start, a warning is shown and the check still runs.
            proLoc.WaitForExit()
            proLoc.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString & Chr(13) & strMensaje, "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' The relative name resolves in modPathCarpPcHtp, the folder set by ChDir. A missing file
        ' skips all copying.
        If Not File.Exists(strBKmmddaaaa) Then
            bolErrTransf = True
            GoTo SigExp
        Else
            bolErrTransf = False
        End If
        Try
            ' An empty modPathUrl copies to the base folders; otherwise modNumLoc is added to the
            ' folder name. modCnx 0 or 2 copies to modPathVenta and 1 copies to the SQL server's
            ' ZBack share. Any other value copies nothing, and copy errors are ignored.
            If Len(modPathUrl) = 0 Then
                Select Case modCnx
                    Case 0, 2 'ok
                        Try
                            strFue = strBKmmddaaaa
                            strDes = modPathVenta & "\" & strBKmmddaaaa
                            FileCopy(strFue, strDes)
                        Catch ex As Exception
                        End Try
                    Case 1 'ok
                        Try
                            strFue = strBKmmddaaaa
                            strDes = "\\" & modNomSvrSql & "\c\BDrive\ZBack\" & strBKmmddaaaa
                            FileCopy(strFue, strDes)
                        Catch ex As Exception
                        End Try
                End Select
            Else
                Select Case modCnx
                    Case 0, 2 'ok
                        Try
                            strFue = strBKmmddaaaa
                            strDes = modPathVenta & modNumLoc & "\" & strBKmmddaaaa
                            FileCopy(strFue, strDes)
                        Catch ex As Exception
                        End Try
                    Case 1
                        Try
                            strFue = strBKmmddaaaa
                            strDes = "\\" & modNomSvrSql & "\c\BDrive\ZBack" & modNumLoc & "\" & strBKmmddaaaa
                            FileCopy(strFue, strDes)
                        Catch ex As Exception
                        End Try
                End Select
            End If
        Catch exAb As Exception
        End Try
SigExp:
        Borrar_Temp()
    End Sub

End Class
