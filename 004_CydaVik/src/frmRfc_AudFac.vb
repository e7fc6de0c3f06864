Imports System.Data.SqlClient

''' <summary>
''' Auditoría de la facturación de un período: totaliza los comprobantes de vwRfcFacturas entre
''' dos fechas por tipo (facturas con ticket, sin ticket y globales, notas de crédito y notas
''' globales, canceladas) en las variables mFact*/mNotCre* del módulo (número, subtotal, iva,
''' total, promedio y porcentaje del total facturado) y las muestra en el reporte 27
''' (cyrAudFac2b); Detalle manda la lista de comprobantes al reporte 26 (cyrAudFac2). Con los
''' mismos filtros de punto de venta y sucursal que la auditoría del día.
''' </summary>
Public Class frmRfc_AudFac

    ''' <summary>
    ''' Filled by Leer_Facturas, read by Calcula_totales, and handed to report 26 by the Detail
    ''' button. It keeps the last successful query until another one replaces it.
    ''' </summary>
    Private davFacturas As New DataView

    Private Sub frmRfc_AudFac_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The default period runs from the first day of the current month to today.
        dtpFechaIni.Value = New Date(Today.Year, Today.Month, 1)
        dtpFechaFin.Value = Today
        ' Detail stays disabled until a run of Procesar finds at least one document.
        DetalleToolStripButton.Enabled = False

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns False after showing the error; davFacturas then keeps the previous result.
    ''' </summary>
    Private Function Leer_Facturas() As Boolean
        Dim datFacturas As New DataTable("vwRfcFacturas")
        Dim strSql As String = "SELECT aFactura, aFecha, aFeSer, aRfc, aNombre, aSubtotal, aIva, aTotal, aTipo, aSfg, aFolioNota, aStatusFac " & _
                               "FROM vwRfcFacturas WHERE aFecha >= @FechaIni AND aFecha < @FechaFin"
        ' Each filter is appended under the same test that later adds its parameter, so the SQL
        ' text and the parameters always match.
        If Mid(mVecRfc, 49, 1) = "1" Then strSql &= " AND aLocPdv = @Loc"
        If mBolCedisRfc Then strSql &= " AND aFeAnoApr = @Suc"
        strSql &= " ORDER BY aFactura"
        Try
            ' A 5-second connect timeout is appended so an unreachable server fails quickly.
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC & ";Connect Timeout=5")
                Using cmdFac As New SqlCommand(strSql, cnnBDRFC)
                    cmdFac.Parameters.Add("@FechaIni", SqlDbType.DateTime).Value = dtpFechaIni.Value.Date
                    ' The end bound is midnight of the day after the final date, and the
                    ' comparison is strict, so the whole final day is included at any time of day.
                    cmdFac.Parameters.Add("@FechaFin", SqlDbType.DateTime).Value = dtpFechaFin.Value.Date.AddDays(1)
                    ' A null mLoc or mStrRfcSuc is sent as an empty string rather than a missing
                    ' value.
                    If Mid(mVecRfc, 49, 1) = "1" Then cmdFac.Parameters.AddWithValue("@Loc", If(mLoc, ""))
                    If mBolCedisRfc Then cmdFac.Parameters.AddWithValue("@Suc", If(mStrRfcSuc, ""))
                    Using dapFac As New SqlDataAdapter(cmdFac)
                        dapFac.Fill(datFacturas)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        davFacturas = datFacturas.DefaultView
        Return True
    End Function

    ''' <summary>
    ''' Suma cada comprobante en su tipo: cancelado si su estado no es "1"; nota de crédito (aTipo N)
    ''' global o no según aSfg; factura global (aSfg "1"), sin ticket (aFolioNota 0) o con ticket.
    ''' El porcentaje es sobre el total de las facturas vigentes.
    ''' </summary>
    Private Sub Calcula_totales()
        ' Six slots, one per document kind, indexed by the constants below. The bound 5 in these
        ' declarations gives indexes 0 to 5.
        Dim intNum(5) As Integer
        Dim decSub(5), decIva(5), decTot(5) As Decimal
        Const CON_TKT As Integer = 0, SIN_TKT As Integer = 1, GLO As Integer = 2, NOT_CRE As Integer = 3, NOT_GLO As Integer = 4, CANC As Integer = 5

        For Each drvFac As DataRowView In davFacturas
            Dim intTipo As Integer
            ' Status is tested first, so a cancelled credit note or cancelled global invoice
            ' counts only as cancelled and never in its own kind.
            If Texto(drvFac("aStatusFac")) <> "1" Then
                intTipo = CANC
            ElseIf Texto(drvFac("aTipo")) = "N" Then
                intTipo = If(Texto(drvFac("aSfg")) = "1", NOT_GLO, NOT_CRE)
            ElseIf Texto(drvFac("aSfg")) = "1" Then
                intTipo = GLO
            ElseIf Val(Texto(drvFac("aFolioNota"))) = 0 Then
                intTipo = SIN_TKT
            Else
                intTipo = CON_TKT
            End If
            intNum(intTipo) += 1
            decSub(intTipo) += Importe(drvFac("aSubtotal"))
            decIva(intTipo) += Importe(drvFac("aIva"))
            decTot(intTipo) += Importe(drvFac("aTotal"))
        Next

        ' Only the totals of valid invoices with ticket, without ticket and global form the base.
        ' Credit notes and cancelled documents are also expressed against it: with 600, 300 and
        ' 100 invoiced, the base is 1000, and credit notes of 50 give 5.00.
        Dim decFacturado As Decimal = decTot(CON_TKT) + decTot(SIN_TKT) + decTot(GLO)
        Dim decPro(5), decPor(5) As Decimal
        For intI As Integer = 0 To 5
            ' Average total per document, for example 600 over 3 documents gives 200.00. A kind
            ' with no documents keeps 0 and avoids dividing by zero.
            If intNum(intI) > 0 Then decPro(intI) = Math.Round(decTot(intI) / intNum(intI), 2)
            ' When nothing valid was invoiced, every percentage stays 0.
            If decFacturado <> 0 Then decPor(intI) = Math.Round(decTot(intI) * 100 / decFacturado, 2)
        Next

        ' The results are copied into module variables, where report 27 reads them.
        mFactConTkt_Num = intNum(CON_TKT) : mFactSinTkt_Num = intNum(SIN_TKT) : mFactGlo_Num = intNum(GLO)
        mNotCre_Num = intNum(NOT_CRE) : mNotCreGlo_Num = intNum(NOT_GLO) : mFactCanc_Num = intNum(CANC)
        mFactConTkt_Sub = decSub(CON_TKT) : mFactSinTkt_Sub = decSub(SIN_TKT) : mFactGlo_Sub = decSub(GLO)
        mNotCre_Sub = decSub(NOT_CRE) : mNotCreGlo_Sub = decSub(NOT_GLO) : mFactCanc_Sub = decSub(CANC)
        mFactConTkt_Iva = decIva(CON_TKT) : mFactSinTkt_Iva = decIva(SIN_TKT) : mFactGlo_Iva = decIva(GLO)
        mNotCre_Iva = decIva(NOT_CRE) : mNotCreGlo_Iva = decIva(NOT_GLO) : mFactCanc_Iva = decIva(CANC)
        mFactConTkt_Tot = decTot(CON_TKT) : mFactSinTkt_Tot = decTot(SIN_TKT) : mFactGlo_Tot = decTot(GLO)
        mNotCre_Tot = decTot(NOT_CRE) : mNotCreGlo_Tot = decTot(NOT_GLO) : mFactCanc_Tot = decTot(CANC)
        mFactConTkt_Pro = decPro(CON_TKT) : mFactSinTkt_Pro = decPro(SIN_TKT) : mFactGlo_Pro = decPro(GLO)
        mNotCre_Pro = decPro(NOT_CRE) : mNotCreGlo_Pro = decPro(NOT_GLO) : mFactCanc_Pro = decPro(CANC)
        mFactConTkt_Por = decPor(CON_TKT) : mFactSinTkt_Por = decPor(SIN_TKT) : mFactGlo_Por = decPor(GLO)
        mNotCre_Por = decPor(NOT_CRE) : mNotCreGlo_Por = decPor(NOT_GLO) : mFactCanc_Por = decPor(CANC)
    End Sub

    ''' <summary>
    ''' Null and DBNull become "", so the comparisons in Calcula_totales never meet DBNull.
    ''' </summary>
    Private Shared Function Texto(ByVal objValor As Object) As String
        If objValor Is Nothing OrElse IsDBNull(objValor) Then Return ""
        Return objValor.ToString.Trim
    End Function

    ''' <summary>
    ''' A null amount adds 0 to the sums.
    ''' </summary>
    Private Shared Function Importe(ByVal objValor As Object) As Decimal
        If objValor Is Nothing OrElse IsDBNull(objValor) Then Return 0D
        Return CDec(objValor)
    End Function

    ''' <summary>
    ''' Both dates are written day first, two digits each; the text is used in the audit log and in
    ''' both report titles.
    ''' </summary>
    Private Function Rango_fechas() As String
        Return "Del " & Format(dtpFechaIni.Value, "dd/MM/yyyy") & " al " & Format(dtpFechaFin.Value, "dd/MM/yyyy")
    End Function

    Private Sub ProcesarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcesarToolStripButton.Click
        ' An end date before the start date is rejected; equal dates select a single day.
        If dtpFechaFin.Value.Date < dtpFechaIni.Value.Date Then
            Beep()
            ErrorProv.SetError(dtpFechaFin, "La fecha final es anterior a la inicial")
            Exit Sub
        End If
        ErrorProv.SetError(dtpFechaFin, "")

        Cursor.Current = Cursors.WaitCursor
        If Not Leer_Facturas() Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        Calcula_totales()
        ' Detail is enabled only when the period returned rows.
        DetalleToolStripButton.Enabled = (davFacturas.Count > 0)

        ' The audit entry, type "R", is written before the report is shown.
        strTipo = "R"
        strActividad = "Reporte: Auditoría de facturación " & Rango_fechas()
        Registra_seguridad()

        ' mMsg carries the period text to the report, and modRep 27 selects the summary built from
        ' the totals above.
        mMsg = Rango_fechas()
        modRep = 27
        Dim frmReporte As New frmRfc_ImpReportes
        frmReporte.ShowDialog()
        frmReporte.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub DetalleToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetalleToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        ' Passes the view from the last Procesar run, along with a title and report number 26, to
        ' the report form.
        modDataView = davFacturas
        mTit = "Auditoría de facturación " & Rango_fechas()
        modRep = 26
        Dim frmReporte As New frmRfc_ImpReportes
        frmReporte.ShowDialog()
        frmReporte.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

End Class
