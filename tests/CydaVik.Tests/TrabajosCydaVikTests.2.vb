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
        Dim impreso = Reimprimir(factura, Sub(f)
                                              Assert.Equal("62.07", f.lblRetIva.Text)
                                              Assert.Equal("387.93", f.lblTotal.Text)
                                          End Sub)
        Assert.Contains("TRESCIENTOS OCHENTA Y SIETE PESOS 93/100", impreso)
    End Sub

    ''' <summary>
    ''' MasOpciones › "Quitar texto de factura" after a text was added: that invoice's PDF does not
    ''' carry it; the next invoice's text is printed, and the invoice after it carries none.
    ''' </summary>
    <Fact>
    Public Sub QuitarTexto_NiEstaFacturaNiLaSiguienteLoImprimen()
        Preparar()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "IF NOT EXISTS (SELECT 1 FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = '0001') " &
            "INSERT INTO RfcConceptos (RfcConceptos_ClaveConcepto, RfcConceptos_Descripcion, RfcConceptos_Unitario, RfcConceptos_Unidad, RfcConceptos_CveSat, RfcConceptos_UniSat) VALUES ('0001', 'SERVICIO', 100, 'PZA', '01010101', 'H87')")
        Using f As New frmRfc_FacturaStandard
            Abrir(f)
            For Each texto In {"TEXTO QUITADO", "TEXTO AGREGADO", ""}
                If texto <> "" Then
                    MenuPrincipalTests.Privado(f, "AgregarTextoAFacturaToolStripMenuItem_Click", f, EventArgs.Empty)
                    f.txtMensaje.Text = texto
                End If
                If texto = "TEXTO QUITADO" Then MenuPrincipalTests.Privado(f, "QuitarTextDeFacturaToolStripMenuItem_Click", f, EventArgs.Empty)
                Tecla(f, "txtCli", "00001")
                Tecla(f, "txtClaveConcepto", "1")
                Tecla(f, "txtCantidad", "1")
                Tecla(f, "txtUnitario", "100")
                MenuPrincipalTests.Privado(f, "ImprimirToolStripButton_Click", f, EventArgs.Empty)
            Next
        End Using
        Dim pdfs = Directory.GetFiles(Module1.mPathPdf.Replace("\", "/"), "*.pdf").OrderBy(Function(p) Path.GetFileName(p)).Select(Function(p) File.ReadAllText(p)).ToArray()
        Assert.True(pdfs.Length = 3, String.Join(vbLf, avisos))
        Assert.DoesNotContain("TEXTO QUITADO", pdfs(0))
        Assert.Contains("TEXTO AGREGADO", pdfs(1))
        Assert.DoesNotContain("TEXTO AGREGADO", pdfs(2))
    End Sub

End Class
