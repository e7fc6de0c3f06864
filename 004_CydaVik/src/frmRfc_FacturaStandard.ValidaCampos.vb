' Holds the invoice form's helpers for three jobs: reading the city, the VAT rate and the next
' invoice folio from the RFC database into labels and module fields; checking input fields; and
' switching menus and inputs on or off. Each lookup opens its own connection with a 5-second
' connect timeout and closes and disposes it in Finally. The lookups report whether a row was
' found through the shared bolExisteRegistro flag, so a caller must read it right after the lookup
' it cares about. The validators show texts from MsgErr as filled by Msg_Error, and they beep only
' when mMet is 0.
Imports System.Data.SqlClient
Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form


    'Ciudades

    'Ivas

    'Parámetros

    'cardex

    'cdx

    'Variables usadas para facurar

    Private Sub Leer_Estado()
        ' The label and the found flag are reset first, so a failed or empty lookup leaves them
        ' blank and False rather than holding an earlier city.
        Try
            lblCiudad.Text = ""
            bolExisteRegistro = False
            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCciudad.Open()

            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRFCciudad)
            ' ValorParametro turns a blank key into DBNull, and under the default ANSI_NULLS
            ' setting "= NULL" matches no row, so a blank key ends with bolExisteRegistro False.
            cmdCiudades.Parameters.AddWithValue("@ClaveCiudad", ValorParametro(strCveCiu))
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRFCciudad)
            dapCiudades.SelectCommand.Parameters.AddWithValue("@ClaveCiudad", ValorParametro(strCveCiu))
            darCiudades = cmdCiudades.ExecuteReader

            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    ' Columns are read by position (1 to 3 of SELECT *), so they follow the
                    ' table's column order; a NULL or non-string value throws here and becomes an
                    ' empty string without losing the other columns.
                    Try
                        modCiuEmp = darCiudades.GetString(1).Trim
                    Catch exc As Exception
                        modCiuEmp = ""
                    End Try

                    Try
                        modEdoEmp = darCiudades.GetString(2).Trim
                    Catch exc As Exception
                        modEdoEmp = ""
                    End Try

                    Try
                        modPaiEmp = darCiudades.GetString(3).Trim
                    Catch exc As Exception
                        modPaiEmp = ""
                    End Try
                    ' Set only after a row was actually read; callers use this flag to tell "city
                    ' found" from "city missing".
                    bolExisteRegistro = True
                End If
            End If

        Catch exc As Exception
            ' Connection and query errors are shown to the user and not rethrown, so the caller
            ' goes on with the values reset above.
            Logger.Show(exc.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
            cnnBDRFCciudad.Close()
            cnnBDRFCciudad.Dispose()
        End Try
    End Sub

    Private Sub Leer_Iva()

        ' decPorcIva is reset to 0 but lblPorcIva is not, so after a failure the label keeps its
        ' previous rate.
        Try
            decPorcIva = 0
            bolExisteRegistro = False
            cnnBDRFCiva.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCiva.Open()

            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = @ClaveIva"
            cmdIvas = New SqlCommand(strIvas, cnnBDRFCiva)
            cmdIvas.Parameters.AddWithValue("@ClaveIva", ValorParametro(strClaveIva))
            dapIvas.SelectCommand = New SqlCommand(strIvas, cnnBDRFCiva)
            dapIvas.SelectCommand.Parameters.AddWithValue("@ClaveIva", ValorParametro(strClaveIva))
            darIvas = cmdIvas.ExecuteReader

            If darIvas.HasRows Then
                If darIvas.Read Then
                    Try
                        ' The rate is read from the second column; a NULL there throws and the
                        ' rate falls back to "0".
                        strPorcIva = darIvas.GetDecimal(1)
                    Catch exc As Exception
                        strPorcIva = "0"
                    End Try

                    ' The rate is shown with four decimals, e.g. 16 becomes "16.0000", and the
                    ' same value feeds decPorcIva and the module-wide modDecPorIva.
                    lblPorcIva.Text = Format(CDec(strPorcIva), "#0.0000")
                    decPorcIva = CDec(strPorcIva)
                    modDecPorIva = decPorcIva
                    bolExisteRegistro = True

                End If
            End If

        Catch exc As Exception
            Logger.Show(exc.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            darIvas.Close()
            cnnBDRFCiva.Close()
            cnnBDRFCiva.Dispose()
        End Try

        ' Runs after Finally even when the lookup failed, so the title is built from whatever
        ' lblPorcIva holds, e.g. "Iva 16.0000%".
        LblIvaTit.Text = "Iva " & lblPorcIva.Text & "%"
    End Sub

    Private Sub Leer_FolioInterno()

        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()

            strParametros = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = @ClaveParametros"
            cmdParametros = New SqlCommand(strParametros, cnnBDRFC)
            cmdParametros.Parameters.AddWithValue("@ClaveParametros", ValorParametro(strClaveParametros.ToString))
            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand.Parameters.AddWithValue("@ClaveParametros", ValorParametro(strClaveParametros.ToString))
            darParametros = cmdParametros.ExecuteReader

            If darParametros.HasRows Then
                If darParametros.Read Then
                    Try
                        ' The third column holds the last folio used, so the next folio is that
                        ' value plus one.
                        intFolio = CInt(darParametros.GetInt32(2) + 1)
                        ' If the folio has more digits than the configured width, the width is
                        ' raised to 8 so the zero padding below does not go negative. For example,
                        ' width 6 and last folio 41 give "000042", while folio 1234567 gives
                        ' "01234567".
                        If Len(intFolio.ToString) > modintDigFac Then
                            modintDigFac = 8
                        End If
                        ' A folio longer than the width makes StrDup get a negative count and
                        ' throw; the Catch below then clears lblFactura.
                        strFolio = StrDup(modintDigFac - Len(intFolio.ToString()), "0") & intFolio.ToString
                        ' This unpadded copy, e.g. "42", is overwritten at the end of the method
                        ' with the padded label text.
                        mFeFol = CInt(strFolio).ToString.Trim
                        lblFactura.Text = strFolio
                        lblFeSer.Text = strFeSer

                        mFeSer = strFeSer  '(Variable para imprimir) 

                        ' Leer_Factura is expected to set bolFac; the branch below treats True as
                        ' an invoice number that already exists.
                        Leer_Factura()

                        If bolFac = True Then
                            ' With mMet 0 the user gets an error box and the form closes. Any
                            ' other mode stores the text in strMsgTim before Grabar_ErrLog runs,
                            ' then shows an information message, and the form stays open.
                            Select Case mMet
                                Case 0
                                    Logger.Show(("El número de factura " & lblFactura.Text & " ya existe " & Chr(13) & "Modifique el folio en Parámetros  "), "No autorizado - Leer Folio Interno", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Me.Close()
                                Case Else
                                    strMsgTim = "El número de factura " & lblFactura.Text & " ya existe Modifique el folio en Parámetros - Leer Folio Interno"
                                    Grabar_ErrLog()
                                    Logger.Show("El número de factura " & lblFactura.Text & " ya existe Modifique el folio en Parámetros - Leer Folio Interno", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End Select
                        End If

                    Catch exc As Exception
                        lblFactura.Text = ""
                    End Try
                    bolRef = False
                    bolExisteRegistro = True
                End If
            End If

        Catch exc As Exception
            Logger.Show(exc.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdParametros.Dispose()
            dapParametros.Dispose()
            darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try


        ' Taken from the label after Finally, so on any failure strFolio and mFeFol become the
        ' cleared or previous label text, not the computed folio.
        strFolio = lblFactura.Text.Trim
        mFeFol = strFolio '(Variable para imprimir)
    End Sub

    Private Function ValidaCampos() As Boolean
        ' The name label must not be empty; the error icon is cleared again once it has text.
        If lblNombre.Text = "" Then
            If mMet = 0 Then
                Beep()
            End If
            ErrorProv.SetError(lblNombre, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(lblNombre, "")
        End If

        Return True
    End Function

    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1 ' Confirmar para eliminar registro?
                respuesta = Logger.Show("Confirmar para cancelar?", "Aviso!", _
                MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2 ' El registro está relacionado
                Logger.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub

    Private Sub Msg_Error()
        ' The validators in this file use indexes 0, 2, 8 and 9; the array needs at least ten
        ' slots.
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

    Private Function Valida_Rfc() As Boolean
        If txtClaveRfc.Text = "" Then
            If mMet = 0 Then
                Beep()
            End If
            ErrorProv.SetError(txtClaveRfc, MsgErr(0))
            ' Unlike the other validators, this one also moves focus back to the RFC box.
            txtClaveRfc.Focus()
            Return False
        Else
            ErrorProv.SetError(txtClaveRfc, "")
        End If

        Return True
    End Function

    Private Sub Registra_seguridad()
        ' Callers must set strTipo and strActividad before calling, since they are copied as they
        ' stand together with the logged-in user.
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad

        claRegSeg.Registra_Seguridad()
    End Sub

    Private Function Valida_MaxConcepto() As Boolean
        ' The row count of the concepts grid is compared with modRegPorFactura; for example, with
        ' a limit of 20 and 20 rows present, the next concept is refused with MsgErr(9).
        intReg = davCardex.Count.ToString
        If intReg = modRegPorFactura Then
            If mMet = 0 Then
                Beep()
            End If
            ErrorProv.SetError(txtClaveConcepto, MsgErr(9))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If

        Return True
    End Function

    Private Function Valida_ClaveConcepto() As Boolean
        If txtClaveConcepto.Text = "" Then
            If mMet = 0 Then
                Beep()
            End If
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If

        Return True
    End Function

    Private Function Valida_ExisteConcepto() As Boolean
        ' Relies on bolExisteRegistro from the most recent lookup, so it must run right after the
        ' concept lookup and before any other lookup resets the flag.
        If bolExisteRegistro = False Then
            If mMet = 0 Then
                Beep()
            End If
            ErrorProv.SetError(txtClaveConcepto, MsgErr(8))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If

        Return True
    End Function

    Private Function Valida_Cantidad() As Boolean
        ' IsNumeric rejects an empty box and accepts culture-formatted numbers with signs or
        ' separators, so callers still convert the text themselves.
        If IsNumeric(txtCantidad.Text) = False Then
            If mMet = 0 Then
                Beep()
            End If
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtCantidad, "")
        End If

        Return True
    End Function

    Private Function Valida_Unitario() As Boolean
        If IsNumeric(txtUnitario.Text) = False Then
            If mMet = 0 Then
                Beep()
            End If
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtUnitario, "")
        End If

        Return True
    End Function

    Private Function Valida_Propina() As Boolean
        If IsNumeric(txtPropina.Text) = False Then
            If mMet = 0 Then
                Beep()
            End If
            ErrorProv.SetError(txtPropina, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtPropina, "")
        End If

        Return True
    End Function

    Private Function Valida_Folio() As Boolean
        If IsNumeric(ctxtFolio.Text) = False Then
            If mMet = 0 Then
                Beep()
            End If
            ErrorProv.SetError(ctxtFolio, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(ctxtFolio, "")
        End If

        Return True
    End Function

    Private Sub Calcula_ConsumoAnual()
        decConsumoAnual = 0

        Carga_Facturas()

        ' The loop runs from 1 to Count and reads Item(intI - 1) because DataView rows are
        ' zero-based. A row whose aSubtotal is NULL throws and is skipped by the empty Catch.
        For intI = 1 To Val(davCdx.Count.ToString)
            Try
                decConsumoAnual = decConsumoAnual + davCdx.Item(intI - 1)("aSubtotal")
            Catch exc As Exception
            End Try
        Next intI

        ' For example, 1234.5 shows as "1,234.50", and a total of 0 shows as ".00" because "#"
        ' prints no leading zero.
        lblConsumoAnual.Text = CStr(Format(decConsumoAnual, "#,###.00"))
    End Sub

    Private Sub Carga_Facturas()

        Try

            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()

            ' Only rows of type 'F' for the client in txtCli are loaded; the literal is built by
            ' PreparaStr, which quotes it as 'F'.
            strCdx = "SELECT * FROM vwRfcFacturas WHERE aCli = @Cli AND aTipo = " & PreparaStr("F")
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFC)
            dapCdx.SelectCommand.Parameters.AddWithValue("@Cli", ValorParametro(txtCli.Text.ToString))
            dasCdx = New DataSet()
            dapCdx.Fill(dasCdx, "tblGrid")

            If Not dasCdx Is Nothing Then
                davCdx = New DataView()
                ' davCdx is the shared view read by Calcula_ConsumoAnual. If the query fails, it
                ' keeps whatever view it held before.
                davCdx = dasCdx.Tables("tblGrid").DefaultView
            End If

        Catch exc As Exception
            Logger.Show(exc.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    Private Sub ActivarInactivar_Imprimir(ByVal bolValor As Boolean)
        ImprimirToolStripButton.Enabled = bolValor 'Imprimir
        GuardarToolStripButton1.Enabled = bolValor  'Guardar factura
    End Sub

    Private Sub ActivarInactivar_Cancelar(ByVal bolValor As Boolean)
        NuevoToolStripButton.Enabled = bolValor 'Cancelar
    End Sub

    Private Sub ActivarInactivar_camposCliente(ByVal bolvalor As Boolean)
        ConsultarToolStripMenuItem.Enabled = bolvalor
        AltaDeClientesToolStripMenuItem.Enabled = bolvalor

    End Sub

    Private Sub ActivarInactivar_camposFactura(ByVal bolValor As Boolean)
        ConsultarConceptosToolStripMenuItem.Enabled = bolValor   'Catalogo de conceptos
        ' The third character of modOpciones alone decides whether concepts can be added, whatever
        ' bolValor is.
        If Mid(modOpciones, 3, 1) = "1" Then
            AltaDeConceptosToolStripMenuItem.Enabled = True
            mcAltaConcepto.Enabled = True
        Else
            AltaDeConceptosToolStripMenuItem.Enabled = False
            mcAltaConcepto.Enabled = False
        End If

        ' With no client entered, the menu entry for adding concepts is turned off, but
        ' mcAltaConcepto keeps the state set above.
        If txtCli.Text = "" Then
            AltaDeConceptosToolStripMenuItem.Enabled = False
        End If

        txtClaveConcepto.Enabled = bolValor
        txtMsg.Enabled = bolValor
        txtEma.Enabled = bolValor
        txtEmaCC.Enabled = bolValor
        ' Position 30 of mVecRfc must be "1" for the e-mail boxes to be usable; otherwise they
        ' stay disabled even when bolValor is True.
        If Mid(mVecRfc, 30, 1) <> "1" Then
            txtEma.Enabled = False
            txtEmaCC.Enabled = False
        End If
    End Sub

    Private Sub ActivarInactivar_CantidadUnitario(ByVal bolValor As Boolean)
        txtCantidad.Enabled = bolValor
        If Mid(mVecRfc, 36, 1) = "1" Then
            txtDescripcionConcepto.Enabled = bolValor
        Else
            txtDescripcionConcepto.Enabled = bolValor
        End If
        txtUnitario.Enabled = bolValor
    End Sub

    Private Sub ActivarInactivar_propinaFolio(ByVal bolValor As Boolean)
        txtPropina.Enabled = bolValor
        ctxtFolio.Enabled = bolValor
        dtpFecOpe.Enabled = bolValor
    End Sub

    Private Sub ActivarInactivar_Mensaje(ByVal bolValor As Boolean)
        AgregarTextoAFacturaToolStripMenuItem.Enabled = bolValor  'Agrega texto a factura
        QuitarTextDeFacturaToolStripMenuItem.Enabled = bolValor   'Quita texto a factura
    End Sub

    Private Function PreparaStr(ByVal strValor As String) As String

        ' A blank value becomes the bare SQL keyword NULL, without quotes, for direct insertion
        ' into a statement.
        If strValor.Trim = "" Then
            Return "NULL"
        End If

        ' Single quotes are doubled so the value stays inside its SQL literal, e.g. O'Hara becomes
        ' 'O''Hara'.
        strValor = Replace(strValor, "'", "''", 1)
        Return "'" & strValor.Trim & "'"

    End Function

    Private Function ValorParametro(ByVal strValor As String) As Object

        ' A blank value is sent as DBNull, so the parameter reaches SQL Server as NULL instead of
        ' an empty string.
        If strValor.Trim = "" Then
            Return DBNull.Value
        End If

        Return strValor.Trim

    End Function

    Private Sub Tool_tips()
        ' These tooltips only describe the concept code ranges to the user, and Chr(13) breaks the
        ' lines.
        ToolTip1.SetToolTip(txtClaveConcepto, "Clic derecho para consultar conceptos " & _
            Chr(13) & "0001-3999 Conceptos. Se calcula iva, Si valida ticket " & _
            Chr(13) & "4000-4999 Conceptos. Se calcula iva. No valida ticket " & _
            Chr(13) & "5000           Factura global de venta diaria " & _
                                         Chr(13) & "5001           Facturar múltiples tickets " & _
            Chr(13) & "7000-7999 Conceptos. No se calcula iva " & _
            Chr(13) & "8000           Propina. No se calcula iva " & _
            Chr(13) & "9000-9999 Comentarios")

        ToolTip1.SetToolTip(txtRegFis, "REGIMEN FISCAL " & _
            Chr(13) & "--------------" & _
            Chr(13) & "GENERAL DE LEY PERSONAS MORALES" & _
            Chr(13) & "PERSONAS MORALES FIN NO LUCRATIVO" & _
            Chr(13) & "REGIMEN SIMPLIFICADO" & _
            Chr(13) & "PEQUEÑO CONTRIBUYENTE" & _
            Chr(13) & "REGIMEN INTERMEDIO" & _
            Chr(13) & "ACTIVIDAD EMPRESARIAL Y PROFESIONAL" & _
            Chr(13) & "NO APLICA")

        ToolTip1.SetToolTip(txtForPag, "FORMA DE PAGO " & _
            Chr(13) & "--------------" & _
            Chr(13) & "PAGO EN UNA SOLA EXHIBICION" & _
            Chr(13) & "PAGO EN PARCIALIDADES")

        ToolTip1.SetToolTip(txtMetPag, "METODO DE PAGO " & _
            Chr(13) & "--------------" & _
            Chr(13) & "EFECTIVO" & _
            Chr(13) & "TARJETA DE CREDITO" & _
            Chr(13) & "TARJETA DE DEBITO" & _
            Chr(13) & "CHEQUE NOMINATIVO" & _
            Chr(13) & "TRANSFERENCIA ELECTRONICA DE FONDOS" & _
            Chr(13) & "CREDITO DE SERVICIOS" & _
            Chr(13) & "NO IDENTIFICADO")
    End Sub

End Class
