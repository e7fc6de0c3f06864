Imports ControlTextBoxEntero
Imports ControlTextBoxDecimal
Imports ControlTextBoxString
Imports ControlTextBoxStringNup
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports dllActualizaSsDat
Imports dllActualizaSsKey
Imports dllInstServSierra
Imports System.Net.Mail
Imports System.Windows.Forms
Imports itextsharp.text.pdf

Partial Public Class frmRfc_MantParametros
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that handlers with a Handles clause naming these fields attach;
    ''' dropping WithEvents breaks every such Handles clause at compile time.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents chkFacturas As System.Windows.Forms.CheckBox
    Friend WithEvents lblConcepto As System.Windows.Forms.Label
    Friend WithEvents cmbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAno As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMes As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' SetError with an empty string clears the icon for a control, so each validated control must
    ''' be cleared explicitly or its old error stays shown.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' Value is Decimal and must stay within Minimum and Maximum; assigning a value outside that
    ''' range throws ArgumentOutOfRangeException, so convert and clamp before setting it.
    ''' </summary>
    Friend WithEvents nudRegistros As System.Windows.Forms.NumericUpDown
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ctxtFolio As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents ctxtReferencia As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents ctxtVersion As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents ctxtClaveConcepto As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents cmnuConcepto As System.Windows.Forms.ContextMenu
    Friend WithEvents mncConceptos As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents chkFechaFac As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPrecioUnitario As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ctxtIsrRet As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents ctxtIvaRet As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' Value carries the time of day as well as the date, so a range built from these two pickers
    ''' needs the Date part when whole days are meant, or rows late on the last day fall outside.
    ''' </summary>
    Friend WithEvents dtpFecha1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFecha2 As System.Windows.Forms.DateTimePicker
	Friend WithEvents btnCrear As System.Windows.Forms.Button
	Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents chkProp As System.Windows.Forms.CheckBox
    Friend WithEvents chkSinIva As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkNoValCer As System.Windows.Forms.CheckBox
    Friend WithEvents chkMail2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMail As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents chkPdf As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtLugExp As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtInteres As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtDig As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtMensaje As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents chkMsg As System.Windows.Forms.CheckBox
    Friend WithEvents chkExpTxt As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCorEle As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtProv As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These two buttons are exclusive only while they share one parent container; moving one to
    ''' another panel lets both be checked at once.
    ''' </summary>
    Friend WithEvents rad1 As System.Windows.Forms.RadioButton
    Friend WithEvents rad0 As System.Windows.Forms.RadioButton
