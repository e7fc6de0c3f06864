' Loads the invoicing form: it reads parameters and combo data, checks authorization and then
' checks folios, the seal password and certificate expiry according to single-character flags in
' mVecRfc, and builds connection strings for the point-of-sale, operations, receivables and
' accounting databases. The checks share one pattern keyed on mMet: with 0 they show a MessageBox,
' with 1 they put a message in strMsgLog and call Grabar_ErrLog. A failed folio, seal or
' certificate check calls Cancelar and leaves the handler. When mMet is 1 and intOpc is 0, 1 or 2,
' the handler invoices credit tickets or runs the weekly process and then closes the form;
' otherwise it ends by resizing, centering and applying the logo and icon.
Option Strict Off
Option Explicit On
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Data.SqlClient


Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Security.Authentication

Imports System.Management

Imports zxing

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads mMet here and again after Leer_Suc, so the batch branch near the end uses the value
    ''' from the second read.
    ''' </summary>
    Private Sub frmRfc_FacturaStandard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Leer_mMet()
        ' With the cross-thread check turned off, code on other threads can change this form's
        ' controls without raising InvalidOperationException.
        Control.CheckForIllegalCrossThreadCalls = False
        PB1.Visible = False
        mBolTmp = False
        LblSuc.Visible = False
        ' When the process architecture is AMD64 the 32-bit Program Files folder is used, so strPF
        ' is the install root that the logo and AlroNo.Exe paths are appended to.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If
        ' Stops before any database work when access is not authorized; Cancelar is the exit used
        ' by most of the rejections below.
        If modAccesoAutorizado = False Then
            Cancelar()
            Exit Sub
        Else
        End If
        strVerSO = CStr(System.Environment.OSVersion.Version.Major)
        modClaveRfc = ""
        modClaveCiudad = ""
        modClaveIva = ""
        strClaveParametros = "0001"
        ' bLoad is True only while the parameter, combo, concept and initialization calls up to
        ' Proceso_inicializar run.
        bLoad = True
        Leer_Parametros()
        Carga_Combos()
        Leer_Parametros2()
        Leer_Concepto0000()
        ' modIvaIncluido takes whatever modIva holds after the parameter reads.
        modIvaIncluido = modIva

        Proceso_inicializar()
        bLoad = False

        mSta = "1"
        strCnnBDAut = "Data Source=servidor-aut.example,1433;User ID=sa;" & _
                          "Password=" & modPswSql & ";Initial Catalog=BDAut"
        ' Verificar_Uso runs while cnnBDAut is open; a connection failure or an error inside it is
        ' swallowed, so loading continues when that server cannot be reached.
        Try
            cnnBDAut.ConnectionString = strCnnBDAut
            cnnBDAut.Open()
            Verificar_Uso()
            cnnBDAut.Close()
            cnnBDAut.Dispose()
        Catch ex As Exception

        End Try
        Inicializa_forma()

        txtMensaje.Text = ""

        ' modMesOpe is a two-digit month string, compared with the picker's month padded by
        ' Format, for example 3 becomes "03". A mismatch shows the error and calls Cancelar only
        ' when mMet is 0; with mMet 1 nothing is reported here.
        If modMesOpe <> Format(dtpFecha.Value.Month, "00").ToString Then
            Select Case mMet
                Case 0
                    MessageBox.Show("Mes fuera de período de facturación" & Chr(13) & "El mes actual de facturación es " & modMesOpe & Chr(13) & "No se permite facturar.  Modifique el mes.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cancelar()
                Case 1

                Case Else
            End Select
        End If

        Tool_tips()

        ' Mid is 1-based. Character 22 selects the folio-only check. Otherwise character 1 selects
        ' the folio check (skipped when character 8 is "1"), the seal password check and, when
        ' character 4 is "0", the expiry check.
        If Mid(mVecRfc, 22, 1) = "1" Then
            If Validar_FolioAutorizado() = False Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("Ya no hay folios disponibles. " & Chr(13) & "Debe solicitar nuevos folios al SAT." & Chr(13) & "Ultimo folio autorizado: " & (mFeFol - 1).ToString & Chr(13) & Chr(13) & "Se cerrará este proceso...", "No se permite facturar...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case 1
                        strMsgLog = "No hay folios disponibles"
                        Grabar_ErrLog()
                    Case Else
                End Select

                Cancelar()
                Exit Sub
            End If
        ElseIf Mid(mVecRfc, 1, 1) = "1" Then
            If Mid(mVecRfc, 8, 1) <> "1" Then
                If Validar_FolioAutorizado() = False Then
                    Select Case mMet
                        Case 0
                            MessageBox.Show("Ya no hay folios disponibles. " & Chr(13) & "Debe solicitar nuevos folios al SAT." & Chr(13) & "Ultimo folio autorizado: " & (mFeFol - 1).ToString & Chr(13) & Chr(13) & "Se cerrará este proceso...", "No se permite facturar...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case 1
                            strMsgLog = "No hay folios disponibles"
                            Grabar_ErrLog()
                        Case Else
                    End Select

                    Cancelar()
                    Exit Sub
                End If
            End If
            If Validar_PasswordDeSelloDig() = False Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("El password del sello seleccionado, es erróneo. " & Chr(13) & Chr(13) & "Se cerrará este proceso...", "No se permite facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        strMsgLog = "Password del sello erróneo"
                        Grabar_ErrLog()
                    Case Else
                End Select

                Cancelar()
                Exit Sub
            End If
            If Mid(mVecRfc, 4, 1) = "0" Then
                If Validar_Caducidad() = False Then
                    Select Case mMet
                        Case 0
                            MessageBox.Show("El certificado está vencido al dia de hoy." & Chr(13) & "Debe solicitar uno nuevo al SAT." & Chr(13) & Chr(13), "No se permite facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case 1
                            strMsgLog = "Certificado vencido al dia de hoy"
                            Grabar_ErrLog()
                        Case Else
                    End Select

                    Cancelar()
                    Exit Sub
                End If
            End If
        End If


        ' Character 1 also requires Validar_Emisor to pass, shows PicCfd and turns off sorting in
        ' grdCardex. Otherwise PicCfd shows only when character 22 is "1".
        If Mid(mVecRfc, 1, 1) = "1" Then
            If Validar_Emisor() = False Then
                Cancelar()
                Exit Sub
            End If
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
        cnnBDRfcFec.ConnectionString = modstrcnnBDRFC
        cnnBDRfcFec.Open()
        ' Finds the date of the latest invoice of type F. When there is no such row, ExecuteScalar
        ' returns DBNull, the conversion to a date throws, and the Catch uses today's date.
        strFec = "SELECT MAX(RfcFacturas_Fecha) FROM RfcFacturas WHERE RfcFacturas_Tip = " & _
            PreparaStr("F")
        cmdFec = New SqlCommand(strFec, cnnBDRfcFec)
        Try
            datFecha = cmdFec.ExecuteScalar
        Catch ex As Exception
            datFecha = Today
        End Try

        cnnBDRfcFec.Close()
        cnnBDRfcFec.Dispose()

        ' The operating year and month are compared with those of the last invoice. For example,
        ' operation month 03 against a last invoice in month 05 of the same year triggers the message.
        If dtpFecha.Value.Year < datFecha.Year Or (dtpFecha.Value.Year = datFecha.Year And CInt(modMesOpe) < CInt(datFecha.Month.ToString)) Then
            ' This check only reports; unlike the ones above it neither calls Cancelar nor leaves
            ' the handler.
            Select Case mMet
                Case 0
                    MessageBox.Show("El mes " & modMesOpe & " a facturar, es menor que " & Chr(13) & _
                        "el mes " & datFecha.Month.ToString & " en que elaboró la última factura." & Chr(13) & _
                        "no se le permitirá facturar...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 1
                    strMsgLog = "Mes menor a la úlima factura generada"
                    Grabar_ErrLog()
                Case Else
            End Select

            lblAut.Visible = False
            txtRfc.Focus()
        Else
            lblAut.Visible = False
        End If

        ' A digit count outside 6 to 12, for example 0 or 14, is reset to 8.
        If modintDigFac < 6 Or modintDigFac > 12 Then
            modintDigFac = 8
        End If

        chkPdfXml()

        ' The image follows the same flags: CBB.png for character 22, Cfdi.jpg for character 8,
        ' Cfd.jpg otherwise. Reading the bytes into a MemoryStream avoids keeping the file open,
        ' and a missing file leaves PicCfd as it was.
        If Mid(mVecRfc, 22, 1) = "1" Then
            Try
                PicCfd.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\CBB.png")))
            Catch ex As Exception

            End Try
        ElseIf Mid(mVecRfc, 8, 1) = "1" Then
            Try
                PicCfd.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfdi.jpg")))
            Catch ex As Exception

            End Try
        Else
            Try
                PicCfd.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfd.jpg")))
            Catch ex As Exception

            End Try
        End If

        If mStaFac = 0 Then
            lblDemo.Visible = False
        Else
            lblDemo.Visible = False
        End If

        Leer_Concepto2()
        strRfcAnt = ""
        txtEma.Text = ""


        strPath = "\Sistemas SIERRA\Facturación Rfc\"
        strSft = "AlroNo.Exe"
        strSft = strPF & strPath & strSft

        ' GetVersionInfo throws if AlroNo.Exe is not at this path, and the call is not guarded.
        lblVer.Text = FileVersionInfo.GetVersionInfo(strSft).FileVersion

        strUniX = "PZA"

        txtCtaPag.Text = ""
        ' Payment method text and account number come from mMetPagDes and mNum, which must already
        ' be set.
        txtMetPag.Text = mMetPagDes
        txtCtaPag.Text = mNum
        ' The picker is set to today only here, so the month checks above used whatever date it
        ' held before.
        dtpFecha.Value = Today.Date
        datFecha = dtpFecha.Value.Date
        mTotIsrRet = 0
        mTotIvaRet = 0
        txtSku.Enabled = True
        txtSku.Focus()
        If Mid(mVecRfc, 2, 1) = "1" Then
            chkPdf.Checked = True
        Else
            chkPdf.Checked = False
        End If
        If Mid(mVecRfc, 3, 1) = "1" Then
            chkXml.Checked = True
        Else
            chkXml.Checked = False
        End If

        ' Character 39 limits invoicing to notes of the current month. Otherwise mintDias of 0
        ' means today only, and a value such as 5 is shown as five days back.
        If Mid(mVecRfc, 39, 1) = "1" Then
            lblMsg.Text = "SOLO PUEDE FACTURAR NOTAS DEL MES"
        Else
            If mintDias = 0 Then
                lblMsg.Text = "SOLO PUEDE FACTURAR NOTAS DE HOY"
            Else
                lblMsg.Text = "PERMITE FECHA HASTA  " & mintDias.ToString & "  DIAS ATRAS"
            End If
        End If

        lblVerCfdi33.Text = "Versión Cfdi  4.0"

        Verifica_CiudadWeb()

        ' Character 53 raises the barcode field's limit to 16 characters.
        If Mid(mVecRfc, 53, 1) = "1" Then
            txtSku.MaxLength = 16
        End If

        strSvr = My.Computer.Name.ToString
        ' The first line of InstLoc.txt, on the same drive as the current directory, names the
        ' local SQL instance. If the file is missing or the line is empty, the fallback is the
        ' computer name followed by \SqlExpress,1433.
        strTxt = Mid(CurDir(), 1, 2) & "\SierraDocs\InstLoc.txt"
        Try
            FileOpen(1, strTxt, OpenMode.Input)
        Catch ex As Exception

        End Try
        Try
            strLinea = LineInput(1).Trim
        Catch ex As Exception
            strLinea = ""
        End Try
        mInstLoc = strLinea
        If mInstLoc = "" Then
            mInstLoc = strSvr & "\SqlExpress,1433"
        End If

        FileClose(1)

        ' Crear_SocMerc runs only when SocMerc.txt does not exist.
        If File.Exists(Mid(CurDir(), 1, 2) & "\SierraDocs\SocMerc.txt") = False Then
            Crear_SocMerc()
        End If

        strNombreEmpresa = modNombreEmpresa
        ' Character 61 uses the company name unchanged for the XML; otherwise Asignar_NomEmpXml
        ' supplies strNomEmpXml.
        If Mid(mVecRfc, 61, 1) = "1" Then
            mNomEmpXml = strNombreEmpresa
        Else
            Asignar_NomEmpXml()
            mNomEmpXml = strNomEmpXml
        End If

        Label18.Text = mNomEmpXml

        Dim bExis As Integer = 0

        ' The first logo found is used, in the order bmp, png, jpg. If bExis stays 0, PictureBox5
        ' is left untouched.
        If CBool(File.Exists(Mid(CurDir(), 1, 2) & "\SierraDocs\Imag\logo.bmp")) = True Then
            bExis = 1
        ElseIf CBool(File.Exists(Mid(CurDir(), 1, 2) & "\SierraDocs\Imag\logo.png")) = True Then
            bExis = 2
        ElseIf CBool(File.Exists(Mid(CurDir(), 1, 2) & "\SierraDocs\Imag\logo.jpg")) = True Then
            bExis = 3
        End If

        If bExis > 0 Then
            Dim strLogo As String = String.Empty
            Select Case bExis
                Case 1
                    strLogo = "logo.bmp"
                    Exit Select
                Case 2
                    strLogo = "logo.png"
                    Exit Select
                Case 3
                    strLogo = "logo.jpg"
                    Exit Select
            End Select

            PictureBox5.Image = Nothing
            PictureBox5.SizeMode = PictureBoxSizeMode.Zoom
            PictureBox5.Image = System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(
            Mid(CurDir(), 1, 2) & "\SierraDocs\Imag\" & strLogo)))
        End If

        strPath = "\Sistemas SIERRA\Facturación Rfc\"
        strSft = "AlroNo.Exe"
        strSft = strPF & strPath & strSft

        Label31.Text = FileVersionInfo.GetVersionInfo(strSft).FileVersion

        Leer_Instancias(False)

        ' LeerSerieDeSucursal supplies branch, series and POS instance. mSvrRed keeps only the
        ' host: "HOST\SQLEXPRESS,1433" splits on the backslash and then on the comma to give
        ' "HOST".
        If mBolCedisRfc = True Then

            Dim dS As New DatosSucursal
            dS = LeerSerieDeSucursal(mStrRfcSuc)

            mSuc = dS.Sucursal : mStrRfcSuc = dS.Sucursal
            mFeSer = dS.Serie
            mInstPdv = dS.InstanciaPdv
            mSvrRed = mInstPdv.Split("\")(0)
            mSvrRed = mSvrRed.Split(",")(0)
        End If
        strBDPdv = "BDPdv"
        ' modstrcnnBDPdv points at BDPdv on mInstPdv. modstrcnnBDPdv2 points at a database named
        ' BDPdv followed by strFechaBk on the local instance; strFechaBk is rebuilt in the batch
        ' branch below.
        modstrcnnBDPdv = "Data Source=" & mInstPdv & ";User ID=sa;" & _
            "Password=" & modPswSql & ";Initial Catalog=" & strBDPdv & ";POOLING=FALSE"

        modstrcnnBDPdv2 = "Data Source=" & mInstLoc & ";User ID=sa;" & _
            "Password=" & modPswSql & ";Initial Catalog=" & "BDPdv" & strFechaBk & ";POOLING=FALSE"


        Leer_InstanciaCxc()
        Try
            ' Six characters of mVecLic from position 19 choose the license part of the operations
            ' database name. When they are blank, modClaveLicencia is used, giving
            ' BDOpe_<license>_<year>. The receivables and accounting names below follow the same
            ' rule with positions 31 and 61.
            strLicBd = Mid(mVecLic, 19, 6).Trim
        Catch ex As Exception
            strLicBd = ""
        End Try
        If strLicBd = "" Then
            strSvrOpe = "BDOpe_" & modClaveLicencia & "_" & modAno
        Else
            strSvrOpe = "BDOpe_" & strLicBd & "_" & modAno
        End If
        modStrCnnBdOpe = "Data Source=" & mSvrOpe & ";User ID=sa;" & _
            "Password=" & modPswSql & ";Initial Catalog=" & strSvrOpe & ";POOLING=FALSE"

        'Base de cuentas por cobrar
        Try
            strLicBd = Mid(mVecLic, 31, 6).Trim
        Catch ex As Exception
            strLicBd = ""
        End Try
        If strLicBd = "" Then
            strSvrCxc = "BDCxc_" & modClaveLicencia & "_" & modAno
        Else
            strSvrCxc = "BDCxc_" & strLicBd & "_" & modAno
        End If
        modStrCnnBdCxC = "Data Source=" & mSvrCxc & ";User ID=sa;" & _
            "Password=" & modPswSql & ";Initial Catalog=" & strSvrCxc & ";POOLING=FALSE"

        Leer_InstanciaCnt()
        Try
            strLicBd = Mid(mVecLic, 61, 6).Trim
        Catch ex As Exception
            strLicBd = ""
        End Try
        If strLicBd = "" Then
            strSvrCnt = "BDCnt_" & modClaveLicencia & "_" & modAno
        Else
            strSvrCnt = "BDCnt_" & strLicBd & "_" & modAno
        End If
        mStrSvrCnt = strSvrCnt
        modstrcnnBDCnt = "Data Source=" & mSvrCnt & ";User ID=sa;" & _
            "Password=" & modPswSql & ";Initial Catalog=" & strSvrCnt & ";POOLING=FALSE"

        ' A connection test runs only for a server that has a name. An empty name sets the
        ' matching mCnx value to 0, and mCnxCxc then skips the receivables schema check.
        If String.IsNullOrEmpty(mSvrOpe) = False Then
            PruebaConexion_BDOpe()
        Else
            mCnxOpe = 0
        End If

        If String.IsNullOrEmpty(mSvrCxc) = False Then
            PruebaConexion_BDCxc()
        Else
            mCnxCxc = 0
        End If

        If String.IsNullOrEmpty(mSvrCnt) = False Then
            PruebaConexion_BDCnt()
        Else
            mCnxCnt = 0
        End If

        Leer_Suc()

        Leer_mMet()

        ' A failed schema check runs End, which stops the whole application rather than only this
        ' form.
        If RevisaBdRfcClientesCreditoRango() = False Then
            End
        End If

        If RevisaBdRfc_Cta() = False Then
            End
        End If

        If mCnxCxc <> 0 Then
            If RevisaBdCxC_Dox() = False Then
                End
            End If
        End If

        mUseBdPdvVentas = False

        ' mUseBdPdvVentas can become True only when character 67 is "1".
        If Mid(mVecRfc, 67, 1) = "1" Then
            mUseBdPdvVentas = UseBdPdvVentas()
        End If

        ' In this branch, intOpc 0 uses today and intOpc 1 uses yesterday. For both, strFechaBk is
        ' year, month and day with zero padding (yyyyMMdd), and strBKaaaammdd is "BK" followed by
        ' that string and ".zip". Other intOpc values leave these dates unchanged.
        If mMet = 1 Then
            modPathVenta = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
            modPathVenta2 = "/SierraBDBak/Pdv"
            modPathVentaStd = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
            modPathVentaStd2 = "/SierraBDBak/Pdv"
            modPathVentaRes = Mid(CurDir, 1, 2) & "\BDrive\ZBack2\ZBack"
            modPathVentaRes2 = "/BDrive/ZBack2/ZBack"
            Select Case intOpc
                Case 0
                    mFecX = Today.Date.ToString
                Case 1
                    mFecX = CDate(Today.Date).AddDays(-1).ToString
                Case Else
            End Select

            Select Case intOpc
                Case 0, 1
                    DateTime.TryParse(mFecX, datFecTkt)
                    strFechaBk = datFecTkt.Year & Format(datFecTkt.Month, "00") & _
                        Format(datFecTkt.Day, "00")

                    modAno = datFecTkt.Year
                    strBKaaaammdd = "BK" & strFechaBk & ".zip"
                    strFechaG = Format(datFecTkt.Date, "yyyyMMdd")
                Case Else
            End Select

            ' mStaFac becomes 0 when character 11 is "1" and 1 otherwise.
            If Mid(mVecRfc, 11, 1) = "1" Then
                mStaFac = 0
            Else
                mStaFac = 1
            End If
            Select Case intOpc
                Case 0
                    Leer_TicketsCredito()
                ' The sales backup is installed first. modstrcnnBDPdv then points at the dated
                ' local copy while Leer_TicketsCredito reads it, and is restored afterwards so
                ' later code uses the main POS database.
                Case 1, 3
                    Instalar_VentaPdv()
                    strCnnAnt = modstrcnnBDPdv
                    modstrcnnBDPdv2 = "Data Source=" & mInstLoc & ";User ID=sa;" & _
            "Password=" & modPswSql & ";Initial Catalog=" & "BDPdv" & strFechaBk & ";POOLING=FALSE"
                    modstrcnnBDPdv = modstrcnnBDPdv2
                    Leer_TicketsCredito()
                    modstrcnnBDPdv = strCnnAnt
                Case 2
                    ' The weekly process replaces ticket invoicing, and the form closes straight
                    ' after it.
                    bolFacSem = True
                    IniciaProceso_semanal()
                    Me.Close()
                    Exit Sub
            End Select


            ' Only intOpc 0 and 1 invoice tickets here; intOpc 3 falls through to the normal form
            ' setup.
            If intOpc = 0 Or intOpc = 1 Then
                cnnBDRFC2.ConnectionString = modstrcnnBDRFC
                cnnBDRFC2.Open()

                ' For each ticket row, folio, date (MMddyy) and client are read, and any failed
                ' column read becomes an empty string. Rows with no folio are skipped. The barcode
                ' is mSuc, then the folio, the date and the check digit from Calcular_DigVer2.
                For intTkt1 = 0 To davPdv.Count - 1
                    Try
                        strFoln = davPdv.Item(intTkt1)("aFolTxt").trim
                    Catch ex As Exception
                        strFoln = ""
                    End Try

                    Try
                        strFecn = Format(davPdv.Item(intTkt1)("aFec"), "MMddyy").ToString
                    Catch ex As Exception
                        strFecn = ""
                    End Try
                    Try
                        strCveCli = davPdv.Item(intTkt1)("aCli").trim
                    Catch ex As Exception
                        strCveCli = ""
                    End Try
                    If strFoln <> "" Then
                        Calcular_DigVer2()
                        strCodBar = mSuc & strFoln & strFecn & intDig.ToString

                        Leer_RfcCli()
                        ' Only clients whose strFacSem is "0" are invoiced here. bolErr is cleared
                        ' before the barcode is placed in txtSku and tested after it.
                        If strFacSem = "0" Then
                            bolErr = False
                            txtSku.Text = strCodBar
                            If bolErr = False Then
                                txtRfc.Text = strRfc
                                Leer_RfcCliente()
                                ' The Mid statement changes character 13 of mVecRfc in place, so
                                ' the "0" stays for every later ticket and for the rest of the
                                ' session.
                                If Mid(mVecRfc, 53, 1) = "1" Then
                                    Mid(mVecRfc, 13, 1) = "0"
                                End If
                                Calcular_Isr()
                                Facturar()
                            End If
                        End If
                    End If

                Next

                ' After the last ticket the connection is released and the form closes without
                ' being shown.
                cnnBDRFC2.Close()
                cnnBDRFC2.Dispose()
                Me.Close()
                Exit Sub
            End If
        End If

        ' This point is reached for interactive use and for intOpc 3. Logo and icon assignments
        ' are guarded, so a failure leaves the defaults.
        Dim ogClaseResize As claseResizeForm = New claseResizeForm()

        ogClaseResize.ResizeForm(Me, mWidht, mHeight)

        CenterToScreen()

        Dim Logotipo As claseLogoSierra = New claseLogoSierra()

        Logotipo.clase_ExhibeLogo()

        Try
            Me.PictureBox4.Image = Logotipo.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Me.Icon = Logotipo.clase_icon
        Catch ex As Exception
        End Try



    End Sub

End Class
