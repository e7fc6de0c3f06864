Imports System.Data.SqlClient

''' <summary>
''' Período de facturación: cambia el mes de operación (modMesOpe) y lo guarda en
''' RfcParametros_PeriodoMes del registro '0001'. Los llamadores vuelven a leer modMesOpe al cerrar.
''' </summary>
Public Class frmRfc_ManPeriodo

    Private Sub frmRfc_ManPeriodo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For intMes As Integer = 1 To 12
            ' The items are "01" to "12", so a month's list index is the month minus one.
            cmbMes.Items.Add(Format(intMes, "00"))
        Next
        ' Un mes leído fuera de 01-12 deja el del día.
        If Val(modMesOpe) >= 1 And Val(modMesOpe) <= 12 Then
            ' Val reads "7" and "07" alike; for example, modMesOpe "07" selects index 6, which is
            ' item "07".
            cmbMes.SelectedIndex = CInt(Val(modMesOpe)) - 1
        Else
            cmbMes.SelectedIndex = Today.Month - 1
        End If
        lblAno.Text = modAno

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' The value stored is the two-digit text of the chosen item, not a number.
        Dim strMes As String = cmbMes.Text
        Try
            ' A 5-second connect timeout is appended, so an unreachable server ends in the error
            ' message below.
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC & ";Connect Timeout=5")
                Using cmdPrm As New SqlCommand("UPDATE RfcParametros SET RfcParametros_PeriodoMes = @Mes " & _
                                               "WHERE RfcParametros_ClaveParametros = @Clave", cnnBDRFC)
                    cmdPrm.Parameters.AddWithValue("@Mes", strMes)
                    cmdPrm.Parameters.AddWithValue("@Clave", "0001")
                    cnnBDRFC.Open()
                    cmdPrm.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al modificar período: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure modMesOpe keeps its old value and the form stays open.
            Exit Sub
        End Try

        ' modMesOpe is changed only after the database write succeeds, so the module value and the
        ' stored one stay in step.
        modMesOpe = strMes
        strTipo = "M"
        strActividad = "Modificación: Período, mes " & strMes
        Registra_seguridad()
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
