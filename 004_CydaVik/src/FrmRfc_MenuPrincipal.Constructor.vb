Imports System.Data.SqlClient

Partial Public Class FrmRfc_MenuPrincipal

    ' Campos que el Load usa y ninguna otra pieza declara (como en frmKio_Kiosco de 002).
    Private claValUtiKeyDoc As claseValidaUtiKeyDoc
    Private claValFormatoFecha As claseValidarFormatoFecha
    Private claLeerSSkey As claseLeerSSkey
    Private claLeerLicmacAdr As claseLeerLicMacAdr
    Private claVersionAut As claVersionAut
    Private InstalaLicencia As claseInstalaLicencia
    Private ActualizaBDRfc As dllActualizaBDRfc.claActBDRfc
    Private ActualizaSsDat As dllActualizaSsDat.claActSsDat
    Private ActualizaSskey As dllActualizaSsKey.claActSsKey
    Private InstServSierra As dllInstServSierra.claInstServSierra
    Private frmMsgConecSql As frmRfc_MsgConectSql
    Private darParametros As SqlDataReader
    Private bolAutorizafecha As Boolean
    Private bolAutorizaLicencia As Boolean
    Private intAA As Integer
    Private strKey As String
    Private strCnx As String
    Private strCnxAut As String
    Private strCnnBDAut As String
    Private strLicBd As String
    Private strPF2 As String
    Private strPathSsDat As String
    Private strDes As String
    Private strSft As String
    Private windir As String
    Private strCiuA As String, strEdoA As String, strPaiA As String

    ''' <summary>
    ''' Crea las clases de licencia, las conexiones y adaptadores, y fija las rutas y contadores
    ''' que las demás piezas leen, antes de InitializeComponent (como frmKio_Kiosco).
    ''' </summary>
    Public Sub New()
        MyBase.New()

        claValUtiKeyDoc = New claseValidaUtiKeyDoc()
        claValFormatoFecha = New claseValidarFormatoFecha()
        claLeerSSkey = New claseLeerSSkey()
        claLeerLicmacAdr = New claseLeerLicMacAdr()
        claVersionAut = New claVersionAut()
        InstalaLicencia = New claseInstalaLicencia()
        claLic = New claseLicenciamiento()
        claLicMacAdr = New claseMacAdr()
        claLicMacAdrVista = New claseMacAdrVista()
        claManUsu = New claseManualUsuario()
        FuncCls = New EncDecMD5()
        ActualizaBDRfc = New dllActualizaBDRfc.claActBDRfc()
        ActualizaSsDat = New dllActualizaSsDat.claActSsDat()
        ActualizaSskey = New dllActualizaSsKey.claActSsKey()
        InstServSierra = New dllInstServSierra.claInstServSierra()
        frmMsgConecSql = New frmRfc_MsgConectSql()

        cnnBDSEG = New SqlConnection()
        cnnBDAut = New SqlConnection()
        cnnBDRFC = New SqlConnection()
        cnnBDRfcCiu = New SqlConnection()
        cnnBDRfcPrm = New SqlConnection()
        cnnBDRFCSat = New SqlConnection()
        cnnBDOpe = New SqlConnection()
        cnnBDCxc = New SqlConnection()
        cnnBDPdv = New SqlConnection()
        cnnBDCnt = New SqlConnection()
        cnnBDSku = New SqlConnection()
        dapRfc = New SqlDataAdapter()
        dapCiudades = New SqlDataAdapter()
        dapParametros = New SqlDataAdapter()
        dapBanSat = New SqlDataAdapter()
        dapVersion = New SqlDataAdapter()
        dapLic = New SqlDataAdapter()
        dapPdv = New SqlDataAdapter()

        strDirSie = "\Sistemas SIERRA"
        strDirUti = "\Utilerias SIERRA\Utilerias de Base de Datos SQL\"
        strPathTrfRfc = Mid(CurDir(), 1, 2) & "\TrfRfc"
        strPathBdriveZBack = Mid(CurDir(), 1, 2) & "\BDrive\ZBack"
        strPathBdriveZBack2 = Mid(CurDir(), 1, 2) & "\BDrive\ZBack2"
        strPathPos = "\Pos"
        strCarpReport = Mid(CurDir(), 1, 2) & "\SierraDocs\Reportes"
        strSis = modSistema
        strClave = "0001"
        ' Posición del sistema en los vectores de autorizaciones y fechas de prueba.
        intSisFacWeb = CInt(modSistema)
        ' Opciones del vector de SegOpciones que autoriza el menú (Autoriza_Opciones llega a la 28).
        intMaxOpc = 28
        ' La opción que le sigue, 29, deja al usuario elegir el año de operación (frmAnoOperacion).
        intAA = intMaxOpc + 1
        ' El logo gira cada minuto; FactDup.log se respalda al pasar de 5 MB.
        intSegundos = 60
        intMaxTam = 5

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Las formas más largas de sociedad mercantil primero (" SA DE CV" antes que " SA"), como
    ''' ordena frmKio_Web la misma lista.
    ''' </summary>
    Private Function CompararLongitud(ByVal a As String, ByVal b As String) As Integer
        Return b.Length.CompareTo(a.Length)
    End Function

End Class
