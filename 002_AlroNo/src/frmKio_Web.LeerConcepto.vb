' Handles the concept-line, customer-RFC, city, VAT and folio steps of kiosk invoicing. Each
' lookup reads one row from a SQL Server table into form-level fields and controls. Each lookup
' first sets bolExisteRegistro to False and, in most lookups, sets it to True once a row is read,
' so callers test it afterwards. mMet selects how problems are reported: message boxes when it is
' 0, entries in lstFacSemMsg and the error log when it is 1. Most methods open and dispose their
' own connection, but Leer_Iva and Actualiza_Datos2 use a connection the caller must already have
' open.
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Collections.Generic
Imports System.IO.File
Imports AlroNo.SF_ConectorWS.SF_ConectorWS
Imports AlroNo.SF_ConectorWS.SF_CFD33
Imports System.Net.Mail
Imports VB = Microsoft.VisualBasic

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Declaraciones "

#End Region

#Region " Procedimientos para clave cliente"

    ''' <summary>
    ''' Stops at once when the RFC box is empty; otherwise the result of Leer_Rfc, read through
    ''' bolExisteRegistro, decides between moving on to the concept key and rejecting the customer.
    ''' </summary>
    Private Sub Proceso_claveCliente()
        ' Reset first so a True left by an earlier lookup cannot make an unknown RFC look
        ' registered.
        bolExisteRegistro = False
        If Valida_Rfc() = False Then
            Exit Sub
        End If
        Leer_Rfc()
        If bolExisteRegistro Then
            txtClaveConcepto.Focus()
        Else
            ' With mMet 0 the user sees a dialog, and with mMet 1 the text is queued in
            ' lstFacSemMsg and logged. For any other value neither happens, but the cancel and RFC
            ' reset below still run.
            Select Case mMet
                Case Is = 0
                    MessageBox.Show("No existe el RFC  " & txtRfc.Text & vbCr & _
                                    vbCr & "Primero debe darse de alta en el sistema," & _
                                    "para utilizar el Kiosco de Facturación.", "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Is = 1
                    strMsgLog = "No existe el RFC  " & txtRfc.Text
                    lstFacSemMsg.Add(strMsgLog)
                    Grabar_ErrLog()
            End Select
            ' A rejected RFC cancels the invoice in progress and clears the box so a new RFC can
            ' be typed.
            Proceso_cancelar()
            txtRfc.Text = ""
            txtRfc.Focus()
        End If
    End Sub
#End Region

#Region " Procedimientos para clave concepto"

    ''' <summary>
    ''' Looks up the typed concept key and loads the concept into the line-entry controls. It reads
    ''' columns by position from SELECT *: 0 key, 1 description, 2 unit price, 3 unit. A change in
    ''' the table's column order would therefore put the wrong values here.
    ''' </summary>
    Private Sub Leer_Concepto()
        ' Set before the Try, so it is True even when the lookup fails or finds nothing.
        bolNuevoCardex = True
        Try
            'Se agrega para mostrar el concepto que se ha ingresado
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strConceptos = "SELECT * FROM rfcConceptos " & _
                "WHERE rfcConceptos_ClaveConcepto = @ClaveConcepto"
            cmdConceptos = New SqlClient.SqlCommand(strConceptos, cnnBDRFC)
            ' The key goes in as a parameter, so a quote typed in the box cannot alter the
            ' statement.
            cmdConceptos.Parameters.AddWithValue("@ClaveConcepto", txtClaveConcepto.Text)
            dapConceptos.SelectCommand = New SqlClient.SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand.Parameters.AddWithValue("@ClaveConcepto", txtClaveConcepto.Text)
            ' Only the first matching row is used; later duplicates of the key are ignored.
            darConceptos = cmdConceptos.ExecuteReader
            If darConceptos.HasRows Then
                If darConceptos.Read Then
                    strClave = darConceptos.GetString(0).Trim
                    strDescripcion = darConceptos.GetString(1).Trim
                    decUnitario = darConceptos.GetDecimal(2)
                    ' GetString throws when column 3 is NULL or not text, and the catch turns that
                    ' into the default unit "PZA".
                    Try
                        strUniX = darConceptos.GetString(3).Trim
                    Catch ex As Exception
                        strUniX = "PZA"
                    End Try

                    ' The key is locked once found so the loaded description and price cannot fall
                    ' out of step with it; quantity and price open for entry.
                    txtClaveConcepto.Enabled = False

                    txtCantidad.Enabled = True
                    txtUnitario.Enabled = True

                    lblDescripcionConcepto.Text = strDescripcion
                    ' Shown with thousands separators and two decimals, so a catalog price of
                    ' 1234.5 appears as "1,234.50".
                    txtUnitario.Text = Format(decUnitario, "#,##0.00").ToString
                    ' Only when modPrecioUni is "1" may the user change the catalog price. With
                    ' any other value, the price box is disabled again right after being enabled.
                    If modPrecioUni <> "1" Then
                        txtUnitario.Enabled = False
                    End If
                    bolExisteRegistro = True
                End If
            End If

            'Fin del Codigo: Se agrega para mostrar el Concepto que se ha ingresado
        Catch ex As Exception
            ' In mode 1 no dialog is shown, but every error is still written to the log with the
            ' method name as prefix.
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_Concepto - " & ex.Message
            Grabar_ErrLog()
        Finally
            ' Because the connection is disposed after every lookup, each method assigns
            ' ConnectionString again before calling Open.
            cmdConceptos.Dispose()
            dapConceptos.Dispose()
            darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the concept whose key is modClaveFacManual for its description (column 1) and unit
    ''' (column 3). The key is concatenated into the SQL through PreparaStr. bolExisteRegistro is
    ''' reset but never set True, so it stays False whether or not a row is found.
    ''' </summary>
    Private Sub Leer_Concepto2()
        ' Default description used when no row matches; a matching row with an unreadable
        ' description yields "" instead.
        strDesConX = "CONCEPTO"
        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strConceptos = "SELECT * FROM rfcConceptos " & _
                "WHERE rfcConceptos_ClaveConcepto = " & PreparaStr(modClaveFacManual)
            cmdConceptos = New SqlClient.SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand = New SqlClient.SqlCommand(strConceptos, cnnBDRFC)
            darConceptos = cmdConceptos.ExecuteReader
            If darConceptos.HasRows Then
                If darConceptos.Read Then
                    Try
                        strDesConX = darConceptos.GetString(1).Trim
                    Catch ex As Exception
                        strDesConX = ""
                    End Try

                    ' strUniX is only assigned on a hit, so on a miss it keeps whatever an earlier
                    ' lookup left in it.
                    Try
                        strUniX = darConceptos.GetString(3).Trim
                    Catch ex As Exception
                        strUniX = "PZA"
                    End Try

                End If
            End If

        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_Concepto2 - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdConceptos.Dispose()
            dapConceptos.Dispose()
            darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the fixed concept "0000" for SAT data: product key (column 4), unit key (column 5),
    ''' and their descriptions (columns 7 and 8).
    ''' </summary>
    Private Sub Leer_Concepto0000()
        Try
            bolExisteRegistro = False
            ' Only these two are cleared up front. strCveSatDes and strUniSatDes keep their
            ' previous values when no "0000" row exists.
            mCveSat = ""
            mUniSat = ""
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strConceptos = "SELECT * FROM rfcConceptos " & _
                "WHERE rfcConceptos_ClaveConcepto = " & PreparaStr("0000")
            cmdConceptos = New SqlClient.SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand = New SqlClient.SqlCommand(strConceptos, cnnBDRFC)
            darConceptos = cmdConceptos.ExecuteReader
            If darConceptos.HasRows Then
                If darConceptos.Read Then
                    Try
                        mCveSat = darConceptos.GetString(4).Trim
                    Catch ex As Exception
                        mCveSat = ""
                    End Try

                    Try
                        mUniSat = darConceptos.GetString(5).Trim
                    Catch ex As Exception
                        mUniSat = ""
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

                End If
            End If
        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_Concepto0000 - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdConceptos.Dispose()
            dapConceptos.Dispose()
            darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

#End Region

#Region " Actualiza Datos"

    ''' <summary>
    ''' Runs whatever statement the caller placed in strDatos, on a connection opened and disposed
    ''' here. Errors are reported and logged but not rethrown, and nothing tells the caller the
    ''' statement failed.
    ''' </summary>
    Private Sub Actualiza_Datos()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            strMsgLog = "Actualiza_Datos - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same as Actualiza_Datos but without opening or closing cnnBDRFC. The caller must have it
    ''' open, and several statements can then run on that one connection.
    ''' </summary>
    Private Sub Actualiza_Datos2()
        Try
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            strMsgLog = "Actualiza_Datos2 - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub

#End Region

#Region " Procedimientos para registros del Cardex"

    ''' <summary>
    ''' Checks run in order and the first failure returns False, so later fields keep the error
    ''' marks from their last check. Only the empty-key case moves focus. For example, key "A1" with
    ''' quantity "x" marks quantity and never checks the unit price.
    ''' </summary>
    Private Function Valida_RegistroConcepto() As Boolean
        If txtClaveConcepto.Text = "" Then
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            txtClaveConcepto.Focus()
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If

        ' IsNumeric only checks that the text converts; it places no range on it, so zero or
        ' negative quantities pass here.
        If Not IsNumeric(txtCantidad.Text) Then
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtCantidad, "")
        End If

        If Not IsNumeric(txtUnitario.Text) Then
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtUnitario, "")
        End If

        Return True
    End Function

    ''' <summary>
    ''' Clears the line-entry area after a concept line is handled or abandoned, and hides the
    ''' extension label until a new line computes one.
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

#End Region

#Region " Procedimientos para clave concepto "

    ''' <summary>
    ''' Sets bolErrorConcepto for the caller, which reads it after this method returns. The
    ''' line-count limit is checked before the key and before any database access. The existence
    ''' check runs after Leer_Concepto, so it can see that method's result.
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

        Leer_Concepto()

        If Not Valida_ExisteConcepto() Then
            bolErrorConcepto = True
            ' A missing concept also disables quantity and unit price, because Leer_Concepto
            ' enabled them only on a hit.
            ActivarInactivar_CantidadUnitario(False)
            Exit Sub
        End If

    End Sub
#End Region

#Region " Procedimientos para ciudades "

    ''' <summary>
    ''' Reads the city for strCveCiu into modCiu, modEdo and modPai (columns 1 to 3). Those fields
    ''' are only assigned on a hit, so on a miss they keep earlier values and only bolExisteRegistro
    ''' shows the failure.
    ''' </summary>
    Private Sub Leer_CiudadE()
        Try

            bolExisteRegistro = False
            cnnBDRfcCiu.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiu.Open()

            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(strCveCiu)
            cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDRfcCiu)
            dapCiudades.SelectCommand = New SqlClient.SqlCommand(strCiudades, cnnBDRfcCiu)
            darCiudades = cmdCiudades.ExecuteReader

            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    Try
                        modCiu = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        modCiu = ""
                    End Try
                    Try
                        modEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        modEdo = ""
                    End Try
                    Try
                        modPai = darCiudades.GetString(3).Trim
                    Catch ex As Exception
                        modPai = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_CiudadE - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
            cnnBDRfcCiu.Close()
            cnnBDRfcCiu.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup and outputs as Leer_CiudadE, on the same connection and with the same behaviour
    ''' on a miss.
    ''' </summary>
    Private Sub Leer_Ciudad()

        Try

            bolExisteRegistro = False
            cnnBDRfcCiu.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiu.Open()

            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(strCveCiu)
            cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDRfcCiu)
            dapCiudades.SelectCommand = New SqlClient.SqlCommand(strCiudades, cnnBDRfcCiu)
            darCiudades = cmdCiudades.ExecuteReader

            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    Try
                        modCiu = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        modCiu = ""
                    End Try
                    Try
                        modEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        modEdo = ""
                    End Try
                    Try
                        modPai = darCiudades.GetString(3).Trim
                    Catch ex As Exception
                        modPai = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_Ciudad - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
            cnnBDRfcCiu.Close()
            cnnBDRfcCiu.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the customer's city for strCveCiu. Column 1 is written both to the on-screen txtCiu
    ''' box and to mCliCiu, with state and country going to mCliEdo and mCliPai.
    ''' </summary>
    Private Sub Leer_CiudadCli()
        Try
            ' txtCiu is emptied before the query, so a miss leaves the box blank, while the mCli
            ' fields keep their previous values.
            txtCiu.Text = ""
            bolExisteRegistro = False
            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC
            cnnBDRFCciudad.Open()

            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(strCveCiu)
            cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDRFCciudad)
            dapCiudades.SelectCommand = New SqlClient.SqlCommand(strCiudades, cnnBDRFCciudad)
            darCiudades = cmdCiudades.ExecuteReader
            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    Try
                        txtCiu.Text = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        txtCiu.Text = ""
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
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_CiudadCli - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
            cnnBDRFCciudad.Close()
            cnnBDRFCciudad.Dispose()
        End Try
    End Sub

