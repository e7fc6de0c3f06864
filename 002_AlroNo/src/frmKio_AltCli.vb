' Declares the state of a Windows Forms form: its controls, a set of database objects for each
' query, and many scratch fields that hold strings, flags and counters between event handlers.
' Every field is private to one instance, so values set in one handler stay visible to later
' handlers until they are overwritten. The constructor builds the controls, and Dispose releases
' the component container before handing off to the base form.
Imports System.Data.SqlClient
Imports System.io
Partial Public Class frmKio_AltCli
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls are declared WithEvents so that handler methods can attach to their events through
    ''' Handles clauses, and so that reassigning a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lblCiudad As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents ttbaSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaConsultarClientes As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaConsultarCiudades As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaAltaCiudades As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaConsultarIvas As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaAltaIvas As System.Windows.Forms.ToolBarButton
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtNomPai As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents fraCiudades As System.Windows.Forms.GroupBox
    Friend WithEvents btnCiu As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents btnSiguiente As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ctxtNombre As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents txtRfc As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents mncIvas As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Fields declared with New are created by the field initializers, which run before the
    ''' constructor body. These objects therefore already exist when InitializeComponent runs.
    ''' </summary>
    Dim claExhibeLogo As New claseExhibeLogo
    Dim proProc As New Process
    Dim frmExhibeRfc As New frmKio_2ExhibeRfc
    ''' <summary>
    ''' Each query group gets its own SqlConnection. While a SqlDataReader is open, it keeps its
    ''' connection busy, so separate connections let one reader stay open while another command
    ''' runs.
    ''' </summary>
    Dim cnnBDRfc As New SqlConnection
    Dim cnnBDRfcCli As New SqlConnection
    Dim cnnBDRfcCiudades As New SqlConnection
    Dim cnnBDRfcIvas As New SqlConnection
    Dim cnnBDRfcFolio As New SqlConnection
    Dim cnnBDRFCIva As New SqlConnection

    Dim dapClientes As New SqlDataAdapter
    Dim cmdClientes As New SqlCommand
    ''' <summary>
    ''' Reader fields start as Nothing, because a SqlDataReader can only be obtained from a
    ''' command's ExecuteReader, not constructed. Code must check or assign them before use.
    ''' </summary>
    Dim darClientes As SqlDataReader
    Dim dasClientes As New DataSet
    Dim strClientes As String
    Dim davClientes As New DataView

    Dim dapCli As New SqlDataAdapter
    Dim cmdCli As New SqlCommand
    Dim darCli As SqlDataReader
    Dim dasCli As New DataSet
    Dim strCli As String

    Dim dapCiudades As New SqlDataAdapter
    Dim cmdCiudades As New SqlCommand
    Dim darCiudades As SqlDataReader
    Dim dasCiudades As New DataSet
    Dim davCiudades As New DataView
    Dim strCiudades As String

    Dim dapIvas As New SqlDataAdapter
    Dim cmdIvas As New SqlCommand
    Dim darIvas As SqlDataReader
    Dim dasIvas As New DataSet
    Dim strIvas As String

    Dim strDatos As String
    Dim cmdDatos As New SqlCommand

    Dim dapIva As New SqlDataAdapter
    Dim dasIva As New DataSet
    Dim cmdIva As New SqlCommand
    Dim strIvax As String
    Dim davIva As New DataView
    Dim datIva As New DataTable
    Dim darIva As SqlDataReader

    Dim dapFolioF As New SqlDataAdapter
    Dim cmdFolioF As New SqlCommand
    Dim darFolioF As SqlDataReader
    Dim dasFolioF As New DataSet
    Dim strFolioF As String

    ''' <summary>
    ''' Flags start as False, integers as 0 and strings without an initializer as Nothing, until a
    ''' handler sets them.
    ''' </summary>
    Dim bolFac As Boolean
    Dim bolExisteRegistro As Boolean
    Dim bolExisteCiudad As Boolean
    Dim intMensaje As Integer
    Dim Respuesta As Object
    Dim bolError As Boolean
    Dim intI As Integer
    Dim strTemporal As String
    Dim strGrupo As String
    Dim strCC As String
    Dim strCiu As String
    Dim strEdo As String
    Dim strPai As String
    Dim strPF As String
    Dim strPdf As String
    Dim strAddenda As String
    ''' <summary>
    ''' VB array bounds are inclusive upper indexes, so this array holds 11 entries, indexed 0
    ''' through 10.
    ''' </summary>
    Dim MsgErr(10) As String
    Dim strZfac As String = "ZFACTURA"
    Dim decIva As Decimal
    ''' <summary>
    ''' These fragments begin with a backslash, so they can be appended directly to a base path
    ''' without adding a separator.
    ''' </summary>
    Dim strDirSie As String = "\Sistemas SIERRA"
    Dim strDirFac As String = "\Facturación Rfc\Reps"

    Dim strRfc As String
    Dim strVecDv As String
    Dim strDv As String
    Dim strClave As String
    Dim bolExiste As Boolean
    Dim bolOK As Boolean
    Dim bolExisteCli As Boolean
    Dim intKI As Integer
    Dim intTot As Integer
    Dim intKJ As Integer
    Dim intRes As Integer
    Dim intAddenda As Integer
    Dim strVerSO As Integer

    Dim intNum As Integer
    ''' <summary>
    ''' This array holds 14 entries, indexed 0 through 13.
    ''' </summary>
    Dim intVal(13) As Integer
    Dim strCveCiu As String
    Dim strCLaveIva As String
    Dim strEmail As String
    Dim strEmail1 As String
    Dim strEmail2 As String
    Dim strCurp As String
    Dim strTel As String
    Dim strFax As String

    Dim strFol As String
    Dim strGpo As String
    Dim strAdd As String
    Dim strIva As String

    Dim strFilNombre As String
    Dim strFiltro As String
    Dim strNum As String
    ''' <summary>
    ''' The array stays Nothing until it is assigned, for example from a Process lookup, so its
    ''' length cannot be read before then.
    ''' </summary>
    Dim ProOsk() As Process

    Dim strRfcT As String
    Dim strNomT As String
    Dim strDomT As String
    Dim strColT As String
    Dim strMunT As String
    Dim strCpT As String
    Dim strNumT As String
    Dim strEmaT As String
    Dim intNumIni As Integer

    Dim strCvePrm As String = "0001"
    Dim claRegSeg As New claseRegistraSeguridad

    Dim strCiuX As String
    Dim strEdoX As String
    Dim strPaiX As String

    ''' <summary>
    ''' InitializeComponent creates the controls, sets their properties and wires them to the form.
    ''' Any code that touches a control must run after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose. During finalization (disposing
        ' False), other managed objects may already be gone. The container can be Nothing if no
        ' component was ever added to it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, whatever the flag, so the form's window handle and child
        ' controls are released in both paths.
        MyBase.Dispose(disposing)
    End Sub

End Class
