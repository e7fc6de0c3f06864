' Keeps the RFC database's schema and catalogs up to date. It reads a version vector from
' RfcVersion and checks it, creates catalog tables and views, and loads catalog rows from CSV
' files. It also rewrites client, invoice, parameter and bank rows with UPDATE and INSERT
' statements built as text. Values pass through PreparaStr, and each statement reaches an executor
' through the shared field strVersion, strDatos or strPrm. Actualiza_BDRfc, Actualiza_datos and
' Actualiza_datosRfcPrm open and close their own connection, while Actualiza_BDRfc2,
' Actualiza_datos2 and Actualiza_datosRfc expect the caller to have opened cnnBDRFC already. Most
' failures are caught and dropped, and only some routines report through bolError.
Imports System.Data.SqlClient
Partial Public Class claActBDRfc

    ''' <summary>
    ''' Counts the "1" characters in the first 99 positions of strVector, which Leer_TablaVersion
    ''' fills. Mid returns an empty string past the end, so a shorter vector just counts fewer.
    ''' bolError ends False only when the count is exactly 59; 58 or 60 ones both give True.
    ''' </summary>
    Private Sub Validar_Version()
        intVer = 0
        intI = 1
        Do
            If Mid(strVector, intI, 1) = "1" Then
                intVer = intVer + 1
            End If
            intI = intI + 1
        Loop While intI <= 99
        'Se deberá ajustar cada que cambie la versión de la Base de datos
        If intVer <> 59 Then
            bolError = True
        Else
            bolError = False
        End If
    End Sub

    ''' <summary>
    ''' Opens cnnBDRFC once and keeps it open for all nine updates, because Actualiza_BDRfc2 runs on
    ''' the caller's open connection. Each loop pass loads one key/RFC pair into the shared fields
    ''' before calling Actualizar_RfcBcoSat. These updates fill the RfcSatBan RFC column that
    ''' Alta_CatBanSat leaves NULL.
    ''' </summary>
    Private Sub Actualizar_BcoSat()
        cnnBDRFC.ConnectionString = modstrcnnBDRfc
        cnnBDRFC.Open()
        intI = 1
        Do
            Select Case intI
                Case 1
                    strCveBcoSat = "062"
                    strRfcBco = "BAF950102JP5"
                    Actualizar_RfcBcoSat()
                Case 2
                    strCveBcoSat = "030"
                    strRfcBco = "BBA940707IE1"
                    Actualizar_RfcBcoSat()
                Case 3
                    strCveBcoSat = "036"
                    strRfcBco = "BII931004P61"
                    Actualizar_RfcBcoSat()
                Case 4
                    strCveBcoSat = "072"
                    strRfcBco = "BMN930209927"
                    Actualizar_RfcBcoSat()
                Case 5
                    strCveBcoSat = "002"
                    strRfcBco = "BNM840515VB1"
                    Actualizar_RfcBcoSat()
                Case 6
                    strCveBcoSat = "014"
                    strRfcBco = "BSM970519DU8"
                    Actualizar_RfcBcoSat()
                Case 7
                    strCveBcoSat = "012"
                    strRfcBco = "BBA830831LJ2"
                    Actualizar_RfcBcoSat()
                Case 8
                    strCveBcoSat = "021"
                    strRfcBco = "HMI950125KG8"
                    Actualizar_RfcBcoSat()
                Case 9
                    strCveBcoSat = "044"
                    strRfcBco = "SIN9412025I4"
                    Actualizar_RfcBcoSat()
            End Select
            intI = intI + 1
        Loop While intI <= 9
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()
    End Sub

    ''' <summary>
    ''' Sets RfcSatBan_Rfc for the row whose key is strCveBcoSat. Actualiza_BDRfc2 executes
    ''' strVersion, not strDatos, so the statement has to be built in strVersion. If the key is not
    ''' present, no row is updated and no error is raised.
    ''' </summary>
    Private Sub Actualizar_RfcBcoSat()
        Try
            strVersion = "UPDATE RfcSatBan SET " & _
            "RfcSatBan_Rfc = " & PreparaStr(strRfcBco) & _
            " WHERE RfcSatBan_Cve = " & PreparaStr(strCveBcoSat)
            dapBco.UpdateCommand = New SqlCommand(strVersion, cnnBDRFC)
            strDatos = strVersion
            Actualiza_BDRfc2()
        Catch ex As Exception
        Finally
            dapBco.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Takes the first column of the first RfcVersion row, trimmed, as strVector for
    ''' Validar_Version. bolError becomes True when the table is empty or anything throws. A NULL or
    ''' non-text value makes GetString throw, which also lands here as True.
    ''' </summary>
    Private Sub Leer_TablaVersion()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRfc
            cnnBDRFC.Open()
            strVersion = "SELECT * FROM RfcVersion"
            cmdVersion = New SqlCommand(strVersion, cnnBDRFC)
            darVersion = cmdVersion.ExecuteReader
            If darVersion.HasRows Then
                If darVersion.Read Then
                    bolError = False
                    strVector = darVersion.GetString(0).Trim
                End If
            Else
                bolError = True
            End If
        Catch ex As Exception
            bolError = True
        Finally
            cmdVersion.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens cnnBDRFC, runs strVersion and closes it again, so the caller must not be holding
    ''' cnnBDRFC open. bolError reflects only this one statement; a later call overwrites it.
    ''' </summary>
    Private Sub Actualiza_BDRfc()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRfc
            cnnBDRFC.Open()
            cmdVersion = New SqlCommand(strVersion, cnnBDRFC)
            dapVersion.InsertCommand = New SqlCommand(strVersion, cnnBDRFC)
            cmdVersion.ExecuteNonQuery()
            bolError = False
        Catch ex As Exception
            bolError = True
        Finally
            dapVersion.Dispose()
            cmdVersion.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs strVersion on cnnBDRFC, which the caller must already have opened; the connection is
    ''' left open for the next statement. The caller also closes it.
    ''' </summary>
    Private Sub Actualiza_BDRfc2()
        Try
            cmdVersion = New SqlCommand(strVersion, cnnBDRFC)
            dapVersion.InsertCommand = New SqlCommand(strVersion, cnnBDRFC)
            cmdVersion.ExecuteNonQuery()
            bolError = False
        Catch ex As Exception
            bolError = True
        Finally
            dapVersion.Dispose()
            cmdVersion.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Processes every row of vwRfcClientes. Cities are read on cnnBDRfcCiu while updates go
    ''' through cnnBDRFC, and both stay open for the whole loop. If Cargar_Clientes could not fill
    ''' the view, the exception is raised before either connection opens.
    ''' </summary>
    Private Sub Actualizar_Clientes()
        Cargar_Clientes()
        If davClientes Is Nothing Then Throw New System.InvalidOperationException("tabClientes")
        cnnBDRFC.ConnectionString = modstrcnnBDRfc
        cnnBDRFC.Open()
        cnnBDRfcCiu.ConnectionString = modstrcnnBDRfc
        cnnBDRfcCiu.Open()

        For intI = 0 To davClientes.Count - 1
            Try
                ' Rows are taken from the table by position, while the count comes from its
                ' DefaultView. Cargar_Clientes sets no filter or sort, so both hold the same rows.
                dr1 = dasClientes.Tables("tabClientes").Rows(intI)
                Try
                    ' A NULL or missing column makes the conversion throw, which leaves the key
                    ' empty; PreparaStr then writes it as NULL in the WHERE clause.
                    strClave = dr1.Item("aCli")
                Catch ex As Exception
                    strClave = ""
                End Try
                Try
                    strCiu = dr1.Item("aCveCiu")
                Catch ex1 As Exception
                    strCiu = ""
                End Try
                ' Clients whose city key is "WEB" are left untouched. Any other row gets the city
                ' lookup and then the update. An exception in one row is dropped so the loop moves
                ' on to the next client.
                If strCiu <> "WEB" Then
                    Leer_Ciu()
                    Actualizar_Cliente()
                End If
            Catch ex2 As Exception
            End Try
        Next intI
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()
        cnnBDRfcCiu.Close()
        cnnBDRfcCiu.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the city, state and country that Leer_Ciu left in strCiuX, strEdoX and strPaiX. When
    ''' no city row matched, all three are empty and PreparaStr turns them into NULL, so the
    ''' client's three fields are cleared.
    ''' </summary>
    Private Sub Actualizar_Cliente()
        Try
            '       Actualizar ciudad, estado, Pais
            strPrm = "UPDATE RfcClientes SET " & _
            "RfcClientes_Ciudad = " & PreparaStr(strCiuX) & _
            " ,RfcClientes_Estado = " & PreparaStr(strEdoX) & _
            " ,RfcClientes_Pais = " & PreparaStr(strPaiX) & _
            " WHERE RfcClientes_Cli = " & PreparaStr(strClave)
            dapRfc.UpdateCommand = New SqlCommand(strPrm, cnnBDRFC)
            strDatos = strPrm
            Actualiza_datos2()
        Catch ex As Exception
        Finally
            dapRfc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The UPDATE has no WHERE clause, so every RfcFacturas row gets TipFac set. PreparaStr("0")
    ''' yields '0' in quotes, so the value is written as text. Actualiza_datos opens its own
    ''' connection, so cnnBDRFC must be closed here.
    ''' </summary>
    Private Sub Actualizar_Facturas()
        Try
            strPrm = "UPDATE RfcFacturas SET " & _
            "RfcFacturas_TipFac = " & PreparaStr("0")
            dapRfc.UpdateCommand = New SqlCommand(strPrm, cnnBDRFC)
            strDatos = strPrm
            Actualiza_datos()
        Catch ex As Exception
        Finally
            dapRfc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' davClientes is left Nothing if Fill fails, and then Actualizar_Clientes throws before it
    ''' opens its connections.
    ''' </summary>
    Private Sub Cargar_Clientes()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRfc
            cnnBDRFC.Open()
            strClientes = "SELECT * FROM vwRfcClientes "
            dapClientes = New SqlDataAdapter(strClientes, cnnBDRFC)
            dasClientes = New DataSet
            davClientes = Nothing
            dapClientes.Fill(dasClientes, "tabClientes")
            If Not dasClientes Is Nothing Then
                ' The view is taken unfiltered, so its Count equals the number of loaded rows that
                ' Actualizar_Clientes iterates.
                davClientes = dasClientes.Tables("tabClientes").DefaultView
            End If
        Catch ex As Exception
        Finally
            dapClientes.Dispose()
            dasClientes.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    Private Sub Leer_Ciu()
        'Leer los datos de la ciudad.
        Try
            ' The outputs are cleared first so a client with no matching city, or a failed query,
            ' does not inherit the previous client's values.
            strCiuX = ""
            strEdoX = ""
            strPaiX = ""
            bolExisteRegistro = False
            ' Needs cnnBDRfcCiu open, which Actualizar_Clientes does. Only the first matching row
            ' is used, and its columns 1 to 3 are read as city, state and country.
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(strCiu)
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRfcCiu)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRfcCiu)
            darCiudades = cmdCiudades.ExecuteReader
            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    ' Each column has its own Try, so a NULL in one field leaves only that field
                    ' empty while the others are still read.
                    Try
                        strCiuX = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        strCiuX = ""
                    End Try
                    Try
                        strEdoX = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        strEdoX = ""
                    End Try
                    Try
                        strPaiX = darCiudades.GetString(3).Trim
                    Catch ex As Exception
                        strPaiX = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes three fixed texts into the RfcParametros row whose key is strClave, so strClave must
    ''' be set beforehand. It runs on cnnBDRfcPrm and does not depend on whether cnnBDRFC is open.
    ''' </summary>
    Private Sub Grabar_Parametros2()
        Try
            strPrm = "UPDATE RfcParametros SET " & _
            "RfcParametros_RegFisTxt = " & _
            PreparaStr("GENERAL DE LEY PERSONAS MORALES") & _
            " ,RfcParametros_ForPagTxt = " & _
            PreparaStr("PAGO EN UNA SOLA EXHIBICION") & _
            " ,RfcParametros_MetPagTxt = " & _
            PreparaStr("EFECTIVO") & _
            " WHERE RfcParametros_ClaveParametros = " & _
            PreparaStr(strClave)
            dapRfc.UpdateCommand = New SqlCommand(strPrm, cnnBDRFC)
            strDatos = strPrm
            Actualiza_datosRfcPrm()
        Catch ex As Exception
        Finally
            dapRfc.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Executes whatever statement the caller left in strPrm, through the parameter connection;
    ''' strPrm must be set before the call.
    ''' </summary>
    Private Sub Inicializar_Campo()
        Try
            dapRfc.UpdateCommand = New SqlCommand(strPrm, cnnBDRFC)
            strDatos = strPrm
            Actualiza_datosRfcPrm()
        Catch ex As Exception
        Finally
            dapRfc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens cnnBDRFC itself, so it must be closed on entry. Otherwise Open throws, the statement
    ''' is skipped silently, and the Finally closes the caller's connection. Failures are not
    ''' reported through bolError.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRfc
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs strDatos on the already open cnnBDRFC and leaves it open, so batch loops can call it
    ''' once per row. Errors such as a rejected insert are dropped here and never reach the caller.
    ''' </summary>
    Private Sub Actualiza_datos2()
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Uses its own connection, cnnBDRfcPrm, so parameter updates work whether or not cnnBDRFC is
    ''' open. The connection string is set before every Open.
    ''' </summary>
    Private Sub Actualiza_datosRfcPrm()
        Try
            cnnBDRfcPrm.ConnectionString = modstrcnnBDRfc
            cnnBDRfcPrm.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRfcPrm)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            cmdDatos.Dispose()
            cnnBDRfcPrm.Close()
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Turns a value into an SQL literal. A blank or all-space value becomes unquoted NULL.
    ''' Otherwise single quotes are doubled, the value is trimmed and wrapped in quotes, so " ab'c "
    ''' becomes 'ab''c'. The argument must not be Nothing, since Trim is called on it.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Prepara un string para insert o update
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function

    ''' <summary>
    ''' Opens cnnBDRFC once, inserts ten key/description pairs into WebMpa through Alta_Mpa and
    ''' closes the connection. Keys are passed as text, so "01" keeps its leading zero.
    ''' </summary>
    Private Sub Crear_Mpa()
        cnnBDRFC.ConnectionString = modstrcnnBDRfc
        cnnBDRFC.Open()
        'formas de pago
        strCve = "01"
        strDes = "Efectivo"
        Alta_Mpa()
        strCve = "02"
        strDes = "Cheque nominativo"
        Alta_Mpa()
        strCve = "03"
        strDes = "Transferencia electrónica de fondos"
        Alta_Mpa()
        strCve = "04"
        strDes = "Tarjeta de Crédito"
        Alta_Mpa()
        strCve = "05"
        strDes = "Monedero Electrónico"
        Alta_Mpa()
        strCve = "06"
        strDes = "Dinero electrónico"
        Alta_Mpa()
        strCve = "08"
        strDes = "Vales de despensa"
        Alta_Mpa()
        strCve = "28"
        strDes = "Tarjeta de Débito"
        Alta_Mpa()
        strCve = "29"
        strDes = "Tarjeta de Servicio"
        Alta_Mpa()
        strCve = "99"
        strDes = "Otros"
        Alta_Mpa()
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()
    End Sub

    ''' <summary>
    ''' The insert relies on WebMpa having exactly two columns in this order. Actualiza_datos2
    ''' swallows execution errors, so the Beep can sound only if building the statement throws.
    ''' </summary>
    Private Sub Alta_Mpa()
        Try
            strDatos = "INSERT INTO WebMpa VALUES (" & _
            PreparaStr(strCve) & "," & _
            PreparaStr(strDes) & _
            ")"
            dapDatos.InsertCommand = New SqlCommand(strDatos, cnnBDRFC)
            strDatos = strDatos
            Actualiza_datos2()
        Catch ex As Exception
            Beep()
        Finally
            dapDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The table and views must exist before rows are loaded, hence the order of the two calls.
    ''' </summary>
    Private Sub Crear_CatalogoProductosSat()
        Crear_CatSat()
        Alta_CatSat()
    End Sub

    ''' <summary>
    ''' Each statement opens its own connection through Actualiza_BDRfc, and bolError ends up
    ''' reflecting only the last one. The key column is char(8), which is why Alta_CatSat pads
    ''' seven-character keys. vwConceptos expects RfcConceptos to already have the CveSat and UniSat
    ''' columns.
    ''' </summary>
    Private Sub Crear_CatSat()
        strVersion = _
        "CREATE TABLE RfcCatSat (" & _
        "RfcCatSat_Cve char(8) NOT NULL, " & _
        "RfcCatSat_Des char(180) " & _
        "PRIMARY KEY (RfcCatSat_Cve))"
        Actualiza_BDRfc()
        strVersion = _
        "CREATE VIEW vwCatSat AS " & _
        "SELECT RfcCatSat_Cve AS aCve, " & _
        "RfcCatSat_Des AS aDes " & _
        "FROM   RfcCatSat"
        Actualiza_BDRfc()
        strVersion = _
        "CREATE VIEW vwConceptos AS " & _
        "SELECT RfcConceptos_ClaveConcepto AS aCve, " & _
        "RfcConceptos_Descripcion AS aDes, " & _
        "RfcConceptos_Unitario AS aUnit, " & _
        "RfcConceptos_Unidad AS aUnid, " & _
        "RfcConceptos_CveSat AS aCveSat, " & _
        "RfcConceptos_UniSat AS aUniSat " & _
        "FROM   RfcConceptos"
        Actualiza_BDRfc()
    End Sub

    Private Sub Alta_CatSat()
        'el archivo originalmente fue bajado del SAT como archivo .xls
        'fue trabajado para que cada campo quedara bien formado
        'fue convertido a un archivo CSV separado por comas, con el nombre original (c_ClaveProdServ)
        strArch = strPF & "\Sistemas SIERRA\Facturación Rfc\TxtSat\c_ClaveProdServ.csv"
        '-se importo en BDRfc en la tabla RfcCatSat
        FileOpen(1, strArch, OpenMode.Input)
        ' File number 1 is shared by every loader here, so only one file can be open at a time.
        ' FileOpen sits outside the Try, so a missing file raises to the caller.
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRfc
            cnnBDRFC.Open()
            intI = 0
            Do While Not EOF(1)
                strLinea = LineInput(1)
                intI = intI + 1
                ' The first five lines are skipped, and line six is the first data row.
                If intI > 5 Then
                    Dim arregloDatos() As String
                    ' The line is split on every comma, and only the first two pieces are used. A
                    ' description containing a comma keeps only the text before that comma.
                    arregloDatos = Split(strLinea, ",")
                    Try
                        strCve = arregloDatos(0).Trim
                    Catch ex As Exception
                        strCve = ""
                    End Try
                    ' Restores a leading zero lost in the CSV, so "1234567" becomes "01234567" to
                    ' fit the char(8) key.
                    If Len(strCve) = 7 Then
                        strCve = "0" & strCve
                    End If
                    Try
                        strDes = arregloDatos(1).Trim
                    Catch ex As Exception
                        strDes = ""
                    End Try
                    strDatos = _
                    "INSERT INTO RfcCatSat VALUES (" & _
                    PreparaStr(strCve) & "," & _
                    PreparaStr(strDes) & _
                    ")"
                    Actualiza_datos2()
                End If
            Loop
            cnnBDRFC.Close()
            cmdDatos.Dispose()
        Catch ex As Exception
        Finally
            FileClose(1)
        End Try
    End Sub

    Private Sub Crear_CatalogoUnidadesSat()
        Crear_CatUniSat()
        Alta_CatUniSat()
    End Sub

    Private Sub Crear_CatUniSat()
        strVersion = _
        "CREATE TABLE RfcUniSat (" &
        "RfcUniSat_Cve char(4) NOT NULL, " &
        "RfcUniSat_Des char(180) " &
        "PRIMARY KEY (RfcUniSat_Cve))"
        Actualiza_BDRfc()
        strVersion = _
        "CREATE VIEW vwUniSat AS " &
        "SELECT RfcUniSat_Cve AS aCve, " &
        "RfcUniSat_Des AS aDes " &
        "FROM   RfcUniSat"
        Actualiza_BDRfc()
    End Sub

    ''' <summary>
    ''' Same load as Alta_CatSat: it skips five header lines, inserts on the open cnnBDRFC and keeps
    ''' only the first two comma-separated fields. Keys are inserted as read, with no padding.
    ''' </summary>
    Private Sub Alta_CatUniSat()
        'el archivo originalmente fue bajado del SAT como archivo .xls
        'fue trabajado para que cada campo quedara bien formado
        'fue convertido a un archivo CSV separado por comas, con el nombre original (c_ClaveUnidad)
        ' -se importo en BDRfc en la tabla RfcUniSat
        strArch = strPF & "\Sistemas SIERRA\Facturación Rfc\TxtSat\c_ClaveUnidad.csv"
        FileOpen(1, strArch, OpenMode.Input)
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRfc
            cnnBDRFC.Open()
            intI = 0
            Do While Not EOF(1)
                strLinea = LineInput(1)
                intI = intI + 1
                If intI > 5 Then
                    Dim arregloDatos() As String
                    arregloDatos = Split(strLinea, ",")
                    Try
                        strCve = arregloDatos(0).Trim
                    Catch ex As Exception
                        strCve = ""
                    End Try
                    Try
                        strDes = arregloDatos(1).Trim
                    Catch ex As Exception
                        strDes = ""
                    End Try
                    strDatos = _
                    "INSERT INTO RfcUniSat VALUES (" & _
                    PreparaStr(strCve) & "," & _
                    PreparaStr(strDes) & _
                    ")"
                    Actualiza_datos2()
                End If
            Loop
            cnnBDRFC.Close()
            cmdDatos.Dispose()
        Catch ex As Exception
        Finally
            FileClose(1)
        End Try
    End Sub

    ''' <summary>
    ''' Executes a statement the caller has already placed in strDatos, on an open cnnBDRFC; a
    ''' failure only beeps.
    ''' </summary>
    Private Sub Alta_Banco()
        Try
            dapDatos.InsertCommand = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            Beep()
        Finally
            cmdDatos.Dispose()
            dapDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads CatalogoBancosSat.csv from the TxtSat folder next to the running assembly. The
    ''' CodeBase URI is unescaped so that escaped characters such as %20 become real path
    ''' characters. No header lines are skipped, and the RFC column is inserted as NULL.
    ''' </summary>
    Private Sub Alta_CatBanSat()
        cnnBDRFC.ConnectionString = modstrcnnBDRfc
        cnnBDRFC.Open()
        strArch = System.IO.Path.GetDirectoryName(System.Uri.UnescapeDataString(New System.UriBuilder(System.Reflection.Assembly.GetExecutingAssembly().CodeBase).Path))
        strArch = strArch + "\TxtSat\CatalogoBancosSat.csv"
        Try
            FileOpen(1, strArch, OpenMode.Input)
            Do While Not EOF(1)
                strLinea = LineInput(1)
                Dim arregloDatos() As String
                arregloDatos = Split(strLinea, ",")
                Try
                    strCve = arregloDatos(0).Trim
                Catch ex As Exception
                    strCve = "000"
                End Try
                ' Left-pads the key with zeros to three characters, so "2" becomes "002". A key
                ' longer than three gives StrDup a negative count, which throws and ends the whole
                ' load through the outer Catch.
                strCve = StrDup(3 - Len(strCve), "0") & strCve
                Try
                    strNom = arregloDatos(1)
                Catch ex As Exception
                    strNom = ""
                End Try
                Try
                    strDes = arregloDatos(2)
                Catch ex As Exception
                    strDes = ""
                End Try
                strRfc = ""
                strDatos = _
                "INSERT INTO RfcSatBan VALUES (" & _
                PreparaStr(strCve) & "," & _
                PreparaStr(strNom) & "," & _
                PreparaStr(strDes) & "," & _
                PreparaStr(strRfc) & _
                ")"
                Actualiza_datosRfc()
            Loop
        Catch ex As Exception
        Finally
            FileClose(1)
        End Try
        cnnBDRFC.Close()
        cmdDatos.Dispose()
    End Sub

    ''' <summary>
    ''' Loads CatalogoPaisesSat.csv from the assembly's TxtSat folder into RfcPaiSat as key and
    ''' name, inserting every line on the already open cnnBDRFC.
    ''' </summary>
    Private Sub Alta_PaisesSat()
        cnnBDRFC.ConnectionString = modstrcnnBDRfc
        cnnBDRFC.Open()
        strArch = System.IO.Path.GetDirectoryName(System.Uri.UnescapeDataString(New System.UriBuilder(System.Reflection.Assembly.GetExecutingAssembly().CodeBase).Path))
        strArch = strArch + "\TxtSat\CatalogoPaisesSat.csv"
        Try
            FileOpen(1, strArch, OpenMode.Input)
            Do While Not EOF(1)
                strLinea = LineInput(1)
                Dim arregloDatos() As String
                arregloDatos = Split(strLinea, ",")
                Try
                    strCve = arregloDatos(0).Trim
                Catch ex As Exception
                    strCve = ""
                End Try
                Try
                    strNom = arregloDatos(1)
                Catch ex As Exception
                    strNom = ""
                End Try
                strDatos = _
                "INSERT INTO RfcPaiSat VALUES (" & _
                PreparaStr(strCve) & "," & _
                PreparaStr(strNom) & _
                ")"
                Actualiza_datosRfc()
            Loop
            FileClose(1)
        Catch ex As Exception
        End Try
        cnnBDRFC.Close()
        cmdDatos.Dispose()
    End Sub

    ''' <summary>
    ''' Runs strDatos on the already open cnnBDRFC, which the caller owns and closes, and drops any
    ''' error so the next row can still be inserted.
    ''' </summary>
    Private Sub Actualiza_datosRfc()
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub
End Class
