Imports System.Data.SqlClient

''' <summary>
''' Consulta de bancos del catálogo del SAT (RfcSatBan): el banco elegido (doble clic o Enter)
''' deja su clave en mCveBcoSat y, según mBco, su nombre y RFC en mNomBcoEmi/mRfcBcoEmi (0,
''' banco ordenante) o en mNomBcoRec/mRfcBcoRec (1, banco beneficiario). Cerrar sin elegir deja
''' mCveBcoSat vacío. Las columnas se leen por posición como en Leer_BancoSat: 0 clave, 1 nombre,
''' 3 RFC.
''' </summary>
Public Class frmRfc_ConsultaBcoSat

    Private davDatos As New DataView

    Private Sub frmRfc_ConsultaBcoSat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mCveBcoSat = ""

        Exhibe_grid()

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        ' Sin logo el formulario abre con su icono propio.
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Exhibe_grid()
        Dim datDatos As New DataTable
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                Using dapDatos As New SqlDataAdapter("SELECT * FROM RfcSatBan ORDER BY RfcSatBan_Cve", cnnBDRFC)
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
        mCveBcoSat = Texto(drvSel, 0)
        If mBco = 1 Then
            mNomBcoRec = Texto(drvSel, 1)
            mRfcBcoRec = Texto(drvSel, 3)
        Else
            mNomBcoEmi = Texto(drvSel, 1)
            mRfcBcoEmi = Texto(drvSel, 3)
        End If
        Me.Close()
    End Sub

    Private Shared Function Texto(ByVal drvSel As DataRowView, ByVal intCol As Integer) As String
        If intCol >= drvSel.Row.Table.Columns.Count OrElse IsDBNull(drvSel(intCol)) Then Return ""
        Return drvSel(intCol).ToString.Trim
    End Function

End Class