#End Region

	'Cadenas de conexion -------------------------------------------------------------------------------------------------------------------->
	'Conexion a la base CydaVik
	'Conexion para RespaldoCydaVik
	'Conexion para catalogos del Sier
	'Conexion para los conceptos del RespaldoSietRfc
	'Conexion para la base BdRfcFac
	'Conexion para RfcClientes
	'Conexion para RfcCiudades
	'Conexion para RfcConceptos
	'Conexion para RfcImpuestos
	'Conexion para RfcCiudades
	'Conexion para RfcConceptos
	'Conexion para RfcImpuestos
    'Variables para la tabla RfcSeleccionFolios ------------>
    ''' <summary>
    ''' Without MARS a connection allows only one open DataReader; running another command on the
    ''' same connection while this reader is open throws InvalidOperationException, so close the
    ''' reader first.
    ''' </summary>
    Dim darParametros As SqlDataReader
    Dim strParametros As String
    'Variables para la tabla RfcParametros ------------>
    Dim strDatos As String

    ''' <summary>
    ''' Same one-open-reader rule as darParametros applies to this and every other reader field
    ''' below.
    ''' </summary>
    Dim darBanSat As SqlDataReader
    Dim strBanSat As String


    'Variables que se ocupan para llenar la grid de Facturas en el formulario de facturas
    Dim strFac As String
    Dim darFac As SqlClient.SqlDataReader


    'Variables que se ocupan para el RfcClientes
    Dim strCli As String
    Dim darCli As SqlClient.SqlDataReader

    'Variables que se ocupan para RfcCiudades
    Dim strCiu As String
    Dim darCiu As SqlClient.SqlDataReader

    ''Variables que se ocupan para RfcConceptos
    Dim strCon As String
    Dim darCon As SqlClient.SqlDataReader

    ''Variables que se ocupan para RfcImpuestos
    Dim strIva As String
    Dim darIva As SqlClient.SqlDataReader

    'Variables que se ocupan para ingresar los clientes en RfcClientes
    Dim darClientes As SqlClient.SqlDataReader
    Dim strClientes As String

    'Variables que se ocupan para ingresar las facturas en RfcFacturas
    Dim darFacturas As SqlClient.SqlDataReader
    Dim strFacturas As String


    'Variables que se ocupan para ingresar los conceptos en RfcConceptos
    Dim darConceptos As SqlClient.SqlDataReader
    Dim strConceptos As String

    'Variables
    Dim bolExisteRegistro As Boolean
    ''' <summary>
    ''' Class-level fields keep their values between calls and start as False, 0 or Nothing. A
    ''' method that tests a flag like this without resetting it first sees the result of an earlier
    ''' run.
    ''' </summary>
    Dim bolError As Boolean


    Dim bolVersion As Boolean
    Dim intI As Integer
    'Variable para guardar valor temporal de cadena o cualquier otro objeto
    Dim strTemporal As String
    Dim IntAno As Integer
    Dim IntMes As Integer
    Dim strMes As String
    Dim strClaveParametros As String
    'Var que se ocupa para la descripcion de los errores
    Dim decIsrRet As Decimal
    Dim decIvaret As Decimal

    'Var
    Dim strPF As String
    Dim strFactura As String
    Dim strFecha1 As String
    Dim strFecha2 As String

    'Var
    Dim strFolAnt As String
    Dim strRefAnt As String
    'Var
    Dim ExisteCarpeta As Boolean
    Dim strCarp As String

    'Var que se ocupa para formar el folio
    Dim strFolio As String
    'Var
    Dim strFilFecha As String
    'Var
    Dim strFol As String
    'Var
    Dim strFact As String
    'Var que se ocupa para guardar el filtro que se va armar.
    Dim strFiltros As String
    Dim strFilFol As String
    Dim strVersion As String
    'variable que se utiliza para poder acceder a un registro de la tabla folio
    Dim strRegFolio As Module1.RegistroFolio
    'variable que se ocupa para devolver el maximo ID de un folio
    Dim intMax As Integer
    Dim dr1 As System.Data.DataRow
    'Variable para validar usuario
    ''Variables que se ocupan para formar las ligas de conexion
    'Cadena de conexion a la base de datos de BdRfcXXX
    Dim strBDRfcXXX As String
    'Cadena de conexion al servidor y al usuario RfcXXX
    Dim strCnnRfcXXX As String
    Dim strEmail As String
    Dim strDv As String
    Dim strClave As String
    Dim strMsg As String
    Dim strArch As String
    Dim strDirTxt As String
    Dim strLinea As String
    Dim strRfc As String
    Dim strVecDv As String
    Dim strBDRfcBak As String
    Dim strUrl As String
    Dim strVecSeg As String
    Dim intDv As Integer
    Dim intErr As Integer
    Dim bolErr As Boolean
    Dim bolExiste As Boolean
    Dim bolExisteCli As Boolean
    Dim bolExisteBanSat As Boolean
    Dim bolExi1 As Boolean
    Dim bolExi2 As Boolean
    'Procedimiento que se ocupa para leer el explorador de Windows (deshabilatar funcion de pegar en algun control)

    'var
    Dim sRfc As String
    Dim sCur As String
    Dim sNom As String
    Dim sDom As String
    Dim sCol As String
    Dim sCp As String
    Dim sTel As String
    Dim sFax As String
    Dim sCiu As String
    Dim sFol As String
    Dim sTip As String
    Dim sIva As String
    Dim sGpo As String
    Dim sEma As String
    Dim sNum As String
    Dim sMun As String
    Dim sCC As String
    Dim sDes As String
    Dim sUni As String
    Dim decUni As Decimal
    Dim decPor As Decimal
    Dim sCve As String
    Dim sEdo As String
    Dim sPai As String
    Dim strStaIva As String
    Dim strEmisor As String
    Dim strNomEmisor As String
    Dim strBcoSat As String
    Dim strInstLoc As String
    Dim intKI As Integer
    Dim intTot As Integer
    Dim intKJ As Integer
    Dim intRes As Integer
    Dim intCve As Integer
    Dim intVer As Integer
    Dim strConecBD As String
    Dim strDesconecBD As String

    Dim strPath As String
    Dim strServer As String
    Dim strCnnBD As String
    Dim strCnnBDm As String
    Dim strFue As String
    Dim strDes As String
    Dim strSelCarp As String
    Dim strPsw As String
    Dim strTxt As String
    Dim strSvr As String

    'Var
    Dim strSqlFecha As String
    Dim strFechaG As String
    Dim strRfc1 As String
    Dim strRfc2 As String
    'Variable para saber la ruta del regitro de windows a la que tiene que ir
    ''' <summary>
    ''' The stream returned by OpenFileDialog.OpenFile keeps the file open until it is closed or
    ''' disposed; leaving it open keeps the file locked.
    ''' </summary>
    Dim stmRuta As Stream
    'variable que se ocupa para saber si el producto o actualizacion fue completado
    'variable que se ocupa para indicar que el folio fue registrado correctamente
    Dim folio1 As Integer
    'varible que se ocupa para el producto o actualizacion fue completado
    Dim referencia As Integer
    Dim folioPago As Integer
    'Variable de la barra de estado
    Dim pb1Msg As String
End Class
