Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports CydaVik

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the SQL Server stand-in (stubs/sqlserver/start) and makes, from db/*.sql, the databases
''' the main menu connects to for licence 000001 and year 2026, as a DBA would on SQL Server.
''' </summary>
Public Class BasesCydaVik
    Inherits Pruebas
    Public Const Licencia As String = "000001"
    Public Const Ano As String = "2026"

    Public Shared ReadOnly Bases As String(,) = {
        {"BDSeg", "db/BDSeg.sql"},
        {"BDRfc_" & Licencia & "_" & Ano, "db/BDRfc.sql"},
        {"BdPdv", "db/BDPdv.sql"},
        {"BDCxc_" & Licencia & "_" & Ano, "db/BDCxc.sql"},
        {"BDCnt_" & Licencia & "_" & Ano, "db/BDCnt.sql"},
        {"BDOpe_" & Licencia & "_" & Ano, "db/BDOpe.sql"},
        {"SKU", "db/SKU.sql"}}

    Public Sub New()
        Sh("sh stubs/sqlserver/start")
        For i = 0 To Bases.GetLength(0) - 1
            Ejecutar("master", "IF DB_ID('" & Bases(i, 0) & "') IS NOT NULL DROP DATABASE " & Bases(i, 0))
            Ejecutar("master", "CREATE DATABASE " & Bases(i, 0))
            Sh("sh stubs/sqlserver/sqlcmd -d " & Bases(i, 0) & " -i " & Bases(i, 1))
        Next
        ' The month being billed is the current one; each catalogue holds one row (Mono's DataGrid
        ' fails when an empty grid takes the focus).
        Ejecutar(Rfc, "UPDATE RfcParametros SET RfcParametros_PeriodoMes = @p0", Today.Month.ToString("00"))
        Ejecutar(Rfc, "INSERT INTO RfcCiudades VALUES ('001', 'MONTERREY', 'NUEVO LEON', 'MEXICO')")
        Ejecutar(Rfc, "INSERT INTO RfcConceptos (RfcConceptos_ClaveConcepto, RfcConceptos_Descripcion, RfcConceptos_Unitario, RfcConceptos_Unidad, RfcConceptos_CveSat, RfcConceptos_UniSat) VALUES ('1', 'SERVICIO', 100, 'PZA', '01010101', 'H87')")
        Ejecutar(Rfc, "INSERT INTO RfcIvas VALUES ('1', 16)")
        Ejecutar(Rfc, "INSERT INTO RfcEnv VALUES (@p0, 'M', '00001', 'CLIENTE', 'cliente@example.com', 'Factura', 'Enviada')", Today)
        Ejecutar(Rfc, "INSERT INTO RfcFeFol VALUES (1, 1000, 1000, 'A', '1', '2026', @p0)", Today)
        Ejecutar(Rfc, "INSERT INTO RfcClientes (RfcClientes_Cli, RfcClientes_ClaveRfc, RfcClientes_Nombre, RfcClientes_ClaveCiudad, RfcClientes_Email) VALUES ('00001', 'XAXX010101000', 'CLIENTE', '001', 'cliente@example.com')")
        Factura(900, Today, 100, 16, "PPD")
        Ejecutar(Rfc, "INSERT INTO RfcCardex (RfcCardex_Factura, RfcCardex_Rfc, RfcCardex_Fecha, RfcCardex_StatusFac, RfcCardex_ClaveConcepto, RfcCardex_DescripcionConcepto, RfcCardex_Cantidad, RfcCardex_Unitario) VALUES (900, 'XAXX010101000', @p0, '1', '1', 'SERVICIO', 1, 100)", Today)
        ' A payment of 50 already made on invoice 900 (UUID-900).
        Ejecutar(Rfc, "INSERT INTO RfcCdxPag VALUES (1, '900', 'A', 116, '1', 50, '00001', 'UUID-900', 'MXN', 1, 'PPD', 0)")
        ' The install's settings: the supervisor (user 9999 of system 20) with every menu option, as
        ' the security program stores it; the servers of BDOpe, BDCxc, BDCnt (PdvPrm) and SKU.
        Ejecutar("BDSeg", "INSERT INTO SegOpciones VALUES ('999920', 'SUPERVISOR', @p0)", StrDup(28, "1"))
        Ejecutar("BdPdv", "UPDATE PdvPrm SET PdvPrm_SvrOpe = @p0, PdvPrm_SvrCxc = @p0, PdvPrm_SvrCnt = @p0", "127.0.0.1,1433")
        Ejecutar(Rfc, "UPDATE RfcParametros SET RfcParametros_InsSku = @p0", "127.0.0.1,1433")
    End Sub

    Public Shared ReadOnly Rfc As String = "BDRfc_" & Licencia & "_" & Ano

    ''' <summary>
    ''' An active invoice (F, series A, UUID-&lt;factura&gt;) of client 00001 in RfcFacturas: its date,
    ''' amounts, payment method (PUE/PPD), system type and currency.
    ''' </summary>
    Public Shared Sub Factura(factura As Integer, fecha As Date, subtotal As Decimal, iva As Decimal, metodo As String,
                              Optional retIva As Decimal = 0, Optional retIsr As Decimal = 0, Optional tipSis As String = "0",
                              Optional moneda As String = "0", Optional tipoCambio As Decimal = 1)
        Ejecutar(Rfc, "INSERT INTO RfcFacturas (RfcFacturas_Factura, RfcFacturas_Rfc, RfcFacturas_Fecha, RfcFacturas_Subtotal, RfcFacturas_Iva, RfcFacturas_Propina, RfcFacturas_RetIva, RfcFacturas_RetIsr, RfcFacturas_StatusFac, RfcFacturas_Tip, RfcFacturas_Cli, RfcFacturas_FeSer, RfcFacturas_IepNet, RfcFacturas_Uuid, RfcFacturas_TipSis, RfcFacturas_FeAdu, RfcFacturas_Mon, RfcFacturas_Tca) " &
                 "VALUES (@p0, 'XAXX010101000', @p1, @p2, @p3, 0, @p4, @p5, '1', 'F', '00001', 'A', 0, @p6, @p7, @p8, @p9, @p10)",
                 factura, fecha, subtotal, iva, retIva, retIsr, "UUID-" & factura, tipSis, metodo, moneda, tipoCambio)
    End Sub
End Class

''' <summary>
''' The main menu (FrmRfc_MenuPrincipal) behind the licence: the Module1 globals its Load sets once
''' the licence and database checks pass are set here (server, password, licence, year, user,
''' connection strings, document folders), then the routines its Load runs after them, in its
''' order (PreparaMenu), and each menu option is chosen through its own handler. It works in /V (its SierraDocs is /V/SierraDocs).
''' </summary>
Public Class MenuPrincipalTests
    Inherits EnUnidad
    Implements IClassFixture(Of BasesCydaVik)

    Private Const Trabajo As String = "/V"

    Public Sub New(bases As BasesCydaVik)
        MyBase.New(Trabajo)
    End Sub

    ''' <summary>The globals FrmRfc_MenuPrincipal's Load leaves set once its checks pass.</summary>
    Friend Shared Sub DetrasDeLaLicencia()
        Module1.mMet = 0
        Module1.mVecCnx = StrDup(10, "0")
        ModuleCedis.mBolCedisRfc = False
        ModuleCedis.mStrCliPubGen = "99999"
        Module1.mInstPdv = "127.0.0.1,1433"
        Module1.modSistema = "20"
        Module1.modAutorizaciones = StrDup(50, "1")
        Module1.modAutorizacionesDemo = StrDup(50, "0")
        Module1.modAccesoAutorizado = True
        Module1.modSvrSql = "127.0.0.1,1433"
        Module1.modPswSql = "x"
        Module1.modCnx = 0
        Module1.modClaveLicencia = BasesCydaVik.Licencia
        Module1.modAno = BasesCydaVik.Ano
        Module1.modNombreEmpresa = "EMPRESA DE PRUEBA SA DE CV"
        Module1.modClaveUsuario = "9999"
        Module1.modClaveUsuarioAcceso = "9999"
        Module1.modNombreUsuario = "SUPERVISOR"
        Module1.modNombreUsuarioAcceso = "SUPERVISOR"
        Module1.modstrBDSEG = "BDSeg"
        Module1.modstrCnnBDSEG = BasesCydaVik.Cadena("BDSeg")
        Module1.modstrBDRFC = "BDRfc_" & BasesCydaVik.Licencia & "_" & BasesCydaVik.Ano
        Module1.modstrcnnBDRFC = BasesCydaVik.Cadena(Module1.modstrBDRFC)
        Module1.modstrcnnBDRFCciudades = Module1.modstrcnnBDRFC
        Module1.modstrcnnBDRFCivas = Module1.modstrcnnBDRFC
        Module1.modstrcnnBDPdv = BasesCydaVik.Cadena("BdPdv")
        Module1.modstrBDOpe = "BDOpe_" & BasesCydaVik.Licencia & "_" & BasesCydaVik.Ano
        Module1.modstrcnnBDOpe = BasesCydaVik.Cadena(Module1.modstrBDOpe)
        Module1.modstrBDCxc = "BDCxc_" & BasesCydaVik.Licencia & "_" & BasesCydaVik.Ano
        Module1.modstrcnnBDCxc = BasesCydaVik.Cadena(Module1.modstrBDCxc)
        Module1.modstrBDCnt = "BDCnt_" & BasesCydaVik.Licencia & "_" & BasesCydaVik.Ano
        Module1.modstrcnnBDCnt = BasesCydaVik.Cadena(Module1.modstrBDCnt)
        Module1.modstrcnnBDSKU = BasesCydaVik.Cadena("SKU")
        Module1.mCnxOpe = 1
        Module1.mCnxCxc = 1
        Module1.mCnxCnt = 1
        Dim unidad = Mid(CurDir(), 1, 2)
        Module1.mPathPdf = unidad & "\SierraDocs\FE\Ventas\Pdf\" & Module1.modAno & "\"
        Module1.mPathCfd = unidad & "\SierraDocs\FE\Ventas\Cfd\" & Module1.modAno & "\"
        Module1.mPathPdfRe = unidad & "\SierraDocs\FE\Ventas\PdfRe\" & Module1.modAno & "\"
        Module1.mPathCfdRe = unidad & "\SierraDocs\FE\Ventas\CfdRe\" & Module1.modAno & "\"
        Module1.mPathImce = unidad & "\SierraDocs\FE\Ventas\Imce\" & Module1.modAno & "\"
        Module1.mPathCer = unidad & "\SierraDocs\FE\Ventas\Cer\"
        Module1.modPathBDxxx = unidad & "\SierraBD\Rfc"
        Module1.mPathTxt = unidad & "\SierraDocs\FE\Ventas\Sum\"
        ' Module1 takes its drive when first used, which may have been in another test's folder.
        Module1.modPathBmp = unidad & "\SierraDocs\BitMaps\"
        For Each carpeta In {Module1.mPathPdf, Module1.mPathCfd, Module1.mPathPdfRe, Module1.mPathCfdRe, Module1.mPathImce, Module1.mPathCer, Module1.mPathTxt, Module1.modPathBmp}
            Directory.CreateDirectory(carpeta.Replace("\", "/"))
        Next
    End Sub

    ''' <summary>
    ''' What FrmRfc_MenuPrincipal's Load runs after its licence, version and user checks, in its
    ''' order, as installed: the install folder is the one tools/programfiles.sh fills. The
    ''' checks leave the licence's trial dates in the menu (strFechaPruebaSS); the window's own
    ''' dressing (status bar, clock, logo, size, title) is left out. Each refusal the Load would
    ''' show (and close on) is noted in errores.
    ''' </summary>
    Friend Shared Sub PreparaMenu(menu As FrmRfc_MenuPrincipal, errores As List(Of String))
        Environment.SetEnvironmentVariable("programfiles", Sh("sh tools/programfiles.sh '" & Environment.GetEnvironmentVariable("programfiles") & "'", leer:=True))
        Campo(menu, "strClaveAnos", "0001")
        Campo(menu, "strFechaPruebaSS", String.Concat(Enumerable.Repeat(Today.ToString("dd/MM/yyyy"), 30)))
        Dim paso = Sub(rutina As String) Privado(menu, rutina)
        Dim cadena = Function(servidor As String, bd As String) "Data Source=" & servidor & ";User ID=sa;Password=" & Module1.modPswSql & ";Initial Catalog=" & bd & ";POOLING=FALSE"
        Dim leer = Function(campo As String) menu.GetType().GetField(campo, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(menu)
        Campo(menu, "strUsuarioSistema", Module1.modClaveUsuario & Module1.modSistema)
        paso("Leer_Opciones")
        If CInt(leer("intOpc")) = 0 Then errores.Add("No tiene opciones asignadas")
        Campo(menu, "strVectorOpciones", Module1.modOpciones)
        paso("Leer_VectorAnos")
        Module1.modAno = Mid(CStr(leer("strVectorAnos")), 4 * (CInt(Module1.modSistema) - 1) + 1, 4)
        Privado(menu, "Leer_Instancias", True)
        If ModuleCedis.mBolCedisRfc Then errores.Add("Cedis")
        Module1.modstrBDRFC = "BDRfc_" & Module1.modClaveLicencia & "_" & Module1.modAno
        Module1.modstrcnnBDRFC = cadena(Module1.modSvrSql, Module1.modstrBDRFC)
        If Mid(CStr(leer("strVectorOpciones")), CInt(leer("intAA")), 1) = "1" Then errores.Add("Año de operación")
        RevisaBdRfc_FgCaj(True)
        ModuleCtaPtr.RevisarPtrSizes()
        If menu.PruebaConexion_BDRfc("", "", "") <> "" Then errores.Add("PruebaConexion_BDRfc")
        Module1.modstrBDPdv = "BdPdv"
        Module1.modstrcnnBDPdv = cadena(Module1.mInstPdv, "BDPdv")
        paso("PruebaConexion_BDPdv")
        paso("Leer_InstanciaPdv")
        ' BDOpe, BDCxc and BDCnt are the licence's of the year (or those mVecLic names) on the
        ' servers PdvPrm names; one without a server is not connected.
        Dim base = Function(posicion As Integer, prefijo As String) prefijo & If(Mid(Module1.mVecLic, posicion, 6).Trim = "", Module1.modClaveLicencia, Mid(Module1.mVecLic, posicion, 6).Trim) & "_" & Module1.modAno
        Module1.modstrBDOpe = base(19, "BDOpe_")
        Module1.modstrcnnBDOpe = cadena(Module1.mSvrOpe, Module1.modstrBDOpe)
        Module1.mStrSvrCxc = base(31, "BDCxc_")
        Module1.modstrBDCxc = Module1.mStrSvrCxc
        Module1.modstrcnnBDCxc = cadena(Module1.mSvrCxc, Module1.modstrBDCxc)
        Module1.mStrSvrCnt = base(61, "BDCnt_")
        Module1.modstrBDCnt = Module1.mStrSvrCnt
        Module1.modstrcnnBDCnt = cadena(Module1.mSvrCnt, Module1.modstrBDCnt)
        If String.IsNullOrEmpty(Module1.mSvrOpe) Then Module1.mCnxOpe = 0 Else paso("PruebaConexion_BDOpe")
        If String.IsNullOrEmpty(Module1.mSvrCxc) Then Module1.mCnxCxc = 0 Else paso("PruebaConexion_BDCxc")
        If String.IsNullOrEmpty(Module1.mSvrCnt) Then Module1.mCnxCnt = 0 Else paso("PruebaConexion_BDCnt")
        paso("Leer_Suc")
        If CType(leer("ActualizaBDRfc"), dllActualizaBDRfc.claActBDRfc).AutVerRfc(Module1.modstrcnnBDRFC) Then errores.Add("AutVerRfc")
        If Not RevisaBdRfcClientesCreditoRango() Then errores.Add("RevisaBdRfcClientesCreditoRango")
        If Not RevisaBdRfc_Cta() Then errores.Add("RevisaBdRfc_Cta")
        If Module1.mCnxCxc AndAlso Not RevisaBdCxC_Dox() Then errores.Add("RevisaBdCxC_Dox")
        paso("Autoriza_Opciones")
        Module1.strTipo = "E"
        Module1.strActividad = If(Module1.modCnx = 2, "Entradas", "Entrada")
        Module1.Registra_seguridad()
        Module1.modAccesoAutorizado = True
        Module1.modMesOpe = "01"
        paso("Carga_Combos")
        paso("Leer_Parametros")
        If Mid(Module1.mVecRfc, 56, 1) = "1" Then
            paso("Actualizar_Periodo")
            paso("Leer_Parametros")
        End If
        Module1.mUseBdPdvVentas = Mid(Module1.mVecRfc, 67, 1) = "1" AndAlso UseBdPdvVentas()
        Module1.modstrBDSKU = "BdSku"
        Module1.modstrcnnBDSKU = cadena(Module1.mInsSku, "SKU")
        paso("PruebaConexion_BDSku")
        paso("Actualizar_Web")
        paso("Nombre_Mes")
        Dim pf = Environment.GetEnvironmentVariable("programfiles")
        Campo(menu, "strPF2", Environment.GetEnvironmentVariable("processor_architecture"))
        Campo(menu, "strPF", pf)
        Module1.mSta = "0"
        paso("Validar_CarpetaFe")
        Mid(Module1.mVecRfc, 1, 1) = "1"
        paso("Grabar_parametros")
        ' diCrPKI.dll in the drive's Windows\System32, else the install's (the one of the machine's
        ' word size renamed to it) copied there.
        Dim unidad = Mid(CurDir(), 1, 2)
        Dim instalado = pf & "\Sistemas SIERRA\Facturación Rfc\"
        If Not File.Exists(unidad & "\Windows\System32\diCrPKI.dll") Then
            Dim propia = If(CStr(leer("strPF2")) = "AMD64", "64", "32")
            Try
                Kill(instalado & "diCrPKI" & If(propia = "64", "32", "64") & ".dll")
            Catch ex As Exception
            End Try
            Try
                Rename(instalado & "diCrPKI" & propia & ".dll", instalado & "diCrPKI.dll")
            Catch ex As Exception
            End Try
            Try
                FileCopy(instalado & "diCrPKI.dll", unidad & "\Windows\System32\diCrPKI.dll")
            Catch ex As Exception
            End Try
            If Not File.Exists(unidad & "\Windows\System32\diCrPKI.dll") Then errores.Add("Requiere del archivo diCrPKI.dll")
        End If
        ' The documents' paths of modCnx 0 are those DetrasDeLaLicencia sets.
        paso("Validar_CarpetaTrf")
        paso("Validar_CarpetaPos")
        paso("Validar_CarpetaBItmaps")
        menu.lblVer.Text = FileVersionInfo.GetVersionInfo(instalado & "CydaVik.Exe").FileVersion
        paso("Crear_Carpetas")
        paso("Verificar_CarpBakAno")
        paso("Verifica_FactDup")
        paso("Verifica_CiudadWeb")
        paso("Verifica_Version")
        If Not File.Exists(unidad & "\SierraDocs\SocMerc.txt") Then paso("Crear_SocMerc")
        Campo(menu, "strNombreEmpresa", Module1.modNombreEmpresa)
        If Mid(Module1.mVecRfc, 61, 1) = "1" Then
            Module1.mNomEmpXml = Module1.modNombreEmpresa
        Else
            paso("Asignar_NomEmpXml")
            Module1.mNomEmpXml = CStr(leer("strNomEmpXml"))
        End If
        Module1.mSoloFac = 0
        Module1.mStaFac = If(Mid(Module1.mVecRfc, 11, 1) = "1", 0, 1)
        If Not RevisaBdRfcParametros() Then errores.Add("RevisaBdRfcParametros")
    End Sub

    ''' <summary>
    ''' Every job the main menu opens a form for opens it, against the test databases, without an
    ''' exception. Each option is chosen through its own handler; every window that opens while it
    ''' runs (the job form, any message box) is closed by a timer on the same message loop and
    ''' noted with its class and title.
    ''' </summary>
    <Fact>
    Public Sub CadaOpcionDelMenuAbreSuForma()
        DetrasDeLaLicencia()
        Dim errores As New List(Of String)
        Dim avisos As New List(Of String)
        Dim abiertas As New List(Of String)
        Dim actual As String = "PreparaMenu"
        Dim menu As FrmRfc_MenuPrincipal = Nothing
        Dim alError As System.Threading.ThreadExceptionEventHandler = Sub(s, e) errores.Add(actual & ": " & e.Exception.ToString())
        AddHandler Application.ThreadException, alError
        Using reloj As New Timer With {.Interval = 300}
            AddHandler reloj.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If f IsNot menu AndAlso f.Visible Then
                            abiertas.Add(actual & " -> " & f.GetType().Name)
                            If f.GetType().Name.StartsWith("MessageBox") OrElse f.GetType().Name.Contains("Exception") Then
                                Dim texto = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                avisos.Add(actual & " -> " & f.Text & ": " & If(texto Is Nothing, "", CStr(texto.GetValue(f))))
                            End If
                            f.Close()
                        End If
                    Next
                End Sub
            reloj.Start()
            menu = New FrmRfc_MenuPrincipal
            PreparaMenu(menu, errores)
            Dim opciones As New Dictionary(Of String, String) From {
                {"AltClientesToolStripMenuItem_Click", "FrmRfc_AltaClientes"},
                {"AltCiudadesToolStripMenuItem_Click", "FrmRfc_AltaCiudades"},
                {"AltConceptosToolStripMenuItem_Click", "FrmRfc_AltaConceptos"},
                {"AltIvasToolStripMenuItem_Click", "FrmRfc_AltaIvas"},
                {"AltFacturarToolStripMenuItem_Click", "frmRfc_FacturaStandard"},
                {"RepClientesToolStripMenuItem1_Click", "frmRfc_CatalogoClientes"},
                {"RepCiudadesToolStripMenuItem1_Click", "frmRfc_CatalogoCiudades"},
                {"RepConceptosToolStripMenuItem1_Click", "frmRfc_CatalogoConceptos"},
                {"RepIvasToolStripMenuItem1_Click", "frmRfc_CatalogoIvas"},
                {"RepReimprimirToolStripMenuItem_Click", "frmRfc_FacturasReimprime"},
                {"RepDetalleToolStripMenuItem_Click", "frmRfc_FacturasDetalle"},
                {"RepResumenToolStripMenuItem_Click", "frmRfc_FacturasResumen"},
                {"RepAnualToolStripMenuItem_Click", "frmRfc_FacturasAnual"},
                {"RepDetalleImpuestosToolStripMenuItem_Click", "frmRfc_FacturasResumenImp"},
                {"RepResumenPorUuidToolStripMenuItem_Click", "frmRfc_FacturasResumenUUID"},
                {"RepReimprimeRepsToolStripMenuItem_Click", "frmRfc_FacturasReimprimeRep"},
                {"ManParámetrosToolStripMenuItem_Click", "frmRfc_MantParametros"},
                {"ManCierreAnualToolStripMenuItem_Click", "frmRfc_MantCierreAnual"},
                {"ManPeriodoToolStripMenuItem_Click", "frmRfc_ManPeriodo"},
                {"ManCancelarFacturasToolStripMenuItem_Click", "frmRfc_CancelarFactura"},
                {"ManConsultarSeguridadToolStripMenuItem_Click", "frmSeg_ConsultarSeguridad"},
                {"ManBorrarSeguridadToolStripMenuItem_Click", "frmSeg_BorrarSeguridad"},
                {"ManDatosGeneralesPToolStripMenuItem_Click", "frmRfc_ManDatGrl"},
                {"AManAltaDeFoliosToolStripMenuItem_Click", "frmRfc_ManAltaFolios"},
                {"ManInformeMensualDeComprobantesEmitidosToolStripMenuItem_Click", "frmRfc_FacturasReimprime"},
                {"ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem_Click", "frmRfc_ManEmail"},
                {"ManReenviarDocumentosAClientesToolStripMenuItem_Click", "frmRfc_ManEmail2"},
                {"ManConsultarCorreosEnviadosToolStripMenuItem_Click", "frmRfc_ConEnv"},
                {"ManExportarPólizaDeFacturaciónToolStripMenuItem_Click", "frmRfc_ManExpFac"},
                {"ACercaDeToolStripMenuItem_Click", "frmRfc_AcercaDe"}}
            Dim sinForma As New List(Of String)
            For Each opcion In opciones
                actual = opcion.Key
                Try
                    Privado(menu, opcion.Key, menu, EventArgs.Empty)
                Catch ex As TargetInvocationException
                    errores.Add(opcion.Key & ": " & ex.InnerException.ToString())
                End Try
                If Not abiertas.Contains(opcion.Key & " -> " & opcion.Value) Then sinForma.Add(opcion.Key)
            Next
            RemoveHandler Application.ThreadException, alError
            menu.Dispose()
            Dim informe = "errores:" & vbLf & String.Join(vbLf, errores) & vbLf & "sin forma:" & vbLf & String.Join(vbLf, sinForma) &
                          vbLf & "avisos:" & vbLf & String.Join(vbLf, avisos)
            Assert.True(errores.Count = 0 AndAlso sinForma.Count = 0, informe)
        End Using
    End Sub

    ''' <summary>
    ''' A payment receipt for an invoice that already had a payment of 50 proposes the rest of the
    ''' invoice (116 - 50) as the previous balance and the second installment.
    ''' </summary>
    <Fact>
    Public Sub ReciboDePago_ProponeSaldoYParcialidadSiguiente()
        DetrasDeLaLicencia()
        Using f As New frmRfc_RecElePago
            Abrir(f)
            f.txtCli.Text = "00001"
            Privado(f, "txtCli_KeyDown", f.txtCli, New KeyEventArgs(Keys.Enter))
            f.txtFac.Text = "900"
            Privado(f, "txtFac_KeyDown", f.txtFac, New KeyEventArgs(Keys.Enter))
            Assert.Equal(66D, CDec(f.txtSalAnt.Text))
            Assert.Equal("2", f.txtPar.Text)
            ' A payment above the balance is refused; the whole balance is taken.
            f.txtPago.Text = "70"
            Privado(f, "txtPago_KeyDown", f.txtPago, New KeyEventArgs(Keys.Enter))
            Assert.Equal("", f.lblReg.Text)
            f.txtPago.Text = "66"
            Privado(f, "txtPago_KeyDown", f.txtPago, New KeyEventArgs(Keys.Enter))
            Assert.Equal("1", f.lblReg.Text)
            Assert.Equal(66D, CDec(f.lblTotPag.Text))
        End Using
    End Sub

    ''' <summary>
    ''' An invoice of another client is not taken for the receipt.
    ''' </summary>
    <Fact>
    Public Sub ReciboDePago_FacturaDeOtroClienteNoSeToma()
        DetrasDeLaLicencia()
        Using f As New frmRfc_RecElePago
            Abrir(f)
            f.txtCli.Text = "00002"
            f.txtFac.Text = "900"
            Privado(f, "txtFac_KeyDown", f.txtFac, New KeyEventArgs(Keys.Enter))
            Assert.Equal("La factura es de otro cliente", f.ErrorProv.GetError(f.txtFac))
            Assert.False(f.txtPago.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Resending documents goes out through the SMTP server of the parameters (the sink here) with
    ''' the chosen PDF attached.
    ''' </summary>
    <Fact>
    Public Sub ReenvioDeDocumentos_SaleConElPdfPorElServidorSmtp()
        Dim buzon = "/tmp/cydavik-smtp"
        If Directory.Exists(buzon) Then Directory.Delete(buzon, True)
        Directory.CreateDirectory(buzon)
        Sh("sh stubs/smtp/start", New Dictionary(Of String, String) From {{"SMTP_SINK_PORT", "2537"}, {"SMTP_SINK_DIR", buzon}})
        DetrasDeLaLicencia()
        Module1.mSvrSmtp = "127.0.0.1"
        Module1.mPtoSmtp = "2537"
        Module1.mSegSmtp = "0"
        Module1.mDeEmi = "facturas@example.com"
        Module1.mPswEmi = "x"
        Dim pdf = Trabajo & "/A00000900.pdf"
        File.WriteAllText(pdf, "%PDF-1.4 prueba")
        Using f As New frmRfc_ManEmail2
            Abrir(f)
            f.txtPara.Text = "cliente@example.com"
            f.lblPdf.Text = pdf
            Privado(f, "btnEnviar_Click", f, EventArgs.Empty)
        End Using
        Dim correos = Directory.GetFiles(buzon, "*.eml")
        Assert.Single(correos)
        Dim texto = File.ReadAllText(correos(0))
        Assert.Contains("cliente@example.com", texto)
        Assert.Contains("A00000900.pdf", texto)
    End Sub

    ''' <summary>
    ''' The SAT status service answers through the app.config endpoint (stubs/pacws here): a CFDI it
    ''' does not know is "N - 602".
    ''' </summary>
    <Fact>
    Public Sub ConsultaSat_CfdiDesconocido()
        Sh("sh stubs/pacws/start")
        Dim cliente As New ValidarXml.ConsultaCFDIServiceClient()
        Dim acuse = cliente.Consulta("?re=AAA010101AAA&rr=XAXX010101000&tt=116.00&id=00000000-0000-0000-0000-000000000000")
        Assert.StartsWith("N", acuse.CodigoEstatus)
    End Sub

    ''' <summary>
    ''' Cancelling an invoice: the invoice is looked up with its client and stamp, and one that has
    ''' payment receipts applied is refused before the PAC is asked; it stays active.
    ''' </summary>
    <Fact>
    Public Sub CancelarFactura_ConRecibosDePagoSeRechaza()
        DetrasDeLaLicencia()
        Using f As New frmRfc_CancelarFactura
            Abrir(f)
            f.txtFactura.Text = "900"
            Privado(f, "txtFactura_KeyDown", f.txtFactura, New KeyEventArgs(Keys.Enter))
            Assert.Equal("UUID-900", f.lblUuid.Text)
            Assert.Equal("CLIENTE", f.lblNombre.Text)
            Assert.True(f.CancelarFacToolStripButton.Enabled)
            Privado(f, "CancelarFacToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Assert.Contains(avisos, Function(a) a.Contains("tiene recibos electrónicos de pago aplicados"))
        Using cnn As New SqlConnection(BasesCydaVik.Cadena(BasesCydaVik.Rfc))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT RfcFacturas_StatusFac FROM RfcFacturas WHERE RfcFacturas_Factura = 900", cnn)
                Assert.Equal("1", CStr(cmd.ExecuteScalar()).Trim)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The SQL password change (ModificaPasswordSql) runs on the program's server; when the server
    ''' is out of reach its caller gets the error.
    ''' </summary>
    <Fact>
    Public Sub CambioDeClaveSql_SinServidorElLlamadorLoSabe()
        DetrasDeLaLicencia()
        Using menu As New FrmRfc_MenuPrincipal
            Privado(menu, "ModificaPasswordSql")
            Module1.modstrcnnBDRFC = "Data Source=127.0.0.1,1;User ID=sa;Password=x"
            Assert.ThrowsAny(Of Exception)(Sub() Privado(menu, "ModificaPasswordSql"))
        End Using
    End Sub

    ''' <summary>
    ''' "Agregar cancelado": the cancelled copy of an invoice PDF carries the watermark image on
    ''' its page (iTextSharp, with SkiaSharp's native library for the image); a folio that is not
    ''' a number is passed over.
    ''' </summary>
    <Fact>
    Public Sub MarcaDeAguaCancelado_SeEstampaEnElPdf()
        Dim pdf = Trabajo & "/A00000900 01-01-2026 CLIENTE.pdf"
        Dim png = Trabajo & "/Cancelado.png"
        Dim salida = Trabajo & "/A00000900C 01-01-2026 CLIENTE.pdf"
        Using documento As New iTextSharp.text.Document()
            Using fs As New FileStream(pdf, FileMode.Create)
                iTextSharp.text.pdf.PdfWriter.GetInstance(documento, fs)
                documento.Open()
                documento.Add(New iTextSharp.text.Paragraph("Factura A00000900"))
                documento.Close()
            End Using
        End Using
        Using imagen As New Drawing.Bitmap(40, 20)
            imagen.Save(png, Drawing.Imaging.ImageFormat.Png)
        End Using
        frmRfc_CancelarFactura.AddWatermarkImage(pdf, salida, png)
        Dim lector As New iTextSharp.text.pdf.PdfReader(salida)
        Dim recursos = lector.GetPageN(1).GetAsDict(iTextSharp.text.pdf.PdfName.Resources)
        Dim objetos = recursos.GetAsDict(iTextSharp.text.pdf.PdfName.Xobject)
        Assert.NotNull(objetos)
        Assert.Contains(objetos.Keys.Cast(Of iTextSharp.text.pdf.PdfName)(),
                        Function(k) iTextSharp.text.pdf.PdfName.Image.Equals(objetos.GetAsStream(k).GetAsName(iTextSharp.text.pdf.PdfName.Subtype)))
        lector.Close()
        ' The button with a folio that is not a number passes it over without an error.
        DetrasDeLaLicencia()
        Using f As New frmRfc_CancelarFactura
            Abrir(f)
            f.txtFactura.Text = "A900"
            Privado(f, "AgregarCanceladoToolStripButton1_Click", f, EventArgs.Empty)
        End Using
    End Sub

    ''' <summary>
    ''' Browsing stamped CFDIs: the sales folder of the year is listed one row per XML, and the RFC
    ''' filter leaves the receiver's.
    ''' </summary>
    <Fact>
    Public Sub ConsultaDeCfdi_ListaLaCarpetaYFiltraPorRfc()
        DetrasDeLaLicencia()
        Module1.mFacRec = 0
        Module1.mBFolFis = False
        Module1.mBolXml = False
        Dim carpeta = Trabajo & "/SierraDocs/FE/Ventas/Cfd/" & BasesCydaVik.Ano
        Directory.CreateDirectory(carpeta)
        For Each cfdi In {New String() {"1", "AAA010101AAA", "UNO SA"}, New String() {"2", "BBB010101BBB", "DOS SA"}}
            File.WriteAllText(carpeta & "/A" & cfdi(0) & ".XML",
                "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" " &
                "Version=""4.0"" Serie=""A"" Folio=""" & cfdi(0) & """ Fecha=""2026-01-15T10:00:00"" SubTotal=""100.00"" Total=""116.00"">" &
                "<cfdi:Emisor Rfc=""EKU9003173C9"" Nombre=""EMPRESA""/><cfdi:Receptor Rfc=""" & cfdi(1) & """ Nombre=""" & cfdi(2) & """/>" &
                "<cfdi:Complemento><tfd:TimbreFiscalDigital UUID=""UUID-" & cfdi(0) & """/></cfdi:Complemento></cfdi:Comprobante>")
        Next
        Using f As New frmRfc_ConsultarFolFis2
            Abrir(f)
            Assert.Equal("2", f.lblReg.Text)
            f.txtRfc.Text = "BBB"
            Assert.Equal("1", f.lblReg.Text)
        End Using
    End Sub

    ''' <summary>
    ''' The PAC's Utilerias service through the app.config endpoint (stubs/pacws here): a search
    ''' for an RFC with nothing stamped answers 200 with no CFDIs (the audit's first call).
    ''' </summary>
    <Fact>
    Public Sub Utilerias_BuscarSinCfdis()
        Sh("sh stubs/pacws/start")
        Dim cliente As New com.sf.ws.Utilerias.UtileriasPortTypeClient("UtileriasHttpSoap11Endpoint")
        Dim peticion As New com.sf.ws.Utilerias.ParametrosBuscar With {
            .emisorRFC = "ZZZ010101ZZZ", .fechaTimbradoInicio = New Date(2026, 1, 1), .fechaTimbradoInicioSpecified = True,
            .fechaTimbradoFin = New Date(2026, 1, 31), .fechaTimbradoFinSpecified = True, .limit = 50, .limitSpecified = True}
        Dim respuesta = cliente.buscar("usuario", "clave", peticion)
        Assert.Equal(200, respuesta.status)
        Assert.Equal(0, respuesta.cantidad)
        Assert.Null(respuesta.cfdis)
    End Sub

End Class
