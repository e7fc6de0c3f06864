' Resets the invoice-capture form to a fresh income-invoice state and provides the database reads
' and writes used while entering a customer, concept lines and city. Inicializar_camposTxt clears
' fields, sets defaults, enables or hides controls from single-character flags in mVecRfc, checks
' the operating month against today and deletes leftover CFDI and QR files; it can close the form.
' Proceso_claveCliente and Proceso_claveConcepto validate first, then call readers that fill
' shared form fields and set bolExisteRegistro, which the callers test afterwards. Each lookup
' reader sets its connection string, opens, reads at most one row, then closes and disposes in
' Finally. The Actualiza_ routines execute SQL that the caller has already placed in strDatos or
' dapFacturas.InsertCommand.
Imports System.Data.SqlClient

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

#Region "Procedimientos"

    ''' <summary>
    ''' Puts every header, concept and total field back to its starting value for a new income
    ''' invoice ("F" movement, "I" voucher type). If the operating month does not match the current
    ''' month, it exits early after closing the form, so the later resets and file deletions are
    ''' skipped.
    ''' </summary>
    Private Sub Inicializar_camposTxt()

        ' Disabling the date picker here is what makes the month check further down apply on this
        ' path.
        dtpFecha.Enabled = False

        strLocPdv = "1"
        strCreCon = "0"

        mResico = 0

        txtDsc.Text = ""
        decDsc = 0
        chkNomTim.Checked = False

        strNumEve = ""
        strLocEve = "0"

        ErrorProv.SetError(txtEve, "")
        lblEve.Visible = False
        txtEve.Text = ""
        txtEve.Visible = False

        cmbLoc.Enabled = True

        mMulTkt = "0"
        mMul = 0
        mDavTkt = New DataView

        ' Index 1 requires cmbLoc to hold at least two items, otherwise assigning SelectedIndex
        ' throws.
        cmbLoc.SelectedIndex = 1
        strTaxId = ""
        strPaiSat = ""
        mNomPaiSat = ""
        strLoc = "1"
        ' Mid is 1-based and returns an empty string when mVecRfc is shorter than the position, so
        ' a short flag string reads as every flag being off.
        If Mid(mVecRfc, 49, 1) = "1" Then cmbLoc.Enabled = True

        mRe = 0
        ctxtFolio.Enabled = True

        dtpFecOpe.Enabled = True

        strClaveConcepto = txtClaveConcepto.Text
        mdecDsc = 0
        mBolNotaDeCredito = False
        ' Called after mBolNotaDeCredito is cleared, so the title shown is the one for invoice
        ' mode.
        Asigna_TituloFactura_NotaCredito()

        'Activa / Desactiva Razon Social 5000
        mbol5000 = False
        ' Flag position 45 decides whether the system selector can be changed.
        If Mid(mVecRfc, 45, 1) = "1" Then
            cmbSistema.Enabled = True
        Else
            cmbSistema.Enabled = False
        End If

        mIne = 0
        mMsgIne = ""
        btnIne.ForeColor = Color.Black

        cmbForPag.SelectedIndex = 0
        mMetPagDes = "01 Efectivo"
        cmbForPag.SelectedIndex = 0
        cmbMetPag.SelectedIndex = 0

        cmbRegFis.SelectedIndex = 0

        cmbTipRel.SelectedIndex = 0
        cmbTipRel.Visible = True
        ToolTip1.SetToolTip(Me.txtFacCxc, "Factura relacionada")

        bolCalcular = 0
        cmbTipFac.Visible = False
        dtpFecEmisor.Visible = False
        dtpFecEmisor.Value = Now.Date
        cmbTipFac.SelectedIndex = 0
        mBolSoloEmail = 0

        LblIvaTit.Text = "Iva"
        lblTotalTit.Text = "Total "
        lblImporteTexto.Text = ""
        lblTotalTit.ForeColor = Color.Black

        lblRetIsr.Text = ""
        lblRetIva.Text = ""

        lblCopia.Text = ""
        lblMail.Text = ""

        txtEma.Text = ""
        txtEmaCC.Text = ""

        txtEma.Text = ""
        ' Flag position 30 decides whether both email boxes, this one and the CC box, accept
        ' input.
        If Mid(mVecRfc, 30, 1) = "1" Then
            txtEma.Enabled = True
        Else
            txtEma.Enabled = False
        End If

        txtEmaCC.Text = ""
        If Mid(mVecRfc, 30, 1) = "1" Then
            txtEmaCC.Enabled = True
        Else
            txtEmaCC.Enabled = False
        End If

        dtpFecOpe.Value = Today.Date
        txtFacCxc.Text = ""
        lblSer.Text = ""

        fraFactura.Visible = True

        mBolNotaDeCredito = False
        ToolTip1.SetToolTip(Me.txtFacCxc, "Factura relacionada de anticipo")
        ' These three values together put the form in income-voucher mode; the tooltip set just
        ' above is the one left in place.
        strTipMov = "F"
        strTipoDeComprobante = "I"
        mTipoDeComprobante = "I  Ingreso"

        btnCmbForPag.Visible = False
        btnCmbMetPag.Visible = False

        ' The visibility assignments that follow run after this call, so they are the values that
        ' remain.
        Inicializa_Combos()
        cmbForPag.Visible = False
        cmbMetPag.Visible = True

        strSfg = "0"

        fraAddenda.Visible = False
        cmbSoc.SelectedIndex = 0
        cmbDiv.SelectedIndex = 0

        chkPdfXml()

        txtCli.Text = ""
        txtClaveRfc.Text = ""

        ' chkRfc ends checked and hidden only when flags 1 and 8 are both not "1" and flag 25 is
        ' "1"; every other combination leaves it unchecked. Nothing in this method makes it
        ' visible again, so once hidden it stays hidden across resets.
        If Mid(mVecRfc, 1, 1) <> "1" Then
            If Mid(mVecRfc, 8, 1) <> "1" Then 'Pdv
                If Mid(mVecRfc, 25, 1) = "1" Then 'Chk Not Rfc
                    chkRfc.Checked = True
                    chkRfc.Visible = False
                Else
                    chkRfc.Checked = False
                End If
            Else
                chkRfc.Checked = False
            End If
        Else
            chkRfc.Checked = False
        End If
        lblNombre.Text = ""

        txtCtaPag.Text = ""
        txtCtaPag.Enabled = False
        txtForPag.Enabled = False
        txtMetPag.Enabled = False
        cmbForPag.Enabled = False
        cmbMetPag.Enabled = False
        btnCmbForPag.Visible = False
        btnCmbMetPag.Visible = False
        Inicializa_Combos()
        lblDireccion.Text = ""
        lblColonia.Text = ""
        lblCiudad.Text = ""
        lblPorcIva.Text = ""

        If Mid(mVecRfc, 6, 1) = "1" Then
            txtMsg.Visible = True
        Else
            txtMsg.Visible = False
        End If

        ' When an INE message is present it is placed before the general message, separated by two
        ' spaces.
        If mMsgIne = "" Then
            txtMsg.Text = modMensaje
        Else
            txtMsg.Text = mMsgIne & "  " & modMensaje
        End If

        ' Format(Today.Month, "00") gives a two-digit month, so modMesOpe has to be two digits as
        ' well. Example: in March with modMesOpe "02", "03" <> "02", so the error is shown, the
        ' form closes and the rest of the reset does not run.
        If dtpFecha.Enabled = False Then
            Dim strMesActual As String = ""
            strMesActual = Format(Today.Month, "00").ToString()
            If modMesOpe <> strMesActual Then
                Logger.Show("Mes fuera de período de facturación" & Chr(13) & "El mes actual de facturación es " & modMesOpe & Chr(13) & "No se permite facturar.  Modifique el mes.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If
        End If

        Rango_Fecha()
        ' CInt throws on a non-numeric modAno, and the picker throws when the date falls outside
        ' its MinDate/MaxDate; both cases fall back to today. DateSerial itself rolls an invalid
        ' day forward, so 29 Feb with year 2023 becomes 1 Mar 2023 rather than failing.
        Try
            ' Today's day and month with modAno as the year; if that fails, today's date.
            dtpFecha.Value = DateSerial(CInt(modAno), Today.Month, Today.Day)
        Catch ex As Exception
            dtpFecha.Value = Today.Date
        End Try

        ' The date is taken back from the picker's text through CDate, so it parses with the
        ' current culture. Example: 15 Mar 2024 becomes "20240315".
        strFechaG = Format(CDate(dtpFecha.Text), "yyyyMMdd").ToString()

        lblConsumoAnual.Text = ""

        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblTotal.Text = ""
        txtPropina.Text = ""

        ctxtFolio.Text = " "

        lblReg.Text = ""
        txtMensaje.Text = ""
        txtMensaje.Visible = False

        lblMes.Text = modMesOpe

        txtClaveConcepto.Enabled = True
        If Mid(mVecRfc, 36, 1) = "1" Then
            txtDescripcionConcepto.Enabled = True
        Else
            txtDescripcionConcepto.Enabled = False
        End If
        txtCantidad.Enabled = True
        txtUnitario.Enabled = True

        txtClaveConcepto.Text = ""
        txtDescripcionConcepto.Text = ""
        lblUnidad.Text = ""

        lblNombre.Text = ""
        txtCtaPag.Text = ""
        txtCtaPag.Enabled = False
        txtForPag.Enabled = False
        txtMetPag.Enabled = False
        cmbForPag.Enabled = False
        cmbMetPag.Enabled = False
        btnCmbForPag.Visible = False
        btnCmbMetPag.Visible = False
        Inicializa_Combos()
        txtCantidad.Text = ""
        txtUnitario.Text = ""

        ' The exchange rate is shown with four decimals, e.g. 17.5 becomes "17.5000".
        txtTca.Text = Format(modTca, "###0.0000")

        ErrorProv.SetError(txtClaveConcepto, "")
        ErrorProv.SetError(txtCantidad, "")
        ErrorProv.SetError(txtUnitario, "")
        ErrorProv.SetError(txtPropina, "")

        ErrorProv.SetError(txtClaveRfc, "")
        ErrorProv.SetError(txtCli, "")

        ' Kill raises an error when no file matches, so each deletion has its own Try. That way a
        ' missing file does not stop the deletions after it.
        Try
            Kill(mPathCfd & "xmlCompleto.xml")
        Catch ex As Exception
        End Try

        Try
            Kill(mPathCfd & "Cfdi.xml")
        Catch ex As Exception
        End Try

        Try
            Kill(mPathCfd & "CompIne.xml")
        Catch ex As Exception

        End Try

        Try
            Kill(mPathCfd & "CFDINoTimbrado.xml")
        Catch ex As Exception
        End Try

        Try
            Kill(mPathCfd & "CFDITimbrado.xml")
        Catch ex As Exception
        End Try

        Try
            ' The QR image lives under modPathBmp, not under the CFDI folder used above.
            Kill(modPathBmp & "QRcfdi.jpg")
        Catch ex As Exception
        End Try

        LblEmp.Visible = False
        LblEmp2.Visible = False

    End Sub

    ''' <summary>
    ''' Clearing bolExisteRegistro first keeps a true value left by an earlier lookup from passing
    ''' this check. If Valida_Rfc fails, the method returns without any message of its own;
    ''' otherwise Leer_Rfc decides the outcome through the same flag.
    ''' </summary>
    Private Sub Proceso_claveCliente()

        bolExisteRegistro = 0

        If Not Valida_Rfc() Then Exit Sub

        Leer_Rfc()

        If bolExisteRegistro Then
            ActivarInactivar_Cancelar(True)
            txtClaveConcepto.Focus()
        Else
            ' An unknown RFC is reported and the whole capture is cancelled, not only the customer
            ' field.
            Logger.Show("No existe el Rfc...", "Status...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Proceso_cancelar()
        End If

    End Sub

    ''' <summary>
    ''' Looks up the concept typed in txtClaveConcepto and loads its description, unit price and
    ''' unit into the entry controls. Columns are read by ordinal from SELECT *, so the table's
    ''' column order matters. Columns 0 to 3 have no individual guard: a NULL or a type mismatch
    ''' there jumps to the outer Catch, which shows the message and leaves bolExisteRegistro False.
    ''' </summary>
    Private Sub Leer_Concepto()

        bolNuevoCardex = True

        ' These are cleared before the query so that a failed lookup does not leave the SAT values
        ' of the previous concept.
        strCveSat = ""
        strUniSat = ""
        strCveSatDes = ""
        strUniSatDes = ""

        Try

            bolExisteRegistro = False

            ' The connection is disposed in Finally, so the string, with a 5-second connect
            ' timeout, is set again before every Open.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()

            strConceptos = "SELECT * FROM rfcConceptos WHERE rfcConceptos_ClaveConcepto = @ClaveConcepto"

            cmdConceptos = New SqlCommand(strConceptos, cnnBDRFC)
            cmdConceptos.Parameters.AddWithValue("@ClaveConcepto", txtClaveConcepto.Text)
            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand.Parameters.AddWithValue("@ClaveConcepto", txtClaveConcepto.Text)

            darConceptos = cmdConceptos.ExecuteReader()

            ' Only the first matching row is used; duplicate keys beyond it are ignored.
            If darConceptos.HasRows Then

                If darConceptos.Read() Then

                    strClave = darConceptos.GetString(0).Trim
                    strDescripcion = darConceptos.GetString(1).Trim
                    decUnitario = darConceptos.GetDecimal(2)
                    strUnidad = darConceptos.GetString(3).Trim

                    txtClaveConcepto.Enabled = False
                    If Mid(mVecRfc, 36, 1) = "1" Then
                        txtDescripcionConcepto.Enabled = True
                    Else
                        txtDescripcionConcepto.Enabled = False
                    End If
                    txtCantidad.Enabled = True
                    txtUnitario.Enabled = True

                    txtDescripcionConcepto.Text = strDescripcion
                    lblUnidad.Text = strUnidad
                    ' Shown with thousands separators and two decimals, e.g. 1234.5 becomes
                    ' "1,234.50".
                    txtUnitario.Text = Format(decUnitario, "#,##0.00").ToString()

                    ' The catalog price can be edited only when modPrecioUni is "1"; otherwise it
                    ' is locked to the value just loaded.
                    If modPrecioUni <> "1" Then txtUnitario.Enabled = False

                    ' The columns from 4 to 8 are optional. GetString throws on DBNull, so each
                    ' one falls back to an empty string on its own without cancelling the lookup.
                    Try
                        strCveSat = darConceptos.GetString(4).Trim
                    Catch ex As Exception
                        strCveSat = ""
                    End Try
                    Try
                        strUniSat = darConceptos.GetString(5).Trim
                    Catch ex As Exception
                        strUniSat = ""
                    End Try
                    Try
                        strCtaPred = darConceptos.GetString(6).Trim
                    Catch ex As Exception
                        strCtaPred = ""
                    End Try

                    Try
                        strCveSatDes = darConceptos.GetString(7).Trim
                    Catch ex As Exception
                        strCveSatDes = ""
                    End Try
                    Try
                        strUniSatDes = darConceptos.GetString(8).Trim
                    Catch ex As Exception
                        strUniSatDes = ""
                    End Try

                    bolExisteRegistro = True

                End If
            End If

        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Runs on both success and failure, so the connection field is closed and ready for
            ' the next reader even after an error.
            If cmdConceptos IsNot Nothing Then cmdConceptos.Dispose()
            dapConceptos.Dispose()
            If darConceptos IsNot Nothing Then darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same concept query but keyed by strCveEmi (Nothing is sent as an empty string). It
    ''' fills only strDes and the SAT and account fields and changes no controls. Every column here,
    ''' including the description, is guarded separately.
    ''' </summary>
    Private Sub Leer_Concepto0001()
        bolNuevoCardex = True

        strCveSat = ""
        strUniSat = ""
        strCveSatDes = ""
        strUniSatDes = ""

        Try
            bolExisteRegistro = False

            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()

            strConceptos = "SELECT * FROM rfcConceptos WHERE rfcConceptos_ClaveConcepto = @ClaveConcepto"

            cmdConceptos = New SqlCommand(strConceptos, cnnBDRFC)
            cmdConceptos.Parameters.AddWithValue("@ClaveConcepto", If(strCveEmi, ""))
            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand.Parameters.AddWithValue("@ClaveConcepto", If(strCveEmi, ""))

            darConceptos = cmdConceptos.ExecuteReader()

            If darConceptos.HasRows Then

                If darConceptos.Read() Then

                    Try
                        strDes = darConceptos.GetString(1).Trim
                    Catch ex As Exception
                        strDes = ""
                    End Try

                    Try
                        strCveSat = darConceptos.GetString(4).Trim
                    Catch ex As Exception
                        strCveSat = ""
                    End Try
                    Try
                        strUniSat = darConceptos.GetString(5).Trim
                    Catch ex As Exception
                        strUniSat = ""
                    End Try
                    Try
                        strCtaPred = darConceptos.GetString(6).Trim
                    Catch ex As Exception
                        strCtaPred = ""
                    End Try
                    Try
                        strCveSatDes = darConceptos.GetString(7).Trim
                    Catch ex As Exception
                        strCveSatDes = ""
                    End Try
                    Try
                        strUniSatDes = darConceptos.GetString(8).Trim
                    Catch ex As Exception
                        strUniSatDes = ""
                    End Try

                    bolExisteRegistro = True

                End If
            End If
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdConceptos.Dispose()
            dapConceptos.Dispose()
            If darConceptos IsNot Nothing Then darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the statement already placed in strDatos against the RFC database. Errors are shown but
    ''' not rethrown, so the caller continues without knowing whether the write took effect.
    ''' </summary>
    Private Sub Actualiza_Datos()


        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            Logger.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same as Actualiza_Datos, but against the point-of-sale database, and a failure is not
    ''' reported in any way.
    ''' </summary>
    Private Sub Actualiza_DatosPdv()

        Try
            cnnBDPdv.ConnectionString = modstrcnnBDPdv & ";Connect Timeout=5"
            cnnBDPdv.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDPdv)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            cmdDatos.Dispose()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Executes dapFacturas.InsertCommand as it stands, so its connection must already be open and
    ''' its parameters already set by the caller. cmdDatos refers to that same command object, so
    ''' the Finally disposes the adapter's InsertCommand.
    ''' </summary>
    Private Sub Actualiza_DatosCdx()

        Try
            cmdDatos = dapFacturas.InsertCommand
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            Logger.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Checks the concept line in this order: key, description, numeric quantity, numeric price,
    ''' unit. It stops at the first failure, marks the control with ErrorProv and clears the mark on
    ''' each check that passes. An empty description is marked on txtClaveConcepto. IsNumeric
    ''' rejects empty text, so a blank quantity fails.
    ''' </summary>
    Private Function Valida_RegistroConcepto() As Boolean

        If txtClaveConcepto.Text = "" Then


            If mMet = 0 And mMet = 0 Then Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            txtClaveConcepto.Focus()
            Return False
        End If
        ErrorProv.SetError(txtClaveConcepto, "")

        If txtDescripcionConcepto.Text = "" Then


            If mMet = 0 And mMet = 0 Then Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            txtClaveConcepto.Focus()
            Return False
        End If
        ErrorProv.SetError(txtClaveConcepto, "")

        If Not IsNumeric(txtCantidad.Text) Then
            If mMet = 0 And mMet = 0 Then Beep()
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Return False
        End If
        ErrorProv.SetError(txtCantidad, "")

        If Not IsNumeric(txtUnitario.Text) Then


            If mMet = 0 And mMet = 0 Then Beep()
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Return False
        End If
        ErrorProv.SetError(txtUnitario, "")

        If lblUnidad.Text = "" Then

            If mMet = 0 Then Beep()
            ErrorProv.SetError(lblUnidad, MsgErr(0))
            txtClaveConcepto.Focus()
            Return False
        End If
        ErrorProv.SetError(lblUnidad, "")

        Return True
    End Function

    ''' <summary>
    ''' Clears only the concept entry row and hides the extension label; the invoice header and
    ''' totals stay as they are.
    ''' </summary>
    Private Sub Inicializar_camposTxtConcepto()

        txtClaveConcepto.Clear()
        txtClaveConcepto.Text = ""
        txtDescripcionConcepto.Text = ""
        lblUnidad.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""
        lblExtension.Text = ""
        lblExtension.Visible = False
    End Sub

    ''' <summary>
    ''' bolErrorConcepto is the result the caller reads: it is reset here and set True at whichever
    ''' step fails first. Leer_Concepto runs right before the existence check, so that check follows
    ''' the lookup for the current key.
    ''' </summary>
    Private Sub Proceso_claveConcepto()

        bolErrorConcepto = False

        'Validad concepto
        If Not Valida_MaxConcepto() Then
            bolErrorConcepto = True
            Exit Sub
        End If

        'Validad clave del concepto
        If Not Valida_ClaveConcepto() Then
            bolErrorConcepto = True
            Exit Sub
        End If

        'Existe el concepto
        Leer_Concepto()
        If Not Valida_ExisteConcepto() Then
            bolErrorConcepto = True
            ' With no valid concept, quantity and price are disabled so no line can be entered
            ' against it.
            ActivarInactivar_CantidadUnitario(False)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fills the customer's city, state and country from the city key strCveCiu. Columns 1, 2 and 3
    ''' are read in that order, and the label joins the first two, e.g. "Monterrey" and "Nuevo León"
    ''' give "Monterrey, Nuevo León". It uses its own connection field, cnnBDRFCciudad, with the RFC
    ''' connection string.
    ''' </summary>
    Private Sub Leer_Ciudad()


        Try
            ' Cleared before the query, so a key that is not found leaves the label blank.
            lblCiudad.Text = ""

            bolExisteRegistro = False

            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCciudad.Open()

            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"

            cmdCiudades = New SqlCommand(strCiudades, cnnBDRFCciudad)
            cmdCiudades.Parameters.AddWithValue("@ClaveCiudad", If(strCveCiu, ""))
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRFCciudad)
            dapCiudades.SelectCommand.Parameters.AddWithValue("@ClaveCiudad", If(strCveCiu, ""))

            darCiudades = cmdCiudades.ExecuteReader()

            If darCiudades.HasRows Then

                If darCiudades.Read() Then

                    Try
                        lblCiudad.Text = darCiudades.GetString(1).Trim & ", " & darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        lblCiudad.Text = ""
                    End Try
                    Try
                        mCliCiu = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        mCliCiu = ""
                    End Try
                    Try
                        mCliEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        mCliEdo = ""
                    End Try
                    Try
                        mCliPai = darCiudades.GetString(3).Trim
                    Catch ex As Exception
                        mCliPai = ""
                    End Try

                    ' Set only after a row has been read, so callers can tell a found city from a
                    ' miss or an error.
                    bolExisteRegistro = True

                End If
            End If

        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If cmdCiudades IsNot Nothing Then cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDRFCciudad.Close()
            cnnBDRFCciudad.Dispose()
        End Try
    End Sub

#End Region

End Class
