Imports System.IO
Imports System.Reflection
Imports Xunit
Imports AlroNo

''' <summary>
''' Kiosk jobs whose grids Mono's Windows Forms treats otherwise than .NET: the city picker's
''' table style and the ticket lines walked through a read-only (or hidden) grid. Behind the
''' licence as KioWebTests; it works in /W with the program installed under /W/pf.
''' </summary>
Public Class GridsKioscoTests
    Implements IClassFixture(Of ServidorSql), IDisposable

    Private Const Trabajo As String = "/W"
    Private ReadOnly carpetaAnterior As String = Directory.GetCurrentDirectory()
    Private ReadOnly pfAnterior As String = Environment.GetEnvironmentVariable("programfiles")
    Private ReadOnly avisos As New List(Of String)
    Private ReadOnly cerrador As New Timer With {.Interval = 200}
    Private formaDePrueba As Form

    Public Sub New(servidor As ServidorSql)
        Directory.CreateDirectory(Trabajo & "/SierraDocs")
        File.WriteAllText(Trabajo & "/SierraDocs/InstLoc.txt", "127.0.0.1,1433")
        Dim programa = Trabajo & "/pf/Sistemas SIERRA/Facturación Rfc"
        Directory.CreateDirectory(programa)
        File.Copy(GetType(frmKio_Web).Assembly.Location, programa & "/AlroNo.Exe", True)
        Environment.SetEnvironmentVariable("programfiles", Trabajo & "/pf")
        Directory.SetCurrentDirectory(Trabajo)
        ServidorSql.Ejecutar(ServidorSql.Bd, "UPDATE RfcParametros SET RfcParametros_PeriodoMes = @p0, RfcParametros_VecRfc = @p1",
                             Today.Month.ToString("00"), New String("0"c, 100))
        ServidorSql.Ejecutar(ServidorSql.Bd, "DELETE FROM RfcCiudades")
        ServidorSql.Ejecutar(ServidorSql.Bd, "INSERT INTO RfcCiudades VALUES ('001', 'MONTERREY', 'NUEVO LEON', 'MEXICO')")
        Module1.modAccesoAutorizado = True
        Module1.modSvrSql = "127.0.0.1,1433"
        Module1.modPswSql = "x"
        Module1.modClaveLicencia = "000002"
        Module1.modAno = "2026"
        Module1.modSistema = "41"
        Module1.modstrBDRFC = ServidorSql.Bd
        Module1.modstrcnnBDRFC = ServidorSql.Cadena(ServidorSql.Bd)
        Module1.mMet = 0
        Module1.mVecRfc = New String("0"c, 100)
        Module1.modNombreEmpresa = "EMPRESA DE PRUEBA SA DE CV"
        AddHandler cerrador.Tick,
            Sub()
                For Each abierta As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If abierta IsNot formaDePrueba AndAlso abierta.Modal Then
                        Dim texto = abierta.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                        avisos.Add(If(texto Is Nothing, abierta.Text, CStr(texto.GetValue(abierta))))
                        abierta.Close()
                    End If
                Next
            End Sub
        cerrador.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        cerrador.Dispose()
        Directory.SetCurrentDirectory(carpetaAnterior)
        Environment.SetEnvironmentVariable("programfiles", pfAnterior)
        Directory.Delete(Trabajo, True)
    End Sub

    Private Sub Abrir(f As Form)
        formaDePrueba = f
        f.Show()
        Application.DoEvents()
    End Sub

    Private Shared Sub Privado(objeto As Object, nombre As String, ParamArray argumentos() As Object)
        objeto.GetType().GetMethod(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(objeto, argumentos)
    End Sub

    Private Shared Sub Campo(objeto As Object, nombre As String, valor As Object)
        objeto.GetType().GetField(nombre, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(objeto, valor)
    End Sub

    ''' <summary>The touch kiosk's city picker lists the city and a tap takes it.</summary>
    <Fact>
    Public Sub SelectorDeCiudades_ListaYUnToqueLaToma()
        Using f As New frmKio_ConsultarCiudades
            Abrir(f)
            Assert.Equal("1", f.lblReg.Text)
            Privado(f, "grdCiudades_DoubleClick", f.grdCiudades, EventArgs.Empty)
        End Using
        Assert.Equal("001", Module1.modClaveCiudad)
        Assert.Equal("MONTERREY", Module1.modNombreCiudad)
    End Sub

    ''' <summary>
    ''' A two-line ticket (1 x 100 and 2 x 15) at the touch kiosk's invoice screen adds up both
    ''' lines: subtotal 130.00.
    ''' </summary>
    <Fact>
    Public Sub KioscoTactil_TicketDeDosLineasSumaAmbas()
        Module1.modClaveFacManual = "0001"
        Module1.mCliRfc = ""   ' no customer or ticket carried in (KioTactilTests leaves one)
        Module1.mSku = ""
        Using f As New frmKio_5Imprimir
            Abrir(f)
            For Each linea In {New Decimal() {1, 100}, New Decimal() {2, 15}}
                Campo(f, "strDesX", "ARTICULO")
                Campo(f, "decCanX", linea(0))
                Campo(f, "decUniX", linea(1))
                Campo(f, "decExtX", linea(0) * linea(1))
                Privado(f, "Registra_EnGrid")
            Next
            Assert.Equal("130.00", f.lblSubtotal.Text)
        End Using
    End Sub

    ''' <summary>
    ''' A two-line POS ticket at the web kiosk (its grid is never shown) adds up both lines, and
    ''' Total_Pdv, the invoicing total, too: subtotal 130.00.
    ''' </summary>
    <Fact>
    Public Sub KioscoWeb_TicketDeDosLineasSumaAmbas()
        Using f As New frmKio_Web
            Abrir(f)
            For Each linea In {New Object() {"1", 1D, 100D}, New Object() {"2", 2D, 15D}}
                Campo(f, "strPluX", linea(0))
                Campo(f, "strDesX", "ARTICULO")
                Campo(f, "decCanX", linea(1))
                Campo(f, "decUniX", linea(2))
                Campo(f, "decExtX", CDec(linea(1)) * CDec(linea(2)))
                Privado(f, "Registra_EnGrid", False, "", "", Nothing, 0, 0)
            Next
            Assert.Equal("130.00", f.lblSub.Text)
            Privado(f, "Total_Pdv")
            Assert.Equal("130.00", f.lblSub.Text)
        End Using
        Assert.Empty(avisos)
    End Sub

End Class
