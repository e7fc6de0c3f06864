' Saves a customer's fiscal record from this form into the RfcClientes table. It either inserts a
' new row under a freshly allocated five-digit key or updates the row whose key is in mCveRfc,
' depending on mExisteRfc. Grabar_Rfc reads the str* fields, so Asignar_Variables_Receptor must
' have filled them first. The insert path calls Asignar_mCveRfc, which probes candidate keys
' through Existe_Cli on a second connection. The other routines check, copy and re-case the text
' boxes, and read a sale date from the first line of a file. Database failures are written through
' Grabar_ErrLog instead of being raised.
Imports System.IO
Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
#Region " Conexión Clientes "
    '----------------------------------------------------------------------------
    '--Conexión Clientes
#End Region

#Region " Grabar_ErrLog_ErrLog "

#End Region

    Private Sub Grabar_Rfc()
        '----------------------------------------
        '--Grabar datos del RFC
        Try
            ' Keeps the first three characters of the selected item's text, so an item "ABC xyz"
            ' gives "ABC". Any exception while reading the item leaves an empty value, which is
            ' then stored as the record's RegFis.
            strRegFis = Mid(CStr(cmbRegFis.SelectedItem), 1, 3)
        Catch ex As Exception
            strRegFis = ""
        End Try

        If Not mExisteRfc Then
            ' The length is taken from the raw text box, not the trimmed strRfc. A 12-character
            ' value gives "0" and a 13-character value gives "1". Any other length also gives "0",
            ' and a trailing space turns a 12-character entry into the 13-character case.
            Select Case Len(txtRfc.Text)
                Case 12
                    strTip = "0"
                Case 13
                    strTip = "1"
                Case Else
                    strTip = "0"
            End Select
            '----------------------------------------
            '--Asignar variable mCveRfc
            Asignar_mCveRfc()
            '----------------------------------------
            '--Grabar Cliente
            Try
                ' The VALUES list is positional, with 27 entries, so its order must match the
                ' table's column order exactly. A new column in RfcClientes means editing this
                ' list. The fixed entries ("WEB", "1", "100" and the empty strings) fill the
                ' columns the form does not supply.
                Me.strClientes = "INSERT INTO RfcClientes VALUES (" & _
                    PreparaStr(mCveRfc) & "," & _
                    PreparaStr(strRfc) & "," & _
                    PreparaStr("") & "," & _
                    PreparaStr(strNom) & "," & _
                    PreparaStr(strDom) & "," & _
                    PreparaStr(strCol) & "," & _
                    PreparaStr(strCp) & "," & _
                    PreparaStr("") & "," & _
                    PreparaStr("") & "," & _
                    PreparaStr("WEB") & "," & _
                    PreparaStr("") & "," & _
                    PreparaStr(strTip) & "," & _
                    PreparaStr("1") & "," & _
                    PreparaStr("") & "," & _
                    PreparaStr(strEma) & "," & _
                    PreparaStr(strNum) & "," & _
                    PreparaStr(strMun) & "," & _
                    PreparaStr("") & "," & _
                    PreparaStr("100") & "," & _
                    PreparaStr(strCiu) & "," & _
                    PreparaStr(strEdo) & "," & _
                    PreparaStr(strPai) & "," & _
                    PreparaStr("") & "," & _
                    PreparaStr("") & "," & _
                    PreparaStr("") & "," & _
                    PreparaStr("") & "," & _
                    PreparaStr(strRegFis) & _
                    ")"

                ' Actualiza_Datos receives the statement through strDatos. intNomTim is set to 1
                ' only when that call returns without throwing.
                dapClientes.InsertCommand = New SqlClient.SqlCommand(Me.strClientes, cnnBDRFC)
                strDatos = Me.strClientes
                Actualiza_Datos()
                intNomTim = 1
            Catch ex As Exception
                strMsgLog = "Grabar_Rfc - " & ex.Message()
                Grabar_ErrLog()
            Finally
                ' Runs after both success and failure, so the adapter is disposed on every call to
                ' the insert branch.
                dapClientes.Dispose()
            End Try
        Else
            '----------------------------------------
            '--Mod Cliente
            Try
                ' The row is found by RfcClientes_Cli = mCveRfc, so mCveRfc must already hold the
                ' existing customer's key. The RFC text is an ordinary column here and can be
                ' changed. The type column set on insert is not touched.
                Me.strClientes = "UPDATE RfcClientes SET " & _
                    "RfcClientes_ClaveRfc = " & PreparaStr(strRfc) & _
                    " ,RfcClientes_Nombre = " & PreparaStr(strNom) & _
                    " ,RfcClientes_Domicilio = " & PreparaStr(strDom) & _
                    " ,RfcClientes_Colonia = " & PreparaStr(strCol) & _
                    " ,RfcClientes_Cp = " & PreparaStr(strCp) & _
                    " ,RfcClientes_Email = " & PreparaStr(strEma) & _
                    " ,RfcClientes_Num = " & PreparaStr(strNum) & _
                    " ,RfcClientes_Mun = " & PreparaStr(strMun) & _
                    " ,RfcClientes_Ciudad = " & PreparaStr(strCiu) & _
                    " ,RfcClientes_Estado = " & PreparaStr(strEdo) & _
                    " ,RfcClientes_Pais = " & PreparaStr(strPai) & _
                    " ,RfcClientes_RegFis = " & PreparaStr(strRegFis) & _
                    " WHERE RfcClientes_Cli = " & PreparaStr(mCveRfc)
                dapClientes.UpdateCommand = New SqlClient.SqlCommand(Me.strClientes, cnnBDRFC)
                strDatos = Me.strClientes
                Actualiza_Datos()
            Catch ex As Exception
                strMsgLog = "Grabar_Rfc 2 - " & ex.Message()
                Grabar_ErrLog()
            Finally
                dapClientes.Dispose()
            End Try
        End If
    End Sub

    Private Sub Asignar_mCveRfc()
        '----------------------------------------
        '--Asignar variable mCveRfc
        cnnBDRFCcli.ConnectionString = Module1.modstrcnnBDRFC
        ' This second connection is opened once and reused by every Existe_Cli probe in the loop.
        ' Both exit paths close and dispose it. This call sits outside Grabar_Rfc's Try, so a
        ' failure to open propagates to Grabar_Rfc's caller.
        cnnBDRFCcli.Open()
        intNumIni = 1
        ' When character 29 of mVecRfc is "1", the search resumes after the last known customer
        ' number. For example, mUltCli = 41 starts the scan at 42. Otherwise it starts at 1 and
        ' fills the first gap.
        If Mid(mVecRfc, 29, 1) = "1" Then
            intNumIni = mUltCli + 1
        End If
        For intI = intNumIni To 999999
            ' Left-pads the number with zeros to five characters, so 42 becomes "00042" and 12345
            ' stays "12345".
            strClave = StrDup(5 - Len(intI.ToString.Trim), "0") & intI.ToString.Trim
            Existe_Cli()
            ' The first key with no matching row wins, and mCliCve mirrors it. If the loop
            ' finishes without a free key, mCveRfc keeps whatever value it held before.
            If Not bolExisteCli Then
                mCveRfc = strClave
                mCliCve = mCveRfc
                cnnBDRFCcli.Close()
                cnnBDRFCcli.Dispose()
                Exit Sub
            End If
        Next intI
        cnnBDRFCcli.Close()
        cnnBDRFCcli.Dispose()
    End Sub

    Private Sub Existe_Cli()
        '----------------------------------------
        '--Ver si Existe
        Try
            ' The flag is cleared before the query. When the query throws, the key is treated
            ' as taken and is not handed out.
            bolExisteCli = False
            Me.strCli = "SELECT * FROM " & _
                "RfcClientes WHERE RfcClientes_Cli = @Cli"
            Me.cmdCli = New SqlClient.SqlCommand(Me.strCli, cnnBDRFCcli)
            Me.cmdCli.Parameters.AddWithValue("@Cli", strClave)
            Me.dapCli.SelectCommand = New SqlClient.SqlCommand(Me.strCli, cnnBDRFCcli)
            Me.dapCli.SelectCommand.Parameters.AddWithValue("@Cli", strClave)
            ' Existence is decided only by whether the reader returns any row. The reader is
            ' closed in Finally so the shared connection is free for the next probe in
            ' Asignar_mCveRfc's loop.
            Me.darCli = cmdCli.ExecuteReader()
            If Me.darCli.HasRows Then
                bolExisteCli = True
            End If
        Catch ex As Exception
            strMsgLog = "Existe_Cli - " & ex.Message()
            Grabar_ErrLog()
            bolExisteCli = True
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            If darCli IsNot Nothing Then darCli.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each field whose trimmed text is empty sets mBolErr and shows its message on the
    ''' ErrorProvider. A filled field clears its icon, so repeated calls reflect only the current
    ''' state. Focus is set for every failing field in turn, so the last one checked keeps it: with
    ''' both name and email empty, txtEma ends up focused.
    ''' </summary>
    Private Sub Valida_Campos()
        '****************************************
        '--Validación de Campos
        mBolErr = False
        '--Validar Nombre
        If Len(txtNom.Text.Trim) = 0 Then
            mBolErr = True
            ErrorProv.SetError(txtNom, "Debe asignar un nombre")
            txtNom.Focus()
        Else
            ErrorProv.SetError(txtNom, "")
        End If
        '--Validar Domicilio
        If Len(txtCalle.Text.Trim) = 0 Then
            mBolErr = True
            ErrorProv.SetError(txtCalle, "Debe asignar un domicilio")
            txtCalle.Focus()
        Else
            ErrorProv.SetError(txtCalle, "")
        End If
        '--Validar Num
        If Len(txtNum.Text.Trim) = 0 Then
            mBolErr = True
            ErrorProv.SetError(txtNum, "Debe asignar un número")
            txtNum.Focus()
        Else
            ErrorProv.SetError(txtNum, "")
        End If
        '--Validar Col
        If Len(txtCol.Text.Trim) = 0 Then
            mBolErr = True
            ErrorProv.SetError(txtCol, "Debe asignar una colonia")
            txtCol.Focus()
        Else
            ErrorProv.SetError(txtCol, "")
        End If
        '--Validar Cd
        If Len(txtCiu.Text.Trim) = 0 Then
            mBolErr = True
            ErrorProv.SetError(txtCiu, "Debe asignar una ciudad")
            txtCiu.Focus()
        Else
            ErrorProv.SetError(txtCiu, "")
        End If
        '--Validar Cp
        If Len(txtCodPos.Text.Trim) = 0 Then
            mBolErr = True
            ErrorProv.SetError(txtCodPos, "Debe asignar un código postal")
            txtCodPos.Focus()
        Else
            ErrorProv.SetError(txtCodPos, "")
        End If
        '--Validar Edo
        If Len(txtEdo.Text.Trim) = 0 Then
            mBolErr = True
            ErrorProv.SetError(txtEdo, "Debe asignar un estado")
            txtEdo.Focus()
        Else
            ErrorProv.SetError(txtEdo, "")
        End If
        '--Validar Mun
        If Len(txtMun.Text.Trim) = 0 Then
            mBolErr = True
            ErrorProv.SetError(txtMun, "Debe asignar un municipio")
            txtMun.Focus()
        Else
            ErrorProv.SetError(txtMun, "")
        End If
        '--Validar Pai
        If Len(txtPai.Text.Trim) = 0 Then
            mBolErr = True
            ErrorProv.SetError(txtPai, "Debe asignar un país")
            txtPai.Focus()
        Else
            ErrorProv.SetError(txtPai, "")
        End If
        '--Validar txtEma
        If Len(txtEma.Text.Trim) = 0 Then
            mBolErr = True
            ErrorProv.SetError(txtEma, "Debe asignar un correo electrónico")
            txtEma.Focus()
        Else
            ErrorProv.SetError(txtEma, "")
        End If
    End Sub

    ''' <summary>
    ''' Copies trimmed text only into the mCli* fields and the two email fields. It leaves the str*
    ''' fields that Grabar_Rfc uses unchanged, and it does not set the RFC.
    ''' </summary>
    Private Sub Asignar_Campos()
        '****************************************
        '--Asignación de Campos
        mCliNom = txtNom.Text.Trim
        mCliDom = txtCalle.Text.Trim
        mCliNum = txtNum.Text.Trim
        mCliCol = txtCol.Text.Trim
        mCliCiu = txtCiu.Text.Trim
        mCliCp = txtCodPos.Text.Trim
        mCliEdo = txtEdo.Text.Trim
        mCliMun = txtMun.Text.Trim
        mCliPai = txtPai.Text.Trim
        mCliEma = txtEma.Text.Trim
        strEmail = mCliEma
        strEmail1 = mCliEma
    End Sub

    ''' <summary>
    ''' Fills every str* field that Grabar_Rfc concatenates into its SQL and mirrors most of them
    ''' into the matching mCli* fields. Each read falls back to an empty string if it throws, so one
    ''' failing box does not stop the rest.
    ''' </summary>
    Private Sub Asignar_Variables_Receptor()
        Try
            strRfc = txtRfc.Text.Trim
        Catch ex As Exception
            strRfc = ""
        End Try
        mCliRfc = strRfc
        Try
            strNom = txtNom.Text.Trim
        Catch ex As Exception
            strNom = ""
        End Try
        mCliNom = strNom
        Try
            strDom = txtCalle.Text.Trim
        Catch ex As Exception
            strDom = ""
        End Try
        mCliDom = strDom
        Try
            strCol = txtCol.Text.Trim
        Catch ex As Exception
            strCol = ""
        End Try
        Try
            strCp = txtCodPos.Text.Trim
        Catch ex As Exception
            strCp = ""
        End Try
        mCliCp = strCp
        Try
            strEma = txtEma.Text.Trim
        Catch ex As Exception
            strEma = ""
        End Try
        mCliEma = strEma
        strEmail = mCliEma
        strEmail1 = mCliEma
        Try
            strNum = txtNum.Text.Trim
        Catch ex As Exception
            strNum = ""
        End Try
        mCliNum = strNum
        Try
            strMun = txtMun.Text.Trim
        Catch ex As Exception
            strMun = ""
        End Try
        mCliMun = strMun
        Try
            strCiu = txtCiu.Text.Trim
        Catch ex As Exception
            strCiu = ""
        End Try
        mCliCiu = strCiu
        Try
            strEdo = txtEdo.Text.Trim
        Catch ex As Exception
            strEdo = ""
        End Try
        mCliEdo = strEdo
        Try
            strPai = txtPai.Text.Trim
        Catch ex As Exception
            strPai = ""
        End Try
        mCliPai = strPai
    End Sub

    ''' <summary>
    ''' Upper-cases every address field and the RFC but lower-cases the email. Values read
    ''' afterwards by Asignar_Variables_Receptor or Asignar_Campos carry this casing into the
    ''' database.
    ''' </summary>
    Private Sub Reasignar_Campos()
        '****************************************
        '--Reasignación de Campos
        txtRfc.Text = txtRfc.Text.ToUpper
        txtNom.Text = txtNom.Text.ToUpper
        txtCalle.Text = txtCalle.Text.ToUpper
        txtCol.Text = txtCol.Text.ToUpper
        txtCiu.Text = txtCiu.Text.ToUpper
        txtEdo.Text = txtEdo.Text.ToUpper
        txtMun.Text = txtMun.Text.ToUpper
        txtPai.Text = txtPai.Text.ToUpper
        txtEma.Text = txtEma.Text.ToLower
    End Sub

    ''' <summary>
    ''' The date defaults to today and changes only if the file exists and its first line yields a
    ''' date.
    ''' </summary>
    Private Sub Leer_FechaOrder1()
        datFecVta = Today.Date
        strDes = mstrPathRfc & "\" & strOrder1
        If File.Exists(strDes) Then
            intReg = 0
            Try
                ' File number 1 is hard-coded. FileClose in Finally releases it even when reading
                ' fails. The empty Catch swallows I/O errors, so datFecVta then stays at today.
                FileOpen(1, strDes, OpenMode.Input)
                Do Until EOF(1)
                    strLinea = LineInput(1)
                    If intReg = 0 Then
                        ' Characters 41–46 of the first line hold a six-character date in month,
                        ' day, two-digit-year order. DateSerial maps two-digit years 0–29 to
                        ' 2000–2029 and 30–99 to 1930–1999.
                        strFecVta = Mid(strLinea, 41, 6)
                        Try
                            datFecVta = DateSerial(CInt(Val(Mid(strFecVta, 5, 2))), CInt(Val(Mid(strFecVta, 1, 2))), CInt(Val(Mid(strFecVta, 3, 2))))
                        Catch ex As Exception
                            datFecVta = Today.Date
                        End Try
                        ' Only the first line is ever examined; the loop ends here, so intReg
                        ' never advances past 0.
                        Exit Do
                    End If
                    intReg = intReg + 1
                Loop
            Catch ex As Exception
            Finally
                FileClose(1)
            End Try
        End If
    End Sub
End Class
