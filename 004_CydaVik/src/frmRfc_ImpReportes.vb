' Shows one of many Crystal Reports in CrystalReportViewer1, chosen by modRep when the form loads;
' for invoices it can also print the report or export it to PDF. Callers must set modRep,
' modDataView and the mod- and m-prefixed values before showing the form, because Load works out
' the Program Files root into strPF and then runs ExhibeReporte at once. Most cases copy the
' visible rows of modDataView into datTabla, bind that table, fill named report parameters and
' hand the report to the viewer. Cases 3, 10, 11 and 14 instead load a .rpt file from a folder
' under strPF. Cases 3 and 14 may print or write a PDF through Crear_Pdf and close the form
' themselves.
Imports System.Environment

Partial Public Class frmRfc_ImpReportes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run here, before Load, because ExhibeReporte and ConfiguraReporte
    ''' use CrystalReportViewer1, which that call creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The typed report objects are built together with the form, and each case reuses its own
    ''' instance. Loading the form again gives fresh instances, so parameter values never carry over
    ''' from one showing to the next.
    ''' </summary>
    Dim cyrReporte1 As New cyrRepClientes
    Dim cyrReporte2 As New cyrRepConceptos
    ''' <summary>
    ''' cyrReporte3 is an untyped ReportDocument with no layout until case 3 calls Load with a path
    ''' built from strPF, strDirSie, strDirRfc and modVersionFactura. This lets the invoice layout
    ''' be swapped on disk without rebuilding the program.
    ''' </summary>
    Dim cyrReporte3 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Dim cyrReporte4 As New cyrRepCiudades
    Dim cyrReporte5 As New cyrRepIvas
    Dim cyrReporte6 As New cyrRepFacAnual
    Dim cyrReporte8 As New cyrRepFacResumen
    Dim cyrReporte9 As New cyrRepFacResumenHM
    ''' <summary>
    ''' cyrReporte10 and cyrReporte11 are also loaded from .rpt files at run time, in cases 10 and
    ''' 11. Their file names end in HA and HM.
    ''' </summary>
    Dim cyrReporte10 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Dim cyrReporte11 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Dim cyrReporte12 As New cyrRepFactDetalleHM
    Dim cyrReporte13 As New cyrFeFolios
    ''' <summary>
    ''' cyrReporte14 gets its layout from the file whose path case 14 picks. Crear_Pdf then exports
    ''' that same object, so both must act on one loaded instance.
    ''' </summary>
    Dim cyrReporte14 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Dim cyrReporte15 As New cyrRepClientes2
    Dim cyrReporte16 As New cyrFeInfMes
    Dim cyrReporte17 As New cyrRepFacDetalleExp
    Dim cyrReporte18 As New cyrEnvios
    Dim cyrReporte19 As New cyrFactConceptos
    Dim cyrReporte20 As New cyrFactConceptos2
    Dim cyrReporte21 As New cyrAudFac
    Dim cyrReporte22 As New cyrRecPag
    Dim cyrReporte23 As New cyrFacEnPar
    Dim cyrReporte24 As New cyrEventos
    Dim cyrReporte25 As New cyrAudFacSat
    Dim cyrReporte26 As New cyrAudFac2
    Dim cyrReporte27 As New cyrAudFac2b
    ''' <summary>
    ''' Cases 28 and 29 replace these two instances with new ones before use, so the objects created
    ''' here are not the ones shown.
    ''' </summary>
    Dim cyrReporte28 As New cyrRepDetalleImpuestos
    Dim cyrReporte29 As New cyrRepDetalleUuid
    Dim cyrReporte90 As New cyrRepSeguridad
    Dim cyrReporte91 As New cyrRepUsuarios

    Dim cnnBDRFC As New SqlClient.SqlConnection
    Dim dapFactura As New SqlClient.SqlDataAdapter
    Dim dasFactura As New DataSet
    Dim datFactura As New DataTable
    Dim strFactura As String
    Dim dapCardex As New SqlClient.SqlDataAdapter
    Dim dasCardex As New DataSet
    Dim datCardex As New DataTable
    Dim strCardex As String

    ''' <summary>
    ''' davCdx is how ExhibeReporte passes input to Convierte_DataView_en_Tabla. A case must assign
    ''' it before the call, because the conversion reads only this field.
    ''' </summary>
    Dim davCdx As New DataView
    ''' <summary>
    ''' datTabla receives the copied rows. It is rebuilt on each conversion or ToTable call, so the
    ''' report bound to it sees the rows of the current call only.
    ''' </summary>
    Dim datTabla As New DataTable
    Dim datTabla2 As New DataTable
    Dim datTabla3 As New DataTable

    ''' <summary>
    ''' intI is the loop counter in Convierte_DataView_en_Tabla.
    ''' </summary>
    Dim intI As Integer
    Dim strMon As String

    ''' <summary>
    ''' Invoice layout paths are joined as strPF &amp; strDirSie &amp; strDirRfc &amp; file name
    ''' &amp; modVersionFactura &amp; ".rpt". For example, with modVersionFactura "33", case 3 loads
    ''' "...\Reps\Factura33.rpt" under the Program Files root held in strPF.
    ''' </summary>
    Dim strDirSie As String = "\Sistemas SIERRA"
    Dim strDirFac As String = "\Facturación\Reps"

    Dim frmImprimiendo As New Imprimiendo
    ''' <summary>
    ''' strPF holds the Program Files root chosen in Load. It has to be set before ExhibeReporte
    ''' runs, or the built invoice paths lose their leading folder.
    ''' </summary>
    Dim strPF As String
    ''' <summary>
    ''' strFacturaRep is the .rpt path that cases 10 and 11 build before calling Load.
    ''' </summary>
    Dim strFacturaRep As String
    ''' <summary>
    ''' In case 14, strFolio is mFeFol turned into an integer and back to text, so any leading zeros
    ''' or spaces are gone before it is padded again to eight digits.
    ''' </summary>
    Dim strFolio As String
    ''' <summary>
    ''' strCliRfc is the customer RFC text given to the Rfc parameter. For one literal RFC value it
    ''' carries extra tax ID and country text.
    ''' </summary>
    Dim strCliRfc As String
    Dim strDirRfc As String = "\Facturación Rfc\Reps"
    Dim NombreEmpresa As RegEmpresa

    ''' <summary>
    ''' strNombre is the PDF file name that Crear_Pdf builds, without its folder.
    ''' </summary>
    Dim strNombre As String

    ''' <summary>
    ''' Load sets strPF first, builds and shows the report, and only then resizes, centers and sets
    ''' the icon. ExhibeReporte may already have closed the form on print-only or PDF-only paths.
    ''' </summary>
    Private Sub frmCnt_ImpReportes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' When mMet is 2 the window starts minimized. In case 14 the same value makes the form
        ' close after the PDF is created.
        If mMet = 2 Then
            Me.WindowState = FormWindowState.Minimized
        End If
        ' On an AMD64 processor architecture the 32-bit Program Files folder, programfiles(x86),
        ' is used; on any other value the plain programfiles variable is read. All .rpt lookups
        ' depend on this choice.
        strPF = GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = GetEnvironmentVariable("programfiles")
        End If

        ' The wait cursor covers report loading and data binding, which run on the UI thread
        ' inside ExhibeReporte.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' This call must come after strPF is set, because cases 3, 10, 11 and 14 join strPF into
        ' the path of the .rpt file they load.
        ExhibeReporte()
        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' Resizing happens after the report is bound, scaling the form to the values mWidht and
        ' mHeight.
        Dim FrmRatio As New claseResizeForm
        FrmRatio.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()
        Dim LogoSierra As New claseLogoSierra
        LogoSierra.clase_ExhibeLogo()
        ' If the logo class cannot supply an icon, the exception is swallowed and the form keeps
        ' its current icon.
        Try
            Me.Icon = LogoSierra.clase_icon
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmCnt_ImpReportes_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

    End Sub

    ''' <summary>
    ''' Picks the report by modRep and, for every shown case, leaves the cursor back at default at
    ''' the end. An unmatched modRep binds nothing and leaves the viewer empty. Each case catches
    ''' its own errors and shows them through Logger.Show, so a failure in one report never escapes
    ''' Load.
    ''' </summary>
    Private Sub ExhibeReporte()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Case numbers run 1 to 29 plus 90 and 91. The caller's modRep value must match one of
        ' them, because there is no Case Else.
        Select Case modRep
            '****************************************************
            '*************** REPORTE DE CLIENTES  ***************
            '****************************************************
            Case 1
                ' The simple list reports follow one pattern: copy the view into datTabla, bind
                ' it, set the NombreEmpresa parameter, show it in the viewer and zoom. The
                ' parameter name has to exist in the report, or SetParameterValue throws and the
                ' catch below shows the error.
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte1.SetDataSource(datTabla)
                    cyrReporte1.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte1
                    ' Zoom(1) asks the Crystal viewer to fit the page width.
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    ' Inside a Catch block, Visual Basic fills the Err object from the caught
                    ' exception, so Err.Number and Err.Description describe the exception just
                    ' raised.
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE CONCEPTOS ***************
            '****************************************************
            Case 2
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte2.SetDataSource(datTabla)
                    cyrReporte2.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte2
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE FACTURA    ***************
            '****************************************************
            Case 3
                Try

                    ' The rows are copied before the .rpt file is loaded, so a view problem shows
                    ' up as an error before any disk access.
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()


                    ' The file name comes from modVersionFactura. For example, modVersionFactura
                    ' "4" gives ...\Factura4.rpt under strPF. A missing file makes Load throw, and
                    ' ex.Message is shown.
                    strFactura = strPF & strDirSie & strDirRfc & "\Factura" & modVersionFactura & ".rpt"
                    cyrReporte3.Load(strFactura)
                    cyrReporte3.SetDataSource(datTabla)
                    cyrReporte3.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte3.SetParameterValue("ImporteTexto", modImpTxt)
                    cyrReporte3.SetParameterValue("Mensaje", modMensaje)
                    cyrReporte3.SetParameterValue("FecOpe", mdatFecOpe)
                    ' modExhibeFactura picks between showing the invoice in the viewer and
                    ' printing it straight away without showing the form.
                    If modExhibeFactura Then
                        Me.CrystalReportViewer1.ReportSource = cyrReporte3
                        Me.CrystalReportViewer1.Zoom(1)
                    Else
                        ' PrintToPrinter(1, False, 0, 0) prints one copy, uncollated, and start
                        ' and end pages of 0 mean all pages, sent to the report's default printer.
                        ' The form then closes itself, since there is nothing left to view.
                        cyrReporte3.PrintToPrinter(1, False, 0, 0)
                        Me.Close()

                    End If
                Catch ex As Exception
                    Logger.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE CIUDADES   ***************
            '****************************************************
            Case 4
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte4.SetDataSource(datTabla)
                    cyrReporte4.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte4
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE IVAS       ***************
            '****************************************************
            Case 5
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte5.SetDataSource(datTabla)
                    cyrReporte5.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte5
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE ANUAL      ***************
            '****************************************************
            Case 6
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte6.SetDataSource(datTabla)
                    cyrReporte6.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte6
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' Case 7 picks one of four layouts by mintRep and, for mintRep 0, also by
            ' mTipoFactura. Each layout is created fresh as a local object on every call. An
            ' mintRep outside 0 to 2 shows nothing.
            Case 7
                Select Case mintRep
                    Case 0
                        ' When mTipoFactura is 3, the layout with an IshFac parameter is used
                        ' instead of IepsFac. The other parameters are the same as in the layout
                        ' below.
                        If mTipoFactura = 3 Then
                            '**ISH
                            Try
                                Dim cyrReporte6B As New cyrRepFacDetalleIsh
                                ' DataView.ToTable builds a new table holding only the rows
                                ' visible through the view, in view order. This gives the same
                                ' kind of result as Convierte_DataView_en_Tabla without using
                                ' davCdx.
                                datTabla = modDataView.ToTable
                                cyrReporte6B.SetDataSource(datTabla)
                                NombreEmpresa.strNombreEmpresa = modNombreEmpresa
                                cyrReporte6B.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                                cyrReporte6B.SetParameterValue("Msg", mMsg)
                                cyrReporte6B.SetParameterValue("SubFac", mdecSubFac)
                                cyrReporte6B.SetParameterValue("IvaFac", mdecIvaFac)
                                cyrReporte6B.SetParameterValue("IshFac", mdecIshFac)
                                cyrReporte6B.SetParameterValue("SubNot", mdecSubNot)
                                cyrReporte6B.SetParameterValue("IvaNot", mdecIvaNot)
                                cyrReporte6B.SetParameterValue("nFac", mintFac)
                                cyrReporte6B.SetParameterValue("nNot", mintNot)
                                Me.CrystalReportViewer1.ReportSource = cyrReporte6B
                                Me.CrystalReportViewer1.Zoom(1)
                            Catch ex As Exception
                                Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                        Else
                            Try
                                ' This is the default detail layout for mintRep 0. It gets the
                                ' IEPS total in the IepsFac parameter along with the invoice and
                                ' credit-note subtotals, VAT and counts.
                                Dim cyrReporte6B As New cyrRepFacDetalle
                                datTabla = modDataView.ToTable


                                cyrReporte6B.SetDataSource(datTabla)
                                NombreEmpresa.strNombreEmpresa = modNombreEmpresa
                                cyrReporte6B.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                                cyrReporte6B.SetParameterValue("Msg", mMsg)
                                cyrReporte6B.SetParameterValue("SubFac", mdecSubFac)
                                cyrReporte6B.SetParameterValue("IvaFac", mdecIvaFac)
                                cyrReporte6B.SetParameterValue("IepsFac", mdecIepsFac)
                                cyrReporte6B.SetParameterValue("SubNot", mdecSubNot)
                                cyrReporte6B.SetParameterValue("IvaNot", mdecIvaNot)
                                cyrReporte6B.SetParameterValue("nFac", mintFac)
                                cyrReporte6B.SetParameterValue("nNot", mintNot)
                                Me.CrystalReportViewer1.ReportSource = cyrReporte6B
                                Me.CrystalReportViewer1.Zoom(1)
                            Catch ex As Exception
                                Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                        End If
                    Case 1
                        Try
                            ' The mintRep 1 layout receives no IEPS or ISH parameter, only the
                            ' subtotal, VAT and count values.
                            Dim cyrReporte6B As New cyrRepFacDetalle2
                            datTabla = modDataView.ToTable
                            cyrReporte6B.SetDataSource(datTabla)
                            NombreEmpresa.strNombreEmpresa = modNombreEmpresa
                            cyrReporte6B.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrReporte6B.SetParameterValue("Msg", mMsg)
                            cyrReporte6B.SetParameterValue("SubFac", mdecSubFac)
                            cyrReporte6B.SetParameterValue("IvaFac", mdecIvaFac)

                            cyrReporte6B.SetParameterValue("SubNot", mdecSubNot)
                            cyrReporte6B.SetParameterValue("IvaNot", mdecIvaNot)
                            cyrReporte6B.SetParameterValue("nFac", mintFac)
                            cyrReporte6B.SetParameterValue("nNot", mintNot)
                            Me.CrystalReportViewer1.ReportSource = cyrReporte6B
                            Me.CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    Case 2
                        Try
                            ' The mintRep 2 layout takes the same parameter set as the default
                            ' layout in mintRep 0.
                            Dim cyrReporte6B As New cyrRepFacDetalleGr
                            datTabla = modDataView.ToTable
                            cyrReporte6B.SetDataSource(datTabla)
                            NombreEmpresa.strNombreEmpresa = modNombreEmpresa
                            cyrReporte6B.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrReporte6B.SetParameterValue("Msg", mMsg)
                            cyrReporte6B.SetParameterValue("SubFac", mdecSubFac)
                            cyrReporte6B.SetParameterValue("IvaFac", mdecIvaFac)
                            cyrReporte6B.SetParameterValue("IepsFac", mdecIepsFac)
                            cyrReporte6B.SetParameterValue("SubNot", mdecSubNot)
                            cyrReporte6B.SetParameterValue("IvaNot", mdecIvaNot)
                            cyrReporte6B.SetParameterValue("nFac", mintFac)
                            cyrReporte6B.SetParameterValue("nNot", mintNot)
                            Me.CrystalReportViewer1.ReportSource = cyrReporte6B
                            Me.CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                End Select

            '****************************************************
            '*************** REPORTE DE RESUMEN    ***************
            '****************************************************
            Case 8
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte8.SetDataSource(datTabla)
                    cyrReporte8.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' The summary report also prints the free message held in mMsg.
                    cyrReporte8.SetParameterValue("Msg", mMsg)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte8
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '**************************************************************
            '*************** REPORTE DE RESUMEN CON SUBTOTAL***************
            '**************************************************************
            Case 9
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte9.SetDataSource(datTabla)
                    cyrReporte9.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte9
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE FACT HA    ***************
            '****************************************************
            Case 10

                ' Case 10 loads the HA invoice layout from disk. Unlike case 3, it always shows
                ' the report in the viewer and never prints directly.
                Try

                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()


                    ' For example, modVersionFactura "4" makes the path end in \FacturaHA4.rpt.
                    strFacturaRep = strPF & strDirSie & strDirRfc & "\FacturaHA" & modVersionFactura & ".rpt"
                    cyrReporte10.Load(strFacturaRep)
                    cyrReporte10.SetDataSource(datTabla)
                    cyrReporte10.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte10.SetParameterValue("ImporteTexto", modImpTxt)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte10
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE FACT HM    ***************
            '****************************************************
            Case 11


                Try

                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()


                    ' This is the same flow as case 10 but with the HM layout file, for example
                    ' \FacturaHM4.rpt for version "4".
                    strFacturaRep = strPF & strDirSie & strDirRfc & "\FacturaHM" & modVersionFactura & ".rpt"
                    cyrReporte11.Load(strFacturaRep)
                    cyrReporte11.SetDataSource(datTabla)
                    cyrReporte11.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte11.SetParameterValue("ImporteTexto", modImpTxt)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte11
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            '**************************************************************
            '*************** REPORTE DE DETALLE HM   **********************
            '**************************************************************
            Case 12
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()

                    cyrReporte12.SetDataSource(datTabla)
                    cyrReporte12.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte12
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            '****************************************************
            '*************** REPORTE DE FACT FOLIOS ***************
            '****************************************************
            Case 13
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte13.SetDataSource(datTabla)
                    cyrReporte13.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' The folio report also gets the series in mFeSer.
                    cyrReporte13.SetParameterValue("Serie", mFeSer)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte13
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            '****************************************************
            '*************** REPORTE DE FACT CFDI   ***************
            '****************************************************
            Case 14


                ' The message printed on the CFDI joins mMsgIne with modMensaje, two spaces apart.
                ' For example, mMsgIne "A" and modMensaje "B" give "A  B". When mMsgIne is empty,
                ' it simply becomes modMensaje.
                If mMsgIne = "" Then
                    mMsgIne = modMensaje
                Else
                    mMsgIne = mMsgIne + "  " + modMensaje
                End If
                ' mLugExp takes the value of mLugExp2 here. The LugarExp parameter below reads
                ' mLugExp, so this copy decides what place of issue is printed.
                mLugExp = mLugExp2
                Try

                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()

                    ' This tree picks the .rpt file for the CFDI. First it checks for a credit
                    ' note, then mRe, then position 24 of mVecRfc, then modTipoSistema, and for
                    ' type "0" also mbol5000, mMulTkt, mResico, position 46 and whether mdecIeps
                    ' is above zero. If no branch matches, strFactura keeps whatever it held
                    ' before.
                    If Not mBolNotaDeCredito Then
                        ' With mRe 1 the Re layouts are used: cyrCfdiRe2 when mTipFac is "0", and
                        ' cyrCfdiRe otherwise.
                        If mRe = 1 Then
                            If mTipFac = "0" Then
                                Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiRe2" & modVersionFactura & ".rpt"
                            Else
                                Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiRe" & modVersionFactura & ".rpt"
                            End If
                            ' On this path the customer RFC comes from mCliRfcXml, so the Rfc
                            ' parameter later shows the value read for this document rather than
                            ' the earlier mCliRfc.
                            mCliRfc = mCliRfcXml
                        Else
                            ' Mid counts from 1, so this reads the 24th character of the flag
                            ' string mVecRfc. A "1" there picks the note layout here, and further
                            ' down it also sends printing to the printer named in mImpNota.
                            If Mid(mVecRfc, 24, 1) = "1" Then
                                Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrNotaCfdiS" & modVersionFactura & ".rpt"
                            Else

                                ' For modTipoSistema values "1" to "4", one layout per system type
                                ' is used, whatever the IEPS or flag values are. Any other value
                                ' leaves strFactura unchanged.
                                Select Case modTipoSistema
                                    Case "0"
                                        ' In Visual Basic, And binds tighter than Or, so this is
                                        ' true when mbol5000 is set, or when mMulTkt is "1" and
                                        ' mUseBdPdvVentas are both true. Both operators here
                                        ' evaluate both sides.
                                        If (mbol5000) Or (mMulTkt = "1") And (mUseBdPdvVentas) Then
                                            If mdecIeps > 0 Then
                                                Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiGE" & modVersionFactura & ".rpt"
                                            Else
                                                Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiG" & modVersionFactura & ".rpt"
                                            End If

                                        Else
                                            ' mResico 0 picks among the standard layouts and
                                            ' mResico 1 picks the RESICO layout. Any other value
                                            ' sets no path.
                                            Select Case mResico
                                                Case 0
                                                    ' With the 46th flag set and IEPS present, the file
                                                    ' is cyrCfdiSDE. For example, mdecIeps 2.50 with
                                                    ' version "4" gives \cyrCfdiSDE4.rpt, while mdecIeps
                                                    ' 0 gives \cyrCfdiSD4.rpt.
                                                    If Mid(mVecRfc, 46, 1) = "1" Then
                                                        If mdecIeps > 0 Then
                                                            Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiSDE" & modVersionFactura & ".rpt"
                                                        Else
                                                            Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiSD" & modVersionFactura & ".rpt"
                                                        End If
                                                    Else
                                                        Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiS" & modVersionFactura & ".rpt"
                                                    End If
                                                Case 1
                                                    Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiResicoS" & modVersionFactura & ".rpt"

                                            End Select

                                        End If
                                    Case "1"
                                        Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiHonS" & modVersionFactura & ".rpt"
                                    Case "2"
                                        Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiArrS" & modVersionFactura & ".rpt"
                                    Case "3"
                                        Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiHosS" & modVersionFactura & ".rpt"
                                    Case "4"
                                        Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrCfdiCfeS" & modVersionFactura & ".rpt"
                                End Select


                            End If
                        End If
                    Else
                        ' Credit notes skip all the flag checks: only mbol5000 chooses between the
                        ' G and S credit-note layouts.
                        If mbol5000 Then
                            Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrNotaCredCfdiG" & modVersionFactura & ".rpt"
                        Else
                            Me.strFactura = strPF & strDirSie & strDirRfc & "\cyrNotaCredCfdiS" & modVersionFactura & ".rpt"
                        End If


                    End If
                    ' If modCiu is Nothing, calling Trim throws and the catch stores an empty
                    ' city. The CiudadEmp parameter then prints only ", " followed by the state.
                    Try
                        modCiuEmp = modCiu.Trim
                    Catch ex As Exception
                        modCiuEmp = ""
                    End Try

                    ' The state gets the same guard: a Nothing modEdoEmp becomes an empty string
                    ' instead of ending the whole case with an error.
                    Try
                        modEdoEmp = modEdoEmp.Trim
                    Catch ex As Exception
                        modEdoEmp = ""
                    End Try
                    ' Loading the .rpt file has to come before SetDataSource and
                    ' SetParameterValue, because the parameter names are defined by the loaded
                    ' layout.
                    cyrReporte14.Load(strFactura)

                    cyrReporte14.SetDataSource(datTabla)
                    cyrReporte14.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' Values are joined with a single space. For example, modDom "Av Juarez" with
                    ' modNum "12" gives "Av Juarez 12".
                    cyrReporte14.SetParameterValue("DomicilioEmp", modDom + " " + modNum)
                    cyrReporte14.SetParameterValue("ColoniaEmp", modCol)
                    cyrReporte14.SetParameterValue("CiudadEmp", (modCiuEmp.Trim + ", " + modEdoEmp.Trim))
                    cyrReporte14.SetParameterValue("RfcEmp", modRfc)
                    cyrReporte14.SetParameterValue("CpEmp", modCodPos)
                    cyrReporte14.SetParameterValue("PaisEmp", modPai)
                    cyrReporte14.SetParameterValue("MunicipioEmp", modMun)

                    cyrReporte14.SetParameterValue("Moneda", modMoneda)

                    cyrReporte14.SetParameterValue("Iva", modDecIva)
                    cyrReporte14.SetParameterValue("Piva", modDecPorIva)
                    cyrReporte14.SetParameterValue("ImporteTexto", modImpTxt)
                    cyrReporte14.SetParameterValue("Reimpresion", modStaRei)
                    cyrReporte14.SetParameterValue("Mensaje", mMsgIne)
                    cyrReporte14.SetParameterValue("LugarExp", mLugExp)
                    cyrReporte14.SetParameterValue("Interes", modInteres)
                    cyrReporte14.SetParameterValue("Domicilio", mCliDom + " " + mCliNum)
                    cyrReporte14.SetParameterValue("Colonia", mCliCol)
                    cyrReporte14.SetParameterValue("Ciudad", Format(mdecIeps, "#,##0.00").ToString)
                    cyrReporte14.SetParameterValue("Municipio", mCliMun)
                    cyrReporte14.SetParameterValue("Cp", mCliCp)

                    ' Only when mCliRfc equals this literal RFC does the printed RFC also carry "
                    ' ID " with mTaxId and the mPaiSat value, separated by runs of spaces. Any
                    ' other RFC is printed as it is.
                    If mCliRfc = "XEXX010101000" Then
                        strCliRfc = mCliRfc & "          ID " & mTaxId & "    " & mPaiSat
                    Else
                        strCliRfc = mCliRfc
                    End If
                    cyrReporte14.SetParameterValue("Rfc", strCliRfc)
                    cyrReporte14.SetParameterValue("Folio", "Versión 4.0")
                    cyrReporte14.SetParameterValue("Curp", mCliCurp)
                    ' CInt requires a numeric folio. For example, " 0045 " becomes "45". A
                    ' non-numeric or out-of-range folio throws, and the outer catch shows the
                    ' message.
                    strFolio = CInt(mFeFol.Trim).ToString
                    Dim StrNoTimbrado As String = String.Empty
                    If mStaFac = 0 Then
                        StrNoTimbrado = " -- TIMBRADA EN DEMO"
                    End If

                    ' The folio is left-padded with zeros to eight characters. "45" gives
                    ' "00000045", and with mStaFac 0 it becomes "00000045  -- TIMBRADA EN DEMO". A
                    ' folio longer than eight digits gives StrDup a negative count, which throws.
                    cyrReporte14.SetParameterValue("FeFolio", StrDup(8 - Len(strFolio.Trim), "0") & (strFolio & " " & StrNoTimbrado).Trim)
                    cyrReporte14.SetParameterValue("TipoComprobante", mTipoDeComprobante)
                    cyrReporte14.SetParameterValue("RfcPac", mRfcPac)
                    cyrReporte14.SetParameterValue("TipRel", mTipRel)
                    cyrReporte14.SetParameterValue("UuidRel", mUuidRel)
                    ' The discount is set only for invoices, not credit notes, that pass the same
                    ' bulk or multi-ticket test, or that have the 46th flag set with mRe 0 and
                    ' system type "0". In that last case a missing Descuento parameter in the
                    ' layout is ignored.
                    If Not mBolNotaDeCredito Then
                        If (mbol5000) Or (mMulTkt = "1") And (mUseBdPdvVentas) Then
                            cyrReporte14.SetParameterValue("Descuento", mdecDsc)
                        Else
                            If Mid(mVecRfc, 46, 1) = "1" Then
                                If mRe = 0 Then
                                    Select Case modTipoSistema
                                        Case "0"
                                            Try
                                                cyrReporte14.SetParameterValue("Descuento", mdecDsc)
                                            Catch ex As Exception
                                            End Try
                                    End Select
                                End If

                            End If
                        End If
                    End If

                    ' For mbol5000 documents, UuidRel and UnidadDes receive fixed product-key and
                    ' unit text, which overwrites the UuidRel value set a few lines earlier. With
                    ' an empty mUuidRel, that text goes into UuidRel itself.
                    If mbol5000 Then
                        If mUuidRel = "" Then
                            cyrReporte14.SetParameterValue("UuidRel", "CveProd: 01010101  No existe en el catálogo")
                            cyrReporte14.SetParameterValue("UnidadDes", "Unidad:   ACT  Actividad")
                        Else
                            cyrReporte14.SetParameterValue("UuidRel", mUuidRel)
                            cyrReporte14.SetParameterValue("UnidadDes", "CveProd:01010101 No existe en el catálogo   Unidad:ACT Actividad")
                        End If
                        cyrReporte14.SetParameterValue("TipRel", mTipRel)
                        If mBolNotaDeCredito Then
                            ' A credit note of this kind gets a fixed legend with the short form
                            ' of modFecha. Calling modFecha.Value throws if modFecha has no value.
                            cyrReporte14.SetParameterValue("MsgFacGlobal", "Nota de crédito global del día " & modFecha.Value.ToShortDateString)
                        Else
                            Dim strLocalizacion As String = String.Empty
                            ' The location is added only when mbol5000 is set and the 49th flag of
                            ' mVecRfc is "1". The short label " Loc: " is used when cashier or
                            ' payment details also take up room in the legend.
                            If (mbol5000) AndAlso (Mid(mVecRfc, 49, 1) = "1") Then
                                If mBolGlobalCashier OrElse mBolGlobalByPayments Then
                                    strLocalizacion = " Loc: " & mLoc.ToString
                                Else
                                    strLocalizacion = " Localización: " & mLoc.ToString
                                End If
                            End If
                            Dim StrLeyenda As String
                            Dim strVendedor As String = String.Empty
                            Dim strPay As String = String.Empty
                            If mBolGlobalCashier Then
                                strVendedor = ", Empleado: " & mGlobalCashier
                            End If

                            ' Only indexes 1 to 3 of mGlobalByPaymentsVec are read. For example,
                            ' (1)=1 and (3)=1 build "Efec Cred " and then ", Pagos: Efec Cred".
                            ' With no flags set, this gives ", Pagos: " with nothing after it.
                            If mBolGlobalByPayments Then
                                Dim strPagos As String = String.Empty
                                If mGlobalByPaymentsVec(1) = 1 Then strPagos &= "Efec "
                                If mGlobalByPaymentsVec(2) = 1 Then strPagos &= "Tarj "
                                If mGlobalByPaymentsVec(3) = 1 Then strPagos &= "Cred "

                                strPay = ", Pagos: " & strPagos.Trim
                            End If

                            StrLeyenda = "Venta " & modFecha.Value.ToShortDateString & strVendedor & strPay & strLocalizacion
                            Dim strInfo As String = strVendedor & strPay
                            ' With no cashier and no payment details, the legend reads "Factura de
                            ' venta global del dia" plus the date. Otherwise it starts with
                            ' "Venta", the date, the employee and payment parts, then the
                            ' location. For example: "Venta <date>, Empleado: 7, Pagos: Efec Loc:
                            ' 3".
                            If String.IsNullOrEmpty(strInfo) Then
                                StrLeyenda = "Factura de venta global del dia " & modFecha.Value.Date.ToShortDateString & strVendedor & strPay & strLocalizacion
                            Else
                                StrLeyenda = "Venta " & modFecha.Value.ToShortDateString & strVendedor & strPay & strLocalizacion
                            End If

                            cyrReporte14.SetParameterValue("MsgFacGlobal", StrLeyenda)
                        End If
                    ElseIf (mMulTkt = "1") And (mUseBdPdvVentas) Then
                        cyrReporte14.SetParameterValue("MsgFacGlobal", "")
                        cyrReporte14.SetParameterValue("UnidadDes", "")
                    End If

                    cyrReporte14.SetParameterValue("FeSerie", mFeSer)
                    cyrReporte14.SetParameterValue("mMail", mMail)
                    cyrReporte14.SetParameterValue("CveCli", mCliCve)
                    cyrReporte14.SetParameterValue("TimbradoPor", "Timbrado por " & mNomPac)
                    cyrReporte14.SetParameterValue("RegFis", mRegFisEmpNom)
                    cyrReporte14.SetParameterValue("ForPag", mForPag)
                    cyrReporte14.SetParameterValue("MetPag", mMetPagDes)
                    cyrReporte14.SetParameterValue("CtaPag", mCtaPag)

                    cyrReporte14.SetParameterValue("DomExp", mDomExe.Trim & " " & mNumExe.Trim)
                    cyrReporte14.SetParameterValue("ColExp", mColExe.Trim)
                    cyrReporte14.SetParameterValue("CiuExp", mCiuExe.Trim & ", " & mEdoExe.Trim)
                    cyrReporte14.SetParameterValue("MunExp", mMunExe)
                    cyrReporte14.SetParameterValue("CpExp", mCpExe)
                    ' Approval date and legend are set only when the 22nd flag of mVecRfc is "1".
                    If Mid(mVecRfc, 22, 1) = "1" Then
                        cyrReporte14.SetParameterValue("FechaApr", mdatFecApr)
                        cyrReporte14.SetParameterValue("Leyenda", mLeyenda)
                    End If
                    ' Retentions apply only outside mRe 1. System types "1" and "2" print both ISR
                    ' and IVA retentions, type "3" prints only IVA, and any other type prints
                    ' none.
                    If mRe <> 1 Then
                        Select Case modTipoSistema
                            Case "1", "2"
                                cyrReporte14.SetParameterValue("IsrRet", mTotIsrRet)
                                cyrReporte14.SetParameterValue("IvaRet", mTotIvaRet)
                            Case "3"
                                cyrReporte14.SetParameterValue("IvaRet", mTotIvaRet)
                        End Select
                    End If
                    ' For RESICO the rate is shown as a fraction with four decimals. For example,
                    ' moddecIsrResico 1.25 gives "Tasa/Cuota:  0.0125".
                    If mResico = 1 Then
                        cyrReporte14.SetParameterValue("TotIsrRet", mTotIsrRet)
                        cyrReporte14.SetParameterValue("TasaIsr", "Tasa/Cuota:  " & Format(moddecIsrResico / 100, "#0.0000").ToString)
                        cyrReporte14.SetParameterValue("ImpuestoIsr", "Impuesto:  001 ISR")
                    End If
                    ' The same 24th flag that picked the note layout also sends printing to the
                    ' printer named in mImpNota.
                    If Mid(mVecRfc, 24, 1) = "1" Then
                        cyrReporte14.PrintOptions.PrinterName = mImpNota
                    End If


                    ' When showing is on, the invoice is either shown or turned straight into a
                    ' PDF, depending on mStaExh. A PDF is then written unless mRei is "1" and the
                    ' 5th flag is off. With mBolSoloEmail, or with mMet 2, the form closes once
                    ' the PDF exists.
                    If modExhibeFactura Then

                        If Not mBolSoloEmail Then
                            ' mStaExh 0 shows the invoice in the viewer. Any other value writes
                            ' the PDF and closes the form at once, skipping the reprint checks
                            ' below.
                            If mStaExh = 0 Then
                                Me.CrystalReportViewer1.ReportSource = cyrReporte14
                                Me.CrystalReportViewer1.Zoom(1)

                            Else

                                Crear_Pdf()
                                Me.Close()
                                Exit Sub
                            End If

                        End If

                        ' On a reprint (mRei "1"), a PDF is made only when the 5th flag of mVecRfc
                        ' is "1". On a first print it is always made.
                        If mRei = "1" Then
                            If Mid(mVecRfc, 5, 1) = "1" Then
                                Crear_Pdf()
                                If mBolSoloEmail Then
                                    Me.Close()
                                    Exit Sub
                                End If
                            End If
                        Else
                            Crear_Pdf()
                            If mBolSoloEmail Then
                                Me.Close()
                                Exit Sub
                            End If
                            If mMet = 2 Then
                                Me.Close()   '' - Solo cierra la ventana de la factura para continuar con la nota
                                Exit Sub
                            End If
                        End If

                    Else
                        ' With showing off, the invoice goes to the printer unless mBolSoloEmail
                        ' is set or mStaExh is nonzero. Printer errors are swallowed, so the PDF
                        ' step below still runs.
                        Try
                            If (mBolSoloEmail = False) AndAlso (mStaExh = 0) Then
                                cyrReporte14.PrintToPrinter(1, False, 0, 0)
                            End If
                        Catch ex As Exception

                        End Try
                        ' The same reprint rule as in the shown branch decides whether a PDF is
                        ' written. The form then always closes, since nothing is left for the user
                        ' to view.
                        If mRei = "1" Then
                            If Mid(mVecRfc, 5, 1) = "1" Then
                                Crear_Pdf()
                                If mBolSoloEmail Then
                                    Me.Close()
                                    Exit Sub
                                End If
                            End If
                        Else
                            Crear_Pdf()
                            If mBolSoloEmail Then
                                Me.Close()
                                Exit Sub
                            End If
                        End If
                        Me.Close()


                    End If

                Catch ex As Exception
                    ' Errors in building the CFDI are shown as information messages with the
                    ' exception text. The form stays open with whatever the viewer held before.
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try


            '****************************************************
            '*************** REPORTE DE Folios Inst*************
            '****************************************************
            Case 15
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte15.SetDataSource(datTabla)
                    cyrReporte15.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte15
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE Informe Facturacion  *************
            '****************************************************
            Case 16
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte16.SetDataSource(datTabla)
                    cyrReporte16.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' The monthly invoicing report also gets the month text in mMesFe.
                    cyrReporte16.SetParameterValue("Mes", mMesFe)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte16
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            '****************************************************
            '*************** REPORTE DE Informe DE Facturas de Exportacion a Detalle  *************
            '****************************************************
            Case 17
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte17.SetDataSource(datTabla)
                    NombreEmpresa.strNombreEmpresa = modNombreEmpresa
                    cyrReporte17.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' Both export-detail reports receive the filter description in mFiltro, so the
                    ' printout shows which criteria produced its rows.
                    cyrReporte17.SetParameterValue("Filtros", mFiltro)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte17
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE Informe de Envios *******
            '****************************************************
            Case 18
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte18.SetDataSource(datTabla)
                    cyrReporte18.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte18
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            '****************************************************
            '*************** REPORTE DE FACTURACION DE ******
            '****************************************************
            Case 19
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte19.SetDataSource(datTabla)
                    NombreEmpresa.strNombreEmpresa = modNombreEmpresa
                    cyrReporte19.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte19.SetParameterValue("Filtros", mFiltro)

                    Me.CrystalReportViewer1.ReportSource = cyrReporte19
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            '****************************************************
            '*************** REPORTE DE FACTURACION DVDIDIA******
            '****************************************************
            Case 20
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte20.SetDataSource(datTabla)
                    NombreEmpresa.strNombreEmpresa = modNombreEmpresa
                    cyrReporte20.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte20.SetParameterValue("Filtros", mFiltro)

                    Me.CrystalReportViewer1.ReportSource = cyrReporte20
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            '****************************************************
            '*************** REPORTE DE FacGloDiaAnt ******
            '****************************************************


            Case 21
                ' The daily audit report gets no data source here: all of its figures, dates and
                ' counts arrive as parameters.
                Try
                    cyrReporte21.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte21.SetParameterValue("VtaDia", mVtaDia)
                    cyrReporte21.SetParameterValue("TktFacDelDia", mTktFacDelDia)
                    cyrReporte21.SetParameterValue("TktFacDiaAnt", mTktFacDiaAnt)
                    cyrReporte21.SetParameterValue("FacGloDiaAnt", mFacGloDiaAnt)
                    cyrReporte21.SetParameterValue("FacSinTkt", mFacSinTkt)
                    cyrReporte21.SetParameterValue("TktFacDiaPos", mTktFacDiaPos)
                    cyrReporte21.SetParameterValue("FacGloDelDia", mFacGloDelDia)

                    cyrReporte21.SetParameterValue("Fecha", mFecDia)
                    cyrReporte21.SetParameterValue("FecFacGloDia", mFecFacGlo)

                    cyrReporte21.SetParameterValue("NotCreGloDia", mNotCreGloDelDia)
                    cyrReporte21.SetParameterValue("FecNotCreGloDia", mFecNotCreGlo)
                    cyrReporte21.SetParameterValue("NumFacGlo", mNumFacGlo)
                    cyrReporte21.SetParameterValue("NumNotCreGlo", mNumNotCreGlo)
                    cyrReporte21.SetParameterValue("Mensaje", mMsg)


                    Me.CrystalReportViewer1.ReportSource = cyrReporte21
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            '****************************************************
            '*************** REPORTE DE Recibo de pagos             ******
            '****************************************************
            Case 22
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte22.SetDataSource(datTabla)
                    cyrReporte22.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte22.SetParameterValue("Filtro", mFiltro)

                    Me.CrystalReportViewer1.ReportSource = cyrReporte22
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE Facturas   *************
            '****************************************************
            Case 23
                Try
                    ' Like case 7, the view is turned into a table with ToTable rather than
                    ' through davCdx.
                    datTabla = modDataView.ToTable
                    cyrReporte23.SetDataSource(datTabla)
                    cyrReporte23.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte23.SetParameterValue("Filtro", mFiltro)

                    Me.CrystalReportViewer1.ReportSource = cyrReporte23
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            '****************************************************
            '*************** REPORTE DE Eventos     *************
            '****************************************************
            Case 24
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte24.SetDataSource(datTabla)
                    cyrReporte24.SetParameterValue("NombreEmpresa", modNombreEmpresa)


                    Me.CrystalReportViewer1.ReportSource = cyrReporte24
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            '****************************************************
            '*************** REPORTE DE AUDITOR FAC SAT    Nuevo*************
            '****************************************************
            Case 25
                Try

                    davCdx = modDataView
                    ' Here davCdx is set but then converted with ToTable, so the result matches
                    ' the other ToTable cases.
                    datTabla = davCdx.ToTable()

                    cyrReporte25.SetDataSource(datTabla)
                    cyrReporte25.SetParameterValue("NombreEmpresa", modNombreEmpresa)


                    Me.CrystalReportViewer1.ReportSource = cyrReporte25
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE AUDITOR FAC SAT    NUEVO2*************
            '****************************************************
            Case 26
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte26.SetDataSource(datTabla)
                    cyrReporte26.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' mTit supplies the report title, so one layout serves more than one kind of
                    ' audit listing.
                    cyrReporte26.SetParameterValue("Titulo", mTit)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte26
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE AUDITOR FAC SAT    NUEVO2*************
            '****************************************************
            Case 27
                Try
                    ' The parameters below come in groups per document category (with-ticket,
                    ' without-ticket, global, credit note, global credit note, cancelled, and
                    ' types 4, 3 and 0): count (_Num), subtotal (_Sub), VAT (_Iva), total (_Tot),
                    ' then the _Pro and _Por figures.
                    cyrReporte27.SetDataSource(datTabla)
                    cyrReporte27.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte27.SetParameterValue("Mensaje", mMsg)

                    cyrReporte27.SetParameterValue("FactConTkt_Num", mFactConTkt_Num)
                    cyrReporte27.SetParameterValue("FactSinTkt_Num", mFactSinTkt_Num)
                    cyrReporte27.SetParameterValue("FactGlo_Num", mFactGlo_Num)
                    cyrReporte27.SetParameterValue("NotCre_Num", mNotCre_Num)
                    cyrReporte27.SetParameterValue("NotCreGlo_Num", mNotCreGlo_Num)
                    cyrReporte27.SetParameterValue("FactCanc_Num", mFactCanc_Num)
                    cyrReporte27.SetParameterValue("Fact4_Num", mFact4_Num)
                    cyrReporte27.SetParameterValue("Fact3_Num", mFact3_Num)
                    cyrReporte27.SetParameterValue("Fact0_Num", mFact0_Num)

                    cyrReporte27.SetParameterValue("FactConTkt_Sub", mFactConTkt_Sub)
                    cyrReporte27.SetParameterValue("FactSinTkt_Sub", mFactSinTkt_Sub)
                    cyrReporte27.SetParameterValue("FactGlo_Sub", mFactGlo_Sub)
                    cyrReporte27.SetParameterValue("NotCre_Sub", mNotCre_Sub)
                    cyrReporte27.SetParameterValue("NotCreGlo_Sub", mNotCreGlo_Sub)
                    cyrReporte27.SetParameterValue("Fact4_Sub", mFact4_Sub)
                    cyrReporte27.SetParameterValue("Fact3_Sub", mFact3_Sub)
                    cyrReporte27.SetParameterValue("Fact0_Sub", mFact0_Sub)


                    cyrReporte27.SetParameterValue("FactConTkt_Iva", mFactConTkt_Iva)
                    cyrReporte27.SetParameterValue("FactSinTkt_Iva", mFactSinTkt_Iva)
                    cyrReporte27.SetParameterValue("FactGlo_Iva", mFactGlo_Iva)
                    cyrReporte27.SetParameterValue("NotCre_Iva", mNotCre_Iva)
                    cyrReporte27.SetParameterValue("NotCreGlo_Iva", mNotCreGlo_Iva)
                    cyrReporte27.SetParameterValue("Fact4_Iva", mFact4_Iva)
                    cyrReporte27.SetParameterValue("Fact3_Iva", mFact3_Iva)
                    cyrReporte27.SetParameterValue("Fact0_Iva", mFact0_Iva)

                    cyrReporte27.SetParameterValue("FactConTkt_Tot", mFactConTkt_Tot)
                    cyrReporte27.SetParameterValue("FactSinTkt_Tot", mFactSinTkt_Tot)
                    cyrReporte27.SetParameterValue("FactGlo_Tot", mFactGlo_Tot)
                    cyrReporte27.SetParameterValue("NotCre_Tot", mNotCre_Tot)
                    cyrReporte27.SetParameterValue("NotCreGlo_Tot", mNotCreGlo_Tot)
                    cyrReporte27.SetParameterValue("Fact4_Tot", mFact4_Tot)
                    cyrReporte27.SetParameterValue("Fact3_Tot", mFact3_Tot)
                    cyrReporte27.SetParameterValue("Fact0_Tot", mFact0_Tot)

                    cyrReporte27.SetParameterValue("FactConTkt_Pro", mFactConTkt_Pro)
                    cyrReporte27.SetParameterValue("FactSinTkt_Pro", mFactSinTkt_Pro)
                    cyrReporte27.SetParameterValue("FactGlo_Pro", mFactGlo_Pro)
                    cyrReporte27.SetParameterValue("NotCre_Pro", mNotCre_Pro)
                    cyrReporte27.SetParameterValue("NotCreGlo_Pro", mNotCreGlo_Pro)
                    cyrReporte27.SetParameterValue("Fact4_Pro", mFact4_Pro)
                    cyrReporte27.SetParameterValue("Fact3_Pro", mFact3_Pro)
                    cyrReporte27.SetParameterValue("Fact0_Pro", mFact0_Pro)

                    cyrReporte27.SetParameterValue("FactConTkt_Por", mFactConTkt_Por)
                    cyrReporte27.SetParameterValue("FactSinTkt_Por", mFactSinTkt_Por)
                    cyrReporte27.SetParameterValue("FactGlo_Por", mFactGlo_Por)
                    cyrReporte27.SetParameterValue("NotCre_Por", mNotCre_Por)
                    cyrReporte27.SetParameterValue("NotCreGlo_Por", mNotCreGlo_Por)
                    cyrReporte27.SetParameterValue("Fact4_Por", mFact4_Por)
                    cyrReporte27.SetParameterValue("Fact3_Por", mFact3_Por)
                    cyrReporte27.SetParameterValue("Fact0_Por", mFact0_Por)

                    Me.CrystalReportViewer1.ReportSource = cyrReporte27
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            '****************************************************
            '*************** REPORTE DETALLE IMPUESTOS***********
            '****************************************************
            Case 28
                Try
                    ' A new instance replaces the field's report before binding, so this case
                    ' starts with no data or parameter values left from an earlier binding.
                    cyrReporte28 = New cyrRepDetalleImpuestos

                    datTabla = modDataView.ToTable
                    cyrReporte28.SetDataSource(datTabla)
                    NombreEmpresa.strNombreEmpresa = modNombreEmpresa
                    cyrReporte28.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte28.SetParameterValue("Msg", mMsg)
                    cyrReporte28.SetParameterValue("SubFac", mdecSubFac)
                    cyrReporte28.SetParameterValue("IvaFac", mdecIvaFac)
                    cyrReporte28.SetParameterValue("IepsFac", mdecIepsFac)
                    cyrReporte28.SetParameterValue("SubNot", mdecSubNot)
                    cyrReporte28.SetParameterValue("IvaNot", mdecIvaNot)
                    cyrReporte28.SetParameterValue("nFac", mintFac)
                    cyrReporte28.SetParameterValue("nNot", mintNot)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte28
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DETALLE UUID ***********
            '****************************************************
            Case 29
                Try
                    ' As in case 28, the UUID detail report is rebuilt before use and then gets
                    ' the same totals and counts.
                    cyrReporte29 = New cyrRepDetalleUuid

                    datTabla = modDataView.ToTable
                    cyrReporte29.SetDataSource(datTabla)
                    NombreEmpresa.strNombreEmpresa = modNombreEmpresa
                    cyrReporte29.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte29.SetParameterValue("Msg", mMsg)
                    cyrReporte29.SetParameterValue("SubFac", mdecSubFac)
                    cyrReporte29.SetParameterValue("IvaFac", mdecIvaFac)
                    cyrReporte29.SetParameterValue("IepsFac", mdecIepsFac)
                    cyrReporte29.SetParameterValue("SubNot", mdecSubNot)
                    cyrReporte29.SetParameterValue("IvaNot", mdecIvaNot)
                    cyrReporte29.SetParameterValue("nFac", mintFac)
                    cyrReporte29.SetParameterValue("nNot", mintNot)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte29
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            '****************************************************
            '*************** REPORTE DE Seguridad Entrada y Salida   *************
            '****************************************************
            Case 90
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte90.SetDataSource(datTabla)
                    cyrReporte90.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' The security log report also prints the date range text held in modFechas.
                    cyrReporte90.SetParameterValue("RangoFechas", modFechas)
                    Me.CrystalReportViewer1.ReportSource = cyrReporte90
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            '****************************************************
            '*************** REPORTE DE Seguridad Usuarios  *************
            '****************************************************
            Case 91
                Try
                    davCdx = modDataView
                    Convierte_DataView_en_Tabla()
                    cyrReporte91.SetDataSource(datTabla)
                    cyrReporte91.SetParameterValue("NombreEmpresa", modNombreEmpresa)

                    Me.CrystalReportViewer1.ReportSource = cyrReporte91
                    Me.CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    Logger.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
        End Select

        ' The cursor is set back to default here as well as in Load, because ExhibeReporte can end
        ' early on paths that close the form.
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Exports the loaded invoice to PDF in the folder chosen by mRe, and copies it to the
    ''' branch-office folder when mBolCedisRfc or mBolRemoteRfc is set. A failed copy is ignored;
    ''' a failure in the export is shown, and the callers go on.
    ''' </summary>
    Private Sub Crear_Pdf()
        Try
            ' mFac is zero-padded to modintDigFac digits. For example, "45" with modintDigFac 6
            ' gives "000045". If mFac is Nothing, the exception is swallowed and the number is
            ' left as it is.
            If modintDigFac > Len(mFac.ToString.Trim) Then
                mFac = StrDup(modintDigFac - Len(mFac.ToString.Trim), "0") & mFac.ToString.Trim
            End If
        Catch ex As Exception

        End Try
        ' These characters are not allowed in Windows file names (the dot, hyphen, comma and
        ' apostrophe are also removed), so each is replaced with a space before mCli goes into the
        ' PDF name.
        mCli = Replace(mCli, ".", " ")
        mCli = Replace(mCli, "-", " ")
        mCli = Replace(mCli, ",", " ")
        mCli = Replace(mCli, "'", " ")
        mCli = Replace(mCli, "\", " ")
        mCli = Replace(mCli, "/", " ")
        mCli = Replace(mCli, ":", " ")
        mCli = Replace(mCli, "*", " ")
        mCli = Replace(mCli, "?", " ")
        mCli = Replace(mCli, "<", " ")
        mCli = Replace(mCli, ">", " ")
        mCli = Replace(mCli, "|", " ")
        mCli = Replace(mCli, Chr(34), " ")
        ' The runs of spaces left by the replacements are shrunk in three passes. For example,
        ' "S.A. de C.V." becomes "S A  de C V " after replacement and then "S A de C V ".
        mCli = Replace(mCli, "    ", " ")
        mCli = Replace(mCli, "   ", " ")
        mCli = Replace(mCli, "  ", " ")
        Me.CrystalReportViewer1.Refresh()

        Try
            Dim destinationdisk As New CrystalDecisions.Shared.DiskFileDestinationOptions
            Dim RTFFormatOptions As New CrystalDecisions.Shared.PdfRtfWordFormatOptions
            Dim export As CrystalDecisions.Shared.ExportOptions


            Try
                ' The customer part of the name is cut to 200 characters to keep the full path
                ' short enough for the file system.
                If Len(mCli) > 200 Then
                    mCli = Mid(mCli, 1, 200)
                End If
            Catch ex As Exception

            End Try
            ' For example, mFeSer "A", mFac "000045" and mCli "CLIENTE EJEMPLO" give "A000045 " &
            ' mFec & " CLIENTE EJEMPLO.pdf". mFec must not contain characters that are invalid in
            ' file names.
            strNombre = mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"

            Dim PathCedis As String = String.Empty
            Dim PathBase As String = String.Empty

            ' mRe 0 writes to mPathPdf and mRe 1 to mPathPdfRe, each with a matching branch-office
            ' folder. Any other mRe leaves both paths empty.
            Select Case mRe
                Case 0
                    PathBase = mPathPdf & strNombre
                    PathCedis = mPathPdfCedis & strNombre


                Case 1
                    PathBase = mPathPdfRe & strNombre
                    PathCedis = mPathPdfReCedis & strNombre

            End Select
            destinationdisk.DiskFileName = PathBase


            ' The export settings are taken from the report object given by modRep. Every shown
            ' caller is case 14, so in practice cyrReporte14 is exported.
            Select Case modRep
                Case 3
                    export = cyrReporte3.ExportOptions
                Case 14
                    export = cyrReporte14.ExportOptions
                Case Else
                    export = cyrReporte14.ExportOptions
            End Select

            ' The export targets a disk file in PDF format, using default PDF and RTF options and
            ' the path set above in destinationdisk.
            With export

                .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                .ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                .DestinationOptions = destinationdisk
                .FormatOptions = RTFFormatOptions
            End With
            ' The actual export runs only for modRep 3 or 14. For any other value the options are
            ' set but no file is written.
            Select Case modRep
                Case 3
                    cyrReporte3.Export()
                Case 14
                    cyrReporte14.Export()
            End Select

            '*** Copia al disco de cedis

            If (mBolCedisRfc = True) Or (mBolRemoteRfc = True) Then

                ' Both branch-office folders are created whatever mRe is. CreateDirectory does
                ' nothing when a folder already exists.
                System.IO.Directory.CreateDirectory(mPathPdfReCedis)
                System.IO.Directory.CreateDirectory(mPathPdfCedis)

                Try
                    ' The copy overwrites any PDF of the same name in the branch-office folder, so
                    ' a reprint replaces the earlier file.
                    System.IO.File.Copy(PathBase, PathCedis, True)
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Sub
    ''' <summary>
    ''' Copies the rows visible through davCdx into a new datTabla that has the same columns as the
    ''' view's source table. Callers must set davCdx first. An empty view gives an empty table that
    ''' still has the schema, so the report binds without error and simply shows no rows.
    ''' </summary>
    Private Sub Convierte_DataView_en_Tabla()

        ' Clone copies the table's structure and constraints but not its rows, so datTabla starts
        ' empty with the right columns.
        datTabla = davCdx.Table.Clone

        ' The loop goes through the view, not the underlying table, so filtering and sort order
        ' are kept. For example, a view showing 3 of 10 rows yields a 3-row datTabla in view
        ' order. ImportRow keeps each row's values and row state.
        For intI = 0 To davCdx.Count - 1
            datTabla.ImportRow(davCdx.Item(intI).Row)
        Next
    End Sub
    ''' <summary>
    ''' Hides the viewer's status bar and shrinks its page tab strip to fixed 0-by-1 button tabs, so
    ''' the tabs take almost no space. Controls are matched by type name because the viewer's inner
    ''' controls are not exposed as typed members.
    ''' </summary>
    Private Sub ConfiguraReporte()
        Dim pageViewer As CrystalDecisions.Windows.Forms.PageView
        Dim control As Object

        Dim tabControl As New System.Windows.Forms.TabControl
        ' Type names are upper-cased before comparison, so the match does not depend on the case
        ' of the class names.
        For Each control In Me.CrystalReportViewer1.Controls
            Dim type As String = UCase(control.GetType().Name)

            Select Case type
                Case "PAGEVIEW"
                    pageViewer = control
                    ' The page view's first child is cast to a TabControl. A different first child
                    ' makes DirectCast throw InvalidCastException.
                    tabControl = DirectCast(pageViewer.Controls(0), System.Windows.Forms.TabControl)
                Case "STATUSBAR"
                    CType(control, System.Windows.Forms.StatusBar).Visible = False
            End Select
        Next

        ' If no page view is found, this styles the TabControl created locally above, which is not
        ' on screen, so nothing visible changes.
        With tabControl
            .ItemSize = New System.Drawing.Size(0, 1)
            .SizeMode = TabSizeMode.Fixed
            .Appearance = TabAppearance.Buttons
        End With
    End Sub

End Class
