' Looks up reference data (cities, VAT rates, the next invoice folio, the invoices linked to a
' note, and a client's invoices) in the database named by modstrcnnBDRFC, and copies the results
' into form fields and labels. It also holds the field checks that flag controls through
' ErrorProv, the toolbar enable/disable helpers, and two helpers that build query values. Each
' reader sets bolExisteRegistro to False first and sets it to True only when a row is read, so
' callers test that flag after the call. Msg_Error must fill MsgErr before any check uses it. Each
' reader opens its connection and closes it in its own Finally block.
Imports System.Data.SqlClient
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Strings

Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

#Region " Variables"

    'ciudades
    'iva
    'parametros
    'cardex
    'Factura cliente

#End Region
#Region " Leer tablas"
#Region " Concepto"
    ''' <summary>
    ''' Runs the concept checks in a fixed order: row limit, non-empty key, lookup, existence.
    ''' bolErrorConcepto is cleared at the start and set at the first failing step, so the caller
    ''' can read it afterwards. Only an unknown key disables quantity and unit price; earlier
    ''' failures leave those boxes as they were.
    ''' </summary>
    Private Sub Proceso_claveConcepto()
        bolErrorConcepto = False
        If Valida_MaxConcepto() = False Then
            bolErrorConcepto = True
            Exit Sub
        End If
        If Valida_ClaveConcepto() = False Then
            bolErrorConcepto = True
            Exit Sub
        End If
        ' Valida_ExisteConcepto reads bolExisteRegistro, so this lookup must run immediately
        ' before it.
        Leer_Concepto()
        If Valida_ExisteConcepto() = False Then
            bolErrorConcepto = True
            ActivarInactivar_CantidadUnitario(False)
            Exit Sub
        End If
    End Sub
