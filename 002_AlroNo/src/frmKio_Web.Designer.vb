Imports System.Data.SqlClient

Partial Class frmKio_Web
    Inherits System.Windows.Forms.Form

    Public Sub New()
        frmImpFactura = New frmKio_ImpReportes()
        frmProcesando = New frmKio_Procesando()
        frmMsgFin = New frmKio_6Fin()
        claImpTxt = New claseImporteAtexto()
        claRedondeo = New claseRedondeo()
        cnnBDRFC = New SqlConnection()
        cnnBDRFC2 = New SqlConnection()
        cnnBDOpe = New SqlConnection()
        cnnBDCxc = New SqlConnection()
        cnnBDPdv = New SqlConnection()
        cnnBDIeps = New SqlConnection()
        cnnBDIva = New SqlConnection()
        cnnBDAut = New SqlConnection()
        cnnBDFacPdv = New SqlConnection()
        cnnBD = New SqlConnection()
        cnnBDRfcFec = New SqlConnection()
        cnnBDRfcCiu = New SqlConnection()
        cnnBDRFCcli = New SqlConnection()
        cnnBDRfcFeFol = New SqlConnection()
        cnnBDRFCciudad = New SqlConnection()
        cnnBDRFCiva = New SqlConnection()
        cnnBDRFCfolio = New SqlConnection()
        cnnBDRFCRef = New SqlConnection()
        cnnBDRFCfactura = New SqlConnection()
        cnnBDPag = New SqlConnection()
        cnnBDDsc = New SqlConnection()
        cnnBDPro = New SqlConnection()
        cnnBDWeb = New SqlConnection()
        cnnBDCta = New SqlConnection()
        cnnBDMpa = New SqlConnection()
        cnnBDCdx = New SqlConnection()
        cnnBDPlu = New SqlConnection()
        cnnBDCveSat = New SqlConnection()
        cnnBDUniSat = New SqlConnection()
        cnnBDSum = New SqlConnection()
        cnnBDCnt = New SqlConnection()
        dapIeps = New SqlDataAdapter()
        cmdIeps = New SqlCommand()
        davIeps = New DataView()
        dasIeps = New DataSet()
        dapPdv = New SqlDataAdapter()
        cmdPdv = New SqlCommand()
        davPdv = New DataView()
        dasPdv = New DataSet()
        datPdv = New DataTable()
        dapIva = New SqlDataAdapter()
        cmdIva = New SqlCommand()
        davIva = New DataView()
        dasIva = New DataSet()
        dapCveS = New SqlDataAdapter()
        cmdCveS = New SqlCommand()
        dapUniS = New SqlDataAdapter()
        cmdUniS = New SqlCommand()
        dapFacPdv = New SqlDataAdapter()
        cmdFacPdv = New SqlCommand()
        davFacPdv = New DataView()
        dasFacPdv = New DataSet()
        dapCli = New SqlDataAdapter()
        dasCli = New DataSet()
        cmdCli = New SqlCommand()
        davCli = New DataView()
        datCli = New DataTable()
        dapLic = New SqlDataAdapter()
        dasLic = New DataSet()
        cmdLic = New SqlCommand()
        davLic = New DataView()
        datLici = New DataTable()
        dapClientes = New SqlDataAdapter()
        dasClientes = New DataSet()
        davClientes = New DataView()
        cmdClientes = New SqlCommand()
        cmdSum = New SqlCommand()
        dapCiudades = New SqlDataAdapter()
        cmdCiudades = New SqlCommand()
        davCiudades = New DataView()
        dasCiudades = New DataSet()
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
        dapCardex2 = New SqlDataAdapter()
        dasCardex2 = New DataSet()
        cmdCardex2 = New SqlCommand()
        davCardex2 = New DataView()
        datCardex2 = New DataTable()
        dapCdx = New SqlDataAdapter()
        dasCdx = New DataSet()
        cmdCdx = New SqlCommand()
        davCdx = New DataView()
        datCdx = New DataTable()
        dapConceptos = New SqlDataAdapter()
        cmdConceptos = New SqlCommand()
        dapPlu = New SqlDataAdapter()
        cmdPlu = New SqlCommand()
        cmdDatos = New SqlCommand()
        dapDatos = New SqlDataAdapter()
        dasDatos = New DataSet()
        davDatos = New DataView()
        datDatos = New DataTable()
        cmdCta = New SqlCommand()
        dapCta = New SqlDataAdapter()
        dasCta = New DataSet()
        davCta = New DataView()
        datCta = New DataTable()
        cmdCxc = New SqlCommand()
        dapCxc = New SqlDataAdapter()
        dasCxc = New DataSet()
        davCxc = New DataView()
        datCxc = New DataTable()
        cmdPag = New SqlCommand()
        dapPag = New SqlDataAdapter()
        dasPag = New DataSet()
        davPag = New DataView()
        datPag = New DataTable()
        cmdDsc = New SqlCommand()
        dapDsc = New SqlDataAdapter()
        dasDsc = New DataSet()
        davDsc = New DataView()
        datDsc = New DataTable()
        cmdPro = New SqlCommand()
        dapPro = New SqlDataAdapter()
        dasPro = New DataSet()
        davPro = New DataView()
        datPro = New DataTable()
        cmdMpa = New SqlCommand()
        dapMpa = New SqlDataAdapter()
        dasMpa = New DataSet()
        davMpa = New DataView()
        datMpa = New DataTable()
        strIncFolio = "EXEC dbo.FolioRfc"
        cmdFolio = New SqlCommand()
        strIncRef = "EXEC dbo.FolioRef"
        cmdRef = New SqlCommand()
        MsgErr = New String(10) {}
        strStatusFactura = "1"
        strPrm = "0001"
        decRetIsr = 0D
        decRetIva = 0D
        strNumSiva = "7000"
        strProp = "8000"
        strNum = "9000"
        Ped = New String(100) {}
        Fec = New String(100) {}
        Adu = New String(100) {}
        intVal = New Integer(13) {}
        proLoc = New Process()
        strDirSie = "\Sistemas SIERRA"
        strDirCfdi = "\Facturación Rfc\Cfdi"
        bLoad = True
        doc = New System.Xml.XmlDocument()
        tim = New System.Xml.XmlDocument()
        UTF8withoutBOM = New System.Text.UTF8Encoding(False)
        validSchema = True
        strOrder1 = "ORDER1.QUE"
        strBKmmddaaaa = "BKddmmaaaa.zip"
        strPathDocs = Mid(CurDir(), 1, 2) & "\SierraDocs"
        strRegTem = Nothing
        ZipForge1 = New ComponentAce.Compression.ZipForge.ZipForge()
        intFolFac = 0
        intUltIva = 0
        decUltIva = 0D
        CFDICompleto = New System.Xml.XmlDocument()
        CFDITimbrado = New System.Xml.XmlDocument()
        okValida = False
        intSleep = 1000
        strSis = "41"
        lstFacClientesSemanal = New List(Of String)()
        drDataRow = Nothing
        lstFacSemMsg = New List(Of String)()
        bolFacSem = False
        locX = 0
        facSemTimb = False
        lstTktFacSem = New List(Of Integer)()
        bolBKFound = False
        frmCalculando = New frmKio_Calculando()
        lstFol = New List(Of String)()
        bolUseBdPdvVentas = False
        strCajero = String.Empty
        InitializeComponent()
    End Sub

    'Form override dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents txtRfc As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents lblSub As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Friend WithEvents cmnConcepto As System.Windows.Forms.ContextMenu
    Friend WithEvents mcConsultaConcepto As System.Windows.Forms.MenuItem
    Friend WithEvents mcAltaConcepto As System.Windows.Forms.MenuItem
    Friend WithEvents lblPorcIva As System.Windows.Forms.Label
    Friend WithEvents txtPropina As System.Windows.Forms.TextBox
    Friend WithEvents PicCfd As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsConCli As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsAltaCli As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsModPer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsValInf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fraAddenda As System.Windows.Forms.GroupBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmbSoc As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDiv As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtSku As System.Windows.Forms.TextBox
    Friend WithEvents txtEma As System.Windows.Forms.TextBox
    Friend WithEvents fra1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
End Class
