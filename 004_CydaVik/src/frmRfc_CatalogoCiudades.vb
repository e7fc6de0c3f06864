''' <summary>
''' Shows the RfcCiudades table in a grid and lets the user pick one city, returning its key and
''' name through the module variables modClaveCiudad and modNombreCiudad. On load those variables
''' are cleared and the table is read into a DataSet. Its default view becomes davCiudades, and the
''' grid is bound to it. Typing in txtNombre filters that view and rebinds the grid. A double-click
''' or the insert button copies the current row and closes the form. Printing passes the same view
''' and filter to a report form.
''' </summary>
Public Class frmRfc_CatalogoCiudades
    Private cnnBDRFC As New SqlClient.SqlConnection
    Private dapCiudades As New SqlClient.SqlDataAdapter
    Private dasCiudades As New DataSet
    Private cmdCiudades As New SqlClient.SqlCommand
    Private strCiudades As String
    Private davCiudades As New DataView
    Private claRegSeg As New claseRegistraSeguridad

    Private intMensaje As Integer
    Private intRenglon As Integer = -1
    Private intCol As Integer = -1
    Private intColAnt As Integer = -1
    Private strColSort As String
    Private strFiltro As String
    Private strFilNombre As String
    ''' <summary>
    ''' The returned key and name are cleared first, so a caller that reads them after the form
    ''' closes without a pick gets empty strings.
    ''' </summary>
    Private Sub frmRfc_CatalogoCiudades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Ciudades
        modClaveCiudad = ""
        modNombreCiudad = ""

        Exhibe_grid()
        Tool_tips()

        'Limpia variable de columna a ordenar
        modStrSort = ""

        'Código para el "Maximizar form"
        Dim Resize As New claseResizeForm

        Resize.ResizeForm(Me, mWidht, mHeight)
        ' ResizeGrid takes no argument, so the grid is handed over through mGrd just before the
        ' call.
        mGrd = grdCiudades
        Resize.ResizeGrid()

        'Centra formulario
        CenterToScreen()

        'Logo
        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        ' Logo and icon each have their own Try, so a failure in one still lets the other be set,
        ' and neither failure stops the form from opening.
        Try
            PicLogo.Image = objLogo.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Also handles DoubleClick. Selecting the current row highlights the whole row that a
    ''' double-click or the insert button would return.
    ''' </summary>
    Private Sub grdCiudades_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCiudades.DoubleClick, grdCiudades.Click
        'Respalda el row que se esta seleccionando
        If grdCiudades.CurrentRowIndex <> -1 Then
            grdCiudades.Select(grdCiudades.CurrentRowIndex)
        End If
    End Sub
  
    Private Sub grdCiudades_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCiudades.DoubleClick
        ' CurrentRowIndex is -1 when there is no current row, for example when the filter leaves
        ' nothing. Leaving here keeps Asigna_campos from indexing the view with -1.
        If grdCiudades.CurrentRowIndex = -1 Then Exit Sub

        Asigna_campos()
        Me.Close()
    End Sub
    Private Sub Inactivar_campos()

        grdCiudades.Enabled = False
        InsertarToolStripButton.Enabled = False
        ImprimirToolStripButton.Enabled = False

    End Sub

    Private Sub Asigna_campos()

        modClaveCiudad = davCiudades.Item(grdCiudades.CurrentRowIndex)("RfcCiudades_ClaveCiudad").ToString.Trim
        modNombreCiudad = davCiudades.Item(grdCiudades.CurrentRowIndex)("RfcCiudades_NombreCiudad").ToString.Trim

    End Sub

    Private Sub Tool_tips()
        Me.ToolTip1.SetToolTip(Me.grdCiudades, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")

    End Sub

    Private Sub Exhibe_mensaje()
        ' Only codes 1 and 2 show a message; any other value of intMensaje shows nothing.
        Select Case intMensaje
            Case 1 'Campo sin información
                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub

    Private Sub Exhibe_grid()
        Try

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strCiudades = "SELECT * FROM RfcCiudades "
            dapCiudades = New SqlClient.SqlDataAdapter(strCiudades, cnnBDRFC)

            dasCiudades = New DataSet()
            dapCiudades.Fill(dasCiudades, "RfcCiudades")
            If Not dasCiudades Is Nothing Then

                grdCiudades.DataSource = dasCiudades.Tables("RfcCiudades")
                ' The style is added only if it is missing, because Nuevo calls this method again
                ' and adding the same style twice would raise an error.
                If Not grdCiudades.TableStyles.Contains(DataGridTableStyle1) Then grdCiudades.TableStyles.Add(DataGridTableStyle1)

                'Obtiene información del dataview
                davCiudades = dasCiudades.Tables("RfcCiudades").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCiudades.Dispose()
            dasCiudades.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        ' This runs outside the Try, so after a failed load the label shows the count of whatever
        ' view davCiudades held before.
        lblReg.Text = CStr(davCiudades.Count)
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        Procesa_grid()
    End Sub

    Private Sub Procesa_grid()
        'Realiza la busqueda iterativa
        Ejecuta_Proceso()

        'Se atrapa la excepcion cuando se interrumpe la edicion del campo
        grdCiudades.DataSource = davCiudades
        lblReg.Text = CStr(davCiudades.Count)

    End Sub

    Private Sub Ejecuta_Proceso()

        ' Both ends use * so a name matches if it contains the text anywhere; single quotes are
        ' doubled and typed wildcards and brackets enclosed in brackets, so the text is matched as
        ' typed. Empty text gives '**', which lists every row again.
        strFilNombre = "(RfcCiudades_NombreCiudad LIKE " & "'" & "*" & EscapaLike(txtNombre.Text.Replace("'", "''")) & "*" & "'" & ")"

        strFiltro = strFilNombre
        ' For example, typing San gives (RfcCiudades_NombreCiudad LIKE '*San*'), which keeps every
        ' name containing San. The same text goes to modStrFiltro so the report applies it too.
        davCiudades.RowFilter = strFiltro

        'Variables para imprimir
        modStrFiltro = strFiltro

    End Sub

    ''' <summary>
    ''' Blank or all-space input gives the bare word NULL. Other input has its quotes doubled, is
    ''' trimmed and is wrapped in quotes, so " O'Hara " becomes 'O''Hara'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
        Exit Function

    End Function

    Private Sub InsertarToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click

        Try
            ' Unlike the double-click, there is no -1 check here. If Asigna_campos throws, the
            ' Catch skips Close and the form stays open.
            Asigna_campos()
            Me.Close()

        Catch ex As Exception
            
        End Try

    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Try
            'Asigna dataview
            modDataView = davCiudades

            modRep = 4
            Dim frmRep As New frmRfc_ImpReportes
            frmRep.ShowDialog()
            frmRep.Dispose()

            'Código para registrar seguridad
            strTipo = "R"
            strActividad = "Reporte: Catálogo de ciudades"
            Registra_seguridad()

        Catch ex As Exception
            
        End Try
       
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click

        ' Clearing the text fires TextChanged, which refilters the current view with an empty
        ' pattern before Exhibe_grid reloads the table.
        txtNombre.Text = ""
        'Variables globales
        modClaveCiudad = ""
        modNombreCiudad = ""

        Exhibe_grid()
    End Sub

End Class
