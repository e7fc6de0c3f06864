' Reads a fixed-width transaction file line by line, keeping only lines whose terminal field
' matches strPtrCtaX, and turns them into rows of the form's in-memory DataViews while summing
' discount and other amounts into form fields. Actualizar_Tablas then derives account totals and
' per-line net unit prices, handling prices with IVA included or added. The Grabar_* helpers,
' Asigna_strNol and the lookups share no parameters: each reads or writes the form's fields
' (strPtr, strPlu, strNol, decPag, strRcd and the like), so the caller must set those fields
' before calling them. Leer_Concepto2 and Leer_strMetPag fetch a concept description and a payment
' method from SQL Server through parameterized queries.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Imports System.Runtime.InteropServices

Partial Public Class frmRfc_FacturaStandard

    Inherits System.Windows.Forms.Form

    'mpa (auxiliar para buscar plu y tomar como metodo de pago automatico)

    Private Sub Registrar_Transacciones()
        '###Registra Transacciones de strOrder1

        FileOpen(1, strOrder1, OpenMode.Input)
        ' File number 1 is closed in the Finally block, so a parse error still releases the
        ' handle; the counters are reset here because they are form fields that keep values from
        ' earlier runs.
        Try
        intI = 0
        decPropX = 0
        decProX = 0
        decDscX = 0
        Do While Not EOF(1)
            intI = intI + 1

            ' Read in a line.
            strLinea = LineInput(1)

            ' The first line of the file is a header and is skipped.
            If intI > 1 Then  ' No tomar en cuenta el primer registro

                ' Example: a space at column 16 and "0123" at columns 1 to 4 give " 0123", which
                ' is trimmed and then padded to "00123".
                strRcd = Mid(strLinea, 16, 1) + Mid(strLinea, 1, 4)   'El RCD un campo de 5 caracteres (Parte1=Mid(16,1)+Mid(1,4))
                strRcd = StrDup(5 - Len(strRcd.Trim), "0") + strRcd.Trim    'El RCD 5 Caracteres con 0's a la izquierda

                strPtr = Mid(strLinea, 117, 5)   'Towa (117,5)
                ' Lines for any other terminal code are ignored entirely, so the sums below cover
                ' one account only.
                If strPtr = strPtrCtaX Then   'Verificar que tenga el mismo PTR que la cuenta X
                    ' Only record type "1" at column 9 is processed, and within it only PLUs
                    ' starting with "9".
                    Select Case Mid(strLinea, 9, 1)
                        Case "1"
                            strPtr = Mid(strLinea, 117, 5)
                            strPlu = Mid(strLinea, 31, 5)
                            strSku = Mid(strLinea, 49, 12)
                            strTabIva = Mid(strLinea, 78, 1)

                            ' strSku and strPlu are set just above because Asigna_strNol appends
                            ' them to the description.
                            Asigna_strNol()

                            Select Case Mid(strLinea, 31, 1)
                                Case "9"
                                    ' Lines marked "V" at column 30 are cancellations and are
                                    ' skipped.
                                    If Mid(strLinea, 30, 1) <> "V" Then     'No tomar en cuenta las cancelaciones

                                        Try
                                            ' For these lines the description is taken again from
                                            ' columns 37 to 44, replacing the one built by
                                            ' Asigna_strNol.
                                            strNol = Mid(strLinea, 37, 8).Trim
                                        Catch ex As Exception
                                            strNol = ""
                                        End Try

                                        Try
                                            ' Implicit string-to-decimal conversion; blank or
                                            ' non-numeric text throws and becomes 0.
                                            decPag = Mid(strLinea, 70, 8)
                                        Catch ex As Exception
                                            decPag = 0
                                        End Try

                                        ' Any positive amount whose PLU does not start with "94"
                                        ' is stored through Grabar_Pag, which reads strPtr,
                                        ' strPlu, strNol, decPag and strRcd as set above.
                                        If decPag > 0 Then
                                            If Mid(strLinea, 31, 2) <> "94" Then '31,2)<>"94" al tener 94 es un descuento global
                                                Grabar_Pag()
                                            End If
                                        End If

                                        ' PLUs starting with "94" add their amount at columns 70
                                        ' to 77 to decDscX; other lines add the amount at columns
                                        ' 62 to 69 to decProX.
                                        If Mid(strLinea, 31, 2) = "94" Then   'Descuentos globales

                                            Try
                                                decDsc = Mid(strLinea, 70, 8)
                                            Catch ex As Exception
                                                decDsc = 0
                                            End Try

                                            strNol = Mid(strLinea, 37, 8).Trim

                                            If decDsc > 0 Then
                                                decDscX = decDscX + decDsc
                                            End If
                                        Else
                                            'Arreglos
                                            Try
                                                decPro = Mid(strLinea, 62, 8)
                                            Catch ex As Exception
                                                decPro = 0
                                            End Try

                                            strNol = Mid(strLinea, 37, 8).Trim

                                            If decPro > 0 Then
                                                decProX = decProX + decPro
                                            End If
                                        End If

                                    End If
                            End Select
                    End Select
                End If
            End If

        Loop

        ' Only the discount total is copied out to mdecDsc; decProX stays in its own field.
        mdecDsc = decDscX
        Finally
            FileClose(1)
        End Try
    End Sub

    Private Sub Actualizar_Tablas()
        ' The loop count comes from the view, but rows are read by position from the underlying
        ' table.
        For intC = 0 To (davCta.Count - 1)
            Try
                ' A failure anywhere in this row's block is swallowed by the outer Catch, and the
                ' rest of that row is skipped.
                dr1 = dasCta.Tables("tabCta").Rows(intC)

                Try
                    strFol = dr1.Item("aFol")
                Catch ex As Exception
                    strFol = ""
                End Try

                Try
                    strPtr = dr1.Item("aPtr")
                Catch ex As Exception
                    strPtr = ""
                End Try

                Try
                    datFec = dr1.Item("aFec")
                Catch ex As Exception
                    datFec = Today.Date
                End Try

                strFecG = Format(datFec.Date, "yyyyMMdd")

                Try
                    decSub = dr1.Item("aSub")
                Catch ex As Exception
                    decSub = 0
                End Try

                Try
                    decCam = dr1.Item("aCam")
                Catch ex As Exception
                    decCam = 0
                End Try

                ' These sums run over the whole datPro and datDsc tables with no filter, so every
                ' row gets the same values.
                Try
                    decPro = datPro.Compute("SUM(aImp)", "")
                Catch ex As Exception
                    decPro = 0
                End Try

                Try
                    decDsc = datDsc.Compute("SUM(aImp)", "")
                Catch ex As Exception
                    decDsc = 0
                End Try

                decSub2 = decSub
                decDsc2 = decDsc

                ' Guards the division so a zero discount gives 0 instead of an error.
                If decDsc2 > 0 Then
                    decPorDsc = decSub2 / decDsc2
                Else
                    decPorDsc = 0
                End If

                ' With IVA included, example for decSub 116, decDsc 0 and decPorIva 16: decTot
                ' 116, decNet 100, decIva 16, decSub becomes 100 and decDsc 0.
                If strIvaInc = "1" Then
                    decTot = decSub - decDsc
                    decNet = decTot / (1 + decPorIva / 100)
                    decNet = Round(decNet, 2)
                    decIva = decTot - decNet
                    decBru = decTot + decPro
                    decSub = decSub / (1 + decPorIva / 100)
                    decSub = Round(decSub, 2)
                    decDsc = decSub - decNet
                Else
                    ' Without IVA included, the tax is the sum of aIva from datPro, and net and
                    ' total are built up from the subtotal instead.
                    Try
                        decIva = datPro.Compute("SUM(aIva)", "")
                    Catch ex As Exception
                        decIva = 0
                    End Try

                    decNet = decSub - decDsc
                    decTot = decNet + decIva
                    decBru = decTot + decPro
                End If
            Catch ex As Exception

            End Try
        Next

        ' Second pass: derives a net unit price for each line in davCdx from its discount share.
        For intJ = 0 To (davCdx.Count - 1)
            Try
                strFol = davCdx(intJ).Item("aFol")  'Buscar el aFol en la tabla
            Catch ex As Exception
                strFol = ""
            End Try

            Try
                strRcd = davCdx(intJ).Item("aReg")
            Catch ex As Exception
                strRcd = ""
            End Try

            Try
                decUni = davCdx(intJ).Item("aUNi")
            Catch ex As Exception
                decUni = 0
            End Try

            Try
                decSub2 = davCdx(intJ).Item("aSub2")
            Catch ex As Exception
                decSub2 = 0
            End Try

            Try
                decDsc2 = davCdx(intJ).Item("aDsc2")
            Catch ex As Exception
                decDsc2 = 0
            End Try

            If decSub2 > 0 Then
                ' Example: aSub2 200 and aDsc2 20 give 0.1, meaning a 10% discount.
                decPorDsc = decDsc2 / decSub2 'Porcentaje de descuento del concepto
            Else
                decPorDsc = 0
            End If

            ' With aUni 116, IVA 16 and a 10% discount: included gives 116 / 1.16 * 0.9 = 90; not
            ' included gives 116 * 0.9 = 104.4.
            If strIvaInc = "1" Then
                decUniNet = decUni / (1 + decPorIva / 100)
                decUniNet = decUniNet * (1 - decPorDsc)
            Else
                decUniNet = decUni * (1 - decPorDsc)
            End If

            decUniNet = Round(decUniNet, 2)

            Try
                ' The net unit price is written into aSub; a failed write is ignored and the line
                ' keeps its old value.
                davCdx(intJ).Item("aSub") = decUniNet
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Reads strB40 as four base-40 digits, most significant first, and leaves a six-character
    ''' decimal string in strB10.
    ''' </summary>
    Private Sub Convertir_Base40_a_Base10()
        ' Each digit is its character code minus 48, so "0" is 0; with fewer than four characters,
        ' Asc receives an empty string and throws, and nothing here catches that.
        dblP4 = Asc(Mid(strB40, 1, 1)) - 48
        dblP3 = Asc(Mid(strB40, 2, 1)) - 48
        dblP2 = Asc(Mid(strB40, 3, 1)) - 48
        dblP1 = Asc(Mid(strB40, 4, 1)) - 48

        ' Example: "0012" gives 1 * 40 + 2 = 42.
        dblB10 = dblP1 * (40 ^ 0) + dblP2 * (40 ^ 1) + dblP3 * (40 ^ 2) + dblP4 * (40 ^ 3)
        strB10 = dblB10
        Try
            ' Pads to six digits, "42" becoming "000042"; a result longer than six is kept
            ' unpadded.
            strB10 = StrDup(Max(0, 6 - Len(strB10)), "0") + strB10
        Catch ex As Exception
            ' Fallback if the padding step fails.
            strB10 = "000000"
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the concept whose key is modClaveFacManual and leaves its description and unit in
    ''' strDesConX and strUniX.
    ''' </summary>
    Private Sub Leer_Concepto2()

        Try

            bolExisteRegistro = False
            ' A 5-second connect timeout is appended so a missing server fails quickly into the
            ' Catch below.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC + ";Connect Timeout=5"
            cnnBDRFC.Open()

            strConceptos = "SELECT * FROM rfcConceptos WHERE rfcConceptos_ClaveConcepto = @ClaveConcepto"

            cmdConceptos = New SqlCommand(strConceptos, cnnBDRFC)
            ' The key is passed as a parameter; a Nothing key is sent as an empty string.
            cmdConceptos.Parameters.AddWithValue("@ClaveConcepto", If(CStr(modClaveFacManual), ""))
            ' The adapter gets its own command with the same query, but only cmdConceptos is
            ' executed here.
            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand.Parameters.AddWithValue("@ClaveConcepto", If(CStr(modClaveFacManual), ""))

            darConceptos = cmdConceptos.ExecuteReader

            If darConceptos.HasRows Then
                If darConceptos.Read Then

                    Try
                        strDesConX = darConceptos.GetString(1).Trim
                    Catch ex As Exception
                        strDesConX = ""
                    End Try

                    Try
                        ' The unit is taken from column 3; a null or non-string value falls back
                        ' to "PZA".
                        strUniX = darConceptos.GetString(3).Trim
                    Catch ex As Exception
                        strUniX = "PZA"
                    End Try

                End If
            End If
        Catch ex As Exception
            ' When mMet is 0 the error is only shown; otherwise it is first stored in strMsgTim
            ' and logged through Grabar_ErrLog.
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Call Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Finally
            ' The reader, commands and connection are released here even when the lookup fails,
            ' and cnnBDRFC ends up closed.
            If cmdConceptos IsNot Nothing Then cmdConceptos.Dispose()
            dapConceptos.Dispose()
            If Me.darConceptos IsNot Nothing Then Me.darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try


    End Sub

    ''' <summary>
    ''' Appends one account row to davCta from the shared total fields, with status "0" and an empty
    ''' payment method.
    ''' </summary>
    Private Sub Grabar_Cta()
        ' ####Grabar la cuenta

        Try
            Dim drwAdd As DataRowView = davCta.AddNew
            With drwAdd
                .BeginEdit()
                .Item("aPtr") = strPtr
                .Item("aFol") = strFol
                .Item("aFec") = strFecOG
                .Item("aSub") = decSub
                .Item("aDsc") = decDsc
                .Item("aNet") = decNet
                .Item("aIva") = decIva
                .Item("aTot") = decTot
                .Item("aPro") = decPro 'Total impuestos incluidos
                .Item("aBru") = decBru 'Total global incluyendo impuestos
                .Item("aSub2") = decSub2
                .Item("aDsc2") = decDsc2
                .Item("aSta") = "0"
                .Item("aMetPag") = ""
                .Item("aCam") = decCam
                ' EndEdit commits the new row to the view's table; on error the mMet rule decides
                ' whether it is also logged.
                .EndEdit()
            End With
        Catch ex As Exception
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Call Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End Try


    End Sub

    ''' <summary>
    ''' Builds the line description in strNol from column 80: "G" or "R" take 12 characters from
    ''' column 37 plus the SKU, and anything else takes 15 characters from column 46 plus the PLU.
    ''' </summary>
    Private Sub Asigna_strNol()

        If Mid(strLinea, 80, 1) = "G" Or Mid(strLinea, 80, 1) = "R" Then
            strNol = Mid(strLinea, 37, 12).Trim
            ' The code is appended, separated by two spaces, only when strUpc is "1".
            If strUpc = "1" Then
                strNol = strNol + "  " + strSku
            End If
        Else
            strNol = Mid(strLinea, 46, 15).Trim
            If strUpc = "1" Then
                strNol = strNol + "  " + strPlu
            End If
            ' strCarX is cleared only in this branch; for "G" or "R" lines it keeps its previous
            ' value.
            strCarX = ""
        End If

    End Sub

    ''' <summary>
    ''' Adds one row to davPag; the payment method is looked up first so strMetPag matches the
    ''' current strPlu.
    ''' </summary>
    Private Sub Grabar_Pag()

        Leer_strMetPag()

        Try
            Dim drwAdd As DataRowView = davPag.AddNew
            With drwAdd
                .BeginEdit()
                .Item("aPtr") = strPtr
                ' The folio comes from strFolCta, not strFol, as it does in the other line
                ' helpers.
                .Item("aFol") = strFolCta
                .Item("aFec") = strFecOG
                .Item("aPlu") = strPlu
                .Item("aDes") = strNol
                .Item("aImp") = decPag
                .Item("aReg") = strRcd
                .Item("aNet") = 0
                .Item("aMetPag") = strMetPag
                .EndEdit()
            End With
        Catch ex As Exception
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Call Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End Try

    End Sub

    ''' <summary>
    ''' Adds one discount row to davDsc with the amount in decDsc.
    ''' </summary>
    Private Sub Grabar_Dsc()
        Try
            Dim drwAdd As DataRowView = davDsc.AddNew
            With drwAdd
                .BeginEdit()
                .Item("aPtr") = strPtr
                .Item("aFol") = strFolCta
                .Item("aFec") = strFecOG
                .Item("aPlu") = strPlu
                .Item("aDes") = strNol
                .Item("aImp") = decDsc
                .Item("aReg") = strRcd
                .EndEdit()
            End With
        Catch ex As Exception
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Call Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End Try

    End Sub

    ''' <summary>
    ''' Adds one row to davPro with the amount in decPro.
    ''' </summary>
    Private Sub Grabar_Prop()
        Try
            Dim drwAdd As DataRowView = davPro.AddNew
            With drwAdd
                .BeginEdit()
                .Item("aPtr") = strPtr
                .Item("aFol") = strFolCta
                .Item("aFec") = strFecOG
                .Item("aPlu") = strPlu
                .Item("aDes") = strNol
                .Item("aImp") = decPro
                .Item("aReg") = strRcd
                .EndEdit()
            End With
        Catch ex As Exception
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Call Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End Try
    End Sub


    ''' <summary>
    ''' Adds one line row to davCdx with quantity, unit price and net unit price; the unit is always
    ''' "PZA".
    ''' </summary>
    Private Sub Grabar_Cdx()
        ' ##### GRABA EL ARREGLO DIFERIDO (CDX)

        Try
            Dim drwAdd As DataRowView = davCdx.AddNew
            With drwAdd
                .BeginEdit()
                .Item("aPtr") = strPtr
                .Item("aFol") = strFolCta
                .Item("aFec") = strFecOG
                .Item("aPlu") = strPlu
                .Item("aDes") = strNol
                .Item("aCan") = decCan
                .Item("aUni") = decUni
                .Item("aUniNet") = decUniNet
                .Item("aUnd") = "PZA"
                .Item("aReg") = strRcd
                .Item("aCar") = strCarX
                .EndEdit()
            End With
        Catch ex As Exception
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Call Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End Try

    End Sub

    ''' <summary>
    ''' Loads every row of vwMpa through cnnBDMpa into datMpa and its default view davMpa.
    ''' </summary>
    Private Sub Cargar_VistaMpa()
        'UTILIZADO PARA LEER LOS PRECIOS

        Try
            'CARGA TABLA DE TIENDA
            strMpa = "SELECT * FROM vwMpa "
            ' cnnBDMpa is not opened here; Fill opens and closes it if it is closed.
            dapMpa.SelectCommand = New SqlCommand(strMpa, cnnBDMpa)
            dasMpa = New DataSet
            dapMpa.Fill(dasMpa, "tabMpa")
            datMpa = dasMpa.Tables("tabMpa")
            If Not (dasMpa Is Nothing) Then
                davMpa = New DataView
                davMpa = dasMpa.Tables("tabMpa").DefaultView
            End If

        Catch ex As Exception
        Finally
            ' Any load error is ignored; after a failure datMpa and davMpa keep whatever they held
            ' before.
            dapMpa.Dispose()
            dasMpa.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Sets strMetPag from column 1 of the first WebTab row whose PLU equals strPlu, or "01" if
    ''' none is found.
    ''' </summary>
    Private Sub Leer_strMetPag()
        '###Leera la tabla de productos webtab para obtener los metodos de pago preasignados de la tabla

        strMetPag = "01"

        ' The query runs on cnnBDRFC without opening it, so the caller must have it open;
        ' otherwise ExecuteReader throws and strMetPag stays "01".
        Try
            strDatos = "SELECT * FROM WebTab WHERE WebTab_Plu = @Plu"

            'ASIGNA EL SELECT A LOS OBJETOS Y COMANDOS * SE PUEden obviar si se define
            'Un solo dataadapter
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            ' The PLU is passed as a parameter, with Nothing sent as an empty string.
            cmdDatos.Parameters.AddWithValue("@Plu", If(strPlu, ""))
            dapDatos.SelectCommand = New SqlCommand(strDatos, cnnBDRFC)
            dapDatos.SelectCommand.Parameters.AddWithValue("@Plu", If(strPlu, ""))

            'CARGA DATAREADER
            DarDatos = cmdDatos.ExecuteReader

            'VERIFICA SI EXISTE EL RECORD
            If DarDatos.HasRows Then
                If DarDatos.Read Then
                    'TOMANDO EL PRIMER RECORD
                    Try
                        ' A null or non-string value in column 1 keeps the default "01".
                        strMetPag = DarDatos.GetString(1)
                    Catch ex As Exception
                        strMetPag = "01"
                    End Try
                End If
            End If
        Catch ex As Exception
            '###No se realiza ningun proceso si falla
        Finally
            ' Only the reader and commands are released here; the connection is left as the caller
            ' had it.
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
            dapDatos.Dispose()
            If Me.DarDatos IsNot Nothing Then Me.DarDatos.Close()
        End Try

    End Sub

End Class
