Imports System.Data.SqlClient

''' <summary>
''' Consulta del catálogo de claves de productos y servicios del SAT (vwCatSat): la clave elegida
''' (doble clic o Enter) queda en mClave y su descripción en mClaveDes. Cerrar sin elegir deja
''' mClave vacío. Las otras consultas de catálogos del SAT (unidades, países, bancos) heredan
''' esta forma y cambian la consulta y los campos que llenan.
''' </summary>
Public Class frmRfc_ConsultarCatProdSat

    Private davDatos As New DataView

    Private Sub frmRfc_ConsultarCatProdSat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpia_campos()

        Exhibe_grid()

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        ' Sin logo el formulario abre con su icono propio.
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    Protected Overridable ReadOnly Property strConsulta() As String
        Get
            Return "SELECT aCve, aDes FROM vwCatSat ORDER BY aCve"
        End Get
    End Property

    Protected Overridable Sub Limpia_campos()
        mClave = ""
        mClaveDes = ""
    End Sub

    Protected Overridable Sub Asigna_seleccion(ByVal drvSel As DataRowView)
        mClave = Texto(drvSel, 0)
        mClaveDes = Texto(drvSel, 1)
    End Sub

    Private Sub Exhibe_grid()
        Dim datDatos As New DataTable
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                Using dapDatos As New SqlDataAdapter(strConsulta, cnnBDRFC)
                    dapDatos.Fill(datDatos)
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        davDatos = datDatos.DefaultView
        grdDatos.DataSource = davDatos
    End Sub

    ''' <summary>
    ''' Filtra por clave o descripción (primera y segunda columna) con el texto escrito.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        If davDatos.Table Is Nothing OrElse davDatos.Table.Columns.Count < 2 Then Exit Sub
        Dim strTexto As String = txtBuscar.Text.Trim
        For Each strCar As String In New String() {"[", "]", "*", "%"}
            strTexto = strTexto.Replace(strCar, "")
        Next
        strTexto = strTexto.Replace("'", "''")
        If strTexto = "" Then
            davDatos.RowFilter = ""
        Else
            davDatos.RowFilter = "CONVERT([" & davDatos.Table.Columns(0).ColumnName & "], 'System.String') LIKE '%" & strTexto & "%' OR " & _
                                 "CONVERT([" & davDatos.Table.Columns(1).ColumnName & "], 'System.String') LIKE '%" & strTexto & "%'"
        End If
    End Sub

    Private Sub grdDatos_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdDatos.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Asigna_campos()
    End Sub

    Private Sub grdDatos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdDatos.KeyDown, txtBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Asigna_campos()
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Asigna_campos()
        If grdDatos.CurrentRow Is Nothing Then Exit Sub
        Dim drvSel As DataRowView = TryCast(grdDatos.CurrentRow.DataBoundItem, DataRowView)
        If drvSel Is Nothing Then Exit Sub
        Asigna_seleccion(drvSel)
        Me.Close()
    End Sub

    Protected Shared Function Texto(ByVal drvSel As DataRowView, ByVal intCol As Integer) As String
        If intCol >= drvSel.Row.Table.Columns.Count OrElse IsDBNull(drvSel(intCol)) Then Return ""
        Return drvSel(intCol).ToString.Trim
    End Function

End Class
