''' <summary>
''' Elección del cajero para la factura global por cajero (frmRfc_CalcVtaPdv): la lista es la de
''' frmRfc_ConsultarCajeros (empleados de BDPdv del día de respaldo mGlobalFechaBk, o de BDPdv el
''' mismo día); el empleado elegido con doble clic deja su clave en mGlobalCashier y su nombre en
''' mGlobalCashierName. Cerrar sin elegir deja ambos vacíos.
''' </summary>
Public Class frmRfc_ConsultaEmpleados
    Inherits frmRfc_ConsultarCajeros

    Private Sub frmRfc_ConsultaEmpleados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mGlobalCashier = ""
        mGlobalCashierName = ""
        Me.Text = "Sistema de Facturación - Cajeros"
        Me.ToolTip1.SetToolTip(Me.grdEmp, "Doble click en registro para elegir el cajero")
    End Sub

    Private Sub grdEmp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdEmp.DoubleClick
        If grdEmp.DataSource Is Nothing OrElse grdEmp.CurrentRowIndex = -1 Then Exit Sub
        Dim drvSel As DataRowView = TryCast(Me.BindingContext(grdEmp.DataSource, grdEmp.DataMember).Current, DataRowView)
        If drvSel Is Nothing Then Exit Sub

        mGlobalCashier = If(IsDBNull(drvSel("aCve")), "", drvSel("aCve").ToString.Trim)
        mGlobalCashierName = If(IsDBNull(drvSel("aNomL")), "", drvSel("aNomL").ToString.Trim)
        Me.Close()
    End Sub

End Class
