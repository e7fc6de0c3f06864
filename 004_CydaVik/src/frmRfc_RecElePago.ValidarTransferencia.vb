' Validates the bank data of a transfer payment, converts balances with an exchange rate, tests
' connections, derives a company name without its corporate suffix, reads the VAT rate, loads
' cardex rows and fills the time-zone list. Methods share form-level fields instead of parameters.
' RepToCxcEmp fills strFolio, mCli, mNomCli and decAbo for each document row, then calls
' Grabar_CdxCxc. Grabar_CdxCxc builds an INSERT from those fields and hands it through strDatos to
' Actualiza_datosCxc. Actualiza_datosCxc runs it on cnnBDCxc, so the caller must open that
' connection first.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates


Imports System.IO
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports dllActualizaBDRfc
Imports itextsharp.text
Imports itextsharp.text.pdf
Imports dllInstServSierra.WindowsService
Imports dllActualizaSsKey
Imports dllActualizaSsDat
Partial Public Class frmRfc_RecElePago
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks fields in a fixed order: issuing bank RFC, receiving bank RFC, issuing account,
    ''' receiving account. At the first bad field it beeps, sets the ErrorProv message, focuses the
    ''' field and returns False. An empty field always passes. If a check throws, the catch clears
    ''' the error and validation moves on to the next field.
    ''' </summary>
    Private Function Validar_CamposTrf() As Boolean

        Try
            ' Trimmed length must be 0 or 12, so an 11- or 13-character RFC fails.
            If Len(txtRfcBcoEmi.Text.Trim) = 0 Or Len(txtRfcBcoEmi.Text.Trim) = 12 Then
                ErrorProv.SetError(txtRfcBcoEmi, "")
            Else
                Beep()
                ErrorProv.SetError(txtRfcBcoEmi, "El Rfc del banco emisor debe ser persona moral 12 caracteres.")
                txtRfcBcoEmi.Focus()
                Return False
            End If
        Catch ex As Exception
            txtRfcBcoEmi.Text = ""
            ErrorProv.SetError(txtRfcBcoEmi, "")
        End Try

        Try
            If Len(txtRfcBcoRec.Text.Trim) = 0 Or Len(txtRfcBcoRec.Text.Trim) = 12 Then
                ErrorProv.SetError(txtRfcBcoRec, "")
            Else
                Beep()
                ErrorProv.SetError(txtRfcBcoRec, "El Rfc del banco receptor debe ser persona moral 12 caracteres.")
                txtRfcBcoRec.Focus()
                Return False
            End If
        Catch ex As Exception
            txtRfcBcoRec.Text = ""
            ErrorProv.SetError(txtRfcBcoRec, "")
        End Try

        ' The first two characters of the selected payment-form item choose the allowed account
        ' lengths. Any code other than 02, 03, 04, 05, 28 or 29 skips the account check entirely.
        Select Case Mid(cmbForPag.SelectedItem, 1, 2)
            Case "02"
                Try
                    Select Case Len(txtCtaBcoEmi.Text.Trim)
                        ' For "02", a 10-, 11- or 18-character account passes; a 12-character one
                        ' fails with the message below.
                        Case 0, 10, 11, 18
                            ErrorProv.SetError(txtCtaBcoEmi, "")
                        Case Else
                            Beep()
                            ErrorProv.SetError(txtCtaBcoEmi, "Debe ser de 10, 11 o 18 dígitos...")
                            txtCtaBcoEmi.Focus()
                            Return False
                    End Select
                Catch ex As Exception
                    txtRfcBcoEmi.Text = ""
                    ErrorProv.SetError(txtCtaBcoEmi, "")
                End Try
            Case "03"
                Try
                    Select Case Len(txtCtaBcoEmi.Text.Trim)
                        ' For "03", a 12-character account fails, while 16 is accepted here but
                        ' not under "02".
                        Case 0, 10, 16, 18
                            ErrorProv.SetError(txtCtaBcoEmi, "")
                        Case Else
                            Beep()
                            ErrorProv.SetError(txtCtaBcoEmi, "Debe ser de 10, 16 o 18 dígitos...")
                            txtCtaBcoEmi.Focus()
                            Return False
                    End Select
                Catch ex As Exception
                    txtCtaBcoEmi.Text = ""
                    ErrorProv.SetError(txtCtaBcoEmi, "")
                End Try
            ' Codes 04, 28 and 29 share the same rule: only 15 or 16 characters.
            Case "04", "28", "29"
                Try
                    Select Case Len(txtCtaBcoEmi.Text.Trim)
                        Case 0, 15, 16
                            ErrorProv.SetError(txtCtaBcoEmi, "")
                        Case Else
                            Beep()
                            ErrorProv.SetError(txtCtaBcoEmi, "Debe ser de 15 o 16 dígitos...")
                            txtCtaBcoEmi.Focus()
                            Return False
                    End Select
                Catch ex As Exception
                    txtCtaBcoEmi.Text = ""
                    ErrorProv.SetError(txtCtaBcoEmi, "")
                End Try
            Case "05"
                Try
                    Select Case Len(txtCtaBcoEmi.Text.Trim)
                        ' Code 05 accepts every length allowed by the other codes combined.
                        Case 0, 10, 11, 15, 16, 18
                            ErrorProv.SetError(txtCtaBcoEmi, "")
                        Case Else
                            Beep()
                            ErrorProv.SetError(txtCtaBcoEmi, "Debe ser de 10,11,15,16 o 18 dígitos...")
                            txtCtaBcoEmi.Focus()
                            Return False
                    End Select
                Catch ex As Exception
                    txtCtaBcoEmi.Text = ""
                    ErrorProv.SetError(txtCtaBcoEmi, "")
                End Try
        End Select

        ' Applies the same table to the receiving account, so both accounts follow identical rules
        ' for a given payment form.
        Select Case Mid(cmbForPag.SelectedItem, 1, 2)
            Case "02"
                Try
                    Select Case Len(txtCtaBcoRec.Text.Trim)
                        Case 0, 10, 11, 18
                            ErrorProv.SetError(txtCtaBcoRec, "")
                        Case Else
                            Beep()
                            ErrorProv.SetError(txtCtaBcoRec, "Debe ser de 10, 11 o 18 dígitos...")
                            txtCtaBcoRec.Focus()
                            Return False
                    End Select
                Catch ex As Exception
                    txtCtaBcoRec.Text = ""
                    ErrorProv.SetError(txtCtaBcoRec, "")
                End Try
            Case "03"
                Try
                    Select Case Len(txtCtaBcoRec.Text.Trim)
                        Case 0, 10, 16, 18
                            ErrorProv.SetError(txtCtaBcoRec, "")
                        Case Else
                            Beep()
                            ErrorProv.SetError(txtCtaBcoRec, "Debe ser de 10, 16 o 18 dígitos...")
                            txtCtaBcoRec.Focus()
                            Return False
                    End Select
                Catch ex As Exception
                    txtCtaBcoRec.Text = ""
                    ErrorProv.SetError(txtCtaBcoRec, "")
                End Try
            Case "04", "28", "29"
                Try
                    Select Case Len(txtCtaBcoRec.Text.Trim)
                        Case 0, 15, 16
                            ErrorProv.SetError(txtCtaBcoRec, "")
                        Case Else
                            Beep()
                            ErrorProv.SetError(txtCtaBcoRec, "Debe ser de 15 o 16 dígitos...")
                            txtCtaBcoRec.Focus()
                            Return False
                    End Select
                Catch ex As Exception
                    txtCtaBcoRec.Text = ""
                    ErrorProv.SetError(txtCtaBcoRec, "")
                End Try
            Case "05"
                Try
                    Select Case Len(txtCtaBcoRec.Text.Trim)
                        Case 0, 10, 11, 15, 16, 18
                            ErrorProv.SetError(txtCtaBcoRec, "")
                        Case Else
                            Beep()
                            ErrorProv.SetError(txtCtaBcoRec, "Debe ser de 10,11,15,16 o 18 dígitos...")
                            txtCtaBcoRec.Focus()
                            Return False
                    End Select
                Catch ex As Exception
                    txtCtaBcoRec.Text = ""
                    ErrorProv.SetError(txtCtaBcoRec, "")
                End Try
        End Select

        ' Reached only when every check passed or was skipped.
        Return True

    End Function

    ''' <summary>
    ''' Opens the exchange-rate calculator modally and disposes it afterwards, since ShowDialog does
    ''' not dispose the form. It then copies the form-level mTcaCal into txtTca and moves focus to
    ''' txtNumOpe.
    ''' </summary>
    Private Sub CalcularTipoDeCambioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcularTipoDeCambioToolStripMenuItem.Click

        Cursor.Current = Cursors.WaitCursor

        Dim frmRfc_CalcularTca As New frmRfc_CalcularTca()

        frmRfc_CalcularTca.ShowDialog()
        frmRfc_CalcularTca.Dispose()

        Cursor.Current = Cursors.Default

        txtTca.Text = mTcaCal
        txtNumOpe.Focus()

    End Sub

    ''' <summary>
    ''' Converts decSalAnt with the rate in txtTca after Revisar_Tca runs. Index 0 multiplies and
    ''' index 1 divides. For example, a balance of 1000 at rate 20 gives 20000 or 50. A non-numeric
    ''' rate, or a zero rate when dividing, throws and leaves 0. Any other index leaves decPagoEnDls
    ''' unchanged before it is shown.
    ''' </summary>
    Private Sub CalcularSaldoEnDólaresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcularSaldoEnDólaresToolStripMenuItem.Click

        Revisar_Tca()

        Select Case cmbMon.SelectedIndex
            Case 0
                Try
                    decPagoEnDls = decSalAnt * CDec(txtTca.Text)
                Catch ex As Exception
                    decPagoEnDls = 0
                End Try
            Case 1
                Try
                    decPagoEnDls = decSalAnt / CDec(txtTca.Text)
                Catch ex As Exception
                    decPagoEnDls = 0
                End Try
        End Select

        txtPago.Text = decPagoEnDls

    End Sub

    ''' <summary>
    ''' Returns an empty string when the connection opens or is already open; otherwise it returns
    ''' the exception message. The Finally block closes and disposes cnnBDRFC even after a
    ''' successful open, so this only tests reachability. The optional parameters are not read.
    ''' </summary>
    Public Function PruebaConexion_BDRfcAnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String

        If cnnBDRFC.State = ConnectionState.Open Then Return ""

        Try

            ' The appended five-second timeout makes an unreachable server fail quickly instead of
            ' waiting for the default timeout.
            cnnBDRFC.ConnectionString = strcnnBDRfcAnt & ";Connect Timeout=5"
            cnnBDRFC.Open()

            Return ""

        Catch ex As Exception

            Return ex.Message

        Finally

            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Same test as PruebaConexion_BDRfcAnt, but against strcnnBDRfcAnt2.
    ''' </summary>
    Public Function PruebaConexion_BDRfcAnt2(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String

        If cnnBDRFC.State = ConnectionState.Open Then Return ""

        Try

            cnnBDRFC.ConnectionString = strcnnBDRfcAnt2 & ";Connect Timeout=5"
            cnnBDRFC.Open()

            Return ""

        Catch ex As Exception

            Return ex.Message

        Finally

            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Builds strNomEmpXml from strNombreEmpresa: uppercase, with periods and commas removed. It
    ''' then removes at most one corporate-type entry listed in SocMerc.txt. For example, "Acme,
    ''' S.A. de C.V." becomes "ACME SA DE CV ". If the list holds "SA DE CV", the last " SA DE CV "
    ''' is found at index 4 and removed, leaving "ACME". When no entry matches, the trailing space
    ''' stays.
    ''' </summary>
    Private Sub Asignar_NomEmpXml()

        strNombreEmpresa = strNombreEmpresa.ToUpper


        strNomEmpXml = Replace(strNombreEmpresa, ".", "")
        strNomEmpXml = Replace(strNomEmpXml, ",", "")

        ' The trailing space lets a suffix at the very end match the space-padded entry built in
        ' the loop.
        If Not strNomEmpXml.EndsWith(" ") Then
            strNomEmpXml = strNomEmpXml & " "
        End If

        Try
            ' Keeps the name as it was before any removal so the loop can tell when a change
            ' happened.
            strNomEmpA = strNomEmpXml
        Catch ex As Exception
            strNomEmpA = ""
        End Try

        Dim lines As String()
        Dim line As String

        Dim lista As New List(Of String)


        ' Mid(CurDir(), 1, 2) keeps the drive, e.g. "C:". Without the list, the name is only
        ' trimmed and uppercased, and its punctuation stays.
        If Not File.Exists(Mid(CurDir(), 1, 2) & "\SierraDocs\SocMerc.txt") Then
            strNomEmpXml = strNombreEmpresa.Trim
            Exit Sub
        End If


        lines = File.ReadAllLines(Mid(CurDir(), 1, 2) & "\SierraDocs\SocMerc.txt")

        lista.AddRange(lines)
        ' The order produced by comparar decides which entry is tried first. Because the loop
        ' stops after the first removal, that order decides which suffix wins.
        lista.Sort(AddressOf comparar)

        For Each line In lista

            strLinea = line.ToUpper.TrimEnd
            If Not strLinea.EndsWith(" ") Then
                strLinea = strLinea & " "
            End If

            ' Padding the entry on both sides means only whole words match, so "SA" is not found
            ' inside "SALAS".
            If Not strLinea.StartsWith(" ") Then
                strLinea = " " & strLinea
            End If

            Dim i As Integer = strNomEmpXml.LastIndexOf(strLinea)

            If i <> -1 Then
                strNomEmpXml = strNomEmpXml.Remove(i, strLinea.Length).Insert(i, "")
            End If

            ' Stops at the first entry that changed the name.
            If strNomEmpXml <> strNomEmpA Then
                Exit Sub
            End If

        Next

    End Sub

    ''' <summary>
    ''' Starts from 16 and keeps it when no row is found or the query fails. A match replaces it
    ''' with the decimal in the second column of RfcIvas. Errors are shown in a message box. The
    ''' Finally block always closes the reader and the connection.
    ''' </summary>
    Private Sub Leer_Iva()

        decPorIva = 16

        Try

            cnnBDRfcIvas.ConnectionString = modstrcnnBDRFC
            cnnBDRfcIvas.Open()

            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(strClaveIva)
            cmdIvas = New SqlCommand(strIvas, cnnBDRfcIvas)
            dapIvas.SelectCommand = New SqlCommand(strIvas, cnnBDRfcIvas)
            darIvas = cmdIvas.ExecuteReader

            If darIvas.HasRows Then

                If darIvas.Read() Then

                    decPorIva = darIvas.GetDecimal(1)

                End If

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)

        Finally

            cmdIvas.Dispose()
            dapIvas.Dispose()
            If darIvas IsNot Nothing Then darIvas.Close()
            cnnBDRfcIvas.Close()
            cnnBDRfcIvas.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Opens the fiscal-folio query form modally and disposes it when it closes.
    ''' </summary>
    Private Sub PicLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicLogo.Click

        Cursor.Current = Cursors.WaitCursor

        Dim frmRfc_ConsultarFolFis As New frmRfc_ConsultarFolFis2()

        frmRfc_ConsultarFolFis.ShowDialog()
        frmRfc_ConsultarFolFis.Dispose()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Lists every system time zone with a label built from BaseUtcOffset, which ignores daylight
    ''' saving. For example, -6 hours becomes "-6:00" and +5:30 becomes "+5:30". The list is sorted
    ''' with CompareByOffset before it replaces the combo items.
    ''' </summary>
    Public Sub CargarZonasHorarias()

        Dim zonas As New List(Of ZonaHorariaInfo)

        For Each zona As TimeZoneInfo In TimeZoneInfo.GetSystemTimeZones

            Dim horas As Integer = zona.BaseUtcOffset.Hours
            Dim minutos As Integer = zona.BaseUtcOffset.Minutes
            Dim s_utc As String = String.Format("{0:+#;-#}:{1:00}", horas, minutos)

            zonas.Add(New ZonaHorariaInfo(zona.DisplayName, s_utc, zona.Id))

        Next

        zonas.Sort(AddressOf CompareByOffset)

        cmbTimeZone.Items.Clear()

        For Each zona As ZonaHorariaInfo In zonas
            cmbTimeZone.Items.Add(zona)
        Next

    End Sub

    ''' <summary>
    ''' Parses txtFac into intFactura, using 0 if parsing fails. It then refills dasCdx's "tabCdx"
    ''' table with the vwRfcCardex rows for that invoice and exposes them through davCdx as the
    ''' table's default view. Clearing dasCdx first keeps rows from an earlier invoice from piling
    ''' up.
    ''' </summary>
    Private Sub Leer_RfcCdx()

        Try
            intFactura = txtFac.Text
        Catch ex As Exception
            intFactura = 0
        End Try

        Try

            dasCdx.Clear()

            cnnBDCdx.ConnectionString = modstrcnnBDRFC

            cnnBDCdx.Open()

            strCdx = "SELECT * FROM vwRfcCardex WHERE aFactura = " & PreparaStr(intFactura)

            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDCdx)

            dapCdx.Fill(dasCdx, "tabCdx")

            davCdx = New DataView

            davCdx = dasCdx.Tables("tabCdx").DefaultView

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)

        Finally

            dapCdx.Dispose()
            cnnBDCdx.Close()
            cnnBDCdx.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Builds a positional INSERT with sixteen values and no column list, so the values must follow
    ''' the CxcCdx column order. The charge type is always "01" and two columns are always empty
    ''' strings. Exceptions are ignored, so RepToCxcEmp moves on to the next row.
    ''' </summary>
    Private Sub Grabar_CdxCxc()

        Try

            strCdx = "INSERT INTO CxcCdx VALUES (" & PreparaStr(strFolio) & "," & PreparaStr(strFolio2) & "," & PreparaStr("01") & "," & PreparaStr(mCli) & "," & PreparaStr(mNomCli) & "," & PreparaStr(strNat) & "," & PreparaStr(decCar) & "," & PreparaStr(decAbo) & "," & PreparaStr(strFechaG) & "," & PreparaStr(strFechaG2) & "," & PreparaStr(strDes) & "," & PreparaStr(modTca) & "," & PreparaStr(strTipCA) & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr(intFolio) & ")"
            dapCdx.InsertCommand = New SqlCommand(strCdx, cnnBDCxc)

            'rutina para actualizar datos
            strDatos = strCdx
            Actualiza_datosCxc()

        Catch ex As Exception
        Finally
            dapCdx.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Runs strDatos as a non-query on cnnBDCxc, which the caller must already have opened;
    ''' failures are ignored.
    ''' </summary>
    Private Sub Actualiza_datosCxc()

        Try

            'rutina para actualizar datos
            cmdDatos = New SqlCommand(strDatos, cnnBDCxc)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
        Finally
            cmdDatos.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Loads CxC parameters and the invoice's documents into davDoc, then writes one credit entry
    ''' per document with a positive amount. Charge is fixed at 0. The description pads rep to eight
    ''' digits, so rep 123 gives "... Rep: 00000123". Returns True only if the connection opened and
    ''' the loop finished; otherwise it shows the message and returns False.
    ''' </summary>
    Public Function RepToCxcEmp(ByVal factura As Integer, ByVal rep As Integer, ByVal repDate As String) As Boolean

        RepToCxcEmp = False

        Leer_ParametrosCxc()

        Try
            intFactura = factura
        Catch ex As Exception
            intFactura = 0
        End Try

        Carga_Tickets()

        decCar = 0
        strNat = mCxCTipNat
        strDes = mCxCTipDes.TrimEnd & " Rep: " & rep.ToString().PadLeft(8, "0"c)
        strTipCA = mCxCTip
        intFolio = intFactura

        strFechaG = repDate

        Try
            strFechaG2 = Format(Today.Date, "yyyyMMdd")
        Catch ex As Exception
            strFechaG2 = Format(Today.Date, "yyyyMMdd")
        End Try

        Try

            ' The connection stays open for the whole loop because Grabar_CdxCxc and
            ' Actualiza_datosCxc rely on it.
            cnnBDCxc.ConnectionString = modstrcnnBDCxc
            cnnBDCxc.Open()

            For intI = 0 To davDoc.Count - 1
                'rutina para grabar datos

                Try
                    strTkt = davDoc.Item(intI)("aDoc").trim
                Catch ex As Exception
                    strTkt = ""
                End Try

                ' The folio is the trimmed ticket with "01" appended, e.g. "A123" becomes
                ' "A12301", while strFolio2 keeps the bare ticket.
                strFolio = strTkt & "01"

                strFolio2 = strTkt

                Try
                    mCli = davDoc.Item(intI)("aCli")
                Catch ex As Exception
                    mCli = ""
                End Try

                Try
                    mNomCli = davDoc.Item(intI)("aNom").Trim
                Catch ex As Exception
                    mNomCli = ""
                End Try

                Try
                    decAbo = davDoc.Item(intI)("aImp")
                Catch ex As Exception
                    decAbo = 0
                End Try

                ' Rows with a zero or negative amount, or an unreadable one reset to 0, write
                ' nothing.
                If decAbo > 0 Then
                    Grabar_CdxCxc()
                End If
            Next

            cnnBDCxc.Close()
            cnnBDCxc.Dispose()

            RepToCxcEmp = True

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Function

End Class
