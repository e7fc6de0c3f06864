Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic

Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Imports System.Text
Imports System.Linq
Imports SF_ConectorWS_TypeLib
Imports zxing

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    'variables

    ''' <summary>
    ''' Signs doc in place. It serializes doc, builds the cadena original with the XSLT at
    ''' xsltCadenaoriginal and signs it with the private key from certificadoSello and
    ''' claveCertSello. It then fills noCertificado, certificado and sello and copies the seal to
    ''' Module1.mFeSelDig. certificadoSello must name a file that contains the private key.
    ''' </summary>
    Public Sub Firma()
        Try
            'MemoryStream es un stream (flujo) que se crea en memoria. El archivo xml reside en memoria.
            Dim srXml As New MemoryStream()

            'A través de un XmlTextWriter transformaremos el XML en un Stream
            Dim xwXml As New XmlTextWriter(srXml, UTF8withoutBOM)

            'Toda la información requerida para firmar la rescatamos de un certificado x509 (archivo .cer)
            Dim certificado As New X509Certificate2(certificadoSello, claveCertSello)

            'Los objetos X509Certificate2 no siempre contienen información sobre el número de serie del certificado.
            'Se recomienda rescatar el número de serie con otros métodos.

            Dim result As String = ""
            ' GetSerialNumberString gives two hex digits per byte, so its length is always even
            ' and serial(i) never runs past the end. The loop keeps only the characters at odd
            ' zero-based indexes, which is the second digit of each pair, so "3330" becomes "30".
            ' Valida repeats this derivation and compares the result with noCertificado, so both
            ' loops must stay identical.
            Dim serial As String = certificado.GetSerialNumberString

            'Generar NoSerie
            'Leer la cadena de bytes transformar a Hex

            'ojo: aqui hay peligro; python utiiliza las siguientes reglas para determinar si el no.serie es positivo:
            '1. si el primer bit del dato (no la cadena de bytes) es 0, el número o arreglo de bytes es positivo
            '2. si el primer bit del dato es 1, es negativo
            '2A. si es negativo, se realiza el complemento
            'esto se hace para determinar el signo el número; el bit de signo se antepone al primer bit;
            For i As Short = 1 To serial.Length
                'si es el segundo carácter (segundo bit) , en adelante, de numeros impares (.... 7 , 9 , 11 ....)
                If (i Mod 2) = 1 Then result = result + serial(i)
            Next

            'El numero de certificado forma parte de la cadena original, se asigna antes de serializar
            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4").Item(0).Attributes("noCertificado").Value = result

            'Save(StreamWriter); este Writer que se pasa como parámetro puede ser también cualquier tipo de flujo, desde un MemoryStream
            doc.Save(xwXml)

            'result trae el numero de serie del certificado, con el cual se va a sellar posteriormente

            'Generar certificado cadena de bytes transformar a Base64
            'Se pone en base64 el archivo .cer
            Dim Certbase As String = Convert.ToBase64String(certificado.Export(X509ContentType.Cert))

            'Se guarda información para sellar
            Dim sourceStream As New MemoryStream()
            Dim sw As New XmlTextWriter(sourceStream, UTF8withoutBOM)

            'Creamos el transformador de XSLT, XslCompiledTransform
            Dim xsltTransform = New XslCompiledTransform

            'Obtenemos la hoja XSLT como parámetro. El método Load tiene un caché interno que permite realizar varias verces la carga del objeto sin que esto signifique un processo intensivo.
            xsltTransform.Load(xsltCadenaoriginal)

            'Cargamos el documento XML desde el Stream antes creado; selRecibo.Position = 0 especifica la primera posición del stream,
            'es decir hice un "Rewind" del Stream para que el XPathDocument pueda leer desde el inicio.
            srXml.Position = 0
            ' doc.Save left the stream at its end, so it is rewound first; without this,
            ' XPathDocument would start reading at the end.
            Dim xpathDoc = New XPathDocument(srXml)

            'El document XSLT selRecibo.xsl es aplicado al documento XML y transformado a una Cadena Original
            xsltTransform.Transform(xpathDoc, sw)

            'Calculamos el string de la cadena original y recordamos que ya está en formato UTF8.
            Dim cadena = New SHA256CryptoServiceProvider

            'Originalmente sólamente se utiliza el Hashing para asegurar la integridad de los datos.
            'Para CFDi debería utilizarse RSA como se recomienda en el Anexo 20.
            sourceStream.Position = 0

            'Rescatamos la cadena original en el MemoryStream
            Dim cadOri As String = System.Text.Encoding.UTF8.GetString(sourceStream.ToArray)

            'Se realizan los cambios necesarios a la cadena original, para que al validar la firma no exista ERROR.
            cadOri = Replace(cadOri, "&amp;", "&")
            ' These replacements turn the escaped text that the XmlTextWriter produced back into
            ' literal characters before hashing. Valida applies the same list in the same order,
            ' so any change here must be made there too or the seal will not verify.
            cadOri = Replace(cadOri, "&quot;", Chr(34))
            cadOri = Replace(cadOri, "&lt;", "<")
            cadOri = Replace(cadOri, "&gt;", ">")
            cadOri = Replace(cadOri, "&apos;", Chr(39))

            'Con la clase UTF8 no hay problema con los espacios y acentos (latin letters).
            sourceStream = New MemoryStream(System.Text.Encoding.UTF8.GetBytes(cadOri))

            'Traemos la llave privada
            Dim rsaKey = CType(certificado.PrivateKey, RSACryptoServiceProvider)

            'Firmamos lo anterior con la llave privada del certificado
            Dim firma1 As String = Convert.ToBase64String(rsaKey.SignData(sourceStream.ToArray(), cadena))

            'Asignación del numero de certificado
            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4").Item(0).Attributes("noCertificado").Value = result
            'Escribimos en el atributo certificado
            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4").Item(0).Attributes("certificado").Value = Certbase
            'Escribimos en el atributo sello.
            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4").Item(0).Attributes("sello").Value = firma1
            Module1.mFeSelDig = firma1

        Catch ex As Exception 'handler der Ausnahme
            ' Firma never throws or returns a status. A key that is not an
            ' RSACryptoServiceProvider, a missing attribute or any other failure shows up only as
            ' this text.
            strMsgTim = ex.ToString()
        End Try

    End Sub

    ''' <summary>
    ''' Checks the schema, then that the embedded certificate has no private key, then that its
    ''' derived serial equals noCertificado, and finally that sello verifies over a freshly built
    ''' cadena original. A schema failure returns at once. The later checks all run, and strMsgTim
    ''' ends up holding the last failure.
    ''' </summary>
    Public Function Valida() As Boolean

        Dim Valido As Boolean
        Valido = True

        Dim eventHandler As New System.Xml.Schema.ValidationEventHandler(AddressOf ValidationEventHandler)
        ' Valida never sets validSchema to True, and ValidationEventHandler only sets it to False.
        ' The caller must reset it before each call, or one earlier failure fails every later
        ' validation.
        doc.Schemas.Add("http://www.sat.gob.mx/cfd/4", esquemaCFDv4)
        doc.Validate(eventHandler)

        If (validSchema = True) Then
            lstResult.Items.Add("OK Esquema valido")

        Else
            lstResult.Items.Add("Esquema NO valido")
            Return False
        End If
        'Aqui inicia la validacion del sello
        'Cargamos el certificado
        'Nuevamente movemos nuestro xml a un MemoryStream pero ahora contenido un xml valido
        Dim sourceStream As New MemoryStream()
        Dim sw As New XmlTextWriter(sourceStream, UTF8withoutBOM)

        doc.Save(sw)


        'Obtenemos los atributos del comprobante
        Dim xmlAttributeCollection As XmlAttributeCollection = doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4").Item(0).Attributes

        'Obtenemos el archivo del certificado del xml
        Dim certificado As X509Certificate2
        Try
            ' A missing certificado attribute or invalid Base64 returns False here and skips the
            ' remaining checks.
            certificado = New X509Certificate2(System.Convert.FromBase64String(xmlAttributeCollection("certificado").Value))
        Catch ex As Exception
            lstResult.Items.Add(ex)
            strMsgTim = ex.ToString()
            Return False
        End Try
        ' A certificate taken from the XML should carry only the public part. A private key counts
        ' as a failure, but the checks below still run.
        If (certificado.HasPrivateKey = True) Then
            lstResult.Items.Add("ERROR El certificado contiene una llave privada")
            strMsgTim = "ERROR El certificado contiene una llave privada"
            Valido = False
        Else
            lstResult.Items.Add("OK El certificado no contiene una llave privada")

        End If

        Dim result As String = ""

        Dim serial As String = certificado.GetSerialNumberString

        'Generar NoSerie
        'Leermos la cadena de bytes transformar a Hex

        'Lectura concorde con python:

        'ojo: aqui hay peligro; python utiiliza las siguientes reglas para determinar si el no.serie es positivo:
        '1. si el primer bit del dato (no la cadena de bytes) es 0, el número o arreglo de bytes es positivo
        '2. si el primer bit del dato es 1, es negativo
        '2A. si es negativo, se realiza el complemento
        'esto se hace para determinar el signo el número; el bit de signo se antepone al primer bit; 
        'ya no se lee el primer valor; sino que se empieza en el segundo.
        For i As Short = 1 To serial.Length
            'si es el segundo carácter (segundo bit) , en adelante, numero impar
            If (i Mod 2) = 1 Then result = result + serial(i)
        Next

        'result trae el numero de serie del certificado, con el cual se va a sellar posteriormente
        If (result = xmlAttributeCollection("noCertificado").Value) Then
            lstResult.Items.Add("OK Numero de certificado")
        Else
            lstResult.Items.Add(String.Format("NO coincide el numero de certificado {0} {1}", result, xmlAttributeCollection("noCertificado").Value))
            strMsgTim = String.Format("NO coincide el numero de certificado {0} {1}", result, xmlAttributeCollection("noCertificado").Value.ToString)
            Valido = False
        End If


        Dim cadenaOriginal = New MemoryStream()
        Dim swCadena = New XmlTextWriter(cadenaOriginal, UTF8withoutBOM)

        'transformador XSLT
        Dim xsltTransform = New XslCompiledTransform

        'el arhivo XSLT
        xsltTransform.Load(xsltCadenaoriginal)

        'sourceStream es el documento que se va a transformar (xml)(flujo)
        'xpathDoc es el objeto que toma los datos que lee de sourceStruct
        'situamos el punto de lectura al inicio del flujo
        sourceStream.Position = 0
        'xml que se va a transformar a cadena original 
        Dim xpathDoc = New XPathDocument(sourceStream)

        'se realiza la transformacion
        xsltTransform.Transform(xpathDoc, swCadena)

        ' This must be the same hash algorithm that Firma passes to SignData, or VerifyData fails
        ' on every seal.
        Dim cadena = New SHA256CryptoServiceProvider

        'situamos el puntero de lectura al inicio del flujo(cadena original)
        cadenaOriginal.Position = 0

        'En la clase UTF8Encoding, la informacion viene en formato UTF-8
        Dim cadOri As String = System.Text.Encoding.UTF8.GetString(cadenaOriginal.ToArray)

        'cadOri debe de ser EXACTAMENTE  la cadena original que se usó para sellar el CFDI

        'Se realizan los cambios necesarios a la cadena
        ' original para que al ser validada la firma no exista ERRORes
        cadOri = Replace(cadOri, "&amp;", "&")
        ' This must match Firma's replacement list and order exactly, because cadOri has to be
        ' byte for byte the string that Firma signed.
        cadOri = Replace(cadOri, "&quot;", Chr(34))
        cadOri = Replace(cadOri, "&lt;", "<")
        cadOri = Replace(cadOri, "&gt;", ">")
        cadOri = Replace(cadOri, "&apos;", Chr(39))

        'CON LA CLASE UTF8 NO HAY PROBLEMA CON LOS ESPACIOS Y ACENTOS(latin letters),
        'YA ESTAN INCLUIDOS):
        cadenaOriginal = New MemoryStream(System.Text.Encoding.UTF8.GetBytes(cadOri))

        'se hace la aserción de que el certificado sea compatible al algoritmo, pues de otro modo el compilador da error de ejecución
        Dim rsaKey = CType(certificado.PublicKey.Key, RSACryptoServiceProvider)

        'Validate the signature.
        If (rsaKey.VerifyData(cadenaOriginal.ToArray, cadena, System.Convert.FromBase64String(xmlAttributeCollection("sello").Value))) Then
            lstResult.Items.Add("OK Sello valido")
        Else
            lstResult.Items.Add("ERROR Sello es invalido")
            strMsgTim = "ERROR El Sello es invalido"
            Valido = False
        End If
        Return Valido
    End Function

    Public Sub WriteXmlDoc(ByVal xml As XmlDocument)
        Dim mfile As New System.IO.MemoryStream
        'Puede usar el objeto tipo fileStream si desea guardar 
        'el archivo en disco duro

        'El objeto que se encarga de la escritura al archivo:
        Dim m_xmlw As New XmlTextWriter(mfile, UTF8withoutBOM)

        xml.Save(m_xmlw)

        lstResult.Items.Add(UTF8withoutBOM.GetString(mfile.ToArray))
        ' archxml receives the serialized XML text itself, not a path. It is decoded with the same
        ' encoding that wrote it.
        archxml = UTF8withoutBOM.GetString(mfile.ToArray)
    End Sub
    Private Sub Nombre_ArchivoXml()
        Try
            ' Characters not allowed in Windows file names, along with . - , and ', become spaces.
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
            ' Each Replace makes a single pass, so runs of spaces are collapsed longest first.
            ' Five spaces become two after this line and one after the last line.
            mCli = Replace(mCli, "    ", " ")
            mCli = Replace(mCli, "   ", " ")
            mCli = Replace(mCli, "  ", " ")
        Catch ex As Exception
        End Try
        ' No separator is added, so mPathCfd must end with one. The file name comes from
        ' strReferencia, not from mCli.
        strDocXml = mPathCfd & strReferencia & ".xml" 'path general de donde se guardara el documento xml
    End Sub
    Public Sub ValidationEventHandler(ByVal sender As Object, ByVal e As ValidationEventArgs)
        Select Case (e.Severity)
            Case XmlSeverityType.[Error]
                lstResult.Items.Add("Error: {0} " + e.Message)
                strMsgTim = "Error: {0} " + e.Message.ToString
            Case XmlSeverityType.Warning
                lstResult.Items.Add("Warning: {0} " + e.Message)
                strMsgTim = "Warning: {0} " + e.Message.ToString
        End Select
        ' This is reached for warnings as well as errors, so any warning also fails the schema
        ' check. strMsgTim keeps only the last message.
        validSchema = False
    End Sub
    Public Sub remueveBlancos()
        Dim doc2 As XDocument = XDocument.Load(Me.doc.CreateNavigator.ReadSubtree)
        Dim elem As XElement = doc2.Root
        elem = RemoveAllemptys(doc2.Root, True)
        ' This replaces all of doc's content, and the reader brings no declaration, so the UTF-8
        ' declaration is added back before the root.
        doc.Load(elem.CreateReader)
        Dim dec As XmlDeclaration
        Dim root As XmlElement
        dec = doc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        root = doc.DocumentElement
        doc.InsertBefore(dec, root)
        ' This is set after the load, so it affects only later loads and saves of doc.
        doc.PreserveWhitespace = False

    End Sub
    Private Function RemoveAllemptys(ByVal el As XElement, Optional ByVal includeChildNodes As Boolean = False) As XElement
        Dim att As Object = el.LastAttribute
        Dim b
        ' The loop walks from the last attribute back and saves PreviousAttribute before any
        ' Remove, because a removed attribute has no parent and no longer leads to its neighbour.
        Do Until att Is Nothing
            b = att.PreviousAttribute
            ' Empty sello, noCertificado and certificado are kept because Firma writes them
            ' through Attributes(...).Value, which needs the attribute to exist; a missing one
            ' ends Firma in its Catch. Only values that are exactly empty are removed, and
            ' whitespace-only values stay.
            If att.Value = "" AndAlso att.Name <> "sello" AndAlso att.Name <> "noCertificado" AndAlso att.Name <> "certificado" Then att.Remove()
            att = b
        Loop
        If includeChildNodes Then
            ' Descendants already covers every depth, so each element is cleaned once and is not
            ' recursed into again.
            For Each c As XElement In el.Descendants
                RemoveAllemptys(c, False)
            Next
        End If
        Return el
    End Function

    'Eventos 
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCan.Click
        Proceso_cancelar()
    End Sub

    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Inicializar_DatosCliente()
        Activar_Fra2()
        fra3.Visible = False
        Inactivar_Fra3()
        txtRfc.Text = ""
        txtRfc.Enabled = True
        txtRfc.Focus()
    End Sub


    Private Sub Verifica_CiudadWeb()
        Leer_CiudadWeb()
        If bolExisteCiu = False Then
            Try
                ' This runs only when Leer_CiudadWeb did not find the WEB row, and also when that
                ' read failed, because bolExisteCiu starts False. The VALUES list is positional,
                ' so RfcCiudades must take exactly four values in this order. Insert errors are
                ' ignored.
                strCiudades = "INSERT INTO RfcCiudades VALUES (" & PreparaStr("WEB") & "," & _
                PreparaStr("WEB") & "," & PreparaStr("WEB") & "," & PreparaStr("WEB") & ")"
                dapCiudades.InsertCommand = New SqlCommand(strCiudades, cnnBDRFC)
                strDatos = strCiudades
                Actualiza_Datos()
            Catch ex As Exception
            Finally
                dapCiudades.Dispose()
            End Try
        End If

    End Sub

    Private Sub Leer_CiudadWeb()
        ' Reset first so that any failure below reads as "not found".
        bolExisteCiu = False
        Try
            'Verificar si ya existe la clave
            cnnBDRFC.ConnectionString = modstrcnnBDRFC 'cadena de coneccion al servidor de BD.
            cnnBDRFC.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " & PreparaStr("WEB")

            cmdCiudades = New SqlCommand(strCiudades, cnnBDRFC)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRFC)
            darCiudades = cmdCiudades.ExecuteReader()

            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    bolExisteCiu = True
                End If
            End If

        Catch ex As Exception
            ' No message box is shown when mMet is 1; the error is logged either way.
            If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
            strMsgLog = "Leer_CiudadWeb - " + ex.Message
            Grabar_ErrLog()
        Finally
            ' cnnBDRFC and dapCiudades are closed and disposed here on every path, so callers must
            ' not expect them open afterwards.
            If cmdCiudades IsNot Nothing Then cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    Private Sub Generar_FolioAntesDeTimbrar()
        ' Character 35 of mVecRfc decides when the internal folio is made: "1" means after
        ' stamping, and any other value means before. For each value exactly one of the two
        ' methods calls Genera_folioInterno.
        If Mid(mVecRfc, 35, 1) = "1" Then
        Else
            Genera_folioInterno()
        End If
    End Sub

    Private Sub Generar_FolioDespuesDeTimbrar()
        If Mid(mVecRfc, 35, 1) = "1" Then
            Genera_folioInterno()
        End If

    End Sub
    Private Sub Registrar_FolioNoTimbrado()
        strFechaG = Format(Now, "yyyyMMdd HH:mm:ss").ToString
        ' Only the date part is used, so the time always formats as 00:00:00.
        strFecTktG = Format(datFecSel.Date, "yyyyMMdd HH:mm:ss").ToString

        ' When mBolCedisRfc is set, mFeAnoApr is replaced by mStrRfcSuc before the insert.
        If mBolCedisRfc = True Then
            mFeAnoApr = mStrRfcSuc
        End If
        ' The VALUES list is positional and must match RfcFacturas in column count and order. The
        ' row is marked NO TIMBRADA, with zeros and blanks for amounts and stamp data.
        strFacturas = "INSERT INTO RfcFacturas VALUES (" & PreparaStr(intFolio.ToString) & "," & PreparaStr("NO TIMBRADA") & "," & PreparaStr(strFechaG) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr("0") & "," & PreparaStr(0) & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(strFechaG) & "," & PreparaStr("Z") & "," & PreparaStr(txtCli.Text) & "," & PreparaStr("0") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr(0) & "," & PreparaStr(1) & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("1") & "," & PreparaStr("0") & "," & PreparaStr(modTipoSistema) & "," & PreparaStr(strFecTktG) & "," & PreparaStr(decDsc) & "," & PreparaStr("0") & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr("0") & "," & PreparaStr("0") & ")"

        dapFacturas.InsertCommand = New SqlCommand(strFacturas, cnnBDRFC)
        strDatos = strFacturas
        Actualiza_Datos()

        strTipo = "A"
        strActividad = "Alta: Factura NO TIMBRADA  " + strFolio.Trim + "  " + Format(decTotal, "#,##0.00").ToString + ", " + txtCli.Text.Trim + " " + txtRfc.Text.Trim + " " + txtNom.Text.Trim
        ' strActividad is cut to its first 200 characters before Registra_seguridad.
        If Len(strActividad) > 200 Then
            strActividad = Mid(strActividad, 1, 200)
        End If

        Registra_seguridad()
    End Sub

    Private Sub Registrar_Cuenta()
        ' File number 1 is fixed and must not already be open. FileClose runs in the Finally, so
        ' the file is closed even when an exception occurs inside the loop.
        FileOpen(1, strOrder1, OpenMode.Input)
        Try
        intI = 0
        strPtrCtaX = ""
        Do While Not EOF(1)
            intI = intI + 1
            strLinea = LineInput(1)
            ' The first line is a header and is skipped.
            If intI > 1 Then
                decSub = 0
                decIva = 0
                decTot = 0
                'COMO LEER LOS ENCABEZADOS 
                strRcd = Mid(strLinea, 16, 1) + Mid(strLinea, 1, 4)
                strRcd = StrDup(5 - Len(strRcd.Trim), "0") + strRcd.Trim
                ' Only records with "0" in character 9 are handled; all others are ignored.
                Select Case Mid(strLinea, 9, 1)
                    Case "0"           'encabezados
                        strB40 = Mid(strLinea, 95, 4)

                        ' A conversion error is ignored and reading continues.
                        Try
                            Convertir_Base40_a_Base10()
                        Catch ex As Exception
                        End Try

                        strFol = strB10
                        ' Characters 10-15 are read as MMDDYY with the century fixed at 20.
                        ' DateSerial rolls an out-of-range month or day into the next period
                        ' instead of failing, so only non-numeric text falls back to today.
                        strFec = Mid(strLinea, 10, 6)
                        Try
                            datFec = DateSerial(CInt("20" + Mid(strFec, 5, 2)), CInt(Mid(strFec, 1, 2)), CInt(Mid(strFec, 3, 2)))
                        Catch ex As Exception
                            datFec = Today.Date
                        End Try

                        strFecG = Format(datFec.Date, "yyyyMMdd")
                        Try
                            ' Amounts are eight-character fields parsed with CDec in the current
                            ' culture: 46-53 into decSub, 54-61 into decIva and 70-77 into decCam.
                            ' Unparsable text reads as zero, and lines without a positive subtotal
                            ' are skipped.
                            decSub = CDec(Mid(strLinea, 46, 8))
                        Catch ex As Exception
                            decSub = 0
                        End Try
                        If decSub > 0 Then
                            Try
                                decIva = CDec(Mid(strLinea, 54, 8))
                            Catch ex As Exception
                                decIva = 0
                            End Try
                            decNet = 0
                            decDsc = 0
                            decPro = 0
                            decBru = 0
                            decSub2 = 0
                            decDsc2 = 0
                            strPtr = strRcd

                            If decSub > 0 Then
                                Try
                                    decCam = CDec(Mid(strLinea, 70, 8))
                                Catch ex As Exception
                                    decCam = 0
                                End Try

                                ' Stops at the first header whose folio equals mFolX and with no
                                ' "p" in column 122. When none matches, strPtrCtaX stays empty and
                                ' Grabar_Cta is not called.
                                If strFol = mFolX And Mid(strLinea, 122, 1) <> "p" Then
                                    strPtrCtaX = strPtrCta
                                    Grabar_Cta()
                                    strFolCta = strFol
                                    Exit Do 'sale del ciclo encontro el ticket
                                End If
                            End If


                        End If
                End Select
            End If
        Loop
        Finally
            FileClose(1)
        End Try

    End Sub

End Class
