' Runs the kiosk's startup on the form as a chain of guards: single instance, ss.dat presence and
' password, the clock check, date format, the BDSeg connection, license reads, active status, PC
' license and license authorization. Any guard that fails closes the form and exits.
' Define_conexion builds the first connection strings and, through Asigna_modCnx, turns modAccBd
' into the connection mode modCnx. After authorization, Menu_Principal builds the per-year BDRfc
' name, checks that database and the software version, records the entry, loads parameters and
' sets document paths by modCnx. Validar_CarpetaTrf and Validar_CarpetaPos run last and rely on
' strPF and modCnx already being set.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Web
Imports System.Management
Imports System.Web.Services

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------
    '-------------------------------------------------------
    '-------------------------------------------------------
    '-----------------------------------------------------------
    '---------------------------------------------------------
    '-----------------------------------------------------
    '----------------------------------
    '---------------------------------------------------------------------------------------

    '---------------------------------------------------------
    '-------------------------------------------------------------------

    Private Sub Menu_Principal()
        ' The single-instance check is skipped when sierra.txt exists in strPathDocs; otherwise a
        ' second process with this process's name makes this one close.
        If File.Exists(strPathDocs & "\sierra.txt") = False Then
            If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
                Beep()
                MessageBox.Show("Este sistema ya está en ejecución...", "Kiosco de Facturación Rfc", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If
        End If

        ' On an AMD64 processor the programfiles(x86) variable is used, otherwise programfiles;
        ' strPF is the root of the ss.dat path and of the install folder used by the file copies
        ' further down.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        ' ValidarUtiKeyDoc reports through mBolValUtiKeyDoc, and True means stop, so the form
        ' closes before the service and ss.dat steps run.
        claValUtiKeyDoc.ValidarUtiKeyDoc()
        If mBolValUtiKeyDoc = True Then
            Me.Close()
            Exit Sub
        End If

        InstServSierra.Instalar_ServicioSierra()
        mPathUrl = "http://" & mSvr

        ActualizaSsDat.Instalar_SsDat()

        Leer_SsDat()
        strPathSsDat = strPF & strDirUtiSs & "ss.dat"
        If File.Exists(strPathSsDat) = False Then
            Beep()
            MessageBox.Show("No localizó el archivo ss.dat" & Chr(13) & "Comuniquese a Grupo Delta...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        ' An empty mPswUsr gets the same message and outcome as a missing ss.dat file.
        If mPswUsr = "" Then
            Beep()
            MessageBox.Show("No localizó el archivo ss.dat" & Chr(13) & "Comuniquese a Grupo Delta...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        Dim dtaFecVal As Date

        ' If mFecVal can't be converted to a Date, today is used instead, which lets the clock
        ' check below pass.
        Try
            dtaFecVal = mFecVal
        Catch ex As Exception
            dtaFecVal = Today.Date
        End Try

        ' Only a PC clock set behind the stored date is rejected; equal dates pass, because the
        ' test is strictly less-than.
        If Today.Date < dtaFecVal Then
            Beep()
            MessageBox.Show("La fecha de su computadora es incorrecta..." & Chr(13) & "Comuniquese a Grupo Delta...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        windir = Environment.GetEnvironmentVariable("windir")
        strVerSO = Environment.OSVersion.Version.Major

        strClaveAnos = "0001"

        ' Gives modVectorAnos a fixed length of 200 characters before any position in it is used.
        modVectorAnos = Space(200)

        ' Define_conexion builds the BDSeg and BDRfc connection strings and sets modCnx and
        ' modNomSvr, so it must come before the connection test below.
        Define_conexion()

        claValFormatoFecha.ValidaFormatoFecha()
        bolAutorizafecha = claValFormatoFecha.bolAutorizaFecha
        If bolAutorizafecha = False Then
            Me.Close()
            Exit Sub
        End If

        ' The progress form is closed on both outcomes; any non-empty string returned by
        ' PruebaConexion_BDSeg counts as failure.
        frmMsgConecSql.Show("Conectando a servidor SQL")

        If PruebaConexion_BDSeg("", "", "") <> "" Then
            frmMsgConecSql.Close()
            modAccesoAutorizado = False
            Me.Close()
            Exit Sub
        End If

        frmMsgConecSql.Close()

        Carga_ParametrosImagenes()

        Leer_LicenciaTemporal()

        Leer_Licencia_SSkey()
        If mExisteLicSs = False Then
            Me.Close()
            Exit Sub
        End If


        ' Joins the license key and the PC license with an underscore, e.g. key K1 and PC value
        ' 123 give K1_123.
        strKey = modClaveLicencia & "_" & modLicPc
        ActualizaSskey.AutSsKey(strKey, modAccBd, modClaveLicencia, modNomSvrSql)

        claLeerSSkey.LeerSSkey()

        ' modAutorizaciones is read by position; flag 35 is copied later into the first character
        ' of mVecRfc.
        modAutorizaciones = strAutorizacionesSS

        If modCnx <> 2 Then
        End If

        InstalaLicencia.Instala_licencia()

        ' strCnx keeps modCnx across Instala_licencia and Leer_StatusActivo so it can be restored
        ' afterwards.
        strCnx = modCnx

        ' mSta is preset to 1, so only an explicit 0 from Leer_StatusActivo blocks startup.
        mSta = "1"
        Leer_StatusActivo()
        If mSta = "0" Then
            MessageBox.Show("Su licencia no está activa." & Chr(13) & "Comuniquese a Grupo Delta...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        modCnx = strCnx     'Momentanemante asigno valor  porque lo borra la licencia

        ' Recomputes modCnx from modAccBd with the same mapping as Asigna_modCnx, replacing the
        ' value just restored; unknown codes fall back to 0.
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

        claLeerLicmacAdr.Leer_LicenciaMac()

        ' Startup stops when the PC license and the authorized PC license differ; the message
        ' shows this PC's value so it can be reported.
        If mLicPc <> mLicAutPc Then
            MessageBox.Show("Este sistema no está autorizado" & Chr(13) & "para operar en esta pc." & Chr(13) & "La licencia de esta pc es " & mLicPc.ToString & "", "Sistema no autorizado ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub

        End If

        modAutorizaLicencia = False

        ' claLic gets key, fiscal name, code and system before Autoriza_Licencia, which reports
        ' its result through bolAutorizaLicencia.
        claLic.ClaveLicencia = modClaveLicencia
        claLic.NombreFiscal = modNombreEmpresa
        claLic.Codigo = modCodigo
        claLic.Sistema = modSistema

        claLic.Autoriza_Licencia()

        bolAutorizaLicencia = claLic.bolAutorizaLicencia

        If bolAutorizaLicencia = False Then
            modAccesoAutorizado = False
            Me.Close()
            Exit Sub
        End If

        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo

        ' The kiosk runs under a fixed user, and StrDup makes all 100 positions of modOpciones
        ' read as 1.
        modClaveUsuario = "9999"
        strUsuarioSistema = modClaveUsuario & modSistema
        modOpciones = StrDup(100, "1")

        intOpc = 1
        If intOpc = 0 Then
            Me.Close()
            Exit Sub
        End If
        strVectorOpciones = modOpciones

        '-----
        modSistema = "20"
        '--------------
        Leer_VectorAnos()
        '-------------
        modAno = Mid(strVectorAnos, ((4 * (modSistema - 1)) + 1), 4)
        '------------
        'Verifica si es Cliente/Servidor
        '---------------------------------------------------
        Leer_Instancias(True)
        ' The year comes from strVectorAnos in four-character slots: with modSistema 20 the slot
        ' starts at 4*(20-1)+1 = 77. Key K1 and year Y give BDRfc_K1_Y, with pooling off in the
        ' connection string.
        modstrBDRFC = "BDRfc" & "_" & modClaveLicencia & "_" & modAno
        modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDRFC & ";POOLING=FALSE"
        ' In Cedis mode a branch number is required and must be numeric; either failure ends the
        ' whole program with End rather than closing the form.
        If mBolCedisRfc Then
            If String.IsNullOrEmpty(mStrRfcSuc) Then
                MsgBox("Necesita indicar una sucursal para trabajar en forma de estacion de Cedis.")
                End
            Else
                If Not IsNumeric(mStrRfcSuc) Then
                    MsgBox("Error en lectura de sucursal, verifique que este sea numerico.")
                    End
                End If
            End If
            Dim intSucSer As Integer
            Integer.TryParse(mStrRfcSuc, intSucSer)
            ' The branch is padded to three digits, e.g. 7 becomes 007 and 12 becomes 012; a
            ' longer number is left unchanged because PadLeft never truncates.
            mStrRfcSuc = intSucSer.ToString.PadLeft(3, "0"c)
            ' Any RevisaBdRfc check that returns False ends the process. The branch and ticket
            ' checks run only in Cedis mode, while the credit-range and parameter checks always
            ' run.
            If Not ModuleCedis.RevisaBdRfcSucSer Then End
            If Not ModuleCedis.RevisaBdRfcTkt() Then End
        End If
        If Not ModuleCedis.RevisaBdRfcClientesCreditoRango() Then End
        If Not ModuleCedis.RevisaBdRfcParametros() Then End

        modstrBDRFC = "BDRfc" & "_" & modClaveLicencia & "_" & modAno
        '-----
        modSistema = "41"
        '-------------
        modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDRFC & ";POOLING=FALSE"

        'Revisa si el Kiosco hay actualizar la Base de Datos
        If Mid(strVectorOpciones, intAA, 1) = "1" Then
            modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDRFC & ";POOLING=FALSE"
        End If

        ' This test uses the year-specific connection string built above; failure closes the form
        ' just like the BDSeg test.
        If PruebaConexion_BDRfc("", "", "") <> "" Then
            frmMsgConecSql.Close()
            modAccesoAutorizado = False
            Me.Close()
            Exit Sub
        End If
        '----------------------------------------------------------------------------
        'Leer la versión instalada del software
        bolError = ActualizaBDRfc.AutVerRfc(modstrcnnBDRFC)

        ' A True result from AutVerRfc means the installed software can't work with this database
        ' version, so startup stops.
        If bolError = True Then
            Beep()
            MessageBox.Show("La versión instalada de su software no puede operar con esta Base de Datos." & Chr(13) & "Instale la versión mas actualizada de software.", "Versión de software no compatible")
            Me.Close()
            Exit Sub
        End If

        strTipo = "E"

        ' Connection mode 2 records the plural activity text; the other modes record the singular.
        If modCnx = 2 Then
            strActividad = "Entradas"
        Else
            strActividad = "Entrada"
        End If

        modClaveUsuarioAcceso = "8000"
        modNombreUsuarioAcceso = "Kiosco de Facturación Electrónica Rfc"

        ' Registra_seguridad runs with the type, activity and fixed kiosk user set just above;
        ' modAccesoAutorizado becomes True only after it.
        Registra_seguridad()
        'Actualiza estado del registro
        modAccesoAutorizado = True

        Leer_Parametros()
        ' After Actualizar_Periodo the parameters are read a second time, so mVecRfc and the other
        ' values reflect the new period before Nombre_Mes runs.
        If Mid(mVecRfc, 56, 1) = "1" Then  'SI ES 1, LEE EL NOMBRE DEL NUEVO PERIODO
            Actualizar_Periodo()
            Leer_Parametros()
        End If
        Nombre_Mes()        'Lee el nombre del Mes en proceso

        '-------------
        strPF2 = Environment.GetEnvironmentVariable("processor_architecture")
        ' strPF is rebuilt here, and strPF2 keeps the architecture so the DLL step below can
        ' choose the 32- or 64-bit file.
        If strPF2 = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        mSta = "0"        'Status de la Licencia a Desactivado
        Validar_CarpetaFe()

        ' The Mid statement overwrites the first character of mVecRfc in place without changing
        ' its length.
        If Mid(modAutorizaciones, 35, 1) = "1" Then
            Mid(mVecRfc, 1, 1) = "1"
        Else
            Mid(mVecRfc, 1, 1) = "0"
        End If


        'UNIDAD DRIVE
        strPath = Mid(CurDir(), 1, 2) & "\Windows\System32\diCrPKI.dll"

        ' Mid(CurDir(),1,2) gives the current drive, e.g. C:. When the DLL is missing from that
        ' drive's System32, the file for this architecture is renamed to the common name and
        ' copied there. Each step ignores its own error, so only the final existence check
        ' decides.
        If System.IO.File.Exists(strPath) = False Then
            If strPF2 = "AMD64" Then
                Try
                    ' On AMD64 the 32-bit file is deleted and the 64-bit file takes the common
                    ' name.
                    Kill(strPF & "\Sistemas SIERRA\Facturación Rfc\diCrPKI32.dll")
                Catch ex As Exception
                End Try
                Try
                    Rename(strPF & "\Sistemas SIERRA\Facturación Rfc\diCrPKI64.dll", strPF & "\Sistemas SIERRA\Facturación Rfc\diCrPKI.dll")
                Catch ex As Exception
                End Try
            Else
                Try
                    ' On other architectures the 64-bit file is deleted and the 32-bit file is
                    ' renamed instead.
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

            ' If the copy didn't produce the file, access is marked denied and startup ends.
            If System.IO.File.Exists(strPath) = False Then
                Beep()
                MessageBox.Show("El Sistema de Facturación Electrónica," & Chr(13) & "Requiere del archivo diCrPKI.dll." & Chr(13) & Chr(13) & "Se cerrará la aplicación.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                modAccesoAutorizado = False
                Me.Close()
                Exit Sub
            End If
        End If
        '-----------
        Select Case modCnx
            ' Modes 0 and 2 keep documents on the current drive, while mode 1 uses the c share of
            ' the SQL server machine. Pdf, Cfd and Imce get a year subfolder, e.g.
            ' C:\SierraDocs\FE\Ventas\Pdf\Y\.
            Case 0, 2
                mPathPdf = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Pdf" & "\" & modAno & "\"
                mPathCfd = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cfd" & "\" & modAno & "\"
                mPathImce = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Imce" & "\" & modAno & "\"
                mPathCer = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cer\"
                modPathBDxxx = Mid(CurDir(), 1, 2) & "\SierraBD\Rfc"
                mPathTxt = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Sum\"
            Case 1
                mPathPdf = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Pdf" & "\" & modAno & "\"
                mPathCfd = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cfd" & "\" & modAno & "\"
                mPathImce = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Imce" & "\" & modAno & "\"
                mPathCer = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cer\"
                modPathBDxxx = "\\" & modNomSvrSql & "\c\SierraBD\Rfc"
                mPathTxt = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Sum\"
        End Select
        'Cedis Rfc
        If ModuleCedis.mBolCedisRfc Then
            ' modSvrSql may carry an instance and a port; splitting on backslash and then on comma
            ' keeps only the host, e.g. SRV\INST,5000 gives SRV.
            Dim strServidorMod As String = modSvrSql
            strServidorMod = strServidorMod.Split("\")(0)
            strServidorMod = strServidorMod.Split(",")(0)
            ModuleCedis.mPathPdfCedis = "\\" & strServidorMod & "\c\SierraDocs\FE\Ventas\Pdf" & "\" & modAno & "\"
            ModuleCedis.mPathCfdCedis = "\\" & strServidorMod & "\c\SierraDocs\FE\Ventas\Cfd" & "\" & modAno & "\"
            ModuleCedis.mPathPdfReCedis = "\\" & strServidorMod & "\c\SierraDocs\FE\Ventas\PdfRe" & "\" & modAno & "\"
            ModuleCedis.mPathCfdReCedis = "\\" & strServidorMod & "\c\SierraDocs\FE\Ventas\CfdRe" & "\" & modAno & "\"
        End If
        '----------------
        Validar_CarpetaTrf()
        Validar_CarpetaPos()
        Validar_CarpetaBItmaps()

        txtRegFis.Text = mRegFis
        txtForPag.Text = mForPag
        txtMetPag.Text = mMetPag


    End Sub
    ''' <summary>
    ''' Reads the server settings through claLic, then builds the BDSeg connection string and three
    ''' BDRfc connection strings, all with pooling off. Menu_Principal later replaces the plain
    ''' BDRfc name with the year-specific one.
    ''' </summary>
    Private Sub Define_conexion()
        claLic.Leer_servidor()

        'Verifica si es Cliente/Servidor
        Leer_Instancias(False)

        modstrBDSEG = "BDSeg"
        modstrCnnBDSEG = "Data Source=" & modSvrSql & ";User ID=sa;" & "Password=" & modPswSql & ";" & "Initial Catalog=" & modstrBDSEG & ";POOLING=FALSE"

        modstrBDRFC = "BDRfc"
        modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;" & "Password=" & modPswSql & ";" & "Initial Catalog=" & modstrBDRFC & ";POOLING=FALSE"

        modstrBDRFCciudades = "BDRfc"
        modstrcnnBDRFCciudades = "Data Source=" & modSvrSql & ";User ID=sa;" & "Password=" & modPswSql & ";" & "Initial Catalog=" & modstrBDRFCciudades & ";POOLING=FALSE"

        modstrBDRFCivas = "BDRfc"
        modstrcnnBDRFCivas = "Data Source=" & modSvrSql & ";User ID=sa;" & "Password=" & modPswSql & ";" & "Initial Catalog=" & modstrBDRFCivas & ";POOLING=FALSE"

        ' modNomSvr must be copied after Asigna_modCnx, because that is where strNomSvr is filled.
        Asigna_modCnx()
        modNomSvr = strNomSvr
    End Sub
    ''' <summary>
    ''' Maps modAccBd to modCnx and a label: 010010 gives 0 and Local, 010110 gives 1 and Red,
    ''' 011010 gives 2 and Internet, and any other code gives 0 and Local.
    ''' </summary>
    Private Sub Asigna_modCnx()
        'Determina tipo de configuración el sistema
        Select Case modAccBd
            Case "010010"
                modCnx = 0      'Configuración 1=Red Local, 2=Red Internet
                strNomSvr = "Local"
            Case "010110"
                modCnx = 1      'Configuración 1=Red Local, 2=Red Internet
                strNomSvr = "Red"
            Case "011010"
                modCnx = 2      'Configuración 1=Red Local, 2=Red Internet
                strNomSvr = "Internet"
            Case Else
                modCnx = 0
                strNomSvr = "Local"

        End Select
    End Sub
    ''' <summary>
    ''' Creates the backup, transfer and report folders if they are missing, then copies two files
    ''' from the install folder into \TrfRfc on the current drive. These copies have no Try, so a
    ''' failed copy raises an exception to Menu_Principal.
    ''' </summary>
    Private Sub Validar_CarpetaTrf()

        If Directory.Exists(strPathBdriveZBack) = False Then
            Directory.CreateDirectory(strPathBdriveZBack)
        End If
        'BackUp 2
        If Directory.Exists(strPathBdriveZBack2) = False Then
            Directory.CreateDirectory(strPathBdriveZBack2)
        End If
        'Trasferencia RFC
        If Directory.Exists(strPathTrfRfc) = False Then
            Directory.CreateDirectory(strPathTrfRfc)
        End If
        '-------
        If Directory.Exists(strCarpReport) = False Then
            Directory.CreateDirectory(strCarpReport)
        End If


        'UNIDAD DRIVE
        If Dir(Mid(CurDir(), 1, 2) & "\TrfRfc\SNC_Export.exe", FileAttribute.Normal) = "" Then
            ' Dir returns an empty string when no matching file is found, and only then is the
            ' file copied, so an existing copy is never overwritten.
            str1 = strPF & strDirSie & "\Facturación Rfc\SNC_Export.exe"
            str2 = Mid(CurDir(), 1, 2) & "\TrfRfc\SNC_Export.exe"
            FileCopy(str1, str2)
        End If
        '-----------------
        If Dir(Mid(CurDir(), 1, 2) & "\TrfRfc\POSB_CSV", FileAttribute.Normal) = "" Then
            str1 = strPF & strDirSie & "\Facturación Rfc\POSB_CSV"
            str2 = Mid(CurDir(), 1, 2) & "\TrfRfc\POSB_CSV"
            FileCopy(str1, str2)
        End If
    End Sub
    ''' <summary>
    ''' Makes sure strPathPos exists and holds SNC_Export.exe on the current drive, and in mode 1
    ''' also on the server's c share. Each create and copy here is wrapped in Try, so failures are
    ''' ignored.
    ''' </summary>
    Private Sub Validar_CarpetaPos()

        If Directory.Exists(strPathPos) = False Then
            Try
                Directory.CreateDirectory(strPathPos)
            Catch ex As Exception
            End Try
        End If

        strFue = Mid(CurDir(), 1, 2) & "\Pos\SNC_Export.exe"
        If System.IO.File.Exists(strFue) = False Then
            str1 = strPF & strDirSie & "\Facturación Rfc\SNC_Export.exe"
            str2 = Mid(CurDir(), 1, 2) & "\Pos\SNC_Export.exe"
            Try
                FileCopy(str1, str2)
            Catch ex As Exception
            End Try
        End If

        Select Case modCnx
            Case 0, 2
            Case 1
                ' strPathPos is appended directly to the share root, so it has to start with a
                ' backslash, e.g. \Pos gives \\SERVER\c\Pos, matching the executable path checked
                ' next.
                strPath = "\\" & modNomSvrSql & "\c" & strPathPos
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If
                strFue = "\\" & modNomSvrSql & "\c\Pos\SNC_Export.exe"
                If System.IO.File.Exists(strFue) = False Then
                    str1 = strPF & strDirSie & "\Facturación Rfc\SNC_Export.exe"
                    str2 = "\\" & modNomSvrSql & "\c\Pos\SNC_Export.exe"
                    Try
                        FileCopy(str1, str2)
                    Catch ex As Exception
                    End Try
                End If
        End Select
    End Sub
End Class
