' Reads customer and invoice-concept records from the RfcClientes and rfcConceptos tables over the
' shared cnnBDRFC connection, and copies them into module fields and controls of the kiosk
' invoicing form. Proceso_claveCliente validates the typed RFC and calls Leer_Rfc. It then uses
' the bolExisteRegistro flag that Leer_Rfc sets to either open concept entry or cancel. Leer_Cli
' does the same copy but finds the customer by customer key. Each lookup assigns the connection
' string, opens the connection, reads only the first matching row by column position, and closes
' and disposes the connection in its Finally block. Inicializar_camposTxt and
' Inicializar_camposTxtConcepto reset the form, and Valida_RegistroConcepto checks the concept
' line fields.
Imports System.Data.SqlClient
Imports AlroNo.Module1
Imports System.IO.Directory
Imports Microsoft.Win32
Imports System.Management

Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

#Region "Metodos"
    ''' <summary>
    ''' Looks up the customer whose RFC is typed in txtClaveRfc and copies the first matching
    ''' RfcClientes row into module fields and labels. bolExisteRegistro becomes True only after the
    ''' whole row is copied. If no row matches, or an exception reaches the outer Catch, the flag
    ''' stays False and the error text is shown in a message box.
    ''' </summary>
    Private Sub Leer_Rfc()
        mCliRfc = ""
        strAddenda = ""
        Try
            bolExisteRegistro = False

            ' The connection string is assigned again before each Open, because the Finally block
            ' closes and disposes the shared connection at the end of every lookup.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = @ClaveRfc"

            cmdClientes = New SqlCommand(strClientes, cnnBDRFC)
            cmdClientes.Parameters.AddWithValue("@ClaveRfc", txtClaveRfc.Text)

            ' dapClientes gets its own copy of the same parameterised query but is never filled
            ' here; only the reader from cmdClientes supplies the row.
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFC)
            dapClientes.SelectCommand.Parameters.AddWithValue("@ClaveRfc", txtClaveRfc.Text)
            darClientes = cmdClientes.ExecuteReader

            If darClientes.HasRows Then
                ' Only the first row is read, so if several customers share an RFC, the row the
                ' server returns first is used.
                If darClientes.Read() Then
                    mCliCve = txtCli.Text.Trim
                    ' Each column is read by ordinal inside its own Try, so a null value, a
                    ' non-text column or an index past the end of the row gives an empty string
                    ' instead of stopping the copy. The key typed in txtCli is overwritten here,
                    ' so an unreadable column 0 leaves the key empty rather than keeping the typed
                    ' one.
                    Try
                        mCliCve = darClientes.GetString(0).Trim
                    Catch ex As Exception
                        mCliCve = ""
                    End Try
                    txtCli.Text = mCliCve

                    Try
                        mCliRfc = darClientes.GetString(1).Trim
                    Catch ex As Exception
                        mCliRfc = ""
                    End Try
                    ' The RFC box is rewritten with the stored, trimmed value, so after a hit it
                    ' shows the database's spelling.
                    txtClaveRfc.Text = mCliRfc

                    Try
                        mCliCurp = darClientes.GetString(2).Trim
                    Catch ex As Exception
                        mCliCurp = ""
                    End Try

                    Try
                        lblNombre.Text = darClientes.GetString(3).Trim
                    Catch ex As Exception
                        lblNombre.Text = ""
                    End Try
                    mCliNom = lblNombre.Text.Trim

                    Try
                        mCliDom = darClientes.GetString(4).Trim
                    Catch ex As Exception
                        mCliDom = ""
                    End Try

                    Try
                        ' Column 15 is appended to the street from column 4, so "AV JUAREZ" and
                        ' "120" give "AV JUAREZ 120". If column 15 can't be read, only the street
                        ' is shown. Column 15 is also kept on its own in mCliNum further down.
                        lblDireccion.Text = mCliDom & " " & darClientes.GetString(15).Trim
                    Catch ex As Exception
                        lblDireccion.Text = mCliDom
                    End Try

                    Try
                        lblColonia.Text = darClientes.GetString(5).Trim
                    Catch ex As Exception
                        lblColonia.Text = ""
                    End Try
                    mCliCol = lblColonia.Text.Trim

                    Try
                        mCliCp = darClientes.GetString(6).Trim
                    Catch ex As Exception
                        mCliCp = ""
                    End Try

                    'LEER CLAVE DE CIUDAD_WEB
                    Try
                        ' Column 9 decides how the city line is built. The value "WEB" means the
                        ' city and state are stored as text in columns 19 and 20. Any other value
                        ' makes the method call Leer_CiudadCli and build the label from mCliCiu
                        ' and mCliEdo.
                        strCveCiu = darClientes.GetString(9).Trim
                    Catch ex As Exception
                        strCveCiu = ""
                    End Try

                    Try
                        ' Columns 19 to 21 are read only in this method. The country in column 21
                        ' is stored in strPaiX but not shown in any label here.
                        strCiuX = darClientes.GetString(19).Trim
                    Catch ex As Exception
                        strCiuX = ""
                    End Try

                    Try
                        strEdoX = darClientes.GetString(20).Trim
                    Catch ex As Exception
                        strEdoX = ""
                    End Try

                    Try
                        strPaiX = darClientes.GetString(21).Trim
                    Catch ex As Exception
                        strPaiX = ""
                    End Try

                    'buscar si la clave de ciudad es WEB
                    If (strCveCiu <> "WEB") Then
                        Leer_CiudadCli()
                        Try
                            lblCiudad.Text = mCliCiu & ", " & mCliEdo
                        Catch ex As Exception
                            lblCiudad.Text = ""
                        End Try
                    Else
                        lblCiudad.Text = strCiuX & ", " & strEdoX
                    End If

                    Try
                        mCliFol = darClientes.GetString(10).Trim
                    Catch ex As Exception
                        mCliFol = ""
                    End Try

                    Try
                        ' The IVA key from column 12 must be in strClaveIva before Leer_Iva is
                        ' called on the next step.
                        strClaveIva = darClientes.GetString(12).Trim
                    Catch ex As Exception
                        strClaveIva = ""
                    End Try
                    Leer_Iva()
                    Try
                        strEmail = darClientes.GetString(14).Trim
                    Catch ex As Exception
                        strEmail = ""
                    End Try
                    ' strEmailAnt keeps the address as read from the database, apart from
                    ' txtEmail, which the user can edit.
                    strEmail1 = strEmail
                    txtEmail.Text = strEmail1
                    strEmailAnt = strEmail1

                    Try
                        mCliNum = darClientes.GetString(15).Trim
                    Catch ex As Exception
                        mCliNum = ""
                    End Try

                    Try
                        mCliMun = darClientes.GetString(16).Trim
                    Catch ex As Exception
                        mCliMun = ""
                    End Try
                    Try
                        strEmail2 = darClientes.GetString(17).Trim
                    Catch ex As Exception
                        strEmail2 = ""
                    End Try

                    ' The mail and copy labels get text only when chkPdf is checked, and every
                    ' branch leaves both labels hidden. The copy label is filled only when column
                    ' 17 has non-blank text.
                    If chkPdf.Checked Then
                        lblMail.Visible = False
                        lblMail.Text = strEmail.Trim
                        If Len(strEmail2.Trim) > 0 Then
                            lblCopia.Visible = False
                            lblCopia.Text = strEmail2.Trim
                        Else
                            lblCopia.Visible = False
                            lblCopia.Text = ""
                        End If
                    Else
                        lblMail.Visible = False
                        lblMail.Text = ""
                        lblCopia.Visible = False
                        lblCopia.Text = ""
                    End If

                    Try
                        ' A non-empty addenda value from column 18 selects the second branch after
                        ' the Finally block.
                        strAddenda = darClientes.GetString(18).Trim
                    Catch ex As Exception
                        strAddenda = ""
                    End Try

                    ' This is set only here, after the whole row has been copied, so
                    ' Proceso_claveCliente can treat True as a complete customer record.
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The Finally block runs on both success and failure, so the reader and connection are
            ' closed before the addenda frame is touched.
            cmdClientes.Dispose()
            dapClientes.Dispose()
            darClientes.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        ' The frame is hidden in both cases. When the customer has addenda text, cmbSoc and cmbDiv
        ' are also reset to their first item.
        If strAddenda = "" Then
            fraAddenda.Visible = False
        Else
            fraAddenda.Visible = False
            cmbSoc.SelectedIndex = 0
            cmbDiv.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Does the same copy as Leer_Rfc, but finds the RfcClientes row by modClaveCli in
    ''' RfcClientes_Cli. mCliCve and txtCli take modClaveCli directly instead of column 0.
    ''' </summary>
    Private Sub Leer_Cli()
        mCliRfc = ""
        strAddenda = ""
        Try
            bolExisteRegistro = False

            ' As in Leer_Rfc, the connection string is set again because the previous lookup
            ' disposed the connection.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @ClaveCli"

            cmdClientes = New SqlCommand(strClientes, cnnBDRFC)
            cmdClientes.Parameters.AddWithValue("@ClaveCli", modClaveCli)

            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFC)
            dapClientes.SelectCommand.Parameters.AddWithValue("@ClaveCli", modClaveCli)
            darClientes = cmdClientes.ExecuteReader

            If darClientes.HasRows Then
                If darClientes.Read() Then
                    mCliCve = modClaveCli
                    txtCli.Text = mCliCve

                    Try
                        mCliRfc = darClientes.GetString(1).Trim
                    Catch ex As Exception
                        mCliRfc = ""
                    End Try

                    Try
                        mCliCurp = darClientes.GetString(2).Trim
                    Catch ex As Exception
                        mCliCurp = ""
                    End Try

                    Try
                        lblNombre.Text = darClientes.GetString(3).Trim
                    Catch ex As Exception
                        lblNombre.Text = ""
                    End Try
                    mCliNom = lblNombre.Text.Trim

                    Try
                        mCliDom = darClientes.GetString(4).Trim
                    Catch ex As Exception
                        mCliDom = ""
                    End Try

                    Try
                        lblDireccion.Text = mCliDom & " " & darClientes.GetString(15).Trim
                    Catch ex As Exception
                        lblDireccion.Text = mCliDom
                    End Try

                    Try
                        lblColonia.Text = darClientes.GetString(5).Trim
                    Catch ex As Exception
                        lblColonia.Text = ""
                    End Try
                    mCliCol = lblColonia.Text.Trim

                    Try
                        mCliCp = darClientes.GetString(6).Trim
                    Catch ex As Exception
                        mCliCp = ""
                    End Try
                    'CLAVE DE LA CIUDAD
                    Try
                        ' Unlike Leer_Rfc, there is no "WEB" test and columns 19 to 21 are not
                        ' read. Leer_CiudadCli is always called, and the city label always comes
                        ' from mCliCiu and mCliEdo.
                        strCveCiu = darClientes.GetString(9).Trim
                    Catch ex As Exception
                        strCveCiu = ""
                    End Try
                    'INSERCION DE LA LECTURA DE LA CIUDAD
                    Leer_CiudadCli()
                    Try
                        lblCiudad.Text = mCliCiu & ", " & mCliEdo
                    Catch ex As Exception
                        lblCiudad.Text = ""
                    End Try

                    Try
                        mCliFol = darClientes.GetString(10).Trim
                    Catch ex As Exception
                        mCliFol = ""
                    End Try

                    Try
                        ' strClaveIva must be set before Leer_Iva runs, just as in Leer_Rfc.
                        strClaveIva = darClientes.GetString(12).Trim
                    Catch ex As Exception
                        strClaveIva = ""
                    End Try
                    Leer_Iva()
                    Try
                        strEmail = darClientes.GetString(14).Trim
                    Catch ex As Exception
                        strEmail = ""
                    End Try
                    strEmail1 = strEmail
                    txtEmail.Text = strEmail1
                    strEmailAnt = strEmail1
                    Try
                        mCliNum = darClientes.GetString(15).Trim
                    Catch ex As Exception
                        mCliNum = ""
                    End Try
                    Try
                        mCliMun = darClientes.GetString(16).Trim
                    Catch ex As Exception
                        mCliMun = ""
                    End Try
                    Try
                        strEmail2 = darClientes.GetString(17).Trim
                    Catch ex As Exception
                        strEmail2 = ""
                    End Try

                    ' The mail labels follow the same rule as in Leer_Rfc: they are filled only
                    ' when chkPdf is checked and stay hidden either way.
                    If chkPdf.Checked = True Then
                        lblMail.Visible = False
                        lblMail.Text = strEmail.Trim
                        If Len(strEmail2.Trim) > 0 Then
                            lblCopia.Visible = False
                            lblCopia.Text = strEmail2.Trim
                        Else
                            lblCopia.Visible = False
                            lblCopia.Text = ""
                        End If
                    Else
                        lblMail.Visible = False
                        lblMail.Text = ""
                        lblCopia.Visible = False
                        lblCopia.Text = ""
                    End If

                    Try
                        strAddenda = darClientes.GetString(18).Trim
                    Catch ex As Exception
                        strAddenda = ""
                    End Try

                    ' The flag is True only when a row was found and fully copied; an exception
                    ' before this point leaves it False.
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            darClientes.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

        ' The addenda frame stays hidden; an addenda value only resets cmbSoc and cmbDiv to their
        ' first entry.
        If strAddenda = "" Then
            fraAddenda.Visible = False
        Else
            fraAddenda.Visible = False
            cmbSoc.SelectedIndex = 0
            cmbDiv.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Returns the kiosk form to its starting state for a new invoice. It clears the customer and
    ''' concept fields, loads defaults from module values, checks the billing month and sets the
    ''' invoice date.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        cmbForPag.SelectedIndex = 0
        cmbMetPag.SelectedIndex = 0
        txtCtaPag.Text = ""
        Me.btnRfc.Enabled = True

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
        Try
            lblFeSer.Text = mFeSer
        Catch ex As Exception
            lblFeSer.Text = ""
        End Try
        ' The sixth character of mVecRfc is tested, but both branches hide txtMsg; its text is
        ' still loaded from modMensaje.
        If (Mid(mVecRfc, 6, 1) = "1") Then
            txtMsg.Visible = False
        Else
            txtMsg.Visible = False
        End If
        txtMsg.Text = modMensaje

        ' modMesOpe must equal the current month as two digits, for example "03" in March. On a
        ' mismatch the form closes, and Exit Sub skips every reset below, including the date
        ' setup.
        If modMesOpe <> Format(Today.Month, "00").ToString() Then
            MessageBox.Show("Mes fuera de período de facturación" & Chr(13) & "El mes actual de facturación es " + modMesOpe & Chr(13) & "No se permite facturar." & _
                    "  Modifique el mes.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        'Busca el primer día del mes actual y el último día del mes actual
        Rango_Fecha()

        ' If modAno is not a whole number, CInt throws and the date falls back to today. A day
        ' that does not exist in that year's month rolls over into the next month instead of
        ' failing.
        Try
            ' Today's day and month are kept and the year comes from modAno.
            dtpFecha.Value = DateSerial(CInt(modAno), Today.Month, Today.Day)
        Catch ex As Exception
            dtpFecha.Value = Today.Date
        End Try

        ' strFechaG is rebuilt from the picker's displayed text as an eight-digit yyyyMMdd string;
        ' if that text can't be parsed, today's date is used.
        Try
            strFechaG = Format(CDate(dtpFecha.Text), "yyyyMMdd").ToString
        Catch ex As Exception
            strFechaG = Format(Today.Date, "yyyyMMdd").ToString
        End Try

        lblConsumoAnual.Text = ""
        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblTotal.Text = ""
        txtPropina.Text = ""
        ' The folio box gets a single space, not an empty string.
        ctxtFolio.Text = " "

        lblReg.Text = ""
        txtMensaje.Visible = False
        lblMes.Text = modMesOpe

        '---------------------------------------
        txtClaveConcepto.Enabled = True
        txtCantidad.Enabled = True
        txtUnitario.Enabled = True

        txtClaveConcepto.Text = ""
        lblDescripcionConcepto.Text = ""
        lblNombre.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""

        ' Error icons left from a previous invoice are cleared on every field that is validated
        ' elsewhere in this form.
        ErrorProv.SetError(txtClaveConcepto, "")
        ErrorProv.SetError(txtCantidad, "")
        ErrorProv.SetError(txtUnitario, "")
        ErrorProv.SetError(txtPropina, "")
        ErrorProv.SetError(txtClaveRfc, "")
        ErrorProv.SetError(txtCli, "")

        txtSku.Enabled = False
        cmbMetPag.Visible = False
        lblMetPag.Visible = False
        cmbForPag.Visible = False

        picMsg1.Visible = True
        picMsg2.Visible = False
        picMsg3.Visible = False
        picMsg4.Visible = False

        ' Printing is disabled and greyed first, and Habilita_Imprimir is called only after all
        ' other fields are reset.
        btnImprimir.BackColor = Color.LightGray
        btnImprimir.ForeColor = Color.Black
        btnImprimir.Enabled = False

        Habilita_Imprimir()

    End Sub
    ''' <summary>
    ''' Runs the RFC step. Valida_Rfc must pass before any database read, then Leer_Rfc fills the
    ''' customer. bolExisteRegistro then decides between moving on to concept entry and rejecting
    ''' the RFC.
    ''' </summary>
    Private Sub Proceso_claveCliente()
        bolExisteRegistro = False
        If Not Valida_Rfc() Then
            Exit Sub
        End If
        Leer_Rfc()

        If bolExisteRegistro = True Then
            ActivarInactivar_Cancelar(True)
            txtClaveConcepto.Focus()
        Else
            ' The message is built while txtClaveRfc still holds the rejected RFC, so the user
            ' sees it. Proceso_cancelar runs before the box is emptied and focused for a new
            ' entry.
            MessageBox.Show("No existe el RFC  " & Me.txtClaveRfc.Text & Chr(13) & Chr(13) & "Primero debe darse de alta en el sistema," & "para utilizar el Kiosco de Facturación.", "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Proceso_cancelar()
            txtClaveRfc.Text = ("")
            txtClaveRfc.Focus()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Fetches the concept keyed in txtClaveConcepto. On a hit it shows the concept's description
    ''' and default unit price, then locks the key field so the concept can't change while quantity
    ''' and price are entered.
    ''' </summary>
    Private Sub Leer_Concepto()
        ' bolNuevoCardex is set to True on every call, whether or not the concept exists.
        bolNuevoCardex = True
        Try
            bolExisteRegistro = False

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strConceptos = "SELECT * FROM rfcConceptos WHERE rfcConceptos_ClaveConcepto = @ClaveConcepto"

            cmdConceptos = New SqlCommand(strConceptos, cnnBDRFC)
            cmdConceptos.Parameters.AddWithValue("@ClaveConcepto", txtClaveConcepto.Text)

            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand.Parameters.AddWithValue("@ClaveConcepto", txtClaveConcepto.Text)
            darConceptos = cmdConceptos.ExecuteReader

            If darConceptos.HasRows Then
                If darConceptos.Read() Then
                    ' Columns 0 and 1 are read without their own Try, so a null key or description
                    ' goes to the outer Catch, shows the error and leaves bolExisteRegistro False.
                    ' Only the unit in column 3 has a default, "PZA".
                    strClave = darConceptos.GetString(0).Trim
                    strDescripcion = darConceptos.GetString(1).Trim
                    decUnitario = darConceptos.GetDecimal(2)
                    Try
                        strUniX = darConceptos.GetString(3).Trim
                    Catch ex As Exception
                        strUniX = "PZA"
                    End Try

                    txtClaveConcepto.Enabled = False
                    txtCantidad.Enabled = True
                    txtUnitario.Enabled = True
                    lblDescripcionConcepto.Text = strDescripcion
                    ' The price is shown with group separators and two decimals, so 1234.5 becomes
                    ' "1,234.50". The box stays editable only when modPrecioUni is "1".
                    txtUnitario.Text = Format(decUnitario, "#,##0.00").ToString
                    If modPrecioUni <> "1" Then
                        txtUnitario.Enabled = False
                    End If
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
    ''' Looks up the concept keyed by modClaveFacManual and refreshes only strDesConX and strUniX;
    ''' no control on the form changes. bolExisteRegistro is reset to False and never set again, so
    ''' it doesn't show whether the row was found. With no match, both strings keep their previous
    ''' values.
    ''' </summary>
    Private Sub Leer_Concepto2()
        Try
            bolExisteRegistro = False

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strConceptos = "SELECT * FROM rfcConceptos WHERE rfcConceptos_ClaveConcepto = @ClaveConcepto"

            cmdConceptos = New SqlCommand(strConceptos, cnnBDRFC)
            cmdConceptos.Parameters.AddWithValue("@ClaveConcepto", modClaveFacManual)

            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand.Parameters.AddWithValue("@ClaveConcepto", modClaveFacManual)
            darConceptos = cmdConceptos.ExecuteReader

            If darConceptos.HasRows Then
                If darConceptos.Read() Then
                    Try
                        strDesConX = darConceptos.GetString(1).Trim
                    Catch ex As Exception
                        strDesConX = ""
                    End Try

                    Try
                        strUniX = darConceptos.GetString(3).Trim
                    Catch ex As Exception
                        strUniX = "PZA"
                    End Try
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
    ''' Runs the SQL text in strDatos as a non-query with no parameters, so callers must build
    ''' strDatos completely before calling. Any error is shown in a message box and is not passed
    ''' back to the caller.
    ''' </summary>
    Private Sub Actualiza_Datos()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Checks the concept line in order: key, quantity, then unit price. It returns False at the
    ''' first failure and sets that field's error icon, so later fields keep whatever icon they
    ''' already had. Only an empty key moves the focus.
    ''' </summary>
    Private Function Valida_RegistroConcepto() As Boolean
        If txtClaveConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(Me.txtClaveConcepto, MsgErr(0))
            txtClaveConcepto.Focus()
            Return False
        Else
            ErrorProv.SetError(Me.txtClaveConcepto, "")
        End If

        ' IsNumeric accepts group separators, so a price that Leer_Concepto displayed as
        ' "1,234.50" passes, while an empty box fails.
        If IsNumeric(txtCantidad.Text) = False Then
            Beep()
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtCantidad, "")
        End If

        If IsNumeric(txtUnitario.Text) = False Then
            Beep()
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtUnitario, "")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Clears the concept entry fields and hides the line amount label. It doesn't re-enable
    ''' txtClaveConcepto; Leer_Concepto disables that box and Inicializar_camposTxt enables it
    ''' again.
    ''' </summary>
    Private Sub Inicializar_camposTxtConcepto()
        txtClaveConcepto.Clear()
        Me.txtClaveConcepto.Text = ""
        lblDescripcionConcepto.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""
        lblExtension.Text = ""
        lblExtension.Visible = False
        Exit Sub
    End Sub
#End Region

End Class
