Imports System.Data.SqlClient

Public Class frmKio_ConCli

    Dim claExhibeLogo As New claseExhibeLogo

    Dim cnnBDRFC As New SqlClient.SqlConnection            'Conección a la base
    Dim dapClientes As New SqlClient.SqlDataAdapter        'Barrido de la tabla
    Dim dasClientes As New DataSet                         'Dataset para exhibición en grid
    Dim cmdClientes As New SqlClient.SqlCommand            'Bandera del store procedure
    Dim strClientes As String                              'Sentencia select
    Dim davClientes As New DataView                        'Dataview de los datos
    Dim datClientes As New DataTable                       'DataTable de los datos
    Dim frmImpClientes As New frmKio_ImpReportes           'Impresión
    Dim claRegSeg As New claseRegistraSeguridad            'Registro de seguridad
    Dim intMensaje As Integer                              'Tipo de mensaje
    Dim intRenglon As Integer = -1                         'Renglón del apuntador
    Dim intCol As Integer = -1                             'Columna del apuntador
    Dim intColAnt As Integer = -1                          'Columna anterior del apuntador
    Dim strColSort As String                               'Columna ordenada
    Dim strFilNombre As String                             'Filtro nombre del cliente
    Dim strFiltro As String                                'Filtro busqueda en general
    Dim strFilRfc As String                                'Filtro rfc del cliente

    Private Sub frmRfc_CatalogoClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        claExhibeLogo.clase_ExhibeLogo()

        ' Exhibe_grid runs before lblRfc is set and reads mCliRfc directly.
        Cursor.Current = Cursors.WaitCursor

        'Exhibe grid
        Exhibe_grid()

        'Tooltips
        Tool_tips()

        'String del grid vacio
        modStrSort = ""

        'Botón siguiente
        btnSiguiente.Enabled = False

        'rfc 
        lblRfc.Text = mCliRfc

        'Foco al primer campo
        txtNombre.Focus()

    End Sub
    ''' <summary>
    ''' Every keystroke reapplies the combined name and RFC filter.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged

        'Procesa grid
        Procesa_grid()

    End Sub

    Private Sub txtRfc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRfc.TextChanged

        'Procesa grid
        Procesa_grid()

    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick

        ' Buttons 0 and 2 are separators, so Insertar is index 1 and Imprimir is index 3;
        ' reordering the toolbar changes these cases.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)

            Case 1 ' Insertar
                Try
                    'Asigna campos
                    Asigna_campos()

                    'Cerrar esta pantalla
                    Me.Close()

                Catch ex As Exception

                    'Mostrar mensaje de error
                    MessageBox.Show("" & "Error al insertar: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Try
            Case 3 'Impresión
                Try

                    ' Set before the dialog opens, so it holds the view with the current RowFilter
                    ' and sort.
                    modDataView = davClientes

                    'Opción de impresión
                    If chkRep.Checked = True Then

                        modRep = 15

                    Else
                        modRep = 1

                    End If

                    'Formato de impresión
                    frmImpClientes.ShowDialog()

                    'Registra seguridad
                    strTipo = "R"
                    strActividad = "Reporte: Catálogo de clientes"
                    Registra_seguridad()

                Catch ex As Exception

                End Try
        End Select

    End Sub

    ''' <summary>
    ''' Handles both Click and DoubleClick; CurrentRowIndex is -1 when the grid has no rows.
    ''' </summary>
    Private Sub grdClientes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdClientes.Click, grdClientes.DoubleClick

        'Grid vacio
        If grdClientes.CurrentRowIndex <> -1 Then

            'Apuntador del grid
            grdClientes.Select(grdClientes.CurrentRowIndex)

            'Activar botón
            btnSiguiente.Enabled = True

        End If

    End Sub

    Private Sub Inactivar_campos()

        'Inactivar grid
        grdClientes.Enabled = False

        'Inactivar botones
        tbaPrincipal.Buttons(1).Enabled = False   'insertar
        tbaPrincipal.Buttons(3).Enabled = False   'impresión


    End Sub
    Private Sub Asigna_campos()

        'Claves del cliente 

        'Por grid
        modClaveCli = davClientes.Item(grdClientes.CurrentRowIndex).Item("RfcClientes_Cli").ToString.Trim
        ' CurrentRowIndex indexes davClientes directly. This holds because the grid shows the
        ' table's DefaultView, or davClientes itself after filtering, so a column sort or a filter
        ' reorders both alike. It needs a current row; on an empty view it throws.
        modClaveNomCli = davClientes.Item(grdClientes.CurrentRowIndex).Item("RfcClientes_Nombre").ToString.Trim
        modClaveRfc = davClientes.Item(grdClientes.CurrentRowIndex).Item("RfcClientes_ClaveRfc").ToString.Trim

    End Sub
    Private Sub Tool_tips()

        'Grid
        ToolTip1.SetToolTip(grdClientes, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")

    End Sub
    Private Sub Exhibe_mensaje()

        'Exhibición del tipo de mensaje
        Select Case intMensaje

            Case 1 ' Campo sin info

                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 2 ' Doble click

                MessageBox.Show("" & "No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Select

    End Sub

    Private Sub Exhibe_grid()

        Try
            'Abrir conección
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            'Sentencia a ejecuta
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = @ClaveRfc"

            'Instanciar data adapter y dataset
            dapClientes = New SqlClient.SqlDataAdapter(strClientes, cnnBDRFC)
            ' With DBNull the query compares RfcClientes_ClaveRfc = NULL, which matches no row
            ' under SQL Server's default ANSI_NULLS setting, so a blank RFC leaves the grid empty.
            If mCliRfc.Trim = "" Then
                dapClientes.SelectCommand.Parameters.AddWithValue("@ClaveRfc", DBNull.Value)
            Else
                dapClientes.SelectCommand.Parameters.AddWithValue("@ClaveRfc", mCliRfc.Trim)
            End If
            dasClientes = New DataSet

            'Mapear tabla
            dapClientes.Fill(dasClientes, "RfcClientes")

            'Asignar datasource al grid
            If Not dasClientes Is Nothing Then

                'Filtrar data source
                grdClientes.DataSource = dasClientes.Tables("RfcClientes")

                'Asigna el estilo del grid
                If Not grdClientes.TableStyles.Contains(DataGridTableStyle1) Then grdClientes.TableStyles.Add(DataGridTableStyle1)

                'Data view del dataset
                davClientes = dasClientes.Tables("RfcClientes").DefaultView

                'Apuntador a la primera línea
                If grdClientes.CurrentRowIndex <> -1 Then

                    grdClientes.CurrentRowIndex = 0
                    grdClientes.Select(0)
                    grdClientes.UnSelect(0)


                End If

            End If

        Catch ex As Exception

            'Mostrar mensaje de error
            MessageBox.Show("" & "Error al exhibir grid: " & Err.Number & " " & (Err.Description), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            'Liberar los recursos y cerrar la conexión
            dapClientes.Dispose()
            dasClientes.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()


        End Try

        'Numero de registros
        lblReg.Text = davClientes.Count.ToString


    End Sub
    Private Sub Procesa_grid()

        'Ejecutar proceso
        Ejecuta_Proceso()

        'Exhibición del grid
        grdClientes.DataSource = davClientes

        'Apuntador a la primera línea
        If grdClientes.CurrentRowIndex <> -1 Then
            grdClientes.Select(0)
        End If

        'Numero de registros
        lblReg.Text = davClientes.Count.ToString

    End Sub
    Private Sub Ejecuta_Proceso()

        'Filtro 
        strFilNombre = "(" & "RfcClientes_Nombre" & " LIKE " & PreparaStr(EscapaLike(txtNombre.Text) & "*") & ")"
        ' The typed text gets "*" appended before quoting, so an empty box gives LIKE '*' and the
        ' value passed to PreparaStr is never blank. Both filters are joined with AND, e.g. "O'Ha"
        ' gives (RfcClientes_Nombre LIKE 'O''Ha*').
        strFilRfc = "(" & "RfcClientes_ClaveRfc" & " LIKE " & PreparaStr(EscapaLike(txtRfc.Text) & "*") & ")"

        'General
        strFiltro = strFilNombre & " AND " & strFilRfc

        'Aplicar filtro
        davClientes.RowFilter = strFiltro

        'Variable filtro general
        modStrFiltro = strFiltro

    End Sub

    ''' <summary>
    ''' Builds a quoted literal for a DataView filter expression; single quotes are doubled so the
    ''' text cannot end the literal early.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        'Descripción: Prepara un string para el manejo en filtros, poniendo
        '             apostrofes.

        If strValor.Trim = "" Then ' Revisar strings nulos

            Return "NULL"
        Else
            'Comilla simple
            strValor = Replace(strValor, "'", "''")

            'Poner apostrofes
            strValor = "'" & strValor.Trim & "'"

            Return strValor
        End If

    End Function

    'Cancelar
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        'No pantalla

        mPan = 0

        Cursor.Current = Cursors.WaitCursor

        ' Cleared so no client key from an earlier selection survives a cancel.
        modClaveCli = ""

        Me.Close()

        Cursor.Current = Cursors.Default

    End Sub

    'Continuar
    Private Sub btnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiguiente.Click
        ' mPan is 1 here and in btnNvaDir and 0 in Cancelar, which tells the exits of this screen
        ' apart.
        If grdClientes.CurrentRowIndex = -1 Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        'Asigna campos
        Asigna_campos()

        'pantalla
        mPan = 1

        'Clave 
        mCliCve = modClaveCli

        Me.Close()
    End Sub


    Private Sub btnNvaDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNvaDir.Click
        Cursor.Current = Cursors.WaitCursor

        'Rfc
        mCliRfc = lblRfc.Text

        Dim frmKio_AltCli As New frmKio_AltCli

        'Pantalla
        mPan = 1

        'Alta de nueva dirección
        frmKio_AltCli.ShowDialog()
        frmKio_AltCli.Dispose()

        Cursor.Current = Cursors.Default

    End Sub

End Class
