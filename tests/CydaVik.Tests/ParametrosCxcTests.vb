Imports Xunit
Imports CydaVik

''' <summary>
''' Parámetros › CxC (FrmRfc_MantParametrosCxC, opened from frmRfc_MantParametros) behind the
''' licence as MenuPrincipalTests begins, against the test databases of licence 000001. It works
''' in /V.
''' </summary>
Public Class ParametrosCxcTests
    Inherits EnUnidad
    Implements IClassFixture(Of BasesCydaVik)

    Private Const Trabajo As String = "/V"
    Private Shared ReadOnly Cxc As String = "BDCxc_" & BasesCydaVik.Licencia & "_" & BasesCydaVik.Ano
    Private Shared ReadOnly Ope As String = "BDOpe_" & BasesCydaVik.Licencia & "_" & BasesCydaVik.Ano

    Public Sub New(bases As BasesCydaVik)
        MyBase.New(Trabajo)
        MenuPrincipalTests.DetrasDeLaLicencia()
    End Sub

    ''' <summary>Message boxes are answered OK (their text kept in avisos).</summary>
    Protected Overrides Sub Responder(ventana As Form)
        Dim ok = Botones(ventana).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")
        If ok IsNot Nothing Then ok.PerformClick() Else ventana.Close()
    End Sub

    ''' <summary>
    ''' "Agentes" copies the invoice's folio (staged as text into the int CxcDox_Folio), its series
    ''' and the customer's agent into CxcDox: it updates the row a document has and adds the row
    ''' a document lacks.
    ''' </summary>
    <Fact>
    Public Sub Agentes_EscribeFolioSerieYAgenteEnCxcDox()
        Dim errores As New List(Of String)
        Using menu As New FrmRfc_MenuPrincipal
            MenuPrincipalTests.PreparaMenu(menu, errores)
        End Using
        Ejecutar(Ope, "INSERT INTO OpeAge VALUES ('A1', 'AGENTE UNO')")
        Ejecutar(Ope, "INSERT INTO OpeCli VALUES ('0000000001', 'CLIENTE', 30, 'A1')")
        For Each documento In {"D1", "D2"}
            Ejecutar(Cxc, "INSERT INTO CxcDoc (CxcDoc_Cve, CxcDoc_Doc, CxcDoc_Cli, CxcDoc_Ref) VALUES (@p0, @p0, '0000000001', 900)", documento)
        Next
        Ejecutar(Cxc, "INSERT INTO CxcDox (CxcDox_Cve) VALUES ('D1')")
        Using f As New FrmRfc_MantParametrosCxC
            Abrir(f)
            f.ChkActAgeCxc.Checked = True
            Privado(f, "BtnActAgeCxc_Click", f, EventArgs.Empty)
        End Using
        Assert.Contains("Se actualizaron 2 documentos en Cxc", avisos)
        Dim filas = Tabla(Cxc, "SELECT CxcDox_Cve, CxcDox_Folio, CxcDox_Age, CxcDox_NomAge, CxcDox_Serie FROM CxcDox ORDER BY CxcDox_Cve").Rows.Cast(Of DataRow)().
            Select(Function(r) String.Join("/", r.ItemArray.Select(Function(v) Convert.ToString(v).Trim))).ToArray()
        Assert.Equal({"D1/900/A1/AGENTE UNO/A", "D2/900/A1/AGENTE UNO/A"}, filas)
    End Sub
End Class
