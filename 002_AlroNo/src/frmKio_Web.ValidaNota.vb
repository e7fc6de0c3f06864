' Validates and loads invoice data for the form. Valida_Nota checks whether an invoice already
' exists for the current note folio, Carga_Facturas loads the client's invoices, and
' Calcula_ConsumoAnual totals them. The database routines share the form-level connection
' cnnBDRFC, the command cmdCdx, the adapter dapCdx and the reader darCdx, so each one opens the
' connection itself and releases these objects before it returns. The Valida_ routines mark or
' clear an error on a single input control through ErrorProv, and the remaining routines enable
' fields, quote SQL values and set tooltips.
Imports System
Imports System.Data
Imports System.Data.sqlclient
Imports System.drawing.printing
Imports System.Windows.forms
Imports ControlTextBoxString
Imports System.math
Imports System.io

Partial public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    'Mensajes de validar

    Private Function Valida_Nota() As Boolean
        'verifica que se ha tomado el pedido en el restaurante
        Dim ex As Exception
        Try
            ' If reading mFolX fails, the folio becomes 0, which PreparaStr turns into the quoted
            ' text '0' rather than NULL.
            intFolNotaX = mFolX
        Catch ex
            intFolNotaX = 0
        End Try

        Dim exx As Exception
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strCdx = "SELECT * FROM vwRfcFacturas WHERE aTipo = " + PreparaStr("F") + _
                                                " AND aFolioNota = " + _
                                                PreparaStr(intFolNotaX) + " ORDER BY aFactura"
            ' The base query filters by type F and note folio. For Cedis it adds aFeSer = mFeSer.
            ' If character 68 of mVecRfc is also "1", that filter is replaced by aFeAnoApr = mSuc,
            ' so only one of the two extra conditions ever applies.
            If mBolCedisRfc = True Then
                'Si es Cedis
                strCdx = "SELECT * FROM vwRfcFacturas WHERE aTipo = " + PreparaStr("F") + _
                                                         " AND aFolioNota = " + _
                                                         PreparaStr(intFolNotaX) + _
                                                         " AND aFeSer = " + PreparaStr(mFeSer) + " ORDER BY aFactura"
                If (Mid$(mVecRfc, 68, 1)) = "1" Then
                    'vigente
                    'si es Cedis
                    strCdx = "SELECT * FROM vwRfcFacturas WHERE aTipo = " + PreparaStr("F") + _
                                                             " AND aFolioNota = " + _
                                                             PreparaStr(intFolNotaX) + _
                                                             " AND aFeAnoApr = " + PreparaStr(mSuc) + " ORDER BY aFactura"
                End If
            End If
            cmdCdx = New System.Data.sqlclient.SqlCommand(strCdx, cnnBDRFC)
            ' Finalizar_Rfc disposes both the command and the adapter, so both are given a command
            ' here.
            dapCdx.SelectCommand = New System.Data.sqlclient.SqlCommand(strCdx, cnnBDRFC)
            darCdx = cmdCdx.ExecuteReader
            ' Returns True only when no invoice row matches, meaning the note can still be
            ' invoiced. A match or any exception returns False.
            If darCdx.HasRows = True Then
                If darCdx.Read = True Then
                    Dim exx1 As Exception
                    Try
                        ' Fields are read by column ordinal from the first row in aFactura order.
                        ' Each read has its own fallback, so one bad column does not stop the
                        ' others.
                        intFactX = darCdx.GetInt32(0)
                    Catch exx1
                        intFactX = 0
                    End Try
                    Dim exx2 As Exception
                    Try
                        datFechX = darCdx.GetDateTime(1)
                    Catch exx2
                        ' The short date string is converted back into a Date, so the fallback is
                        ' today at midnight.
                        datFechX = Today.Date.ToShortDateString
                    End Try
                    Dim exx3 As Exception
                    Try
                        strNombX = darCdx.GetString(3).Trim
                    Catch exx3
                        strNombX = ""
                    End Try
                    Dim exx4 As Exception
                    Try
                        decTotaX = darCdx.GetDecimal(8)
                    Catch exx4
                        decTotaX = 0
                    End Try
                    Dim exx5 As Exception
                    Try
                        facSerie = darCdx.GetString(24)
                    Catch exx5
                        ' With no series in column 24, the form's current series mFeSer is used.
                        facSerie = mFeSer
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
        Catch exx
            strMsgLog = "Valida_Nota - " & exx.Message
            Grabar_ErrLog()
            Finalizar_Rfc()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Every exit path of Valida_Nota calls this routine. The reader is closed before the
    ''' connection is closed and disposed.
    ''' </summary>
    Private Sub Finalizar_Rfc()
        cmdCdx.Dispose()
        dapCdx.Dispose()
        If darCdx IsNot Nothing Then darCdx.Close()
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()
    End Sub
    Private Function Valida_ClaveConcepto() As Boolean
        ' An empty key shows message MsgErr(0). Setting the error text to "" removes the
        ' ErrorProvider mark from the control.
        If txtClaveConcepto.Text = "" Then
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
            Return True
        End If
    End Function
    Private Function Valida_ExisteConcepto() As Boolean
        ' Depends on bolExisteRegistro having been set by an earlier concept lookup.
        If bolExisteRegistro = False Then
            ErrorProv.SetError(txtClaveConcepto, MsgErr(8))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
            Return True
        End If
    End Function
    Private Function Valida_Cantidad() As Boolean
        ' Empty or non-numeric text fails IsNumeric, so the field is flagged with MsgErr(2).
        If IsNumeric(txtCantidad.Text) = False Then
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtCantidad, "")
            Return True
        End If
    End Function
    Private Function Valida_Unitario() As Boolean
        If IsNumeric(txtUnitario.Text) = False Then
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtUnitario, "")
            Return True
        End If
    End Function
    Private Function Valida_Propina() As Boolean
        If IsNumeric(txtPropina.Text) = False Then
            ErrorProv.SetError(txtPropina, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtPropina, "")
            Return True
        End If
    End Function
    Private Function Valida_Folio() As Boolean
        If IsNumeric(ctxtFolio.Text) = False Then
            ErrorProv.SetError(ctxtFolio, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(ctxtFolio, "")
            Return True
        End If
    End Function
    Private Sub Calcula_ConsumoAnual()
        ' Carga_Facturas must run after this reset, because it refills davCdx with the client's
        ' invoices.
        decConsumoAnual = 0
        Carga_Facturas()
        Dim intTotReg As Integer
        intTotReg = Val(davCdx.Count.ToString)
        For intI = 1 To intTotReg
            Dim ex As Exception
            Try
                ' Rows whose aSubtotal cannot be added, such as a null value, are skipped
                ' silently. For example, subtotals 1000 and 234.5 give 1234.5.
                decConsumoAnual = decConsumoAnual + davCdx(intI - 1).Item("aSubtotal")
            Catch ex
            End Try
        Next
        ' The format "#,###.00" shows 1234.5 as "1,234.50" and a total of 0 as ".00".
        lblConsumoAnual.Text = Format(decConsumoAnual, "#,###.00").ToString
    End Sub
    Private Sub Carga_Facturas()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strCdx = "SELECT * FROM vwRfcFacturas WHERE aCli = @aCli" + _
                     " AND aTipo = " + PreparaStr("F")
            dapCdx.SelectCommand = New System.Data.sqlclient.SqlCommand(strCdx, cnnBDRFC)
            If txtCli.Text.ToString.Trim = "" Then
                ' An empty client is sent as DBNull. With SQL Server's default null comparison,
                ' aCli = NULL matches no rows, so the view comes back empty.
                dapCdx.SelectCommand.Parameters.AddWithValue("@aCli", DBNull.Value)
            Else
                dapCdx.SelectCommand.Parameters.AddWithValue("@aCli", txtCli.Text.ToString.Trim)
            End If
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")
            If (dasCdx Is Nothing) = False Then
                davCdx = New DataView
                ' davCdx is the default view of the filled table "tblGrid". Calcula_ConsumoAnual
                ' reads it by row index.
                davCdx = dasCdx.Tables("tblGrid").DefaultView
            End If

        Catch ex As Exception
            ' After an error, an empty view makes Calcula_ConsumoAnual loop zero times and show
            ' ".00".
            davCdx = New DataView(New DataTable)
            ' The message box is shown only when mMet is not 1. The error is logged in either
            ' case.
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Carga_Facturas - " & ex.Message
            Grabar_ErrLog()
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    Private Sub ActivarInactivar_camposFactura(ByVal bolValor As Boolean)
        'Activa o inactiva los campos de la factura para poder modificar o ingresar datos
        txtClaveConcepto.Enabled = bolValor
    End Sub
    ''' <summary>
    ''' Quantity and unit price are always enabled or disabled together.
    ''' </summary>
    Private Sub ActivarInactivar_CantidadUnitario(ByVal bolValor As Boolean)
        txtCantidad.Enabled = bolValor
        txtUnitario.Enabled = bolValor
    End Sub
    ''' <summary>
    ''' Tip and folio are always enabled or disabled together.
    ''' </summary>
    Private Sub ActivarInactivar_propinaFolio(ByVal bolValor As Boolean)
        txtPropina.Enabled = bolValor
        ctxtFolio.Enabled = bolValor
    End Sub
    ''' <summary>
    ''' Blank or whitespace-only input returns the unquoted keyword NULL. Any other input has its
    ''' single quotes doubled and is trimmed and quoted, so ab'c becomes 'ab''c'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If
    End Function
    ''' <summary>
    ''' Chr(13) breaks the tooltip into one line per concept-key range.
    ''' </summary>
    Private Sub Tool_tips()
        'Asigna el objeto al que se le aplica la descripción del tool tips
        ToolTip1.SetToolTip(txtClaveConcepto, "Clic derecho para consultar conceptos " & Chr(13) & _
        "0001-4999 Conceptos. Se calcula iva " & Chr(13) & _
        "5000           Factura global de venta diaria " & Chr(13) & _
        "7000-7999 Conceptos. No se calcula iva " & Chr(13) & _
        "8000           Propina. No se calcula iva " & Chr(13) & _
        "9000-9999 Comentarios" _
        )
    End Sub
End Class
