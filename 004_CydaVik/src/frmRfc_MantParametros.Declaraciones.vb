' Holds the shared state of a Windows Forms maintenance screen: configuration strings, one SQL
' Server connection object per data area, and matched sets of adapters, commands, datasets, tables
' and views that the form's other partial-class code fills and reads. Every field is created by
' its initializer, so these objects exist before the constructor body runs InitializeComponent.
' The constructor and Dispose connect the form to the designer-generated lifecycle.
Imports System.ComponentModel
Imports Melnevan.Unica.General.TypesComunes.Sistema
Imports Sierra.General.Bases.BdSqlServer
Imports Sierra.General.FuncionesArchivos
Imports Sierra.General.Sistema
Imports System.Convert

Partial Public Class frmRfc_MantParametros
    Inherits System.Windows.Forms.Form

    Dim strPrm As String = "0001"
    ''' <summary>
    ''' Both folder fragments start with a backslash, while strFolios below is a bare file name.
    ''' </summary>
    Dim strDirSie As String = "\Sistemas SIERRA"
    Dim strDirRfc As String = "\Facturación Rfc\Reps"
    Dim strFolios As String = "Folios.txt"
    Private claRegSeg As New claseRegistraSeguridad
    Dim proLoc As New System.Diagnostics.Process
    ''' <summary>
    ''' The upper bound of 13 gives 14 elements, indices 0 through 13.
    ''' </summary>
    Dim intVal(13) As Integer

    Dim opfExplorador As New OpenFileDialog
    Dim cnnBDRFC As New SqlClient.SqlConnection
    Dim cnnBDRfcSat As New SqlClient.SqlConnection
    Dim cnnBD As New SqlClient.SqlConnection
    Dim cnnBDRFCconceptos As New SqlClient.SqlConnection
    Dim cnnBDRfcFac As New SqlClient.SqlConnection
    Dim cnnBDRFCcli As New SqlClient.SqlConnection
    Dim cnnBDRFCCiu As New SqlClient.SqlConnection
    Dim cnnBDRFCCon As New SqlClient.SqlConnection
    Dim cnnBDRFCIva As New SqlClient.SqlConnection
    Dim cnnBDRFCCiuXXX As New SqlClient.SqlConnection
    Dim cnnBDRFCConXXX As New SqlClient.SqlConnection
    Dim cnnBDRFCIvaXXX As New SqlClient.SqlConnection
    Dim cnnBDRFCclientes As New SqlClient.SqlConnection
    Dim cnnBDRFCclave As New SqlClient.SqlConnection
    Dim dapParametros As New SqlClient.SqlDataAdapter
    Dim dasParametros As New DataSet
    Dim cmdParametros As New SqlClient.SqlCommand
    Dim cmdDatos As New SqlClient.SqlCommand
    Dim dapBanSat As New SqlClient.SqlDataAdapter
    Dim cmdBanSat As New SqlClient.SqlCommand
    Dim dasBanSat As New DataSet
    Dim davFac As New DataView
    Dim dapFac As New SqlClient.SqlDataAdapter
    Dim dasFac As New DataSet
    Dim datFac As New DataTable
    Dim cmdFac As New SqlClient.SqlCommand
    Dim dapCli As New SqlClient.SqlDataAdapter
    Dim dasCli As New DataSet
    Dim cmdCli As New SqlClient.SqlCommand
    Dim davCli As New DataView
    Dim datCli As New DataTable
    Dim dapCiu As New SqlClient.SqlDataAdapter
    Dim dasCiu As New DataSet
    Dim cmdCiu As New SqlClient.SqlCommand
    Dim davCiu As New DataView
    Dim datCiu As New DataTable
    Dim dapCon As New SqlClient.SqlDataAdapter
    Dim dasCon As New DataSet
    Dim cmdCon As New SqlClient.SqlCommand
    Dim davCon As New DataView
    Dim datCon As New DataTable
    Dim dapIva As New SqlClient.SqlDataAdapter
    Dim dasIva As New DataSet
    Dim cmdIva As New SqlClient.SqlCommand
    Dim davIva As New DataView
    Dim datIva As New DataTable
    Dim dapClientes As New SqlClient.SqlDataAdapter
    Dim cmdClientes As New SqlClient.SqlCommand
    Dim dapFacturas As New SqlClient.SqlDataAdapter
    Dim dasFacturas As New DataSet
    Dim cmdFacturas As New SqlClient.SqlCommand
    Dim dapConceptos As New SqlClient.SqlDataAdapter
    Dim dasConceptos As New DataSet
    Dim cmdConceptos As New SqlClient.SqlCommand

    ''' <summary>
    ''' The upper bound of 10 gives 11 slots, indices 0 through 10.
    ''' </summary>
    Dim MsgErr(10) As String

    ''' <summary>
    ''' This initializer builds a second form instance each time this form is constructed.
    ''' </summary>
    Dim frmCalculando As New frmRfc_Calculando
    ''' <summary>
    ''' Held as text rather than a number, starting at "0".
    ''' </summary>
    Dim mVecRepCxc As String = "0"


    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed cleanup of the designer container runs only when disposing is True and
        ' components was created; otherwise only the base Form's Dispose runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
