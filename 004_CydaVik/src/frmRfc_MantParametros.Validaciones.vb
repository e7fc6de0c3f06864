' Validation and persistence helpers for the parameter maintenance form: they check captured
' fields and report problems through ErrorProv using the MsgErr texts. They confirm that the
' Crystal report template for the chosen system and version exists, validate an RFC check digit
' and client data, and find a free client key. The routines share form-level state instead of
' parameters: they set flags such as bolExisteRegistro, bolVersion, bolExisteCli and bolErr, and
' strings such as strFactura, strDatos and strMsg, which callers read afterwards. Msg_Error must
' fill MsgErr before any validation here shows a message. The insert routines build SQL text with
' PreparaStr, store it in strDatos and hand it to Actualiza_datos2, while Actualiza_datos runs
' whatever strDatos already holds.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmRfc_MantParametros
    Inherits System.Windows.Forms.Form

    '****************************************************************
    '*
    '*    Proceso de lectura de facturas
    '*
    '****************************************************************
    Private Sub Leer_Facturas()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strFacturas = "SELECT * FROM RfcFacturas"
            cmdFacturas = New SqlCommand(strFacturas, cnnBDRFC)
            dapFacturas.SelectCommand = New SqlCommand(strFacturas, cnnBDRFC)

            ' The reader is used only to test HasRows; no row is read, so the routine reports
            ' whether RfcFacturas has any rows at all.
            darFacturas = cmdFacturas.ExecuteReader()

            If darFacturas.HasRows Then
                bolExisteRegistro = True
            Else
                bolExisteRegistro = False
            End If

        Catch ex As Exception
            ' Any failure, whether opening the connection or running the query, is reported the
            ' same way as an empty table.
            bolExisteRegistro = False
        Finally

            ' The guards cover the case where Open or ExecuteReader threw before these objects
            ' were created; the reader is closed before its connection.
            If cmdFacturas IsNot Nothing Then cmdFacturas.Dispose()
            dapFacturas.Dispose()
            If darFacturas IsNot Nothing Then darFacturas.Close()

            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Builds the report path from the selected system and flag characters in mVecRfc, then checks
    ''' that the file exists. For example, index 0 with intVer 1, character 24 not "1" and character
    ''' 46 equal to "1" gives strPF &amp; strDirSie &amp; strDirRfc &amp; "\cyrCfdiSD" &amp;
    ''' strVersion &amp; ".rpt". For indexes 0 or 4 with intVer other than 1 or 2, or for an index
    ''' outside 0 to 4, strFactura keeps the path it held before.
    ''' </summary>
    Private Sub Valida_version()

        Select Case cmbSistema.SelectedIndex

            Case 0, 4
                Select Case intVer
                    Case 1
                        ' Mid is 1-based; if mVecRfc is shorter than 24 characters Mid returns an
                        ' empty string and the test is simply false.
                        If Mid(mVecRfc, 24, 1) = "1" Then
                            strFactura = strPF & strDirSie & strDirRfc & "\cyrNotaCfdiS" & strVersion & ".rpt"
                        Else
                            If Mid(mVecRfc, 46, 1) = "1" Then
                                strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiSD" & strVersion & ".rpt"
                            Else
                                strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiS" & strVersion & ".rpt"
                            End If
                        End If
                    Case 2
                        strFactura = strPF & strDirSie & strDirRfc & "\cyrNotaCfdiS" & strVersion & ".rpt"
                End Select
            Case 1
                strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiHonS" & strVersion & ".rpt"
            Case 2
                strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiArrS" & strVersion & ".rpt"
            Case 3
                strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiHosS" & strVersion & ".rpt"
        End Select

        ' Dir returns an empty string when no file matches, so a missing template marks
        ' ctxtVersion and clears bolVersion.
        If Dir(strFactura) = "" Then
            Beep()
            ErrorProv.SetError(ctxtVersion, MsgErr(8))
            bolVersion = False
        Else
            ErrorProv.SetError(ctxtVersion, "")
            bolVersion = True
        End If


    End Sub

    ''' <summary>
    ''' Same existence check for the kiosk version field, driven by character 40 of mVecRfc; it
    ''' shares strFactura and bolVersion with Valida_version, so whichever ran last decides
    ''' bolVersion.
    ''' </summary>
    Private Sub Valida_versionKio()
        If Mid(mVecRfc, 40, 1) = "1" Then
            strFactura = strPF & strDirSie & strDirRfc & "\cyrNotaCfdiS" & strVersion & ".rpt"
        Else
            strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiS" & strVersion & ".rpt"
        End If

        If Dir(strFactura) = "" Then
            Beep()
            ErrorProv.SetError(ctxtVersionKio, MsgErr(8))
            bolVersion = False
        Else
            ErrorProv.SetError(ctxtVersionKio, "")
            bolVersion = True
        End If

    End Sub

    '****************************************************************
    '*
    '*  Rutina para leer la tabla de conceptos
    '*
    '****************************************************************
    Private Sub Proceso_claveConcepto()

        ' Valida_ClaveConcepto leaves the key in strTemporal before Leer_Concepto runs, and
        ' Leer_Concepto's outcome is read back through bolExisteRegistro.
        If Not Valida_ClaveConcepto() Then Exit Sub

        Leer_Concepto()

        If bolExisteRegistro Then
            ErrorProv.SetError(ctxtClaveConcepto, "")
        Else
            Beep()
            ErrorProv.SetError(ctxtClaveConcepto, MsgErr(6))
        End If


    End Sub


    '****************************************************************
    '*
    '*    Rutina para modificar los  parámetros
    '*
    '****************************************************************
    Private Sub Actualiza_datos()

        ' Executes the statement already stored in strDatos on a freshly configured connection;
        ' callers must set strDatos first. Failures are only shown to the user, using the VB Err
        ' object filled by the catch.
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try

    End Sub

    '****************************************************************
    '*
    '*    Rutina para preparar un string que se va a insertar
    '*
    '****************************************************************
    Private Function PreparaStr(ByVal strValor As String) As String
        'Prepara campos string para insert o update'

        If strValor.Trim = "" Then
            ' Empty or whitespace-only input becomes the unquoted SQL keyword NULL, so the column
            ' receives a null instead of an empty string.
            PreparaStr = "NULL"
            Exit Function
        End If

        ' Single quotes are doubled before quoting; for example " O'Hara " becomes 'O''Hara' after
        ' the trim on the next line.
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" & strValor.Trim & "'"

    End Function

    '****************************************************************
    '*
    '*    Rutinas para obtener año y meses disponibles
    '*
    '****************************************************************
    Private Sub Carga_anos()
        ' Fills cmbAno with the 100 years 2000 to 2099 as text, the same range ValidaCampos
        ' accepts.
        intI = 0
        IntAno = 2000
        Do While IntAno <= 2099
            cmbAno.Items.Add(IntAno.ToString)
            intI = intI + 1
            IntAno = IntAno + 1
        Loop
    End Sub

    Private Sub Carga_meses()
        intI = 0
        IntMes = 1
        Do While IntMes <= 12
            strMes = IntMes.ToString

            ' Single-digit months get a leading zero ("7" becomes "07"), which the text comparison
            ' in ValidaCampos relies on.
            If Len(strMes) = 1 Then
                strMes = "0" & strMes
            End If

            cmbMes.Items.Add(strMes)
            intI = intI + 1
            IntMes = IntMes + 1
        Loop
    End Sub

    '****************************************************************
    '*
    '*    Función para validar que se hayan capturado bien los datos
    '*
    '****************************************************************
    Private Function ValidaCampos() As Boolean

        'Validamos el folio, número, de la factura'
        If IsNumeric(ctxtFolio.Text) = False Then
            ' Fields are checked in order and the function returns at the first failure, so only
            ' one error icon is raised per call; fields that passed earlier have their error
            ' cleared.
            Beep()
            ErrorProv.SetError(ctxtFolio, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(ctxtFolio, "")
        End If

        'Validamos número de la última factura cobrada'
        If IsNumeric(ctxtReferencia.Text) = False Then
            Beep()
            ErrorProv.SetError(ctxtReferencia, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(ctxtReferencia, "")
        End If

        'Validamos ubicación del reporte'
        If ctxtVersion.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtVersion, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtVersion, "")
        End If

        'Validamos ubicación del reporte'
        If ctxtVersionKio.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtVersionKio, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtVersionKio, "")
        End If

        'Validamos numero de registros a desplegar'
        If IsNumeric(nudRegistros.Text) = False Then
            Beep()
            ErrorProv.SetError(nudRegistros, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(nudRegistros, "")
        End If

        'Validamos el Status'
        If Trim(cmbStatus.Text) = "Manual" Or Trim(cmbStatus.Text) = "Automático" Then
            ErrorProv.SetError(cmbStatus, "")
        Else
            Beep()
            ErrorProv.SetError(cmbStatus, MsgErr(5))
            Return False
        End If


        'Validamos clave del concepto'
        If ctxtClaveConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveConcepto, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtClaveConcepto, "")
        End If

        'Validamos clave del concepto'
        If Not (IsNumeric(ctxtClaveConcepto.Text)) Then
            ' The empty check above runs first, so an empty key gets the "requires information"
            ' message rather than "only numbers".
            Beep()
            ErrorProv.SetError(ctxtClaveConcepto, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(ctxtClaveConcepto, "")
        End If

        'Validamos mes'
        If cmbMes.Text < "01" Or cmbMes.Text > "12" Then
            Beep()
            ErrorProv.SetError(cmbMes, MsgErr(5))
            Return False
        Else
            ErrorProv.SetError(cmbMes, "")
        End If

        'Validamos año'
        If cmbAno.Text < "2000" Or cmbAno.Text > "2099" Then
            Beep()
            ErrorProv.SetError(cmbAno, MsgErr(5))
            Return False
        Else
            ErrorProv.SetError(cmbAno, "")
        End If

        ' Valida_Iva must pass before the IVA table lookup is attempted.
        If Valida_Iva() = False Then Return False

        ' sCve carries the IVA table key into Leer_Iva, which runs while cnnBDRFCIva is open and
        ' reports through bolExiste.
        sCve = txtTabIva.Text

        cnnBDRFCIva.ConnectionString = modstrcnnBDRFC
        cnnBDRFCIva.Open()
        Leer_Iva()
        cnnBDRFCIva.Close()
        cnnBDRFCIva.Dispose()

        If bolExiste = False Then
            Beep()
            ErrorProv.SetError(txtTabIva, "No existe la tabla de iva")
            Return False
        End If

        ErrorProv.SetError(txtTabIva, "")

        Return True

    End Function

    ''' <summary>
    ''' Fills indexes 0 to 8 of MsgErr; it must run before any routine here reads MsgErr.
    ''' </summary>
    Private Sub Msg_Error()
        'Definimos los mensajes de error'
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave del concepto"
        MsgErr(7) = "No existe la tabla de iva"
        MsgErr(8) = "No existe la versión"
    End Sub

    Private Function Valida_ClaveConcepto() As Boolean
        'Validamos clave del concepto'
        If ctxtClaveConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveConcepto, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtClaveConcepto, "")
        End If

        ' strTemporal hands the key on to the lookup that follows in Proceso_claveConcepto.
        strTemporal = ctxtClaveConcepto.Text

        Return True

    End Function


    Private Function Valida_RegistroConcepto() As Boolean
        ' An empty lblConcepto is treated as a concept that was not found.
        If lblConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveConcepto, MsgErr(6))
            Return False
        Else
            ErrorProv.SetError(ctxtClaveConcepto, "")
        End If

        Return True

    End Function

    ''' <summary>
    ''' Enables the tax fields that apply to the selected system. Index 0 allows ISR Resico, credit
    ''' notes and the IVA checkbox, then lets Verifica_ChkIva set the dependent controls. Indexes 1
    ''' and 2 enable the retention fields and force credit notes and IVA off. Index 3, and any other
    ''' value, leaves the controls unchanged.
    ''' </summary>
    Private Sub Activa_IsrIva()

        Select Case cmbSistema.SelectedIndex
            Case 0
                ctxtIsrRet.Enabled = False
                ctxtIsrResico.Enabled = True
                ctxtIvaRet.Enabled = False
                chkNotCred.Enabled = True

                txtIsh.Enabled = False

                chkIva.Enabled = True

                Verifica_ChkIva()
            Case 1, 2
                ctxtIsrRet.Enabled = True
                ctxtIsrResico.Enabled = False
                ctxtIvaRet.Enabled = True
                chkNotCred.Checked = False
                chkNotCred.Enabled = False

                txtIsh.Enabled = False

                chkIva.Checked = False
                chkIva.Enabled = False

                ' Setting False then True always leaves the box checked, and whatever its prior
                ' state, the last assignment is a real change that raises CheckedChanged.
                chkSinIva.Checked = False
                chkSinIva.Checked = True
            Case 3

        End Select
    End Sub

    '************************************************************
    '*
    '*    Rutina para registrar el movimiento realizado
    '*
    '************************************************************
    Private Sub Registra_seguridad()

        ' Callers must set strTipo and strActividad before calling; the current user's key and
        ' name come from the module-level access values.
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()

    End Sub

    Private Sub chkIva_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIva.CheckedChanged
        ' Keeps the dependent IVA controls in step whenever the checkbox changes, including
        ' changes made in code.
        Verifica_ChkIva()
    End Sub


    Private Sub Verifica_ChkIva()

        ' Unchecking IVA clears and locks the dependent options and resets cmbKiosco to its first
        ' entry. Checking it turns on chkSinIva and selects the third kiosk entry, so cmbKiosco
        ' must hold at least three items.
        If chkIva.Checked = False Then

            chkSinIva.Checked = False
            chkDifTabIva.Checked = False
            chkDifTabIva.Enabled = False

            cmbKiosco.SelectedIndex = 0
            cmbKiosco.Enabled = False

            chkSolTot.Checked = False
            chkSolTot.Enabled = False
        Else
            chkSinIva.Checked = True


            chkDifTabIva.Enabled = True
            cmbKiosco.Enabled = True
            cmbKiosco.SelectedIndex = 2

            chkSolTot.Enabled = True


        End If

        ' chkDifTabIva stays hidden in both branches; only its checked and enabled state changes.
        chkDifTabIva.Visible = False

    End Sub

    '*********************************************************
    '*
    '*  Rutina para manejar claves numéricas con varios dígitos
    '*
    '*********************************************************
    Private Sub Asignar_Clave()

        ' Searches keys 00001 to 99999 in order and stops at the first one with no RfcClientes
        ' row, leaving it in strClave. Existe_Cli uses cnnBDRFCclave without opening it, so the
        ' caller must open it first.
        intI = 1

        Do While intI <= 99999

            ' Left-pads to five digits: for 42, Len("42") is 2, so three zeros are added to give
            ' "00042".
            strClave = StrDup(5 - Len(intI.ToString.Trim), "0") & intI.ToString.Trim

            Existe_Cli()
            If Not bolExisteCli Then
                Exit Sub
            Else
                intI = intI + 1
            End If

        Loop

        ' Reached only when every key up to 99999 is taken or reported taken; the form is closed
        ' afterwards.
        MessageBox.Show("No hay espacio disponible", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.Close()

    End Sub

    Private Sub Existe_Cli()
        'Rutina para verificar si existe el cliente'

        Try

            ' If the query fails, bolExisteCli is set True and the key is not treated as free.
            bolExisteCli = False
            ' The key goes through PreparaStr, so it is compared as a quoted literal.
            strCli = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = " & PreparaStr(strClave)

            cmdCli = New SqlCommand(strCli, cnnBDRFCclave)
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDRFCclave)
            darCli = cmdCli.ExecuteReader()

            If darCli.HasRows Then
                bolExisteCli = True
            End If

        Catch ex As Exception
            bolExisteCli = True
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            ' darCli may not exist if ExecuteReader was never reached, hence the guard before
            ' closing it.
            If darCli IsNot Nothing Then darCli.Close()
        End Try

    End Sub


    '********************************************************
    '*
    '*   Rutinas de validación y cálculo del dígito verificador
    '*   del rfc
    '*
    '********************************************************
    Private Sub Validar_RfcDv()


        ' Results come back through bolErr and strMsg: bolErr True means strMsg holds the first
        ' problem found. For the two values mRfcPubNa and mRfcPubEx the routine exits before any
        ' check, so client name, address and city are not checked either.
        bolErr = False
        If sRfc.Trim = mRfcPubNa Or sRfc.Trim = mRfcPubEx Then Exit Sub 'Vamos a desactivar esta validación para los RFC públicos'

        strRfc = sRfc.Trim

        Try
            ' Separators are removed before measuring the length, so "ABC-010101-XY9" counts as 12
            ' characters.
            strRfc = Replace(strRfc, "  ", "")
            strRfc = Replace(strRfc, " ", "")
            strRfc = Replace(strRfc, "-", "")
            strRfc = Replace(strRfc, ".", "")
            strRfc = Replace(strRfc, ",", "")
            strRfc = Replace(strRfc, "'", "")
        Catch ex As Exception

        End Try

        '****************************
        'Longitud Mínima Requerida
        '****************************
        Select Case Len(strRfc)
            Case 0
                bolErr = True
                strMsg = "No tiene Rfc asignado"
                Exit Sub
            ' A 12-character RFC is shifted right by a leading space so that, like a 13-character
            ' one, its check digit sits at position 13.
            Case 12 'Persona moral'
                strRfc = " " & strRfc
            Case 13 'Persona física'
            Case Else
                bolErr = True
                strMsg = "El Rfc es inválido"
                Exit Sub
        End Select


        '*********************************************
        'Asignamos un valor a cada caracter
        '*********************************************
        For intKI = 1 To 13
            intVal(intKI) = 0
        Next

        ' A character's value is its position in strVecDv minus one: "0" is 0, "A" is 10, "N" is
        ' 23, "&" is 24, "O" is 25, "Z" is 36, space is 37 and "Ñ" is 38.
        strVecDv = "0123456789ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ"
        For intKI = 1 To 12
            ' Lowercase "ñ" and "&" both get 24 directly; other characters missing from the table,
            ' such as lowercase letters, fall through to 0.
            If Mid(strRfc, intKI, 1) = "ñ" Or Mid(strRfc, intKI, 1) = "&" Then
                intVal(intKI) = 24
            Else
                bolExiste = False
                For intKJ = 1 To 39
                    If (Mid(strVecDv, intKJ, 1)) = (Mid(strRfc, intKI, 1)) Then
                        intVal(intKI) = intKJ - 1
                        bolExiste = True
                        Exit For
                    End If
                Next

                If bolExiste = False Then intVal(intKI) = 0
            End If

        Next

        '************************************************
        'Multiplicamos cada caracter por su posición de derecha a izquierda
        '************************************************

        intTot = 0
        ' Weights run from 13 for the first character down to 2 for the twelfth; a leading space
        ' (37) therefore adds 481.
        For intKI = 1 To 12
            intTot = intTot + intVal(intKI) * (13 - intKI + 1)
        Next


        '************************************************
        'Calculamos el resíduo de dividir el número
        'obtenido entre 11
        '************************************************

        intRes = intTot Mod 11

        ' Remainder 0 gives "0"; otherwise the digit is 11 minus the remainder, with 10 written as
        ' "A". A total of 100 leaves remainder 1 and gives "A"; a total of 105 leaves remainder 6
        ' and gives "5".
        If intRes = 0 Then
            strDv = (intRes).ToString.Trim
        Else
            strDv = (11 - intRes).ToString.Trim
            If strDv = "10" Then
                strDv = "A"
            End If
        End If


        ' The comparison is case-sensitive, so a final lowercase "a" does not match "A".
        If strDv <> Mid(strRfc, 13, 1) Then
            bolErr = True
            strMsg = "El Rfc es inválido"
            Exit Sub
        End If


        ' Trim on a Nothing value throws, so the catch turns a missing value into an empty string;
        ' the client data checks then stop at the first empty value, in the order RFC, name,
        ' address, city.
        Try
            mCliRfc = mCliRfc.Trim
        Catch ex As Exception
            mCliRfc = ""
        End Try

        If Len(mCliRfc) = 0 Then
            bolErr = True
            strMsg = "No tiene Rfc asignado"
            Exit Sub
        End If

        Try
            mCliNom = mCliNom.Trim
        Catch ex As Exception
            mCliNom = ""
        End Try


        If Len(mCliNom) = 0 Then
            bolErr = True
            strMsg = "No tiene nombre asignado"
            Exit Sub
        End If

        Try
            mCliDom = mCliDom.Trim
        Catch ex As Exception
            mCliDom = ""
        End Try

        If Len(mCliDom) = 0 Then
            bolErr = True
            strMsg = "No tiene domicilio asignado"
            Exit Sub
        End If

        Try
            mCliCiu = mCliCiu.Trim
        Catch ex As Exception
            mCliCiu = ""
        End Try

        If Len(mCliCiu) = 0 Then
            bolErr = True
            strMsg = "No tiene ciudad asignada"
            Exit Sub
        End If


    End Sub

    Private Sub Alta_Cliente()

        ' Positional insert with no column list: the key, 17 captured fields and 8 NULLs from
        ' PreparaStr(""), 26 values in all, which must match the column count and order of
        ' RfcClientes.
        strClientes = "INSERT INTO RfcClientes VALUES (" & _
            PreparaStr(strClave) & "," & _
            PreparaStr(sRfc) & "," & _
            PreparaStr(sCur) & "," & _
            PreparaStr(sNom) & "," & _
            PreparaStr(sDom) & "," & _
            PreparaStr(sCol) & "," & _
            PreparaStr(sCp) & "," & _
            PreparaStr(sTel) & "," & _
            PreparaStr(sFax) & "," & _
            PreparaStr(sCiu) & "," & _
            PreparaStr(sFol) & "," & _
            PreparaStr(sTip) & "," & _
            PreparaStr(sIva) & "," & _
            PreparaStr(sGpo) & "," & _
            PreparaStr(sEma) & "," & _
            PreparaStr(sNum) & "," & _
            PreparaStr(sMun) & "," & _
            PreparaStr(sCC) & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & ")"

        dapClientes.UpdateCommand = New SqlCommand(strClientes, cnnBDRFC)

        ' The statement is run through strDatos by Actualiza_datos2; the UpdateCommand assigned
        ' above is not used in this routine.
        strDatos = strClientes

        Actualiza_datos2()

    End Sub

    Private Sub Alta_Ciu()

        ' The last value is always the fixed text 'MEXICO'.
        strCiu = "INSERT INTO RfcCiudades VALUES (" & PreparaStr(sCve) & "," & _
                                "" & PreparaStr(sCiu) & "," & _
                                "" & PreparaStr(sEdo) & "," & _
                                "" & PreparaStr("MEXICO") & ")"

        dapCiu.UpdateCommand = New SqlCommand(strCiu, cnnBDRFC)

        strDatos = strCiu

        Actualiza_datos2()

    End Sub


    Private Sub Alta_Con()

        ' decUni is passed to a String parameter and converted implicitly under Option Strict Off,
        ' so it is inserted as a quoted literal; the same applies to decPor in Alta_Iva.
        strCon = "INSERT INTO RfcConceptos VALUES (" & PreparaStr(sCve) & "," & _
                                "" & PreparaStr(sDes) & "," & _
                                "" & PreparaStr(decUni) & "," & _
                                "" & PreparaStr(sUni) & ")"

        dapCon.UpdateCommand = New SqlCommand(strCon, cnnBDRFC)

        strDatos = strCon

        Actualiza_datos2()

    End Sub

    Private Sub Alta_Iva()

        strIva = "INSERT INTO RfcIvas VALUES (" & PreparaStr(sCve) & "," & _
                                "" & PreparaStr(decPor) & ")"

        dapIva.UpdateCommand = New SqlCommand(strIva, cnnBDRFC)

        strDatos = strIva

        Actualiza_datos2()

    End Sub

    ''' <summary>
    ''' Appends one line to file number 1, which must already be open: the key, the RFC padded to 20
    ''' characters, the name padded to 60, then strMsg, separated by ", ".
    ''' </summary>
    Private Sub Crear_ArchivoTxt()

        strLinea = ""

        ' The name is cut to 60 characters so the padding count on the name line below cannot go
        ' negative.
        If Len(sNom.Trim) > 60 Then sNom = Mid(sNom, 1, 60)

        Try


            strLinea = strLinea & strClave.Trim & ", "
            strLinea = strLinea & sRfc.Trim & StrDup(20 - Len(sRfc.Trim), " ") & ", "
            strLinea = strLinea & sNom.Trim & StrDup(60 - Len(sNom.Trim), " ") & ", "

            strLinea = strLinea & strMsg

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try

        Try
            ' Print writes without ending the line; the PrintLine(1) call that follows ends it,
            ' even when Print failed.
            Print(1, strLinea)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        PrintLine(1)


    End Sub

End Class
