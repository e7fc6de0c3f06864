' Maintains the folio ranges kept in table RfcFeFol. It lists them from view vwFeFol, adds a new
' range after the highest one, lets only the last range be changed or deleted, and prints the
' list. Iniciar_Registro drives every reset: it clears the fields, reloads the grid (which also
' records the last range in intUltFolIni/intUltFolFin and reads the current folio into intFolio)
' and proposes the next start folio. The shared flag bolNuevoCdx chooses between an INSERT for a
' new range and an UPDATE or DELETE for the grid row loaded for editing. Every write is built as
' text in strDatos and run by Actualiza_datos, and it is logged through Registra_seguridad only
' when bolError stays False.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Public Class frmRfc_ManAltaFolios
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------
    '----- Definición de objetos 
    '------------------------------------------------------------------
    '-----
    '----- Objetos Sql Server
    '-----------------------
    Dim cnnBDRfc As New SqlConnection
    Dim cnnBDRfcFol As New SqlConnection
    Dim cnnBDRfcPrv As New SqlConnection
    Dim cnnBDRfcCom As New SqlConnection
    Dim cnnBDRfcDoc As New SqlConnection
    Dim cnnBDRfcCdx As New SqlConnection
    Dim cnnBDRfcStk As New SqlConnection
    Dim cnnBDRfcCdxIns As New SqlConnection
    Dim cnnBDRfcPorIva As New SqlConnection
    Dim cnnBDRfcfolio As New SqlConnection

    '-----
    '----- Conversión de importe numérico a importe con palabras
    '---------------------------------------------------------------
    Dim claImpTxt As New claseImporteAtexto

    '-----
    '----- Catalogo de cuentas
    '------------------------
    Dim dapCnt As New SqlDataAdapter
    Dim dasCnt As New DataSet '--- Crear dataset
    Dim darCnt As SqlDataReader '--- Crear datareader
    Dim cmdCnt As New SqlCommand '--- Crear comando
    Dim davCnt As New DataView '--- Crear tabla de datos
    Dim strCnt As String '--- Crear var para almacenar sentencia SQL

    '-----
    '----- Catalogo de insumos
    '------------------------
    Dim dapIns As New SqlDataAdapter
    Dim cmdIns As New SqlCommand
    Dim darIns As SqlDataReader
    Dim dasIns As New DataSet
    Dim strIns As String

    '-----
    '----- Catalogo de carta de porte
    '---------------------------------
    Dim davCdx As New DataView
    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim datCdx As New DataTable
    Dim strCdx As String
    Dim cmdCdx As New SqlCommand
    Dim darCdx As SqlDataReader

    '-----
    '----- Catalogo de carta de porte
    '---------------------------------
    Dim davCdx2 As New DataView
    Dim dapCdx2 As New SqlDataAdapter
    Dim dasCdx2 As New DataSet
    Dim datCdx2 As New DataTable
    Dim strCdx2 As String
    Dim cmdCdx2 As New SqlCommand
    Dim darCdx2 As SqlDataReader

    '-----
    '----- Registro Folios
    '--------------------
    Dim dapFol As New SqlDataAdapter
    Dim cmdFol As New SqlCommand
    Dim darFol As SqlDataReader
    Dim dasFol As New DataSet
    Dim strFol As String

    '-----
    '----- Catalogo de insumos por carta de porte
    '---------------------------------------------
    Dim davCdxIns As New DataView
    Dim dapCdxIns As New SqlDataAdapter
    Dim dasCdxIns As New DataSet
    Dim datCdxIns As New DataTable
    Dim strCdxIns As String
    Dim cmdCdxIns As New SqlCommand
    Dim darCdxIns As SqlDataReader

    '-----
    '----- Catalogo de almacenes
    '------------------------
    Dim dapAlm As New SqlDataAdapter
    Dim cmdAlm As New SqlCommand
    Dim darAlm As SqlDataReader
    Dim dasAlm As New DataSet
    Dim strAlm As String

    '-----
    '----- Catalogo de RFC
    '------------------------
    Dim dapRfc As New SqlDataAdapter
    Dim cmdRfc As New SqlCommand
    Dim darRfc As SqlDataReader
    Dim dasRfc As New DataSet
    Dim strRfc As String

    '-----
    '----- Catalogo de facturas
    '------------------------
    Dim dapDoc As New SqlDataAdapter
    Dim cmdDoc As New SqlCommand
    Dim darDoc As SqlDataReader
    Dim dasDoc As New DataSet
    Dim strDoc As String

    '-----
    '----- Compras
    '------------
    Dim dapCompras As New SqlDataAdapter
    Dim cmdCompras As New SqlCommand
    Dim darCompras As SqlDataReader
    Dim dasCompras As New DataSet
    Dim strCompras As String

    '-----
    '----- Tabla de ciudades
    '----- 
    Dim dapCiudades As New SqlDataAdapter
    Dim cmdCiudades As New SqlCommand
    Dim darCiudades As SqlDataReader
    Dim strCiudades As String
    ''' <summary>
    ''' Holds the one SQL statement that Actualiza_datos executes next; each caller assigns it just
    ''' before the call.
    ''' </summary>
    Dim strDatos As String


    Dim cmdDatos As New SqlCommand

    '-----
    '----- Tabla de valores de iva
    '---------------------------------
    Dim cmdIva As New SqlCommand
    Dim darIva As SqlDataReader
    Dim dasIva As New DataSet
    Dim dapIva As New SqlDataAdapter
    Dim strIva As String

    '-----
    '----- Tabla de valores de iva
    '---------------------------------
    Dim cmdPorIva As New SqlCommand
    Dim darPorIva As SqlDataReader
    Dim dasPorIva As New DataSet
    Dim dapPorIva As New SqlDataAdapter
    Dim strPorIva As String

    '-----
    '----- Tabla de proveedores
    '------------------------
    Dim dapProveedores As New SqlDataAdapter
    Dim cmdProveedores As New SqlCommand
    Dim darProveedores As SqlDataReader
    Dim dasProveedores As New DataSet
    Dim strProveedores As String

    '-----
    '----- Seleccion de proveedores
    '------------------------------
    Dim dapSel As New SqlDataAdapter
    Dim cmdSel As New SqlCommand
    Dim darSel As SqlDataReader
    Dim dasSel As New DataSet
    Dim datSel As New DataTable
    Dim davSel As New DataView
    Dim strSel As String

    '-----
    '----- Grupo de datos
    '------------------------
    Dim dapGpo As New SqlDataAdapter
    Dim cmdGpo As New SqlCommand
    Dim darGpo As SqlDataReader
    Dim dasGpo As New DataSet
    Dim strGpo As String

    '-----
    '----- Definitir banderas
    '------------------------------
    Dim bolExisteDoc As Boolean
    ''' <summary>
    ''' True while the form is adding a new range, False once a grid row has been loaded for
    ''' editing; Grabar_Registro and ActivarInactivar_BotonesRegistro branch on it.
    ''' </summary>
    Dim bolNuevoCdx As Boolean
    Dim bolExisteGpo As Boolean
    ''' <summary>
    ''' Set by Actualiza_datos: True means the last statement failed, and the callers then leave
    ''' before logging or beeping.
    ''' </summary>
    Dim bolError As Boolean
    Dim bolExisteAlm As Boolean
    Dim bolExisteIva As Boolean
    Dim bolExistePrv As Boolean
    Dim bolExisteIns As Boolean
    Dim bolExisteCiu As Boolean

    Dim intMensaje As Integer
    Dim Respuesta As Object
    Dim intI As Integer
    Dim intReg As Integer
    Dim intDoc As Integer
    Dim intAno As Integer
    Dim strGrupo As String
    Dim strTemporal As String
    Dim strCiu As String
    Dim strTip As String
    Dim strMon As String
    Dim strClave As String
    Dim strClaveIns As String

    Dim MsgErr(10) As String '-- Mensajes de error
    Dim strZfac As String = "ZFACTURA"
    Dim ctrlSel(10) As CheckBox

    '-----
    '----- Iva
    '----
    Dim intMax As Integer = 10
    Dim strMax As String = "010"
    '-----
    '----- Totalizar
    '------------
    Dim decIva As Decimal
    Dim decPiv As Decimal
    Dim decTca As Decimal
    Dim decCan As Decimal
    Dim decUni As Decimal
    Dim decExt As Decimal
    Dim decTotSub As Decimal
    Dim decTotIva As Decimal
    Dim decTotTot As Decimal
    Dim decCto As Decimal
    Dim strTabIva As String
    Dim strTiv As String

    '-----
    '----- Variables para fechas
    '----------------------------
    Dim strFechaG As String

    Dim decPorIva As Decimal
    Dim decTem As Decimal
    Dim decIvaIns As Decimal
    Dim decMin As Decimal
    Dim decMax As Decimal
    Dim decPes As Decimal = 0

    '-----
    '----- Definir las variables de cuentas
    '-------------------------------------
    Dim dr1 As DataRow
    Dim dr2 As DataRow
    Dim intIni As Integer
    Dim intFin As Integer
    '-----
    Dim strCtaAlm As String
    Dim strCtaIva As String
    Dim strCtaPrv As String
    Dim strCtaPrv2 As String
    '-----
    Dim strNomAlm As String
    Dim strNomIva As String
    Dim strNomPrv As String
    Dim strNomPrv2 As String
    '-----
    Dim strPrm As String
    Dim strCta As String
    Dim strNom As String
    Dim strRef As String
    Dim strCon As String
    Dim decDeb As Decimal
    Dim decHab As Decimal
    Dim decDebe As Decimal
    Dim decHaber As Decimal
    Dim decDif As Decimal
    Dim decTipCam As Decimal
    Dim intFolIni As Integer
    Dim intFolFin As Integer
    Dim intFolCan As Integer
    ''' <summary>
    ''' Start and end of the last range in the grid, which is the one with the highest aIni, set by
    ''' Exhibe_Cdx. Only a grid row whose start equals intUltFolIni can be loaded for editing.
    ''' </summary>
    Dim intUltFolIni As Integer
    Dim intUltFolFin As Integer
    Dim strNumApr As String
    Dim strAnoApr As String

    '-----
    '----- Archivos para llenar y desplegar por contabilidad
    '---------------------------------------------------------------
    Dim cnnBDCnt As New SqlConnection
    Dim cnnBDCnt2 As New SqlConnection
    Dim cnnBDCntCdx As New SqlConnection
    Dim cnnBDCntNomCta As New SqlConnection
    Dim cnnBDCntfolio As New SqlConnection
    Dim cmdNomCta As New SqlConnection
    Dim strNomCta As String
    Dim strCtaM123 As String
    Dim strCtaContab As String
    Dim strDesc As String
    Dim strDescX As String
    Dim strCtaContabAnt As String
    Dim strCtaContabX As String
    Dim strClavePol As String
    Dim bolExisteNivInf As Boolean
    Dim bolExisteCnt As Boolean
    Dim bolExisteRegistro As Boolean

    '-----
    '----- Catálogo de cuentas
    '------------------------
    Dim dapCuenta As New SqlDataAdapter
    Dim cmdCuenta As New SqlCommand
    Dim darCuenta As SqlDataReader
    Dim strCuenta As String

    '-----
    '----- Tabla de polizas
    '---------------------
    Dim dapPol As New SqlDataAdapter
    Dim cmdPol As New SqlCommand
    Dim darPol As SqlDataReader
    Dim strPol As String

    '-----
    '----- Catalogo de cuentas
    '------------------------
    Dim dapNivInf As New SqlDataAdapter
    Dim cmdNivInf As New SqlCommand
    Dim darNivInf As SqlDataReader
    Dim strNivInf As String

    '-----
    '----- Leer Numero de Folio
    '---------------------------
    Dim strIncFolio As String = "EXEC dbo.sp_FolioOco "
    Dim cmdFolio As New SqlCommand
    Dim strFolio As String
    ''' <summary>
    ''' Folio value read by Leer_Folio from RfcParametros and shown in lblUltFol; the final-folio
    ''' checks and the Borrar button rule compare against it.
    ''' </summary>
    Dim intFolio As Integer
    Dim intFolioCheque As Integer


    Private intCRI As Integer

    ''' <summary>
    ''' Next start folio proposed by Sig_Folio, copied into txtFolIni by Asignar_SigFolio.
    ''' </summary>
    Private intFol As Integer
    Private intAut As Integer

    Dim intJ As Integer
    Dim intMaxOpc As Integer = 2
    Dim ctrlMenu(2) As MenuItem

    Dim datFec As Date
    Dim claRegSeg As New claseRegistraSeguridad

    Private Sub frmCom_Compras_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        modClaveIns = ""

        '-----
        '----- Cargar mensajes de error 
        '-----------------------------
        Call Msg_Error()
        ' The year list has to exist before Iniciar_Registro runs, because Inicializar_camposTxt
        ' selects an index in cmbAnoApr.
        Call Carga_anos()
        Call Iniciar_Registro()
        Dim claRes As New claseResizeForm()
        claRes.ResizeForm(Me, mWidht, mHeight)
        '----- Exhibe grid de folios
        mGrd = grdCdx
        claRes.ResizeGrid()

        '-----
        '----- Centrar ventana 
        '-----------------------
        Me.CenterToScreen()

        '-----
        '----- Definir imagen 
        '-----------------------
        Dim claLogo As New claseLogoSierra
        claLogo.clase_ExhibeLogo()
        ' If the image or icon cannot be loaded, the defaults stay and the form still opens.
        Try
            Me.PicLogo.Image = claLogo.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = claLogo.clase_icon
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmCom_Compras_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

    End Sub

    ''' <summary>
    ''' Enter or Down accepts the start folio only when it is not empty. The entry fields are then
    ''' enabled and focus moves to the final folio.
    ''' </summary>
    Private Sub txtFolIni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFolIni.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            If Len(txtFolIni.Text) = 0 Then
                ErrorProv.SetError(txtFolIni, "Debe indicar un valor")
                Beep()
                txtFolIni.Focus()
            Else
                ErrorProv.SetError(txtFolIni, "")
                Call ActivarInactivar_Registro(True)
                txtFolFin.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' The characters for Enter, Tab and Escape are marked handled so the box does not process
    ''' them, because those keys are acted on in KeyDown and KeyUp. Any other character passes only
    ''' if it is a digit or a control character such as Backspace.
    ''' </summary>
    Private Sub txtFolIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFolIni.KeyPress

        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Not (Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Checks the final folio as it is entered, using strict comparisons: it must exceed both the
    ''' start folio and intFolio. Example: with start 201 and intFolio 250, an end of 240 fails the
    ''' second test, while 300 passes and gives intFolCan = 300 - 201 + 1 = 100 in lblCan.
    ''' </summary>
    Private Sub txtFolFin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFolFin.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            If Len(txtFolFin.Text) = 0 Then
                txtFolFin.Focus()
            Else
                ' CInt on txtFolIni expects a number there; Iniciar_Registro or a grid click fills
                ' it before the user reaches this box.
                If CInt(txtFolFin.Text) > CInt(txtFolIni.Text) Then
                    If CInt(txtFolFin.Text) > intFolio Then
                        intFolIni = CInt(txtFolIni.Text)
                        intFolFin = CInt(txtFolFin.Text)
                        intFolCan = intFolFin - intFolIni + 1
                        lblCan.Text = intFolCan.ToString
                        ErrorProv.SetError(txtFolFin, "")
                        txtNumApr.Focus()
                    Else
                        ErrorProv.SetError(txtFolFin, "El folio final debe ser mayor al último folio utilizado")
                        Beep()
                        txtFolFin.Focus()
                    End If
                Else
                    ErrorProv.SetError(txtFolFin, "El folio final debe ser mayor al folio inicial")
                    Beep()
                    txtFolFin.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub txtFolFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFolFin.KeyPress

        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Not (Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up or Escape on the final folio abandons the entry and resets the whole form, including a
    ''' reload of the grid.
    ''' </summary>
    Private Sub txtFolFin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFolFin.KeyUp

        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Call Iniciar_Registro()
        End If

    End Sub

    ''' <summary>
    ''' Stores the trimmed approval number in strNumApr and moves focus to the year combo.
    ''' </summary>
    Private Sub txtNumApr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumApr.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            If Len(txtNumApr.Text) = 0 Then
                ErrorProv.SetError(txtNumApr, "Debe indicar un valor")
                Beep()
                txtNumApr.Focus()
            Else
                strNumApr = txtNumApr.Text.Trim
                ErrorProv.SetError(txtNumApr, "")
                cmbAnoApr.Focus()
            End If

        End If

    End Sub

    Private Sub txtNumApr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumApr.KeyPress

        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Not (Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up or Escape goes back one field, to the final folio.
    ''' </summary>
    Private Sub txtNumApr_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumApr.KeyUp

        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then

            txtFolFin.Focus()

        End If

    End Sub

    ''' <summary>
    ''' This event also fires when code sets the year, as in Inicializar_camposTxt or a grid click,
    ''' so each such change also sends focus to the final folio.
    ''' </summary>
    Private Sub cmbAnoApr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAnoApr.SelectedIndexChanged

        txtFolFin.Focus()

    End Sub

    ''' <summary>
    ''' Asignar_campos copies the texts into the folio fields first, so the count computed in
    ''' ValidaCampos and the values written by Grabar_Registro match the screen. Setting bolNuevoCdx
    ''' afterwards repeats the new-entry mode that Iniciar_Registro has already set.
    ''' </summary>
    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click

        Call Asignar_campos()

        If ValidaCampos() Then
            Call Grabar_Registro()
            Call Iniciar_Registro()
            bolNuevoCdx = True
        End If


    End Sub

    ''' <summary>
    ''' Unlike saving, deleting does not call Asignar_campos. The range removed is the one held in
    ''' intFolIni/intFolIni and intFolFin, which were set when the last row was clicked in the grid.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click

        If ValidaCampos() Then
            Call Borrar_registro()
            Call Iniciar_Registro()
            bolNuevoCdx = True
        End If

    End Sub

    ''' <summary>
    ''' Copies the on-screen values into the state used for saving. The count includes both ends, so
    ''' 201 to 300 gives 100. strAnoApr takes the selected year item, converted to String because
    ''' Option Strict is Off.
    ''' </summary>
    Private Sub Asignar_campos()

        intFolIni = CInt(txtFolIni.Text)
        intFolFin = CInt(txtFolFin.Text)
        intFolCan = intFolFin - intFolIni + 1
        strNumApr = txtNumApr.Text.Trim
        strAnoApr = cmbAnoApr.SelectedItem

    End Sub

    ''' <summary>
    ''' Handles both click and double-click. The clicked row is loaded for editing only when its
    ''' start folio equals intUltFolIni, the start of the last range. Any other row shows a notice
    ''' and leaves the form in its current mode. An unreadable aIni or aFin becomes 0.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click, grdCdx.DoubleClick

        intCRI = grdCdx.CurrentRowIndex
        If davCdx.Count > 0 Then grdCdx.CurrentRowIndex = intCRI

        If davCdx.Count > 0 Then
            Try
                intFolIni = CInt(davCdx(grdCdx.CurrentRowIndex).Item("aIni").ToString.Trim)
            Catch ex As Exception
                intFolIni = 0
            End Try
            Try
                intFolFin = CInt(davCdx(grdCdx.CurrentRowIndex).Item("aFin").ToString.Trim)
            Catch ex As Exception
                intFolFin = 0
            End Try
            '-----
            '----- Mostrar datos
            '-----------------
            If intFolIni = intUltFolIni Then
                txtFolIni.Text = intFolIni.ToString
                txtFolFin.Text = intFolFin.ToString
                ' The count goes through ToString and back into the Integer intFolCan by implicit
                ' conversion; rows 201 to 300 give 100.
                intFolCan = (intFolFin - intFolIni + 1).ToString
                lblCan.Text = intFolCan
                Try
                    strNumApr = davCdx(grdCdx.CurrentRowIndex).Item("aApr").ToString.Trim
                Catch ex As Exception
                    strNumApr = ""
                End Try
                txtNumApr.Text = strNumApr
                Try
                    strAnoApr = davCdx(grdCdx.CurrentRowIndex).Item("aAno").ToString.Trim
                Catch ex As Exception
                    strAnoApr = ""
                End Try
                cmbAnoApr.SelectedItem = strAnoApr
            Else
                grdCdx.Select(grdCdx.CurrentRowIndex)
                MessageBox.Show("Sólo se permite modificar el último registro", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' A missing or unparsable aFec falls back to today's date for the validity picker.
            Try
                datFec = CDate(davCdx(grdCdx.CurrentRowIndex).Item("aFec").ToString.Trim)
            Catch ex As Exception
                datFec = Today.Date
            End Try
            dtpFec.Value = datFec
            grdCdx.Select(grdCdx.CurrentRowIndex)
            ' Switches to edit mode. Printing is turned off and the fields are turned on.
            ' ActivarInactivar_BotonesRegistro then shows or hides Borrar based on intFolio and
            ' the loaded range.
            bolNuevoCdx = False
            '----- Modificar
            Call ActivarInactivar_Imprimir(False)
            Call ActivarInactivar_Registro(True)
            Call ActivarInactivar_BotonesRegistro()
            '-----
            txtFolIni.Enabled = False
            txtFolFin.Focus()
        End If

    End Sub

    Private Sub Grabar_Registro()

        ' The picker's date is sent as yyyyMMdd text.
        strFechaG = Format(CDate(dtpFec.Text), "yyyyMMdd").ToString

        ' New mode inserts a full row. The values are positional, in the order start, end, count,
        ' series mFeSer, approval number, approval year and date, so they must follow the column
        ' order of RfcFeFol. Edit mode instead updates the row whose RfcFeFol_Ini equals the start
        ' folio and changes every value except the start.
        If bolNuevoCdx Then
            '------
            '------ Grabar registro
            '-------------------
            strFol = "INSERT INTO RfcFeFol VALUES (" & _
                     PreparaStr(CStr(intFolIni)) & "," & _
                     PreparaStr(CStr(intFolFin)) & "," & _
                     PreparaStr(CStr(intFolCan)) & "," & _
                     PreparaStr(mFeSer) & "," & _
                     PreparaStr(strNumApr) & "," & _
                     PreparaStr(strAnoApr) & "," & _
                     PreparaStr(strFechaG) & ")"
            dapPol.InsertCommand = New SqlCommand(strFol, cnnBDRfc)
            ' The statement that actually runs is the copy in strDatos; Actualiza_datos opens its
            ' own connection for it.
            strDatos = strFol
            Call Actualiza_datos()
            If bolError Then Exit Sub
            '------
            '------ Registra seguridad
            '-------------------
            strTipo = "A"
            ' The audit entry of type A carries every value of the new range. It is reached only
            ' when the insert succeeded.
            strActividad = "Alta: Folios FE, FolIni" & intFolIni.ToString & ", FolFin" & intFolFin.ToString & ", Ser" & mFeSer.Trim & ", NumApr" & strNumApr.Trim & ", AnoApr" & strAnoApr.Trim & ", Vigencia" & dtpFec.Value.ToShortDateString
            Call Registra_seguridad()
        Else
            '------
            '------ Grabar registro
            '-------------------
            strFol = "UPDATE RfcFeFol SET " & _
                     "RfcFeFol_Fin = " & PreparaStr(CStr(intFolFin)) & " " & _
                     ",RfcFeFol_Can = " & PreparaStr(CStr(intFolCan)) & " " & _
                     ",RfcFeFol_Apr = " & PreparaStr(strNumApr) & " " & _
                     ",RfcFeFol_Ano = " & PreparaStr(strAnoApr) & " " & _
                     ",RfcFeFol_Fec = " & PreparaStr(strFechaG) & " " & _
                     "WHERE RfcFeFol_Ini = " & PreparaStr(CStr(intFolIni))
            dapCompras.UpdateCommand = New SqlCommand(strFol, cnnBDRfc)
            strDatos = strFol
            Call Actualiza_datos()
            If bolError Then Exit Sub
            '------
            '------ Registra seguridad
            '-------------------
            strTipo = "M"
            ' The audit entry of type M repeats the same values as the insert log, now for the
            ' updated range.
            strActividad = "Modificación: Folios FE, FolIni" & intFolIni.ToString & ", FolFin" & intFolFin.ToString & ", Ser" & mFeSer.Trim & ", NumApr" & strNumApr.Trim & ", AnoApr" & strAnoApr.Trim & ", Vigencia" & dtpFec.Value.ToShortDateString
            Call Registra_seguridad()
        End If
        ' This beep is the only confirmation of a successful save; failures have already shown an
        ' error and left.
        Beep()

    End Sub

    ''' <summary>
    ''' Asks before deleting, with No as the default button. Respuesta holds a DialogResult;
    ''' comparing it with MsgBoxResult.Yes works because both enumerations give Yes the same value.
    ''' </summary>
    Private Sub Borrar_registro()

        Respuesta = MessageBox.Show("Desea borrar el registro de folios " & intFolIni.ToString & " al " & intFolFin.ToString & " ?", "Confirmar!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

        If Respuesta = MsgBoxResult.Yes Then
            '------
            '------ Borrar registro
            strFol = "DELETE RfcFeFol WHERE RfcFeFol_Ini = " & _
                     PreparaStr(CStr(intFolIni))
            ' Deletes by start folio only, the same key the update uses.
            dapFol.DeleteCommand = New SqlCommand(strFol, cnnBDRfc)
            strDatos = strFol
            Call Actualiza_datos()
            If bolError Then Exit Sub
            '------
            '------ Registra seguridad
            '-------------------
            strTipo = "B"
            ' The audit entry of type B records the removed range with the values still held in
            ' the form state.
            strActividad = "Baja: Folios FE, FolIni" & intFolIni.ToString & ", FolFin" & intFolFin.ToString & ", Ser" & mFeSer.Trim & ", NumApr" & strNumApr.Trim & ", AnoApr" & strAnoApr.Trim & ", Vigencia" & dtpFec.Value.ToShortDateString
            Call Registra_seguridad()
            Beep()
        End If

    End Sub

    ''' <summary>
    ''' Steps the grid's current row through the rows, keeping each aIni in strClaveIns, then places
    ''' it on the last row and shows the row count in lblReg. With 3 rows it ends on row index 2 and
    ''' shows 3.
    ''' </summary>
    Private Sub Calcula_total()

        intReg = davCdx.Count.ToString
        grdCdx.CurrentRowIndex = 0
        For intI = 1 To intReg
            strClaveIns = davCdx(grdCdx.CurrentRowIndex).Item("aIni")
            grdCdx.CurrentRowIndex = intI
        Next
        grdCdx.CurrentRowIndex = intReg - 1
        lblReg.Text = davCdx.Count.ToString

    End Sub

    ''' <summary>
    ''' Runs the single statement in strDatos, one statement per call and with no transaction. The
    ''' connection string is assigned again on every call because the previous call closed and
    ''' disposed cnnBDRfc, and disposing clears it.
    ''' </summary>
    Private Sub Actualiza_datos()

        bolError = False
        Try
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRfc)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' The error is shown and flagged in bolError. Callers skip logging the change and the
            ' beep when the statement did not run.
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolError = True
        Finally
            cmdDatos.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try

    End Sub

    Private Sub Exhibe_Cdx()

        '-----
        '----- Rellenar con la información de folios
        '-----------------------------------------------
        Try
            ' Uses the same reconnect pattern as Actualiza_datos, since both methods share
            ' cnnBDRfc.
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()
            ' Sorting by aIni makes the last row the range with the highest start; that row is
            ' recorded below as the only editable range.
            strCdx = "SELECT * FROM vwFeFol ORDER BY aIni"
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRfc)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblCdx")
            datCdx = dasCdx.Tables("tblCdx")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView()
                davCdx = dasCdx.Tables("tblCdx").DefaultView
                grdCdx.DataSource = davCdx
                ' The grid only shows the ranges (none is added through it), so an empty one has no
                ' row to edit. With no rows intUltFolIni and intUltFolFin keep their previous values.
                davCdx.AllowNew = False
                If davCdx.Count > 0 Then
                    ' Selecting the last row highlights the newest range after each reload.
                    grdCdx.CurrentRowIndex = davCdx.Count - 1
                    grdCdx.Select(grdCdx.CurrentRowIndex)
                    intUltFolIni = CInt(davCdx(grdCdx.CurrentRowIndex).Item("aIni"))
                    intUltFolFin = CInt(davCdx(grdCdx.CurrentRowIndex).Item("aFin"))
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try

        ' After the grid is filled, printing is enabled only if there are rows, the series is
        ' shown, and Leer_Folio refreshes intFolio for lblUltFol and for later checks.
        Call Botones_ImprimeModifica()

        '--- Exhibir serie
        lblSer.Text = mFeSer

        '-----
        '----- Leer folio 
        '------------------------
        Call Leer_Folio()
        lblUltFol.Text = intFolio.ToString

    End Sub

    ''' <summary>
    ''' Reads the RfcParametros row whose key is strClave and takes its third column (ordinal 2) as
    ''' an Int32 into intFolio. If no row is found, intFolio keeps its previous value, which is 0
    ''' before the first read. A value that is not an Int32, including NULL, sets it to 0. A failure
    ''' to open or query is shown and leaves intFolio unchanged.
    ''' </summary>
    Private Sub Leer_Folio()
        '-----
        '----- Leer el número de folio
        '---------------------------
        strClave = "0001"
        Try
            cnnBDRfcFol.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFol.Open()
            strFol = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClave)
            cmdFol = New SqlCommand(strFol, cnnBDRfcFol)
            dapFol.SelectCommand = New SqlCommand(strFol, cnnBDRfcFol)
            darFol = cmdFol.ExecuteReader
            If darFol.HasRows Then
                If darFol.Read Then
                    Try
                        intFolio = darFol.GetInt32(2)
                    Catch ex As Exception
                        intFolio = 0
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFol.Dispose()
            dapFol.Dispose()
            ' The reader is closed only if ExecuteReader returned one.
            If darFol IsNot Nothing Then darFol.Close()
            cnnBDRfcFol.Close()
            cnnBDRfcFol.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Printing is offered only when the grid has at least one range.
    ''' </summary>
    Private Sub Botones_ImprimeModifica()

        If davCdx.Count > 0 Then
            '-----
            '----- Activar boton.
            '----------------------------
            ImprimirToolStripButton.Enabled = True
        Else
            '-----
            '----- Desactivar boton
            '----------------------------
            ImprimirToolStripButton.Enabled = False
        End If

    End Sub

    Private Sub ActivarInactivar_Imprimir(ByVal bolValor As Boolean)

        ImprimirToolStripButton.Enabled = bolValor

    End Sub

    ''' <summary>
    ''' Sets the Grabar and Borrar buttons from the current mode, and enables printing only when the
    ''' grid has rows.
    ''' </summary>
    Private Sub Inicializa_Registro()

        '-----
        '----- Incializar folio
        '--------------------------

        Call ActivarInactivar_BotonesRegistro()

        If davCdx.Count > 0 Then
            Call ActivarInactivar_Imprimir(True)
        Else
            Call ActivarInactivar_Imprimir(False)
        End If

    End Sub

    ''' <summary>
    ''' Clears the inputs and error marks and returns to new mode. The year index is the current
    ''' year minus 2000, which matches Carga_anos, whose item at index k is 2000 + k; that holds for
    ''' years 2000 through 2099.
    ''' </summary>
    Private Sub Inicializar_camposTxt()

        txtFolIni.Text = ""
        txtFolFin.Text = ""
        lblCan.Text = ""
        txtNumApr.Text = ""
        cmbAnoApr.SelectedIndex = Today.Year - 2000
        lblReg.Text = ""
        ErrorProv.SetError(txtFolIni, "")
        ErrorProv.SetError(txtFolFin, "")
        ErrorProv.SetError(lblCan, "")
        ErrorProv.SetError(txtNumApr, "")
        ErrorProv.SetError(cmbAnoApr, "")
        '-----
        bolNuevoCdx = True

    End Sub

    Private Sub ActivarInactivar_Registro(ByVal bolValor As Boolean)

        txtFolIni.Enabled = bolValor
        txtFolFin.Enabled = bolValor
        txtNumApr.Enabled = bolValor
        cmbAnoApr.Enabled = bolValor

    End Sub

    ''' <summary>
    ''' Grabar is visible in every case. In new mode Borrar is hidden. When editing, Borrar is
    ''' hidden if intFolio is at or past the start and differs from the end. Example for the range
    ''' 201–300: intFolio 250 or 350 hides it, while 150 or exactly 300 shows it.
    ''' </summary>
    Private Sub ActivarInactivar_BotonesRegistro()

        '-----
        '----- Inicializar
        '-----------
        If bolNuevoCdx Then
            '-----
            '----- Desactivar boton borrar
            '----------------------------
            btnBorrar.Visible = False
            '-----
            '----- Activar boton Grabar
            '----------------------------
            btnGrabar.Visible = True
        Else
            '-----
            '----- Si el último folio está dentro del rango modificado...
            '------------------------------------------------------------
            If intFolio >= intFolIni And intFolio <> intFolFin Then
                '-----
                '----- Desactivar boton borrar
                '----------------------------
                btnBorrar.Visible = False
                '-----
                '----- Activar boton Grabar
                '----------------------------
                btnGrabar.Visible = True
            Else
                '-----
                '----- Activar boton borrar
                '----------------------------
                btnBorrar.Visible = True
                '-----
                '----- Activar boton Grabar
                '----------------------------
                btnGrabar.Visible = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills slots 0 to 7 of the eleven-slot MsgErr array.
    ''' </summary>
    Private Sub Msg_Error()

        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"

    End Sub

    ''' <summary>
    ''' Turns a value into a SQL literal. Blank or whitespace-only text becomes an unquoted NULL.
    ''' Otherwise single quotes are doubled and the trimmed value is wrapped in quotes, so a'b
    ''' becomes 'a''b' and 201 becomes '201'. Numbers are therefore also sent as quoted text.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        If strValor.Trim = "" Then
            PreparaStr = "NULL"
            Exit Function
        End If
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" & strValor.Trim & "'"

    End Function

    ''' <summary>
    ''' intMensaje 1 asks for confirmation and leaves the answer in Respuesta; 2 shows a warning;
    ''' any other value shows nothing.
    ''' </summary>
    Private Sub Exhibe_mensaje()

        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Adds 100 year items, 2000 to 2099, in ascending order, so the index of each year is the year
    ''' minus 2000. intI ends at 100.
    ''' </summary>
    Private Sub Carga_anos()


        intI = 0
        intAno = 2000
        Do
            cmbAnoApr.Items.Add(intAno.ToString)
            intI += 1
            intAno += 1
        Loop While intAno <= 2099


    End Sub

    ''' <summary>
    ''' The menu item refills the start folio with the next number after the highest range end.
    ''' </summary>
    Private Sub mnuSigFol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSigFol.Click


        Call Asignar_SigFolio()


    End Sub

    Private Sub Asignar_SigFolio()

        Call Sig_Folio()
        txtFolIni.Text = intFol.ToString

    End Sub

    ''' <summary>
    ''' Proposes the folio after the highest range end: a MAX(RfcFeFol_Fin) of 300 gives 301. On an
    ''' empty table the scalar is DBNull, whose conversion to Integer throws, so the catch leaves 1.
    ''' Any query error also gives 1.
    ''' </summary>
    Private Sub Sig_Folio()

        intFol = 1
        Try
            cnnBDRfcFol.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFol.Open()
            strFol = "SELECT MAX(RfcFeFol_Fin) FROM RfcFeFol"
            cmdFol = New SqlCommand(strFol, cnnBDRfcFol)
            intFol = cmdFol.ExecuteScalar
            intFol = intFol + 1
        Catch ex As Exception
            intFol = 1
        Finally
            cmdFol.Dispose()
            dapFol.Dispose()
            If darFol IsNot Nothing Then darFol.Close()
            cnnBDRfcFol.Close()
            cnnBDRfcFol.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Resets the form to new-entry mode, and the order matters. The fields are cleared first.
    ''' Exhibe_Cdx then reloads the grid and intFolio, which the button rule and the later
    ''' validations read. The fields are enabled, and the start folio is proposed and locked, so
    ''' only the final folio, approval number and year are typed.
    ''' </summary>
    Private Sub Iniciar_Registro()

        Call Inicializar_camposTxt()

        '-----
        '----- Recuperar tablas
        '--------------------
        Call Exhibe_Cdx()
        If davCdx.Count > 0 Then
            Call ActivarInactivar_Imprimir(True)
        Else
            Call ActivarInactivar_Imprimir(False)
        End If

        '-----
        '----- Folio
        '--------------------
        bolNuevoCdx = True
        '----- Inicializar botones de opción
        Call ActivarInactivar_BotonesRegistro()
        '----- Activar registro
        Call ActivarInactivar_Registro(True)
        Call Asignar_SigFolio()
        txtFolIni.Enabled = False
        txtFolFin.Focus()

    End Sub
    ''' <summary>
    ''' Returns True only after every check passes. The first failing field gets an ErrorProvider
    ''' message and focus, and the result stays False. Unlike txtFolFin_KeyDown, equal values pass
    ''' here: start and end may be the same, and the end may equal intFolio.
    ''' </summary>
    Private Function ValidaCampos() As Boolean

        '--- Definir variable de regreso
        ValidaCampos = False

        '--- Validar campo de folio inicial
        If Len(txtFolIni.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFolIni, "Debe indicar un valor mayor de cero")
            txtFolIni.Focus()
            Exit Function
        Else
            ErrorProv.SetError(txtFolIni, "")
        End If

        '--- Validar campo de folio final
        If Len(txtFolFin.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFolFin, "Debe indicar un valor mayor de cero")
            txtFolFin.Focus()
            Exit Function
        Else
            ErrorProv.SetError(txtFolFin, "")
        End If

        '-----------
        ' Folios
        '-----------
        '-- Validar folio final mayor que folio inicial
        If CInt(txtFolIni.Text) > CInt(txtFolFin.Text) Then
            ErrorProv.SetError(txtFolFin, "El folio final debe ser mayor al folio inicial")
            Beep()
            txtFolFin.Focus()
            Exit Function
        Else
            ErrorProv.SetError(txtFolFin, "")
        End If
        '-- Validar folio final mayor que último folio utilizado
        If intFolio > CInt(txtFolFin.Text) Then
            ErrorProv.SetError(txtFolFin, "El folio final debe ser mayor al último folio utilizado")
            Beep()
            txtFolFin.Focus()
            Exit Function
        Else
            ErrorProv.SetError(txtFolFin, "")
        End If
        ' The count comes from the intFolIni and intFolFin fields, not from the text boxes.
        ' Asignar_campos sets them when saving; the grid click sets them when deleting.
        intFolCan = (intFolFin - intFolIni + 1).ToString
        lblCan.Text = intFolCan.ToString


        ' --- Validar campo de número de aprobación
        If Len(txtNumApr.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtNumApr, "Debe indicar un valor mayor de cero")
            txtNumApr.Focus()
            Exit Function
        Else
            ErrorProv.SetError(txtNumApr, "")
        End If

        '--- Validar campo de año de aprobación
        If cmbAnoApr.SelectedItem = "" Then
            Beep()
            ErrorProv.SetError(cmbAnoApr, "Debe seleccionar un año")
            cmbAnoApr.Focus()
            Exit Function
        Else
            ErrorProv.SetError(cmbAnoApr, "")
        End If

        Return True

    End Function


    ''' <summary>
    ''' The New button discards any entry in progress and reloads the ranges.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        '-----
        '----- Recuperar tablas
        '--------------------
        Call Iniciar_Registro()
    End Sub

    ''' <summary>
    ''' Passes the grid's view and the report selection through the module variables modStaRei,
    ''' modRep and modDataView, then shows frmRfc_ImpReportes modally and disposes it. Afterwards it
    ''' logs a type R entry and resets the form.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click

        Cursor.Current = Cursors.WaitCursor
        modStaRei = ""
        modRep = 13
        modDataView = davCdx
        Dim frm As New frmRfc_ImpReportes()
        frm.ShowDialog()
        frm.Dispose()
        Cursor.Current = Cursors.Default

        '-----
        '----- Registra seguridad 
        '-------------------   
        strTipo = "R"
        strActividad = "Reporte: Folios "
        Call Registra_seguridad()
        Call Iniciar_Registro()

    End Sub

    ''' <summary>
    ''' Opens the SAT website with Process.Start in the system's default handler, showing the wait
    ''' cursor during the call.
    ''' </summary>
    Private Sub PortalToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortalToolStripButton.Click

        Cursor.Current = Cursors.WaitCursor
        Process.Start("http://www.sat.gob.mx/")
        Cursor.Current = Cursors.Default

    End Sub
End Class
