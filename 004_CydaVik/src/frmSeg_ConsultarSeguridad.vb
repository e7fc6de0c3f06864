Imports System.Data.SqlClient

''' <summary>
''' Consulta de la bitácora de seguridad (RfcSeguridad, lo que registra claseRegistraSeguridad:
''' entradas, salidas, altas, bajas, cambios y procesos de cada usuario) entre dos fechas; Imprimir
''' la manda al reporte de seguridad (frmRfc_ImpReportes 90) con el rango de fechas.
''' </summary>
Public Class frmSeg_ConsultarSeguridad

    ''' <summary>
    ''' Exhibe_grid replaces this view on every query, and Imprimir passes it to the report, so the
    ''' report prints the rows of the last query.
    ''' </summary>
    Private davSeguridad As New DataView

    Private Sub frmSeg_ConsultarSeguridad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtpFechaIni.Value = Today
        dtpFechaFin.Value = Today
        ' Both dates start at today, so the form opens showing today's entries.
        Exhibe_grid()

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Exhibe_grid()
        Dim datSeguridad As New DataTable("RfcSeguridad")
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                Using cmdSeg As New SqlCommand("SELECT RfcSeguridad_Fecha, RfcSeguridad_Usuario, RfcSeguridad_Nombre, RfcSeguridad_Tipo, RfcSeguridad_Actividad " & _
                                               "FROM RfcSeguridad WHERE RfcSeguridad_Fecha >= @FechaIni AND RfcSeguridad_Fecha < @FechaFin " & _
                                               "ORDER BY RfcSeguridad_Fecha", cnnBDRFC)
                    ' The range is half-open: records from the start of the first day up to, but
                    ' not including, midnight after the last day. With both dates on 01/03 it
                    ' covers 01/03 00:00 to 02/03 00:00.
                    cmdSeg.Parameters.Add("@FechaIni", SqlDbType.DateTime).Value = dtpFechaIni.Value.Date
                    ' Hasta el final del día de la fecha final.
                    cmdSeg.Parameters.Add("@FechaFin", SqlDbType.DateTime).Value = dtpFechaFin.Value.Date.AddDays(1)
                    Using dapSeg As New SqlDataAdapter(cmdSeg)
                        dapSeg.Fill(datSeguridad)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' After an error the empty table is still bound below. The grid clears and Imprimir is
            ' disabled instead of showing stale rows.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        davSeguridad = datSeguridad.DefaultView
        grdSeguridad.DataSource = davSeguridad
        ImprimirToolStripButton.Enabled = (davSeguridad.Count > 0)
    End Sub

    Private Sub ConsultarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarToolStripButton.Click
        ' Equal dates are allowed and mean a single day. An inverted range leaves the previous
        ' results in the grid.
        If dtpFechaFin.Value.Date < dtpFechaIni.Value.Date Then
            Beep()
            ErrorProv.SetError(dtpFechaFin, "La fecha final es anterior a la inicial")
            Exit Sub
        End If
        ' This clears the error mark left by an earlier inverted range.
        ErrorProv.SetError(dtpFechaFin, "")
        Cursor.Current = Cursors.WaitCursor
        Exhibe_grid()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        ' These module-level values must be set before the report form is created. modFechas is
        ' built from the pickers as they stand now, not from the range of the last query.
        modDataView = davSeguridad
        modFechas = "Del " & Format(dtpFechaIni.Value, "dd/MM/yyyy") & " al " & Format(dtpFechaFin.Value, "dd/MM/yyyy")
        modRep = 90
        Dim frmReporte As New frmRfc_ImpReportes
        frmReporte.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmReporte.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

End Class
