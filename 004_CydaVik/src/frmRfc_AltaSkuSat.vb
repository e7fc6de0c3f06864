Imports System.Data.SqlClient

''' <summary>
''' SKUs con su clave de producto y unidad del SAT (RfcSku: clave, descripción, clave SAT, unidad
''' SAT y tabla de iva), que el kiosco usa al facturar tickets por SKU. La lista muestra los SKUs
''' registrados; doble clic carga uno para modificarlo o borrarlo, y una clave nueva se da de alta.
''' Las claves SAT se eligen en los catálogos de productos y de unidades.
''' </summary>
Public Class frmRfc_AltaSkuSat

    ''' <summary>
    ''' True when Leer_Sku found the key. Proceso_grabar uses it to choose UPDATE over INSERT,
    ''' Proceso_borrar requires it, and the audit type A or M follows it.
    ''' </summary>
    Private bolExisteRegistro As Boolean

    Private Sub frmRfc_AltaSkuSat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid is loaded before Proceso_cancelar so that focus ends on the empty key box.
        Exhibe_grid()
        Proceso_cancelar()

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' If the query fails, the empty table is still bound, so the grid shows no rows instead of
    ''' stale data.
    ''' </summary>
    Private Sub Exhibe_grid()
        Dim datSku As New DataTable
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                Using dapSku As New SqlDataAdapter("SELECT RfcSku_Cve, RfcSku_Des, RfcSku_CveSat, RfcSku_UniSat, RfcSku_TabIva FROM RfcSku ORDER BY RfcSku_Cve", cnnBDRFC)
                    dapSku.Fill(datSku)
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        grdSku.DataSource = datSku
    End Sub

    Private Sub txtSku_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSku.KeyDown
        ' Down or Enter confirms the key; there is no TextChanged trigger here, because SKU keys
        ' have no fixed length.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Proceso_claveSku()
        End If
    End Sub

    Private Sub grdSku_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSku.CellDoubleClick
        ' A double click on the header row arrives with RowIndex -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        Dim drvSku As DataRowView = TryCast(grdSku.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If drvSku Is Nothing Then Exit Sub
        ' Clears the previous SKU and reopens the key box before the chosen key is put in it and
        ' read.
        Proceso_cancelar()
        txtSku.Text = drvSku("RfcSku_Cve").ToString.Trim
        Proceso_claveSku()
    End Sub

    Private Sub Proceso_claveSku()
        ' A blank key is rejected with a beep and an error mark, and the fields stay closed.
        If txtSku.Text.Trim = "" Then
            Beep()
            ErrorProv.SetError(txtSku, "Este campo requiere información")
            Exit Sub
        End If
        ErrorProv.SetError(txtSku, "")
        ' The fields open whether or not the key exists. A found key fills them for editing. An
        ' unknown key leaves them empty, as Proceso_cancelar left them, for a new SKU that will be
        ' inserted.
        Leer_Sku()
        txtSku.Enabled = False
        ActivarInactivar_controles(True)
        txtDes.Focus()
    End Sub

    Private Sub Leer_Sku()
        bolExisteRegistro = False
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                ' The column list fixes the positions read below: 1 description, 2 SAT product
                ' key, 3 SAT unit, 4 IVA table.
                Using cmdSku As New SqlCommand("SELECT RfcSku_Cve, RfcSku_Des, RfcSku_CveSat, RfcSku_UniSat, RfcSku_TabIva FROM RfcSku WHERE RfcSku_Cve = @Cve", cnnBDRFC)
                    cmdSku.Parameters.AddWithValue("@Cve", txtSku.Text.Trim)
                    cnnBDRFC.Open()
                    Using darSku As SqlDataReader = cmdSku.ExecuteReader()
                        If darSku.Read() Then
                            txtDes.Text = Texto(darSku, 1)
                            txtCveSat.Text = Texto(darSku, 2)
                            txtUniSat.Text = Texto(darSku, 3)
                            txtTabIva.Text = Texto(darSku, 4)
                            bolExisteRegistro = True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads any column type through GetValue and ToString, and returns "" for NULL, so the text
    ''' boxes never receive DBNull.
    ''' </summary>
    Private Shared Function Texto(ByVal darDatos As SqlDataReader, ByVal intCol As Integer) As String
        If darDatos.IsDBNull(intCol) Then Return ""
        Return darDatos.GetValue(intCol).ToString.Trim
    End Function

    Private Sub Proceso_grabar()
        ' All four data fields must be filled before any write; the key itself was checked in
        ' Proceso_claveSku.
        If Not ValidaCampos() Then Exit Sub

        Dim strSql As String
        ' The statement is chosen by whether the key was found when it was read: an existing SKU
        ' is updated, and a new key is inserted with all five columns.
        If bolExisteRegistro Then
            strSql = "UPDATE RfcSku SET RfcSku_Des = @Des, RfcSku_CveSat = @CveSat, RfcSku_UniSat = @UniSat, RfcSku_TabIva = @TabIva " & _
                     "WHERE RfcSku_Cve = @Cve"
        Else
            strSql = "INSERT INTO RfcSku (RfcSku_Cve, RfcSku_Des, RfcSku_CveSat, RfcSku_UniSat, RfcSku_TabIva) " & _
                     "VALUES (@Cve, @Des, @CveSat, @UniSat, @TabIva)"
        End If
        ' True tells Actualiza_datos to bind the four data parameters as well as @Cve. On failure
        ' the form keeps its data and nothing is logged.
        If Not Actualiza_datos(strSql, True) Then Exit Sub

        ' The audit type is "M" for a change and "A" for a new SKU, with the key and both SAT keys
        ' in the text.
        strTipo = If(bolExisteRegistro, "M", "A")
        strActividad = If(bolExisteRegistro, "Modificación: ", "Alta: ") & "Sku SAT, " & txtSku.Text.Trim & ", " & txtCveSat.Text.Trim & ", " & txtUniSat.Text.Trim
        Registra_seguridad()
        Beep()
        ' The grid is reloaded so a new or changed SKU shows up before the form is cleared.
        Exhibe_grid()
        Proceso_cancelar()
    End Sub

    Private Sub Proceso_borrar()
        ' Only a SKU loaded from the table can be deleted, and only after the user answers Yes.
        If Not bolExisteRegistro Then Exit Sub
        If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Exit Sub
        ' False, because the DELETE needs only the @Cve parameter.
        If Not Actualiza_datos("DELETE FROM RfcSku WHERE RfcSku_Cve = @Cve", False) Then Exit Sub

        strTipo = "B"
        ' The log uses the description still on screen, which is the value read from the table
        ' unless the user edited it before deleting.
        strActividad = "Baja: Sku SAT, " & txtSku.Text.Trim & ", " & txtDes.Text.Trim
        Registra_seguridad()
        Beep()
        Exhibe_grid()
        Proceso_cancelar()
    End Sub

    Private Function ValidaCampos() As Boolean
        ' The fields are checked in screen order. The first empty one gets the error mark and the
        ' focus, and fields before it have their marks cleared; fields after it keep whatever mark
        ' they had.
        For Each txtCampo As TextBox In New TextBox() {txtDes, txtCveSat, txtUniSat, txtTabIva}
            If txtCampo.Text.Trim = "" Then
                Beep()
                ErrorProv.SetError(txtCampo, "Este campo requiere información")
                txtCampo.Focus()
                Return False
            End If
            ErrorProv.SetError(txtCampo, "")
        Next
        Return True
    End Function

    Private Function Actualiza_datos(ByVal strSql As String, ByVal bolCampos As Boolean) As Boolean
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                Using cmdDatos As New SqlCommand(strSql, cnnBDRFC)
                    cmdDatos.Parameters.AddWithValue("@Cve", txtSku.Text.Trim)
                    If bolCampos Then
                        cmdDatos.Parameters.AddWithValue("@Des", txtDes.Text.Trim)
                        cmdDatos.Parameters.AddWithValue("@CveSat", txtCveSat.Text.Trim)
                        cmdDatos.Parameters.AddWithValue("@UniSat", txtUniSat.Text.Trim)
                        cmdDatos.Parameters.AddWithValue("@TabIva", txtTabIva.Text.Trim)
                    End If
                    cnnBDRFC.Open()
                    cmdDatos.ExecuteNonQuery()
                End Using
            End Using
            ' True means the command ran without an exception; callers log and clear the form only
            ' in that case.
            Return True
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the form to key-entry mode: all boxes empty, data fields and buttons closed, and the
    ''' key box open with focus.
    ''' </summary>
    Private Sub Proceso_cancelar()
        bolExisteRegistro = False
        txtSku.Clear()
        txtDes.Clear()
        txtCveSat.Clear()
        txtUniSat.Clear()
        txtTabIva.Clear()
        ActivarInactivar_controles(False)
        txtSku.Enabled = True
        txtSku.Focus()
    End Sub

    ''' <summary>
    ''' Opens or closes the four data fields, the Save, New and Delete buttons, and the two catalog
    ''' buttons together. The key box is handled by the callers.
    ''' </summary>
    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        txtDes.Enabled = bolValor
        txtCveSat.Enabled = bolValor
        txtUniSat.Enabled = bolValor
        txtTabIva.Enabled = bolValor
        GuardarToolStripButton.Enabled = bolValor
        NuevoToolStripButton.Enabled = bolValor
        BorrarToolStripButton.Enabled = bolValor
        ClaveSatToolStripButton.Enabled = bolValor
        UnidadSatToolStripButton.Enabled = bolValor
    End Sub

    Private Sub ClaveSatToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClaveSatToolStripButton.Click
        Dim frmCat As New frmRfc_ConsultarCatProdSat
        frmCat.ShowDialog()
        frmCat.Dispose()
        ' The product catalog form leaves the chosen key in mClave; an empty value keeps what was
        ' already in the box.
        If mClave <> "" Then txtCveSat.Text = mClave
        txtCveSat.Focus()
    End Sub

    Private Sub UnidadSatToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnidadSatToolStripButton.Click
        Dim frmCat As New frmRfc_ConsultarCatUnidSat
        frmCat.ShowDialog()
        frmCat.Dispose()
        ' Same convention as the product catalog: the unit catalog returns its choice in mClave.
        If mClave <> "" Then txtUniSat.Text = mClave
        txtUniSat.Focus()
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Proceso_grabar()
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        Proceso_borrar()
    End Sub

End Class
