Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports ZipForge

Partial Public Class FrmRfc_MenuPrincipal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Startup runs as a chain of gates, and any gate that fails closes the form and leaves; a few
    ''' call End and stop the process at once. Later steps read globals that earlier steps fill in,
    ''' such as modAno, modstrcnnBDRFC, mVecRfc and mVecLic, so the order of calls matters. mMet
    ''' selects the run mode: in mode 0 most failures show a message and close, while other modes
    ''' often pass over the same check and keep loading. Once loading ends, modes 1 to 4 open a
    ''' single form and exit the application.
    ''' </summary>
    Private Sub FrmRfc_MenuPrincipal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mVecCnx = StrDup(10, "0")
        ' The four CEDIS labels stay hidden unless the CEDIS branch near the end of this load
        ' fills them in; LblCedis is also shown for mBolRemoteRfc.
        LblCedis.Visible = False
        LblSuc.Visible = False
        LblSer.Visible = False
        LblPdv.Visible = False

        ' Cleared before Leer_Instancias runs, so the CEDIS steps below run only if that flag is
        ' True afterwards.
        mBolCedisRfc = False
        Leer_mMet()
        Select Case mMet
            Case 0, 4
                ' The current process counts itself, so a count above one means another copy with
                ' the same process name is already running.
                If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
                    If mMet = 0 Or mMet = 4 Then Beep()
                    MessageBox.Show("Este sistema ya está en ejecución...", "Facturación Rfc", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Close()
                    Exit Sub
                End If
        End Select

        mStrCliPubGen = "99999"

        ' A 64-bit process reports "AMD64" and reads the x86 Program Files variable, and a 32-bit
        ' process on 64-bit Windows already sees that folder as its programfiles. Either way strPF
        ' names the folder for 32-bit programs, and the install paths for ss.dat, the PKI DLL, the
        ' logos and the executable are built from it.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        ' The flag has inverted meaning: True means the check rejected this machine, and the form
        ' closes in every mode.
        claValUtiKeyDoc.ValidarUtiKeyDoc()
        If mBolValUtiKeyDoc Then
            ' Los datos de UtiKeyDoc no autorizan su uso en este equipo
            Close()
            Exit Sub
        End If

        ' Instala Servicio usado para revisar uso de programas en equipos
        InstServSierra.Instalar_ServicioSierra()

        mPathUrl = "http://" & mSvr

        ' Instala Archivo de autorizaciones
        ActualizaSsDat.Instalar_SsDat()

        ' Leer_SsDat runs before strPathSsDat is built, so it does not read that path from here.
        Leer_SsDat()
        strPathSsDat = strPF & strDirUti & "ss.dat"

        ' Only mode 0 stops when ss.dat is missing; every other mode keeps loading without it.
        If Not File.Exists(strPathSsDat) Then
            Select Case mMet
                Case 0
                    If mMet = 0 Then Beep()
                    MessageBox.Show("No localizó el archivo ss.dat" & vbCr & _
                                   "Comuniquese a Nortek...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Close()
                    Exit Sub
            End Select
        End If
        ' An empty mPswUsr after Leer_SsDat gets the same message as a missing file, and again
        ' only mode 0 stops.
        If mPswUsr = "" Then
            Select Case mMet
                Case 0
                    If mMet = 0 Then Beep()
                    MessageBox.Show("No localizó el archivo ss.dat" & vbCr & _
                                   "Comuniquese a Nortek...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Close()
                    Exit Sub
            End Select
        End If

        ' If mFecVal cannot become a Date, today is used, and the next test then passes because
        ' today is never earlier than itself.
        Dim datFecVal As Date
        Try
            datFecVal = mFecVal

        Catch ex As Exception
            datFecVal = Today.Date
        End Try

        ' A system date earlier than the stored validation date means the clock has been set back;
        ' for example, a stored date in March with the machine showing February stops mode 0.
        If Today.Date < datFecVal Then
            Select Case mMet
                Case 0
                    If mMet = 0 Then Beep()
                    MessageBox.Show("La fecha de su computadora es incorrecta..." & vbCr & _
                                   "Comuniquese a Nortek...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Close()
                    Exit Sub
            End Select
        End If

        windir = Environment.GetEnvironmentVariable("windir")

        ' Keeps only the major number of the Windows version.
        strVerSO = Environment.OSVersion.Version.Major
        strClaveAnos = "0001"
        modVectorAnos = Space(200)

        Define_conexion()

        ' Valida el formato de la fecha
        ' Condiciona la ejecución del software en base a la fecha del equipo
        claValFormatoFecha.ValidaFormatoFecha()

        ' This date-format check closes the form in every mode, not just mode 0.
        bolAutorizafecha = claValFormatoFecha.bolAutorizaFecha
        If Not bolAutorizafecha Then
            Me.Close()
            Exit Sub
        End If

        ' Prueba conexión a BDSeg
        Select Case mMet
            ' PruebaConexion_BDSeg returns an empty string on success, and any text means failure.
            ' Only mode 0 shows the progress form, but both branches close on failure.
            Case 0
                frmMsgConecSql.Show("Conectando a servidor SQL")
                If PruebaConexion_BDSeg("", "", "") <> "" Then
                    frmMsgConecSql.Close()
                    modAccesoAutorizado = False
                    Me.Close()
                    Exit Sub
                End If
                frmMsgConecSql.Close()
            Case Else
                If PruebaConexion_BDSeg("", "", "") <> "" Then
                    modAccesoAutorizado = False
                    Me.Close()
                    Exit Sub
                End If
        End Select

        ' Lee parametros de impresión pdf y lic temporal
        Carga_ParametrosImagenes()

        ' The temporary licence is read first, then the SsKey licence; without an SsKey licence
        ' the form closes in all modes.
        Leer_LicenciaTemporal()

        Leer_Licencia_SSkey()
        If mExisteLicSs = False Then
            Me.Close()
            Exit Sub
        End If

        ' Sincroniza tabla SsKey
        strKey = modClaveLicencia & "_" & modLicPc
        ActualizaSskey.AutSsKey(strKey, modAccBd, modClaveLicencia, modNomSvrSql)
        claLeerSSkey.LeerSSkey()
        ' modAutorizaciones is later read by character position, for example position 35.
        modAutorizaciones = strAutorizacionesSS

        ' Revisar si aun hay licencias No instaladas
        InstalaLicencia.Instala_licencia()

        ' modCnx is saved here and restored from strCnx after the licence-server block, before
        ' modAccBd replaces it.
        strCnx = modCnx

        ' Both start at "1". Leer_StatusActivo may set mSta to "0" for an inactive licence, and
        ' any exception in this block sets strCnxAut to "0".
        mSta = "1"
        strCnxAut = "1"
        Try

            strCnnBDAut = "Data Source=" & "licencias.example,1433;" & "User ID=sa;Password=" & _
            modPswSql & ";Initial Catalog=BDAut"


            ' The 5-second connect timeout makes an unreachable licence server fail quickly into
            ' the Catch, so startup keeps going instead of waiting.
            cnnBDAut.ConnectionString = strCnnBDAut & ";Connect Timeout=5"
            cnnBDAut.Open()

            Leer_StatusActivo()

            ' An inactive licence stops only mode 0, and the connection is closed and disposed
            ' before the form closes.
            If mSta = "0" Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("Su licencia no está activa." & vbCr & _
                                        "Comuniquese a Nortek...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        cnnBDAut.Close()
                        cnnBDAut.Dispose()
                        Me.Close()
                        Exit Sub
                End Select
            End If
            Verificar_Uso()
            cnnBDAut.Close()
            cnnBDAut.Dispose()

        Catch ex As Exception
            ' When the licence server cannot be reached, load continues; this flag later skips the
            ' version check and grants access directly.
            strCnxAut = "0"
        End Try

        ' cnx a bdx segun bd licencia
        modCnx = strCnx

        ' Each known modAccBd code maps to modCnx 0, 1 or 2, and any other code falls back to 0.
        ' modCnx then picks between local and UNC document paths and the wording of the security
        ' entry.
        Select Case modAccBd

            Case "010010"
                modCnx = 0
            Case "010110"
                modCnx = 1
            Case "011010"
                modCnx = 2
            Case Else
                modCnx = 0
        End Select

        ' Revisa la validez de la cnx via MAC
        claLeerLicmacAdr.Leer_LicenciaMac()

        ' Leer_LicenciaMac fills mLicAutPc. A mismatch with this PC's licence stops mode 0 and
        ' shows the PC licence so it can be reported.
        If mLicPc <> mLicAutPc Then
            Select Case mMet
                Case 0
                    MessageBox.Show("Este sistema no está autorizado" & vbCr & _
                    "para operar en esta pc." & vbCr & _
                    "La licencia de esta pc es " & mLicPc.ToString() & "", "Sistema no autorizado ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    Exit Sub
            End Select
        End If

        sbaPrincipal.Panels(6).Text = mLicPc

        modAutorizaLicencia = False
        ' Every claLic property is set before Autoriza_Licencia, and the outcome is read back from
        ' bolAutorizaLicencia.
        claLic.ClaveLicencia = modClaveLicencia
        claLic.NombreFiscal = modNombreEmpresa
        claLic.Codigo = modCodigo
        claLic.Sistema = modSistema
        claLic.Autoriza_Licencia()
        bolAutorizaLicencia = claLic.bolAutorizaLicencia
        If Not bolAutorizaLicencia Then
            modAccesoAutorizado = False
            Me.Close()
            Exit Sub
        End If

        ' Only when the licence server answered does Validar_VersionAut decide
        ' modAccesoAutorizado; with no connection, access is granted so the program can start
        ' offline.
        If strCnxAut = "1" Then
            claVersionAut.Validar_VersionAut()

        Else
            modAccesoAutorizado = True
        End If

        If Not modAccesoAutorizado Then
            Me.Close()
            Exit Sub
        End If


        Select Case mMet
            Case 0

                ' Verifica_Usr sets intUsr. Zero means a login is needed, and a failed login
                ' dialog leaves modPassword False, which closes the form; Actualiza_Usr runs only
                ' after a successful login.
                Verifica_Usr()
                If intUsr = 0 Then
                    frmAcceso.ShowDialog()
                    If modPassword = False Then
                        modAccesoAutorizado = False
                        Me.Close()
                        Exit Sub
                    End If
                    Actualiza_Usr()
                End If


            Case Else
                ' Modes other than 0 skip the login and run under the fixed supervisor identity.
                modClaveUsuario = "9999"
                modClaveUsuarioAcceso = "9999"
                modNombreUsuario = "SUPERVISOR"
                modNombreUsuarioAcceso = "SUPERVISOR"

        End Select


        ' Timer2 is enabled only after the user is known.
        Timer2.Enabled = True

        sbaPrincipal.Panels(0).Text = modClaveLicencia
        sbaPrincipal.Panels(1).Text = modNombreEmpresa
        sbaPrincipal.Panels(2).Text = modClaveUsuarioAcceso
        sbaPrincipal.Panels(3).Text = modNombreUsuarioAcceso

        strUsuarioSistema = modClaveUsuario & modSistema


        ' intOpc zero means the user has no options assigned; only mode 0 stops on this.
        Leer_Opciones()
        If intOpc = 0 Then
            Select Case mMet
                Case 0
                    MessageBox.Show("No tiene opciones asignadas." & vbCr & _
                    "El supervisor debe autorizarle opciones," & vbCr & _
                    "en el Sistema de Seguridad.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.Close()
                    Exit Sub
            End Select
        End If

        strVectorOpciones = modOpciones

        Leer_VectorAnos()

        ' Each system takes 4 characters of strVectorAnos, starting at 4*(modSistema-1)+1. For
        ' example, modSistema 3 reads characters 9 to 12.
        modAno = Mid(strVectorAnos, 4 * (modSistema - 1) + 1, 4)

        ' The CEDIS block below uses mBolCedisRfc and mStrRfcSuc as they stand after this call.
        Leer_Instancias(True)

        If mBolCedisRfc Then
            ' A missing or non-numeric branch ends the process at once with End, skipping the
            ' form's closing events.
            If String.IsNullOrEmpty(mStrRfcSuc) Then
                MsgBox("Necesita indicar una sucursal para trabajar en forma de estacion de Cedis.")
                End
            Else
                If IsNumeric(mStrRfcSuc) = False Then
                    MsgBox("Error en lectura de sucursal, verifique que este sea numerico.")
                    End
                End If
            End If

            Dim i As Integer
            ' The branch is normalized to three digits, so "7" becomes "007".
            Integer.TryParse(mStrRfcSuc, i)
            mStrRfcSuc = i.ToString.PadLeft(3, "0"c)

            ' Built here as well, because the schema checks that follow run against this database
            ' before the general build below.
            modstrBDRFC = "BDRfc_" & modClaveLicencia & "_" & modAno

            modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & _
                                modPswSql & ";Initial Catalog=" & _
                                modstrBDRFC & ";POOLING=FALSE"

            ' Only the drive of the current directory is kept, for example "C:". The l.txt file in
            ' SierraDocs works as a switch that shows the server and database in use.
            If File.Exists(Mid(CurDir(), 1, 2) & "\SierraDocs\l.txt") Then
                MsgBox("Data Source=" & modSvrSql & ";Initial Catalog=" & modstrBDRFC)
            End If

            ' If any of these three schema checks fails, End stops the program.
            If Not RevisaBdRfcSucSer() Then
                End
            End If


            If Not RevisaBdRfcTkt() Then
                End
            End If

            If Not RevisaBdRfcSucSerLocCredCont() Then
                End
            End If

            sbaPrincipal.Panels(5).Text = modSvrSql

            Dim daSucProvisional As New DatosSucursal
            ' The branch's series and point-of-sale instance are read here; mInstPdv then sets the
            ' server for the BDPdv connection built below.
            daSucProvisional = LeerSerieDeSucursal(mStrRfcSuc)

            mFeSer = daSucProvisional.Serie
            mInstPdv = daSucProvisional.InstanciaPdv

        End If

        ' Rebuilt for every mode, so non-CEDIS runs also get the database name from the licence
        ' key and modAno.
        modstrBDRFC = "BDRfc_" & modClaveLicencia & "_" & modAno

        modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & _
                                modPswSql & ";Initial Catalog=" & _
                                modstrBDRFC & ";POOLING=FALSE"


        ' The option flag at position intAA lets the user pick a year. In mode 0 the year dialog
        ' opens only for a user who logged in, and otherwise the current year is used; the
        ' connection string is then rebuilt.
        If (Mid(strVectorOpciones, intAA, 1) = "1") Then
            Select Case mMet
                Case 0
                    If intUsr = 0 Then frmAnoOperacion.ShowDialog() Else modAno = Today.Year
                    modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & _
                                   modPswSql & ";Initial Catalog=" & _
                                   modstrBDRFC & ";POOLING=FALSE"
            End Select
        End If

        RevisaBdRfc_FgCaj(True)
        ModuleCtaPtr.RevisarPtrSizes()

        Select Case mMet
            Case 0
                ' BDRfc must answer, or the form closes in every mode.
                If PruebaConexion_BDRfc("", "", "") <> "" Then
                    frmMsgConecSql.Close()
                    modAccesoAutorizado = False
                    Me.Close()
                    Exit Sub
                End If
            Case Else
                If PruebaConexion_BDRfc("", "", "") <> "" Then
                    modAccesoAutorizado = False
                    Me.Close()
                    Exit Sub
                End If
        End Select


        ' proceso para Conectar bd pdv
        modstrBDPdv = "BdPdv"

        ' BDPdv sits on the point-of-sale instance, not on the server that holds BDRfc.
        modstrcnnBDPdv = "Data Source=" & mInstPdv & ";User ID=sa;Password=" & _
                          modPswSql & ";Initial Catalog=BDPdv" & ";POOLING=FALSE"

        PruebaConexion_BDPdv()

        Leer_InstanciaPdv()

        Try
            ' Characters 19 to 24 of mVecLic can name another licence whose operations database is
            ' used. When they are blank, this licence's own key gives the name, in the form
            ' BDOpe_<licence>_<year>.
            strLicBd = Mid(mVecLic, 19, 6).Trim
        Catch ex As System.Exception
            strLicBd = ""
        End Try


        If strLicBd = "" Then
            strSvrOpe = "BDOpe_" & modClaveLicencia & "_" & modAno
        Else
            strSvrOpe = "BDOpe_" & strLicBd & "_" & modAno
        End If

        modstrBDOpe = strSvrOpe
        modstrcnnBDOpe = "Data Source=" & mSvrOpe & ";User ID=sa;Password=" & _
                      modPswSql & ";Initial Catalog=" & _
                      strSvrOpe & ";POOLING=FALSE"

        Try
            ' Same scheme for the receivables database, taken from characters 31 to 36.
            strLicBd = Mid(mVecLic, 31, 6).Trim
        Catch ex As System.Exception
            strLicBd = ""
        End Try
        If strLicBd = "" Then
            strSvrCxc = "BDCxc_" & modClaveLicencia & "_" & modAno
        Else
            strSvrCxc = "BDCxc_" & strLicBd & "_" & modAno
        End If


        mStrSvrCxc = strSvrCxc
        modstrBDCxc = strSvrCxc

        modstrcnnBDCxc = "Data Source=" & mSvrCxc & ";User ID=sa;Password=" & _
                      modPswSql & ";Initial Catalog=" & _
                      strSvrCxc & ";POOLING=FALSE"


        Try
            ' Same scheme for the accounting database, taken from characters 61 to 66.
            strLicBd = Mid(mVecLic, 61, 6).Trim
        Catch ex As System.Exception
            strLicBd = ""
        End Try

        If strLicBd = "" Then
            strSvrCnt = "BDCnt_" & modClaveLicencia & "_" & modAno
        Else
            strSvrCnt = "BDCnt_" & strLicBd & "_" & modAno
        End If


        mStrSvrCnt = strSvrCnt
        modstrBDCnt = strSvrCnt

        modstrcnnBDCnt = "Data Source=" & mSvrCnt & ";User ID=sa;Password=" & _
                      modPswSql & ";Initial Catalog=" & _
                      strSvrCnt & ";POOLING=FALSE"


        ' A connection is tested only when a server name is set; otherwise its flag is set to 0,
        ' and later steps such as the BdCxC adaptation are skipped.
        If Not String.IsNullOrEmpty(mSvrOpe) Then
            PruebaConexion_BDOpe()
        Else
            mCnxOpe = 0
        End If

        If Not String.IsNullOrEmpty(mSvrCxc) Then
            PruebaConexion_BDCxc()
        Else
            mCnxCxc = 0
        End If

        If Not String.IsNullOrEmpty(mSvrCnt) Then
            PruebaConexion_BDCnt()
        Else
            mCnxCnt = 0
        End If


        Leer_Suc()

        ' AutVerRfc returns True when the database is not compatible with this software; only mode
        ' 0 closes on that.
        bolError = ActualizaBDRfc.AutVerRfc(modstrcnnBDRFC)

        If bolError Then
            Select Case mMet
                Case 0
                    MessageBox.Show("La versión instalada de su software no puede operar con esta Base de Datos." & vbCr & _
                    "Instale la versión mas actualizada de software.", "Versión de software no compatible")
                    Me.Close()
                    Exit Sub
                Case Else
                    If mMet = 0 Then Beep()
            End Select
        End If


        ' Tabla para el control de Descuentos x Rango para Clientes de Crédito
        If Not RevisaBdRfcClientesCreditoRango() Then End

        ' Clientes y proveedores de Rfc
        If Not RevisaBdRfc_Cta() Then End

        ' Adapta BdCxC
        If mCnxCxc Then
            ' BdCxC is adapted only when its connection test succeeded, and a failed adaptation
            ' ends the program.
            If Not RevisaBdCxC_Dox() Then End
        End If

        Autoriza_Opciones()

        ' Type and activity are set just before Registra_seguridad so the entry is logged with
        ' them; modCnx 2 uses the plural wording.
        strTipo = "E"

        If modCnx = 2 Then
            strActividad = "Entradas"
        Else
            strActividad = "Entrada"
        End If
        Registra_seguridad()

        modAccesoAutorizado = True

        modMesOpe = "01"

        Carga_Combos()

        ' Recupera variables generales
        Leer_Parametros()


        ' When position 56 of mVecRfc is set, the period is updated and the parameters are read
        ' again so they reflect the new period.
        If Mid(mVecRfc, 56, 1) = "1" Then
            Actualizar_Periodo()

            Leer_Parametros()

        End If

        mUseBdPdvVentas = False
        ' Stays False unless position 67 of mVecRfc enables the check.
        If Mid(mVecRfc, 67, 1) = "1" Then
            mUseBdPdvVentas = UseBdPdvVentas()
        End If

        modstrBDSKU = "BdSku"

        modstrcnnBDSKU = "Data Source=" & mInsSku & ";User ID=sa;Password=" & _
                          modPswSql & ";Initial Catalog=" & "SKU" & ";POOLING=FALSE"

        PruebaConexion_BDSku()

        Actualizar_Web()

        ' Mes de trabajo
        Nombre_Mes()
        lblNomMes.Text = modNomMes

        ' strPF2 keeps the architecture for choosing the PKI DLL below, while strPF is set again
        ' the same way as at the start.
        strPF2 = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF2 = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        mSta = "0"
        Validar_CarpetaFe()

        If Mid(modAutorizaciones, 35, 1) = "1" Then
            Mid(mVecRfc, 1, 1) = "1"
        Else
            Mid(mVecRfc, 1, 1) = "0"
        End If

        ' DescTot en Rfc
        Mid(mVecRfc, 1, 1) = "1"

        ' Graba Config de facturacion
        Grabar_parametros()

        ' Revisa si esta instalada la dll de pki
        strPath = Mid(CurDir(), 1, 2) & "\Windows\System32\diCrPKI.dll"

        ' When the DLL is missing from System32 on the current drive, the copy that does not match
        ' the architecture is deleted and the matching one is renamed to diCrPKI.dll, then copied
        ' to System32. Each step ignores its own errors, for example when the rename already
        ' happened on an earlier start, so only the final existence check decides whether to
        ' close.
        If File.Exists(strPath) = False Then

            If strPF2 = "AMD64" Then
                Try
                    Kill(strPF & "\Sistemas SIERRA\Facturación Rfc\diCrPKI32.dll")
                Catch ex As Exception
                End Try
                Try
                    Rename(strPF & "\Sistemas SIERRA\Facturación Rfc\diCrPKI64.dll", strPF & "\Sistemas SIERRA\Facturación Rfc\diCrPKI.dll")
                Catch ex As Exception
                End Try
            Else
                Try
                    Kill(strPF & "\Sistemas SIERRA\Facturación Rfc\diCrPKI64.dll")
                Catch ex As Exception
                End Try
                Try
                    Rename(strPF & "\Sistemas SIERRA\Facturación Rfc\diCrPKI32.dll", strPF & "\Sistemas SIERRA\Facturación Rfc\diCrPKI.dll")
                Catch ex As Exception
                End Try


            End If

            Try

                strFue = strPF & "\Sistemas SIERRA\Facturación Rfc\diCrPKI.dll"
                strDes = Mid(CurDir(), 1, 2) & "\Windows\System32\diCrPKI.dll"
                FileCopy(strFue, strDes)
            Catch ex As Exception
            End Try

            ' If the copy did not happen, the application closes in every mode.
            If File.Exists(strPath) = False Then
                If mMet = 0 Then Beep()
                MessageBox.Show("El Sistema de Facturación Electrónica," & vbCr & _
                "Requiere del archivo diCrPKI.dll." & vbCr & vbCr & _
                "Se cerrará la aplicación.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
                Exit Sub
            End If
        End If

        ' Establece rutas dependiendo del servidor
        ' Local, Remoto, Web
        Select Case modCnx
            ' Modes 0 and 2 keep documents on the local drive; the per-year folders use modAno,
            ' while certificates and summaries are shared across years.
            Case "0", "2"

                mPathPdf = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Pdf\" & modAno & "\"
                mPathCfd = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cfd\" & modAno & "\"

                mPathPdfRe = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\PdfRe\" & modAno & "\"
                mPathCfdRe = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\CfdRe\" & modAno & "\"

                mPathImce = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Imce\" & modAno & "\"
                mPathCer = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cer\"

                modPathBDxxx = Mid(CurDir(), 1, 2) & "\SierraBD\Rfc"

                mPathTxt = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Sum\"

            ' Mode 1 points the same tree at the c share on the SQL server machine.
            Case "1"

                mPathPdf = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Pdf\" & modAno & "\"
                mPathCfd = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cfd\" & modAno & "\"

                mPathPdfRe = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\PdfRe\" & modAno & "\"
                mPathCfdRe = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\CfdRe\" & modAno & "\"

                mPathImce = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Imce\" & modAno & "\"
                mPathCer = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cer\"

                modPathBDxxx = "\\" & modNomSvrSql & "\c\SierraBD\Rfc"

                mPathTxt = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Sum\"
        End Select


        ' path al server por si se uso la funcionalidad de CEDIS
        If mBolCedisRfc Or mBolRemoteRfc Then
            Dim cStrServidor As String
            cStrServidor = modSvrSql

            ' The instance name and port are removed to get the machine name: "SRV\INST" and
            ' "SRV,1433" both become "SRV".
            cStrServidor = cStrServidor.Split("\"c)(0)
            cStrServidor = cStrServidor.Split(","c)(0)

            mPathPdfCedis = "\\" & cStrServidor & "\c\SierraDocs\FE\Ventas\Pdf\" & modAno & "\"
            mPathCfdCedis = "\\" & cStrServidor & "\c\SierraDocs\FE\Ventas\Cfd\" & modAno & "\"
            mPathPdfReCedis = "\\" & cStrServidor & "\c\SierraDocs\FE\Ventas\PdfRe\" & modAno & "\"
            mPathCfdReCedis = "\\" & cStrServidor & "\c\SierraDocs\FE\Ventas\CfdRe\" & modAno & "\"
        End If


        ' Carpeta de tráfico
        Validar_CarpetaTrf()

        ' Carpeta de ventas Pos
        Validar_CarpetaPos()

        ' Carpeta de imágenes
        Validar_CarpetaBItmaps()


        ' Exhibe imagen para Cfd
        If Mid(mVecRfc, 22, 1) = "1" Then
            ' Muestra logo de cbb
            Try
                ' The logo is chosen by priority: position 22, then 8, then 1. Position 1 was set
                ' to "1" earlier in this load, so the Cfd logo is the fallback whenever the other
                ' two are off.
                PicCfd.Image = System.Drawing.Image.FromFile(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\CBB.png")
            Catch ex As Exception
            End Try
        Else
            If Mid(mVecRfc, 8, 1) = "1" Then
                Try
                    PicCfd.Image = System.Drawing.Image.FromFile(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfdi.jpg")
                Catch ex As Exception
                End Try

            Else
                If Mid(mVecRfc, 1, 1) = "1" Then
                    Try
                        PicCfd.Image = System.Drawing.Image.FromFile(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfd.jpg")
                    Catch ex As Exception
                    End Try

                End If
            End If
        End If
        ' Muestra versión de Sft
        strPath = "\Sistemas SIERRA\Facturación Rfc\"
        strSft = "CydaVik.Exe"

        strSft = strPF & strPath & strSft
        lblVer.Text = FileVersionInfo.GetVersionInfo(strSft).FileVersion

        Crear_Carpetas()
        ' Crea carpeta para direc de años de periodos
        ' y traspaso de series
        Verificar_CarpBakAno()

        Verifica_FactDup()

        Verifica_CiudadWeb()

        Verifica_Version()

        If File.Exists(Mid(CurDir(), 1, 2) & "\SierraDocs\SocMerc.txt") = False Then
            Crear_SocMerc()
        End If

        strNombreEmpresa = modNombreEmpresa

        ' Position 61 makes the XML use the company name as it is; otherwise Asignar_NomEmpXml
        ' supplies the name.
        If Mid(mVecRfc, 61, 1) = "1" Then
            mNomEmpXml = strNombreEmpresa
        Else
            Asignar_NomEmpXml()
            mNomEmpXml = strNomEmpXml
        End If

        mSoloFac = 0

        ' Position 11 turns the product review on (0) or off (1).
        If Mid(mVecRfc, 11, 1) = "1" Then
            mStaFac = 0     ' Revision de productos
        Else
            mStaFac = 1     ' No Revision de productos
        End If

        If Not RevisaBdRfcParametros() Then
            End
        End If


        ' The series is read again here, after the parameters were saved, before it is shown in
        ' the CEDIS labels.
        If mBolCedisRfc Then
            sbaPrincipal.Panels(5).Text = modSvrSql

            Dim daSucProvisional As New DatosSucursal
            daSucProvisional = LeerSerieDeSucursal(mStrRfcSuc)

            mFeSer = daSucProvisional.Serie
            mInstPdv = daSucProvisional.InstanciaPdv

            LblCedis.Text = "CEDIS - " & modSvrSql
            LblCedis.Visible = True

            LblSuc.Text = "Sucursal - " & mStrRfcSuc & " " & daSucProvisional.Descripcion
            LblSuc.Visible = True

            LblSer.Text = "Serie - " & mFeSer
            LblSer.Visible = True

            LblPdv.Text = "Pdv - " & mInstPdv
            LblPdv.Visible = True

            ' Sucursal sin serie asignada
            If String.IsNullOrEmpty(mFeSer) Then

                Dim strTodoMsg As String
                Dim intOperacion As Integer
                strTodoMsg = "Esta utilizando Facturacion con conexion a servidor Cedis, se recomienda que asigne una serie a esta sucursal."

                ' With option 18 the user can open the general data form to assign a series. The
                ' labels are refreshed afterward from mFeSer, while the branch description keeps
                ' the value read before the dialog.
                If Mid(strVectorOpciones, 18, 1) = "1" Then
                    ' Permite pasar a una opcion para asignar serie a una sucursal
                    strTodoMsg = strTodoMsg & vbCrLf & vbCrLf & " Desea hacerlo en este momento?"
                    intOperacion = MessageBox.Show(strTodoMsg, "Serie no definida", MessageBoxButtons.YesNo)
                    Select Case intOperacion
                        Case Windows.Forms.DialogResult.Yes
                            ' Activa forma de datos grales
                            Cursor.Current = Cursors.WaitCursor
                            Dim obj As New frmRfc_ManDatGrl
                            obj.ShowDialog()
                            obj.Dispose()


                            ' Actualiza serie y sucursal
                            If mBolCedisRfc Then

                                ' mFeSer is shown as it stands after the dialog closes.
                                LblSer.Text = "Serie - " & mFeSer
                                LblSer.Visible = True

                                LblSuc.Text = "Sucursal - " & mStrRfcSuc & " " & daSucProvisional.Descripcion
                                LblSuc.Visible = True

                            End If

                            Cursor.Current = Cursors.Default

                        Case Windows.Forms.DialogResult.No
                    End Select
                Else

                    MsgBox(strTodoMsg, MsgBoxStyle.OkOnly)
                End If
            End If
        End If


        If mBolRemoteRfc Then
            LblCedis.Text = "Servidor Rfc - " & modSvrSql
            LblCedis.Visible = True
        End If


        ' Each display string has the form "database  -  server" for its connection.
        mCnxPdvX = modstrBDPdv & "  " & "-" & "  " & mInstPdv
        mCnxOpeX = modstrBDOpe & "  " & "-" & "  " & mSvrOpe
        mCnxCxcX = modstrBDCxc & "  " & "-" & "  " & mSvrCxc
        mCnxCntX = modstrBDCnt & "  " & "-" & "  " & mSvrCnt
        mCnxRfcX = modstrBDRFC & "  " & "-" & "  " & modSvrSql
        mCnxSkuX = modstrBDSKU & "  " & "-" & "  " & mInsSku

        Me.Text = "Sistema de Facturación - Menú Principal" & StrDup(20, " ") & _
            modClaveUsuarioAcceso & "  " & modNombreUsuarioAcceso

        ' Hace responsiva la forma
        Dim frm1 As New claseResizeForm
        ' The form is resized to mWidht and mHeight before it is centered.
        frm1.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()

        ' Prepara logo de empresa para ser exhibido
        Dim CL1 As New claseLogoSierra
        CL1.clase_ExhibeLogo()

        Try
            picLogoM.Image = CL1.clase_picLogo2m
        Catch ex As Exception
        End Try
        Try
            Me.Icon = CL1.clase_icon
        Catch ex As Exception
        End Try

        ' mMet is read again. Modes 1 to 4 open one form modally and then exit the application, so
        ' the main menu is used only in mode 0.
        Leer_mMet()
        Select Case mMet

            Case 1
                ' Auditoria de las Facturas del Sat

                Cursor.Current = Cursors.WaitCursor
                Dim objfrmRfc_AuditoriaFacSat_Fdm As New frmRfc_AuditoriaFacSat
                objfrmRfc_AuditoriaFacSat_Fdm.ShowDialog()
                objfrmRfc_AuditoriaFacSat_Fdm.Dispose()
                Cursor.Current = Cursors.Default

                Application.Exit()


            Case 2, 4

                Cursor.Current = Cursors.WaitCursor

                ' A new message list is created before each invoicing run in modes 2 and 4.
                lstFacGlobMsg = New List(Of String)

                Dim ObjFrmRfcFac As New frmRfc_FacturaStandard
                ObjFrmRfcFac.ShowDialog()
                ObjFrmRfcFac.Dispose()

                Cursor.Current = Cursors.Default

                Application.Exit()

            Case 3

                Cursor.Current = Cursors.WaitCursor
                Dim objfrmCfdiFacPos As New frmRfc_FacturaStandard

                objfrmCfdiFacPos.ShowDialog()

                objfrmCfdiFacPos.Dispose()
                Cursor.Current = Cursors.Default

                Application.Exit()

        End Select


    End Sub

End Class