#End Region
#Region " Ciudades"
    ''' <summary>
    ''' Looks up strCveCiu in RfcCiudades and copies columns 1, 2 and 3 of the first row into
    ''' modCiu, modEdo and modPai. Each column is read in its own Try, so a NULL or non-string value
    ''' blanks only that field. The reader, command and adapter are checked for Nothing before
    ''' cleanup, so a failed Open does not raise a second error in Finally.
    ''' </summary>
    Private Sub Leer_CiudadE()
        Try
            bolExisteRegistro = False
            cnnBDRfcCiu.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiu.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRfcCiu)
            ' A blank or Nothing key is sent as DBNull; "= NULL" matches no row, so
            ' bolExisteRegistro stays False.
            Agrega_ParametroStr(cmdCiudades, "@ClaveCiudad", strCveCiu)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRfcCiu)
            Agrega_ParametroStr(dapCiudades.SelectCommand, "@ClaveCiudad", strCveCiu)
            darCiudades = cmdCiudades.ExecuteReader()

            ' Only the first matching row is used; any further rows are ignored.
            If darCiudades.HasRows Then
                If darCiudades.Read() Then
                    Try
                        modCiu = darCiudades.GetString(1).Trim()
                    Catch exc As Exception
                        modCiu = ""
                    End Try
                    Try
                        modEdo = darCiudades.GetString(2).Trim()
                    Catch exc As Exception
                        modEdo = ""
                    End Try
                    Try
                        modPai = darCiudades.GetString(3).Trim()
                    Catch exc As Exception
                        modPai = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            If Not cmdCiudades Is Nothing Then cmdCiudades.Dispose()
            If Not dapCiudades Is Nothing Then dapCiudades.Dispose()
            If Not darCiudades Is Nothing Then darCiudades.Close()
            cnnBDRfcCiu.Close()
            cnnBDRfcCiu.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same query and fills the same module fields as Leer_CiudadE. The difference is that
    ''' Finally disposes the command and adapter without first checking them for Nothing.
    ''' </summary>
    Private Sub Leer_Ciudad()
        Try
            bolExisteRegistro = False
            cnnBDRfcCiu.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiu.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRfcCiu)
            Agrega_ParametroStr(cmdCiudades, "@ClaveCiudad", strCveCiu)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRfcCiu)
            Agrega_ParametroStr(dapCiudades.SelectCommand, "@ClaveCiudad", strCveCiu)
            darCiudades = cmdCiudades.ExecuteReader()

            If darCiudades.HasRows Then
                If darCiudades.Read() Then
                    Try
                        modCiu = darCiudades.GetString(1).Trim()
                    Catch exc As Exception
                        modCiu = ""
                    End Try
                    Try
                        modEdo = darCiudades.GetString(2).Trim()
                    Catch exc As Exception
                        modEdo = ""
                    End Try
                    Try
                        modPai = darCiudades.GetString(3).Trim()
                    Catch exc As Exception
                        modPai = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If Not darCiudades Is Nothing Then darCiudades.Close()
            cnnBDRfcCiu.Close()
            cnnBDRfcCiu.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Client variant of the city lookup. It uses its own connection, cnnBDRFCciudad, and writes to
    ''' mCliCiu, mCliEdo and mCliPai. It clears lblCiudad first, so an unknown key leaves the label
    ''' empty.
    ''' </summary>
    Private Sub Leer_CiudadCli()
        Try
            lblCiudad.Text = ""
            bolExisteRegistro = False
            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC
            cnnBDRFCciudad.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRFCciudad)
            Agrega_ParametroStr(cmdCiudades, "@ClaveCiudad", strCveCiu)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRFCciudad)
            Agrega_ParametroStr(dapCiudades.SelectCommand, "@ClaveCiudad", strCveCiu)
            darCiudades = cmdCiudades.ExecuteReader()

            If darCiudades.HasRows Then
                If darCiudades.Read() Then
                    Try
                        ' Joins columns 1 and 2 as, for example, "X, Y". If either column cannot
                        ' be read, the whole label is blanked, while the three mCli fields below
                        ' are still set one by one.
                        lblCiudad.Text = darCiudades.GetString(1).Trim() & ", " & darCiudades.GetString(2).Trim()
                    Catch exc As Exception
                        lblCiudad.Text = ""
                    End Try
                    Try
                        mCliCiu = darCiudades.GetString(1).Trim()
                    Catch exc As Exception
                        mCliCiu = ""
                    End Try
                    Try
                        mCliEdo = darCiudades.GetString(2).Trim()
                    Catch exc As Exception
                        mCliEdo = ""
                    End Try
                    Try
                        mCliPai = darCiudades.GetString(3).Trim()
                    Catch exc As Exception
                        mCliPai = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If Not darCiudades Is Nothing Then darCiudades.Close()
            cnnBDRFCciudad.Close()
            cnnBDRFCciudad.Dispose()
        End Try
    End Sub
#End Region
#Region " Iva"
    ''' <summary>
    ''' Reads the decimal percentage in column 1 of RfcIvas for strClaveIva. The value is kept both
    ''' as text (strPorcIva) and as a number (decPorcIva), and is also shown in lblPorcIva. A NULL
    ''' column falls back to "0", and the row still counts as existing.
    ''' </summary>
    Private Sub Leer_Iva()
        Try
            bolExisteRegistro = False
            cnnBDRFCiva.ConnectionString = modstrcnnBDRFC
            cnnBDRFCiva.Open()
            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = @ClaveIva"
            cmdIvas = New SqlCommand(strIvas, cnnBDRFCiva)
            Agrega_ParametroStr(cmdIvas, "@ClaveIva", strClaveIva)
            dapIvas.SelectCommand = New SqlCommand(strIvas, cnnBDRFCiva)
            Agrega_ParametroStr(dapIvas.SelectCommand, "@ClaveIva", strClaveIva)
            darIvas = cmdIvas.ExecuteReader()

            If darIvas.HasRows Then
                If darIvas.Read() Then
                    Try
                        strPorcIva = darIvas.GetDecimal(1)
                    Catch exc As Exception
                        strPorcIva = "0"
                    End Try
                    ' The "%" format multiplies by 100, so the value is first divided by 100. For
                    ' example, a stored 16 becomes 0.16 and is shown as "16.00%".
                    lblPorcIva.Text = Format(CDec(strPorcIva) / 100, "#0.00%")
                    decPorcIva = CDec(strPorcIva)
                    bolExisteRegistro = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            If Not darIvas Is Nothing Then darIvas.Close()
            cnnBDRFCiva.Close()
            cnnBDRFCiva.Dispose()
        End Try
    End Sub
