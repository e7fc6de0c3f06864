' Windows form that maintains RfcTabApl rows, each keyed by a location number and a type (the
' combo box index) and holding an account and a description. A location number typed into txtCve
' is checked against RfcLoc by Leer_Loc, or a row is picked from the grid, which loads the fields.
' Guardar runs Proceso_grabar, which uses Verificar_Existe to choose between UPDATE and INSERT,
' and Cortar runs Proceso_Borrar after a confirmation. Both build SQL text with PreparaStr, pass
' it to Actualiza_datos through strDatos, write an audit entry through Registra_seguridad only
' when the statement ran, and then reset the fields; the toolbar handler reloads the grid with
' Exhibe_grid afterwards. Shared form fields such as intLoc, bolExiste and the connection objects
' carry state between these steps, so each step relies on earlier ones having set them.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Management
Imports System.Management.ManagementObjectSearcher
Imports System.Management.ManagementObject
Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmRfc_AltaTabApl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' cnnBDRfc is used by Leer_Loc and Verificar_Existe, cnnBDTabApl by Exhibe_grid and
    ''' Actualiza_datos; each of those methods sets the connection string again before opening,
    ''' because the previous use closed and disposed the same object.
    ''' </summary>
    Dim cnnBDRfc As New SqlConnection
    Dim cnnBDTabApl As New SqlConnection
    Dim cnnBDSum As New SqlConnection

    Dim dapRfc As New SqlDataAdapter
    Dim cmdRfc As New SqlCommand
    Dim darRfc As SqlDataReader
    Dim dasRfc As New DataSet
    Dim davRfc As New DataView
    Dim datRfc As New DataTable
    Dim strRfc As String

    Dim cmdSum As New SqlCommand
    Dim strSum As String

    Dim dapTabApl As New SqlDataAdapter
    Dim cmdTabApl As New SqlCommand
    Dim darTabApl As SqlDataReader
    Dim dasTabApl As New DataSet
    Dim davTabApl As New DataView
    Dim datTabApl As New DataTable
    Dim strTabApl As String
    Dim strDatos As String
    Dim cmdDatos As New SqlCommand

    Dim Respuesta
    ''' <summary>
    ''' Shared flag whose meaning depends on who set it last: Leer_Loc sets it when the location
    ''' exists in RfcLoc, a grid click forces it True, and Verificar_Existe sets it when the
    ''' (location, type) row already exists in RfcTabApl, which is what Proceso_grabar acts on.
    ''' </summary>
    Dim bolExiste As Boolean
    ''' <summary>
    ''' Set by Actualiza_datos only when the statement executed without an exception; the audit
    ''' entry is written only in that case.
    ''' </summary>
    Dim bolActualizo As Boolean
    Dim intI As Integer
    Dim intK As Integer
    Dim intSum As Integer

    Dim strCveBtn As String

    Dim strPanX As String
    Dim strTabAplX As String
    Dim strBtnX As String
    Dim strPluX As String
    Dim strImgX As String
    Dim strTxtX As String

    Dim strMsg As String
    Dim strDes As String
    Dim strCtaCnt As String

    Dim strCc1 As String
    Dim strCc2 As String
    Dim strCc3 As String
    Dim strCc4 As String

    Dim intNegBlaX As Integer
    Dim intNorNegX As Integer
    Dim intTamLetX As Integer
    Dim intCRI As Integer

    ''' <summary>
    ''' Location number parsed from txtCve; every SQL statement in the form keys on it, so each
    ''' toolbar handler parses it again from the text box before acting.
    ''' </summary>
    Dim intLoc As Integer
    ''' <summary>
    ''' True until the Load handler finishes, so TextChanged does no lookup while the form is still
    ''' initializing.
    ''' </summary>
    Dim bLoad As Boolean = True

    Private Sub frmPdv_AltaMotivosCanc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fields are reset and the grid filled before bLoad is cleared, so the text change caused
        ' by clearing txtCve is ignored.
        Inicializar_Campos()
        Exhibe_grid()

        bLoad = False

        ' *** Tamaños de form
        Dim clResize As claseResizeForm = New claseResizeForm
        clResize.ResizeForm(Me, mWidht, mHeight)

        ' *** Tamaños y tipos de letra grid
        mGrd = grdTabApl
        ' ResizeGrid takes no arguments and works on the shared mGrd, so the grid must be assigned
        ' to it first.
        clResize.ResizeGrid()

        CenterToScreen()

        ' -- Exhibe logo
        Dim clogoSierra As New claseLogoSierra
        clogoSierra.clase_ExhibeLogo()
        ' If the logo or icon cannot be loaded, the exception is ignored and the form keeps its
        ' default image and icon.
        Try
            PicLogo.Image = clogoSierra.clase_picLogo1c
        Catch ex As Exception

        End Try

        ' ***** ícono
        Try
            Me.Icon = clogoSierra.clase_icon
        Catch ex As Exception

        End Try

        txtCve.Focus()

    End Sub

    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        ' *** Solo obtener desc del tipo de localización si se tecleó num
        If Not bLoad Then
            ' The lookup runs on its own only once the typed key fills the box to MaxLength;
            ' shorter keys are confirmed with Enter or Down in KeyDown. Text that does not convert
            ' to Integer throws, which is mapped to 0 and rejected.
            If Len(txtCve.Text) = txtCve.MaxLength Then
                Try
                    intLoc = txtCve.Text
                Catch ex As Exception
                    intLoc = 0
                End Try
                If intLoc = 0 Then
                    Beep()
                    MessageBox.Show("El número de localización debe ser > 0", "No autorizado..", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                Leer_Loc()
                ' Here bolExiste means the location exists in RfcLoc, so delete is only offered
                ' for known locations; saving is enabled either way and the key stays locked until
                ' the fields are reset.
                If bolExiste Then
                    CortarToolStripButton.Enabled = True
                Else
                    CortarToolStripButton.Enabled = False
                End If
                GuardarToolStripButton.Enabled = True
                txtCve.Enabled = False
            End If
        End If
    End Sub

    Private Sub txtCve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        ' *** Pasar al grid
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Same validation and lookup as TextChanged, but for keys shorter than MaxLength; an
            ' empty box just keeps focus.
            If Len(txtCve.Text) <> 0 Then
                Try
                    intLoc = txtCve.Text
                Catch ex As Exception
                    intLoc = 0
                End Try
                If intLoc = 0 Then
                    Beep()
                    MessageBox.Show("El número de localización debe ser > 0", "No autorizado..", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                Leer_Loc()
                If bolExiste Then
                    CortarToolStripButton.Enabled = True
                Else
                    CortarToolStripButton.Enabled = False
                End If
                GuardarToolStripButton.Enabled = True
                txtCve.Enabled = False
            Else
                txtCve.Focus()
            End If
        End If
    End Sub

    Private Sub txtCve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCve.KeyPress
        ' Enter, Tab and Esc are swallowed so they insert nothing into the box (Enter is acted on
        ' in KeyDown); otherwise only digits and control characters such as Backspace get through.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or Asc(e.KeyChar) = 27 Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                ' *** Ok
            Else
                e.Handled = True
            End If
        End If
    End Sub
  
    Private Sub grdTabApl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTabApl.Click
        ' *** Pasar datos a txt's
        If grdTabApl.CurrentRowIndex <> -1 Then
            grdTabApl.Select(grdTabApl.CurrentRowIndex)
            ' Assigning txtCve.Text raises TextChanged; when the key fills MaxLength, that handler
            ' runs Leer_Loc and refreshes lblLoc before the remaining fields are loaded.
            txtCve.Text = davTabApl.Item(grdTabApl.CurrentRowIndex).Item("aCve").ToString
            ' The type column stores the combo box index directly, so its value must be within the
            ' combo's item range.
            cmbTip.SelectedIndex = davTabApl.Item(grdTabApl.CurrentRowIndex).Item("aTip")
            strCtaCnt = davTabApl.Item(grdTabApl.CurrentRowIndex).Item("aCta").ToString
            txtCtaCnt.Text = strCtaCnt
            ' A NULL description comes back as DBNull, whose conversion to String throws, so it is
            ' shown as empty.
            Try
                strDes = davTabApl.Item(grdTabApl.CurrentRowIndex).Item("aDes")
            Catch ex As Exception
                strDes = ""
            End Try
            txtDesc.Text = ""
            txtDesc.Text = strDes
            txtCve.Enabled = False

            GuardarToolStripButton.Enabled = True
            CortarToolStripButton.Enabled = True
            ' Marks the record as existing so delete is offered; the save path still checks again
            ' with Verificar_Existe.
            bolExiste = True
        End If
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDTabApl.ConnectionString = modstrcnnBDRFC
            cnnBDTabApl.Open()
            ' The inner join keeps only rows whose location exists in RfcLoc and adds its
            ' description as aDesLoc; the aliases are the names used by the grid click and the
            ' sort.
            strTabApl = "SELECT RfcTabApl.RfcTabApl_Cve AS aCve, RfcLoc.RfcLoc_Des AS aDesLoc, RfcTabApl.RfcTabApl_Tip AS aTip, RfcTabApl.RfcTabApl_Cta AS aCta, RfcTabApl.RfcTabApl_Des AS aDes FROM   RfcTabApl INNER JOIN RfcLoc ON RfcTabApl.RfcTabApl_Cve = RfcLoc.RfcLoc_Cve "
            dapTabApl.SelectCommand = New SqlCommand(strTabApl, cnnBDTabApl)
            dasTabApl = New DataSet
            dapTabApl.Fill(dasTabApl, "tabApl")
            datTabApl = dasTabApl.Tables("tabApl")
            If Not dasTabApl Is Nothing Then
                davTabApl = New DataView
                ' The grid binds to the table's DefaultView, which stays usable after the DataSet
                ' and adapter are disposed in Finally.
                davTabApl = dasTabApl.Tables("tabApl").DefaultView
                grdTabApl.DataSource = davTabApl
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTabApl.Dispose()
            dasTabApl.Dispose()
            cnnBDTabApl.Close()
            cnnBDTabApl.Dispose()
        End Try
        ' Sorted by location, type and account; row indexes used by the grid click and by
        ' GuardarToolStripButton_Click refer to this sorted order.
        davTabApl.Sort = "aCve, aTip, aCta"
        lblReg.Text = davTabApl.Count.ToString
    End Sub

    Private Sub Leer_Loc()
        Try
            bolExiste = False
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            ' PreparaStr receives the Integer converted to text, so location 12 is sent as '12'.
            strRfc = "SELECT * FROM RfcLoc WHERE RfcLoc_Cve = " & PreparaStr(intLoc)
            cmdRfc = New SqlCommand(strRfc, cnnBDRfc)
            dapRfc.SelectCommand = New SqlCommand(strRfc, cnnBDRfc)
            darRfc = cmdRfc.ExecuteReader

            If darRfc.HasRows Then
                If darRfc.Read Then
                    Try
                        ' Column 1 of RfcLoc is read as the location's text; a NULL or non-string
                        ' value leaves the label empty.
                        lblLoc.Text = darRfc.GetString(1).Trim
                    Catch ex As Exception
                        lblLoc.Text = ""
                    End Try
                    bolExiste = True
                End If
            End If

        Catch myerror As Exception
            MessageBox.Show(myerror.Message.ToString)
        Finally
            cmdRfc.Dispose()
            dapRfc.Dispose()
            If darRfc IsNot Nothing Then darRfc.Close()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try
    End Sub

    Private Sub Proceso_grabar()
        ' *** Verificar llenado de campos
        Try
            ' A blank account or description becomes SQL NULL through PreparaStr.
            strCtaCnt = txtCtaCnt.Text.Trim
        Catch ex As Exception
            strCtaCnt = ""
        End Try
        Try
            strDes = txtDesc.Text.Trim
        Catch ex As Exception
            strDes = ""
        End Try

        ' *** Verificar si ya existe
        Verificar_Existe()

        ' *** Alta, cambio o baja
        Try
            ' bolExiste now reflects Verificar_Existe, not the earlier location lookup, so a
            ' (location, type) pair already in RfcTabApl is updated and a new pair is inserted.
            If bolExiste Then
                strTabApl = "UPDATE RfcTabApl SET RfcTabApl_Cta = " & PreparaStr(strCtaCnt) & " ,RfcTabApl_Des = " & PreparaStr(strDes) & " WHERE RfcTabApl_Cve = " & PreparaStr(intLoc) & " AND RfcTabApl_Tip = " & PreparaStr(cmbTip.SelectedIndex)
                dapTabApl.UpdateCommand = New SqlCommand(strTabApl, cnnBDRfc)
                strDatos = strTabApl
                Actualiza_datos()
                ' The audit text reads like "7:<location text>   T:2  Cta:<account>";
                ' Registra_seguridad reads strTipo and strActividad, so both must be set before it
                ' is called.
                strMsg = intLoc.ToString & ":" & lblLoc.Text & "   T:" & cmbTip.SelectedIndex.ToString & "  Cta:" & strCtaCnt
                strTipo = "M"
                strActividad = "Modificación tabla:  " & strMsg
                If bolActualizo Then Registra_seguridad()
                Beep()
            Else
                bolExiste = True
                ' The INSERT lists values by position, so it relies on the table's columns being
                ' in the order location, type, account, description; location 7, type 2, a blank
                ' account and description Caja give VALUES ('7','2',NULL,'Caja').
                strTabApl = "INSERT INTO RfcTabApl VALUES (" & PreparaStr(intLoc) & "," & PreparaStr(cmbTip.SelectedIndex) & "," & PreparaStr(strCtaCnt) & "," & PreparaStr(strDes) & ")"
                dapTabApl.InsertCommand = New SqlCommand(strTabApl, cnnBDRfc)
                strDatos = strTabApl
                Actualiza_datos()
                strMsg = intLoc.ToString & ":" & lblLoc.Text & "   T:" & cmbTip.SelectedIndex.ToString & "  Cta:" & strCtaCnt
                strTipo = "A"
                strActividad = "Alta tabla:  " & strMsg
                If bolActualizo Then Registra_seguridad()
                Beep()
            End If
        Catch myerror As Exception
            MessageBox.Show(myerror.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTabApl.Dispose()
        End Try

        ' Fields are reset whatever the outcome, so another change needs the key entered or picked
        ' again.
        Inicializar_Campos()
    End Sub

    Private Sub Verificar_Existe()
        Try
            bolExiste = False
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            ' Matches on both key parts; the type is the combo index sent as a quoted number, for
            ' example '0'.
            strRfc = "SELECT * FROM RfcTabApl WHERE RfcTabApl_Cve = " & PreparaStr(intLoc) & " ANd RfcTabApl_Tip = " & PreparaStr(cmbTip.SelectedIndex)
            cmdRfc = New SqlCommand(strRfc, cnnBDRfc)
            dapRfc.SelectCommand = New SqlCommand(strRfc, cnnBDRfc)
            darRfc = cmdRfc.ExecuteReader

            If darRfc.HasRows Then
                If darRfc.Read Then
                    bolExiste = True
                End If
            End If
        Catch myerror As Exception
            MessageBox.Show(myerror.Message.ToString)
        Finally
            cmdRfc.Dispose()
            dapRfc.Dispose()
            If darRfc IsNot Nothing Then darRfc.Close()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try
    End Sub

    Private Sub Proceso_Borrar()
        Beep()
        ' Button2 (No) is the default, so pressing Enter on the prompt does not delete.
        Respuesta = MessageBox.Show("¿ Desea borrar el registro  ?" + Chr(13) + Chr(13) + _
        "Confirmar...", "Borrar registro...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
        MessageBoxDefaultButton.Button2)
        If Respuesta = vbYes Then
            ' Unlike the other statements, the type index is appended here without PreparaStr,
            ' giving for example ... AND RfcTabApl_Tip = 1.
            strTabApl = "DELETE RfcTabApl WHERE RfcTabApl_Cve = " & PreparaStr(intLoc) & " AND RfcTabApl_Tip = " & cmbTip.SelectedIndex
            dapTabApl.DeleteCommand = New SqlCommand(strTabApl, cnnBDTabApl)
            strDatos = strTabApl
            Actualiza_datos()
            strMsg = intLoc.ToString & ":" & lblLoc.Text & "   T:" & cmbTip.SelectedIndex.ToString & "  Cta:" & strCtaCnt
            strTipo = "B"
            strActividad = "Borra registro:  " & strMsg
            If bolActualizo Then Registra_seguridad()
            Beep()
        End If

        Inicializar_Campos()
    End Sub

    Private Sub Actualiza_datos()
        ' Reset first so that a failed open or execute leaves it False; a statement that affects
        ' no rows still counts as success.
        bolActualizo = False
        Try
            cnnBDTabApl.ConnectionString = modstrcnnBDRFC
            cnnBDTabApl.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDTabApl)
            cmdDatos.ExecuteNonQuery()
            bolActualizo = True
        Catch myerror As Exception
            MessageBox.Show(myerror.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDTabApl.Close()
            cnnBDTabApl.Dispose()
        End Try
    End Sub

    Private Function ValidaDesc() As Boolean
        ValidaDesc = True
    End Function

    ''' <summary>
    ''' Also disables save and delete, so a key must be entered or a row picked before either
    ''' becomes available again.
    ''' </summary>
    Private Sub Inicializar_Campos()
        txtCve.Text = ""
        lblLoc.Text = ""
        txtCve.Enabled = True
        cmbTip.SelectedIndex = 0
        txtCtaCnt.Text = ""
        txtDesc.Text = ""
        ErrorProv.SetError(txtCve, "")
        GuardarToolStripButton.Enabled = False
        CortarToolStripButton.Enabled = False
        txtCve.Focus()
    End Sub

    ''' <summary>
    ''' Returns a SQL literal. Input that is blank after trimming becomes NULL; otherwise single
    ''' quotes are doubled and the trimmed value is quoted, so " ab'c " becomes 'ab''c'. An Integer
    ''' argument is converted to text first, so 0 becomes '0', not NULL.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function

    Sub Registra_seguridad()
        ' Copies the logged-in user's number and name plus strTipo (A, M or B in this form) and
        ' strActividad into claRegSeg, then has it record the entry.
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso.Trim
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad.Trim
        claRegSeg.Registra_Seguridad()
    End Sub


    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Inicializar_Campos()
        Exhibe_grid()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            intLoc = txtCve.Text
        Catch ex As Exception
            intLoc = 0
        End Try
        If intLoc = 0 Then
            Beep()
            MessageBox.Show("El número de localización debe ser > 0", "No autorizado..", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Try
            ' Keeps the grid position so the same row index can be selected again after the
            ' reload; after an insert, that index may hold a different record in the sorted view.
            intCRI = grdTabApl.CurrentRowIndex
        Catch ex As Exception
            intCRI = 0
        End Try
        Proceso_grabar()
        Exhibe_grid()
        If grdTabApl.CurrentRowIndex <> -1 Then
            ' Errors while selecting the row again, such as an index past the end after the
            ' reload, are ignored.
            Try
                grdTabApl.CurrentRowIndex = intCRI
                grdTabApl.UnSelect(intCRI)
                grdTabApl.Select(intCRI)
            Catch ex As Exception
            End Try
        End If
        Cursor.Current = Cursors.Default
    End Sub
    
    Private Sub CortarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CortarToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        strTabAplX = txtCve.Text
        Try
            intLoc = txtCve.Text
        Catch ex As Exception
            intLoc = 0
        End Try
        If intLoc = 0 Then
            Beep()
            MessageBox.Show("El número de localización debe ser > 0", "No autorizado..", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Proceso_Borrar asks for confirmation and clears the fields; the grid is reloaded whether
        ' or not anything was deleted.
        Proceso_Borrar()
        Exhibe_grid()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub LocToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocToolStripButton1.Click
        Cursor.Current = Cursors.WaitCursor
        ' *** Alta de localizaciones
        Dim frmAltaLoc As New frmRfc_AltaLoc
        ' Opens the location maintenance form modally and disposes it once it closes; this form's
        ' lookup and grid join depend on the locations it adds.
        frmAltaLoc.ShowDialog()
        frmAltaLoc.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

End Class
