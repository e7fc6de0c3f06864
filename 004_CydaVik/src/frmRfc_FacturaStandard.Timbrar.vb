' Reads point-of-sale ticket totals and customer data from SQL Server, restores a zipped backup,
' tests database connections, enables menu entries from a permission string, and builds, signs,
' validates and stamps a CFDI 4.0 invoice. Most routines share form-level fields instead of
' parameters: Leer_FacturaPdv fills the totals, strCreCon and strLocPdv, and Timbrar40 may
' overwrite strCreCon and mFeSer before building the XML. Timbrar40 runs its steps in a fixed
' order (create XML, remove blanks, sign, validate, stamp), and each step works on the document
' left by the previous one. Stamping is retried up to five times, and each attempt's status code
' is recorded in strVecTim and written to a log file.
#Region " Imports "

Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml

#End Region

Partial Public Class frmRfc_FacturaStandard
    Inherits Form

#Region " Variables globales "


    ' Definicion de objetos

    ' Variables y Objetos para leer tabla de pdvFac

#End Region

#Region " Nuevas Variables Globales "


#End Region

#Region " Rutinas Cedis "
#End Region

#Region " Controles "

#End Region


    ''' <summary>
    ''' Opens the connection from strCnnBDm with a five-second timeout and runs strConecBD as a
    ''' non-query; a failure is reported to the user, and the connection is closed and disposed
    ''' either way.
    ''' </summary>
    Private Sub Adjuntar_BD()

        cnnBD.ConnectionString = strCnnBDm & ";Connect Timeout=5"

        Try

            cnnBD.Open()
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strConecBD
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception

            Logger.Show("Error al adjuntar la Base de Datos: " & vbCr & ex.Message.ToString, strSistema, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            cmdDatos.Dispose()

        End Try

        cnnBD.Close()
        cnnBD.Dispose()

    End Sub

    ''' <summary>
    ''' Extracts every file from the archive mPathRfc\strBKaaaammdd into mPathRfc; extraction errors
    ''' are swallowed, and Finally closes the archive whether or not it opened.
    ''' </summary>
    Private Sub Descompacta_BkPdv()

        ChDir(mPathRfc) 'Cambia el directorio de trabajo a la ruta donde se va realizar la instalación.

        Try

            strZip = mPathRfc & "\" & strBKaaaammdd

            ZipForge1.FileName = strZip
            ZipForge1.OpenArchive(FileMode.Open)
            ZipForge1.BaseDir = mPathRfc
            ZipForge1.ExtractFiles("*.*")

        Catch ex As Exception

        Finally

            ZipForge1.CloseArchive()

        End Try

    End Sub

    ''' <summary>
    ''' Loads the PdvCta row for folio intTkt into the shared totals; every output is reset first,
    ''' so a missing folio leaves zeros, strLocPdv "1", strCreCon "0" and bolExisteFolio False.
    ''' </summary>
    Private Sub Leer_FacturaPdv()

        Try

            decSubTot = 0
            decTotIva = 0
            decTotal = 0
            decDscX = 0
            dec95 = 0
            dec96 = 0

            strLocPdv = "1"
            strCreCon = "0"
            'Modificacion de Cajero
            strCajero = String.Empty
            'Termina Modificacion de Cajero

            bolExisteFolio = False

            cnnBDFacPdv.ConnectionString = modstrcnnBDPdv & ";Connect Timeout=5"
            cnnBDFacPdv.Open()

            strFacPdv = "SELECT * FROM PdvCta " & "WHERE PdvCta_Fol = " & PreparaStr(intTkt)

            cmdFacPdv = New SqlCommand(strFacPdv, cnnBDFacPdv)

            dapFacPdv.SelectCommand = New SqlCommand(strFacPdv, cnnBDFacPdv)
            dasFacPdv = New DataSet()
            dapFacPdv.Fill(dasFacPdv, "tblFacPdv")

            ' The DataSet filled above and this reader run the same query; the values below come
            ' only from the reader's first row.
            darFacPdv = cmdFacPdv.ExecuteReader

            If darFacPdv.HasRows Then

                davFacPdv = New DataView
                davFacPdv = dasFacPdv.Tables("tblFacPdv").DefaultView

                If darFacPdv.Read Then

                    ' Each column is read by ordinal inside its own Try, so a NULL or a type
                    ' mismatch sets that one field to its default without stopping the others.
                    Try
                        decSubTot = darFacPdv.GetDecimal(10)
                    Catch exDato As Exception
                        decSubTot = 0
                    End Try

                    Try
                        decTotIva = darFacPdv.GetDecimal(11)
                    Catch exDato As Exception
                        decTotIva = 0
                    End Try

                    Try
                        dec95 = darFacPdv.GetDecimal(29)
                    Catch exDato As Exception
                        dec95 = 0
                    End Try

                    Try
                        dec96 = darFacPdv.GetDecimal(30)
                    Catch exDato As Exception
                        dec96 = 0
                    End Try

                    ' The total leaves out dec95, dec96 and decDscX; for example, subtotal 100 and
                    ' VAT 16 give decTotal 116.
                    decTotal = decSubTot + decTotIva

                    Try
                        dec93 = darFacPdv.GetDecimal(27)
                    Catch exDato As Exception
                        dec93 = 0
                    End Try

                    ' Any positive value in ordinal column 27 marks the ticket with strCreCon "1";
                    ' zero, a negative value or an unreadable value gives "0".
                    If dec93 > 0 Then
                        strCreCon = "1"
                    Else
                        strCreCon = "0"
                    End If

                    Try
                        decDscX = darFacPdv.GetDecimal(28)
                    Catch exDato As Exception
                        decDscX = 0
                    End Try
                    Try
                        strLoc = darFacPdv.GetString(16)
                    Catch exDato As Exception
                        strLoc = "1"
                    End Try

                    strLocPdv = strLoc

                    Try

                        strCajero = darFacPdv.GetString(14)

                    Catch exCajero As Exception

                        strCajero = String.Empty

                    End Try

                    mGlobalCashier = strCajero

                    bolExisteFolio = True

                End If

            End If

        Catch ex As Exception


            ' With mMet 0 the error is only shown; any other mode also copies the message to
            ' strMsgTim and writes it through Grabar_ErrLog before showing it.
            Select Case mMet

                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            End Select

        Finally

            If cmdFacPdv IsNot Nothing Then cmdFacPdv.Dispose()
            dapFacPdv.Dispose()
            If darFacPdv IsNot Nothing Then darFacPdv.Close()
            cnnBDFacPdv.Close()
            cnnBDFacPdv.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Looks up customer strCliF in rfcClientes; bolExisteFac is True only when a row is read, and
    ''' strNomF receives ordinal column 3 with spaces trimmed, or "" if that column can't be read.
    ''' </summary>
    Private Sub Leer_Cli()

        bolExisteFac = False
        strNomF = ""

        Try


            cnnBDRFCcli.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCcli.Open()

            strClientes = "SELECT * FROM rfcClientes " & "WHERE rfcClientes_Cli = @Cli"

            cmdClientes = New SqlCommand(strClientes, cnnBDRFCcli)
            ' A Nothing customer key is sent as an empty string, so the query runs and finds no
            ' row instead of failing on a null parameter.
            cmdClientes.Parameters.AddWithValue("@Cli", If(strCliF, String.Empty))

            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFCcli)
            dapClientes.SelectCommand.Parameters.AddWithValue("@Cli", If(strCliF, String.Empty))

            darClientes = cmdClientes.ExecuteReader
            If darClientes.Read Then

                If darClientes.HasRows Then

                    Try
                        strNomF = darClientes.GetString(3).Trim
                    Catch exDato As Exception
                        strNomF = ""
                    End Try

                    bolExisteFac = True

                End If

            End If

        Catch ex As Exception

            Select Case mMet

                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            End Select

        Finally

            If cmdClientes IsNot Nothing Then cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFCcli.Close()
            cnnBDRFCcli.Dispose()

        End Try

    End Sub


    ''' <summary>
    ''' Returns "" when cnnBDRFC is already open or opens within five seconds, otherwise the error
    ''' message; when it opens here, Finally still closes and disposes it, so this only tests
    ''' reachability.
    ''' </summary>
    Public Function PruebaConexion_BDRfcAnt(Optional ByVal UserName As String = "", _
                                            Optional ByVal Password As String = "", _
                                            Optional ByVal DataSource As String = "") As String

        If cnnBDRFC.State <> ConnectionState.Open Then

            'Intentar realizar la conexión a la BD.
            'Notar que es dentro de un Try Catch
            Try

                'Se arma la cadena de conexión a la BD
                cnnBDRFC.ConnectionString = strcnnBDRfcAnt & ";Connect Timeout=5"

                cnnBDRFC.Open()
                Return ""

            Catch ex As Exception

                'Si hubiera error al conectar, se regresa el mensaje
                Return ex.Message
                'El uso del Finally y su código es opcional.
                'Se manda llamar antes de ejecutar el Return que ha sido indicado
            Finally

                cnnBDRFC.Close()
                cnnBDRFC.Dispose()

            End Try

        End If

        Return ""

    End Function

    ''' <summary>
    ''' Same test as PruebaConexion_BDRfcAnt, but against strcnnBDRfcAnt2.
    ''' </summary>
    Public Function PruebaConexion_BDRfcAnt2(Optional ByVal UserName As String = "", _
                                            Optional ByVal Password As String = "", _
                                            Optional ByVal DataSource As String = "") As String

        If cnnBDRFC.State <> ConnectionState.Open Then

            'Intentar realizar la conexión a la BD.
            'Notar que es dentro de un Try Catch
            Try

                'Se arma la cadena de conexión a la BD
                cnnBDRFC.ConnectionString = strcnnBDRfcAnt2 & ";Connect Timeout=5"

                cnnBDRFC.Open()
                Return ""

            Catch ex As Exception

                'Si hubiera error al conectar, se regresa el mensaje
                Return ex.Message
                'El uso del Finally y su código es opcional.
                'Se manda llamar antes de ejecutar el Return que ha sido indicado
            Finally

                cnnBDRFC.Close()
                cnnBDRFC.Dispose()

            End Try

        End If

        Return ""

    End Function

    ''' <summary>
    ''' Must run before Autoriza_Options, because slot 1 of ctrlMenu is the only one filled here.
    ''' </summary>
    Private Sub Carga_controles()
        ctrlMenu(1) = cmsPar
    End Sub

    ''' <summary>
    ''' Walks menu slots 1 to intMaxMnu; only slot 1 is mapped, to position 14 of the permission
    ''' string, and the shared intJ and intAut pass the slot and position to Autoriza_opcion.
    ''' </summary>
    Private Sub Autoriza_Opciones()
        For intJ = 1 To intMaxMnu
            Select Case intJ
                Case 1
                    intAut = 14
                    Autoriza_opcion()
            End Select
        Next
    End Sub

    Private Sub Autoriza_opcion()
        ' Enables menu slot intJ when character intAut of modOpciones is "1"; any other character,
        ' or a string shorter than intAut, disables it.
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub

    Private Sub Timbrar40()

        CertificadoPac = mUsuPac.Trim
        ClaveCertPac = mPswPac.Trim
        ' The signing key is looked up next to the certificate, with the extension swapped, e.g.
        ' C:\Cer\sello.cer becomes C:\Cer\sello.pfx.
        certificadoSello = Replace(mFeRutCer, ".cer", ".pfx")
        claveCertSello = mFeSelPsw
        xsltCadenaoriginal = strPF & strDirSie & strDirCfdi & "40\cadenaoriginal_4_0.xslt"
        esquemaCFDv4 = strPF & strDirSie & strDirCfdi & "40\cfdv40.xsd"

        ' Stamping results start cleared, so a run that stops early leaves bolTimbrar False and
        ' the messages empty.
        bolTimbrar = False
        strMsgTim = ""
        strMsgError = ""

        If IsConnectionAvailable() Then

            serieCedisLoc = mFeSer

            ' When the series flag at position 68 of mVecRfc is set, the payment method text
            ' decides strCreCon: "PPD..." gives "1", "PUE..." gives "0" (case-insensitive), and
            ' any other text keeps the value from Leer_FacturaPdv.
            If mBolCedisRfc AndAlso Mid(mVecRfc, 68, 1) = "1" Then

                If txtMetPag.Text.ToLower.StartsWith("ppd") Then
                    strCreCon = "1"
                ElseIf txtMetPag.Text.ToLower.StartsWith("pue") Then
                    strCreCon = "0"
                End If

                Dim dtsSerieSucPagPpd As New DatosSucLocPag
                dtsSerieSucPagPpd = LeerSerieDeSucLocPago(mSuc, cmbLoc.Text, strCreCon)

                ' The configured series is replaced only when the branch/location lookup returns a
                ' non-empty series.
                If Not String.IsNullOrEmpty(dtsSerieSucPagPpd.Serie) Then
                    mFeSer = dtsSerieSucPagPpd.Serie
                    serieCedisLoc = dtsSerieSucPagPpd.Serie
                End If

            End If

            CFDICompleto = New XmlDocument
            ' strErr records the last stage reached ("02" to "05"), so an error raised later shows
            ' how far the process got.
            strErr = "02"

            CreaCFDI40_XMLWriter()

            strErr = "03"

            remueveBlancos40()

            strErr = "04"
            FirmaCFDI40()

            If okValida Then

                strErr = "05"

                If Valida40() Then

                    ' Nineteen spaces hold five three-digit status slots separated by single
                    ' spaces, at positions 1, 5, 9, 13 and 17.
                    strVecTim = StrDup(19, " ")

                    intTim = 1
                    TimbraCFDI40()

                    ' Each failed attempt stores its status in slot intTim before the counter
                    ' advances; after a fifth failure intTim is set to 0, so 0 means every attempt
                    ' failed.
                    If bolTimbrar = False Then

                        Asignar_strTim()
                        intTim = 2
                        Proceso_Timbrar()

                        If bolTimbrar = False Then

                            Asignar_strTim()
                            intTim = 3
                            Proceso_Timbrar()

                            If bolTimbrar = False Then

                                Asignar_strTim()
                                intTim = 4
                                Proceso_Timbrar()

                                If bolTimbrar = False Then

                                    Asignar_strTim()
                                    intTim = 5
                                    Proceso_Timbrar()

                                    If bolTimbrar = False Then

                                        Asignar_strTim()
                                        intTim = 0

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' The log entry and message are skipped only when the first attempt succeeds;
                    ' a success on attempts 2 to 5, or a total failure (intTim 0), is recorded.
                    If Not (bolTimbrar And intTim = 1) Then
                        Grabar_ErrLog2()
                        Dim mMetAux As Integer
                        mMetAux = mMet
                        ' The previous value of mMet is restored right after the message, so later
                        ' routines see the original mode.
                        mMet = 2
                        Logger.Show("bolTimbrar = False, intTim: " & intTim, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        mMet = mMetAux

                    End If

                End If

            End If

        Else

            strErr = "01"

            strMsgTim = "No hay conexión.  Falla de conexion a internet"

            Dim mMetAux As Integer
            mMetAux = mMet
            mMet = 2
            Logger.Show(strMsgTim, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            mMet = mMetAux

        End If

    End Sub

    ''' <summary>
    ''' Writes to SierraDocs\Bitacora_FacDup.log on the drive of the current directory, e.g.
    ''' D:\SierraDocs\Bitacora_FacDup.log when the directory is D:\Apps; the column header is
    ''' written only when the file doesn't exist yet.
    ''' </summary>
    Private Sub Grabar_ErrLog2()

        If File.Exists(Mid(CurDir, 1, 2) & "\SierraDocs\Bitacora_FacDup.log") = False Then

            strLinea = "   Fecha       Hora    S  T  Factura   Status de timbrado                 UUID"

            Try

                Dim foutr As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir, 1, 2) & "\SierraDocs\Bitacora_FacDup.log", True)
                foutr.WriteLine(strLinea, False)
                foutr.Close()

            Catch ex As Exception

            End Try

        End If

        ' Each entry holds the attempt number, the folio, the five-slot status vector and the
        ' UUID, with the upper-cased timestamp added in front; write errors are ignored.
        strLinea = intTim.ToString & "  M  " & strFolio & "  " & strVecTim & "  " & mUuid

        Try

            Dim foutr As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir, 1, 2) & "\SierraDocs\Bitacora_FacDup.log", True)
            foutr.WriteLine(Format(Now(), "dd-MMM-yyyy HH:mm:ss  ").ToUpper & strLinea, False)
            foutr.Close()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Asignar_strTim()

        Try
            ' Left-pads the status to three digits, e.g. 45 becomes "045"; a status longer than
            ' three digits makes StrDup throw, so "000" is stored instead.
            strTim = StrDup(3 - Len(intStatus.ToString), "0") & intStatus.ToString
        Catch ex As Exception
            strTim = "000"
        End Try
        ' Attempt n goes to position 4(n-1)+1; for intTim 3 that is characters 9 to 11.
        Mid(strVecTim, 4 * (intTim - 1) + 1, 3) = strTim

    End Sub

    Private Sub Proceso_Timbrar()

        ' Retries only when the last status is neither 200 nor 307, after a one-second pause;
        ' otherwise the attempt is skipped and bolTimbrar keeps its value.
        If Not (intStatus = 200 Or intStatus = 307) Then
            System.Threading.Thread.Sleep(1000)

            TimbraCFDI40()
        End If

    End Sub

End Class
