Imports System.IO
Imports Xunit
Imports CydaVik

Partial Public Class TrabajosCydaVikTests

    ''' <summary>
    ''' System type 4 withholds the whole VAT: the invoice of two concepts (450 with VAT included:
    ''' 387.93 + VAT 62.07) is stamped at 387.93, and its reprint shows VAT withheld 62.07 and total
    ''' 387.93, in words on its PDF.
    ''' </summary>
    <Fact>
    Public Sub Reimpresion_Tipo4_MuestraElIvaRetenido()
        Preparar()
        ' The client's VAT is 16% (RfcIvas '1'); system type 4 in the parameters.
        Dim sistema = Valor("SELECT RfcParametros_Sistema FROM RfcParametros")
        Dim iva = Valor("SELECT RfcClientes_ClaveIva FROM RfcClientes WHERE RfcClientes_Cli = '00001'")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_Sistema = '4'; UPDATE RfcClientes SET RfcClientes_ClaveIva = '1' WHERE RfcClientes_Cli = '00001'")
        Dim factura As Integer
        Try
            factura = FacturarDosConceptos()
        Finally
            BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_Sistema = @p0; UPDATE RfcClientes SET RfcClientes_ClaveIva = @p1 WHERE RfcClientes_Cli = '00001'", sistema, iva)
        End Try
        Assert.Equal(62.07D, CDec(Valor("SELECT RfcFacturas_RetIva FROM RfcFacturas WHERE RfcFacturas_Factura = @p0", factura)))
        Dim pdf = Directory.GetFiles(Module1.mPathPdf.Replace("\", "/"), "*.pdf").Single()
        File.Delete(pdf)
        Module1.mSta = "0"
        Module1.modTip = 0
        Using f As New frmRfc_FacturasReimprime
            Abrir(f)
            Tecla(f, "txtFactura", factura.ToString)
            Assert.Equal("62.07", f.lblRetIva.Text)
            Assert.Equal("387.93", f.lblTotal.Text)
            MenuPrincipalTests.Privado(f, "ImprimirToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Assert.True(File.Exists(pdf), String.Join(vbLf, avisos))
        Assert.Contains("TRESCIENTOS OCHENTA Y SIETE PESOS 93/100", File.ReadAllText(pdf))
    End Sub

End Class
