' Declares a partial Windows Forms form class: the designer controls, the database connections,
' data adapters, datasets and readers, and the scalar fields that the rest of the class shares as
' form-level state. Every field is created or left Nothing when the form is constructed, and none
' is opened or filled here. The constructor builds the controls through InitializeComponent.
' Dispose releases the designer component container before handing off to the base form.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Management
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Imports ZipForge
Imports dllActualizaBDRfc.Actualiza
Imports dllActualizaSsDat.ActualizaDatos
Imports dllActualizaSsKey.ActualizaKey
Imports dllInstServSierra.InstSer
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports zxing
Imports zxing.common

Partial Public Class frmKio_AltaClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for designer-created components; Dispose releases it only when disposing is True
    ''' and it has been assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls, and Friend makes
    ''' them reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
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
    Friend WithEvents Cvex As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents CiuX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents btnGrabarCiu As System.Windows.Forms.Button
    Friend WithEvents btnCanc As System.Windows.Forms.Button
    Friend WithEvents picMsg5 As System.Windows.Forms.PictureBox
    Friend WithEvents txtNomPai As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents fraCiudades As System.Windows.Forms.GroupBox
    Friend WithEvents btnCiu As System.Windows.Forms.Button
    Friend WithEvents mncIvas As System.Windows.Forms.MenuItem

    'Instancia de la clase exhibe logo
    Dim claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' The Process object is created with the form but is neither configured nor started here.
    ''' </summary>
    Dim proProc As New Process
    ''' <summary>
    ''' Each connection is a separate object, created closed and with no connection string, so each
    ''' one must be configured and opened before use.
    ''' </summary>
    Dim cnnBDRfc As New SqlConnection
    Dim cnnBDRfcCli As New SqlConnection
    Dim cnnBDRfcCiudades As New SqlConnection
    Dim cnnBDRfcIvas As New SqlConnection
    Dim cnnBDRfcFolio As New SqlConnection
    Dim cnnBDRFCIva As New SqlConnection
    '________________________________________________
    'Variables para los datos del cliente
    Dim dapClientes As New SqlDataAdapter
    Dim cmdClientes As New SqlCommand
    ''' <summary>
    ''' Reader fields stay Nothing until assigned, and an open reader keeps its connection busy
    ''' until it is closed.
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

    ''' <summary>
    ''' Class-level Dim fields are Private, so only this class's members share them.
    ''' </summary>
    Dim strDatos As String
    Dim cmdDatos As New SqlCommand
    '____________________________________________________________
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
    Dim bolFac As Boolean
    Dim bolExisteRegistro As Boolean
    Dim bolExisteCiudad As Boolean
    Dim intMensaje As Integer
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
    ''' An upper bound of 10 gives 11 elements, indexed 0 through 10.
    ''' </summary>
    Dim MsgErr(10) As String
    ''' <summary>
    ''' This field and the two folder fragments below start with fixed values, while the other
    ''' strings start as Nothing.
    ''' </summary>
    Dim strZfac As String = "ZFACTURA"
    Dim decIva As Decimal
    ''' <summary>
    ''' Both fragments begin with a backslash, so each can be appended directly to a path that has
    ''' no trailing separator.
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
    ''' <summary>
    ''' Despite its prefix, this field is an Integer and starts at 0.
    ''' </summary>
    Dim strVerSO As Integer
    ''' <summary>
    ''' An upper bound of 13 gives 14 elements, indexed 0 through 13.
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
    ''' <summary>
    ''' The array is declared without a size and remains Nothing until an array of Process objects
    ''' is assigned to it.
    ''' </summary>
    Dim ProOsk() As Process
    'Variables para Ciudades
    Dim strCiuX As String
    Dim strEdoX As String
    Dim strPaiX As String
    ''' <summary>
    ''' This helper instance is created with the form, so it exists before any event runs.
    ''' </summary>
    Dim claRegSeg As New claseRegistraSeguridad

    ''' <summary>
    ''' InitializeComponent must run first, because every control field above is Nothing until it
    ''' creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components.Dispose is never called on Nothing. Managed
        ' components are released only on the explicit disposing path, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs on every path, whether disposing is True or False.
        MyBase.Dispose(disposing)
    End Sub
End Class
