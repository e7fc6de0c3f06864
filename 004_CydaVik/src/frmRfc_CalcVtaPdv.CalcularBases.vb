' Computes the tax bases of a sales ticket and supports the surrounding steps: finding the ticket
' pointer for a folio, downloading the sales file, counting its lines, resetting totals and
' writing error lines to a text file. Calcular_DecBas splits the subtotal into 0, 8 and 16 percent
' buckets plus IEPS totals. When tax is included in prices, it loads the ticket rows through
' Cargar_Ticket and looks up each product's rates; otherwise it sums subtotals per VAT table in
' SQL. The methods share state through form-level fields such as strPtr2, strSkuX, strTabIva,
' strTabIeps and the rate fields, so Leer_Ptr has to fill strPtr2 before the calculation runs.
Imports System.Data.SqlClient
Imports System.Text
Imports System.ServiceModel
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.Serialization

Partial Public Class frmRfc_CalcVtaPdv
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills decBas0, decBas8, decBas16, decExt, decTotBas and decBasIeps from the rows of pointer
    ''' strPtr2. Every accumulator is zeroed first, so the routine can be rerun for another ticket.
    ''' </summary>
    Private Sub Calcular_DecBas()

        decBas16 = 0
        decBas8 = 0
        decBas0 = 0
        decExt = 0
        decTotBas = 0

        decBasIeps = 0


        ' When tax is included ("1"), each ticket row is classified from its own computed VAT. Any
        ' other value sums subtotals per VAT table in SQL instead.
        If Module1.modIvaIncluido = "1" Then

            Cargar_Ticket()
            decTotIeps = 0
            decTotIva = 0
            decTotDsc = 0

            For intK = 0 To davCdx2.Count - 1
                Try
                    ' A missing or null SKU becomes an empty string, which skips the product
                    ' lookups below and uses the module default VAT rate.
                    strSkuX = davCdx2.Item(intK)("aSku").Trim
                Catch exc As Exception
                    strSkuX = ""
                End Try
                strTabIeps = "00"

                '*** Descuenta IVA
                If Module1.modIvaIncluido = "1" Then
                    '***  Lee TabIesp Si el producto esta registrado en la tabla de productos
                    If strSkuX <> "" Then
                        '*** Lee Tabla de Ieps diferentes a 0 si le corresponde al producto, de lo contrario 00
                        Leer_TabIesp()
                        Try
                            ' Takes the two characters at positions 99–100 of the product vector.
                            ' The default vector of 100 zeros yields "00".
                            strTabIeps = Mid(strVecSku, 99, 2)
                        Catch exc As Exception
                            strTabIeps = "00"
                        End Try
                        '***  Lee PorcIva si el producto esta registrado en la tabla de productos
                        Leer_PorcIvaPdv()
                        ' The VAT lookup above relies on strTabIva set by Leer_TabIesp, and this
                        ' IEPS lookup relies on strTabIeps taken from the vector, so the three
                        ' calls must stay in this order.
                        Leer_PorcIepsPdv()
                    Else
                        '*** Obtine el Iva de Ensenada, (16 o 8%) para ingresar el porcentaje en PorcIva
                        decPorcIva = Module1.modDecPorIva
                    End If
                Else
                    '*** Selecciona el Iva Tab 2, Frontera (16 o 8%)
                    decPorcIva = Module1.modDecPorIva
                End If
                '*** Obtiene el Subtotal 
                Try
                    ' A failed read (missing column or null value) leaves a zero base, so the row
                    ' adds nothing to the buckets.
                    decBas = davCdx2.Item(intK)("aSubCalc")
                Catch exc As Exception
                    decBas = 0
                End Try
                Try
                    ' Removes VAT and IEPS from the discount using the looked-up rates, before
                    ' decPorcIva is replaced by the snapped rate further down. For example, 11.60
                    ' with 16% VAT and 0% IEPS gives 11.60 / 1.16 = 10.00.
                    decDsc = davCdx2.Item(intK)("aDscCalc") / (1 + (decPorcIva + decPorcIeps) / 100)

                Catch exc As Exception
                    decDsc = 0
                End Try


                ' The only rates a row can be bucketed into; each row's effective rate is snapped
                ' to the nearest of these three.
                Dim tasa1 As Double = 0
                Dim tasa2 As Double = 8
                Dim tasa3 As Double = 16

                Dim margen1 As Double
                Dim margen2 As Double
                Dim margen3 As Double


                Dim porc As Double
                Dim tasaCercana As Double
                Dim ivx As Double
                Dim iepsx As Double

                Try
                    ivx = davCdx2.Item(intK)("aIvaCalc")
                Catch exc As Exception
                    ivx = 0
                End Try
                Try
                    iepsx = davCdx2.Item(intK)("aIepsCalc")
                Catch exc As Exception
                    iepsx = 0
                End Try

                If decBas <> 0 Then
                    ' Effective VAT percent of the row, computed only when the base is nonzero.
                    ' For example, VAT of 7.90 on a base of 100 gives 7.9.
                    porc = ivx / decBas * 100
                End If




                margen1 = System.Math.Abs(porc - tasa1)
                margen2 = System.Math.Abs(porc - tasa2)
                margen3 = System.Math.Abs(porc - tasa3)

                ' Ties go to the lower rate because of the <= comparisons: a 4% effective rate is
                ' 4 away from both 0 and 8, so it is bucketed at 0. With 7.9 the margins are 7.9,
                ' 0.1 and 8.1, so 8 wins.
                If margen1 <= margen2 AndAlso margen1 <= margen3 Then
                    tasaCercana = tasa1
                ElseIf margen2 <= margen3 Then
                    tasaCercana = tasa2
                Else
                    tasaCercana = tasa3
                End If

                ' Overwrites the looked-up table rate with the snapped rate, so bucketing follows
                ' the VAT actually recorded on the row rather than the product's configured rate.
                decPorcIva = tasaCercana

                decTotIva = decTotIva + ivx
                decTotIeps = decTotIeps + iepsx
                decTotBas = decTotBas + decBas
                decTotDsc = decTotDsc + decDsc

                ' Only rows that carry IEPS add their base to decBasIeps, which drives the IEPS
                ' check after the loop.
                If iepsx > 0 Then
                    decBasIeps = decBasIeps + decBas
                End If

                ' tasaCercana is always 0, 8 or 16, so every row lands in exactly one bucket.
                Select Case decPorcIva
                    Case 0
                        decBas0 = decBas0 + decBas
                    Case 8
                        decBas8 = decBas8 + decBas
                    Case 16
                        decBas16 = decBas16 + decBas
                End Select
                ' decExt accumulates each row's base plus its discount net of taxes.
                decExt = decExt + decBas + decDsc
            Next

            decBasIeps = decBasIeps


            ' When IEPS is present, the total is forced to 8% of the IEPS base if it deviates by
            ' 0.0001 or more. For example, an IEPS base of 100 with 7.99 of summed IEPS becomes
            ' 8.00.
            If decTotIeps > 0 Then
                If System.Math.Abs(decTotIeps - decBasIeps * 0.08) >= 0.0001 Then

                    decTotIeps = decBasIeps * 0.08

                End If
            End If

        Else


            '*** Genera un select SUM por cada Tabla de Iva (0-9)
            intTabIva = 0
            ' Runs one SUM per VAT table key from 0 to 9, excluding rows whose aVod is 'V'.
            Do
                '*** aTabIva = intTabIva
                strSum = "SELECT SUM(aSubCalc) FROM vwCdx WHERE aPtr = " & PreparaStr(strPtr2) & _
                        " AND aTabIva = " & PreparaStr(intTabIva) & " AND NOT aVod = 'V'"
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDCtaP)
                ' A SUM over no rows returns NULL, and converting it to Decimal throws, so a table
                ' with no rows ends up as a zero base here.
                Try
                    '*** Ejecuta el select SUM
                    decBas = cmdSum.ExecuteScalar()
                Catch exc As Exception
                    decBas = 0
                End Try
                '*** Si hay importe en esa tabla, obtiene el Iva
                If decBas <> 0 Then
                    ' Leer_TablaIva sets decPorIva to 99 for an unregistered table. That matches
                    ' no Case below, so the base stays out of the buckets but is still added to
                    ' decExt.
                    Leer_TablaIva()
                    '*** Determina el Subtotal
                    Select Case decPorIva
                        Case 0
                            decBas0 = decBas0 + decBas
                        Case 8
                            decBas8 = decBas8 + decBas
                        Case 16
                            decBas16 = decBas16 + decBas
                    End Select
                End If
                ' decDsc is not set in this branch; it keeps its current field value.
                decExt = decExt + decBas + decDsc
                intTabIva = intTabIva + 1
            Loop Until intTabIva > 9

            '*** Hace un select SUM para los que no tienen Iva
            strSum = "SELECT SUM(aSubCalc) FROM vwCdx WHERE aPtr = " & PreparaStr(strPtr2) & _
                    " AND aTabIva IS NULL AND NOT aVod = 'V'"
            ' Rows without a VAT table are classified with the module default rate.
            cmdSum = New SqlClient.SqlCommand(strSum, cnnBDCtaP)
            Try
                '*** Ejecuta el select SUM
                decBas = cmdSum.ExecuteScalar()
            Catch exc As Exception
                decBas = 0
            End Try
            If decBas <> 0 Then
                decPorIva = Module1.modDecPorIva
                '*** Determina el Subtotal
                Select Case decPorIva
                    Case 0
                        decBas0 = decBas0 + decBas
                    Case 8
                        decBas8 = decBas8 + decBas
                    Case 16
                        decBas16 = decBas16 + decBas
                End Select
            End If
            decExt = decExt + decBas + decDsc
        End If
    End Sub

    ''' <summary>
    ''' Loads the ticket rows for strPtr2 into davCdx2, the view that Calcular_DecBas iterates. On
    ''' failure davCdx2 becomes an empty view, so that loop runs zero times.
    ''' </summary>
    Private Sub Cargar_Ticket()
        Try
            ' Marks every PdvCta row with type '0' as '1' before reading. Any error here is
            ' ignored and loading continues.
            strCdx2 = "UPDATE PdvCta SET PdvCta_Tip = '1' WHERE PdvCta_Tip = '0'"
            cmdDatos = New SqlClient.SqlCommand(strCdx2, cnnBDCtaP)
            cmdDatos.ExecuteNonQuery()
        Catch exc As Exception

        End Try
        Try
            '*** Hace el select incluyendo condicion de articulos con precio cero para pdv, 03-Julio-2018
            '*** Se agrego End si es plu>88* y quita de componer de rfc vencidos los draft
            If Mid(Module1.mVecRfc, 64, 1) = "1" Then
                ' When character 64 of mVecRfc is "1", the aFwd filter is dropped. Both variants
                ' skip voided rows, PLUs starting at "88" or above, and rows whose aSub is not
                ' greater than '0' compared as text.
                strCdx2 = "SELECT * FROM vwCdx WHERE NOT aVod = 'V' AND NOT SUBSTRING(aPlu, 1, 2) >= '88' AND aSub > '0' AND aPtr = " & PreparaStr(strPtr2)
            Else
                strCdx2 = "SELECT * FROM vwCdx WHERE NOT aVod = 'V' AND NOT aFwd = 'f' AND NOT SUBSTRING(aPlu, 1, 2) >= '88' AND aSub > '0' AND aPtr = " & PreparaStr(strPtr2)
            End If
            dapCdx2.SelectCommand = New SqlClient.SqlCommand(strCdx2, cnnBDCtaP)

            dasCdx2 = New DataSet()
            dapCdx2.Fill(dasCdx2, "tabCdx2")
            datCdx2 = dasCdx2.Tables("tabCdx2")
            If Not dasCdx2 Is Nothing Then
                davCdx2 = New DataView()
                davCdx2 = dasCdx2.Tables("tabCdx2").DefaultView
            End If

        Catch exc As Exception
            Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            davCdx2 = New DataView()
        Finally
            ' Disposal runs on both success and failure of the fill.
            dapCdx2.Dispose()
            dasCdx2.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Reads the product row for strSkuX and sets strTabIva from column 10 and strVecSku from
    ''' column 11. They default to "0" and a vector of 100 zeros when the product is absent or a
    ''' column can't be read. bolExisteRegistro records whether the row was found.
    ''' </summary>
    Private Sub Leer_TabIesp()
        Try
            '******************************************************
            ' Lee el TabVec de la tabla de productos (PdvSku) 
            ' Lee la tabla TabIeps si existe en Ensenada el articulo
            '******************************************************
            bolExisteRegistro = False
            strTabIeps = "00"
            strTabIva = "0"
            strVecSku = StrDup(100, "0")
            strIepsX = "SELECT * FROM PdvSku WHERE PdvSku_Cve = " & PreparaStr(strSkuX)
            cmdIeps = New SqlClient.SqlCommand(strIepsX, cnnBDIeps)
            dapIeps.SelectCommand = New SqlClient.SqlCommand(strIeps, cnnBDIeps)
            darIeps = cmdIeps.ExecuteReader
            If darIeps.HasRows Then
                If darIeps.Read Then
                    '--- Captura el TabVec del producto
                    Try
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
        Catch exc As Exception
            Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdIeps.Dispose()
            dapIeps.Dispose()
            If darIeps IsNot Nothing Then darIeps.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sets decPorcIva from column 1 of the PdvIva row whose key is strTabIva. It stays 0 when
    ''' there is no such row or the value can't be read as Decimal.
    ''' </summary>
    Private Sub Leer_PorcIvaPdv()
        Try
            bolExisteRegistro = False
            decPorcIva = 0
            strIva = "SELECT * FROM PdvIva WHERE PdvIva_Cve = " & PreparaStr(strTabIva)
            cmdIva = New SqlClient.SqlCommand(strIva, cnnBDIva)
            dapIva.SelectCommand = New SqlClient.SqlCommand(strIva, cnnBDIva)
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

        Catch exc As Exception
            Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdIva.Dispose()
            dapIva.Dispose()
            If darIva IsNot Nothing Then darIva.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern for IEPS: decPorcIeps comes from column 1 of the PdvIeps row for
    ''' strTabIeps, and is 0 otherwise.
    ''' </summary>
    Private Sub Leer_PorcIepsPdv()
        Try
            bolExisteRegistro = False
            decPorcIeps = 0
            strIeps = "SELECT * FROM PdvIeps WHERE PdvIeps_Cve = " & PreparaStr(strTabIeps)
            cmdIeps = New SqlClient.SqlCommand(strIeps, cnnBDIeps)
            dapIeps.SelectCommand = New SqlClient.SqlCommand(strIeps, cnnBDIeps)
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

        Catch exc As Exception
            Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdIeps.Dispose()
            dapIeps.Dispose()
            If darIeps IsNot Nothing Then darIeps.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Serves the per-table branch of Calcular_DecBas. The value 99 marks a table absent from
    ''' PdvIva, so the caller's Select Case ignores it. An unreadable rate gives 0, so that base is
    ''' bucketed as zero-rated.
    ''' </summary>
    Private Sub Leer_TablaIva()
        Try
            '*** Obtine el PorcIva de la tabla correspondiente de PdvIva
            ' 99 significa que la tabla no esta registrada en PdvIva
            decPorIva = 99
            strIva = "SELECT * FROM PdvIva WHERE PdvIva_Cve = " & PreparaStr(intTabIva)
            cmdIva = New SqlClient.SqlCommand(strIva, cnnBDIva)
            dapIva.SelectCommand = New SqlClient.SqlCommand(strIva, cnnBDIva)
            darIva = cmdIva.ExecuteReader
            If darIva.HasRows Then
                If darIva.Read Then
                    Try
                        decPorIva = darIva.GetDecimal(1)
                    Catch ex As Exception
                        decPorIva = 0
                    End Try
                End If
            End If
        Catch exc As Exception
            Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdIva.Dispose()
            dapIva.Dispose()
            If darIva IsNot Nothing Then darIva.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Appends an entry for the current record to file number 2, which must already be open for
    ''' output. When intErr is 1, an error heading line comes first. The amount has thousands
    ''' separators and two decimals, so 1234.5 prints as 1,234.50.
    ''' </summary>
    Private Sub Grabar_ArchivoTxt()
        ChDir(strPathDocs)
        If intErr = 1 Then
            Try
                Print(2, "ERROR EN ORDER: Cuentas no registradas")
            Catch exc As Exception
                Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
            PrintLine(2)
        End If

        Try
            Print(2, "Registro:" & strRcd & "  Cuenta:" & strCta & "  Importe:" & Format(decSubtotalx, "#,##0.00"))
        Catch exc As Exception
            Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
        PrintLine(2)
    End Sub

    ''' <summary>
    ''' Opens ErrFacGlobal.txt from strPathDocs in Notepad and waits until the user closes it, so
    ''' this call does not return meanwhile.
    ''' </summary>
    Private Sub Exhibe_ArchivoTxt()
        ChDir(strPathDocs)

        Try
            proProc = New System.Diagnostics.Process()
            '***  Direccion completa de Windows y archivo docto a exhibir
            proProc.StartInfo.FileName = strPF & strDirUti & "\notepad.exe"
            proProc.StartInfo.Arguments = strPathDocs & "\" & "ErrFacGlobal.txt"
            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            'Start the process
            proProc.Start()
            proProc.WaitForExit()
            proProc.Close()
        Catch exc As Exception
            Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the ticket pointer for folio strFol, padded to six digits ("123" becomes "000123"),
    ''' and stores column 0 of the RfcCtaG row in strPtr2. It stays empty when no row matches, so
    ''' the later ticket queries find no rows.
    ''' </summary>
    Private Sub Leer_Ptr()
        Try
            strPtr2 = ""
            strSum = "SELECT * FROM RfcCtaG WHERE RfcCtaG_Fol = " & PreparaStr(strFol.PadLeft(6, "0"c))
            cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
            dapSum.SelectCommand = New SqlClient.SqlCommand(strSum, cnnBDSum)
            darSum = cmdSum.ExecuteReader
            If darSum.HasRows Then
                If darSum.Read Then
                    Try
                        strPtr2 = darSum.GetString(0).Trim
                    Catch ex As Exception
                        strPtr2 = ""
                    End Try
                End If
            End If
        Catch exc As Exception
            Logger.Show(exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdSum.Dispose()
            dapSum.Dispose()
            If darSum IsNot Nothing Then darSum.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the sales file for strBKmmddaaaa into mstrPathRfc, overwriting any existing copy,
    ''' with a 500 ms timeout. Problems are reported through mbolErrTransf.
    ''' </summary>
    Private Sub Traer_archivos()
        Module1.mbolErrTransf = False
        '**  Se lee el archivo del isam Ventas
        strFue = Module1.modPathUrl & Module1.modPathVenta2 & "/" & Module1.modAno & "/" & strBKmmddaaaa
        strDes = Module1.mstrPathRfc & "\" & strBKmmddaaaa
        Try
            My.Computer.Network.DownloadFile(
            strFue,
            strDes,
            "",
            "",
            True,
            500,
            True,
            FileIO.UICancelOption.ThrowException)
            '***********************************************
            '** Verifica si la venta existe en Ventas de lo contrario le genera un error 
            '***********************************************
            If Dir(strDes) = "" Then
                ' The file must exist locally after the download; otherwise the flag and a message
                ' naming the sale are set.
                Module1.mbolErrTransf = True
                Module1.mMsgErr = "No existe la venta " + strBKmmddaaaa
            End If
        Catch exc As Exception
            ' Download exceptions set the flag without a message, so mMsgErr keeps its earlier
            ' value.
            Module1.mbolErrTransf = True
        End Try
        '**********************************************
        '*** Borra archivo bajado si hubo error de transferencia
        '**********************************************
        If Module1.mbolErrTransf = True Then
            Try
                ' Removes the local copy whenever the transfer failed. If there is no file, Kill's
                ' error is ignored.
                Kill(strDes)
            Catch exc As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Resets the per-run totals and counters. Arrays are cleared from index 1 (decTip up to 5, the
    ''' other arrays and modImpIntVta up to 8), leaving index 0 untouched.
    ''' </summary>
    Private Sub Inicia_camposCalcular()
        decAju = 0
        intLinea = 0
        decTotal = 0

        For intR = 1 To 5
            decTip(intR) = 0.0
        Next

        decSubtotal = 0.0
        decTotalx = 0
        decIvax = 0
        decSubtotalx = 0
        intTotClientes = 0
        intTotCuentas = 0
        decCambio = 0
        decPropina = 0
        decPagos = 0
        decIva = 0
        decCancela = 0
        decAbierto = 0
        intTotPlus = 0
        strFolioDe = "0"
        strFolioA = "0"
        strFolioSt = "1"
        For intI = 1 To 8
            Module1.modImpIntVta(intI) = 0
            decTotalSup(intI) = 0
            decSupP(intI) = 0
            strSupT(intI) = ""
        Next
    End Sub

    ''' <summary>
    ''' Counts the lines of strOrder1 in mstrPathRfc into intMax. If opening or reading fails, the
    ''' count gathered so far is kept (zero for a missing file), and the file is closed either way.
    ''' </summary>
    Private Sub Calcula_registros()
        intReg = 0
        Try
            '***** LEE ORDER1 PARA CALCULAR NUM DE REGISTROS 
            FileOpen(1, Module1.mstrPathRfc & "\" & strOrder1, OpenMode.Input)
            Do Until EOF(1)
                strLinea = LineInput(1)
                intReg += 1
            Loop
        Catch ex As Exception
        Finally
            FileClose(1)
        End Try
        intMax = intReg
    End Sub

End Class
