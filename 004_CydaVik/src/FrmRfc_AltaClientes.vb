' Windows Forms class holding the controls and shared state for a client entry form. It opens a
' separate SQL connection for each data area (BanSat, Clientes, Cli, Ciudades, Ivas, FolioF), and
' gives each area its own adapter, command, reader, dataset and query text. The constructor builds
' the controls. Dispose releases the designer container before the base form.
Imports System.Data.SqlClient

Partial Public Class FrmRfc_AltaClientes
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets this class bind these controls' events with Handles clauses, and assigning a
    ''' new control to the field rebinds those handlers to it.
    ''' </summary>
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lblCiudad As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblIva As System.Windows.Forms.Label
    ''' <summary>
    ''' ctxtNombre is a clase_TextBoxStringNup while the other text fields are clase_TextBoxString,
    ''' so code that loops over or casts these fields together must allow for both types.
    ''' </summary>
    Friend WithEvents ctxtNombre As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents ctxtDomicilio As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtColonia As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtClaveCiudad As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtCp As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtTelefono As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtFax As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtEmail As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtCurp As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtFolio As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtClaveIva As ControlTextBoxString.clase_TextBoxString

    Dim proProc As New Process
    ''' <summary>
    ''' Each area has its own connection because, without MARS, a SqlConnection allows only one open
    ''' data reader at a time, so one area's reader can stay open while another area queries.
    ''' </summary>
    Dim cnnBDRfc As New SqlConnection
    Dim cnnBDRfcSat As New SqlConnection
    Dim cnnBDRfcCli As New SqlConnection
    Dim cnnBDRfcCiudades As New SqlConnection
    Dim cnnBDRfcIvas As New SqlConnection
    Dim cnnBDRfcFolio As New SqlConnection

    Dim dapBanSat As New SqlDataAdapter
    Dim cmdBanSat As New SqlCommand
    ''' <summary>
    ''' The reader is declared without New and stays Nothing until a command's ExecuteReader assigns
    ''' it.
    ''' </summary>
    Dim darBanSat As SqlDataReader
    Dim dasBanSat As New DataSet
    Dim strBanSat As String

    Dim dapClientes As New SqlDataAdapter
    Dim cmdClientes As New SqlCommand
    Dim darClientes As SqlDataReader
    Dim dasClientes As New DataSet
    Dim strClientes As String

    Dim dapCli As New SqlDataAdapter
    Dim cmdCli As New SqlCommand
    Dim darCli As SqlDataReader
    Dim dasCli As New DataSet
    Dim strCli As String

    Dim dapCiudades As New SqlDataAdapter
    Dim cmdCiudades As New SqlCommand
    Dim darCiudades As SqlDataReader
    Dim dasCiudades As New DataSet
    Dim strCiudades As String

    Dim dapIvas As New SqlDataAdapter
    Dim cmdIvas As New SqlCommand
    Dim darIvas As SqlDataReader
    Dim dasIvas As New DataSet
    Dim strIvas As String

    Dim strDatos As String
    Dim cmdDatos As New SqlCommand

    Dim dapFolioF As New SqlDataAdapter
    Dim cmdFolioF As New SqlCommand
    Dim darFolioF As SqlDataReader
    Dim dasFolioF As New DataSet
    Dim strFolioF As String

    ''' <summary>
    ''' VB fields start at their defaults, so these Booleans are False, the Integers 0 and the
    ''' Strings Nothing until assigned.
    ''' </summary>
    Dim bolFac, bolExisteRegistro, bolExisteCiudad, bolError As Boolean
    Dim intMensaje, intI, intKI, intTot, intKJ, intRes, intAddenda, intRegFis, intNomTim As Integer
    Dim Respuesta As Object
    Dim strTemporal, strGrupo, strCC, strCiu, strEdo, strPai, strPF, strPdf, strAddenda, strFacSem As String
    ''' <summary>
    ''' A VB array size gives the upper bound, so MsgErr has 11 slots, indexed 0 to 10.
    ''' </summary>
    Dim MsgErr(10) As String
    Dim strZfac As String = "ZFACTURA"
    Dim decIva As Decimal
    ''' <summary>
    ''' Both paths begin with a backslash, so they are suffixes to be appended to a base directory.
    ''' </summary>
    Dim strDirSie As String = "\Sistemas SIERRA"
    Dim strDirFac As String = "\Facturación Rfc\Reps"

    Dim strRfc As String
    Dim strVecDv As String
    Dim strDv As String
    Dim strClave As String
    Dim bolExiste, bolOK, bolExisteCli, bolExisteBanSat As Boolean

    ''' <summary>
    ''' intVal has 14 elements, indexed 0 to 13.
    ''' </summary>
    Dim intVal(13) As Integer
    Dim strCiuX, strEdoX, strPaiX, strCta, strCiu000 As String
    Dim strCiudadX As String
    Dim strBcoSat, strTaxId As String
    Dim strPaiSat As String
    Dim strRegFis As String
    Dim strNomTim As String
    Dim strCre As String

    Dim bolFacCredRang As Boolean = False
    Dim bolGrabarOk As Boolean = False
    ''' <summary>
    ''' Both helper objects are created with the form, so each form instance gets its own.
    ''' </summary>
    Dim datosCliCre As New DatosClienteCredito
    Dim claRegSeg As New claseRegistraSeguridad

    ''' <summary>
    ''' Field initializers with New run before this body, and InitializeComponent must run before
    ''' any control field is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from a finalizer, and managed objects must not be touched
        ' then. components stays Nothing when no designer component needed a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed last, so it releases its window handle after the child
        ' components are freed.
        MyBase.Dispose(disposing)
    End Sub

End Class
