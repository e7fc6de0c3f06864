Imports System.IO
Imports System.Reflection
Imports Xunit
Imports AlroNo

''' <summary>
''' The start form frmKio_Kiosco once its licence checks pass (here they refuse: KioscoLicenciaTests):
''' the globals Menu_Principal has set when Autoriza_Licencia passes, its steps after it and then
''' the Load's own steps after Menu_Principal, in order, on the kiosk form the program creates. It
''' works in /K with the install folder tools/programfiles.sh fills (EnUnidad), the instance files
''' RfcCnf writes and BDSeg made from db/BDSeg.sql.
''' </summary>
Public Class KioscoArranqueTests
    Inherits EnUnidad
    Implements IClassFixture(Of ServidorSql)

    Private Const Trabajo As String = "/K"
    Private Const Instalado As String = "\Sistemas SIERRA\Facturación Rfc\"

    Public Sub New(servidor As ServidorSql)
        MyBase.New(Trabajo)
        File.WriteAllText(Trabajo & "/SierraDocs/InstPdv.txt", "127.0.0.1,1433")
        File.WriteAllText(Trabajo & "/SierraDocs/InstLoc.txt", "127.0.0.1,1433")
        ServidorSql.Ejecutar("master", "IF DB_ID('BDSeg') IS NOT NULL DROP DATABASE BDSeg")
        Sh("sh stubs/sqlserver/sqlcmd -d BDSeg -i db/BDSeg.sql")
    End Sub

    Private Shared Function Valor(objeto As Object, nombre As String) As Object
        Return objeto.GetType().GetField(nombre, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(objeto)
    End Function

    ''' <summary>
    ''' What Menu_Principal has left set when Autoriza_Licencia passes: strPF, the years' key,
    ''' claLic's server and Define_conexion's connections (local access), the images' paths, the
    ''' licence and its key (authorisations: all but electronic invoicing, position 35), the PC
    ''' licence; Leer_mMet found no arguments.
    ''' </summary>
    Private Shared Sub Licencia(k As frmKio_Kiosco)
        Module1.mMet = 0
        Campo(k, "strPF", Environment.GetEnvironmentVariable("programfiles"))
        Campo(k, "windir", Environment.GetEnvironmentVariable("windir"))
        Campo(k, "strVerSO", CStr(Environment.OSVersion.Version.Major))
        Campo(k, "strClaveAnos", "0001")
        Module1.modVectorAnos = Space(200)
        Module1.modSvrSql = "127.0.0.1,1433"
        Module1.modPswSql = "x"
        Module1.modAccBd = "010010"
        Module1.modCnx = 0
        Module1.modstrBDSEG = "BDSeg"
        Module1.modstrCnnBDSEG = Cadena("BDSeg")
        Module1.modstrBDRFC = "BDRfc"
        Module1.modstrcnnBDRFC = Cadena("BDRfc")
        Module1.modstrcnnBDRFCciudades = Cadena("BDRfc")
        Module1.modstrcnnBDRFCivas = Cadena("BDRfc")
        Privado(k, "Carga_ParametrosImagenes")
        Module1.modClaveLicencia = "000002"
        Module1.modNombreEmpresa = "EMPRESA DE PRUEBA SA DE CV"
        Module1.modCodigo = "00000000"
        Module1.modLicPc = "000001"
        Module1.mLicPc = "000001"
        Module1.mLicAutPc = "000001"
        Module1.modAutorizaciones = New String("1"c, 34) & "0" & New String("1"c, 65)
    End Sub

    ''' <summary>Menu_Principal's steps after Autoriza_Licencia, in order.</summary>
    Private Shared Sub TrasLaLicencia(k As frmKio_Kiosco)
        Dim logo = CType(Valor(k, "claExhibeLogo"), claseExhibeLogo)
        logo.clase_ExhibeLogo()
        k.PicLogo.Image = logo.clase_imgLogo
        Module1.modClaveUsuario = "9999"
        Module1.modOpciones = StrDup(100, "1")
        Campo(k, "intOpc", 1)
        Campo(k, "strVectorOpciones", Module1.modOpciones)
        Module1.modSistema = "20"
        Privado(k, "Leer_VectorAnos")
        Module1.modAno = Mid(CStr(Valor(k, "strVectorAnos")), 77, 4)
        Privado(k, "Leer_Instancias", True)
        Module1.modstrBDRFC = "BDRfc_" & Module1.modClaveLicencia & "_" & Module1.modAno
        Module1.modstrcnnBDRFC = "Data Source=" & Module1.modSvrSql & ";User ID=sa;Password=" & Module1.modPswSql & ";Initial Catalog=" & Module1.modstrBDRFC & ";POOLING=FALSE"
        Assert.False(ModuleCedis.mBolCedisRfc)
        Assert.True(ModuleCedis.RevisaBdRfcClientesCreditoRango())
        Assert.True(ModuleCedis.RevisaBdRfcParametros())
        Module1.modSistema = "41"
        Assert.Equal("1", Mid(CStr(Valor(k, "strVectorOpciones")), CInt(Valor(k, "intAA")), 1))
        Assert.Equal("", Privado(k, "PruebaConexion_BDRfc", "", "", ""))
        Assert.False(CBool(CType(Valor(k, "ActualizaBDRfc"), dllActualizaBDRfc.claActBDRfc).AutVerRfc(Module1.modstrcnnBDRFC)))
        Module1.strTipo = "E"
        Module1.strActividad = "Entrada"
        Module1.modClaveUsuarioAcceso = "8000"
        Module1.modNombreUsuarioAcceso = "Kiosco de Facturación Electrónica Rfc"
        Privado(k, "Registra_seguridad")
        Module1.modAccesoAutorizado = True
        Privado(k, "Leer_Parametros")
        Privado(k, "Nombre_Mes")
        Module1.mSta = "0"
        Privado(k, "Validar_CarpetaFe")
        Mid(Module1.mVecRfc, 1, 1) = Mid(Module1.modAutorizaciones, 35, 1)
        ' diCrPKI.dll from the install folder to the drive's Windows\System32.
        Dim pf = CStr(Valor(k, "strPF"))
        If Not File.Exists(Trabajo & "/Windows/System32/diCrPKI.dll") Then FileCopy(pf & Instalado & "diCrPKI.dll", Trabajo & "/Windows/System32/diCrPKI.dll")
        Dim u = Mid(CurDir(), 1, 2)
        Module1.mPathPdf = u & "\SierraDocs\FE\Ventas\Pdf\" & Module1.modAno & "\"
        Module1.mPathCfd = u & "\SierraDocs\FE\Ventas\Cfd\" & Module1.modAno & "\"
        Module1.mPathImce = u & "\SierraDocs\FE\Ventas\Imce\" & Module1.modAno & "\"
        Module1.mPathCer = u & "\SierraDocs\FE\Ventas\Cer\"
        Module1.modPathBDxxx = u & "\SierraBD\Rfc"
        Module1.mPathTxt = u & "\SierraDocs\FE\Ventas\Sum\"
        For Each rutina In {"Validar_CarpetaTrf", "Validar_CarpetaPos", "Validar_CarpetaBItmaps"}
            Privado(k, rutina)
        Next
        k.txtRegFis.Text = Module1.mRegFis
        k.txtForPag.Text = Module1.mForPag
        k.txtMetPag.Text = Module1.mMetPag
    End Sub

    ''' <summary>
    ''' The Load's steps after Menu_Principal, in order (electronic invoicing off: no folio, seal or
    ''' issuer check), up to the kiosk it opens modally; gives that kiosk.
    ''' </summary>
    Private Shared Function Carga(k As frmKio_Kiosco) As Form
        Module1.modIvaIncluido = Module1.modIva
        Campo(k, "strVerSO", CStr(Environment.OSVersion.Version.Major))
        Module1.modClaveRfc = ""
        Module1.modClaveCiudad = ""
        Module1.modClaveIva = ""
        Campo(k, "strClaveParametros", "0001")
        Campo(k, "bLoad", True)
        Privado(k, "Crear_Carpetas")
        Privado(k, "Leer_Parametros2")
        Privado(k, "Proceso_inicializar")
        Campo(k, "bLoad", False)
        Privado(k, "Inicializa_forma")
        k.txtMensaje.Text = ""
        Assert.Equal(Module1.modMesOpe, k.dtpFecha.Value.Month.ToString("00"))
        Privado(k, "Tool_tips")
        Assert.Equal("00", Mid(Module1.mVecRfc, 1, 1) & Mid(Module1.mVecRfc, 22, 1))
        k.PicFacEle.Visible = False
        k.PicCfd.Visible = False
        k.fraFe.Visible = False
        k.tbaPrincipal.Buttons.Item(24).Visible = False
        Dim pf = Environment.GetEnvironmentVariable("programfiles")
        Campo(k, "strPF", pf)
        Campo(k, "strDirTxt", pf & "\Sistemas SIERRA\Facturación Rfc")
        Dim ultima = Tabla(Module1.modstrBDRFC, "SELECT MAX(RfcFacturas_Fecha) FROM RfcFacturas WHERE RfcFacturas_Tip = 'F'").Rows(0)(0)
        Campo(k, "datFecha", If(IsDBNull(ultima), Today, CDate(ultima)))
        k.lblAut.Visible = False
        If Module1.modintDigFac < 6 Or Module1.modintDigFac > 12 Then Module1.modintDigFac = 8
        Privado(k, "chkPdfXml")
        Try
            k.PicCfd.Image = Drawing.Bitmap.FromStream(New MemoryStream(File.ReadAllBytes(pf & Instalado & "Logos\Cfd.jpg")))
        Catch ex As Exception
        End Try
        k.lblDemo.Visible = False
        Privado(k, "Leer_Concepto2")
        k.btnAltCli.Visible = Mid(Module1.mVecRfc, 15, 1) = "1"
        Campo(k, "strRfcAnt", "")
        k.txtEmail.Text = ""
        k.txtEmail.Enabled = False
        k.lblVer.Text = FileVersionInfo.GetVersionInfo(pf & Instalado & "AlroNo.Exe").FileVersion
        Campo(k, "strUniX", "PZA")
        k.txtCtaPag.Text = ""
        Return CType(Valor(k, If(Mid(Module1.mVecRfc, 27, 1) = "1", "frmKiosco2", "frmKiosco3")), Form)
    End Function

    ''' <summary>
    ''' Started behind the licence, the kiosk's Load goes on to the kiosk its parameters name: the
    ''' touch kiosk (frmKio_1Rfc) with RfcParametros_VecRfc position 27 "1", else the web kiosk
    ''' (frmKio_Web); each opens without a message and the start form closes after it.
    ''' </summary>
    <Fact>
    Public Sub TrasLaLicencia_AbreElKioscoQueNombranLosParametros()
        For Each tactil In {True, False}
            Dim vec = New String("0"c, 26) & If(tactil, "1", "0") & New String("0"c, 73)
            ServidorSql.Ejecutar(ServidorSql.Bd, "UPDATE RfcParametros SET RfcParametros_PeriodoMes = @p0, RfcParametros_VecRfc = @p1", Today.Month.ToString("00"), vec)
            avisos.Clear()
            cerrador.Start()
            Using k As New frmKio_Kiosco
                Licencia(k)
                TrasLaLicencia(k)
                Dim kiosco = Carga(k)
                Assert.Empty(avisos)
                kiosco.ShowDialog()
                cerrador.Stop()
                k.Close()
                Assert.Equal({If(tactil, "frmKio_1Rfc: " & kiosco.Text, "frmKio_Web: " & kiosco.Text)}, avisos.ToArray())
            End Using
        Next
    End Sub

End Class
