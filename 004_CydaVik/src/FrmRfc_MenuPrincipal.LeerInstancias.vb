' Loads this form's start-up settings and support data. It reads one-line text files from a
' SierraDocs folder on the current drive to pick database instances and a licence key, and reads
' positional command-line arguments into shared mode variables. It also runs small SQL Server
' commands: a bank lookup, a period update and a column change. It fills the payment and
' tax-regime combo boxes and strips company-type suffixes from the company name using a suffix
' list file. Each database method sets the connection string, opens, runs one command and closes
' in its Finally block, so the methods can be called in any order.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class FrmRfc_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection used only by Leer_BancoSat; its connection string is assigned on every call
    ''' before Open.
    ''' </summary>
    Dim cnnBDRFCSat As System.Data.SqlClient.SqlConnection

    ''' <summary>
    ''' Adapter, command, reader and SQL text for the bank lookup; the command and reader are
    ''' disposed or closed in Leer_BancoSat's Finally block.
    ''' </summary>
    Dim dapBanSat As SqlDataAdapter
    Dim cmdBanSat As SqlCommand
    Dim darBanSat As SqlDataReader
    Dim strBanSat As String

    ''' <summary>
    ''' Holds the DDL that Verifica_Version sets and Actualiza_BDRfc executes, so strVersion must be
    ''' assigned before Actualiza_BDRfc runs.
    ''' </summary>
    Dim dapVersion As SqlDataAdapter
    Dim cmdVersion As SqlCommand
    Dim strVersion As String
    Dim cmdRfc As SqlCommand

    ''' <summary>
    ''' Full path of whichever settings file Leer_Instancias is reading at that moment; it is reused
    ''' for each file in turn.
    ''' </summary>
    Dim strTxt As String
    Dim strInstPdv As String
    Dim strInstLoc As String
    Dim strInstRfc As String
    Dim strLicRfcCedis As String
    Dim strNomEmpXml As String
    Dim strNombreEmpresa As String
    Dim strNomEmpA As String
    Dim strArch1 As String
    Dim strArch2 As String
    ''' <summary>
    ''' Size of FactDup.log in megabytes, rounded to two decimals, or 0 when the file is 1 MB or
    ''' smaller.
    ''' </summary>
    Dim decTamArch As Decimal
    Dim intMaxTam As Integer

    Private Sub Verificar_CarpBakAno()
        ' Mid(CurDir, 1, 2) takes the drive of the current directory, so for "D:\Apps" the folder
        ' is "D:\SierraBDBak\Pdv\" followed by the current year. A failed creation is ignored.
        strPath = Mid(CurDir, 1, 2) + "\SierraBDBak\Pdv\" + Today.Year.ToString
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Looks up the bank whose key is mCveBcoSat and leaves its name and RFC in mNomBcoRec and
    ''' mRfcBcoRec. Both are blanked first, so with no matching row the caller gets empty strings.
    ''' </summary>
    Private Sub Leer_BancoSat()
        Try
            mNomBcoRec = ""
            mRfcBcoRec = ""

            cnnBDRFCSat.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCSat.Open()

            ' SELECT * is read by ordinal below, so the name must be the second column and the RFC
            ' the fourth column of RfcSatBan.
            strBanSat = "SELECT * FROM RfcSatBan WHERE RfcSatBan_Cve = " & PreparaStr(mCveBcoSat)
            cmdBanSat = New System.Data.SqlClient.SqlCommand(strBanSat, cnnBDRFCSat)
            dapBanSat.SelectCommand = New System.Data.SqlClient.SqlCommand(strBanSat, cnnBDRFCSat)
            darBanSat = cmdBanSat.ExecuteReader

            ' Only the first row is read. A NULL or non-string value in either column throws
            ' inside its own Try, which leaves that field empty without losing the other.
            If darBanSat.HasRows Then
                If darBanSat.Read Then
                    Try
                        mNomBcoRec = darBanSat.GetString(1).Trim
                    Catch exNomBcoSat As Exception
                        mNomBcoRec = ""
                    End Try
                    Try
                        mRfcBcoRec = darBanSat.GetString(3).Trim
                    Catch exNomBcoSat As Exception
                        mRfcBcoRec = ""
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Runs even when Open fails. The null checks cover a command or reader that was never
            ' created, and the reader is closed before the connection.
            If cmdBanSat IsNot Nothing Then cmdBanSat.Dispose()
            dapBanSat.Dispose()
            If darBanSat IsNot Nothing Then darBanSat.Close()
            cnnBDRFCSat.Close()
            cnnBDRFCSat.Dispose()
        End Try
    End Sub

    Private Sub Actualizar_Periodo()
        ' Builds a two-digit month. For March, "3" has length 1, so StrDup(1, "0") gives "0" and
        ' the result is "03". For November the length is 2, StrDup(0, "0") is empty and the result
        ' stays "11".
        modMesOpe = Today.Month.ToString

        modMesOpe = StrDup((2 - Len(modMesOpe)), "0") + modMesOpe

        Try
            '*Actualiza el periodo en los parametros del SA
            strPrm = "UPDATE RfcParametros SET " & _
            "RfcParametros_PeriodoMes = " & PreparaStr(modMesOpe) & " " & _
            "WHERE RfcParametros_ClaveParametros = " & PreparaStr("0001")

            ' Only the command built below is executed. This adapter command is disposed with the
            ' adapter in the outer Finally.
            dapRfc.UpdateCommand = New SqlClient.SqlCommand(strPrm, cnnBDRFC)

            Try
                cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                cnnBDRFC.Open()
                cmdRfc = New SqlClient.SqlCommand(strPrm, cnnBDRFC)
                cmdRfc.ExecuteNonQuery()

            Catch exprm As Exception
                ' Err is filled in by the Catch, so its number and description come from the
                ' failed Open or ExecuteNonQuery. The error does not reach the outer Catch.
                MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                cnnBDRFC.Close()
                If cmdRfc IsNot Nothing Then cmdRfc.Dispose()
            End Try

            ' mMet is 0 when no mode argument was given or the first argument failed to convert in
            ' Leer_mMet, so the beep only happens in that mode.
            If mMet = 0 Then
                Beep()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapRfc.Dispose()
        End Try
    End Sub

    Private Sub Verifica_Version()
        ' Sets RfcClientes_ClaveRfc to char(20) allowing NULL. The statement runs on every call,
        ' and its outcome is reported only through bolError.
        strVersion = "ALTER TABLE RfcClientes ALTER COLUMN RfcClientes_ClaveRfc char(20) NULL"
        Actualiza_BDRfc()
    End Sub

    ''' <summary>
    ''' Executes whatever statement strVersion holds. bolError becomes False on success and True on
    ''' any failure, including a failed connection, and no message is shown.
    ''' </summary>
    Private Sub Actualiza_BDRfc()
        Try

            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()


            cmdVersion = New System.Data.SqlClient.SqlCommand(strVersion, cnnBDRFC)
            dapVersion.InsertCommand = New System.Data.SqlClient.SqlCommand(strVersion, cnnBDRFC)
            cmdVersion.ExecuteNonQuery()
            bolError = False
        Catch exVersion As Exception
            bolError = True
        Finally
            dapVersion.Dispose()
            If cmdVersion IsNot Nothing Then cmdVersion.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try

    End Sub

    Private Sub Carga_Combos()
        ' Each list is cleared before it is filled, so calling this more than once does not
        ' duplicate items.
        Me.cmbForPag.Items.Clear()
        ' When the character at position 37 of mVecRfc is "1", only codes 01 and 04 are offered.
        ' Otherwise the full list is loaded.
        If Mid(mVecRfc, 37, 1) = "1" Then
            Me.cmbForPag.Items.Add("01 Efectivo")
            Me.cmbForPag.Items.Add("04 Tarjeta de crédito")
        Else
            Me.cmbForPag.Items.Add("01 Efectivo")
            Me.cmbForPag.Items.Add("02 Cheque nominativo")
            Me.cmbForPag.Items.Add("03 Transferencia electrónica de fondos")
            Me.cmbForPag.Items.Add("04 Tarjeta de crédito")
            Me.cmbForPag.Items.Add("05 Monedero electrónico")
            Me.cmbForPag.Items.Add("06 Dinero electrónico")
            Me.cmbForPag.Items.Add("08 Vales de despensa")
            Me.cmbForPag.Items.Add("12 Dación en pago")
            Me.cmbForPag.Items.Add("13 Pago por subrogación")
            Me.cmbForPag.Items.Add("14 Pago por consignación")
            Me.cmbForPag.Items.Add("15 Condonación")
            Me.cmbForPag.Items.Add("17 Compensación")
            Me.cmbForPag.Items.Add("23 Novación")
            Me.cmbForPag.Items.Add("24 Confusión")
            Me.cmbForPag.Items.Add("25 Remisión de deuda")
            Me.cmbForPag.Items.Add("26 Prescripción o caducidad")
            Me.cmbForPag.Items.Add("27 A satisfacción del acreedor")
            Me.cmbForPag.Items.Add("28 Tarjeta de débito")
            Me.cmbForPag.Items.Add("29 Tarjeta de servicios")
            Me.cmbForPag.Items.Add("30 Aplicacion de anticipos")
            Me.cmbForPag.Items.Add("99 Por Definir")
        End If

        '*Metodos de pago
        Me.cmbMetPag.Items.Clear()
        Me.cmbMetPag.Items.Add("PUE Pago en una sola exhibición")
        Me.cmbMetPag.Items.Add("PPD Pago en parcialidades o diferido")

        '*Cargar combo Regimen Fiscal
        Me.cmbRegFis.Items.Clear()
        Me.cmbRegFis.Items.Add("601 General de Ley Personas Morales")
        Me.cmbRegFis.Items.Add("603 Personas Morales con Fines no Lucrativos")
        Me.cmbRegFis.Items.Add("605 Sueldos y Salarios e Ingresos Asimilables a Salarios")
        Me.cmbRegFis.Items.Add("606 Arrendamiento")
        Me.cmbRegFis.Items.Add("607 Régimen de Enajenacion o Adquisición de Bienes")
        Me.cmbRegFis.Items.Add("608 Demás ingresos")
        Me.cmbRegFis.Items.Add("609 Consolidación")
        Me.cmbRegFis.Items.Add("610 Residentes en el Extranjero sin Establecimiento Permanente en México")
        Me.cmbRegFis.Items.Add("611 Ingresos por Dividendos (socios y accionistas)")
        Me.cmbRegFis.Items.Add("612 Personas Físicas con Actividades Empresariales y Profesionales")
        Me.cmbRegFis.Items.Add("614 Ingresos por intereses")
        Me.cmbRegFis.Items.Add("615 Régimen de los ingresos por obtencion de premios")
        Me.cmbRegFis.Items.Add("616 Sin obligaciones fiscales")
        Me.cmbRegFis.Items.Add("620 Sociedades Cooperativas de Producción que optan por diferir sus ingresos")
        Me.cmbRegFis.Items.Add("621 Incorporación Fiscal")
        Me.cmbRegFis.Items.Add("622 Actividades Agrícolas, Ganaderas, Silvícolas y Pequeras")
        Me.cmbRegFis.Items.Add("623 Opcional para Grupos de Sociedades")
        Me.cmbRegFis.Items.Add("624 Coordinados")
        Me.cmbRegFis.Items.Add("625 Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas")
        Me.cmbRegFis.Items.Add("626 Régimen Simplificado de Confianza")
        Me.cmbRegFis.Items.Add("628 Hidrocarburos")
        Me.cmbRegFis.Items.Add("629 De los Regimenes Fiscales Preferentes de la Empresas Multinacionales")
        Me.cmbRegFis.Items.Add("630 Enajenación de acciones en bolsa de valoresos")

    End Sub

    ''' <summary>
    ''' Resolves the database instances. With cedis False it first reads InstPdv.txt and
    ''' InstLoc.txt, where an empty or unreadable first line becomes "(Local)". InstRfc.txt and then
    ''' InstRfcCli.txt are always checked. Because InstRfcCli.txt is read last, its server and
    ''' licence override those from InstRfc.txt.
    ''' </summary>
    Private Sub Leer_Instancias(Optional ByVal cedis As Boolean = False)
        If Not cedis Then
            strTxt = Mid(CurDir, 1, 2) + "\SierraDocs\InstPdv.txt"
            Try
                objStreamReader = New StreamReader(strTxt)
                strLinea = objStreamReader.ReadLine
                objStreamReader.Close()
            Catch exTxt As Exception
            End Try
            ' strLinea is a shared field, so if InstPdv.txt cannot be read this takes whatever
            ' strLinea last held.
            strInstPdv = strLinea
            If strInstPdv = "" Then
                strInstPdv = "(Local)"
            End If

            mInstPdv = strInstPdv

            strTxt = Mid(CurDir, 1, 2) + "\SierraDocs\InstLoc.txt"
            Try
                objStreamReader = New StreamReader(strTxt)
                strLinea = objStreamReader.ReadLine
                objStreamReader.Close()
            Catch exTxt As Exception
                strLinea = ""
            End Try
            strInstLoc = strLinea
            If strInstLoc = "" Then
                strInstLoc = "(Local)"
            End If

            mInstLoc = strInstLoc
        End If

        '********************************************************************************************************

        '*Conexion (loc, rem o adt) para el Sistema de Personal Administrativo
        strTxt = Mid(CurDir, 1, 2) + "\SierraDocs\InstRfc.txt"
        ' InstRfc.txt is read line by line: server instance, licence key, branch, and
        ' general-public client key. A missing or blank line keeps the current modSvrSql or
        ' modClaveLicencia, leaves the branch empty, or uses "99999" for the client.
        mBolCedisRfc = False
        If File.Exists(strTxt) Then
            Try
                FileOpen(3, strTxt, OpenMode.Input)

                '*Instancia para RFC
                Try
                    strLinea = LineInput(3).Trim
                Catch exRfc As Exception
                    strLinea = ""
                End Try
                strInstRfc = strLinea
                If strInstRfc = "" Then
                    strInstRfc = modSvrSql
                End If
                modSvrSql = strInstRfc
                ' The RFC server replaces the local instance chosen above, so later code that uses
                ' mInstLoc connects to this server.
                mInstLoc = modSvrSql

                '*Instancia de la Licencia para RFC Cedis
                Try
                    strLinea = LineInput(3).Trim
                Catch exRfc As Exception
                    strLinea = ""
                End Try
                strLicRfcCedis = strLinea
                If strLicRfcCedis = "" Then
                    strLicRfcCedis = modClaveLicencia
                End If
                modClaveLicencia = strLicRfcCedis

                '*Instancia de la Sucursal para RFC Cedis
                Try
                    strLinea = LineInput(3).Trim
                Catch exRfc As Exception
                    strLinea = ""
                End Try
                mStrRfcSuc = strLinea

                '*Cliente de publico en general para RFC Cedis
                Try
                    strLinea = LineInput(3).Trim
                Catch exRfc As Exception
                    strLinea = "99999"
                End Try
                mStrCliPubGen = strLinea
                ' A present but blank fourth line also falls back to "99999", the same as a
                ' missing line.
                If String.IsNullOrEmpty(mStrCliPubGen) Then
                    mStrCliPubGen = "99999"
                End If

                FileClose(3)
            Catch ex As Exception

            End Try

            ' A blank server line is replaced by modSvrSql, so this flag is False only when both
            ' the file line and modSvrSql are empty.
            If Not String.IsNullOrEmpty(strInstRfc) Then
                mBolCedisRfc = True
            End If
        End If

        '***************************************************************************************************************
        strTxt = Mid(CurDir, 1, 2) + "\SierraDocs\InstRfcCli.txt"
        mBolRemoteRfc = False
        ' Cleared so the flag test below reflects only InstRfcCli.txt and not the value left over
        ' from InstRfc.txt.
        strInstRfc = String.Empty
        If File.Exists(strTxt) Then
            Try
                FileOpen(4, strTxt, OpenMode.Input)

                '*Instancia para el cliente
                Try
                    strLinea = LineInput(4).Trim
                Catch exPer As Exception
                    strLinea = ""
                End Try
                strInstRfc = strLinea
                If strInstRfc = "" Then
                    strInstRfc = modSvrSql
                End If
                modSvrSql = strInstRfc
                mInstLoc = modSvrSql

                '*Instancia de la Licencia para el cliente
                Try
                    strLinea = LineInput(4).Trim
                Catch exRfc As Exception
                    strLinea = ""
                End Try
                strLicRfcCedis = strLinea
                If strLicRfcCedis = "" Then
                    strLicRfcCedis = modClaveLicencia
                End If
                modClaveLicencia = strLicRfcCedis

                ' A non-empty client instance turns on remote mode and turns off the Cedis flag,
                ' so the two flags are never both True after this block.
                If Not String.IsNullOrEmpty(strInstRfc) Then
                    mBolRemoteRfc = True
                    mBolCedisRfc = False
                End If
                FileClose(4)

                ' In remote mode the point-of-sale instance is read again from InstPdv.txt even
                ' when cedis is True, using file number 5 so it does not clash with numbers 3 and
                ' 4.
                strTxt = Mid(CurDir, 1, 2) + "\SierraDocs\InstPdv.txt"
                If File.Exists(strTxt) Then
                    Try
                        FileOpen(5, strTxt, OpenMode.Input)
                    Catch exPdv As Exception
                    End Try

                    '*Instancia del punto de venta
                    Try
                        strLinea = LineInput(5).Trim
                    Catch exMant As Exception
                        strLinea = ""
                    End Try

                    strInstPdv = strLinea
                    If strInstPdv = "" Then
                        strInstPdv = "(Local)"
                    End If

                    mInstPdv = strInstPdv
                    FileClose(5)
                End If
            Catch exTxt As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Builds strNomEmpXml from strNombreEmpresa, which is itself upper-cased in place. Dots and
    ''' commas are removed, and at most one company-type suffix listed in SocMerc.txt is cut off.
    ''' For example, "Acme, S.A. de C.V." becomes "ACME SA DE CV " and, with the suffix " SA DE CV",
    ''' ends as "ACME".
    ''' </summary>
    Private Sub Asignar_NomEmpXml()
        strNombreEmpresa = strNombreEmpresa.ToUpper
        strNomEmpXml = Replace(strNombreEmpresa, ".", "")
        strNomEmpXml = Replace(strNomEmpXml, ",", "")
        ' The trailing space lets a suffix stored as " SA " match at the very end of the name.
        If Not strNomEmpXml.EndsWith(" ") Then
            strNomEmpXml = strNomEmpXml + " "
        End If

        Try
            strNomEmpA = strNomEmpXml
        Catch ex As Exception
            strNomEmpA = ""
        End Try

        Dim contenidoX As New List(Of String)()
        ' Without the suffix file the name keeps its dots, commas and type, only upper-cased and
        ' trimmed.
        If Not File.Exists(Mid(CurDir, 1, 2) + "\SierraDocs\SocMerc.txt") Then
            strNomEmpXml = strNombreEmpresa.Trim
            Exit Sub
        End If

        Dim fromFileX As String() = File.ReadAllLines(Mid(CurDir, 1, 2) + "\SierraDocs\SocMerc.txt")
        contenidoX.AddRange(fromFileX)
        ' CompararLongitud sets the order in which suffixes are tried, and that matters because
        ' only the first suffix that matches is removed.
        contenidoX.Sort(AddressOf CompararLongitud)

        For Each str As String In contenidoX
            strLinea = str.ToUpper.TrimEnd()
            ' Padding each entry with spaces on both sides makes it match whole words only. " SA "
            ' matches in "ACME SA " but not inside "CASA ".
            If Not strLinea.EndsWith(" ") Then
                strLinea = strLinea + " "
            End If
            If Not strLinea.StartsWith(" ") Then
                strLinea = " " + strLinea
            End If

            ' LastIndexOf takes the rightmost occurrence, so the suffix is removed from the end
            ' rather than from an earlier word.
            Dim posX As Integer = strNomEmpXml.LastIndexOf(strLinea)
            If posX <> -1 Then
                strNomEmpXml = strNomEmpXml.Remove(posX, strLinea.Length).Insert(posX, "")
            End If
            ' strNomEmpA holds the cleaned name before any removal, so the loop stops as soon as
            ' one suffix has been cut. Removing the suffix also drops the trailing space, while an
            ' unmatched name keeps it.
            If strNomEmpXml <> strNomEmpA Then
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Overwrites SocMerc.txt with the default suffix list. Each entry starts with a space, and
    ''' longer forms such as " SA DE CV" appear before shorter ones such as " SA".
    ''' </summary>
    Private Sub Crear_SocMerc()
        FileOpen(1, Mid(CurDir, 1, 2) + "\SierraDocs\SocMerc.txt", OpenMode.Output)

        strLinea = " S EN C POR A"
        Asignar_Linea()
        strLinea = " SA DE CV"
        Asignar_Linea()
        strLinea = " SC DE RL DE CV"
        Asignar_Linea()
        strLinea = " SC DE RL"
        Asignar_Linea()
        strLinea = " S EN NC"
        Asignar_Linea()
        strLinea = " SAPI DE CV"
        Asignar_Linea()
        strLinea = " S EN CS"
        Asignar_Linea()
        strLinea = " S DE RL DE CV"
        Asignar_Linea()
        strLinea = " S DE RL"
        Asignar_Linea()
        strLinea = " S EN C"
        Asignar_Linea()
        strLinea = " SAS"
        Asignar_Linea()
        strLinea = " SAPI"
        Asignar_Linea()
        strLinea = " SA"
        Asignar_Linea()
        strLinea = " SCL"
        Asignar_Linea()
        strLinea = " SC"
        Asignar_Linea()
        strLinea = " AC"
        Asignar_Linea()
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Writes strLinea to file number 1, so Crear_SocMerc must open that number first. PrintLine
    ''' then ends the line even when Print fails.
    ''' </summary>
    Private Sub Asignar_Linea()
        Try
            Print(1, strLinea)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        PrintLine(1)
    End Sub

    ''' <summary>
    ''' Resets every argument-driven variable, then reads command-line arguments by position.
    ''' Argument 1 is the mode in mMet, and arguments 2 to 4 mean different things depending on
    ''' whether the mode is 2.
    ''' </summary>
    Private Sub Leer_mMet()
        mMet = 0
        mCveCli = ""
        mdecImp = 0
        mstrFac = ""
        mMetLoc = 999999
        mMetIncludedPayments = "91,92"
        mMetBolToday = False
        ' Element 0 is the program path, so a count of 1 means no arguments were passed.
        If Environment.GetCommandLineArgs().Count = 1 Then
            mMet = 0
        Else
            Dim a As Integer
            ' Arguments are read in ascending order, so mMet is already set from argument 1 when
            ' arguments 2 to 4 test it. Arguments beyond the fourth are ignored.
            For a = 1 To Environment.GetCommandLineArgs().Count - 1
                Select Case a
                    Case 1
                        Try
                            ' PadLeft(1, "0") turns an empty argument into "0". A text that cannot
                            ' be converted for mMet throws and falls back to 0.
                            mMet = Environment.GetCommandLineArgs(a).PadLeft(1, "0")
                        Catch ex As Exception
                            mMet = 0
                        End Try
                    Case 2
                        If mMet = 2 Then
                            ' In mode 2, argument 2 sets mMetLoc only when position 49 of mVecRfc
                            ' is "1". Otherwise mMetLoc keeps 999999.
                            If Mid(mVecRfc, 49, 1) = "1" Then
                                mMetLoc = Environment.GetCommandLineArgs(a).PadLeft(1, "0")
                            End If
                        Else
                            Try
                                mCveCli = Environment.GetCommandLineArgs(a).PadLeft(1, "0")
                            Catch ex As Exception
                                mCveCli = 0
                            End Try
                        End If

                    Case 3
                        If mMet = 2 Then
                            ' In mode 2, arguments 3 and 4 are used only when position 72 of
                            ' mVecRfc is "1". Argument 3 replaces the default "91,92" as given.
                            If Mid(mVecRfc, 72, 1) = "1" Then
                                mMetIncludedPayments = Environment.GetCommandLineArgs(a)
                            End If
                        Else
                            Try
                                mstrImp = Environment.GetCommandLineArgs(a).PadLeft(1, "0")
                            Catch ex As Exception
                                mstrImp = 0
                            End Try
                        End If
                    Case 4
                        If mMet = 2 Then
                            If Mid(mVecRfc, 72, 1) = "1" Then
                                Dim strTod As String = Environment.GetCommandLineArgs(a)
                                Select Case strTod
                                    ' Only "t", "h" or "1" set mMetBolToday, and the comparison is
                                    ' case-sensitive, so "T" leaves it False.
                                    Case "t", "h", "1"
                                        mMetBolToday = True
                                End Select
                            End If
                        Else
                            Try
                                mstrFac = Environment.GetCommandLineArgs(a).PadLeft(1, "0")
                            Catch ex As Exception
                                mstrFac = 0
                            End Try
                        End If
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rotates FactDup.log. When its size in megabytes is above intMaxTam, the log is copied over
    ''' FactDup.Bak and deleted, and any failure is ignored.
    ''' </summary>
    Private Sub Verifica_FactDup()
        strArch1 = Mid(CurDir, 1, 2) + "\SierraDocs\FactDup.log"
        strArch2 = Mid(CurDir, 1, 2) + "\SierraDocs\FactDup.Bak"
        If File.Exists(strArch1) Then

            Dim archivo As FileInfo = New FileInfo(strArch1)
            ' Files of 1 MB or less count as 0 MB. For example, 3,670,016 bytes gives 3584 KB,
            ' which is above 1024, so decTamArch becomes 3.5.
            If archivo.Length / 1024.0 > 1024 Then
                decTamArch = Math.Round(archivo.Length / 1024.0 / 1024.0, 2)
            Else
                decTamArch = 0
            End If
            If decTamArch > intMaxTam Then

                Try
                    FileCopy(strArch1, strArch2)
                    ' The log is deleted only after the backup file exists, so a failed copy never
                    ' loses it.
                    If File.Exists(strArch2) Then
                        Try
                            Kill(strArch1)
                        Catch exKill As Exception

                        End Try
                    End If
                Catch exCopiar As Exception
                End Try

            End If

        End If
    End Sub

End Class
