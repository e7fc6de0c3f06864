' Declares the instance state of the frmRfc_FacturaStandard form: SQL Server connections,
' per-query groups of command, adapter, dataset, view and table objects, XML documents, a zip
' component, fixed file and folder names, and working arrays. Every field is created by its
' initializer as the form is built, so all methods of the class share the same objects. The
' constructor builds the designer controls, and Dispose releases the components container before
' handing off to the base form.
Imports System.Data.SqlClient

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created along with the form, so each new invoice form also constructs one frmRfc_Enviando
    ''' instance.
    ''' </summary>
    Dim frmEnviando As New frmRfc_Enviando
    Dim claImpTxt As New claseImporteAtexto()
    Dim claRedondeo As New claseRedondeo()

    'REPORTES PARA IMPRIMIR FACTURA
    Dim proProc As New Process

    ''' <summary>
    ''' These connections are created without a connection string, and SqlConnection needs one
    ''' before Open. Separate objects let queries use their own connections, because one
    ''' SqlConnection without MARS cannot run a second command while a data reader is open on it.
    ''' </summary>
    Dim cnnBD As New SqlConnection
    Dim cnnBDFacPdv As New SqlConnection, cnnBDRFC As New SqlConnection, cnnBDCxc As New SqlConnection
    Dim cnnBDRFCAnt As New SqlConnection, cnnBDPdv As New SqlConnection, cnnBDQue As New SqlConnection
    Dim cnnBDRFCSum As New SqlConnection, cnnBDRfcFec As New SqlConnection, cnnBDRFCcli As New SqlConnection
    Dim cnnBDRfcFeFol As New SqlConnection, cnnBDRFCciudad As New SqlConnection, cnnBDRFCiva As New SqlConnection
    Dim cnnBDRFCfolio As New SqlConnection, cnnBDRFCRef As New SqlConnection
    Dim cnnBDRFCfactura As New SqlConnection, cnnBDRFCfactura2 As New SqlConnection, cnnBDCveSat As New SqlConnection, cnnBDUniSat As New SqlConnection
    Dim cnnBDCdxG As New SqlConnection, cnnBDCdx2 As New SqlConnection, cnnBDCdx5 As New SqlConnection, cnnBDCdxFG As New SqlConnection
    Dim cnnBDRFCEve As New SqlConnection, cnnBDCta As New SqlConnection
    Dim cnnBDCdx As New SqlConnection, cnnBDPag As New SqlConnection, cnnBDDsc As New SqlConnection
    Dim cnnBDPro As New SqlConnection, cnnBDMpa As New SqlConnection, cnnBDCtaP As New SqlConnection

    ''' <summary>
    ''' Each line groups a command, adapter, dataset, view and table under one suffix, so all the
    ''' objects for one query can be found by that suffix.
    ''' </summary>
    Dim cmdCta As New SqlCommand, dapCta As New SqlDataAdapter, dasCta As New DataSet, davCta As New DataView, datCta As New DataTable
    Dim cmdCxc As New SqlCommand, dapCxc As New SqlDataAdapter, dasCxc As New DataSet, davCxc As New DataView, datCxc As New DataTable
    Dim cmdPdv As New SqlCommand, dapPdv As New SqlDataAdapter, dasPdv As New DataSet, davPdv As New DataView, datPdv As New DataTable
    Dim cmdPag As New SqlCommand, dapPag As New SqlDataAdapter, dasPag As New DataSet, davPag As New DataView, datPag As New DataTable
    Dim cmdDsc As New SqlCommand, dapDsc As New SqlDataAdapter, dasDsc As New DataSet, davDsc As New DataView, datDsc As New DataTable
    Dim cmdPro As New SqlCommand, dapPro As New SqlDataAdapter, dasPro As New DataSet, davPro As New DataView, datPro As New DataTable
    Dim cmdMpa As New SqlCommand, dapMpa As New SqlDataAdapter, dasMpa As New DataSet, davMpa As New DataView, datMpa As New DataTable
    Dim dapEve As New SqlDataAdapter, dasEve As New DataSet, cmdEve As New SqlCommand
    Dim davEve As New DataView, datEve As New DataTable
    Dim cmdDatos As New SqlCommand, dapDatos As New SqlDataAdapter, dasDatos As New DataSet, davDatos As New DataView, datDatos As New DataTable

    Dim dapCveS As New SqlDataAdapter, cmdCveS As New SqlCommand
    Dim dapUniS As New SqlDataAdapter, cmdUniS As New SqlCommand

    Dim dapCli As New SqlDataAdapter, dasCli As New DataSet, cmdCli As New SqlCommand
    Dim davCli As New DataView, datCli As New DataTable

    Dim dapQue As New SqlDataAdapter, dasQue As New DataSet, cmdQue As New SqlCommand
    Dim davQue As New DataView, datQue As New DataTable

    Dim dapClientes As New SqlDataAdapter, cmdClientes As New SqlCommand
    Dim cmdSum As New SqlCommand, dapSum As New SqlDataAdapter, dasSum As New DataSet, davSum As New DataView, datSum As New DataTable

    Dim dapIns As New SqlDataAdapter, cmdIns As New SqlCommand, dasIns As New DataSet
    Dim dapCiudades As New SqlDataAdapter, cmdCiudades As New SqlCommand
    Dim dapFolFe As New SqlDataAdapter, cmdFolFe As New SqlCommand, dasFolFe As New DataSet
    Dim cmdFec As New SqlCommand
    Dim dapIvas As New SqlDataAdapter, cmdIvas As New SqlCommand

    Dim dapParametros As New SqlDataAdapter, cmdParametros As New SqlCommand 'Parámetros de Facturación
    Dim dapFacturas As New SqlDataAdapter, dasFacturas As New DataSet, cmdFacturas As New SqlCommand
    Dim dapFactura As New SqlDataAdapter, cmdFactura As New SqlCommand, dasFactura As New DataSet, davFactura As New DataView
    Dim dapFactura2 As New SqlDataAdapter, cmdFactura2 As New SqlCommand, dasFactura2 As New DataSet, davFactura2 As New DataView
    Dim dapFolioF As New SqlDataAdapter, cmdFolioF As New SqlCommand, dasFolioF As New DataSet, davFolioF As New DataView
    Dim dapFacPdv As New SqlDataAdapter, cmdFacPdv As New SqlCommand, davFacPdv As New DataView, dasFacPdv As New DataSet
    Dim dapCardex As New SqlDataAdapter, dasCardex As New DataSet, cmdCardex As New SqlCommand, davCardex As New DataView, datCardex As New DataTable
    Dim dapCdxG As New SqlDataAdapter, dasCdxG As New DataSet, cmdCdxG As New SqlCommand, davCdxG As New DataView, datCdxG As New DataTable
    Dim dapCdx As New SqlDataAdapter, dasCdx As New DataSet, cmdCdx As New SqlCommand, davCdx As New DataView, datCdx As New DataTable
    Dim dapCdx2 As New SqlDataAdapter, dasCdx2 As New DataSet, cmdCdx2 As New SqlCommand, davCdx2 As New DataView, datCdx2 As New DataTable
    Dim dapCdx5 As New SqlDataAdapter, dasCdx5 As New DataSet, cmdCdx5 As New SqlCommand, davCdx5 As New DataView, datCdx5 As New DataTable
    Dim dapCdxFG As New SqlDataAdapter, dasCdxFG As New DataSet, cmdCdxFG As New SqlCommand, davCdxFG As New DataView, datCdxFG As New DataTable
    Dim dapConceptos As New SqlDataAdapter, cmdConceptos As New SqlCommand
    ''' <summary>
    ''' Holds the text of an EXEC statement for dbo.FolioRfc and is declared beside cmdFolio; the
    ''' next line pairs dbo.FolioRef with cmdRef the same way.
    ''' </summary>
    Dim strIncFolio As String = "EXEC dbo.FolioRfc", cmdFolio As New SqlCommand
    Dim strIncRef As String = "EXEC dbo.FolioRef", cmdRef As New SqlCommand

    ''' <summary>
    ''' A VB array bound is the last index, so MsgErr has 11 slots, indices 0 through 10.
    ''' </summary>
    Dim MsgErr(10) As String
    Dim strStatusFactura As String = "1"
    Dim strPrm As String = "0001", decRetIsr As Decimal = 0, decRetIva As Decimal = 0
    ''' <summary>
    ''' These codes are kept as strings, so comparisons and concatenation treat them as text, not
    ''' numbers.
    ''' </summary>
    Dim strNumSiva As String = "7000", strProp As String = "8000", strNum As String = "9000"
    ''' <summary>
    ''' Ped, Fec and Adu each have 101 slots (0 to 100), and intVal has 14 (0 to 13).
    ''' </summary>
    Dim Ped(100) As String, Fec(100) As String, Adu(100) As String, intVal(13) As Integer
    Dim proLoc As New System.Diagnostics.Process
    ''' <summary>
    ''' Each folder fragment begins with a backslash, so it forms a valid path only when appended to
    ''' a root without a trailing backslash, such as the two-character drive prefix used for
    ''' strPathDocs.
    ''' </summary>
    Dim strDirSie As String = "\Sistemas SIERRA"
    Dim strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"
    Dim strDirFac As String = "\Facturación Rfc\Reps"
    Dim strDirCfdi As String = "\Facturación Rfc\Cfdi"
    Dim strBKaaaammdd As String = "BKaaaammdd.zip", strOrder1 As String = "order1.que"

    Dim bLoad As Boolean = True
    Dim claRegSeg As New claseRegistraSeguridad()