#End Region

#Region " Procedimientos para ivas "

    ''' <summary>
    ''' Looks up the VAT rate for strClaveIva on cnnBDRFCiva, which this method neither opens nor
    ''' closes, so the caller must open it first and close it later.
    ''' </summary>
    Private Sub Leer_Iva()

        Try

            bolExisteRegistro = False
            ' Zero is the result both when the key has no row and when column 1 cannot be read as
            ' a decimal. Only bolExisteRegistro tells the two cases apart.
            decPorcIva = 0

            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(strClaveIva)
            cmdIvas = New SqlClient.SqlCommand(strIvas, cnnBDRFCiva)
            dapIvas.SelectCommand = New SqlClient.SqlCommand(strIvas, cnnBDRFCiva)
            darIvas = cmdIvas.ExecuteReader

            If darIvas.HasRows Then
                If darIvas.Read Then
                    Try
                        decPorcIva = darIvas.GetDecimal(1)
                    Catch ex As Exception
                        decPorcIva = 0
                    End Try
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_Iva - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            darIvas.Close()
        End Try

    End Sub

#End Region

#Region " Procedimientos para factura "

    ''' <summary>
    ''' Computes the next internal invoice folio from the parameters row for strClaveParametros:
    ''' column 2 plus one, left-padded with zeros to modintDigFac digits. It also shows the next
    ''' reference number, column 3 plus one.
    ''' </summary>
    Private Sub Leer_FolioInterno()
        Try

            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strParametros = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClaveParametros.ToString)
            cmdParametros = New SqlClient.SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand = New SqlClient.SqlCommand(strParametros, cnnBDRFC)
            darParametros = cmdParametros.ExecuteReader

            If darParametros.HasRows Then
                If darParametros.Read Then
                    Try
                        ' Example: stored folio 41 with modintDigFac 6 gives intFolio 42, strFolio
                        ' "000042" and, for now, mFeFol "42".
                        intFolio = CInt(CStr(darParametros.GetInt32(2) + 1))
                        ' When the folio outgrows the width, the width becomes 8 in the shared
                        ' field, so later folios use it too. For example, width 4 and folio 12345
                        ' give "00012345". A folio of more than 8 digits makes StrDup throw, and
                        ' the catch below leaves the label empty.
                        If Len(intFolio.ToString) > modintDigFac Then
                            modintDigFac = 8
                        End If
                        strFolio = StrDup(modintDigFac - Len(intFolio.ToString), "0") & intFolio.ToString
                        mFeFol = CInt(strFolio).ToString.Trim

                        lblFactura.Text = strFolio

                        lblFeSer.Text = mFeSer

                        ' bolFac, checked after Leer_Factura, marks a folio already used; the
                        ' invoice is then reported and cancelled rather than issued twice.
                        Leer_Factura()
                        If bolFac Then
                            Select Case mMet
                                Case Is = 0
                                    MessageBox.Show("El número de factura " & lblFactura.Text & " ya existe " _
                                                            & vbCr & "Modifique el folio en Parámetros  ", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Case Is = 1
                                    strMsgLog = "El número de factura " & lblFactura.Text & " ya existe "
                                    lstFacSemMsg.Add(strMsgLog)
                                    Grabar_ErrLog()
                            End Select
                            Cancelar()
                        End If
                    Catch ex As Exception
                        lblFactura.Text = ""
                    End Try
                    bolRef = False
                    Try
                        ' The reference is only displayed here; a failed read leaves it blank
                        ' without affecting the folio.
                        lblReferencia.Text = CStr(darParametros.GetInt32(3) + 1)
                    Catch ex As Exception
                        lblReferencia.Text = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            strMsgLog = "Leer_FolioInterno - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdParametros.Dispose()
            dapParametros.Dispose()
            ' Guarded because ExecuteReader may not have run when the query failed.
            If darParametros IsNot Nothing Then darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

        ' Runs after the Try, so mFeFol ends as the padded label text ("000042" in the example
        ' above) rather than the unpadded value, and as "" when the folio could not be computed.
        strFolio = lblFactura.Text.Trim
        mFeFol = strFolio

    End Sub

#End Region

#Region " Válida datos "

    ''' <summary>
    ''' Only the name is required here; other customer fields pass unchecked.
    ''' </summary>
    Private Function ValidaCampos() As Boolean

        If txtNom.Text = "" Then
            ErrorProv.SetError(txtNom, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtNom, "")
        End If

        Return True
    End Function

