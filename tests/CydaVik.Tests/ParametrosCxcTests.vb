Imports Xunit
Imports CydaVik

''' <summary>
''' Parámetros' accounts-receivable jobs (frmRfc_MantParametros and its CxC parameters,
''' FrmRfc_MantParametrosCxC), each run through its own button and BackgroundWorker, against the
''' test databases of licence 000001. Behind the licence, as MenuPrincipalTests; it works in /V.
''' </summary>
Public Class ParametrosCxcTests
    Inherits EnUnidad
    Implements IClassFixture(Of BasesCydaVik)

    Private Shared ReadOnly Cxc As String = "BDCxc_" & BasesCydaVik.Licencia & "_" & BasesCydaVik.Ano
    Private Shared ReadOnly Ope As String = "BDOpe_" & BasesCydaVik.Licencia & "_" & BasesCydaVik.Ano

    Public Sub New(bases As BasesCydaVik)
        MyBase.New("/V", borrar:=False)
        AddHandler Application.ThreadException, alError
        MenuPrincipalTests.DetrasDeLaLicencia()
        Dim errores As New List(Of String)
        Using menu As New FrmRfc_MenuPrincipal
            MenuPrincipalTests.PreparaMenu(menu, errores)
        End Using
        Assert.Empty(errores)
    End Sub

    Private ReadOnly alError As Threading.ThreadExceptionEventHandler = Sub(s, e) avisos.Add(e.Exception.ToString())

    Public Overrides Sub Dispose()
        RemoveHandler Application.ThreadException, alError
        MyBase.Dispose()
    End Sub

    ''' <summary>Message boxes are answered OK (their text kept in avisos); one that is not the
    ''' window thread's (shown from a worker, racing the window's loop and timers under Mono) is
    ''' noted.</summary>
    Protected Overrides Sub Responder(ventana As Form)
        If ventana.InvokeRequired Then avisos.Add("fuera del hilo de la ventana")
        Dim ok = Botones(ventana).FirstOrDefault(Function(b) {"OK", "Aceptar"}.Contains(b.Text.Replace("&", "")))
        If ok IsNot Nothing Then ok.PerformClick() Else ventana.Close()
    End Sub

    ''' <summary>
    ''' On a BDCxc with no documents yet: Actualizar agentes (Parámetros and its CxC parameters),
    ''' Facturas a CxC and Nombres de clientes each say there is nothing to update, and the CxC
    ''' window's jobs then say how many documents they updated.
    ''' </summary>
    <Fact>
    Public Sub TrabajosCxc_MuestranSusMensajes()
        Using f As New frmRfc_MantParametros
            Abrir(f)
            Privado(f, "BtnActAgeCxc_Click", f, EventArgs.Empty)
        End Using
        Using f As New FrmRfc_MantParametrosCxC
            Abrir(f)
            For Each boton In {"BtnActAgeCxc_Click", "BtnFacToCxcDoc_Click", "BtnCxcCliNom_Click"}
                Privado(f, boton, f, EventArgs.Empty)
            Next
        End Using
        Dim esperados = {"No hay documentos en cuentas por cobrar para actualizar", "No hay documentos en cuentas por cobrar para actualizar",
                         "Se actualizaron 0 documentos en Cxc", "No hay notas facturadas.", "Se actualizaron 0 documentos en Cxc",
                         "No hay notas facturadas.", "Se actualizaron 0 documentos en Cxc"}
        Dim mensajes = avisos.Where(Function(a) Not a.StartsWith("Deseas")).ToList()
        Assert.True(esperados.SequenceEqual(mensajes), String.Join(vbLf, avisos))
    End Sub

    ''' <summary>
    ''' "Agentes" copies the invoice's folio (staged as text into the int CxcDox_Folio), its series
    ''' and the customer's agent into CxcDox: it updates the row a document has and adds the row
    ''' a document lacks. Its documents are removed after, for the test of an empty BDCxc.
    ''' </summary>
    <Fact>
    Public Sub Agentes_EscribeFolioSerieYAgenteEnCxcDox()
        Ejecutar(Ope, "INSERT INTO OpeAge VALUES ('A1', 'AGENTE UNO')")
        Ejecutar(Ope, "INSERT INTO OpeCli VALUES ('0000000001', 'CLIENTE', 30, 'A1')")
        Try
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
        Finally
            Ejecutar(Ope, "DELETE FROM OpeCli; DELETE FROM OpeAge")
            Ejecutar(Cxc, "DELETE FROM CxcDox; DELETE FROM CxcDoc")
        End Try
    End Sub
End Class