#Region "Datos para agregar con facturas electrónicas"
    Dim strCveEmi As String = "0001"
    ''' <summary>
    ''' With As New in VB, each name in the list gets its own instance, so doc and tim are two
    ''' separate XmlDocument objects.
    ''' </summary>
    Dim doc, tim As New Xml.XmlDocument
    ''' <summary>
    ''' Passing False makes this encoding write no byte-order mark when it produces output.
    ''' </summary>
    Dim UTF8withoutBOM As New System.Text.UTF8Encoding(False)
    Public validSchema As Boolean = True
    Dim ineComplemento As New Xml.XmlDocument

    Private xmlCompleto As New Xml.XmlDocument
    Private xmlCFDI As New Xml.XmlDocument

    Public opfExplorador As New OpenFileDialog

    Private strPosb As String = "POS-B"
    Private strPosbxxx As String = "POS-B.XXX"
    Private strSales As String = "SALES"
    Private strSalesxxx As String = "SALES.XXX"
    Private strPluToCsv As String = "PLUtoCSV.csv"
    ''' <summary>
    ''' Takes the first two characters of the working directory at construction time. For "C:\Apps"
    ''' this gives "C:" and the path "C:\SierraDocs". A later change of directory does not update it.
    ''' A UNC working directory yields "\\" instead of a drive letter.
    ''' </summary>
    Dim strPathDocs As String = Mid(CurDir(), 1, 2) + "\SierraDocs"
    ''' <summary>
    ''' A ComponentAce ZipForge instance that the form holds for its whole lifetime.
    ''' </summary>
    Dim ZipForge1 As New ComponentAce.Compression.ZipForge.ZipForge
    ''' <summary>
    ''' Public array of six slots, indices 0 through 5.
    ''' </summary>
    Public strIneId(5) As String
    Public CFDICompleto As New Xml.XmlDocument, CFDITimbrado As New Xml.XmlDocument
    Public okValida As Boolean = False
#End Region
    Dim intMaxMnu As Integer = 1 'Número de opciones en la barra de menu
    ''' <summary>
    ''' Two slots, indices 0 and 1.
    ''' </summary>
    Dim ctrlMenu(1) As ToolStripMenuItem


    Dim intStatus As Integer = 0 '0=Se inicializa el Status en Cero

    Dim dapCtaP As New SqlDataAdapter, cmdCtaP As New SqlCommand, dasCtaP As New DataSet, davCtaP As New DataView, datCtaP As New DataTable
#Region "Campos para tipos de cliente para facturar"
    ''' <summary>
    ''' drDataRow starts as Nothing and dtTkt as an empty table with no columns, so neither holds
    ''' data until something is assigned or loaded.
    ''' </summary>
    Dim drDataRow As DataRow = Nothing, dtTkt As New DataTable, bolRel04 As Boolean = False
#End Region
    Dim strCajero As String = String.Empty

    ''' <summary>
    ''' VB runs all field initializers before this body, so every connection, adapter and document
    ''' above already exists when InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so managed components are released
        ' only on that path; components stays Nothing when the designer added none.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called outside the If so the base form releases its own resources on both the explicit
        ' and the finalizer path.
        MyBase.Dispose(disposing)
    End Sub

End Class
