' Shows the invoices, cancelled invoices or credit notes of one chosen day from the RFC database
' in a grid with running totals, and exports them to a fixed-width text file of "P"/"M" entry
' lines in the accounting folder. Loading queries every invoice of the selected date into a
' DataView. A change of document kind only narrows that view with a RowFilter, while a change of
' date queries the database again. The export walks the filtered view through the grid cursor and
' writes a header, one line per document, then income lines and a VAT line. When a configuration
' flag is set, income is split by location and VAT rate through per-invoice detail and rate
' lookups. Much state passes through form fields (current row values, padded amounts, open
' connections, file number 1), so helper routines depend on their caller setting those fields
' first.
Imports System.Data.SqlClient
Imports System.IO

Public Class frmRfc_ManExpFac
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each database routine uses its own connection field. Exhibe_Cdx and Leer_Cta rely on their
    ''' caller having already opened cnnBDCdx or cnnBDCta, whereas Exhibe_grid, Leer_Parametros and
    ''' Leer_Iva open and close their own connection.
    ''' </summary>
    Dim cnnBDOpe As New SqlConnection 'Conexión SQL
    Dim cnnBDRfc As New SqlConnection 'Conexión SQL
    Dim cnnBDIva As New SqlConnection 'Conexión SQL
    Dim cnnBDCta As New SqlConnection 'Conexión SQL
    Dim cnnBDCdx As New SqlConnection 'Conexión SQL
    Dim cnnBDRfcFec As New SqlConnection 'Conexión SQL
    Dim cnnBDOpeCdxIns As New SqlConnection 'Conexión SQL
    Dim cnnBDOpeCdx As New SqlConnection 'Conexión SQL
    Dim cnnBDOpeGpo As New SqlConnection 'Conexión SQL
    Dim cnnBDOpeSel As New SqlConnection 'Conexión SQL
    Dim cnnBDOpePrv As New SqlConnection 'Conexión SQL

    Dim dapParametros As New SqlDataAdapter 'Adaptador de comando para suctipos
    Dim darParametros As SqlDataReader
    Dim dasParametros As New DataSet 'DataSet de suctipos
    Dim cmdParametros As New SqlCommand 'Comando de acción para SQL
    Dim strParametros As String

    Dim dapPrv As New SqlDataAdapter 'Adaptador de comando para suctipos
    Dim dasPrv As New DataSet 'DataSet de suctipos
    Dim cmdPrv As New SqlCommand 'Comando de acción para SQL
    Dim strPrv As String
    Dim davPrv As New DataView 'DataView para filtrar suctipos
    Dim datPrv As New DataTable 'DataTable para filtrar suctipos
    Dim darPrv As SqlDataReader

    Dim dapRfc As New SqlDataAdapter 'Adaptador de comando para suctipos
    Dim dasRfc As New DataSet 'DataSet de suctipos
    Dim cmdRfc As New SqlCommand 'Comando de acción para SQL
    Dim strRfc As String
    Dim davRfc As New DataView 'DataView para filtrar suctipos
    Dim datRfc As New DataTable 'DataTable para filtrar suctipos

    Dim dapIva As New SqlDataAdapter 'Adaptador de comando para suctipos
    Dim darIva As SqlDataReader
    Dim dasIva As New DataSet 'DataSet de suctipos
    Dim cmdIva As New SqlCommand 'Comando de acción para SQL
    Dim strIva As String
    Dim davIva As New DataView 'DataView para filtrar suctipos
    Dim datIva As New DataTable 'DataTable para filtrar suctipos

    Dim dapCta As New SqlDataAdapter 'Adaptador de comando para suctipos
    Dim darCta As SqlDataReader
    Dim dasCta As New DataSet 'DataSet de suctipos
    Dim cmdCta As New SqlCommand 'Comando de acción para SQL
    Dim strCta As String
    Dim davCta As New DataView 'DataView para filtrar suctipos
    Dim datCta As New DataTable 'DataTable para filtrar suctipos

    Dim dapCdx As New SqlDataAdapter 'Adaptador de comando para suctipos
    Dim dasCdx As New DataSet 'DataSet de suctipos
    Dim cmdCdx As New SqlCommand 'Comando de acción para SQL
    Dim strCdx As String
    Dim davCdx As New DataView 'DataView para filtrar suctipos
    Dim datCdx As New DataTable 'DataTable para filtrar suctipos

    Dim cmdFec As New SqlCommand 'Comando de acción para SQL

    Dim strFec As String

    Dim dapGpo As New SqlDataAdapter 'Adaptador de comando para suctipos
    Dim cmdGpo As New SqlCommand 'Comando de acción para SQL
    Dim darGpo As SqlDataReader
    Dim dasGpo As New DataSet 'DataSet de suctipos
    Dim strGpo As String

    Dim dapSel As New SqlDataAdapter 'Adaptador de comando para suctipos
    Dim cmdSel As New SqlCommand 'Comando de acción para SQL
    Dim darSel As SqlDataReader
    Dim dasSel As New DataSet 'DataSet de tipos
    Dim strSel As String

    Dim dapCdxIns As New SqlDataAdapter 'Adaptador de comando para suctipos
    Dim dasCdxIns As New DataSet 'DataSet de suctipos
    Dim cmdCdxIns As New SqlCommand 'Comando de acción para SQL
    Dim strCdxIns As String
    Dim davCdxIns As New DataView 'DataView para filtrar suctipos
    Dim datCdxIns As New DataTable 'DataTable para filtrar suctipos
    Dim dr1, dr2 As DataRow 'DataRow para manejo de suctipos

    Dim bolExistePrv As Boolean 'Mantiene el valor de la busqueda
    Dim BolExisteBas, bolExisteGpo, bolExisteSel As Boolean

    ''' <summary>
    ''' intJ is read by Leer_Cta as its lookup key, so the loop that calls it must use this shared
    ''' field and not a local variable.
    ''' </summary>
    Dim intI, intJ, intReg, intMax As Integer
    Dim strGpoDes, strSelDes As String
    Dim strNomImg As String

    Dim strFilMes As String
    Dim strArch, strFiltro, strFilNombre, strFilTip, strFilGpo, strFilSel, strMsg, strFec1, strFec2, strExt As String
    Dim strFilFecha, strFecha1, strFecha2 As String
    Dim strCvePrv, strNomPrv, strTte, strTop As String


    Dim strFilStatus, strDesc As String

    Dim strGSub, strGiva, strTex As String

    Dim strNex, strPai, strNac As String

    Dim decVa15, decVa10, decVa0, decVaEx As Decimal
    Dim decIvNa15, decIvNa10, decIvNa0, decIvNaEx As Decimal
    Dim decVaIm15, decVaIm10, decVaIm0, decVaImEx As Decimal
    Dim decIvNaIm15, decIvNaIm10, decIvNaIm0, decIvNaImEx As Decimal
    Dim decIvRe, decIvDvDc As Decimal

    Dim decSubtotal, decIva, decTotal, decPropina As Decimal

    Dim decTc, decTotTot As Decimal

    Dim decSubT, decIvaT, decTotT As Decimal
    Dim decGSub, decGIva, decGTot As Decimal

    Dim decSubtotalg, decIvag, decTotalg, decPropinag As Decimal
    ''' <summary>
    ''' Values of the row currently being exported. They are overwritten on every iteration and read
    ''' by the line-building code that follows in the same routine.
    ''' </summary>
    Dim strFac5, strFec5, strRfc5, strNom5, strNota5, strUuid5, strMon5, strTotal, strTc As String
    Dim strTabIva As String

    Dim datFecha1, datFecha2 As DateTime ' Fecha del Sistema

    ''' <summary>
    ''' Stays True while Load sets the date and the document kind, so the change handlers skip their
    ''' reload until Load has finished.
    ''' </summary>
    Dim bLoad As Boolean = True

    Dim fs As FileStream
    Dim br As BinaryReader

    ''' <summary>
    ''' Folder appended to the drive or server share by Validar_Carpeta to form strPath.
    ''' </summary>
    Dim strPathFacRfc As String = "\TrfRfc"
    Dim strFue, strDes As String
    Dim strPf As String
    Dim strPath, strPath2, strLinea, strRep As String
    Dim strTipPF As String
    Dim strSqlFecha, strFechaG As String
    Dim strLoc, strCtaCnt As String
    Dim proLoc As New Process

    ''' <summary>
    ''' Folder under Program Files where Exhibe_reporte looks for notepad.exe.
    ''' </summary>
    Dim strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"

    Dim decSub0, decSub16, decDsc, decPorDsc, decPorIva As Decimal
    Dim intLoc(9) As Integer
    Dim IntLocX, intTip As Integer
    ''' <summary>
    ''' Income per location slot and VAT rate for the split export. Only indices 1 to 9 are ever
    ''' filled, because IntLocX is forced into that range.
    ''' </summary>
    Dim decSubIva0(9), decSubIva8(9), decSubIva16(9) As Decimal

    Private Sub frmCom_ConsultaProveedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a 64-bit processor the x86 Program Files folder is used, otherwise the normal one;
        ' strPf is later prefixed to strDirUti to find the text viewer.
        strPf = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPf = "AMD64" Then
            strPf = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPf = System.Environment.GetEnvironmentVariable("programfiles")
        End If

        modClaveRfc = ""
        ' Setting the date and the combo here raises their change events, but bLoad is still True,
        ' so no query runs until Exhibe_grid below.
        Inicializar_filtros()
        ' Loads the bank, VAT and income account codes that the export pads into its "M" lines.
        Leer_Parametros()
        ' bLoad is cleared before the first load, so later date and kind changes made by the user
        ' reload the grid.
        bLoad = False
        Exhibe_grid()
        Procesa_grid()
        Tool_tips()
        modStrSort = ""
        strGpoDes = ""
        strSelDes = ""

        ' Position 7 of the shared mVecRfc is set to "1" just before it is tested, so this form
        ' always shows ".txt". The export routines test the same position and so take their space-
        ' or pipe-separated branch.
        Mid(mVecRfc, 7, 1) = "1"

        If Mid(mVecRfc, 7, 1) = "1" Then 'txt
            lblExt.Text = ".txt"
        Else 'csv
            lblExt.Text = ".csv"
        End If

        ' These set strPath and strPath2, which the export routines and Exhibe_reporte build file
        ' names from, so they must run before any toolbar action.
        Validar_Carpeta()
        Validar_CarpetaPol()

        '***********************************************************************************************
        Dim aFrm As New claseResizeForm
        'LLAMAMOS AL PROCCEDIMIENTO RESIZE DE LA CLASE claseResizeForm 
        'Y LE MANDAMOS COMO PARAMETROS EL FORMULARIO Y EL ANCHO Y ALTO DEL FORMULARIO
        aFrm.ResizeForm(Me, mWidht, mHeight)

        'LLAMAMOS AL PROCEDIMIENTO RESIZEGRID Y LE MANDAMOS EL GRID A 
        'REDIMENCIONAR COMO PARAMETRO(OPCIONAL)
        mGrd = grdRfc
        ' ResizeGrid is called without arguments, so the grid reaches it through the shared mGrd
        ' assigned just before.
        aFrm.ResizeGrid()
        '***********************************************************************************************
        Me.CenterToScreen()
        'PROCEDIMIENTO PARA CARGAR EL ICONO Y LOGO  DEL SISTEMA
        Dim aLogoSierra As New claseLogoSierra
        aLogoSierra.clase_ExhibeLogo()

        'ASIGNAMOS EL LOGO DE SIERRA AL CONTROL PICLOGO DEL FORMULARIO 
        'Y EL ICONO AL FORMULARIO
        Try
            ' A missing logo or icon is ignored so the form still opens.
            PicLogo.Image = aLogoSierra.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = aLogoSierra.clase_icon
        Catch ex As Exception

        End Try
        ' Focus starts on the file name box that Asigna_Arch has already filled.
        txtArch.Focus()
    End Sub

    ''' <summary>
    ''' Handles click, double-click and cell change so that the whole current row stays highlighted;
    ''' -1 means the grid has no current row.
    ''' </summary>
    Private Sub grdRfc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdRfc.DoubleClick, grdRfc.Click, grdRfc.CurrentCellChanged
        If grdRfc.CurrentRowIndex <> -1 Then
            grdRfc.Select(grdRfc.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' A date change needs a new query, because Exhibe_grid loads only that day's invoices. The
    ''' grid is then filtered, totalled and the file name rebuilt.
    ''' </summary>
    Private Sub dtpFec_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFec.ValueChanged
        If bLoad = False Then
            Exhibe_grid()
            Procesa_grid()

            Asigna_Arch()
        End If
    End Sub

    ''' <summary>
    ''' A kind change reuses the rows already loaded for the day. Asigna_Arch runs first so that the
    ''' file name prefix and the Create button's state match the new kind.
    ''' </summary>
    Private Sub cmbStaFac_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStaFac.SelectedIndexChanged
        If bLoad = False Then
            Asigna_Arch()
            Procesa_grid()
        End If
    End Sub

    ''' <summary>
    ''' Opens the previously exported file of the current name in the notepad copy from the
    ''' utilities folder.
    ''' </summary>
    Private Sub Exhibe_reporte()
        ' Changing to the accounting folder makes both the Dir check and the relative file
        ' argument passed to the viewer resolve there.
        ChDir(strPath2)

        strRep = txtArch.Text.Trim + lblExt.Text.Trim

        ' Dir returns an empty string when no such file exists, so the user is told instead of
        ' starting the viewer with a missing file.
        If Dir(strRep) = "" Then
            MessageBox.Show("No existe el reporte.." + strRep, "Comunicación remota", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If
        Try
            proLoc = New Process
            proLoc.StartInfo.FileName = strPf + strDirUti + "\notepad.exe"
            proLoc.StartInfo.Arguments = strRep
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proLoc.Start()
            ' WaitForExit keeps this form blocked until the viewer is closed.
            proLoc.WaitForExit()
            proLoc.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one delimited line per row of the filtered view into the strPath folder, using the
    ''' same file name as the accounting export.
    ''' </summary>
    Private Sub Crear_ArchivoTxt()

        If davRfc.Count > 0 Then
            ' The progress bar maximum equals the row count, and each row advances it by one step.
            intMax = davRfc.Count
            Parametros_ProgressBar()

            strArch = strPath + "\" + txtArch.Text.Trim + lblExt.Text.Trim

            Try
                ' Removes any earlier file of the same name. The error raised when there is none
                ' is swallowed, and Output mode creates the file anew in either case.
                Kill(strArch)
            Catch ex As Exception

            End Try

            FileOpen(1, strArch, OpenMode.Output) 'Abre el archivo

            For intI = 0 To davRfc.Count - 1

                PBar1.PerformStep()
                strLinea = ""
                ' The grid is bound to davRfc, so moving its cursor to intI makes CurrentRowIndex
                ' equal intI and index the same row of the view.
                grdRfc.UnSelect(grdRfc.CurrentRowIndex)
                grdRfc.CurrentRowIndex = intI

                Try
                    ' Each field read is wrapped so that a null or unconvertible value becomes ""
                    ' or 0 instead of stopping the export. CInt turns a stored 12.0 into "12".
                    strFac5 = CInt(davRfc.Item(grdRfc.CurrentRowIndex).Item("aFactura")).ToString
                Catch ex As Exception
                    strFac5 = ""
                End Try
                Try
                    strNota5 = CInt(davRfc.Item(grdRfc.CurrentRowIndex).Item("aFolioNota")).ToString
                Catch ex As Exception
                    strNota5 = ""
                End Try
                Try
                    strFec5 = CDate(davRfc.Item(grdRfc.CurrentRowIndex).Item("aFecha")).ToShortDateString
                Catch ex As Exception
                    strFec5 = ""
                End Try
                Try
                    strRfc5 = davRfc.Item(grdRfc.CurrentRowIndex).Item("aRfc").Trim
                Catch ex As Exception
                    strRfc5 = ""
                End Try
                Try
                    strNom5 = davRfc.Item(grdRfc.CurrentRowIndex).Item("aNombre").Trim
                Catch ex As Exception
                    strNom5 = ""
                End Try
                Try
                    decSubtotal = davRfc.Item(grdRfc.CurrentRowIndex).Item("aSubtotal")
                Catch ex As Exception
                    decSubtotal = 0
                End Try
                Try
                    decIva = davRfc.Item(grdRfc.CurrentRowIndex).Item("aIva")
                Catch ex As Exception
                    decIva = 0
                End Try
                Try
                    decTotal = davRfc.Item(grdRfc.CurrentRowIndex).Item("aTotal")
                Catch ex As Exception
                    decTotal = 0
                End Try
                Try
                    decPropina = davRfc.Item(grdRfc.CurrentRowIndex).Item("aPropina")
                Catch ex As Exception
                    decPropina = 0
                End Try

                ' Pipe-separated layout. For example, invoice 12 with no note, subtotal 1000, VAT
                ' 160 and no tip gives "12||<date>|<rfc>|<name>|1,000.00|160.00|1,160.00|0.00";
                ' the "#,##0.00" format adds thousands separators.
                If Mid(mVecRfc, 7, 1) = "1" Then 'txt
                    Try
                        strLinea = strFac5 + "|"
                        strLinea = strLinea + strNota5 + "|"
                        strLinea = strLinea + strFec5 + "|"
                        strLinea = strLinea + strRfc5 + "|"
                        strLinea = strLinea + strNom5 + "|"
                        strLinea = strLinea + Format(decSubtotal, "#,##0.00") + "|"
                        strLinea = strLinea + Format(decIva, "#,##0.00") + "|"
                        strLinea = strLinea + Format(decTotal, "#,##0.00") + "|"
                        strLinea = strLinea + Format(decPropina, "#,##0.00")
                    Catch ex As Exception

                    End Try
                Else 'csv

                    Try
                        strLinea = strFac5 + ", "
                        strLinea = strLinea + strNota5 + ", "
                        strLinea = strLinea + strFec5 + ", "
                        strLinea = strLinea + strRfc5 + ", "
                        strLinea = strLinea + strNom5 + ", "
                        strLinea = strLinea + Format(decSubtotal, "#,##0.00") + ", "
                        strLinea = strLinea + Format(decIva, "#,##0.00") + ", "
                        strLinea = strLinea + Format(decTotal, "#,##0.00") + ", "
                        strLinea = strLinea + Format(decPropina, "#,##0.00")
                    Catch ex As Exception

                    End Try
                End If

                Try
                    Print(1, strLinea)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try

                ' PrintLine with no items ends the record that Print started, so each row becomes
                ' one line.
                PrintLine(1)

            Next
            FileClose(1)
            Try
                ' Returns the cursor to the first row after the loop; the Try absorbs the failure
                ' raised when the grid has no rows.
                grdRfc.UnSelect(grdRfc.CurrentRowIndex)
                grdRfc.CurrentRowIndex = 0
                grdRfc.Select(grdRfc.CurrentRowIndex)
            Catch ex As Exception

            End Try
            PBar1.Visible = False
            MessageBox.Show("Archivo creado en: " + Chr(13) + strArch, "Archivo " + strArch + " creado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        lblRegs.Text = davRfc.Count.ToString
    End Sub

    ''' <summary>
    ''' Builds the accounting entry file in strPath2. It writes a "P" header, one "M" line per
    ''' document carrying the bank account and total, then income line or lines and one VAT line,
    ''' each with a 150-character description.
    ''' </summary>
    Private Sub Crear_ArchivoTxt2()

        If davRfc.Count > 0 Then
            intMax = davRfc.Count
            Parametros_ProgressBar()

            strArch = strPath2 + "\" + txtArch.Text.Trim + lblExt.Text.Trim

            Try
                Kill(strArch)
            Catch ex As Exception

            End Try

            Select Case cmbStaFac.SelectedIndex
                Case 0
                    strTipPF = "C"
                Case 1
                    strTipPF = "F"
                Case 2
                    strTipPF = "N"
            End Select

            ' The grand totals and all ten buckets are zeroed, so a second export in the same
            ' session does not add onto the first one.
            decGSub = 0
            decGIva = 0
            decGTot = 0

            For intI = 0 To 9
                decSubIva0(intI) = 0
                decSubIva8(intI) = 0
                decSubIva16(intI) = 0
            Next

            ' File number 1 stays open while Asignar_Movimiento writes to it. The Try/Finally
            ' below closes the file and the detail connection even when a step throws, but it has
            ' no Catch, so the exception still reaches the button handler.
            FileOpen(1, strArch, OpenMode.Output) 'Abre el archivo
            Try

            Try
                ' The header date comes from the picker as ddMMyyyy; the seventh of March becomes
                ' "0703" followed by the four-digit year.
                strFec5 = Format(dtpFec.Value.Date, "ddMMyyyy").ToString
            Catch ex As Exception
                strFec5 = Format(Now, "ddMMyyyy").ToString
            End Try
            ' The header reads "P <date> PF " for cancellations and invoices, and "P <date> NC "
            ' for credit notes.
            If Mid(mVecRfc, 7, 1) = "1" Then 'txt
                Try
                    strLinea = "P "
                    strLinea = strLinea + strFec5 + " "
                    Select Case cmbStaFac.SelectedIndex
                        Case 0
                            strLinea = strLinea + "PF "
                        Case 1
                            strLinea = strLinea + "PF "
                        Case 2
                            strLinea = strLinea + "NC "
                    End Select
                Catch ex As Exception

                End Try
            Else 'csv

                Try
                    strLinea = "P,"
                    strLinea = strLinea + strFec5 + ","
                    strLinea = strLinea + "PF,"
                Catch ex As Exception

                End Try
            End If

            Try
                Print(1, strLinea)
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try

            PrintLine(1)

            ' Opened once and kept open for the whole loop, because Exhibe_Cdx fills its adapter
            ' on this connection without opening it.
            cnnBDCdx.ConnectionString = modstrcnnBDRFC
            cnnBDCdx.Open()

            For intI = 0 To davRfc.Count - 1

                PBar1.PerformStep()
                strLinea = ""
                grdRfc.UnSelect(grdRfc.CurrentRowIndex)
                grdRfc.CurrentRowIndex = intI

                Try
                    ' The unpadded invoice number serves as the detail lookup key in Exhibe_Cdx
                    ' and later as the number shown in the description.
                    strFac5 = CInt(davRfc.Item(grdRfc.CurrentRowIndex).Item("aFactura")).ToString.Trim
                Catch ex As Exception
                    strFac5 = ""
                End Try

                Try
                    strFec5 = CDate(davRfc.Item(grdRfc.CurrentRowIndex).Item("aFecha")).ToShortDateString
                Catch ex As Exception
                    strFec5 = Now.ToShortDateString
                End Try

                Try
                    ' The fourth character of aFeAdu picks the location slot. A value starting
                    ' "ABC3" gives slot 3, while "0", a non-digit, a null or a value shorter than
                    ' four characters all fall to slot 1, so IntLocX is always between 1 and 9.
                    strLoc = davRfc.Item(grdRfc.CurrentRowIndex).Item("aFeAdu").Trim
                    strLoc = Mid(strLoc, 4, 1)
                Catch ex As Exception
                    strLoc = "1"
                End Try

                If Val(strLoc) = 0 Then
                    strLoc = "1"
                End If
                IntLocX = CInt(Val(strLoc))

                Try
                    strRfc5 = davRfc.Item(grdRfc.CurrentRowIndex).Item("aRfc").Trim
                Catch ex As Exception
                    strRfc5 = ""
                End Try
                Try
                    strNom5 = davRfc.Item(grdRfc.CurrentRowIndex).Item("aNombre").Trim
                Catch ex As Exception
                    strNom5 = ""
                End Try


                Try
                    decSubT = davRfc.Item(grdRfc.CurrentRowIndex).Item("aSubtotal")
                Catch ex As Exception
                    decSubT = 0
                End Try
                ' Grand totals accumulated across all rows feed the closing income and VAT lines.
                decGSub += decSubT
                Try
                    decIvaT = davRfc.Item(grdRfc.CurrentRowIndex).Item("aIva")
                Catch ex As Exception
                    decIvaT = 0
                End Try
                decGIva += decIvaT
                Try
                    decTotal = davRfc.Item(grdRfc.CurrentRowIndex).Item("aTotal")
                Catch ex As Exception
                    decTotal = 0
                End Try
                decGTot += decTotal

                Try
                    decDsc = davRfc.Item(grdRfc.CurrentRowIndex).Item("aDsc")
                Catch ex As Exception
                    decDsc = 0
                End Try
                Try
                    ' Discount as a fraction of the amount before discount: a discount of 100 on a
                    ' subtotal of 900 gives 100 / 1000 = 0.1. A zero denominator throws and leaves
                    ' 0.
                    decPorDsc = decDsc / (decSubT + decDsc)
                Catch ex As Exception
                    decPorDsc = 0
                End Try

                ' Position 59 of mVecRfc turns on the split of income by location and VAT rate.
                ' This step must run before strFac5 is zero-padded further down, because
                ' Exhibe_Cdx looks up the invoice by strFac5.
                If Mid(mVecRfc, 59, 1) = "1" Then

                    Exhibe_Cdx()

                    For intJ = 0 To davCdx.Count - 1
                        Try
                            ' The line's VAT key is normalised through Decimal before the rate
                            ' lookup; a null or non-numeric key becomes "0".
                            strTabIva = CStr(CDec(davCdx.Item(intJ).Item("aTabIva")))
                        Catch ex As Exception
                            strTabIva = "0"
                        End Try

                        ' Leer_Iva resets decPorIva to 0 before it reads, so a key with no rate
                        ' row lands in the 0% bucket.
                        Leer_Iva() 'Carga porcentage de Iva

                        ' Rates are matched as whole percentages. Lines at 0, 8 and 16 go to their
                        ' own buckets and any other nonzero rate is added to the 16 bucket. A null
                        ' extension makes the addition throw, and that line is skipped.
                        Select Case decPorIva

                            Case 0
                                Try
                                    decSubIva0(IntLocX) += davCdx.Item(intJ).Item("aExtension")
                                Catch ex As Exception

                                End Try

                            Case 8
                                Try
                                    decSubIva8(IntLocX) += davCdx.Item(intJ).Item("aExtension")
                                Catch ex As Exception

                                End Try


                            Case 16
                                Try
                                    decSubIva16(IntLocX) += davCdx.Item(intJ).Item("aExtension")
                                Catch ex As Exception

                                End Try

                            Case Else
                                Try
                                    decSubIva16(IntLocX) += davCdx.Item(intJ).Item("aExtension")
                                Catch ex As Exception

                                End Try

                        End Select

                    Next

                End If

                Try
                    strUuid5 = davRfc.Item(grdRfc.CurrentRowIndex).Item("aUuid").Trim
                Catch ex As Exception
                    strUuid5 = ""
                End Try

                Try
                    decTc = davRfc.Item(grdRfc.CurrentRowIndex).Item("aTca")
                Catch ex As Exception
                    ' A row without an exchange rate is written as 1, which shows as 1.00000.
                    decTc = 1
                End Try

                Try
                    strNota5 = davRfc.Item(grdRfc.CurrentRowIndex).Item("aFolioNota").ToString.Trim
                Catch ex As Exception
                    strNota5 = ""
                End Try

                If Mid(mVecRfc, 7, 1) = "1" Then 'txt

                    Try
                        ' The bank account is padded to 19 characters. Trimming first makes the
                        ' repeat on every row give the same result. An account longer than 19
                        ' makes StrDup get a negative count and throw, which leaves 19 blanks.
                        mAcBan = mAcBan.Trim + StrDup(19 - Len(mAcBan.Trim), " ")
                    Catch ex As Exception
                        mAcBan = StrDup(19, " ")
                    End Try

                    ' Amounts use no thousands separator and are right-aligned in 15 characters:
                    ' 1160 becomes "1160.00" preceded by 8 spaces. A value too long to fit becomes
                    ' blanks.
                    strTotal = Format(decTotal, "###0.00").ToString
                    Try
                        strTotal = StrDup(15 - Len(strTotal.Trim), " ") + strTotal.Trim
                    Catch ex As Exception
                        strTotal = StrDup(15, " ")
                    End Try

                    ' Invoice 123 gives "FACTURA/00000123  <date>  <name>". Credit note 45 against
                    ' invoice 123 gives "NOTA DE CREDITO/00000045  <date>  a  F/00000123  <name>".
                    Select Case cmbStaFac.SelectedIndex
                        Case 0
                            strDesc = "FACTURA CANCELADA/" + StrDup(8 - Len(strFac5), "0") + strFac5 + "  " + strFec5 + "  " + strNom5
                        Case 1
                            strDesc = "FACTURA/" + StrDup(8 - Len(strFac5), "0") + strFac5 + "  " + strFec5 + "  " + strNom5
                        Case 2
                            strDesc = "NOTA DE CREDITO/" + StrDup(8 - Len(strFac5), "0") + strFac5 + "  " + strFec5 + "  a  F/" + StrDup(8 - Len(strNota5), "0") + strNota5 + "  " + strNom5
                    End Select

                    ' The description is always exactly 150 characters: longer text is cut and
                    ' shorter text is padded on the right.
                    If Len(strDesc.Trim) > 150 Then
                        strDesc = Mid(strDesc, 1, 150)
                    Else
                        strDesc = strDesc.Trim + StrDup(150 - Len(strDesc.Trim), " ")
                    End If

                    ' Fixed widths: invoice number right-aligned in 8, RFC left-aligned in 13,
                    ' UUID left-aligned in 36.
                    strFac5 = StrDup(8 - Len(strFac5), " ") + strFac5
                    strRfc5 = strRfc5 + StrDup(13 - Len(strRfc5), " ")
                    strUuid5 = strUuid5 + StrDup(36 - Len(strUuid5), " ")

                    ' The exchange rate is right-aligned in 15 with five decimals, so 1 gives the
                    ' same "        1.00000" that the closing lines write as a literal.
                    strTc = Format(decTc, "###0.00000").ToString
                    Try
                        strTc = StrDup(15 - Len(strTc.Trim), " ") + strTc.Trim
                    Catch ex As Exception
                        strTc = StrDup(15, " ")
                    End Try

                    ' Layout: "M", account(19), first amount(15), second amount(15), 8 blanks,
                    ' description(150), RFC(13), UUID(36), rate(15), separated by single spaces.
                    ' Invoices put the total in the first amount column and the other kinds put it
                    ' in the second; the closing lines use the opposite columns.
                    Try
                        strLinea = "M "
                        strLinea = strLinea + mAcBan + " "
                        Select Case cmbStaFac.SelectedIndex
                            Case 0, 2
                                strLinea = strLinea + StrDup(15, " ") + " "
                                strLinea = strLinea + strTotal + " "
                            Case 1
                                strLinea = strLinea + strTotal + " "
                                strLinea = strLinea + StrDup(15, " ") + " "
                        End Select
                        strLinea = strLinea + StrDup(8, " ") + " "
                        strLinea = strLinea + strDesc + " "
                        strLinea = strLinea + strRfc5 + " "
                        strLinea = strLinea + strUuid5 + " "
                        strLinea = strLinea + strTc
                    Catch ex As Exception

                    End Try

                Else 'csv

                    Try
                        strLinea = "M,"
                        strLinea = strLinea + mAcBan + ","
                        Select Case cmbStaFac.SelectedIndex
                            Case 0, 2
                                strLinea = strLinea + StrDup(15, " ") + ","
                                strLinea = strLinea + strTotal + ","
                            Case 1
                                strLinea = strLinea + strTotal + ","
                                strLinea = strLinea + StrDup(15, " ") + ","
                        End Select
                        strLinea = strLinea + StrDup(8, " ") + ","
                        strLinea = strLinea + strDesc + ","
                        strLinea = strLinea + strRfc5 + ","
                        strLinea = strLinea + strUuid5 + ","
                        strLinea = strLinea + strTc
                    Catch ex As Exception

                    End Try
                End If

                Try
                    Print(1, strLinea)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try

                PrintLine(1)

            Next

            ' The loop is the last user of this connection; the Finally below closes it again,
            ' which is harmless.
            cnnBDCdx.Close()
            cnnBDCdx.Dispose()

            ' The income account is padded to 19 characters in the same way as the bank account,
            ' with blanks when it is too long.
            Try
                mAcIng = mAcIng.Trim + StrDup(19 - Len(mAcIng.Trim), " ")
            Catch ex As Exception
                mAcIng = StrDup(19, " ")
            End Try

            strGSub = Format(decGSub, "###0.00").ToString
            Try
                strGSub = StrDup(15 - Len(strGSub.Trim), " ") + strGSub.Trim
            Catch ex As Exception
                strGSub = StrDup(15, " ")
            End Try

            ' Summary text such as "FACTURACION DEL DIA <date>  12 FACTURAS". strFec5 now holds
            ' the last row's date, which the date filter makes the selected day.
            Select Case cmbStaFac.SelectedIndex
                Case 0 'Cancelaciones
                    strDesc = "CANCELACIONES DEL DIA " + strFec5 + "  " + davRfc.Count.ToString + " FACTURAS CANCELADAS"
                Case 1
                    strDesc = "FACTURACION DEL DIA " + strFec5 + "  " + davRfc.Count.ToString + " FACTURAS"
                Case 2
                    strDesc = "NOTAS DE CREDITO DEL DIA " + strFec5 + "  " + davRfc.Count.ToString + " NOTAS DE CREDITO"
            End Select

            If Len(strDesc.Trim) > 150 Then
                strDesc = Mid(strDesc, 1, 150)
            Else
                strDesc = strDesc.Trim + StrDup(150 - Len(strDesc.Trim), " ")
            End If

            If Mid(mVecRfc, 7, 1) = "1" Then 'txt
                ' With the split flag on, one line is written per location slot and rate with a
                ' positive sum; with it off, a single income line carries the grand subtotal.
                If Mid(mVecRfc, 59, 1) = "1" Then 'txt

                    ' Opened here because Leer_Cta runs its reader on cnnBDCta without opening it.
                    cnnBDCta.ConnectionString = modstrcnnBDRFC
                    cnnBDCta.Open()

                    ' Slots 1 to 9 match the range that IntLocX can take. The shared intJ also
                    ' serves as Leer_Cta's location key.
                    For intJ = 1 To 9

                        If decSubIva0(intJ) > 0 Then

                            strGSub = Format(decSubIva0(intJ), "###0.00").ToString
                            Try
                                strGSub = StrDup(15 - Len(strGSub.Trim), " ") + strGSub.Trim
                            Catch ex As Exception
                                strGSub = StrDup(15, " ")
                            End Try


                            ' intTip 0, 1 and 2 mark the 0%, 8% and 16% buckets and are matched
                            ' against RfcTabApl_Tip together with the slot to find the posting
                            ' account.
                            intTip = 0
                            Leer_Cta()
                            Asignar_Movimiento()
                        End If

                        If decSubIva8(intJ) > 0 Then

                            strGSub = Format(decSubIva8(intJ), "###0.00").ToString
                            Try
                                strGSub = StrDup(15 - Len(strGSub.Trim), " ") + strGSub.Trim
                            Catch ex As Exception
                                strGSub = StrDup(15, " ")
                            End Try


                            intTip = 1
                            Leer_Cta()
                            Asignar_Movimiento()
                        End If

                        If decSubIva16(intJ) > 0 Then

                            strGSub = Format(decSubIva16(intJ), "###0.00").ToString
                            Try
                                strGSub = StrDup(15 - Len(strGSub.Trim), " ") + strGSub.Trim
                            Catch ex As Exception
                                strGSub = StrDup(15, " ")
                            End Try


                            intTip = 2
                            Leer_Cta()
                            Asignar_Movimiento()
                        End If

                    Next

                    cnnBDCta.Close()
                    cnnBDCta.Dispose()

                Else

                    ' Single income line: income account, the grand subtotal in the column
                    ' opposite to the per-document totals, blank RFC and UUID, and rate 1.
                    Try
                        strLinea = "M "
                        strLinea = strLinea + mAcIng + " "
                        Select Case cmbStaFac.SelectedIndex
                            Case 0, 2
                                strLinea = strLinea + strGSub + " "
                                strLinea = strLinea + StrDup(15, " ") + " "
                            Case 1
                                strLinea = strLinea + StrDup(15, " ") + " "
                                strLinea = strLinea + strGSub + " "
                        End Select
                        strLinea = strLinea + StrDup(8, " ") + " "
                        strLinea = strLinea + strDesc + " "
                        strLinea = strLinea + StrDup(13, " ") + " "
                        strLinea = strLinea + StrDup(36, " ") + " "
                        strLinea = strLinea + "        1.00000"
                    Catch ex As Exception

                    End Try

                    Try
                        Print(1, strLinea)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try

                    PrintLine(1)

                End If
            Else 'csv

                Try
                    strLinea = "M "
                    strLinea = strLinea + mAcIng + ","
                    Select Case cmbStaFac.SelectedIndex
                        Case 0, 2
                            strLinea = strLinea + strGSub + ","
                            strLinea = strLinea + StrDup(15, " ") + ","
                        Case 1
                            strLinea = strLinea + StrDup(15, " ") + ","
                            strLinea = strLinea + strGSub + ","
                    End Select
                    strLinea = strLinea + StrDup(8, " ") + ","
                    strLinea = strLinea + strDesc + ","
                    strLinea = strLinea + StrDup(13, " ") + ","
                    strLinea = strLinea + StrDup(36, " ") + ","
                    strLinea = strLinea + "        1.00000"
                Catch ex As Exception

                End Try
                Try
                    Print(1, strLinea)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try

                PrintLine(1)

            End If

            ' The VAT line is forced to total minus subtotal. Since aTotal is subtotal + VAT −
            ' withheld VAT − withheld ISR, subtotal 1000, VAT 160 and withheld VAT 106.67 give a
            ' total of 1053.33 and a VAT line of 53.33. With the split flag off, the two columns
            ' then carry equal sums.
            If decGSub + decGIva <> decGTot Then
                decGIva = decGTot - decGSub
            End If

            ' The VAT account is padded to 19 characters like the other accounts.
            Try
                mAcIva = mAcIva.Trim + StrDup(19 - Len(mAcIva.Trim), " ")
            Catch ex As Exception
                mAcIva = StrDup(19, " ")
            End Try

            strGiva = Format(decGIva, "###0.00").ToString
            Try
                strGiva = StrDup(15 - Len(strGiva.Trim), " ") + strGiva.Trim
            Catch ex As Exception
                strGiva = StrDup(15, " ")
            End Try

            If Mid(mVecRfc, 7, 1) = "1" Then 'txt

                Try
                    strLinea = "M "
                    strLinea = strLinea + mAcIva + " "
                    Select Case cmbStaFac.SelectedIndex
                        Case 0, 2
                            strLinea = strLinea + strGiva + " "
                            strLinea = strLinea + StrDup(15, " ") + " "
                        Case 1
                            strLinea = strLinea + StrDup(15, " ") + " "
                            strLinea = strLinea + strGiva + " "
                    End Select
                    strLinea = strLinea + StrDup(8, " ") + " "
                    strLinea = strLinea + strDesc + " "
                    strLinea = strLinea + StrDup(13, " ") + " "
                    strLinea = strLinea + StrDup(36, " ") + " "
                    strLinea = strLinea + "        1.00000"
                Catch ex As Exception

                End Try

            Else 'csv

                Try
                    strLinea = "M "
                    strLinea = strLinea + mAcIva + ","
                    Select Case cmbStaFac.SelectedIndex
                        Case 0, 2
                            strLinea = strLinea + strGiva + ","
                            strLinea = strLinea + StrDup(15, ",") + " "
                        Case 1
                            strLinea = strLinea + StrDup(15, ",") + " "
                            strLinea = strLinea + strGiva + ","
                    End Select
                    strLinea = strLinea + StrDup(8, " ") + ","
                    strLinea = strLinea + strDesc + ","
                    strLinea = strLinea + StrDup(13, " ") + ","
                    strLinea = strLinea + StrDup(36, " ") + ","
                    strLinea = strLinea + "        1.00000"
                Catch ex As Exception

                End Try
            End If

            Try
                Print(1, strLinea)
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try

            PrintLine(1)

            Finally
                ' Runs even when an earlier step throws, so the file and the detail connection are
                ' released.
                FileClose(1)
                cnnBDCdx.Close()
            End Try
            Try
                ' Returns the grid to its first row; the Try absorbs the empty-grid case.
                grdRfc.UnSelect(grdRfc.CurrentRowIndex)
                grdRfc.CurrentRowIndex = 0
                grdRfc.Select(grdRfc.CurrentRowIndex)
            Catch ex As Exception

            End Try
            PBar1.Visible = False
            MessageBox.Show("Archivo creado en: " + Chr(13) + strArch, "Archivo " + strArch + " creado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        lblRegs.Text = davRfc.Count.ToString

    End Sub

    ''' <summary>
    ''' Writes one income line for the split export. It relies on Leer_Cta having set strCtaCnt, on
    ''' the caller having set strGSub and strDesc, and on file number 1 being open.
    ''' </summary>
    Private Sub Asignar_Movimiento()

        Try
            strLinea = "M "
            strLinea = strLinea + strCtaCnt + " "
            ' Income goes in the column opposite to the per-document totals: the second column for
            ' invoices, the first for cancellations and credit notes.
            Select Case cmbStaFac.SelectedIndex
                Case 0, 2
                    strLinea = strLinea + strGSub + " "
                    strLinea = strLinea + StrDup(15, " ") + " "
                Case 1
                    strLinea = strLinea + StrDup(15, " ") + " "
                    strLinea = strLinea + strGSub + " "
            End Select
            strLinea = strLinea + StrDup(8, " ") + " "
            strLinea = strLinea + strDesc + " "
            strLinea = strLinea + StrDup(13, " ") + " "
            strLinea = strLinea + StrDup(36, " ") + " "
            strLinea = strLinea + "        1.00000"
        Catch ex As Exception

        End Try

        Try
            ' If file 1 is not open, Print fails and its message is shown; PrintLine sits outside
            ' the Try.
            Print(1, strLinea)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try

        PrintLine(1)

    End Sub

    ''' <summary>
    ''' The grid is unbound while the view's filter changes and rebound afterwards, then the totals
    ''' are recomputed over the filtered rows.
    ''' </summary>
    Private Sub Procesa_grid()
        grdRfc.DataSource = Nothing
        Ejecuta_Proceso()
        grdRfc.DataSource = davRfc
        Exhibe_Total()
    End Sub

    ''' <summary>
    ''' Sums subtotal, VAT, total and tip over the filtered rows by walking the grid cursor,
    ''' treating null values as 0. With no rows, all four labels show "0.00".
    ''' </summary>
    Private Sub Exhibe_Total()
        lblRegs.Text = davRfc.Count.ToString

        If davRfc.Count > 0 Then

            decSubtotalg = 0
            decIvag = 0
            decTotalg = 0
            decPropinag = 0

            For intI = 0 To davRfc.Count - 1
                grdRfc.UnSelect(grdRfc.CurrentRowIndex)
                grdRfc.CurrentRowIndex = intI
                Try
                    decSubtotal = davRfc.Item(grdRfc.CurrentRowIndex).Item("aSubtotal")
                Catch ex As Exception
                    decSubtotal = 0
                End Try
                Try
                    decIva = davRfc.Item(grdRfc.CurrentRowIndex).Item("aIva")
                Catch ex As Exception
                    decIva = 0
                End Try
                Try
                    decTotal = davRfc.Item(grdRfc.CurrentRowIndex).Item("aTotal")
                Catch ex As Exception
                    decTotal = 0
                End Try
                Try
                    decPropina = davRfc.Item(grdRfc.CurrentRowIndex).Item("aPropina")
                Catch ex As Exception
                    decPropina = 0
                End Try

                decSubtotalg = decSubtotalg + decSubtotal
                decIvag = decIvag + decIva
                decTotalg = decTotalg + decTotal
                decPropinag = decPropinag + decPropina
            Next

            lblSubtotal.Text = Format(decSubtotalg, "#,##0.00")
            lblIva.Text = Format(decIvag, "#,##0.00")
            lblTotal.Text = Format(decTotalg, "#,##0.00")
            lblPropina.Text = Format(decPropinag, "#,##0.00")
            Try
                grdRfc.UnSelect(grdRfc.CurrentRowIndex)
                grdRfc.CurrentRowIndex = 0
                grdRfc.Select(grdRfc.CurrentRowIndex)
            Catch ex As Exception

            End Try
        Else
            lblSubtotal.Text = Format(0, "#,##0.00")
            lblIva.Text = Format(0, "#,##0.00")
            lblTotal.Text = Format(0, "#,##0.00")
            lblPropina.Text = Format(0, "#,##0.00")
        End If


    End Sub
    ''' <summary>
    ''' Builds the RowFilter that narrows the day's loaded rows to one document kind, and stores the
    ''' same expression in the shared modStrFiltro.
    ''' </summary>
    Private Sub Ejecuta_Proceso()
        strFecha1 = Format(dtpFec.Value.Date, "yyyyMMdd")
        ' The range uses the picker's short-date text quoted by PreparaStr, for example "(aFecha
        ' >= '<d>' AND aFecha <= '<d> 23:59:59')", so it covers the whole day.
        strFilFecha = "(aFecha >= " + PreparaStr(dtpFec.Value.ToShortDateString) + " AND aFecha <= " + PreparaStr(dtpFec.Value.ToShortDateString + " 23:59:59") + ")"

        strFiltro = ""

        ' The combo index maps to aTipo: 0 gives "Z", 1 gives "F" and 2 gives "N". Index 0 filters
        ' on "Z" here while its file name prefix is "C".
        Select Case cmbStaFac.SelectedIndex

            Case 0
                strFilStatus = "(aTipo = " + PreparaStr("Z") + ")"
            Case 1
                strFilStatus = "(aTipo = " + PreparaStr("F") + ")"
            Case 2
                strFilStatus = "(aTipo = " + PreparaStr("N") + ")"
            Case 3
                strFilStatus = ""
        End Select


        Asigna_Arch()

        ' strFiltro is cleared again, so the date condition is always placed first and the status
        ' condition is joined after it with AND.
        strFiltro = ""

        If strFiltro = "" Then
            strFiltro = strFilFecha
        Else
            strFiltro = strFiltro + " AND " + strFilFecha
        End If

        If strFiltro = "" Then
            strFiltro = strFilStatus
        Else
            strFiltro = strFiltro + " AND " + strFilStatus
        End If

        davRfc.RowFilter = strFiltro
        modStrFiltro = strFiltro

    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdRfc, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub

    ''' <summary>
    ''' Loads every invoice of the picked day joined with its customer, computing aTotal as subtotal
    ''' + VAT − withheld VAT − withheld ISR, and exposes the result as davRfc.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try

            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            strFecha1 = Format(dtpFec.Value.Date, "yyyyMMdd").ToString
            strFechaG = Format(dtpFec.Value.Date, "yyyyMMdd").ToString
            strSqlFecha = "@FechaIni AND @FechaFin"

            strRfc = "SELECT RfcFacturas.RfcFacturas_Factura AS aFactura, RfcFacturas.RfcFacturas_Fecha AS aFecha, RfcFacturas.RfcFacturas_Rfc AS aRfc, RfcClientes.RfcClientes_Nombre AS aNombre, RfcClientes.RfcClientes_ClaveCiudad AS aCveCiudad, RfcClientes.RfcClientes_Ciudad AS aCiudad, RfcFacturas.RfcFacturas_Subtotal AS aSubtotal, RfcFacturas.RfcFacturas_Iva AS aIva, RfcFacturas.RfcFacturas_Subtotal + RfcFacturas.RfcFacturas_Iva - RfcFacturas.RfcFacturas_RetIva - RfcFacturas.RfcFacturas_RetIsr AS aTotal, RfcFacturas.RfcFacturas_Propina AS aPropina, RfcFacturas.RfcFacturas_FolioNota AS aFolioNota, RfcFacturas.RfcFacturas_StatusFac AS aStatusFac, RfcFacturas.RfcFacturas_Referencia AS aReferencia, RfcFacturas.RfcFacturas_RetIva AS aRetIva, RfcFacturas.RfcFacturas_RetIsr AS aRetIsr, RfcFacturas.RfcFacturas_FePed AS aFePed, RfcFacturas.RfcFacturas_FeFei AS aFeFei, RfcFacturas.RfcFacturas_FeAdu AS aFeAdu, RfcFacturas.RfcFacturas_FeCadOri AS aFeCadOri, RfcFacturas.RfcFacturas_FeSelDig AS aFeSelDig, RfcFacturas.RfcFacturas_FeFec AS aFeFec, RfcFacturas.RfcFacturas_FeNumCer AS aFeNumCer, RfcFacturas.RfcFacturas_FeNumApr AS aFeNumApr, RfcFacturas.RfcFacturas_FeAnoApr AS aFeAnoApr, RfcFacturas.RfcFacturas_FeSer AS aFeSer, RfcFacturas.RfcFacturas_FeImp AS aFeImp, RfcFacturas.RfcFacturas_FeSta AS aFeSta, RfcFacturas.RfcFacturas_FeCanc AS aFeCanc, RfcClientes.RfcClientes_Curp AS aCurp, RfcClientes.RfcClientes_Domicilio AS aDom, RfcClientes.RfcClientes_Colonia AS aCol, RfcClientes.RfcClientes_Cp AS aCp, RfcClientes.RfcClientes_Telefono AS aTel, RfcClientes.RfcClientes_Fax AS aFax, RfcClientes.RfcClientes_Folio AS aFol, RfcClientes.RfcClientes_Tipo AS aTip, RfcClientes.RfcClientes_ClaveIva AS aCveIva, RfcClientes.RfcClientes_Grupo AS aGpo, RfcClientes.RfcClientes_Email AS aEma, RfcClientes.RfcClientes_Num AS aNum, RfcClientes.RfcClientes_Mun AS aMun, RfcClientes.RfcClientes_CC AS aCC, RfcClientes.RfcClientes_Estado AS aEdo, RfcClientes.RfcClientes_Pais AS aPai, RfcFacturas.RfcFacturas_Cli AS aCli, RfcFacturas.RfcFacturas_Tip AS aTipo, RfcFacturas.RfcFacturas_Sfg AS aSfg, RfcFacturas.RfcFacturas_Uuid AS aUuid, RfcFacturas.RfcFacturas_FecCert AS aFecCert, RfcFacturas.RfcFacturas_Qrc AS aQrc, RfcFacturas.RfcFacturas_CadOriCerSat AS aCadOriCerSat, RfcFacturas.RfcFacturas_SelloSat AS aSelloSat, RfcFacturas.RfcFacturas_CertSat AS aCertSat, RfcFacturas.RfcFacturas_FolioFac AS aFolioFac, RfcFacturas.RfcFacturas_Tca AS aTca, RfcFacturas.RfcFacturas_Mon AS aMon, RfcFacturas.RfcFacturas_FecTkt AS aFecTkt, 0 AS aNumPag, 0.00 AS aSumPag, 0.00 AS aSalPag, RfcFacturas.RfcFacturas_MulTkt AS aMulTkt, '-' AS aLoc, '-' AS aEve, '-' AS aFecTkt2, RfcFacturas.RfcFacturas_MetPag AS aMetPag, RfcFacturas.RfcFacturas_CtaPag AS aCtaPag, RfcFacturas.RfcFacturas_TipFac AS aTipFac, RfcFacturas.RfcFacturas_TipSis AS aTipSis, RfcFacturas.RfcFacturas_Dsc AS aDsc FROM RfcClientes INNER JOIN RfcFacturas ON RfcClientes.RfcClientes_Cli = RfcFacturas.RfcFacturas_Cli WHERE RfcFacturas.RfcFacturas_Fecha BETWEEN " + strSqlFecha + " ORDER BY RfcFacturas.RfcFacturas_Factura"

            dapRfc.SelectCommand = New SqlCommand(strRfc, cnnBDRfc)
            ' Both bounds are passed as yyyyMMdd text, the upper one with " 23:59:59" added, so
            ' the BETWEEN covers the entire day.
            dapRfc.SelectCommand.Parameters.AddWithValue("@FechaIni", strFechaG)
            dapRfc.SelectCommand.Parameters.AddWithValue("@FechaFin", strFechaG + " 23:59:59")

            dasRfc = New DataSet

            dapRfc.Fill(dasRfc, "tabRfc")

            datRfc = dasRfc.Tables!tabRfc

            If dasRfc IsNot Nothing Then
                davRfc = New DataView
                ' davRfc is replaced by the new table's DefaultView, which starts with no
                ' RowFilter, so Procesa_grid must run afterwards to narrow it.
                davRfc = dasRfc.Tables("tabRfc").DefaultView
                grdRfc.DataSource = davRfc
            End If

        Catch Errorea As Exception
            ' A failed query is reported and davRfc keeps whatever view it held before.
            MessageBox.Show(Errorea.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapRfc.Dispose()
            dasRfc.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the detail lines of invoice strFac5 into davCdx for the VAT split. It uses the already
    ''' open cnnBDCdx, and the adapter leaves that connection open.
    ''' </summary>
    Private Sub Exhibe_Cdx()

        Try

            strCdx = "SELECT * FROM vwRfcCardex WHERE aFactura = @Factura"

            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDCdx)
            ' A blank invoice number is sent as DBNull, and "= NULL" matches no rows, so that
            ' invoice contributes nothing to the buckets.
            dapCdx.SelectCommand.Parameters.AddWithValue("@Factura", PreparaParam(strFac5))

            dasCdx = New DataSet

            dapCdx.Fill(dasCdx, "tabCdx")

            datCdx = dasCdx.Tables!tabCdx

            If dasCdx IsNot Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Resets the picker to today and the kind to index 1 (invoices), rebuilds the file name and
    ''' clears the total labels.
    ''' </summary>
    Private Sub Inicializar_filtros()
        dtpFec.Value = Today
        cmbStaFac.SelectedIndex = 1
        Asigna_Arch()

        lblRegs.Text = ""
        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblTotal.Text = ""
        lblPropina.Text = ""
    End Sub

    ''' <summary>
    ''' Quotes text for DataView filter expressions: a blank value becomes NULL, and inner
    ''' apostrophes are doubled, so "a'b" becomes "'a''b'".
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" + strValor.Trim + "'"
        End If
    End Function

    ''' <summary>
    ''' Prepares a SqlCommand parameter value: Nothing or blank becomes DBNull.Value, anything else
    ''' is trimmed.
    ''' </summary>
    Private Function PreparaParam(ByVal strValor As String) As Object
        If strValor Is Nothing OrElse strValor.Trim = "" Then
            Return DBNull.Value
        End If
        Return strValor.Trim
    End Function

    ''' <summary>
    ''' The caller must set intMax first; each PerformStep then moves the bar by one row.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1

    End Sub

    ''' <summary>
    ''' strPath is the drive of the current directory plus \TrfRfc, so "C:" gives "C:\TrfRfc". When
    ''' modCnx is 1 it is replaced by the share "\\&lt;server&gt;\c\TrfRfc". Folder creation errors
    ''' are ignored.
    ''' </summary>
    Private Sub Validar_Carpeta()
        strPath = Mid(CurDir, 1, 2) + strPathFacRfc
        If Directory.Exists(strPath) Then
        Else
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception

            End Try
        End If

        Select Case modCnx
            Case 0 'server only
            Case 1 'server and terminals
                strPath = "\\" + modNomSvrSql + "\" + "c" + strPathFacRfc

                If Directory.Exists(strPath) Then
                Else
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception

                    End Try
                End If
            Case 2 'client only
        End Select

    End Sub

    ''' <summary>
    ''' strPath2 is built the same way for \SierraDocs\Contabilidad, locally or on the server share
    ''' when modCnx is 1. The accounting export writes its file there and Exhibe_reporte opens it
    ''' from there.
    ''' </summary>
    Private Sub Validar_CarpetaPol()
        strPath2 = Mid(CurDir, 1, 2) + "\SierraDocs\Contabilidad"
        If Directory.Exists(strPath2) Then
        Else
            Try
                Directory.CreateDirectory(strPath2)
            Catch ex As Exception

            End Try
        End If

        Select Case modCnx
            Case 0 'server only
            Case 1 'server and terminals
                strPath2 = "\\" + modNomSvrSql + "\" + "c\SierraDocs\Contabilidad"

                If Directory.Exists(strPath2) Then
                Else
                    Try
                        Directory.CreateDirectory(strPath2)
                    Catch ex As Exception

                    End Try
                End If
            Case 2 'client only
        End Select

    End Sub


    ''' <summary>
    ''' Reads the parameter row with key "0001" and takes columns 19, 20 and 21 as the bank, VAT and
    ''' income account codes. A null or non-text value becomes "".
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            strParametros = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = " + PreparaStr("0001")
            cmdParametros = New SqlCommand(strParametros, cnnBDRfc)
            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRfc)

            darParametros = cmdParametros.ExecuteReader()

            If darParametros.HasRows = True Then
                If darParametros.Read() Then
                    Try
                        mAcBan = darParametros.GetString(19)
                    Catch ex As Exception
                        mAcBan = ""
                    End Try
                    Try
                        mAcIva = darParametros.GetString(20)
                    Catch ex As Exception
                        mAcIva = ""
                    End Try
                    Try
                        mAcIng = darParametros.GetString(21)
                    Catch ex As Exception
                        mAcIng = ""
                    End Try

                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdParametros.Dispose()
            dapParametros.Dispose()
            If darParametros IsNot Nothing Then darParametros.Close()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Looks up strTabIva in RfcIvas and leaves the rate from column 1 in decPorIva. A new
    ''' connection is opened and closed for each call, so each detail line costs one round trip.
    ''' </summary>
    Private Sub Leer_Iva()
        Try
            cnnBDIva.ConnectionString = modstrcnnBDRFC
            cnnBDIva.Open()

            ' Reset first, so a missing key or a failed read leaves 0 rather than the previous
            ' line's rate.
            decPorIva = 0

            strIva = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = @ClaveIva"
            cmdIva = New SqlCommand(strIva, cnnBDIva)
            cmdIva.Parameters.AddWithValue("@ClaveIva", PreparaParam(strTabIva))
            dapIva.SelectCommand = New SqlCommand(strIva, cnnBDIva)

            darIva = cmdIva.ExecuteReader()

            If darIva.HasRows = True Then
                If darIva.Read() Then
                    Try
                        decPorIva = darIva.GetDecimal(1)
                    Catch ex As Exception
                        decPorIva = 0
                    End Try

                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIva.Dispose()
            dapIva.Dispose()
            If darIva IsNot Nothing Then darIva.Close()
            cnnBDIva.Close()
            cnnBDIva.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Finds the posting account for location slot intJ and rate type intTip on the caller's open
    ''' cnnBDCta, and leaves it in strCtaCnt padded to 19 characters.
    ''' </summary>
    Private Sub Leer_Cta()
        Try

            ' Preset to 19 blanks so that a slot and type with no table row still yields a
            ' correctly sized field.
            strCtaCnt = StrDup(19, " ")

            strCta = "SELECT * FROM RfcTabApl WHERE RfcTabApl_Cve = @Cve AND RfcTabApl_Tip = @Tip"
            cmdCta = New SqlCommand(strCta, cnnBDCta)
            cmdCta.Parameters.AddWithValue("@Cve", CStr(intJ))
            cmdCta.Parameters.AddWithValue("@Tip", CStr(intTip))
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDCta)

            darCta = cmdCta.ExecuteReader()

            If darCta.HasRows = True Then
                If darCta.Read() Then
                    Try
                        strCtaCnt = darCta.GetString(2).Trim
                    Catch ex As Exception
                        strCtaCnt = ""
                    End Try
                    Try
                        strCtaCnt = strCtaCnt.Trim + StrDup(19 - Len(strCtaCnt.Trim), " ")
                    Catch ex As Exception
                        strCtaCnt = StrDup(19, " ")
                    End Try

                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCta.Dispose()
            dapCta.Dispose()
            If darCta IsNot Nothing Then darCta.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The file name is a kind prefix C, F or N followed by MMddyyyy, so an invoice export for the
    ''' seventh of March becomes "F0307" plus the year. Only invoices and credit notes enable the
    ''' Create button.
    ''' </summary>
    Private Sub Asigna_Arch()
        Select Case cmbStaFac.SelectedIndex
            Case 0
                txtArch.Text = "C" + StrDup(2 - Len(dtpFec.Value.Month.ToString.Trim), "0") + dtpFec.Value.Month.ToString.Trim + StrDup(2 - Len(dtpFec.Value.Day.ToString.Trim), "0") + dtpFec.Value.Day.ToString.Trim + dtpFec.Value.Year.ToString.Trim
                CrearToolStripButton1.Enabled = False
            Case 1
                txtArch.Text = "F" + StrDup(2 - Len(dtpFec.Value.Month.ToString.Trim), "0") + dtpFec.Value.Month.ToString.Trim + StrDup(2 - Len(dtpFec.Value.Day.ToString.Trim), "0") + dtpFec.Value.Day.ToString.Trim + dtpFec.Value.Year.ToString.Trim
                CrearToolStripButton1.Enabled = True
            Case 2
                txtArch.Text = "N" + StrDup(2 - Len(dtpFec.Value.Month.ToString.Trim), "0") + dtpFec.Value.Month.ToString.Trim + StrDup(2 - Len(dtpFec.Value.Day.ToString.Trim), "0") + dtpFec.Value.Day.ToString.Trim + dtpFec.Value.Year.ToString.Trim
                CrearToolStripButton1.Enabled = True
        End Select
    End Sub
    ''' <summary>
    ''' Inicializar_filtros raises the date handler's reload only when the date actually changes;
    ''' Procesa_grid then refilters in every case.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Inicializar_filtros()
        Procesa_grid()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim forma As frmRfc_ImpReportes
        ' The date text is kept only when the kind index is outside 0 to 2; otherwise the kind's
        ' title replaces it.
        mFiltro = "Del " + dtpFec.Value.ToShortDateString
        Select Case cmbStaFac.SelectedIndex
            Case 0
                mFiltro = "FACTURAS CANCELADAS"
            Case 1
                mFiltro = "FACTURAS"
            Case 2
                mFiltro = "NOTAS DE CREDITO"
        End Select

        ' The report number and the filtered view are handed to the report form through the shared
        ' modRep and modDataView before it opens modally. The print is then logged through
        ' Registra_seguridad with type "R".
        modRep = 17
        Try
            modDataView = davRfc
            forma = New frmRfc_ImpReportes
            forma.ShowDialog()
            forma.Dispose()

            strTipo = "R"
            strActividad = "Reporte: facturas a exportar " + mFiltro
            Registra_seguridad()
        Catch ex As Exception

        End Try
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' An empty file name is flagged on the text box; otherwise the error mark is cleared and the
    ''' accounting export runs.
    ''' </summary>
    Private Sub CrearToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrearToolStripButton1.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If Len(txtArch.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtArch, "Debe indicar un nombre de archivo")
            txtArch.Focus()
        Else
            ErrorProv.SetError(txtArch, "")
            Crear_ArchivoTxt2()
        End If
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the exported file of the current name from the accounting folder.
    ''' </summary>
    Private Sub ConsultarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarToolStripButton.Click
        Exhibe_reporte()
    End Sub


End Class
