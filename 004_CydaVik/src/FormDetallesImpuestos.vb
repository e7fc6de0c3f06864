' Shows a caller-supplied DataTable in a grid and lets the user export it to Excel or close the
' form. The constructor keeps the table in a field, so the export works on the same data the grid
' shows. Escape closes the form through the accept button's handler.
Imports dllSieAuxiliar
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO.Directory
Imports System.IO.File
Public Class FormDetallesImpuestos

    Dim _ConsultaResultado As DataTable


    Public Sub New(ByVal ConsultaResultado As DataTable)
        InitializeComponent()
        ' KeyPreview lets the form get KeyDown before the focused grid, so Escape works from any
        ' control.
        Me.KeyPreview = True

        Me.lblVersion.Text = "CydaVik v. " + Application.ProductVersion.ToString

        _ConsultaResultado = ConsultaResultado

        ' Binds through the table's DataSet plus its TableName rather than to the table directly.
        dgvDetalles.DataSource = _ConsultaResultado.DataSet
        dgvDetalles.DataMember = _ConsultaResultado.TableName

    End Sub


    Private Sub FormDetallesImpuestos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.Escape
                ' Passes Nothing as the event args, which the close handler never reads.
                bttnAceptar_Click(sender, Nothing)
        End Select

    End Sub

    Private Sub bttnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bttnAceptar.Click
        Me.Close()
    End Sub

    Private Sub btnExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExcel.Click

        Dim Administrador As dllSieAuxiliar.Utilidades = New dllSieAuxiliar.Utilidades

        Administrador.aProcEstatus.IniciaBarra("Exportando resultados a Excel", 0, 10, Me)
        Administrador.aProcEstatus.Texto = "Generando archivo de datos temporal..."


        ' Lets the progress bar paint before the export runs on the UI thread.
        Application.DoEvents()


        With Administrador
            .ArchivoExcel = "Detalle_impuestos"

            ' Exports the stored table using the report file in the Reportes folder under the
            ' application's startup path.
            .DataTabletoExcelReporte(_ConsultaResultado, "", Application.StartupPath + "/Reportes/RepDetallesImpuestos.xls")

            Administrador.aProcEstatus.CierraBarra()

        End With

    End Sub

End Class