#End Region

#Region " Folio interno"
    ''' <summary>
    ''' Reads the parameters row with key "0001". Column 2 plus 1 becomes the next invoice folio,
    ''' and column 3 plus 1 becomes the next reference. The folio is zero-padded to modintDigFac
    ''' digits, shown in lblFactura, and checked against existing invoices before the form is used.
    ''' </summary>
    Private Sub Leer_FolioInterno()
        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strParametros = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = " & PreparaStr("0001")
            cmdParametros = New SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRFC)
            darParametros = cmdParametros.ExecuteReader()

            If darParametros.HasRows Then
                If darParametros.Read() Then
                    Try
                        intFolio = CInt(CStr(darParametros.GetInt32(2) + 1))
                        ' If the number has more digits than the current width, the width is
                        ' raised to 8. The change is kept in modintDigFac for later calls.
                        If Len(intFolio.ToString) > modintDigFac Then
                            modintDigFac = 8
                        End If
                        ' Example: modintDigFac = 6 and a stored value of 41 give 42, then
                        ' "000042". With more than 8 digits, StrDup receives a negative count and
                        ' throws, and the Catch below blanks the label.
                        strFolio = StrDup(modintDigFac - Len(intFolio.ToString), "0") + intFolio.ToString
                        mFeFol = CInt(strFolio).ToString.Trim
                        lblFactura.Text = strFolio
                        lblFeSer.Text = mFeSer
                        'hay que leer si el folio existe en dbo.RfcFacturas como factura
                        Leer_Factura()
                        If bolFac Then
                            MessageBox.Show("El número de factura " & lblFactura.Text & " ya existe " & Chr(13) & "Modifique el folio en Parámetros  ", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Close()
                        End If
                    Catch ex1 As Exception
                        lblFactura.Text = ""
                    End Try
                    bolRef = False
                    Try
                        lblReferencia.Text = CStr(darParametros.GetInt32(3) + 1)
                    Catch ex1 As Exception
                        lblReferencia.Text = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdParametros.Dispose()
            dapParametros.Dispose()
            If Not darParametros Is Nothing Then darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        ' These lines run after cleanup on every path. They overwrite strFolio and mFeFol with the
        ' label text, so both hold the padded form (for example "000042") on success and an empty
        ' string on failure.
        strFolio = lblFactura.Text.Trim
        mFeFol = strFolio
    End Sub
#End Region
#End Region
#Region " Controles"
#End Region
#Region " Mensajes"
    ''' <summary>
    ''' Only requires lblNombre to have text; it uses MsgErr(0).
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        If lblNombre.Text = "" Then
            Beep()
            ErrorProv.SetError(lblNombre, MsgErr(0))
            ValidaCampos = False
            Exit Function
        Else
            ErrorProv.SetError(lblNombre, "")
        End If

        ValidaCampos = True
    End Function
    ''' <summary>
    ''' intMensaje selects the dialog. Only case 1 stores the user's answer in respuesta; any other
    ''' value shows nothing and leaves respuesta unchanged.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                respuesta = MessageBox.Show("Confirmar para cancelar?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub
    ''' <summary>
    ''' Fills MsgErr slots 0 to 9, which the checks below pass to ErrorProv. It must run before
    ''' them, or they show whatever MsgErr already holds.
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
#End Region
#Region " Validación"
    ''' <summary>
    ''' Unlike the other checks, this one also moves focus to the empty box.
    ''' </summary>
    Private Function Valida_Rfc() As Boolean
        If txtClaveRfc.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveRfc, MsgErr(0))
            txtClaveRfc.Focus()
            Valida_Rfc = False
            Exit Function
        Else
            ErrorProv.SetError(txtClaveRfc, "")
        End If
        Valida_Rfc = True
    End Function
