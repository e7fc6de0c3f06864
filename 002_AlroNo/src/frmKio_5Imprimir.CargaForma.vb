' Runs a kiosk invoicing screen that turns a sales-note ticket into an invoice for a customer RFC.
' On load it checks the operating month and, depending on single-character flags in mVecRfc, folio
' availability, seal password, certificate expiry and emitter. It then reads the last invoice date
' from SQL Server, presets the payment method and customer values left by earlier screens, runs
' Proceso_Rfc and waits for a ticket SKU. A full-length SKU is split into folio and date, checked
' against earlier invoices, installed with Instalar_Venta and read with Leer_Order before printing
' is enabled. mPan is the shared close flag: Cancelar sets it to 0, the print button sets it to 1,
' and the form closes whenever it ends at 0.
Option Strict Off
Option Explicit On

Imports SF_ConectorWS_TypeLib
Imports System.IO
Imports ZipForge
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports SIERRAWebService.SIE2_Exist
Imports SIERRAWebService.SIEWeb_Factura33.Factura33.Factura
Imports SIERRAWebService.SIEWeb_PagosRep10.RecepcionPagos10WS
Imports SIERRAWebService
Imports ZXing
Imports ZXing.QrCode
Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form

Private Sub frmRfc_FacturaStandard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' On an AMD64 processor architecture the x86 Program Files folder is used, so logo and program
    ' paths point to the 32-bit install location.
    strPF = Environment.GetEnvironmentVariable("processor_architecture")
    If strPF = "AMD64" Then
        strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
    Else
        strPF = Environment.GetEnvironmentVariable("programfiles")
    End If
    Try
        ' The bytes are read into a MemoryStream first, so the bitmap does not hold the PNG file
        ' open. A missing or unreadable logo only leaves the picture empty.
        picLogoCli.Image = System.Drawing.Bitmap.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\LogoCli.png")))
    Catch ex As Exception
        picLogoCli.Image = Nothing
    End Try

    modIvaIncluido = modIva
    ' Without authorized access the form closes before any parameter is read.
    If modAccesoAutorizado = False Then
        Cancelar()
    Else
        strVerSO = Environment.OSVersion.Version.Major

        modClaveRfc = ""
        modClaveCiudad = ""
        modClaveIva = ""
        strClaveParametros = "0001"

        ' While bLoad is True, txtSku_TextChanged returns at once, so text set during parameter
        ' reading and initialization starts no ticket processing.
        bLoad = True
        Leer_Parametros2()
        Proceso_inicializar()
        bLoad = False

        Inicializa_forma()
        txtMensaje.Text = ""

        ' modMesOpe is a two-digit string and the picker's month is formatted the same way, so
        ' March gives "03". Any mismatch closes the form.
        If modMesOpe <> Format(dtpFecha.Value.Month, "00").ToString Then
            MessageBox.Show("Mes fuera de período de facturación" & Chr(13) & "El mes actual de facturación es " & modMesOpe & Chr(13) & "No se permite facturar.  Modifique el mes.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cancelar()
            Exit Sub
        End If

        Tool_tips()


        ' Flags are 1-based characters of mVecRfc. Position 22 = "1" wins and runs only the folio
        ' check. Otherwise, with position 1 = "1", folios are checked unless position 8 is "1",
        ' then the seal password, then certificate expiry only when position 4 is "0".
        If Mid(mVecRfc, 22, 1) = "1" Then
            If Validar_FolioAutorizado() = False Then
                Beep()
                ' The message shows mFeFol minus one as the last authorized folio.
                MessageBox.Show("Ya no hay folios disponibles. " & Chr(13) & "Debe solicitar nuevos folios al SAT." & Chr(13) & "Ultimo folio autorizado: " & (mFeFol - 1).ToString & Chr(13) & Chr(13) & "Se cerrará este proceso...", "No se permite facturar...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cancelar()
                Exit Sub
            End If
        ElseIf Mid(mVecRfc, 1, 1) = "1" Then
            If Mid(mVecRfc, 8, 1) <> "1" Then
                If Validar_FolioAutorizado() = False Then
                    Beep()
                    MessageBox.Show("Ya no hay folios disponibles. " & Chr(13) & "Debe solicitar nuevos folios al SAT." & Chr(13) & "Ultimo folio autorizado: " & (mFeFol - 1).ToString & Chr(13) & Chr(13) & "Se cerrará este proceso...", "No se permite facturar...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cancelar()
                    Exit Sub
                End If
            End If

            If Validar_PasswordDeSelloDig() = False Then
                Beep()
                MessageBox.Show("El password del sello seleccionado, es erróneo. " & Chr(13) & Chr(13) & "Se cerrará este proceso...", "No se permite facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cancelar()
                Exit Sub
            End If
            If Mid(mVecRfc, 4, 1) = "0" Then
                If Validar_Caducidad() = False Then
                    Beep()
                    MessageBox.Show("El certificado está vencido al dia de hoy." & Chr(13) & "Debe solicitar uno nuevo al SAT." & Chr(13) & Chr(13), "No se permite facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Cancelar()
                    Exit Sub
                End If
            End If

        End If


        ' Position 1 also decides emitter validation and which pictures show; with it off, PicCfd
        ' shows only when position 22 is "1".
        If Mid(mVecRfc, 1, 1) = "1" Then
            If Validar_Emisor() = False Then
                Beep()
                Cancelar()
                Exit Sub
            End If

            PicFacEle.Visible = True
            PicCfd.Visible = True
            grdCardex.AllowSorting = False
            fraFe.Visible = False
        Else

            If Mid(mVecRfc, 22, 1) = "1" Then
                PicCfd.Visible = True
            Else
                PicCfd.Visible = False
            End If
            fraFe.Visible = False
        End If

        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If
        strDirTxt = strPF & strDirSie & "\Facturación Rfc"


        ' This connection is used only for the date query, so it is opened, closed and disposed
        ' here.
        cnnBDRfcFec.ConnectionString = modstrcnnBDRFC

        cnnBDRfcFec.Open()

        ' A table without type "F" rows returns DBNull. Its conversion fails inside the Try, so
        ' that case falls back to today, like any query error.
        strFec = "SELECT MAX(RfcFacturas_Fecha) FROM RfcFacturas WHERE RfcFacturas_Tip = " & PreparaStr("F")
        cmdFec = New SqlClient.SqlCommand(strFec, cnnBDRfcFec)
        Try
            datFecha = cmdFec.ExecuteScalar
        Catch ex As Exception
            datFecha = Today
        End Try
        cnnBDRfcFec.Close()
        cnnBDRfcFec.Dispose()


        ' The operating year and month are compared with those of the last invoice. For example,
        ' operating month 03 against a last invoice in May of the same year gives 3 < 5.
        If dtpFecha.Value.Year < datFecha.Year Or (dtpFecha.Value.Year = datFecha.Year And CInt(modMesOpe) < CInt(datFecha.Month.ToString)) Then
            ' The form stays open here; only the message is shown and focus moves to the RFC box.
            MessageBox.Show("El mes " & modMesOpe & " a facturar, es menor que " & Chr(13) & "el mes " & datFecha.Month.ToString & " en que elaboró la última factura." & Chr(13) & "no se le permitirá facturar...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            lblAut.Visible = False
            txtClaveRfc.Focus()
        Else
            lblAut.Visible = False
        End If

        ' A digit count outside 6 to 12 resets to 8, so 5 becomes 8 while 12 is kept.
        If modintDigFac < 6 Or modintDigFac > 12 Then
            modintDigFac = 8
        End If
        chkPdfXml()
        ' Position 22 selects CBB.png, otherwise position 8 selects Cfdi.jpg, otherwise Cfd.jpg. A
        ' load failure keeps whatever image PicCfd already had.
        If Mid(mVecRfc, 22, 1) = "1" Then
            Try
                PicCfd.Image = System.Drawing.Bitmap.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\CBB.png")))
            Catch ex As Exception

            End Try

        ElseIf Mid(mVecRfc, 8, 1) = "1" Then
            Try
                PicCfd.Image = System.Drawing.Bitmap.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfdi.jpg")))
            Catch ex As Exception

            End Try
        Else
            Try
                PicCfd.Image = System.Drawing.Bitmap.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfd.jpg")))
            Catch ex As Exception

            End Try
        End If

        If mStaFac = 0 Then
            lblDemo.Visible = False
        Else
            lblDemo.Visible = False
        End If

        Leer_Concepto2()

        ' The customer-add button stays visible only when position 15 is "1".
        If Mid(mVecRfc, 15, 1) = "1" Then
        Else
            btnAltCli.Visible = False
        End If

        strRfcAnt = ""

        txtEmail.Text = ""
        txtEmail.Enabled = False

        strPath = "\Sistemas SIERRA\Facturación Rfc\"

        strSft = "AlroNo.Exe"
        strSft = strPF & strPath & strSft
        ' AlroNo.Exe must exist at this path, or GetVersionInfo throws.
        lblVer.Text = FileVersionInfo.GetVersionInfo(strSft).FileVersion

        strUniX = "PZA"

        txtCtaPag.Text = ""

        lblEmpresa.Text = modNombreEmpresa
        ' mintSel is frmKio_4MetPago's code (cash 1, credit card 2, cheque 3, transfer 4, other 5,
        ' debit 6), mapped to its cmbMetPag item. A value of 0 maps to -1, which means no selection,
        ' and SelectedItem is then Nothing.
        cmbMetPag.SelectedIndex = Choose(mintSel + 1, -1, 0, 1, 3, 4, 6, 2)
        mMetPag = cmbMetPag.SelectedItem

        txtMetPag.Text = mMetPag
        txtCtaPag.Text = mNum
        lblMetPago.Text = mMetPag & "  " & mNum

        txtClaveRfc.Text = mCliRfc

        Cursor.Current = Cursors.WaitCursor
        ' Proceso_Rfc works on mCliRfc, just placed in txtClaveRfc, and the wait cursor is not
        ' reset here.
        Proceso_Rfc()
        ' The address confirmed or changed on frmKio_Email, not the one read with the customer.
        txtEmail.Text = mCliEma

        lblRfc.Text = txtClaveRfc.Text
        lblEma.Text = txtEmail.Text

        txtSku.Text = mSku

        ' The date is reset to today after all checks, so datFecha no longer holds the last
        ' invoice date.
        dtpFecha.Value = Today.Date
        datFecha = dtpFecha.Value.Date
        lblFecha.Text = Today.Date.ToShortDateString
        txtSku.Focus()
    End If
End Sub

Private Sub txtClaveRfc_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveRfc.KeyDown
    If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
        Cursor.Current = Cursors.WaitCursor
        Proceso_Rfc()
        Cursor.Current = Cursors.Default
    End If
End Sub

Private Sub btnRfc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRfc.Click
    ' strRfcAnt holds the RFC of the last printed invoice, set in Imprimir_FacturaEma.
    txtClaveRfc.Text = strRfcAnt
    Proceso_Rfc()
End Sub

Private Sub Proceso_Rfc()
    ' The RFC format is validated unless position 18 is "1". On failure the RFC controls stay
    ' enabled for correction.
    If Mid(mVecRfc, 18, 1) <> "1" Then
        If Validar_Rfc() = False Then
            txtClaveRfc.Focus()
            Exit Sub
        End If
    End If

    modClaveRfc = txtClaveRfc.Text

    ' Leer_Rfc reports failure through bolError, which leaves the RFC controls enabled so another
    ' RFC can be entered.
    Leer_Rfc()
    If bolError = True Then
        Exit Sub
    End If

    btnRfc.Enabled = False
    txtClaveRfc.Enabled = False
    btnAltCli.Enabled = False

    ' The email box keeps its state when position 17 is "1"; otherwise it is disabled.
    If Mid(mVecRfc, 17, 1) = "1" Then
    Else
        txtEmail.Enabled = False
    End If

    txtSku.Enabled = True

    cmbForPag.Visible = False

    Habilita_Imprimir()

    txtSku.Text = ""
    txtSku.Focus()
End Sub


Private Sub txtSku_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSku.KeyDown
    If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

    End If
End Sub

Private Sub txtSku_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSku.KeyPress
    ' Enter, Tab and Escape are swallowed, and digits and other control keys such as Backspace
    ' pass. Every other typed key is rejected; pasted text does not pass through KeyPress.
    If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
        e.Handled = True
    ElseIf Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
    Else
        e.Handled = True
    End If

End Sub

Private Sub txtSku_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSku.TextChanged
    If bLoad = True Then
        Exit Sub
    End If

    ' Work starts only when the text reaches MaxLength. Characters 1 to 6 are the folio and 7 to
    ' 12 a MMDDYY date, so a date part "031524" gives mBk "BK03152024" and, at the DateSerial
    ' below, 15 March 2024.
    If Len(txtSku.Text) = txtSku.MaxLength Then
        mFolX = Mid(txtSku.Text, 1, 6)
        mFecX = Mid(txtSku.Text, 7, 6)
        mBk = "BK" & Mid(txtSku.Text, 7, 4) & "20" & Mid(txtSku.Text, 11, 2)


        ctxtFolio.Text = mFolX
        lblTicket.Text = mFolX
        ctxtFolio.Enabled = False

        ' A False result means the note was already invoiced. The invoice number is zero-padded to
        ' eight digits, so 123 shows as "00000123". The SKU is cleared for another try.
        If Valida_Nota() = False Then
            MessageBox.Show("Esta nota de venta  " & mFolX & ",  ya fué facturada a: " & Chr(13) & Chr(13) & strNombX & Chr(13) & "Factura: " & StrDup(8 - Len(intFactX.ToString), "0") & intFactX.ToString & Chr(13) & "Fecha  : " & datFechX.ToShortDateString & Chr(13) & "Importe: " & Format(decTotaX, "#,##0.00") & Chr(13), "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)

            txtSku.Text = ""
            Exit Sub
        End If

        datFecSel = DateSerial(Val("20" & Mid(mFecX, 5, 2)), Val(Mid(mFecX, 1, 2)), Val(Mid(mFecX, 3, 2)))


        Instalar_Venta()

        ' On a transfer error nothing more happens and the SKU stays. If Leer_Order finds no
        ' folio, the form closes through Cancelar.
        If bolErrTransf = True Then
        Else
            Leer_Order()
            If bolexisteFolio = True Then
                txtSku.Enabled = False
                cmbMetPag.Visible = False
                lblMetPag.Visible = False
                cmbForPag.Visible = False
                Habilita_Imprimir()
            Else
                Cancelar()
            End If
        End If

    End If

End Sub
Private Sub Cancelar()
    ' mPan 0 tells the callers that close checks that the form should close.
    mPan = 0
    Cursor.Current = Cursors.WaitCursor
    Me.Close()
    Cursor.Current = Cursors.Default

End Sub

Private Sub txtEmail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyDown
    If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
        txtSku.Focus()
    End If
End Sub

Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
    ' mPan starts at 1, so the form closes afterwards only if printing sets it back to 0. Position
    ' 40 of mVecRfc sets mstrImpNot.
    mPan = 1
    mEma = "0"
    frmProcesando.Show("PROCESANDO FACTURA", "POR FAVOR ESPERE...", "")
    If Mid(mVecRfc, 40, 1) = "1" Then
        mstrImpNot = "1"
    Else
        mstrImpNot = "0"
    End If
    Imprimir_FacturaEma()
    frmProcesando.Hide()
    If mPan = 0 Then
        Me.Close()
    End If
End Sub


Private Sub Imprimir_FacturaEma()

    Cursor.Current = Cursors.WaitCursor

    ' The RFC is saved before printing so btnRfc can restore it.
    strRfcAnt = txtClaveRfc.Text
    Leer_FolioInterno()

    Try
        ' Any exception while trimming leaves the address empty.
        strEmail1 = txtEmail.Text.Trim
    Catch ex As Exception
        strEmail1 = ""
    End Try

    Imprimir_Factura()

    Cursor.Current = Cursors.Default

    txtClaveRfc.Enabled = True

    btnAltCli.Enabled = True

    txtEmail.Text = ""
    txtEmail.Enabled = False

    txtCtaPag.Text = ""
    txtClaveRfc.Focus()
    ' After stamping, frmMsgFin is shown modally; without it, mPan is set to 0 so the form closes.
    If bolTimbrar = True Then
        Cursor.Current = Cursors.WaitCursor
        frmMsgFin.ShowDialog()
        Cursor.Current = Cursors.Default
    Else
        mPan = 0
    End If

    If mPan = 0 Then
        Me.Close()
    End If

End Sub

''' <summary>
''' datFecVta defaults to today and comes from the first line of strOrder1 in mstrPathRfc.
''' Characters 41 to 46 are read as MMDDYY, and the year goes to DateSerial as two digits, without
''' the "20" prefix used for tickets.
''' </summary>
Private Sub Leer_FechaOrder1()
    datFecVta = Today.Date
    strDes = mstrPathRfc & "\" & strOrder1
    If File.Exists(strDes) Then
        intReg = 0
        Try
            FileOpen(1, strDes, OpenMode.Input)
            While Not EOF(1)
                strLinea = LineInput(1)
                If intReg = 0 Then
                    strFecVta = Mid(strLinea, 41, 6)
                    Try
                        ' An invalid date in the line falls back to today.
                        datFecVta = DateSerial(Val(Mid(strFecVta, 5, 2)), Val(Mid(strFecVta, 1, 2)), (Val(Mid(strFecVta, 3, 2))))
                    Catch ex As Exception
                        datFecVta = Today.Date
                    End Try
                    Exit While
                End If
                intReg = intReg + 1
            End While
        Catch ex As Exception

        Finally
            ' File number 1 is always closed, even after a swallowed read error.
            FileClose(1)
        End Try
    End If
End Sub

End Class