#End Region

#Region " Exhibe mensajes "

    ''' <summary>
    ''' With intMensaje 1 the user's Yes/No goes into respuesta for the caller to test. With 2 only
    ''' a notice is shown and respuesta is left unchanged; other values show nothing.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case Is = 1
                respuesta = MessageBox.Show("Confirmar para cancelar?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case Is = 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub

#End Region

#Region " Procedimientos para mensajes de error "

    ''' <summary>
    ''' The validators in this class read MsgErr(0), MsgErr(2) and MsgErr(9), so these texts must be
    ''' filled before any validation runs, or the error marks show no text.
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

#Region " Procedimientos para la validación de rfc "

    ''' <summary>
    ''' Only checks that an RFC was entered; its format and registration are left to the lookup in
    ''' Proceso_claveCliente.
    ''' </summary>
    Private Function Valida_Rfc() As Boolean
        If txtRfc.Text = "" Then
            ErrorProv.SetError(txtRfc, MsgErr(0))
            txtRfc.Focus()
            Return False
        Else
            ErrorProv.SetError(txtRfc, "")
        End If

        Return True
    End Function

#End Region

#Region " Procedimientos para registro de seguridad "

    ''' <summary>
    ''' Callers set strTipo and strActividad before calling, since they are copied into the security
    ''' record together with the logged-in user.
    ''' </summary>
    Private Sub Registra_seguridad()
        'Registro de seguridad
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()
    End Sub

#End Region

#Region " Procedimiento para max registros "

    ''' <summary>
    ''' Counts the rows already in davCardex and blocks a new line when the count equals
    ''' modRegPorFactura. For example, with a limit of 20 and 20 lines entered it returns False and
    ''' marks the key box.
    ''' </summary>
    Private Function Valida_MaxConcepto() As Boolean
        intReg = CInt(davCardex.Count.ToString)
        If intReg = modRegPorFactura Then
            ErrorProv.SetError(txtClaveConcepto, MsgErr(9))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        Return True
    End Function

#End Region

End Class
