' Helpers on the form that record this PC's license use, build an invoice company name with the
' legal-entity suffix removed, read SQL instance and branch settings from text files on the
' current drive, and look up IVA and IEPS data for a sale. Results pass between methods through
' class fields, not return values: Verificar_bolSku sets strSkuX, Leer_TabIesp then sets strTabIva
' and strTabIeps, and the percentage readers use those codes when bolUseBdPdvVentas is False, so
' they must run in that order. Failures usually fall back to a default value and are logged
' through strMsgLog and Grabar_ErrLog. A message box is also shown unless mMet is 1.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmKio_Web
    Inherits Form

    ''' <summary>
    ''' Looks for an AutUso row matching the license key, PC license and system on cnnBDAut, which
    ''' must already be open. If one exists, its timestamp is refreshed; if not, a row is inserted.
    ''' If the lookup itself fails, bolExisteUso stays False and the insert path runs.
    ''' </summary>
    Private Sub Verificar_Uso()
        bolExisteUso = False
        Try
            strLic = "SELECT * FROM AutUso WHERE AutUso_LicSie = " & PreparaStr(modClaveLicencia) & " AND AutUso_LicPc = " & PreparaStr(modLicPc) & " AND AutUso_Sis = " & PreparaStr(strSis)
            cmdLic = New SqlCommand(strLic, cnnBDAut)
            dapLic.SelectCommand = New SqlCommand(strLic, cnnBDAut)
            darLic = cmdLic.ExecuteReader
            ' Reading one matching row is enough to take the update path.
            If darLic.HasRows Then If darLic.Read Then bolExisteUso = True
        Catch ex As Exception
            strMsgLog = "Verificar_Uso - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdLic.Dispose()
            dapLic.Dispose()
            ' The reader is closed before the insert or update runs, because the connection cannot
            ' run a second command while a reader is open on it.
            darLic.Close()
        End Try
        Select Case bolExisteUso
            Case False
                Try
                    ' The INSERT gives no column list, so AutUso's columns must be in this order:
                    ' license key, PC license, system, then the timestamp as text in the form
                    ' yyyyMMdd HH:mm:ss.
                    strLic = "INSERT INTO AutUso VALUES (" & PreparaStr(modClaveLicencia) & "," & PreparaStr(modLicPc) & "," & PreparaStr(strSis) & "," & PreparaStr(Format(Now, "yyyyMMdd HH:mm:ss").ToString) & ")"
                    dapLic.InsertCommand = New SqlCommand(strLic, cnnBDAut)
                    cmdLic = New SqlCommand(strLic, cnnBDAut)
                    cmdLic.ExecuteNonQuery()
                Catch ex As Exception
                    strMsgLog = "Verificar_Uso 2 - " & ex.Message
                    Grabar_ErrLog()
                Finally
                    dapLic.Dispose()
                End Try
            Case True
                Try
                    ' Only AutUso_Fec changes, on the rows matching the same three keys used by
                    ' the lookup.
                    strLic = "UPDATE AutUso SET AutUso_Fec = " & PreparaStr(Format(Now, "yyyyMMdd HH:mm:ss").ToString) & " WHERE AutUso_LicSie = " & PreparaStr(modClaveLicencia) & " AND AutUso_LicPc = " & PreparaStr(modLicPc) & " AND AutUso_Sis = " & PreparaStr(strSis)
                    dapLic.UpdateCommand = New SqlCommand(strLic, cnnBDAut)
                    cmdLic = New SqlCommand(strLic, cnnBDAut)
                    cmdLic.ExecuteNonQuery()
                Catch ex As Exception
                    dapLic.Dispose()
                    strMsgLog = "Verificar_Uso 3 - " & ex.Message
                    Grabar_ErrLog()
                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Sets strNomEmpXml from strNombreEmpresa in upper case, with periods and commas removed and
    ''' at most one suffix from SocMerc.txt taken out. A trailing space is added so that suffixes
    ''' padded with spaces can match at the very end. For example, "Comercial Norte, S.A. de C.V."
    ''' becomes "COMERCIAL NORTE SA DE CV ". " SA DE CV " is then found and removed, leaving
    ''' "COMERCIAL NORTE". strNombreEmpresa itself is left upper-cased.
    ''' </summary>
    Private Sub Asignar_NomEmpXml()
        ''No pasa el Sat con algunas empresas
        strNombreEmpresa = strNombreEmpresa.ToUpper
        strNomEmpXml = Replace(strNombreEmpresa, ".", "") 'Quitar Punto
        strNomEmpXml = Replace(strNomEmpXml, ",", "") 'Quitar Coma
        If Not strNomEmpXml.EndsWith(" ") Then
            strNomEmpXml = strNomEmpXml & " "
        End If
        Try
            ' strNomEmpA keeps the unmodified padded name, so the loop can tell when a removal has
            ' happened.
            strNomEmpA = strNomEmpXml
        Catch ex As Exception
            strNomEmpA = ""
        End Try
        Dim lstSocMerc As New List(Of String)
        Dim strSocMerc As String
        Dim laSocMerc As String()
        ' The path is the drive of the current directory plus \SierraDocs. For example, Mid turns
        ' "C:\Pos" into "C:". If the file is missing, the result is the upper-cased name with its
        ' periods and commas still in place.
        If Not File.Exists(Mid(CurDir(), 1, 2) & "\SierraDocs\SocMerc.txt") Then
            strNomEmpXml = strNombreEmpresa.Trim
            Exit Sub
        End If
        laSocMerc = IO.File.ReadAllLines(Mid(CurDir(), 1, 2) & "\SierraDocs\SocMerc.txt")
        lstSocMerc.AddRange(laSocMerc)
        ''Ordenar el List de la más Larga a la más corta
        lstSocMerc.Sort(Function(a As String, b As String) b.Length.CompareTo(a.Length))
        Dim intPosSocMerc As Integer
        For Each strSocMerc In lstSocMerc
            ' Only trailing blanks are trimmed, so a leading space written by Crear_SocMerc is
            ' kept. Padding on both sides makes each entry match whole words only.
            strLinea = strSocMerc.ToUpper.TrimEnd
            If Not strLinea.EndsWith(" ") Then strLinea = strLinea & " "
            If Not strLinea.StartsWith(" ") Then strLinea = " " & strLinea
            ' LastIndexOf removes the occurrence nearest the end, where a suffix normally sits.
            intPosSocMerc = strNomEmpXml.LastIndexOf(strLinea)
            If intPosSocMerc <> -1 Then
                strNomEmpXml = strNomEmpXml.Remove(intPosSocMerc, strLinea.Length).Insert(intPosSocMerc, "")
            End If
            ' The loop exits as soon as one entry has changed the name, so no more than one suffix
            ' is ever removed.
            If strNomEmpXml <> strNomEmpA Then Exit Sub
        Next
    End Sub
    ''' <summary>
    ''' Writes the default suffix list read by Asignar_NomEmpXml, replacing any existing file. Each
    ''' entry starts with a space. File number 1 must not be open elsewhere when this runs.
    ''' </summary>
    Private Sub Crear_SocMerc()
        FileOpen(1, Mid(CurDir(), 1, 2) & "\SierraDocs\SocMerc.txt", OpenMode.Output)
        strLinea = " S EN C POR A"
        Asignar_Linea()
        strLinea = " SA DE CV"
        Asignar_Linea()
        strLinea = " SC DE RL"
        Asignar_Linea()
        strLinea = " S EN NC"
        Asignar_Linea()
        strLinea = " SAPI DE CV"
        Asignar_Linea()
        strLinea = " S EN CS"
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
        strLinea = " SC"
        Asignar_Linea()
        strLinea = " AC"
        Asignar_Linea()
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Writes strLinea to file number 1. Print adds no line end, so PrintLine(1) ends the line; it
    ''' still runs if Print fails.
    ''' </summary>
    Private Sub Asignar_Linea()
        Try
            Print(1, strLinea)
        Catch ex As Exception
            If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
            strMsgLog = "Asignar_Linea - " & ex.Message
            Grabar_ErrLog()
        End Try
        PrintLine(1)
    End Sub
    ''' <summary>
    ''' Without cedis, the first line of InstPdv.txt and InstLoc.txt gives mInstPdv and mInstLoc,
    ''' and a missing or blank line gives "(Local)". In every call, an optional InstRfc.txt can then
    ''' override the server and license key and set the branch RFC.
    ''' </summary>
    Friend Sub Leer_Instancias(Optional cedis As Boolean = False)
        If Not cedis Then
            'Instancia txt
            strTxt = Mid(CurDir(), 1, 2) & "\SierraDocs\InstPdv.txt"
            Try
                ' A failed open is not reported here; LineInput then fails and the instance is
                ' "(Local)".
                FileOpen(1, strTxt, OpenMode.Input)
            Catch ex As Exception
            End Try
            Try
                strLinea = LineInput(1).Trim
            Catch ex As Exception
                strLinea = ""
            End Try
            strInstPdv = strLinea
            If strInstPdv = "" Then strInstPdv = "(Local)"
            mInstPdv = strInstPdv
            FileClose(1)

            ' Unlike InstPdv.txt, a failure to open this file is logged.
            strTxt = Mid(CurDir(), 1, 2) & "\SierraDocs\InstLoc.txt"
            Try
                FileOpen(2, strTxt, OpenMode.Input)
            Catch ex As Exception
                strMsgLog = "Leer_Instancias - " & ex.Message
                Grabar_ErrLog()
            End Try
            Try
                strLinea = LineInput(2).Trim
            Catch ex As Exception
                strLinea = ""
            End Try
            strInstLoc = strLinea
            If strInstLoc = "" Then strInstLoc = "(Local)"
            mInstLoc = strInstLoc
            FileClose(2)
        End If

        'Instancia y Rfc de Cedis
        strTxt = Mid(CurDir(), 1, 2) & "\SierraDocs\InstRfc.txt"
        mBolCedisRfc = False
        If File.Exists(strTxt) Then
            Try
                FileOpen(3, strTxt, OpenMode.Input)
                Try
                    strLinea = LineInput(3).Trim
                Catch ex As Exception
                    strLinea = ""
                End Try
                strInstRfc = strLinea
                If strInstRfc = "" Then strInstRfc = modSvrSql
                modSvrSql = strInstRfc
                Try
                    strLinea = LineInput(3).Trim
                Catch ex As Exception
                    strLinea = ""
                End Try
                strLicRfcCedis = strLinea
                If strLicRfcCedis = "" Then strLicRfcCedis = modClaveLicencia
                modClaveLicencia = strLicRfcCedis
                Try
                    strLinea = LineInput(3).Trim
                Catch ex As Exception
                    strLinea = ""
                End Try
                mStrRfcSuc = strLinea
                FileClose(3)
            Catch ex As Exception
                strMsgLog = "Leer_Instancias 2 - " & ex.Message
                Grabar_ErrLog()
            End Try
            ' After a successful read, strInstRfc holds either the file's first line or the
            ' earlier modSvrSql. The branch label is shown only when it is non-empty.
            If Not String.IsNullOrEmpty(strInstRfc) Then mBolCedisRfc = True
            LblSuc.Text = "Sucursal " & mStrRfcSuc
            LblSuc.Visible = mBolCedisRfc
        End If
    End Sub
    ''' <summary>
    ''' Resets strTabIeps to "00" and strVecSku to 100 zeros, then loads strTabIva and strVecSku.
    ''' With bolUseBdPdvVentas, the source is the PdvCdx row for intCve and datFechaVenta; otherwise
    ''' it is the PdvSku row for strSkuX. bolExisteRegistro reports whether a row was read.
    ''' strTabIva is not reset here, so it keeps its previous value when no row is found.
    ''' </summary>
    Private Sub Leer_TabIesp(Optional ByVal intCve As Int32 = 0)
        If bolUseBdPdvVentas Then
            Try
                bolExisteRegistro = False
                strTabIeps = "00"
                strVecSku = StrDup(100, "0")
                ' The sale date is sent as yyyy-MM-dd text, so it compares on the date alone.
                strIepsX = "SELECT * FROM PdvCdx WHERE PdvCdx_Cve = " & PreparaStr(CStr(intCve)) & " AND PdvCdx_FechaVenta = " & PreparaStr(datFechaVenta.ToString("yyyy-MM-dd")) & " ORDER BY PdvCdx_Cve ASC;"

                cmdIeps = New SqlCommand(strIepsX, cnnBDIeps)
                dapIeps.SelectCommand = New SqlCommand(strIeps, cnnBDIeps)
                darIeps = cmdIeps.ExecuteReader
                If darIeps.HasRows Then
                    If darIeps.Read Then
                        Try
                            strTabIva = darIeps.Item("pdvcdx_skutabiva").ToString
                        Catch ex As Exception
                            strTabIva = "0"
                        End Try
                        Try
                            strVecSku = darIeps.Item("pdvcdx_skuvec").ToString
                        Catch ex As Exception
                            strVecSku = StrDup(100, "0")
                        End Try

                        bolExisteRegistro = True
                    End If
                End If

            Catch ex As Exception
                If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
                strMsgLog = "Leer_TabIesp - " & ex.Message
                Grabar_ErrLog()
            Finally
                cmdIeps.Dispose()
                dapIeps.Dispose()
                darIeps.Close()
            End Try
        Else
            Try
                bolExisteRegistro = False
                strTabIeps = "00"
                strVecSku = StrDup(100, "0")
                strIepsX = "SELECT * FROM PdvSku WHERE PdvSku_Cve = " & PreparaStr(strSkuX)
                cmdIeps = New SqlCommand(strIepsX, cnnBDIeps)
                dapIeps.SelectCommand = New SqlCommand(strIeps, cnnBDIeps)
                darIeps = cmdIeps.ExecuteReader
                If darIeps.HasRows Then
                    If darIeps.Read Then
                        Try
                            ' SELECT * with column numbers 10 and 11 ties this code to the
                            ' physical column order of PdvSku. A null or non-text value falls back
                            ' to the defaults.
                            strTabIva = darIeps.GetString(10)
                        Catch ex As Exception
                            strTabIva = "0"
                        End Try
                        Try
                            strVecSku = darIeps.GetString(11)
                        Catch ex As Exception
                            strVecSku = StrDup(100, "0")
                        End Try
                        bolExisteRegistro = True
                    End If
                End If
            Catch ex As Exception
                If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
                strMsgLog = "Leer_TabIesp 2 - " & ex.Message
                Grabar_ErrLog()
            Finally
                cmdIeps.Dispose()
                dapIeps.Dispose()
                darIeps.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Sets decPorcIva to the IVA percentage: pdvcdx_skutabivaporc from the PdvCdx row for the sale
    ''' date, or column 1 of the PdvIva row keyed by strTabIva. decPorcIva stays 0 if no row exists
    ''' or the value is not a decimal.
    ''' </summary>
    Private Sub Leer_PorcIvaPdv(Optional ByVal intCve As Int32 = 0)
        If bolUseBdPdvVentas Then
            Try
                bolExisteRegistro = False
                decPorcIva = 0
                strIva = "SELECT * FROM PdvCdx WHERE PdvCdx_Cve = " & PreparaStr(CStr(intCve)) & " AND PdvCdx_FechaVenta = " & PreparaStr(datFechaVenta.ToString("yyyy-MM-dd")) & " ORDER BY PdvCdx_Cve ASC;"
                cmdIva = New SqlCommand(strIva, cnnBDIva)
                dapIva.SelectCommand = New SqlCommand(strIva, cnnBDIva)
                darIva = cmdIva.ExecuteReader
                If darIva.HasRows Then
                    If darIva.Read Then
                        Try
                            decPorcIva = CDec(darIva.Item("pdvcdx_skutabivaporc"))
                        Catch ex As Exception
                            decPorcIva = 0
                        End Try
                        bolExisteRegistro = True
                    End If
                End If
            Catch ex As Exception
                If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
                strMsgLog = "Leer_PorcIvaPdv - " & ex.Message
                Grabar_ErrLog()
            Finally
                cmdIva.Dispose()
                dapIva.Dispose()
                If darIva IsNot Nothing Then darIva.Close()
            End Try
        Else
            Try
                bolExisteRegistro = False
                decPorcIva = 0
                ' strTabIva must already be set, normally by Leer_TabIesp.
                strIva = "SELECT * FROM PdvIva WHERE PdvIva_Cve = " & PreparaStr(strTabIva)
                cmdIva = New SqlCommand(strIva, cnnBDIva)
                dapIva.SelectCommand = New SqlCommand(strIva, cnnBDIva)
                darIva = cmdIva.ExecuteReader
                If darIva.HasRows Then
                    If darIva.Read Then
                        Try
                            decPorcIva = darIva.GetDecimal(1)
                        Catch ex As Exception
                            decPorcIva = 0
                        End Try
                        bolExisteRegistro = True
                    End If
                End If
            Catch ex As Exception
                If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
                strMsgLog = "Leer_PorcIvaPdv 2 - " & ex.Message
                Grabar_ErrLog()
            Finally
                cmdIva.Dispose()
                dapIva.Dispose()
                If darIva IsNot Nothing Then darIva.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as Leer_PorcIvaPdv, for IEPS into decPorcIeps.
    ''' </summary>
    Private Sub Leer_PorcIepsPdv(Optional ByVal intcve As Int32 = 0)
        If bolUseBdPdvVentas Then
            Try
                bolExisteRegistro = False
                decPorcIeps = 0
                strIeps = "SELECT * FROM PdvCdx WHERE PdvCdx_Cve = " & PreparaStr(CStr(intcve)) & " AND PdvCdx_FechaVenta = " & PreparaStr(datFechaVenta.ToString("yyyy-MM-dd")) & " ORDER BY PdvCdx_Cve ASC;"
                cmdIeps = New SqlCommand(strIeps, cnnBDIeps)
                dapIeps.SelectCommand = New SqlCommand(strIeps, cnnBDIeps)
                darIeps = cmdIeps.ExecuteReader
                If darIeps.HasRows Then
                    If darIeps.Read Then
                        Try
                            decPorcIeps = CDec(darIeps.Item("pdvcdx_skutabiepsporc"))
                        Catch ex As Exception
                            decPorcIeps = 0
                        End Try
                        bolExisteRegistro = True
                    End If
                End If

            Catch ex As Exception
                If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
                strMsgLog = "Leer_PorcIepsPdv - " & ex.Message
                Grabar_ErrLog()
            Finally
                cmdIeps.Dispose()
                dapIeps.Dispose()
                darIeps.Close()
            End Try

        Else

            Try
                bolExisteRegistro = False
                decPorcIeps = 0
                ' strTabIeps comes from Leer_TabIesp, which always sets it to "00", so this branch
                ' reads the PdvIeps row with key "00".
                strIeps = "SELECT * FROM PdvIeps WHERE PdvIeps_Cve = " & PreparaStr(strTabIeps)
                cmdIeps = New SqlCommand(strIeps, cnnBDIeps)
                dapIeps.SelectCommand = New SqlCommand(strIeps, cnnBDIeps)
                darIeps = cmdIeps.ExecuteReader
                If darIeps.HasRows Then
                    If darIeps.Read Then
                        Try
                            decPorcIeps = darIeps.GetDecimal(1)
                        Catch ex As Exception
                            decPorcIeps = 0
                        End Try
                        bolExisteRegistro = True
                    End If
                End If
            Catch ex As Exception
                If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
                strMsgLog = "Leer_PorcIepsPdv 2 - " & ex.Message
                Grabar_ErrLog()
            Finally
                cmdIeps.Dispose()
                dapIeps.Dispose()
                darIeps.Close()
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Sets bolSku True when any row of davCdx has a non-blank aSku, and leaves that first SKU in
    ''' strSkuX for Leer_TabIesp. A null aSku throws and counts as blank. If every value is blank,
    ''' strSkuX ends as "". If davCdx has no rows, strSkuX is left unchanged.
    ''' </summary>
    Private Sub Verificar_bolSku()
        bolSku = False
        For intI = 0 To davCdx.Count - 1
            Try
                strSkuX = davCdx.Item(intI)("aSku").Trim
            Catch ex As Exception
                strSkuX = ""
            End Try
            If strSkuX <> "" Then
                bolSku = True
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' When prices include IVA ("1"), sums aImp in vwPag for ticket intPtr over lines whose aPlu
    ''' starts with "94". The sum is used for both decAjuTotX and decDsc, on a connection opened and
    ''' disposed here. Otherwise decAjuTotX takes the current decDsc.
    ''' </summary>
    Private Sub Leer_decAjuTotX()
        If modIvaIncluido = "1" Then
            cnnBDSum.ConnectionString = modstrcnnBDPdv
            cnnBDSum.Open()
            strSum = "SELECT SUM(aImp) FROM vwPag WHERE aPtr = " & PreparaStr(CStr(intPtr)) & " AND SUBSTRING(aPlu, 1, 2) = " & PreparaStr("94")
            cmdSum = New SqlCommand(strSum, cnnBDSum)
            Try
                ' With no matching lines, SUM returns NULL and CDec fails, so the total becomes 0.
                ' With amounts 10 and 5.5, it is 15.5.
                decAjuTotX = CDec(cmdSum.ExecuteScalar)
            Catch ex As Exception
                decAjuTotX = 0
            End Try
            decDsc = decAjuTotX
            cnnBDSum.Close()
            cnnBDSum.Dispose()
        Else
            decAjuTotX = decDsc
        End If
    End Sub
    ''' <summary>
    ''' Reads the first two arguments after the program path into mMet and intOpc; for example,
    ''' "app.exe 1 3" gives mMet 1 and intOpc 3. Non-numeric values give 0. With fewer than two
    ''' arguments, intOpc keeps its previous value.
    ''' </summary>
    Private Sub Leer_mMet()
        mMet = 0
        ' Argument 0 is the executable path, so a count of 1 means no arguments were given.
        If Environment.GetCommandLineArgs.Count = 1 Then
            mMet = 0
        Else
            Dim xI As Integer
            For xI = 1 To Environment.GetCommandLineArgs.Count - 1
                If xI = 1 Then
                    Try
                        ' PadLeft(1, "0"c) turns an empty argument into "0", so CInt returns 0
                        ' instead of throwing.
                        mMet = CInt(Environment.GetCommandLineArgs(xI).PadLeft(1, "0"c))
                    Catch ex As Exception
                        mMet = 0
                    End Try
                End If
                If xI = 2 Then
                    Try
                        intOpc = CInt(Environment.GetCommandLineArgs(xI).PadLeft(1, "0"c))
                    Catch ex As Exception
                        intOpc = 0
                    End Try
                End If
            Next
        End If
    End Sub
End Class
