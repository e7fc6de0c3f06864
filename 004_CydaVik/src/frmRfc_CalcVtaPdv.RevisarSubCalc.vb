' Deletes leftover temp files, writes sale, payment, account, discount and promotion rows into the
' Rfc tables, empties RfcCta and RfcPag, looks up an invoice by note folio, and recalculates the
' net subtotal, IVA and discount on pending point-of-sale rows. The Grabar_* methods read
' form-level fields, build an INSERT into strNomAvt and copy it to strDatos, and then
' Actualiza_datos2 runs it on cnnBDAvt, which none of them opens. The truncate methods work the
' same way through Actualiza_Datos on cnnBDCta, which they open and close themselves.
' Revisar_SubCalc runs two passes, one over vwCdx detail rows and one over vwCta account rows, and
' updates each row through Actualiza_datosPdv.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class frmRfc_CalcVtaPdv
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes Temp1.dat through Temp5.dat in strPathDocs. Each name is placed in the shared field
    ''' strTem before Borra is called, because Borra takes no argument.
    ''' </summary>
    Private Sub Borrar_Temp()

        ' Changes the current directory for the whole process, so the relative names below resolve
        ' inside strPathDocs, and so does any later relative path.
        ChDir(strPathDocs)

        strTem = "Temp1.dat"
        Borra()

        strTem = "Temp2.dat"
        Borra()

        strTem = "Temp3.dat"
        Borra()

        strTem = "Temp4.dat"
        Borra()

        strTem = "Temp5.dat"
        Borra()

    End Sub


    ''' <summary>
    ''' Deletes the file named in strTem, relative to the current directory.
    ''' </summary>
    Private Sub Borra()
        Try
            ' Any error, such as a missing file, is swallowed, so one absent temp file does not
            ' stop Borrar_Temp from deleting the rest.
            Kill(strTem)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Inserts one row into RfcCta built from form-level fields. VALUES is positional, so the order
    ''' of the fields must match the table's column order exactly.
    ''' </summary>
    Private Sub Grabar_Plu0()
        ' A charge of zero or less writes nothing. For example, decCar = 0 returns at once, before
        ' any SQL is built.
        If decCar <= 0 Then
            Exit Sub
        End If

        Try


            'Mandar a la PosCta
            strNomAvt = "INSERT INTO RfcCta VALUES (" & _
            PreparaStr(strHor) & "," & _
            PreparaStr(strfecG) & "," & _
            PreparaStr(strTPos) & "," & _
            PreparaStr(strCta) & "," & _
            PreparaStr(strNot) & "," & _
            PreparaStr(intPer) & "," & _
            PreparaStr(strNma) & "," & _
            PreparaStr(strMea) & "," & _
            PreparaStr(strMet) & "," & _
            PreparaStr(strCla) & "," & _
            PreparaStr(decCar) & "," & _
            PreparaStr(decIva) & "," & _
            PreparaStr(decCob) & "," & _
            PreparaStr(decCam) & "," & _
            PreparaStr(strCli) & "," & _
            PreparaStr(strPen) & "," & _
            PreparaStr(strCaj) & "," & _
            PreparaStr(strFol) & "," & _
            PreparaStr(strLocal) & "," & _
            PreparaStr(strHco) & "," & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(strTrf) & "," & _
            PreparaStr(strCt2) & "," & _
            PreparaStr(strStaFac) & "," & _
            PreparaStr(decPro) & "," & _
            PreparaStr(decTotDsc) & "," & _
            PreparaStr(decBas16) & "," & _
            PreparaStr(decBas8) & "," & _
            PreparaStr(decBas0) & "," & _
            PreparaStr(decTotIeps) & "," & _
            PreparaStr(decExt) & "," & _
            PreparaStr(decTotBas) & "," & _
            PreparaStr(decTotDsc) & "," & _
            PreparaStr(decBasIeps) & ")"

            ' The adapter command is only assigned here. The statement actually runs when
            ' Actualiza_datos2 builds its own command from strDatos.
            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            strDatos = strNomAvt
            ' cnnBDAvt must already be open. Actualiza_datos2 shows its own errors, so the Catch
            ' below mostly sees failures raised while building the string.
            Actualiza_datos2()

        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            ' The adapter is disposed on every call, whether the insert succeeded or not.
            dapNomAvt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one payment row into RfcPag from strRcd, strPlu, strDes and decSubtotal. Unlike
    ''' Grabar_Plu0, there is no guard on the amount.
    ''' </summary>
    Private Sub Grabar_Pag()


        Try

            strNomAvt = "INSERT INTO RfcPag VALUES (" & _
            PreparaStr(strRcd) & "," & _
            PreparaStr(strPlu) & "," & _
            PreparaStr(strDes) & "," & _
            PreparaStr(decSubtotal) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            strDatos = strNomAvt
            Actualiza_datos2()

        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            dapNomAvt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts pointer, folio, charge and IVA into RfcCtaG. A zero or negative decCar is still
    ''' written.
    ''' </summary>
    Private Sub Grabar_Cta()


        Try


            'Mandar a la PosCta
            strNomAvt = "INSERT INTO RfcCtaG VALUES (" & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(strFolio) & "," & _
            PreparaStr(decCar) & "," & _
            PreparaStr(decIva) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            strDatos = strNomAvt
            Actualiza_datos2()

        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            dapNomAvt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts pointer and charge into RfcDscG. decCar is the same shared field that Grabar_Plu0
    ''' and Grabar_Cta read.
    ''' </summary>
    Private Sub Grabar_Dsc()


        Try

            strNomAvt = "INSERT INTO RfcDscG VALUES (" & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(decCar) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            strDatos = strNomAvt
            Actualiza_datos2()

        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            dapNomAvt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts pointer and decPro into RfcProG.
    ''' </summary>
    Private Sub Grabar_Pro()


        Try

            strNomAvt = "INSERT INTO RfcProG VALUES (" & _
            PreparaStr(strPtr) & "," & _
            PreparaStr(decPro) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            strDatos = strNomAvt
            Actualiza_datos2()

        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            dapNomAvt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Executes whatever statement is in strDatos as a non-query on cnnBDAvt. Callers must set
    ''' strDatos first and have the connection open.
    ''' </summary>
    Private Sub Actualiza_datos2()
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDAvt)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' Err.Number and Err.Description reflect the exception caught here, so the message
            ' carries the SQL error text.
            Logger.Show("Error al actualizar datos:" & Err.Number & " " &
                    Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            cmdDatos.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Points cnnBDCta at modstrcnnBDRFC, empties RfcCta, then closes and disposes the connection.
    ''' Open sits outside the Try, so a connection failure reaches the caller instead of
    ''' Logger.Show.
    ''' </summary>
    Private Sub Borrar_RfcCta()
        cnnBDCta.ConnectionString = modstrcnnBDRFC
        cnnBDCta.Open()

        Try
            strDatos = "TRUNCATE TABLE RfcCta"

            dapDatos.DeleteCommand = New SqlCommand(strDatos, cnnBDCta)
            strDatos = strDatos
            ' Actualiza_Datos reads strDatos and needs cnnBDCta open, which is why the truncate
            ' runs between Open and Close.
            Actualiza_Datos()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            dapDatos.Dispose()
        End Try

        cnnBDCta.Close()
        cnnBDCta.Dispose()
    End Sub

    ''' <summary>
    ''' Same sequence as Borrar_RfcCta, but it empties RfcPag.
    ''' </summary>
    Private Sub Borrar_RfcPag()
        cnnBDCta.ConnectionString = modstrcnnBDRFC
        cnnBDCta.Open()

        Try
            strDatos = "TRUNCATE TABLE RfcPag"

            dapDatos.DeleteCommand = New SqlCommand(strDatos, cnnBDCta)
            strDatos = strDatos
            Actualiza_Datos()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            dapDatos.Dispose()
        End Try

        cnnBDCta.Close()
        cnnBDCta.Dispose()
    End Sub

    ''' <summary>
    ''' Runs strDatos as a non-query on cnnBDCta, the connection the truncate methods open.
    ''' </summary>
    Private Sub Actualiza_Datos()
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDCta)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            cmdDatos.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the invoice whose note folio is intFac. It leaves bolExisteFac, the RFC in strRfcF
    ''' and the date in strFecF as results. The three are reset first, so a missing row or a failed
    ''' query leaves False and empty strings.
    ''' </summary>
    Private Sub Leer_Fac()
        bolExisteFac = False
        strRfcF = ""
        strFecF = ""

        Try
            strFolioF = "SELECT * FROM RfcFacturas WHERE RfcFacturas_FolioNota = " & _
            PreparaStr(intFac)

            'aqui vuelve a validar por cedi
            If mBolCedisRfc Then
                strFolioF = strFolioF & _
               " AND RfcFacturas_FeAnoApr = " & _
               PreparaStr(mStrRfcSuc)
            End If

            cmdFolioF = New SqlCommand(strFolioF, cnnBDRFCfolio)
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRFCfolio)
            ' cnnBDRFCfolio must already be open. Only the first matching row is read.
            darFolioF = cmdFolioF.ExecuteReader

            If darFolioF.HasRows = True Then
                darFolioF.Read()
                Try
                    ' Column 1 is read as the RFC. A null or non-string value throws and is turned
                    ' into an empty string.
                    strRfcF = darFolioF.GetString(1).Trim
                Catch ex As Exception
                    strRfcF = ""
                End Try
                Try
                    ' Column 2 is parsed with CDate under the current culture and reformatted as a
                    ' short date. Text that does not parse leaves strFecF empty, but bolExisteFac
                    ' still becomes True.
                    strFecF = CDate(darFolioF.GetString(2)).ToShortDateString
                Catch ex As Exception
                    strFecF = ""
                End Try

                bolExisteFac = True
            End If

        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdFolioF.Dispose()
            dapFolioF.Dispose()
            ' The reader is closed so the shared connection can run another command afterwards.
            If darFolioF IsNot Nothing Then darFolioF.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup as Leer_Fac, but on cnnBDRFCfolio2, so it can search a second database.
    ''' </summary>
    Private Sub Leer_Fac2()
        bolExisteFac = False
        strRfcF = ""
        strFecF = ""

        Try
            strFolioF = "SELECT * FROM RfcFacturas WHERE RfcFacturas_FolioNota = " & _
            PreparaStr(intFac)

            'aqui vuelve a validar por cedi
            If mBolCedisRfc Then
                strFolioF = strFolioF & _
               " AND RfcFacturas_FeAnoApr = " & _
               PreparaStr(mStrRfcSuc)
            End If

            cmdFolioF = New SqlCommand(strFolioF, cnnBDRFCfolio2)
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRFCfolio2)
            darFolioF = cmdFolioF.ExecuteReader

            If darFolioF.HasRows = True Then
                darFolioF.Read()
                Try
                    strRfcF = darFolioF.GetString(1).Trim
                Catch ex As Exception
                    strRfcF = ""
                End Try
                Try
                    strFecF = CDate(darFolioF.GetString(2)).ToShortDateString
                Catch ex As Exception
                    strFecF = ""
                End Try

                bolExisteFac = True
            End If

        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdFolioF.Dispose()
            dapFolioF.Dispose()
            If darFolioF IsNot Nothing Then darFolioF.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Stores the chosen location text in mLoc and enables the start button, so the process cannot
    ''' begin until a location is picked.
    ''' </summary>
    Private Sub cmbLoc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLoc.SelectedIndexChanged
        mLoc = CStr(Me.cmbLoc.SelectedItem)
        Me.IniciarToolStripButton.Enabled = True
    End Sub
    ''' <summary>
    ''' First pass: vwCdx rows with a positive subtotal and aSubCalc = '0', excluding voided rows
    ''' and PLUs whose first two characters sort at '88' or higher. Each row gets its discount, net
    ''' subtotal and IVA written to PdvCdx. Second pass: open vwCta accounts, excluding the Cancel,
    ''' EntEfe, SalEfe and Certif folios, get net subtotal and IVA written to PdvCta.
    ''' </summary>
    Private Sub Revisar_SubCalc()
        Try
            cnnBDCdx.ConnectionString = strCnnBD
            cnnBDCdx.Open()

            ' Mid is 1-based, so this reads character 64 of mVecRfc. Unless it is "1", rows with
            ' aFwd = 'f' are also excluded.
            If Mid(mVecRfc, 64, 1) = "1" Then
                strCdx = "SELECT * FROM vwCdx " & _
                    "WHERE NOT aVod = 'V' AND " & _
                    "NOT SUBSTRING(aPlu, 1, 2) >= '88' AND " & _
                    "aSub > '0' AND " & _
                    "aSubCalc = '0'"
            Else
                strCdx = "SELECT * FROM vwCdx " & _
                    "WHERE NOT aVod = 'V' AND " & _
                    "NOT aFwd = 'f' AND " & _
                    "NOT SUBSTRING(aPlu, 1, 2) >= '88' AND " & _
                    "aSub > '0' AND " & _
                    "aSubCalc = '0'"
            End If
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDCdx)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
            End If

        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            ' Exit Sub inside Catch still runs Finally, so the connection is closed and no updates
            ' are attempted.
            Exit Sub
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDCdx.Close()
            cnnBDCdx.Dispose()
        End Try

        cnnBDPdv.ConnectionString = strCnnBD
        cnnBDPdv.Open()

        ' Starting at -1 means the first valid row whose aPtr differs from -1 triggers
        ' Calcular_PorDsc. After that it runs again only when aPtr changes from the previous valid
        ' row.
        intPtrA = -1

        For intI = 0 To davCdx.Count - 1
            Try
                decSub = CDec(davCdx(intI)("aSub"))
            Catch ex As Exception
                decSub = 0
            End Try

            Try
                intCon = CInt(davCdx(intI)("aCve"))
            Catch ex As Exception
                ' An unreadable aCve becomes -1, and the row is skipped entirely. intPtrA is then
                ' not advanced either.
                intCon = -1
            End Try

            If intCon <> -1 Then

                Try
                    intPtr = CInt(davCdx(intI)("aPtr"))
                Catch ex As Exception
                    intPtr = -1
                End Try

                If intPtrA <> intPtr Then
                    Calcular_PorDsc()
                    intPtrA = intPtr
                End If

                ' Recalculation happens only when modIvaInc is "1". Otherwise the loop reads the
                ' rows but updates nothing.
                If modIvaInc = "1" Then
                    'Calcular descuento
                    Try
                        ' decPorDsc is used as a fraction. Example: decSub 116 and decPorDsc 0.1
                        ' give a discount of 11.6. With modDecPorIva 16, the subtotal is (116 -
                        ' 11.6) / 1.16 = 90 and the IVA is 116 - 11.6 - 90 = 14.4.
                        decDscCalc = Math.Round(decSub * CDec(decPorDsc), 4)
                    Catch ex As Exception
                        decDscCalc = 0
                    End Try

                    'Calcular Subtotal
                    Try
                        decSubCalc = Math.Round((decSub - decDscCalc) / (1 + (modDecPorIva / 100)), 4)
                    Catch ex As Exception
                        decSubCalc = 0
                    End Try

                    'Calcular Iva
                    decIvaCalc = decSub - decDscCalc - decSubCalc

                    ' A zero subtotal, including one from a failed division, is not written, so
                    ' the row keeps aSubCalc = '0' and is selected again on the next run.
                    If decSubCalc > 0 Then

                        strPdv = "UPDATE PdvCdx SET " & _
                        "PdvCdx_SubCalc = " & PreparaStr(decSubCalc) & ", " & _
                        "PdvCdx_IvaCalc = " & PreparaStr(decIvaCalc) & ", " & _
                        "PdvCdx_DscCalc = " & PreparaStr(decDscCalc) & _
                        " WHERE PdvCdx_Cve = " & PreparaStr(intCon)

                        dapPdv.UpdateCommand = New SqlCommand(strPdv, cnnBDPdv)
                        strDatos = strPdv
                        Actualiza_datosPdv()
                    End If
                End If

            End If

        Next

        cmdDatos.Dispose()
        cnnBDPdv.Close()
        cnnBDPdv.Dispose()

        ' Second pass over account rows. It uses the same connection, adapter and view fields as
        ' the first, which are reset here.
        Try
            cnnBDCdx.ConnectionString = strCnnBD
            cnnBDCdx.Open()

            If Mid(mVecRfc, 64, 1) = "1" Then
                strCdx = "SELECT * FROM vwCta " & _
                    "WHERE NOT aFolTxt = 'Cancel' AND " & _
                    "NOT aFolTxt = 'EntEfe' AND " & _
                    "NOT aFolTxt = 'SalEfe' AND " & _
                    "NOT aFolTxt = 'Certif' AND " & _
                    "aStaAbi = '1' AND " & _
                    "aSub > '0' AND " & _
                    "aSubCalc = '0'"
            Else
                strCdx = "SELECT * FROM vwCta " & _
                    "WHERE NOT aFwd = 'f' AND " & _
                    "NOT aFolTxt = 'Cancel' AND " & _
                    "NOT aFolTxt = 'EntEfe' AND " & _
                    "NOT aFolTxt = 'SalEfe' AND " & _
                    "NOT aFolTxt = 'Certif' AND " & _
                    "aStaAbi = '1' AND " & _
                    "aSub > '0' AND " & _
                    "aSubCalc = '0'"
            End If

            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDCdx)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
            End If

        Catch ex As Exception
            Logger.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDCdx.Close()
            cnnBDCdx.Dispose()
        End Try

        cnnBDPdv.ConnectionString = strCnnBD
        cnnBDPdv.Open()

        For intI = 0 To davCdx.Count - 1

            Try
                ' Accounts are keyed by aCon, not aCve. An unreadable value gives -1, which still
                ' reaches the UPDATE and matches PdvCta_Con = -1.
                intCon = CInt(davCdx(intI)("aCon"))
            Catch ex As Exception
                intCon = -1
            End Try

            Try
                decSub = CDec(davCdx(intI)("aSub"))
            Catch ex As Exception
                decSub = 0
            End Try

            Try
                dec94 = CDec(davCdx(intI)("a94"))
            Catch ex As Exception
                dec94 = 0
            End Try

            If modIvaInc = "1" Then

                'Calcular Subtotal Ivainc
                decSub = decSub - dec94

                Try
                    ' This pass divides by modIva, while the detail pass used modDecPorIva. The
                    ' two fields must hold the same rate for detail and account totals to agree.
                    decSubCalc = Math.Round(decSub / (1 + modIva / 100), 4)
                Catch ex As Exception
                    decSubCalc = 0
                End Try

                'Calcular Iva
                decIvaCalc = decSub - decSubCalc

                ' As in the first pass, only a positive subtotal is written, here to PdvCta with
                ' no discount column.
                If decSubCalc > 0 Then

                    strPdv = "UPDATE PdvCta SET " & _
                    "PdvCta_SubCalc = " & PreparaStr(decSubCalc) & ", " & _
                    "PdvCta_IvaCalc = " & PreparaStr(decIvaCalc) & _
                    " WHERE PdvCta_Con = " & PreparaStr(intCon)

                    dapPdv.UpdateCommand = New SqlCommand(strPdv, cnnBDPdv)
                    strDatos = strPdv
                    Actualiza_datosPdv()
                End If
            End If
        Next
        cmdDatos.Dispose()
        cnnBDPdv.Close()
        cnnBDPdv.Dispose()
    End Sub
End Class
