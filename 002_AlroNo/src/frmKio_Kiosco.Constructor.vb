Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmKio_Kiosco

    ''' <summary>
    ''' Crea las clases auxiliares, conexiones, comandos y las dos formas que abre el kiosco, y fija
    ''' las rutas, antes de InitializeComponent (como frmKio_Web y frmKio_5Imprimir).
    ''' </summary>
    Public Sub New()
        ' The forms created below are single instances kept for the life of this form; Load shows
        ' frmKiosco2 or frmKiosco3 depending on position 27 of mVecRfc, and Leer_Instancias relies
        ' on frmKiosco3 already existing.
        MyBase.New()

        claExhibeLogo = New claseExhibeLogo()
        frmImpFactura = New frmKio_ImpReportes()
        frmEnviando = New frmKio_Enviando()
        claImpTxt = New claseImporteAtexto()
        proProc = New Process()
        frmMsgConecSql = New frmKio_MsgConecSql()
        claLicMacAdr = New claseMacAdr()
        claLicMacAdrVista = New claseMacAdrVista()
        claLeerSSkey = New claseLeerSSkey()
        frmfin = New frmKio_Fin()
        claValFormatoFecha = New claseValidarFormatoFecha()
        claLicsServidor = New claseLicsServidor()
        ActualizaBDRfc = New dllActualizaBDRfc.claActBDRfc()
        ActualizaSsDat = New dllActualizaSsDat.claActSsDat()
        ActualizaSskey = New dllActualizaSsKey.claActSsKey()
        InstServSierra = New dllInstServSierra.claInstServSierra()
        InstalaLicencia = New claseInstalaLicencia()
        frmAltaClientes = New frmKio_AltaClientes()
        frmKiosco2 = New frmKio_1Rfc()
        frmKiosco3 = New frmKio_Web()
        cnnBDRFC = New SqlConnection()
        cnnBDRfcFec = New SqlConnection()
        cnnBDRFCcli = New SqlConnection()
        cnnBDRfcFeFol = New SqlConnection()
        cnnBDRFCciudad = New SqlConnection()
        cnnBDRFCiva = New SqlConnection()
        cnnBDRFCfolio = New SqlConnection()
        cnnBDRFCRef = New SqlConnection()
        cnnBDRFCfactura = New SqlConnection()
        cnnBDRfcCiu = New SqlConnection()
        cnnBDRfcPrm = New SqlConnection()
        cnnBDSEG = New SqlConnection()
        cnnBDAut = New SqlConnection()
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
        dasParametros = New DataSet()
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
        dapRfc = New SqlDataAdapter()
        cmdRfc = New SqlCommand()
        dapVersion = New SqlDataAdapter()
        dasVersion = New DataSet()
        cmdVersion = New SqlCommand()
        dapOpciones = New SqlDataAdapter()
        dasOpciones = New DataSet()
        dapAnos = New SqlDataAdapter()
        dasAnos = New DataSet()
        cmdAnos = New SqlCommand()
        dapLic = New SqlDataAdapter()
        cmdLic = New SqlCommand()
        ' Only the command text is stored here; cmdFolio and cmdRef are created empty, without
        ' text or connection.
        strIncFolio = "EXEC dbo.FolioRfc"
        cmdFolio = New SqlCommand()
        strIncRef = "EXEC dbo.FolioRef"
        cmdRef = New SqlCommand()
        ' VB array sizes are upper bounds: String(10) has 11 slots (0 to 10), Ped, Fec and Adu
        ' have 101 each and intVal has 14.
        MsgErr = New String(10) {}
        strStatusFactura = "1"
        ' "0001" is the same parameter key that Load puts in strClaveParametros and that
        ' Actualizar_Periodo updates.
        strPrm = "0001"
        decRetIsr = 0
        decRetIva = 0
        strNumSiva = "7000"
        strProp = "8000"
        strNum = "9000"
        Ped = New String(100) {}
        Fec = New String(100) {}
        Adu = New String(100) {}
        intVal = New Integer(13) {}
        proLoc = New Process()
        strDirSie = "\Sistemas SIERRA"
        strDirUti = "\Utilerias SIERRA\Utilerias de Base de Datos SQL\"
        strDirUtiSs = "\Utilerias SIERRA\Utilerias de Base de Datos SQL\"
        strDirCfdi = "\Facturación Rfc\Cfdi"
        ' Mid(CurDir(), 1, 2) keeps only the drive of the current directory, e.g. "D:\Kiosco"
        ' gives "D:", so these folders sit at the root of the drive the program runs from.
        strPathTrfRfc = Mid(CurDir(), 1, 2) & "\TrfRfc"
        strPathBdriveZBack = Mid(CurDir(), 1, 2) & "\BDrive\ZBack"
        strPathBdriveZBack2 = Mid(CurDir(), 1, 2) & "\BDrive\ZBack2"
        strCarpReport = Mid(CurDir(), 1, 2) & "\SierraDocs\Reportes"
        ' Load sets bLoad to True again before reading parameters and back to False after
        ' Proceso_inicializar.
        bLoad = True
        doc = New System.Xml.XmlDocument()
        tim = New System.Xml.XmlDocument()
        ' UTF8Encoding(False) writes text with no byte-order mark.
        UTF8withoutBOM = New System.Text.UTF8Encoding(False)
        validSchema = True
        strOrder1 = "ORDER1.QUE"
        strBKmmddaaaa = "BKddmmaaaa.zip"
        strPathDocs = Mid(CurDir(), 1, 2) & "\SierraDocs"
        ZipForge1 = New ComponentAce.Compression.ZipForge.ZipForge()
        claValUtiKeyDoc = New claseValidaUtiKeyDoc()
        FuncCls = New EncDecMD5()
        claLic = New claseLicenciamiento()
        claManUsu = New claseManualUsuario()
        claLeerLicmacAdr = New claseLeerLicMacAdr()
        claRegSeg = New claseRegistraSeguridad()
        opfExplorador = New System.Windows.Forms.OpenFileDialog()
        intFolFac = 0

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Lee la línea de comandos: el primer argumento es mMet (0 atendido, 1 desatendido) y el
    ''' segundo intOpc.
    ''' </summary>
    Private Sub Leer_mMet()
        ' mMet is 0 (attended) when no argument is given or the first one does not convert.
        mMet = 0
        ' Element 0 of GetCommandLineArgs is the program path, so a Count of 1 means no arguments;
        ' user arguments start at index 1.
        If Environment.GetCommandLineArgs.Count = 1 Then
            mMet = 0
        Else
            Dim xI As Integer
            ' Arguments beyond the second are walked but ignored; intOpc is set only when a second
            ' argument exists, otherwise it keeps its previous value.
            For xI = 1 To Environment.GetCommandLineArgs.Count - 1
                If xI = 1 Then
                    Try
                        ' PadLeft(1, "0"c) only changes an empty argument into "0"; "1" stays "1"
                        ' and gives 1, while "abc" makes CInt throw and the Catch resets the value
                        ' to 0.
                        mMet = CInt(Environment.GetCommandLineArgs(xI).PadLeft(1, "0"c))
                    Catch ex As Exception
                        mMet = 0
                    End Try
                End If
                If xI = 2 Then
                    Try
                        intOpc = CInt(Environment.GetCommandLineArgs(xI).PadLeft(1, "0"c))
                    Catch ex As Exception
                        intOpc = 0
                    End Try
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Lee las instancias de SierraDocs (InstPdv.txt e InstLoc.txt salvo con cedis, e InstRfc.txt del
    ''' Cedis) con la rutina del kiosco web, que deja los mismos globales de Module1.
    ''' </summary>
    Private Sub Leer_Instancias(Optional ByVal cedis As Boolean = False)
        frmKiosco3.Leer_Instancias(cedis)
    End Sub

    ''' <summary>
    ''' Crea las carpetas de trabajo de SierraDocs que usa el kiosco; cada una se intenta por
    ''' separado y un error no detiene las demás.
    ''' </summary>
    Private Sub Crear_Carpetas()
        ' Each entry becomes an absolute path on the current drive; "\Pos" sits at the drive root,
        ' not under SierraDocs.
        For Each strFue In New String() {"\SierraDocs", "\SierraDocs\Pdv", "\SierraDocs\Pdv\Botones", _
                                         "\SierraDocs\Pdv\Botones\Cuadrados", "\SierraDocs\Varios", "\Pos"}
            strFue = Mid(CurDir(), 1, 2) & strFue
            ' A folder that cannot be created is skipped silently, so code that later writes into
            ' it must cope with its absence.
            If Directory.Exists(strFue) = False Then
                Try
                    Directory.CreateDirectory(strFue)
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pone el mes actual como periodo de facturación en RfcParametros "0001".
    ''' </summary>
    Private Sub Actualizar_Periodo()
        ' Month 3 gives "3" and StrDup(1, "0") prefixes it to "03"; month 11 gives StrDup(0) = ""
        ' and stays "11". Load compares this with Format(month, "00"), so the padding is required,
        ' and modMesOpe is set even if the update below fails.
        modMesOpe = Today.Month.ToString
        modMesOpe = StrDup((2 - Len(modMesOpe)), "0") + modMesOpe

        Try
            ' Connect Timeout=5 makes an unreachable server fail after five seconds instead of the
            ' SqlClient default of fifteen.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()
            cmdRfc = New SqlCommand("UPDATE RfcParametros SET RfcParametros_PeriodoMes = @Mes WHERE RfcParametros_ClaveParametros = @Clave", cnnBDRFC)
            cmdRfc.Parameters.AddWithValue("@Mes", modMesOpe)
            cmdRfc.Parameters.AddWithValue("@Clave", "0001")
            cmdRfc.ExecuteNonQuery()
        Catch exprm As Exception
            ' In unattended mode (mMet other than 0) a failed update leaves no trace on screen.
            If mMet = 0 Then
                MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Finally
            ' Finally always runs; Close does not throw on a connection that never opened, and
            ' cmdRfc is never Nothing because New created one even if Open failed before it was
            ' replaced.
            cnnBDRFC.Close()
            cmdRfc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Envía la factura (PDF y XML) al correo del cliente; bolInter queda True si se envió.
    ''' </summary>
    Private Sub Enviar_Email()
        ' The subject is the invoice number, a space, the date, then mAsuEmi with no separator, so
        ' any spacing must come from mAsuEmi.
        bolInter = Enviar_Correo(strEmail1, strEmail2, mFac & " " & mFec & mAsuEmi, mMsgEmi, Archivo_Pdf(), strDocXml)
    End Sub

    ''' <summary>
    ''' Envía sólo el PDF de la factura al correo del cliente; bolInter queda True si se envió.
    ''' </summary>
    Private Sub Enviar_EmailPdf()
        ' Same subject and message as Enviar_Email; the only difference is that strDocXml is not
        ' passed.
        bolInter = Enviar_Correo(strEmail1, strEmail2, mFac & " " & mFec & mAsuEmi, mMsgEmi, Archivo_Pdf())
    End Sub

End Class
