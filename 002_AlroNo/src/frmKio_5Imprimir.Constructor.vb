' Builds the form's working state. The constructor first runs the base Form constructor. It then
' creates the helper forms, several SqlConnection objects with no connection string set here, and
' the adapters, commands, datasets and views the class uses. Next it fills default strings,
' counters and fixed-size arrays, and calls InitializeComponent last. Dispose releases the
' designer's component container and then hands off to the base Form.
Imports System.Drawing.Printing
Imports System.Text
Imports dllActualizaBDRfc.dllabd
Imports dllActualizaBDRfc.dllabd.GeneraArchivos
Imports System.Data.SqlClient
Imports System.Management
Partial Public Class frmKio_5Imprimir : Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        frmImpFactura = New frmKio_ImpReportes()
        frmEnviando = New frmKio_Enviando()
        frmProcesando = New frmKio_Procesando()
        frmMsgFin = New frmKio_6Fin()
        claImpTxt = New claseImporteAtexto()
        proProc = New System.Diagnostics.Process()
        frmFin = New frmKio_Fin()
        cnnBDRFC = New SqlConnection()
        cnnBDRfcFec = New SqlConnection()
        cnnBDRFCcli = New SqlConnection()
        cnnBDRfcFeFol = New SqlConnection()
        cnnBDRFCciudad = New SqlConnection()
        cnnBDRFCiva = New SqlConnection()
        cnnBDRFCfolio = New SqlConnection()
        cnnBDRFCRef = New SqlConnection()
        cnnBDRFCfactura = New SqlConnection()
        dapCli = New SqlDataAdapter()
        dasCli = New DataSet()
        cmdCli = New SqlCommand()
        davCli = New DataView()
        datCli = New DataTable()
        dapClientes = New SqlDataAdapter()
        dasClientes = New DataSet()
        davClientes = New DataView()
        cmdClientes = New SqlCommand()
        cmdSum = New SqlCommand()
        dapIns = New SqlDataAdapter()
        cmdIns = New SqlCommand()
        dasIns = New DataSet()
        dapCiudades = New SqlDataAdapter()
        cmdCiudades = New SqlCommand()
        dapFolFe = New SqlDataAdapter()
        cmdFolFe = New SqlCommand()
        dasFolFe = New DataSet()
        cmdFec = New SqlCommand()
        dapIvas = New SqlDataAdapter()
        cmdIvas = New SqlCommand()
        dapParametros = New SqlDataAdapter()
        cmdParametros = New SqlCommand()
        dapFacturas = New SqlDataAdapter()
        dasFacturas = New DataSet()
        cmdFacturas = New SqlCommand()
        dapFactura = New SqlDataAdapter()
        cmdFactura = New SqlCommand()
        dasFactura = New DataSet()
        davFactura = New DataView()
        dapFolioF = New SqlDataAdapter()
        cmdFolioF = New SqlCommand()
        dasFolioF = New DataSet()
        dapCardex = New SqlDataAdapter()
        dasCardex = New DataSet()
        cmdCardex = New SqlCommand()
        davCardex = New DataView()
        datCardex = New DataTable()
        dapCdx = New SqlDataAdapter()
        dasCdx = New DataSet()
        cmdCdx = New SqlCommand()
        davCdx = New DataView()
        datCdx = New DataTable()
        dapConceptos = New SqlDataAdapter()
        cmdConceptos = New SqlCommand()
        cmdDatos = New SqlCommand()
        ' Holds only the SQL text; cmdFolio is created on the next line, and nothing here links
        ' the two.
        strIncFolio = "EXEC dbo.FolioRfc"
        cmdFolio = New SqlCommand()
        strIncRef = "EXEC dbo.FolioRef"
        cmdRef = New SqlCommand()
        ' Visual Basic array sizes give the upper bound, not the count, so this array has 11
        ' slots, indexes 0 through 10.
        MsgErr = New String(10) {}
        strStatusFactura = "1"
        strPrm = "0001"
        decRetIsr = 0
        decRetIva = 0
        strNumSiva = "7000"
        strProp = "8000"
        strNum = "9000"
        ' Each of these three arrays has 101 slots, indexes 0 to 100.
        Ped = New String(100) {}
        Fec = New String(100) {}
        Adu = New String(100) {}
        ' Upper bound 13 gives 14 integer slots.
        intVal = New Integer(13) {}
        proLoc = New System.Diagnostics.Process()
        strDirSie = "\Sistemas SIERRA"
        strDirCfdi = "\Facturación Rfc\Cfdi"
        bLoad = True
        doc = New System.Xml.XmlDocument()
        tim = New System.Xml.XmlDocument()
        ' Passing False makes GetPreamble return an empty array, so writers that use this encoding
        ' emit no byte order mark.
        UTF8withoutBOM = New UTF8Encoding(False)
        validSchema = True
        strOrder1 = "ORDER1.QUE"
        strBKmmddaaaa = "BKddmmaaaa.zip"
        ' Mid takes the first two characters of the current directory, normally the drive, so a
        ' current directory of C:\Apps yields C:\SierraDocs.
        strPathDocs = Mid(CurDir(), 1, 2) & "\SierraDocs"
        strRegTem = Nothing
        ZipForge1 = New ComponentAce.Compression.ZipForge.ZipForge()
        cnnBDRfcCiu = New SqlConnection()
        intFolFac = 0

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed cleanup runs only when disposing is True, meaning an explicit Dispose call
        ' rather than finalization.
        If disposing Then
            ' components can be Nothing, so the check avoids calling Dispose on a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Base Form cleanup runs whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

#End Region
End Class
