Imports System.Environment

''' <summary>
''' Ventana de reportes del kiosco. Llena el reporte que pide modRep con las filas de modDataView y
''' los valores del módulo: 1 y 15 catálogo de clientes, 3 factura, 14 factura electrónica (CFDI).
''' La factura se guarda en PDF en mPathPdf para el correo; si modExhibeFactura es "1" se muestra en
''' pantalla, si no se imprime y la ventana se cierra sola.
''' </summary>
Partial Public Class frmKio_ImpReportes
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' A new ReportDocument is assigned on every ExhibeReporte call, so parameters set for an
    ''' earlier report do not carry into the next one; Exportar_Pdf works on whatever document this
    ''' field holds at that moment.
    ''' </summary>
    Dim cyrReporte As CrystalDecisions.CrystalReports.Engine.ReportDocument

    ''' <summary>
    ''' davCdx receives modDataView and datTabla is the copy built from it that becomes the report's
    ''' data source; intI is only the loop index of Convierte_DataView_en_Tabla.
    ''' </summary>
    Dim davCdx As New DataView
    Dim datTabla As New DataTable
    Dim intI As Integer

    ''' <summary>
    ''' Report paths are built as strPF &amp; strDirSie &amp; strDirRfc &amp; file name, so with
    ''' strPF "C:\Program Files (x86)" the clients report is "C:\Program Files (x86)\Sistemas
    ''' SIERRA\Facturación Rfc\Reps\cyrRepClientes.rpt".
    ''' </summary>
    Dim strPF As String
    Dim strDirSie As String = "\Sistemas SIERRA"
    Dim strDirRfc As String = "\Facturación Rfc\Reps"
    ''' <summary>
    ''' strFactura holds the path of the .rpt file for every report type, strFolio the folio with
    ''' leading zeros removed, and strNombre the PDF file name.
    ''' </summary>
    Dim strFactura As String
    Dim strFolio As String
    Dim strNombre As String

    Private Sub frmKio_ImpReportes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only the exact value "AMD64" selects programfiles(x86); any other architecture value
        ' falls back to programfiles.
        strPF = GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = GetEnvironmentVariable("programfiles")
        End If

        ' For an invoice that is not displayed, ExhibeReporte may already have called Close; the
        ' resize and centering below still run after it returns.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ExhibeReporte()
        System.Windows.Forms.Cursor.Current = Cursors.Default

        Dim FrmRatio As New claseResizeForm
        FrmRatio.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()

    End Sub

    Private Sub ExhibeReporte()

        cyrReporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument

        ' Any modRep other than 1, 15, 3 or 14 matches no Case, so no report is loaded and the
        ' viewer stays empty.
        Select Case modRep
            '*************** REPORTE DE CLIENTES  ***************
            Case 1, 15
                Try
                    ' The view is copied into a table so the report receives only the rows the
                    ' view exposes, in the view's order, with its filter and sort applied.
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    If modRep = 1 Then
                        strFactura = strPF & strDirSie & strDirRfc & "\cyrRepClientes.rpt"
                    Else
                        strFactura = strPF & strDirSie & strDirRfc & "\cyrRepClientes2.rpt"
                    End If
                    cyrReporte.Load(strFactura)
                    cyrReporte.SetDataSource(datTabla)
                    cyrReporte.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '*************** REPORTE DE FACTURA    ***************
            Case 3, 14
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    If modRep = 3 Then
                        ' The file name carries modVersionFactura, e.g. a version "33" gives
                        ' Factura33.rpt for modRep 3 and cyrCfdiS33.rpt for modRep 14.
                        strFactura = strPF & strDirSie & strDirRfc & "\Factura" & modVersionFactura & ".rpt"
                    Else
                        strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiS" & modVersionFactura & ".rpt"
                    End If
                    cyrReporte.Load(strFactura)
                    cyrReporte.SetDataSource(datTabla)
                    cyrReporte.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte.SetParameterValue("ImporteTexto", modImpTxt)
                    cyrReporte.SetParameterValue("Mensaje", modMensaje)
                    If modRep = 14 Then
                        ' CInt strips spaces and leading zeros and StrDup pads back to eight
                        ' digits: " 0042" gives "42" and then "00000042". A non-numeric folio, or
                        ' one longer than eight digits (negative StrDup count), throws and lands
                        ' in the Catch below.
                        strFolio = CInt(mFeFol.Trim).ToString
                        cyrReporte.SetParameterValue("FeFolio", StrDup(8 - Len(strFolio.Trim), "0") & strFolio)
                        cyrReporte.SetParameterValue("FeSerie", mFeSer)
                        cyrReporte.SetParameterValue("mMail", mMail)
                        cyrReporte.SetParameterValue("CveCli", mCliCve)
                        cyrReporte.SetParameterValue("TipoComprobante", mTipoDeComprobante)
                        cyrReporte.SetParameterValue("RfcPac", mRfcPac)
                        cyrReporte.SetParameterValue("TipRel", mTipRel)
                        cyrReporte.SetParameterValue("UuidRel", mUUidRel)
                        cyrReporte.SetParameterValue("TimbradoPor", "Timbrado por " & mNomPac)
                        cyrReporte.SetParameterValue("RegFis", mRegFisEmpNom)
                        cyrReporte.SetParameterValue("ForPag", mForPag)
                        cyrReporte.SetParameterValue("MetPag", mMetPagDes)
                        cyrReporte.SetParameterValue("CtaPag", mCtaPag)
                        cyrReporte.SetParameterValue("Descuento", mdecDsc)
                    End If
                    ' The PDF is written before the display-or-print choice, so it exists either
                    ' way; Exportar_Pdf hides its own errors, so a failed export never stops
                    ' printing.
                    Exportar_Pdf()
                    If modExhibeFactura = "1" Then
                        Me.CrystalReportViewer1.ReportSource = cyrReporte
                        Me.CrystalReportViewer1.Zoom(1)
                    Else
                        ' Sin exhibir, la factura se imprime y la ventana se cierra; el envío sólo
                        ' por correo de frmKio_5Imprimir (mstrImpNot "0") no imprime.
                        If mstrImpNot <> "0" Then
                            ' One copy, not collated; start and end page 0 print all pages.
                            cyrReporte.PrintToPrinter(1, False, 0, 0)
                        End If
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

        End Select

    End Sub

    ''' <summary>
    ''' Guarda la factura en PDF como mPathPdf &amp; serie, folio, fecha y cliente, el mismo nombre
    ''' que lleva su XML; es el archivo que adjuntan Enviar_Email y Enviar_EmailPdf.
    ''' </summary>
    Private Sub Exportar_Pdf()

        Try
            Dim destinationdisk As New CrystalDecisions.Shared.DiskFileDestinationOptions
            Dim RTFFormatOptions As New CrystalDecisions.Shared.PdfRtfWordFormatOptions
            Dim export As CrystalDecisions.Shared.ExportOptions

            ' Serie and invoice number are joined with no separator, then a space, the date text,
            ' a space and the customer; mPathPdf must end in a backslash because nothing is
            ' inserted before the name.
            strNombre = mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"
            ' CreateDirectory does nothing when the folder exists and also creates any missing
            ' parent folders.
            System.IO.Directory.CreateDirectory(mPathPdf)
            destinationdisk.DiskFileName = mPathPdf & strNombre

            export = cyrReporte.ExportOptions
            With export
                .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                .ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                .DestinationOptions = destinationdisk
                .FormatOptions = RTFFormatOptions
            End With
            ' Any failure here is swallowed by the empty Catch, so the caller gets no error and no
            ' new PDF is left at that path.
            cyrReporte.Export()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Convierte_DataView_en_Tabla()

        ' Clone copies only the schema, with no rows; ImportRow then copies each row the view
        ' exposes. An empty view yields a table with columns and no rows.
        datTabla = davCdx.Table.Clone

        For intI = 0 To davCdx.Count - 1
            datTabla.ImportRow(davCdx.Item(intI).Row)
        Next
    End Sub

End Class
