' Parses a fixed-width text file line by line and turns the lines for one strPtr value into new
' rows on the davPag, davDsc, davPro and davCdx views. The view is chosen from character codes at
' fixed columns. Parsed values travel through shared form fields (strPtr, strPlu, strNol, strRcd
' and the decimal amounts) that the Grabar_ routines read, so each must be set before its Grabar_
' call. The Leer_ routines run SQL over the shared cnnBDRFC connection with the shared cmdDatos,
' dapDatos and DarDatos fields, and release them in Finally. Failures are written through
' Grabar_ErrLog instead of being rethrown.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Management
Imports SF_ConectorWS_TypeLib
Imports System.Text
Imports ZXing

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Skips the first line of strOrder1 and handles only lines whose columns 117-121 equal
    ''' strPtrCtaX and whose column 9 is "1". Every write takes strFolCta and strFecOG as they stand
    ''' on entry, so those must already hold the folio and date for this strPtr.
    ''' </summary>
    Private Sub Registrar_Transacciones()

        ' File number 1 is hard-coded, so no other code may hold number 1 open while this loop
        ' runs.
        FileOpen(1, strOrder1, OpenMode.Input)
        intI = 0
        Do While Not EOF(1)
            intI = intI + 1
            strLinea = LineInput(1)
            If intI > 1 Then
                ' The record number is column 16 followed by columns 1-4, trimmed and left-padded
                ' with zeros to five characters; for example " 0123" trims to "0123" and becomes
                ' "00123".
                strRcd = Mid(strLinea, 16, 1) + Mid(strLinea, 1, 4)
                strRcd = StrDup(5 - Len(strRcd.Trim), "0") + strRcd.Trim
                strPtr = Mid(strLinea, 117, 5)

                If strPtr = strPtrCtaX Then
                    Select Case Mid(strLinea, 9, 1)

                        Case "1"    'SKUs
                            strPtr = Mid(strLinea, 117, 5)
                            strPlu = Mid(strLinea, 31, 5)
                            strSku = Mid(strLinea, 49, 12)
                            strTabIva = Mid(strLinea, 78, 1)
                            Asigna_strNol()

                            ' A "9" in column 31 sends the line to davPag, davDsc or davPro; any
                            ' other value sends it to davCdx.
                            Select Case Mid(strLinea, 31, 1)

                                Case "9"
                                    ' Lines with "V" in column 30 write nothing in either branch.
                                    If Mid(strLinea, 30, 1) <> "V" Then
                                        Try
                                            ' Replaces the description set by Asigna_strNol with
                                            ' columns 37-44 for these lines.
                                            strNol = Mid(strLinea, 37, 8).Trim
                                        Catch exc As Exception
                                            strNol = ""
                                        End Try
                                        Try
                                            ' CDec throws on blank or non-numeric text and parses
                                            ' by the current culture; the catch turns that into 0,
                                            ' so the line writes nothing to davPag.
                                            decPag = CDec(Mid(strLinea, 70, 8))
                                        Catch exc As Exception
                                            decPag = 0
                                        End Try
                                        If decPag > 0 Then
                                            ' Code "94" in columns 31-32 is kept out of davPag and
                                            ' goes to davDsc below. Any other 9x code with a
                                            ' positive amount in columns 70-77 writes to davPag
                                            ' and can also write to davPro from columns 62-69.
                                            If Mid(strLinea, 31, 2) <> "94" Then
                                                Grabar_Pag()
                                            End If
                                        End If
                                        If Mid(strLinea, 31, 2) = "94" Then
                                            Try
                                                ' Discount lines read their amount from the same
                                                ' columns 70-77 that the davPag amount uses.
                                                decDsc = CDec(Mid(strLinea, 70, 8))

                                            Catch exc As Exception
                                                decDsc = 0
                                            End Try
                                            strNol = Mid(strLinea, 37, 8).Trim
                                            If decDsc > 0 Then
                                                Grabar_Dsc()
                                            End If
                                        Else
                                            Try
                                                ' The davPro amount comes from columns 62-69, not
                                                ' 70-77.
                                                decPro = CDec(Mid(strLinea, 62, 8))
                                            Catch exc As Exception
                                                decPro = 0
                                            End Try
                                            strNol = Mid(strLinea, 37, 8).Trim
                                            If decPro > 0 Then
                                                Grabar_Prop()
                                            End If
                                        End If
                                    End If
                                Case Else
                                    If Mid(strLinea, 30, 1) <> "V" Then
                                        ' A "." in column 66 means the quantity is the decimal in
                                        ' columns 61-68; otherwise it is the single digit in
                                        ' column 29. An unreadable quantity defaults to 1.
                                        If Mid(strLinea, 66, 1) = "." Then
                                            Try
                                                decCan = CDec(Mid(strLinea, 61, 8))
                                            Catch exc As Exception
                                                decCan = 1
                                            End Try
                                        Else
                                            Try
                                                decCan = CDec(Mid(strLinea, 29, 1))
                                            Catch exc As Exception
                                                decCan = 1
                                            End Try
                                        End If
                                        Try
                                            decSub = CDec(Mid(strLinea, 70, 8))
                                        Catch exc As Exception
                                            decSub = 0
                                        End Try

                                        ' A zero quantity is forced to 1 so the division cannot
                                        ' fail. With decSub 10 and decCan 3 the unit price becomes
                                        ' 3.333333 after rounding to six places.
                                        If decCan = 0 Then decCan = 1
                                        decUni = decSub / decCan
                                        decUni = Decimal.Round(decUni, 6)
                                        decUniNet = 0
                                        Asigna_strNol()

                                        ' Only lines with a positive amount reach davCdx; zero or
                                        ' unreadable amounts are dropped.
                                        If decSub > 0 Then
                                            Grabar_Cdx()
                                        End If
                                    End If
                            End Select
                    End Select
                End If
            End If

        Loop
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Runs whatever query the caller left in strDatos and reads only the first row; Leer_strMetPag
    ''' and Leer_FolCta overwrite strDatos, so it must be set again after them. decPorDsc is column
    ''' 11 divided by column 10, so 20 over 200 gives 0.1. It stays 0 when column 10 is not
    ''' positive, no row exists or the query fails. bolExisteFol is True only when a row was read.
    ''' </summary>
    Private Sub Leer_Fol()

        decPorDsc = 0
        Try
            bolExisteFol = False
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            dapDatos.SelectCommand = New SqlCommand(strDatos, cnnBDRFC)
            DarDatos = cmdDatos.ExecuteReader()

            If DarDatos.HasRows Then
                If DarDatos.Read Then
                    Try
                        ' A null or non-decimal column makes GetDecimal throw; the catch
                        ' substitutes 0.
                        decSub2 = DarDatos.GetDecimal(10)
                    Catch exc As Exception
                        decSub2 = 0
                    End Try
                    Try
                        decDsc2 = DarDatos.GetDecimal(11)
                    Catch exc As Exception
                        decDsc2 = 0
                    End Try

                    If decSub2 > 0 Then
                        decPorDsc = decDsc2 / decSub2
                    Else
                        decPorDsc = 0
                    End If

                    bolExisteFol = True
                End If
            End If

        Catch exc As Exception
            strMsgLog = "Leer_Fol - " + exc.Message
            Grabar_ErrLog()
        Finally
            cmdDatos.Dispose()
            dapDatos.Dispose()
            ' The reader must be closed before the next query on cnnBDRFC, because SqlClient
            ' refuses a second open reader on one connection unless multiple active result sets
            ' are enabled.
            If DarDatos IsNot Nothing Then DarDatos.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Adds one row to davCta from the shared totals, with aSta starting at "0" and aMetPag empty.
    ''' It uses strFol, while the other Grabar_ routines use strFolCta.
    ''' </summary>
    Private Sub Grabar_Cta()

        Try
            With davCta.AddNew
                .BeginEdit()
                .Item("aPtr") = strPtr
                .Item("aFol") = strFol
                .Item("aFec") = strFecOG
                .Item("aSub") = decSub
                .Item("aDsc") = decDsc
                .Item("aNet") = decNet
                .Item("aIva") = decIva
                .Item("aTot") = decTot
                .Item("aPro") = decPro
                .Item("aBru") = decBru
                .Item("aSub2") = decSub2
                .Item("aDsc2") = decDsc2
                .Item("aSta") = "0"
                .Item("aMetPag") = ""
                .Item("aCam") = decCam
                .EndEdit()
            End With
        Catch exc As Exception
            ' The message box appears only when mMet is not 1; the error is logged in every case.
            If mMet <> 1 Then MessageBox.Show(exc.Message.ToString)
            strMsgLog = "Grabar_Cta - " + exc.Message
            Grabar_ErrLog()
        End Try

    End Sub

    ''' <summary>
    ''' For lines with "G" or "R" in column 80, the description is columns 37-48, with the SKU
    ''' appended when strUpc is "1". Other lines use columns 46-60 with the PLU appended. strSku,
    ''' strPlu and strTabIva must be set before the call. strCarX gets strCar only for G/R lines
    ''' where character 43 of mVecRfc is not "1" and column 78 equals intTabIva; every other case
    ''' clears it.
    ''' </summary>
    Private Sub Asigna_strNol()
        If Mid(strLinea, 80, 1) = "G" Or Mid(strLinea, 80, 1) = "R" Then
            strNol = Mid(strLinea, 37, 12).Trim
            If strUpc = "1" Then
                strNol = strNol + "  " + strSku
            End If
            strCarX = ""
            If Mid(mVecRfc, 43, 1) <> "1" Then
                If strTabIva = intTabIva.ToString Then
                    strCarX = strCar
                End If
            End If
        Else
            strNol = Mid(strLinea, 46, 15).Trim
            If strUpc = "1" Then
                strNol = strNol + "  " + strPlu
            End If

            strCarX = ""
        End If
    End Sub

    ''' <summary>
    ''' Looks up strMetPag for the current strPlu before writing, so each davPag row carries the
    ''' method found for that PLU, or "01". aNet is always 0.
    ''' </summary>
    Private Sub Grabar_Pag()

        Leer_strMetPag()
        Try
            With davPag.AddNew
                .BeginEdit()
                .Item("aPtr") = strPtr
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
        Catch exc As Exception
            If mMet <> 1 Then MessageBox.Show(exc.Message.ToString)
            strMsgLog = "Grabar_Pag - " + exc.Message
            Grabar_ErrLog()
        End Try

    End Sub

    ''' <summary>
    ''' Starts from "01" and replaces it with column 1 of the first WebTab row matching strPlu.
    ''' mMetPagDes changes only when a row is read, so it keeps its earlier value when the PLU has
    ''' no row. This also overwrites strDatos.
    ''' </summary>
    Private Sub Leer_strMetPag()
        strMetPag = "01"
        Try
            strDatos = "SELECT * FROM WebTab WHERE WebTab_Plu = " + PreparaStr(strPlu)
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            dapDatos.SelectCommand = New SqlCommand(strDatos, cnnBDRFC)
            DarDatos = cmdDatos.ExecuteReader()

            If DarDatos.HasRows Then
                If DarDatos.Read Then
                    Try
                        strMetPag = DarDatos.GetString(1)
                    Catch exc As Exception
                        strMetPag = "01"
                    End Try
                    mMetPagDes = strMetPag
                End If
            End If

        Catch exc As Exception
            strMsgLog = "Leer_strMetPag - " + exc.Message
            Grabar_ErrLog()
        Finally
            cmdDatos.Dispose()
            dapDatos.Dispose()
            If DarDatos IsNot Nothing Then DarDatos.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Clears strFolCta and bolExisteFol, then reads the folio from column 1 and the date from
    ''' column 2 of the first WebCta row matching strPtr and strFecG. The folio feeds the davPag,
    ''' davDsc, davPro and davCdx rows, so an empty result flows into all of them.
    ''' </summary>
    Private Sub Leer_FolCta()

        Try
            bolExisteFol = False
            strFolCta = ""
            strDatos = "SELECT * FROM WebCta WHERE WebCta_Ptr = " + PreparaStr(strPtr) + " AND WebCta_Fec = " + PreparaStr(strFecG)
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            dapDatos.SelectCommand = New SqlCommand(strDatos, cnnBDRFC)
            DarDatos = cmdDatos.ExecuteReader()

            If DarDatos.HasRows Then
                If DarDatos.Read Then
                    Try
                        strFolCta = DarDatos.GetString(1)
                    Catch exc As Exception
                        strFolCta = ""
                    End Try
                    Try
                        datFec = DarDatos.GetDateTime(2)
                    Catch exc As Exception
                        datFec = Nothing
                    End Try
                    bolExisteFol = True

                End If
            End If

        Catch exc As Exception
            strMsgLog = "Leer_FolCta - " + exc.Message
            Grabar_ErrLog()
        Finally
            cmdDatos.Dispose()
            dapDatos.Dispose()
            If DarDatos IsNot Nothing Then DarDatos.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes decDsc against strFolCta, with the PLU, description and record number taken from the
    ''' current line.
    ''' </summary>
    Private Sub Grabar_Dsc()

        Try
            With davDsc.AddNew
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
        Catch exc As Exception
            If mMet <> 1 Then MessageBox.Show(exc.Message.ToString)
            strMsgLog = "Grabar_Dsc - " + exc.Message
            Grabar_ErrLog()
        End Try

    End Sub

    ''' <summary>
    ''' Writes decPro in the same layout as Grabar_Dsc but to davPro.
    ''' </summary>
    Private Sub Grabar_Prop()
        Try
            With davPro.AddNew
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
        Catch exc As Exception
            If mMet <> 1 Then MessageBox.Show(exc.Message.ToString)
            strMsgLog = "Grabar_Prop - " + exc.Message
            Grabar_ErrLog()
        End Try

    End Sub

    ''' <summary>
    ''' Every davCdx row has the unit "PZA". aCar holds strCarX from Asigna_strNol, so only
    ''' qualifying G/R lines carry a value.
    ''' </summary>
    Private Sub Grabar_Cdx()

        Try
            With davCdx.AddNew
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
        Catch exc As Exception
            If mMet <> 1 Then MessageBox.Show(exc.Message.ToString)
            strMsgLog = "Grabar_Cdx - " + exc.Message
            Grabar_ErrLog()
        End Try

    End Sub

End Class
