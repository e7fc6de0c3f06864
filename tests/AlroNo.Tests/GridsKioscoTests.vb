Imports Xunit
Imports AlroNo

''' <summary>
''' Kiosk jobs whose grids Mono's Windows Forms treats otherwise than .NET: the city picker's
''' table style and the ticket lines walked through a read-only (or hidden) grid. Behind the
''' licence as KioWebTests; it works in /W with the program installed in /W/Program Files.
''' </summary>
Public Class GridsKioscoTests
    Inherits EnUnidad
    Implements IClassFixture(Of ServidorSql)

    Private Const Trabajo As String = "/W"

    Public Sub New(servidor As ServidorSql)
        MyBase.New(Trabajo)
        IO.File.WriteAllText(Trabajo & "/SierraDocs/InstLoc.txt", "127.0.0.1,1433")
        ServidorSql.Ejecutar(ServidorSql.Bd, "UPDATE RfcParametros SET RfcParametros_PeriodoMes = @p0, RfcParametros_VecRfc = @p1",
                             Today.Month.ToString("00"), New String("0"c, 100))
        ServidorSql.Ejecutar(ServidorSql.Bd, "DELETE FROM RfcCiudades")
        ServidorSql.Ejecutar(ServidorSql.Bd, "INSERT INTO RfcCiudades VALUES ('001', 'MONTERREY', 'NUEVO LEON', 'MEXICO')")
        KioWebTests.DetrasDeLaLicencia()
        Module1.mVecRfc = New String("0"c, 100)
        cerrador.Start()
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