#End Region
#Region " Registrar seguridad"
    ''' <summary>
    ''' Copies the current user and the strTipo and strActividad values into claRegSeg, then records
    ''' the entry. Callers set strTipo and strActividad before calling.
    ''' </summary>
    Private Sub Registra_seguridad()
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()
    End Sub
#End Region
#Region " Valida Máxima cantidad de conceptos"
    ''' <summary>
    ''' Compares the current row count of davCardex with modRegPorFactura for equality. For example,
    ''' with a limit of 10, 9 rows pass and 10 rows fail.
    ''' </summary>
    Private Function Valida_MaxConcepto() As Boolean
        intReg = CInt(davCardex.Count.ToString())
        If intReg = modRegPorFactura Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(9))
            Valida_MaxConcepto = False
            Exit Function
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        Valida_MaxConcepto = True
    End Function
#End Region
#Region " Valida Nota"
    ''' <summary>
    ''' Returns True only when no invoice of type "F" carries mFolX as its note folio. When one
    ''' exists, the fields of its lowest-numbered row go into intFactX, datFechX, strNombX and
    ''' decTotaX, and the result is False. A query error also returns False. Every return path calls
    ''' Finalizar_Rfc first.
    ''' </summary>
    Private Function Valida_Nota() As Boolean
        Try
            ' A non-numeric mFolX becomes 0, so the search then looks for note folio 0.
            intFolNotaX = CInt(mFolX)
        Catch ex2 As Exception
            intFolNotaX = 0
        End Try
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            ' The folio goes through the integer and back to text before PreparaStr quotes it. For
            ' example, "0025" becomes 25 and then '25'.
            strCdx = "SELECT * FROM vwRfcFacturas " & _
                    "WHERE aTipo = " & PreparaStr("F") & _
                    " AND aFolioNota = " & PreparaStr(CStr(intFolNotaX)) & _
                    " ORDER BY aFactura"
            cmdCdx = New SqlCommand(strCdx, cnnBDRFC)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFC)
            darCdx = cmdCdx.ExecuteReader()
            If darCdx.HasRows Then
                If darCdx.Read() Then
                    'a1
                    Try
                        intFactX = darCdx.GetInt32(0)
                    Catch ex2 As Exception
                        intFactX = 0
                    End Try
                    Try
                        datFechX = darCdx.GetDateTime(1)
                    Catch ex2 As Exception
                        ' A missing date falls back to today's date.
                        datFechX = Today.Date.ToShortDateString
                    End Try
                    'a3
                    Try
                        strNombX = darCdx.GetString(3).Trim
                    Catch ex2 As Exception
                        strNombX = ""
                    End Try
                    'a8
                    Try
                        ' Column 8 is read as the total. A NULL there gives 0.
                        decTotaX = darCdx.GetDecimal(8)
                    Catch ex2 As Exception
                        decTotaX = 0
                    End Try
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
        Catch exc As Exception
            ' A failed query is reported and the note is not accepted.
            MessageBox.Show(exc.Message.ToString)
            Finalizar_Rfc()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Shared cleanup for Valida_Nota; it releases cmdCdx, dapCdx, darCdx and cnnBDRFC.
    ''' </summary>
    Private Sub Finalizar_Rfc()
        cmdCdx.Dispose()
        dapCdx.Dispose()
        If Not darCdx Is Nothing Then darCdx.Close()
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()
    End Sub
#End Region
#Region " Validar - solo números"
    ''' <summary>
    ''' Checks only that the concept key box is not empty.
    ''' </summary>
    Private Function Valida_ClaveConcepto() As Boolean
        If txtClaveConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            Valida_ClaveConcepto = False
            Exit Function
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        Valida_ClaveConcepto = True
    End Function
    ''' <summary>
    ''' Reports the result of the most recent lookup through bolExisteRegistro, so it is only
    ''' meaningful right after that lookup.
    ''' </summary>
    Private Function Valida_ExisteConcepto() As Boolean
        If bolExisteRegistro = False Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(8))
            Valida_ExisteConcepto = False
            Exit Function
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        Valida_ExisteConcepto = True
    End Function
    Private Function Valida_Cantidad() As Boolean
        ' IsNumeric accepts text such as "1.5", " 2 " or "-3" and rejects an empty box.
        If Not IsNumeric(txtCantidad.Text) Then
            Beep()
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Valida_Cantidad = False
            Exit Function
        Else
            ErrorProv.SetError(txtCantidad, "")
            Valida_Cantidad = True
        End If
    End Function
    Private Function Valida_Unitario() As Boolean
        If Not IsNumeric(txtUnitario.Text) Then
            Beep()
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Valida_Unitario = False
            Exit Function
        Else
            ErrorProv.SetError(txtUnitario, "")
            Valida_Unitario = True
        End If
    End Function
    Private Function Valida_Propina() As Boolean
        If Not IsNumeric(txtPropina.Text) Then
            Beep()
            ErrorProv.SetError(txtPropina, MsgErr(2))
            Valida_Propina = False
            Exit Function
        Else
            ErrorProv.SetError(txtPropina, "")
            Valida_Propina = True
        End If
    End Function
    Private Function Valida_Folio() As Boolean
        If Not IsNumeric(ctxtFolio.Text) Then
            Beep()
            ErrorProv.SetError(ctxtFolio, MsgErr(2))
            Valida_Folio = False
            Exit Function
        Else
            ErrorProv.SetError(ctxtFolio, "")
            Valida_Folio = True
        End If
    End Function
