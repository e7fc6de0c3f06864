Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ColumnaSinEdicionTests
    ''' <summary>Shows a grid with one column of the given style and makes its second row current.</summary>
    Private Shared Function EditorVisible(ByVal colEstilo As DataGridTextBoxColumn) As Boolean
        ' The table name must equal the table style's MappingName, or the grid ignores the style.
        Dim dtTabla As New DataTable("tblClientes")
        dtTabla.Columns.Add("aNombre", GetType(String))
        dtTabla.Rows.Add("Uno") : dtTabla.Rows.Add("Dos")
        colEstilo.MappingName = "aNombre"
        colEstilo.HeaderText = "Nombre"
        colEstilo.Width = 120
        Dim tbsEstilo As New DataGridTableStyle With {.MappingName = "tblClientes"}
        tbsEstilo.GridColumnStyles.Add(colEstilo)
        Using frmForma As New Form With {.Width = 300, .Height = 200}
            Dim grdDatos As New DataGrid With {.Dock = DockStyle.Fill}
            grdDatos.TableStyles.Add(tbsEstilo)
            frmForma.Controls.Add(grdDatos)
            ' The data source is bound after the style is added, so the grid starts out with the
            ' style.
            grdDatos.DataSource = dtTabla
            frmForma.Show()
            Application.DoEvents()
            grdDatos.Focus()
            ' DataGridCell takes (row, column), so this selects the second row of the only column.
            ' DoEvents lets the grid place its edit box.
            grdDatos.CurrentCell = New DataGridCell(1, 0)
            Application.DoEvents()
            ' Read inside Using, before the form and grid are disposed.
            Return colEstilo.TextBox.Visible
        End Using
    End Function

    <Fact>
    Public Sub La_celda_actual_no_muestra_la_caja_de_edicion()
        ' The plain column is the control case: it shows its box, which proves the grid does show
        ' editors here.
        Assert.True(EditorVisible(New DataGridTextBoxColumn()))
        Assert.False(EditorVisible(New DataGridTextBoxColumnNoActiveCell()))
    End Sub
End Class

Public Class FormatoFechaTests
    <Theory>
    <InlineData("es-MX", True)>
    <InlineData("en-US", False)>
    <InlineData("ja-JP", False)>
    Public Sub Solo_dia_mes_y_ano_de_cuatro_cifras(ByVal strCultura As String, ByVal bolEsperado As Boolean)
        ' The culture is saved and restored in Finally so later tests run under the original one.
        Dim culAnterior As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(strCultura)
            Dim claValFormatoFecha As New claseValidarFormatoFecha
            claValFormatoFecha.ValidaFormatoFecha()
            Assert.Equal(bolEsperado, claValFormatoFecha.bolAutorizaFecha)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culAnterior
        End Try
    End Sub
End Class
