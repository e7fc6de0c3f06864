' Validates a scanned ticket code and finds the matching sale before it can be invoiced. Leer_Sku
' splits the code into branch, folio, date and check digit, applies a month or age limit chosen by
' flags in mVecRfc, and rejects tickets already invoiced, alone or in multi-ticket invoices. It
' then searches for the folio in one of two ways: a copied order.que file plus installed zip
' backups, or the branch SQL sale database plus restored dated copies. Both ways retry with the
' previous day's backup. Rejections are reported according to mMet: 0 shows a message box, 1
' writes strMsgLog through Grabar_ErrLog.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Globalization
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Drawing

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

#Region "Leer sku"

    ''' <summary>
    ''' Runs the whole check for the code in txtSku and returns at the first rejection; results are
    ''' left in shared form fields such as ctxtFolio and bolexisteFolio.
    ''' </summary>
    Private Sub Leer_Sku()
        ' These are reset on every call before any parsing, so even a rejected code leaves them at
        ' "1" and "0".
        strLocPdv = "1"
        strCreCon = "0"
        Try
            strSku = txtSku.Text.Trim
        Catch ex As Exception
            ' If reading the box throws, thirteen zeros are used. The 13-digit case below pads
            ' them to sixteen, so that code still goes through every check.
            strSku = StrDup(13, "0")
        End Try
        ' Only 13 and 16 characters are accepted. A 13-character code has no branch prefix, so
        ' "1234567890123" becomes "0001234567890123" with branch "000".
        Select Case Len(strSku)
            Case 13
                strSku = "000" & strSku
            Case 16
                strSku = strSku
            Case Else
                ' mMet 0 shows a box and 1 only logs; unlike the later rejections, this one does
                ' not set bolErr.
                Select Case mMet
                    Case 0
                        MessageBox.Show("Número inválido...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case 1
                        strMsgLog = "Número inválido"
                        Call Grabar_ErrLog()
                End Select
                txtSku.Focus()
                Exit Sub
        End Select
        ' Fixed layout of the 16 characters: 1-3 branch, 4-9 folio, 10-15 date as MMDDYY, 16 check
        ' digit.
        mSuc = Mid(strSku, 1, 3)
        Try
            ' Implicit string-to-number conversion; a non-numeric branch is ignored and mintSuc
            ' keeps its previous value.
            mintSuc = mSuc
        Catch ex As Exception
        End Try

        Try
            mFolX = Mid(strSku, 4, 6)
        Catch ex As Exception
            mFolX = ""
        End Try

        Try
            mFecX = Mid(strSku, 10, 6)
        Catch ex As Exception
            mFecX = ""
        End Try

        Try
            mDigX = Mid(strSku, 16, 1)
        Catch ex As Exception
            mDigX = ""
        End Try
        ' Both values rebuild the ticket date with a four-digit year: mBk is "BK" plus MMDD plus
        ' "20YY", and strFecTkt is MM plus "20YY".
        mBk = "BK" & Mid(strSku, 10, 4) & "20" & Mid(strSku, 14, 2)
        strFecTkt = Mid(strSku, 10, 2) & "20" & Mid(strSku, 14, 2)
        ' Current month and year in the same MMYYYY shape, padding a one-digit month, so month 3
        ' of year YYYY gives "03YYYY" and compares directly with strFecTkt.
        strFecAct = StrDup(2 - Len(Now.Month.ToString), "0") & Now.Month.ToString & Now.Year.ToString
        ' Position 39 of mVecRfc picks the rule: "1" allows only tickets from the current calendar
        ' month, and anything else allows tickets up to mintDias days old.
        If Mid(mVecRfc, 39, 1) = "1" Then
            If strFecTkt <> strFecAct Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("Esta nota de venta  " & mFolX & ",  pertenece a otro mes. " & vbCr & "Acuda a mostrador..." & vbCr, "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        strMsgLog = "La nota de venta " & mFolX & " pertenece a otro mes"
                        Call Grabar_ErrLog()
                        bolErr = True
                End Select
                txtSku.Text = ""
                Exit Sub
            End If
        Else
            Try
                ' DateSerial gets year "20"+YY, month MM and day DD from mFecX. If conversion
                ' fails, intDias becomes 0, so an unreadable date passes the age check.
                intDias = DateDiff(DateInterval.Day, DateSerial(CInt("20" & Mid(mFecX, 5, 2)), CInt(Mid(mFecX, 1, 2)), CInt(Mid(mFecX, 3, 2))), Now)
            Catch ex As Exception
                intDias = 0
            End Try
            If intDias > mintDias Then
                ' Earliest allowed date, used only in the message.
                datFecAut = DateAdd(DateInterval.Day, -mintDias, Now)
                Select Case mMet
                    Case 0
                        MessageBox.Show("Esta nota de venta  " & mFolX & ",  " & vbCr & _
                        "es anterior a la fecha autorizada " & datFecAut.Date.ToShortDateString & ".  " & mintDias.ToString & " días." & vbCr & vbCr & "Acuda a mostrador..." & vbCr, "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        strMsgLog = "La nota de venta " & mFolX & " es anterior a la fecha autorizada"
                        Call Grabar_ErrLog()
                        bolErr = True
                End Select
                txtSku.Text = ""
                Exit Sub
            End If
        End If

        ' The folio is shown and locked before the branch and check-digit tests, so it stays
        ' visible even when they reject.
        ctxtFolio.Text = mFolX
        ctxtFolio.Enabled = False

        'CEDIS RFC
        'Si se trata de una empresa cedis rfc, se obtiene la info de la sucursal
        If mBolCedisRfc Then
            Dim Datos As New DatosSucursal
            ' With mBolCedisRfc, the invoice series and point-of-sale instance come from the
            ' branch in the code, not from the form's own settings; a branch without a series
            ' stops the scan.
            Datos = LeerSerieDeSucursal(mSuc)
            mFeSer = Datos.Serie
            mStrInstPdv = Datos.InstanciaPdv

            If String.IsNullOrEmpty(mFeSer) Then
                strMsgLog = "Esta sucursal " & mStrRfcSuc & " no tiene una serie asignada, por favor capture su informacion en el modulo de Facturacion RFC"
                ' Any mMet other than 1 shows the text; the log entry is written in both cases.
                If mMet <> 1 Then
                    MsgBox(strMsgLog)
                End If
                Grabar_ErrLog()
                txtSku.Text = ""
                Exit Sub
            End If
        End If
        'CEDIS RFC


        Calcular_DigVer()
        ' intDig, set by Calcular_DigVer just before, must equal the 16th character (Val turns a
        ' non-digit into 0); a mismatch falls to the final Else as an invalid number.
        If intDig = Val(mDigX) Then
            ' A False result counts as already invoiced. The message shows strNombX, facSerie,
            ' intFactX, datFechX and decTotaX, padding the invoice number to eight digits, so 123
            ' shows as "00000123".
            If Valida_Nota() = False Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("Esta nota de venta  " & mFolX & ",  ya fué facturada a: " & vbCr & vbCr & strNombX & vbCr & _
                        "Serie: " & facSerie & vbCr & "Factura: " & StrDup(8 - Len(intFactX.ToString), "0") & intFactX.ToString & vbCr & _
                        "Fecha  : " & datFechX.ToShortDateString & vbCr & "Importe: " & Format(decTotaX, "#,##0.00") & vbCr, "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        strMsgLog = "Nota " & mFolX & " ya facturada"
                        Call Grabar_ErrLog()
                        bolErr = True
                End Select
                txtSku.Text = ""
                Exit Sub
            End If
            Try
                ' The folio text becomes an integer for Leer_TktMul, e.g. "001234" gives 1234; a
                ' failed conversion uses 0.
                intTkt = mFolX
            Catch ex As Exception
                intTkt = 0
            End Try
            Leer_TktMul()
            ' bolExisteFac marks intTkt as already in a multi-ticket invoice, whose details are
            ' shown from strFacF, strFecF, strRfcF, strCliF and strNomF.
            If bolExisteFac Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("El ticket " & mFolX & " ya fué facturado en notas múltiples " & vbCr & "Factura " & strFacF & "  " & strFecF & "  " & strRfcF & vbCr & strCliF & " " & strNomF, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Case 1
                        strMsgLog = "Nota " & mFolX & " ya facturada"
                        Call Grabar_ErrLog()
                        bolErr = True
                End Select
                txtSku.Text = ""
                Exit Sub
            End If
            bolLocCta = False
            ' The ticket date is read again from MMDDYY; Val never throws, so bad digits give 0
            ' instead of an exception.
            datFecSel = DateSerial(Val("20" & Mid(mFecX, 5, 2)), Val(Mid(mFecX, 1, 2)), Val(Mid(mFecX, 3, 2)))

            ' Position 53 of mVecRfc picks the search: anything but "1" uses order.que files and
            ' zip backups, while "1" uses SQL point-of-sale databases.
            If Mid(mVecRfc, 53, 1) <> "1" Then
                ' Backup name "BK" + MMDD + "20YY" + ".zip", i.e. BKMMDDYYYY.zip for the ticket
                ' day.
                strBKmmddaaaa = "BK" & Mid(strSku, 10, 4) & "20" & Mid(strSku, 14, 2) & ".zip"
                bolErrTransf = False
                ' Up to three attempts, each jumping to salta as soon as Buscar_Folio sets
                ' bolexisteFolio: the live queue file, the ticket-day backup, then the previous
                ' day's backup.
                For intVez = 1 To 3
                    Select Case intVez
                        Case 1
                            ' The live queue is copied only for tickets from today or yesterday;
                            ' older tickets mark the transfer as failed and go on to the backups.
                            If datFecSel = Today.Date Or datFecSel = Today.Date.AddDays(-1) Then
                                Try
                                    strFue = "\\" + mSvrRed & "\c\pos\order.que"
                                    strDes = mstrPathRfc & "\order1.que"
                                    ' FileCopy overwrites order1.que under mstrPathRfc;
                                    ' Buscar_Folio runs only when that copy exists.
                                    FileCopy(strFue, strDes)
                                Catch ex As Exception
                                    strMsgLog = "Leer_Sku - " & ex.Message
                                    Call Grabar_ErrLog()
                                    bolErrTransf = True
                                End Try
                            Else
                                bolErrTransf = True
                            End If
                            If bolErrTransf = False Then
                                strDes = mstrPathRfc & "\order1.que"
                                If IO.File.Exists(strDes) Then
                                    Call Buscar_Folio()
                                    If bolexisteFolio Then GoTo salta
                                End If
                            End If
                        Case 2
                            ' bolErrTransf is tested right after Instalar_Venta, so whatever value
                            ' it holds then decides whether this search and step 3 run at all.
                            Call Instalar_Venta()
                            If bolErrTransf Then GoTo salta
                            Call Buscar_Folio()
                            If bolexisteFolio Then GoTo salta
                        Case 3
                            ' datFecSel moves back one day and stays there, so strFecTktG at salta
                            ' reflects the previous day. The name is rebuilt with padded month and
                            ' day, keeping the BKMMDDYYYY.zip shape.
                            datFecSel = datFecSel.AddDays(-1)
                            strBKmmddaaaa = "BK" & datFecSel.Month.ToString.PadLeft(2, "0") & datFecSel.Day.ToString.PadLeft(2, "0") & datFecSel.Year.ToString & ".zip"
                            Call Instalar_Venta()
                            Call Buscar_Folio()
                            If bolexisteFolio Then GoTo salta
                    End Select
                Next
            Else
                ' Mid(CurDir, 1, 2) takes the current drive, e.g. "C:", so the backup folders sit
                ' on whichever drive the program runs from. The second form of each path uses
                ' forward slashes and no drive.
                modPathVenta = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
                modPathVenta2 = "/SierraBDBak/Pdv"
                modPathVentaStd = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
                modPathVentaStd2 = "/SierraBDBak/Pdv"
                modPathVentaRes = Mid(CurDir, 1, 2) & "\BDrive\ZBack2\ZBack"
                modPathVentaRes2 = "/BDrive/ZBack2/ZBack"
                ' From here on, mFecX holds DD/MM/20YY instead of the code's MMDDYY. TryParseExact
                ' reads it as day/month/year and leaves Date.MinValue when it fails.
                mFecX = Mid(mFecX, 3, 2) & "/" & Mid(mFecX, 1, 2) & "/20" & Mid(mFecX, 5, 2)
                Date.TryParseExact(mFecX, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, datFecTkt)
                ' strFechaBk joins the unpadded year, so a failed parse gives "10101" here but
                ' "00010101" in strFechaG.
                strFechaBk = datFecTkt.Year & Format(datFecTkt.Month, "00") & Format(datFecTkt.Day, "00")
                modAno = datFecTkt.Year
                strBKaaaammdd = "BK" & strFechaBk & ".zip"
                strFechaG = Format(datFecTkt.Date, "yyyyMMdd")
                Call Leer_Instancias(True)

                If mBolCedisRfc Then
                    ' The current branch, series, RFC, instance and server are copied to the Tmp
                    ' fields and mBolTmp is raised before the branch's data replaces them. An
                    ' empty series below exits with those copies already taken.
                    mSucTmp = mSuc
                    mFeSerTmp = mFeSer
                    mStrRfcSucTmp = mStrRfcSuc
                    mInstPdvTmp = mInstPdv
                    mSvrRedTmp = mSvrRed
                    mBolTmp = True

                    Dim Datos As New DatosSucursal
                    Datos = LeerSerieDeSucursal(mSuc)
                    mStrInstPdv = Datos.InstanciaPdv
                    mFeSer = Datos.Serie

                    If String.IsNullOrEmpty(mFeSer) Then
                        strMsgLog = "Esta sucursal " & mStrRfcSuc & " no tiene una serie asignada, por favor capture su informacion en el modulo de Facturacion RFC"
                        If mMet <> 1 Then
                            MsgBox(strMsgLog)
                        End If
                        Grabar_ErrLog()
                        txtSku.Text = ""
                        Exit Sub
                    End If

                    ' mSuc and mStrRfcSuc both take Datos.Sucursal, and mInstPdv now names the
                    ' branch instance used by the connection strings below.
                    mSuc = Datos.Sucursal
                    mStrRfcSuc = Datos.Sucursal
                    mFeSer = Datos.Serie
                    mInstPdv = Datos.InstanciaPdv

                    ' The server is the instance text before any "\" and then before any ",", so
                    ' "PDV01\SQLEXPRESS" and "PDV01,1433" both give "PDV01".
                    mSvrRed = mInstPdv.Split("\"c)(0)
                    mSvrRed = mSvrRed.Split(","c)(0)
                End If

                strBDPdv = "BDPdv"
                ' modstrcnnBDPdv targets BDPdv on the branch instance. modstrcnnBDPdv2 targets the
                ' local instance mInstLoc, in a database named BDPdv plus strFechaBk. Pooling is
                ' off on both.
                modstrcnnBDPdv = "Data Source=" & mInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDPdv & ";POOLING=FALSE"
                modstrcnnBDPdv2 = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv" & strFechaBk & ";POOLING=FALSE"
                ' The zip name for this path uses MMddyyyy, so month 3, day 5 gives
                ' "BK0305YYYY.zip"; steps 2 and 3 below do not rebuild it.
                strBKmmddaaaa = "BK" & Format(datFecTkt.Date, "MMddyyyy") & ".zip"

                Dim strCnnAnt As String
                ' Same three attempts as the file path, but a found folio exits the method right
                ' after the payment checks and never reaches salta or the zero-total check.
                For intVez = 1 To 3
                    Select Case intVez
                        Case 1
                            ' Step 1 reads the live branch database, and only for tickets from
                            ' today or yesterday.
                            If datFecTkt.Date = Today.Date Or datFecTkt.Date = Today.Date.AddDays(-1) Then
                                Call Leer_FacturaPdv()
                                If bolexisteFolio Then
                                    ' Position 62 rejects tickets with dec95 above zero
                                    ' (certificate payment in the message), and position 63
                                    ' rejects dec96 above zero (points). Each rejection clears the
                                    ' box, runs Proceso_inicializar and re-enables input.
                                    If Mid(mVecRfc, 62, 1) = "1" Then
                                        If dec95 > 0 Then
                                            Select Case mMet
                                                Case 0
                                                    MessageBox.Show("El ticket " & mFolX & " fué pagado con certificado " & vbCr & "Fué facturado en la venta del certificado. " & vbCr & vbCr & strCliF & " " & strNomF, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                Case 1
                                                    strMsgLog = "Nota " & mFolX & " ya facturada"
                                                    Call Grabar_ErrLog()
                                                    bolErr = True
                                            End Select
                                            txtSku.Text = ""
                                            Call Proceso_inicializar()
                                            txtSku.Enabled = True
                                            txtSku.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                    If Mid(mVecRfc, 63, 1) = "1" Then
                                        If dec96 > 0 Then
                                            Select Case mMet
                                                Case 0
                                                    MessageBox.Show("El ticket " & mFolX & " fué pagado con puntos " & vbCr & "No se permite facturar. " & vbCr & vbCr & strCliF & " " & strNomF, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                Case 1
                                                    strMsgLog = "Ticket " & mFolX & " pagado con puntos"
                                                    Call Grabar_ErrLog()
                                                    bolErr = True
                                            End Select
                                            txtSku.Text = ""
                                            Call Proceso_inicializar()
                                            txtSku.Enabled = True
                                            txtSku.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                    ' The folio was found and not rejected, so the method ends
                                    ' here.
                                    Exit Sub
                                End If
                            End If
                        Case 2
                            ' Step 2 restores the ticket-day copy; a transfer error jumps to
                            ' sigPdv.
                            Call Asignar_conexion()
                            Call Instalar_VentaPdv()
                            If bolErrTransf Then GoTo sigPdv
                            ' Leer_FacturaPdv runs while modstrcnnBDPdv points at the dated local
                            ' copy; the branch connection is put back right after.
                            strCnnAnt = modstrcnnBDPdv
                            modstrcnnBDPdv = modstrcnnBDPdv2
                            Call Leer_FacturaPdv()
                            modstrcnnBDPdv = strCnnAnt
                            If bolexisteFolio Then
                                If Mid(mVecRfc, 62, 1) = "1" Then
                                    If dec95 > 0 Then
                                        Select Case mMet
                                            Case 0
                                                MessageBox.Show("El ticket " & mFolX & " ya fué facturado " & vbCr & "en venta del certificado " & vbCr & vbCr & strCliF & " " & strNomF, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                            Case 1
                                                strMsgLog = "Ticket " & mFolX & " ya fué facturado"
                                                Call Grabar_ErrLog()
                                                bolErr = True
                                        End Select
                                        txtSku.Text = ""
                                        Call Proceso_inicializar()
                                        txtSku.Enabled = True
                                        txtSku.Focus()
                                        Exit Sub
                                    End If
                                End If
                                If Mid(mVecRfc, 63, 1) = "1" Then
                                    If dec96 > 0 Then
                                        Select Case mMet
                                            Case 0
                                                MessageBox.Show("El ticket " & mFolX & " fué pagado con puntos " & vbCr & "No se permite facturar. " & vbCr & vbCr & strCliF & " " & strNomF, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                            Case 1
                                                strMsgLog = "Ticket " & mFolX & " pagado con puntos"
                                                Call Grabar_ErrLog()
                                                bolErr = True
                                        End Select
                                        txtSku.Text = ""
                                        Call Proceso_inicializar()
                                        txtSku.Enabled = True
                                        txtSku.Focus()
                                        Exit Sub
                                    End If
                                End If
                                Exit Sub
                            End If
                        Case 3
                            ' Step 3 moves datFecTkt back one day and rebuilds strFechaBk and
                            ' modstrcnnBDPdv2, so the read targets the previous day's database.
                            datFecTkt = datFecTkt.Date.AddDays(-1)
                            Call Instalar_VentaPdv()
                            If bolErrTransf Then GoTo sigPdv
                            strCnnAnt = modstrcnnBDPdv
                            strFechaBk = datFecTkt.Year & Format(datFecTkt.Month, "00") & Format(datFecTkt.Day, "00")
                            modstrcnnBDPdv2 = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv" & strFechaBk & ";POOLING=FALSE"
                            strCnnAnt = modstrcnnBDPdv
                            modstrcnnBDPdv = modstrcnnBDPdv2
                            Call Leer_FacturaPdv()
                            modstrcnnBDPdv = strCnnAnt
                            If bolexisteFolio Then
                                If Mid(mVecRfc, 62, 1) = "1" Then
                                    If dec95 > 0 Then
                                        Select Case mMet
                                            Case 0
                                                MessageBox.Show("El ticket " & mFolX & " ya fué facturado " & vbCr & "en venta del certificado " & vbCr & vbCr & strCliF & " " & strNomF, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                            Case 1
                                                strMsgLog = "Ticket " & mFolX & " ya fué facturado"
                                                Call Grabar_ErrLog()
                                                bolErr = True
                                        End Select
                                        txtSku.Text = ""
                                        Call Proceso_inicializar()
                                        txtSku.Enabled = True
                                        txtSku.Focus()
                                        Exit Sub
                                    End If
                                End If
                                If Mid(mVecRfc, 63, 1) = "1" Then
                                    If dec96 > 0 Then
                                        Select Case mMet
                                            Case 0
                                                MessageBox.Show("El ticket " & mFolX & " fué pagado con puntos " & vbCr & "No se permite facturar. " & vbCr & vbCr & strCliF & " " & strNomF, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                            Case 1
                                                strMsgLog = "Ticket " & mFolX & " pagado con puntos"
                                                Call Grabar_ErrLog()
                                                bolErr = True
                                        End Select
                                        txtSku.Text = ""
                                        Call Proceso_inicializar()
                                        txtSku.Enabled = True
                                        txtSku.Focus()
                                        Exit Sub
                                    End If
                                End If
                                Exit Sub
                            End If
                    End Select
                Next

' Reached when all three attempts fail or a restore reports an error; Borrar_archivosPdv runs
' before control falls into salta.
sigPdv:
                Call Borrar_archivosPdv()
            End If
salta:
            ' strFecTktG uses datFecSel, which only the file path moves back a day; the database
            ' path leaves it at the scanned date.
            strFecTktG = Format(datFecSel.Date, "yyyyMMdd").ToString
            If bolexisteFolio = False Then
                Select Case mMet
                    Case 0
                        Dim datFecMsg As Date
                        ' mFecX may still be MMDDYY (file path) or already dd/MM/yyyy (database
                        ' path), so both formats are tried. If neither parses, the message shows
                        ' 01/01/0001.
                        Date.TryParseExact(mFecX, New String() {"MMddyy", "dd/MM/yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, datFecMsg)
                        MessageBox.Show("No existe el Folio " & mFolX & " del " & datFecMsg.ToString("dd/MM/yyyy") & vbCr, "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        strMsgLog = "No existe el ticket " & mFolX
                        Call Grabar_ErrLog()
                        bolErr = True
                End Select
                bolexisteFolio = False
                txtSku.Text = ""
                txtSku.Focus()
                ' Not-found and zero-total tickets end with Proceso_cancelar, while the payment
                ' rejections above call Proceso_inicializar.
                Call Proceso_cancelar()
                Exit Sub
            End If
            ' decTotal is checked only once a folio has been found; the date in its message is cut
            ' from mFecX in the MMDDYY layout.
            If decTotal = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("Ticket en cero  " & mFolX & " del " & Mid(mFecX, 3, 2) & "/" & Mid(mFecX, 1, 2) & "/20" & Mid(mFecX, 5, 2) & vbCr, "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        strMsgLog = "Ticket " & mFolX & " en cero"
                        Call Grabar_ErrLog()
                        bolErr = True
                End Select
                bolexisteFolio = False
                txtSku.Text = ""
                txtSku.Focus()
                Call Proceso_cancelar()
                Exit Sub
            End If
        Else
            ' Reached when the check digit does not match intDig.
            Select Case mMet
                Case 0
                    MessageBox.Show("Número inválido...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 1
                    strMsgLog = "Número inválido"
                    Call Grabar_ErrLog()
                    bolErr = True
            End Select
        End If
    End Sub

#End Region
End Class