#End Region
#Region " Calcula_ConsumoAnual"
    ''' <summary>
    ''' Sums aSubtotal over every row that Carga_Facturas loads for the client in txtCli. Rows whose
    ''' subtotal cannot be converted are skipped by the empty Catch.
    ''' </summary>
    Private Sub Calcula_ConsumoAnual()
        decConsumoAnual = 0
        Carga_Facturas()
        ' The loop runs from 1 to Count, so each row index is intI - 1. If the load failed, davCdx
        ' still holds the view from the previous call.
        For intI = 1 To CInt(Val(davCdx.Count.ToString))
            Try
                decConsumoAnual += CDec(davCdx.Item(intI - 1).Item("aSubtotal"))
            Catch ex As Exception
            End Try
        Next
        ' For example, 1234.5 is shown as "1,234.50", while a total of 0 is shown as ".00" because
        ' "#" prints no leading digit.
        lblConsumoAnual.Text = Format(decConsumoAnual, "#,###.00").ToString
    End Sub
    ''' <summary>
    ''' Fills table "tblGrid" with the client's type "F" invoices and exposes it through davCdx as
    ''' the table's default view. The client key is passed as a parameter; the type is embedded
    ''' through PreparaStr.
    ''' </summary>
    Private Sub Carga_Facturas()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strCdx = "SELECT * FROM vwRfcFacturas " & _
                    "WHERE aCli = @Cli" & _
                    " AND aTipo = " & PreparaStr("F")
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFC)
            Agrega_ParametroStr(dapCdx.SelectCommand, "@Cli", txtCli.Text.ToString)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")

            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblGrid").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
#End Region
#Region " Activar | Inactivar tbaPrincipal"
    ''' <summary>
    ''' Toolbar buttons are addressed by fixed index. The empty Catch ignores errors such as an
    ''' index that does not exist.
    ''' </summary>
    Private Sub ActivarInactivar_Imprimir(ByVal bolValor As Boolean)
        Try
            tbaPrincipal.Buttons(15).Enabled = bolValor
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ActivarInactivar_Cancelar(ByVal bolValor As Boolean)
        Try
            tbaPrincipal.Buttons(17).Enabled = bolValor
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Buttons 1 and 3 are the client edit and save buttons, according to the inline labels.
    ''' </summary>
    Private Sub ActivarInactivar_camposCliente(ByVal bolvalor As Boolean)
        Try
            tbaPrincipal.Buttons(1).Enabled = bolvalor 'editar
            tbaPrincipal.Buttons(3).Enabled = bolvalor 'grabar
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Also enables or disables concept-key entry along with the invoice edit and save buttons.
    ''' </summary>
    Private Sub ActivarInactivar_camposFactura(ByVal bolValor As Boolean)
        Try
            tbaPrincipal.Buttons(5).Enabled = bolValor 'editar
            tbaPrincipal.Buttons(7).Enabled = bolValor 'grabar
            txtClaveConcepto.Enabled = bolValor
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' No Try here; these boxes are form controls referenced directly.
    ''' </summary>
    Private Sub ActivarInactivar_CantidadUnitario(ByVal bolValor As Boolean)
        txtCantidad.Enabled = bolValor
        txtUnitario.Enabled = bolValor
    End Sub
    Private Sub ActivarInactivar_propinaFolio(ByVal bolValor As Boolean)
        txtPropina.Enabled = bolValor
        ctxtFolio.Enabled = bolValor
    End Sub
    ''' <summary>
    ''' Buttons 20 and 22 are the OK and Back buttons, according to the inline labels.
    ''' </summary>
    Private Sub ActivarInactivar_Mensaje(ByVal bolValor As Boolean)
        Try
            tbaPrincipal.Buttons(20).Enabled = bolValor 'Ok
            tbaPrincipal.Buttons(22).Enabled = bolValor 'Back
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region " Funciones para prepara"
    ''' <summary>
    ''' Builds an SQL literal for string concatenation. A blank value becomes an unquoted NULL.
    ''' Otherwise, single quotes are doubled, the text is trimmed and wrapped in quotes, so "O'Neil
    ''' " becomes 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" + strValor.Trim + "'"
        End If
    End Function
    ''' <summary>
    ''' Adds a named parameter to the command. Nothing or blank text is sent as DBNull; any other
    ''' value is sent trimmed.
    ''' </summary>
    Private Sub Agrega_ParametroStr(ByVal cmdValor As SqlCommand, ByVal strNombre As String, ByVal strValor As String)
        If strValor Is Nothing OrElse strValor.Trim = "" Then
            cmdValor.Parameters.AddWithValue(strNombre, DBNull.Value)
        Else
            cmdValor.Parameters.AddWithValue(strNombre, strValor.Trim)
        End If
    End Sub
#End Region
#Region " Tool tips"
    ''' <summary>
    ''' Builds a multi-line tooltip for the concept key, using Chr(13) for the line breaks. It lists
    ''' the concept-key ranges and whether VAT is calculated for each.
    ''' </summary>
    Private Sub Tool_tips()
        Dim strMsg As String
        strMsg = "Clic derecho para consultar conceptos " & Chr(13) & _
                 "0001-4999 Conceptos. Se calcula iva " & Chr(13) & _
                 "5000           Factura global de venta diaria " & Chr(13) & _
                 "7000-7999 Conceptos. No se calcula iva " & Chr(13) & _
                 "8000           Propina. No se calcula iva " & Chr(13) & _
                 "9000-9999 Comentarios"
        ToolTip1.SetToolTip(txtClaveConcepto, strMsg)
    End Sub
#End Region
End Class
