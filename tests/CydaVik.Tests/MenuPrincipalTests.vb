Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports CydaVik

''' <summary>
''' Starts the SQL Server stand-in (stubs/sqlserver/start) and makes, from db/*.sql, the databases
''' the main menu connects to for licence 000001 and year 2026, as a DBA would on SQL Server.
''' </summary>
Public Class BasesCydaVik
    Public ReadOnly Raiz As String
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
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(d.FullName, "Suite.slnx"))
            d = d.Parent
        Loop
        Raiz = d.FullName
        Correr("stubs/sqlserver/start")
        For i = 0 To Bases.GetLength(0) - 1
            Ejecutar("master", "IF DB_ID('" & Bases(i, 0) & "') IS NOT NULL DROP DATABASE " & Bases(i, 0))
            Ejecutar("master", "CREATE DATABASE " & Bases(i, 0))
            Correr("stubs/sqlserver/sqlcmd -d " & Bases(i, 0) & " -i " & Bases(i, 1))
        Next
    End Sub

    Private Sub Correr(comando As String)
        Dim p = Process.Start(New ProcessStartInfo("sh", comando) With {.WorkingDirectory = Raiz, .UseShellExecute = False})
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New InvalidOperationException(comando & " failed: " & p.ExitCode)
    End Sub

    Public Shared Function Cadena(bd As String) As String
        Return "Data Source=127.0.0.1,1433;User ID=sa;Password=x;Initial Catalog=" & bd & ";POOLING=FALSE"
    End Function

    Public Shared Sub Ejecutar(bd As String, sql As String, ParamArray parametros() As Object)
        Using cnn As New SqlConnection(Cadena(bd))
            cnn.Open()
            Using cmd As New SqlCommand(sql, cnn)
                For i = 0 To parametros.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, parametros(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Class

''' <summary>
''' The main menu (FrmRfc_MenuPrincipal) behind the licence: the Module1 globals its Load sets once
''' the licence and database checks pass are set here (server, password, licence, year, user,
''' connection strings, document folders), then the menu's own routines that follow the checks
''' run (table checks of ModuleCedis, Carga_Combos, Leer_Parametros), and each menu option is
''' chosen through its own handler. It works in /V (its SierraDocs is /V/SierraDocs).
''' </summary>
Public Class MenuPrincipalTests
    Implements IClassFixture(Of BasesCydaVik), IDisposable

    Private Const Trabajo As String = "/V"
    Private ReadOnly carpetaAnterior As String = Directory.GetCurrentDirectory()

    Public Sub New(bases As BasesCydaVik)
        Directory.CreateDirectory(Trabajo & "/SierraDocs")
        Directory.SetCurrentDirectory(Trabajo)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(carpetaAnterior)
        Try
            Directory.Delete(Trabajo, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>The globals FrmRfc_MenuPrincipal's Load leaves set once its checks pass.</summary>
    Private Shared Sub DetrasDeLaLicencia()
        Module1.mMet = 0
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
        Module1.mPathPdf = unidad & "\NortekDocs\FE\Ventas\Pdf\" & Module1.modAno & "\"
        Module1.mPathCfd = unidad & "\NortekDocs\FE\Ventas\Cfd\" & Module1.modAno & "\"
        Module1.mPathPdfRe = unidad & "\NortekDocs\FE\Ventas\PdfRe\" & Module1.modAno & "\"
        Module1.mPathCfdRe = unidad & "\NortekDocs\FE\Ventas\CfdRe\" & Module1.modAno & "\"
        Module1.mPathImce = unidad & "\NortekDocs\FE\Ventas\Imce\" & Module1.modAno & "\"
        Module1.mPathCer = unidad & "\NortekDocs\FE\Ventas\Cer\"
        Module1.modPathBDxxx = unidad & "\NortekBD\Rfc"
        Module1.mPathTxt = unidad & "\NortekDocs\FE\Ventas\Sum\"
        For Each carpeta In {Module1.mPathPdf, Module1.mPathCfd, Module1.mPathPdfRe, Module1.mPathCfdRe, Module1.mPathImce, Module1.mPathCer, Module1.mPathTxt}
            Directory.CreateDirectory(carpeta.Replace("\", "/"))
        Next
    End Sub

    ''' <summary>What the menu's Load runs after its checks, before the user picks an option.</summary>
    Private Shared Sub PreparaMenu(menu As FrmRfc_MenuPrincipal, errores As List(Of String))
        If Not RevisaBdRfcSucSer() Then errores.Add("RevisaBdRfcSucSer")
        If Not RevisaBdRfcTkt() Then errores.Add("RevisaBdRfcTkt")
        If Not RevisaBdRfcSucSerLocCredCont() Then errores.Add("RevisaBdRfcSucSerLocCredCont")
        RevisaBdRfc_FgCaj(True)
        ModuleCtaPtr.RevisarPtrSizes()
        If Not RevisaBdRfcClientesCreditoRango() Then errores.Add("RevisaBdRfcClientesCreditoRango")
        If Not RevisaBdRfc_Cta() Then errores.Add("RevisaBdRfc_Cta")
        If Not RevisaBdCxC_Dox() Then errores.Add("RevisaBdCxC_Dox")
        Privado(menu, "Carga_Combos")
        Privado(menu, "Leer_Parametros")
        Privado(menu, "Verifica_Version")
        Privado(menu, "Leer_Parametros")
    End Sub

    Private Shared Sub Privado(objeto As Object, nombre As String, ParamArray argumentos() As Object)
        Dim m = objeto.GetType().GetMethod(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        m.Invoke(objeto, argumentos)
    End Sub

    ''' <summary>
    ''' Every job the main menu opens a form for opens it, against the test databases, without an
    ''' exception. Each option is chosen through its own handler; every window that opens while it
    ''' runs (the job form, any message box) is closed by a timer on the same message loop and
    ''' noted with its class and title.
    ''' </summary>
    <Fact>
    Public Sub CadaOpcionDelMenuAbreSuForma()
        ' The month being billed is the current one; each catalogue holds one row (Mono's DataGrid
        ' fails when an empty grid takes the focus).
        Dim bd = "BDRfc_" & BasesCydaVik.Licencia & "_" & BasesCydaVik.Ano
        BasesCydaVik.Ejecutar(bd, "UPDATE RfcParametros SET RfcParametros_PeriodoMes = @p0", Today.Month.ToString("00"))
        BasesCydaVik.Ejecutar(bd, "INSERT INTO RfcCiudades VALUES ('001', 'MONTERREY', 'NUEVO LEON', 'MEXICO')")
        BasesCydaVik.Ejecutar(bd, "INSERT INTO RfcConceptos (RfcConceptos_ClaveConcepto, RfcConceptos_Descripcion, RfcConceptos_Unitario, RfcConceptos_Unidad, RfcConceptos_CveSat, RfcConceptos_UniSat) VALUES ('1', 'SERVICIO', 100, 'PZA', '01010101', 'H87')")
        BasesCydaVik.Ejecutar(bd, "INSERT INTO RfcIvas VALUES ('1', 16)")
        BasesCydaVik.Ejecutar(bd, "INSERT INTO RfcEnv VALUES (@p0, 'M', '00001', 'CLIENTE', 'cliente@example.com', 'Factura', 'Enviada')", Today)
        BasesCydaVik.Ejecutar(bd, "INSERT INTO RfcFeFol VALUES (1, 1000, 1000, 'A', '1', '2026', @p0)", Today)
        BasesCydaVik.Ejecutar(bd, "INSERT INTO RfcClientes (RfcClientes_Cli, RfcClientes_ClaveRfc, RfcClientes_Nombre, RfcClientes_ClaveCiudad, RfcClientes_Email) VALUES ('00001', 'XAXX010101000', 'CLIENTE', '001', 'cliente@example.com')")
        BasesCydaVik.Ejecutar(bd, "INSERT INTO RfcFacturas (RfcFacturas_Factura, RfcFacturas_Rfc, RfcFacturas_Fecha, RfcFacturas_Subtotal, RfcFacturas_Iva, RfcFacturas_Propina, RfcFacturas_RetIva, RfcFacturas_RetIsr, RfcFacturas_StatusFac, RfcFacturas_Tip, RfcFacturas_Cli, RfcFacturas_FeSer, RfcFacturas_IepNet) VALUES (900, 'XAXX010101000', @p0, 100, 16, 0, 0, 0, '1', 'F', '00001', 'A', 0)", Today)
        BasesCydaVik.Ejecutar(bd, "INSERT INTO RfcCardex (RfcCardex_Factura, RfcCardex_Rfc, RfcCardex_Fecha, RfcCardex_StatusFac, RfcCardex_ClaveConcepto, RfcCardex_DescripcionConcepto, RfcCardex_Cantidad, RfcCardex_Unitario) VALUES (900, 'XAXX010101000', @p0, '1', '1', 'SERVICIO', 1, 100)", Today)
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

End Class
