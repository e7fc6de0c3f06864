' Resets the invoicing kiosk screen, checks user input and reads catalog rows (concepts, cities,
' VAT rates, folio parameters, existing invoices) from SQL Server into form fields and labels.
' Each reader points a shared connection at modstrcnnBDRFC, opens it, runs one SELECT, copies
' columns by position into form or module variables, and closes and disposes everything in
' Finally. Most readers clear bolExisteRegistro first and set it only after a row is read, so
' callers check that flag right after the call, before another reader resets it. The validators
' put MsgErr texts into ErrorProv, so Msg_Error must have filled MsgErr before any of them runs.
Option Strict Off
Option Explicit On

Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form
#Region "Declarar Variables"

    ''' <summary>
    ''' Puts the screen back to an empty invoice: clears client, concept and total fields, sets the
    ''' billing date and ends with Habilita_Imprimir, which sees the cleared state.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        cmbForPag.SelectedIndex = 0
        cmbMetPag.SelectedIndex = 0
        txtCtaPag.Text = ""
        btnRfc.Enabled = True
        strSfg = "0"
        fraAddenda.Visible = False
        txtSku.Text = ""
        cmbSoc.SelectedIndex = 0
        cmbDiv.SelectedIndex = 0

        chkPdfXml()
        txtCli.Text = ""
        txtClaveRfc.Text = ""
        chkRfc.Checked = False
        lblNombre.Text = ""
        lblDireccion.Text = ""
        lblColonia.Text = ""
        lblCiudad.Text = ""
        lblPorcIva.Text = ""
        ' mFeSer is assigned inside Try so that a failed read leaves the label blank instead of
        ' stopping the reset.
        Try
            lblFeSer.Text = mFeSer
        Catch ex As Exception
            lblFeSer.Text = ""
        End Try

        If Mid(mVecRfc, 6, 1) = "1" Then
            txtMsg.Visible = False
        Else
            txtMsg.Visible = False
        End If
        txtMsg.Text = modMensaje

        ' modMesOpe must hold a two-digit month to match, since the current month is padded (March
        ' becomes "03"); on a mismatch Cancelar runs and the rest of this reset still runs.
        If modMesOpe <> Format(Today.Month, "00").ToString Then
            MessageBox.Show("Mes fuera de período de facturación" & Chr(13) & "El mes actual de facturación es " & modMesOpe & Chr(13) & "No se permite facturar.  Modifique el mes.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cancelar()
        End If

        Rango_Fecha()
        Try
            ' Today's day and month are kept and the year comes from modAno.
            ' If modAno is not a valid year, the Catch falls back to today's date.
            dtpFecha.Value = DateSerial(CInt(modAno), Today.Month, Today.Day)
        Catch ex As Exception
            dtpFecha.Value = Today.Date
        End Try


        ' datFecVta keeps the date part only, and strFechaG is the same date as eight digits, with
        ' year first and month and day padded to two digits each.
        datFecVta = dtpFecha.Value.Date

        strFechaG = Format(datFecVta, "yyyyMMdd").ToString

        lblConsumoAnual.Text = ""
        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblTotal.Text = ""
        txtPropina.Text = ""
        ctxtFolio.Text = " "
        lblTicket.Text = ""
        lblReg.Text = ""
        txtMensaje.Visible = False
        lblMes.Text = modMesOpe

        ' The concept inputs are enabled again because a successful Leer_Concepto disables the
        ' concept key.
        txtClaveConcepto.Enabled = True
        txtCantidad.Enabled = True
        txtUnitario.Enabled = True

        txtClaveConcepto.Text = ""
        lblDescripcionConcepto.Text = ""
        lblNombre.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""

        ErrorProv.SetError(txtClaveConcepto, "")
        ErrorProv.SetError(txtCantidad, "")
        ErrorProv.SetError(txtUnitario, "")
        ErrorProv.SetError(txtPropina, "")
        ErrorProv.SetError(txtClaveRfc, "")
        ErrorProv.SetError(txtCli, "")
        txtSku.Enabled = False

        ' The payment method and form controls are hidden after being set to their first item
        ' above.
        cmbMetPag.Visible = False
        lblMetPag.Visible = False
        cmbForPag.Visible = False

        Habilita_Imprimir()

    End Sub

    Private Sub Proceso_claveCliente()

        ' Cleared before the lookup so that a True left by an earlier reader cannot make a missing
        ' RFC look found; Leer_Rfc decides the new value.
        bolExisteRegistro = False
        If Not Valida_Rfc() Then : Exit Sub : End If

        Leer_Rfc()

        If bolExisteRegistro Then
            txtClaveConcepto.Focus()
        Else
            MessageBox.Show("No existe el RFC  " & txtClaveRfc.Text & Chr(13) & Chr(13) & "Primero debe darse de alta en el sistema,para utilizar el Kiosco de Facturación." _
            , "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' On an unknown RFC the invoice in progress is cancelled and the RFC box is emptied
            ' and focused so the customer can type again.
            Proceso_cancelar()
            txtClaveRfc.Text = ""
            txtClaveRfc.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Looks up the concept typed in txtClaveConcepto. Column 0 is the key, 1 the description, 2
    ''' the unit price and 3 the unit, which falls back to "PZA" when it cannot be read as a string.
    ''' On success the key is locked and the price shown.
    ''' </summary>
    Private Sub Leer_Concepto()
        ' Set to True on every call, whether or not the concept exists.
        bolNuevoCardex = True
        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strConceptos = "SELECT * FROM rfcConceptos " & _
                    "WHERE rfcConceptos_ClaveConcepto = @ClaveConcepto"

            cmdConceptos = New SqlClient.SqlCommand(strConceptos, cnnBDRFC)
            ' The key is passed as a parameter, so quotes typed in the box stay part of the value.
            cmdConceptos.Parameters.AddWithValue("@ClaveConcepto", txtClaveConcepto.Text)
            dapConceptos.SelectCommand = New SqlClient.SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand.Parameters.AddWithValue("@ClaveConcepto", txtClaveConcepto.Text)
            darConceptos = cmdConceptos.ExecuteReader

            If darConceptos.HasRows = True Then
                If darConceptos.Read Then
                    ' A null key or description throws here; the outer Catch shows the message and
                    ' bolExisteRegistro stays False.
                    strClave = darConceptos.GetString(0).Trim
                    strDescripcion = darConceptos.GetString(1).Trim
                    decUnitario = darConceptos.GetDecimal(2)
                    Try : strUniX = darConceptos.GetString(3).Trim : Catch ex As Exception : strUniX = "PZA" : End Try

                    txtClaveConcepto.Enabled = False
                    txtCantidad.Enabled = True
                    txtUnitario.Enabled = True

                    lblDescripcionConcepto.Text = strDescripcion
                    ' Shown with thousands separators and two decimals, for example 1234.5 becomes
                    ' "1,234.50".
                    txtUnitario.Text = Format(decUnitario, "#,##0.00").ToString

                    ' The unit price can be edited only when modPrecioUni is "1"; any other value
                    ' locks it at the catalog price.
                    If modPrecioUni <> "1" Then : txtUnitario.Enabled = False : End If

                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdConceptos.Dispose()
            dapConceptos.Dispose()
            darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Reads the concept whose key is modClaveFacManual and keeps only its description (empty if
    ''' unreadable) and unit ("PZA" if unreadable). bolExisteRegistro is cleared and not set again,
    ''' so it does not report whether the row was found.
    ''' </summary>
    Private Sub Leer_Concepto2()

        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strConceptos = "SELECT * FROM rfcConceptos " & _
                    "WHERE rfcConceptos_ClaveConcepto = " & PreparaStr(modClaveFacManual)

            cmdConceptos = New SqlClient.SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand = New SqlClient.SqlCommand(strConceptos, cnnBDRFC)
            darConceptos = cmdConceptos.ExecuteReader

            If darConceptos.HasRows = True Then
                If darConceptos.Read Then
                    Try : strDesConX = darConceptos.GetString(1).Trim : Catch ex As Exception : strDesConX = "" : End Try

                    Try : strUniX = darConceptos.GetString(3).Trim : Catch ex As Exception : strUniX = "PZA" : End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdConceptos.Dispose()
            dapConceptos.Dispose()
            darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs whatever statement the caller placed in strDatos, so strDatos must be set first. Errors
    ''' are shown in a message box and not passed on, so the caller cannot tell whether the update
    ''' succeeded.
    ''' </summary>
    Private Sub Actualiza_Datos()

        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Checks concept key, quantity and unit price in that order and stops at the first failure;
    ''' only the key box gets focus. IsNumeric accepts formatted text such as "1,234.50", so the
    ''' price shown by Leer_Concepto passes.
    ''' </summary>
    Private Function Valida_RegistroConcepto() As Boolean

        If txtClaveConcepto.Text = "" Then
            'Inserta el error en Ok
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            txtClaveConcepto.Focus()
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        If Not IsNumeric(txtCantidad.Text) Then
            'Inserta el error en Ok
            Beep()
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtCantidad, "")
        End If

        If Not IsNumeric(txtUnitario.Text) Then
            'Inserta el error en Ok
            Beep()
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtUnitario, "")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Empties the concept entry line and hides the extension label.
    ''' </summary>
    Private Sub Inicializar_camposTxtConcepto()
        txtClaveConcepto.Clear()
        txtClaveConcepto.Text = ""
        lblDescripcionConcepto.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""
        lblExtension.Text = ""
        lblExtension.Visible = False

    End Sub
    ''' <summary>
    ''' Sets bolErrorConcepto for the caller. Order matters: the line-count limit is checked before
    ''' the key, and the catalog read must come before the existence check that follows it.
    ''' </summary>
    Private Sub Proceso_claveConcepto()

        bolErrorConcepto = False
        If Not Valida_MaxConcepto() Then
            bolErrorConcepto = True
            Exit Sub
        End If

        If Not Valida_ClaveConcepto() Then
            bolErrorConcepto = True
            Exit Sub
        End If

        Leer_Concepto()
        If Not Valida_ExisteConcepto() Then
            bolErrorConcepto = True
            ' When the concept is not found, quantity and price are disabled so no line can be
            ' entered without a valid concept.
            ActivarInactivar_CantidadUnitario(False)
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Reads the city keyed by strCveCiu into modCiu, modEdo and modPai from columns 1, 2 and 3;
    ''' each becomes empty when its column cannot be read.
    ''' </summary>
    Private Sub Leer_CiudadE()

        Try
            bolExisteRegistro = False
            cnnBDRfcCiu.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiu.Open()

            strCiudades = "SELECT * FROM RfcCiudades " & _
                          "WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(strCveCiu)

            cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDRfcCiu)
            dapCiudades.SelectCommand = New SqlClient.SqlCommand(strCiudades, cnnBDRfcCiu)
            darCiudades = cmdCiudades.ExecuteReader

            If darCiudades.HasRows = True Then
                If darCiudades.Read Then
                    Try : modCiu = darCiudades.GetString(1).Trim : Catch ex As Exception : modCiu = "" : End Try
                    Try : modEdo = darCiudades.GetString(2).Trim : Catch ex As Exception : modEdo = "" : End Try
                    Try : modPai = darCiudades.GetString(3).Trim : Catch ex As Exception : modPai = "" : End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
            cnnBDRfcCiu.Close()
            cnnBDRfcCiu.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the same row and fills the same fields as Leer_CiudadE.
    ''' </summary>
    Private Sub Leer_Ciudad()

        Try
            bolExisteRegistro = False
            cnnBDRfcCiu.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiu.Open()

            strCiudades = "SELECT * FROM RfcCiudades " & _
                          "WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(strCveCiu)

            cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDRfcCiu)
            dapCiudades.SelectCommand = New SqlClient.SqlCommand(strCiudades, cnnBDRfcCiu)
            darCiudades = cmdCiudades.ExecuteReader

            If darCiudades.HasRows = True Then
                If darCiudades.Read Then
                    Try : modCiu = darCiudades.GetString(1).Trim : Catch ex As Exception : modCiu = "" : End Try
                    Try : modEdo = darCiudades.GetString(2).Trim : Catch ex As Exception : modEdo = "" : End Try
                    Try : modPai = darCiudades.GetString(3).Trim : Catch ex As Exception : modPai = "" : End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
            cnnBDRfcCiu.Close()
            cnnBDRfcCiu.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the client's city keyed by strCveCiu into the mCli fields and shows "city, state" in
    ''' lblCiudad. The label is cleared first so a failed lookup leaves it blank.
    ''' </summary>
    Private Sub Leer_CiudadCli()

        Try
            lblCiudad.Text = ""
            bolExisteRegistro = False
            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC
            cnnBDRFCciudad.Open()

            strCiudades = "SELECT * FROM RfcCiudades " & _
                          "WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(strCveCiu)

            cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDRFCciudad)
            dapCiudades.SelectCommand = New SqlClient.SqlCommand(strCiudades, cnnBDRFCciudad)
            darCiudades = cmdCiudades.ExecuteReader

            If darCiudades.HasRows = True Then
                If darCiudades.Read Then
                    Try : lblCiudad.Text = darCiudades.GetString(1).Trim + ", " + darCiudades.GetString(2).Trim : Catch ex As Exception : lblCiudad.Text = "" : End Try

                    Try : mCliCiu = darCiudades.GetString(1).Trim : Catch ex As Exception : mCliCiu = "" : End Try
                    Try : mCliEdo = darCiudades.GetString(2).Trim : Catch ex As Exception : mCliEdo = "" : End Try
                    Try : mCliPai = darCiudades.GetString(3).Trim : Catch ex As Exception : mCliPai = "" : End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
            cnnBDRFCciudad.Close()
            cnnBDRFCciudad.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the VAT rate keyed by strClaveIva; column 1 holds the rate as a percent number. For 16
    ''' the label shows "16.00%" (divided by 100, then the percent format multiplies by 100), and
    ''' decPorcIva keeps 16. An unreadable rate becomes "0" and shows "0.00%".
    ''' </summary>
    Private Sub Leer_Iva()

        Try
            bolExisteRegistro = False
            cnnBDRFCiva.ConnectionString = modstrcnnBDRFC
            cnnBDRFCiva.Open()

            strIvas = "SELECT * FROM RfcIvas " & _
                      "WHERE RfcIvas_ClaveIva = " & PreparaStr(strClaveIva)

            cmdIvas = New SqlClient.SqlCommand(strIvas, cnnBDRFCiva)
            dapIvas.SelectCommand = New SqlClient.SqlCommand(strIvas, cnnBDRFCiva)
            darIvas = cmdIvas.ExecuteReader

            If darIvas.HasRows = True Then
                If darIvas.Read Then
                    Try : strPorcIva = darIvas.GetDecimal(1) : Catch ex As Exception : strPorcIva = "0" : End Try
                    lblPorcIva.Text = Format(CDec(strPorcIva) / 100, "#0.00%")
                    decPorcIva = CDec(strPorcIva)
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            darIvas.Close()
            cnnBDRFCiva.Close()
            cnnBDRFCiva.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the next invoice number from parameter column 2 plus one, padded with zeros to
    ''' modintDigFac digits. With a stored 41 and six digits the result is "000042". It then checks
    ''' through Leer_Factura that this number is not already used, and takes column 3 plus one as
    ''' the next reference.
    ''' </summary>
    Private Sub Leer_FolioInterno()
        'Leer Parametros
        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strParametros = "SELECT * FROM RfcParametros " & _
                    "WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClaveParametros.ToString)

            cmdParametros = New SqlClient.SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand = New SqlClient.SqlCommand(strParametros, cnnBDRFC)
            darParametros = cmdParametros.ExecuteReader
            If darParametros.HasRows = True Then
                If darParametros.Read Then
                    Try
                        intFolio = CInt(CStr(darParametros.GetInt32(2) + 1))
                        ' A folio longer than the configured width widens it to 8, and since
                        ' modintDigFac is not local the new width holds for later calls; a folio
                        ' longer than 8 digits gives StrDup a negative count, which throws, and
                        ' the inner Catch blanks the folio.
                        If Len(intFolio.ToString) > modintDigFac Then
                            modintDigFac = 8
                        End If
                        strFolio = StrDup(modintDigFac - Len(intFolio.ToString), "0") & intFolio.ToString

                        mFeFol = CInt(strFolio).ToString.Trim
                        lblFactura.Text = strFolio
                        lblFeSer.Text = mFeSer

                        Leer_Factura()
                        ' bolFac is set by Leer_Factura; when the number already exists the
                        ' invoice is cancelled and the user is told to change the folio in the
                        ' parameters.
                        If bolFac Then
                            MessageBox.Show("El número de factura " + lblFactura.Text + " ya existe " + Chr(13) + "Modifique el folio en Parámetros  ", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Cancelar()
                        End If
                    Catch ex As Exception
                        lblFactura.Text = ""
                    End Try

                    bolRef = False
                    Try
                        lblReferencia.Text = CStr(darParametros.GetInt32(3) + 1)
                    Catch ex As Exception
                        lblReferencia.Text = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            lblFactura.Text = ""
            lblReferencia.Text = ""
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdParametros.Dispose()
            dapParametros.Dispose()
            If darParametros IsNot Nothing Then darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try


        ' The folio is taken again from the label, so after any failure strFolio and mFeFol are
        ' empty, and on success mFeFol holds the padded number instead of the unpadded one set
        ' above.
        strFolio = lblFactura.Text.Trim

        mFeFol = strFolio
    End Sub

    ''' <summary>
    ''' Only checks that a client name is shown, which happens once a client has been read.
    ''' </summary>
    Private Function ValidaCampos() As Boolean

        If lblNombre.Text = "" Then
            Beep()
            ErrorProv.SetError(lblNombre, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(lblNombre, "")
        End If

        Return True

    End Function

    ''' <summary>
    ''' intMensaje 1 asks for confirmation and leaves the answer in respuesta; 2 only warns and
    ''' leaves respuesta unchanged; other values show nothing.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                respuesta = MessageBox.Show("Confirmar para cancelar?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Select
    End Sub
    ''' <summary>
    ''' Fills MsgErr entries 0 to 9, the texts the validators pass to ErrorProv; it must run before
    ''' any of them.
    ''' </summary>
    Private Sub Msg_Error()
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
        MsgErr(8) = "No existe la clave de concepto"
        MsgErr(9) = "Está al máximo de registros"
    End Sub

    ''' <summary>
    ''' Only checks that an RFC was typed; whether it exists is decided later by Leer_Rfc.
    ''' </summary>
    Private Function Valida_Rfc() As Boolean

        If txtClaveRfc.Text = "" Then
            'Inserta el error en Ok
            Beep()
            ErrorProv.SetError(txtClaveRfc, MsgErr(0))
            txtClaveRfc.Focus()
            Return False
        Else
            ErrorProv.SetError(txtClaveRfc, "")
        End If

        Return True
    End Function

    ''' <summary>
    ''' The caller must set strTipo and strActividad before calling, since they are copied together
    ''' with the signed-in user into claRegSeg.
    ''' </summary>
    Private Sub Registra_seguridad()

        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()

    End Sub

    ''' <summary>
    ''' davCardex.Count is the number of lines already on the invoice; when it equals
    ''' modRegPorFactura no more may be added. With a limit of 10, the tenth line is allowed and the
    ''' eleventh is blocked.
    ''' </summary>
    Private Function Valida_MaxConcepto() As Boolean
        intReg = davCardex.Count.ToString

        If intReg = modRegPorFactura Then
            'Inserta el error en Ok
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(9))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If

        Return True

    End Function
    ''' <summary>
    ''' Returns False when a type "F" invoice already carries this ticket's note folio, meaning the
    ''' ticket was already invoiced. The X fields then hold that invoice's number, date, name and
    ''' total. Returns True when no row matches, and False when the query fails.
    ''' </summary>
    Private Function Valida_Nota() As Boolean

        ' A non-numeric mFolX becomes 0, so the query then searches for note folio "0".
        Try : intFolNotaX = CInt(mFolX) : Catch ex As Exception : intFolNotaX = 0 : End Try

        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            ' Ordering by invoice number makes the first row read the lowest matching invoice.
            strCdx = "SELECT * FROM vwRfcFacturas " & _
                     "WHERE aTipo = " & PreparaStr("F") & _
                     " AND aFolioNota = " & PreparaStr(CStr(intFolNotaX)) & _
                     " ORDER BY aFactura"

            cmdCdx = New SqlClient.SqlCommand(strCdx, cnnBDRFC)
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDRFC)
            darCdx = cmdCdx.ExecuteReader

            If darCdx.HasRows = True Then
                If darCdx.Read Then
                    ' Columns 0, 1, 3 and 8 hold the invoice number, date, name and total; each
                    ' falls back to 0, today or empty when unreadable.
                    Try : intFactX = darCdx.GetInt32(0) : Catch ex As Exception : intFactX = 0 : End Try
                    Try : datFechX = darCdx.GetDateTime(1) : Catch ex As Exception : datFechX = Today.Date.ToShortDateString : End Try
                    Try : strNombX = darCdx.GetString(3).Trim : Catch ex As Exception : strNombX = "" : End Try
                    Try : decTotaX = darCdx.GetDecimal(8) : Catch ex As Exception : decTotaX = 0 : End Try

                    Finalizar_Rfc()
                    Return False
                Else
                    Finalizar_Rfc()
                    Return False
                End If
            Else
                Finalizar_Rfc()
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            Finalizar_Rfc()
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Closes the objects used by Valida_Nota; that function calls it on each return path because
    ''' it has no Finally block.
    ''' </summary>
    Private Sub Finalizar_Rfc()
        cmdCdx.Dispose()
        dapCdx.Dispose()
        darCdx.Close()
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()
    End Sub

#End Region
End Class
