' Lets the user look up an issued invoice by number, shows its data in a grid with totals in pesos
' or dollars, and prepares it for reprinting; it can also copy or build pipe-delimited text lines
' into output file number 1. On load, flag characters in mVecRfc and the mode in mSta decide which
' controls appear and which month is preselected. A lookup runs Leer_Factura, then the display and
' totals, then Leer_Factura2, which fills dasFactura and davFactura for the report. Leer_QrCode
' and Cargar_Imagen then write the QR text, run an external generator and store QR PNG bytes in
' each row's aJpg column. Much state sits in shared fields such as strLinea, strFactura,
' modStrFactura and file numbers 1 to 3, so these routines depend on being called in this order.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data
Imports ZXing
Imports ZXing.Common
Partial Public Class frmRfc_FacturasReimprime
    Inherits System.Windows.Forms.Form

    'Busqueda de archivos
    'Busqueda de archivos


    Private Sub frmRfc_FacturasReimprime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The architecture check picks the 32-bit Program Files folder on 64-bit Windows; strPf
        ' later becomes the root of the QRCode.exe path in Leer_QrCode.
        strPf = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPf = "AMD64" Then
            strPf = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPf = System.Environment.GetEnvironmentVariable("programfiles")
        End If
        Carga_Combos()
        Proceso_inicializar()
        ' A "1" in the first character of mVecRfc shows the electronic invoice picture. With mSta
        ' "1" it also shows the month combo and the report, text and summary controls; in every
        ' other case those four tool controls stay hidden.
        If Microsoft.VisualBasic.Mid(mVecRfc, 1, 1) = "1" Then
            PicFacEle.Visible = True
            If mSta = "1" Then
                cmbMes.Visible = True
                lblMes.Visible = True
                InfromeToolStripButton1.Visible = True
                ExhibirTxtToolStripButton1.Visible = True
                chkSum.Visible = True
                lblSum.Visible = True
                Dim dtFecha As Date = Today
                Dim intAno As Integer
                intAno = dtFecha.Year
                ' When modAno is the current year, the month index is Today.Month - 1, so March
                ' selects index 2 and January gets 0 through its own branch. For any other year
                ' the last index, 11, is selected, and intMes always keeps the same index.
                If intAno.ToString = modAno Then
                    Dim dtMes As Date = Today
                    If dtMes.Month = 1 Then
                        cmbMes.SelectedIndex = 0
                        intMes = 0
                    Else
                        cmbMes.SelectedIndex = (Today.Month - 1)
                        intMes = cmbMes.SelectedIndex
                    End If
                Else
                    cmbMes.SelectedIndex = 11
                    intMes = 11
                End If
            Else
                InfromeToolStripButton1.Visible = False
                ExhibirTxtToolStripButton1.Visible = False
                chkSum.Visible = False
                lblSum.Visible = False
            End If
        Else
            InfromeToolStripButton1.Visible = False
            ExhibirTxtToolStripButton1.Visible = False
            chkSum.Visible = False
            lblSum.Visible = False
        End If

        ' Character 5 of mVecRfc enables the PDF picture, and character 26 below switches the
        ' totals to the peso display.
        If Microsoft.VisualBasic.Mid(mVecRfc, 5, 1) = ("1") Then
            picPdf.Visible = True
        End If

        ' Only "0" and "1" set a title; any other mSta keeps the designer caption.
        Select Case mSta
            Case "0"
                Me.Text = "Sistema de Facturación - Consultar Facturas"
            Case "1"
                Me.Text = "Sistema de Facturación - Informe Mensual de Comprobantes Emitidos"
        End Select

        If Microsoft.VisualBasic.Mid(mVecRfc, 26, 1) = "1" Then
            Exhibe_Pesos()
        End If

        Dim clase_resize As New claseResizeForm
        clase_resize.ResizeForm(Me, mWidht, mHeight)
        'Instancia al Grid de manera publica con el grid local
        mGrd = grdCdx
        clase_resize.ResizeGrid()
        Me.CenterToScreen()


        'CARGA EL LOGO CON LA CLASE
        Dim clase_routine As New claseLogoSierra
        clase_routine.clase_ExhibeLogo()

        ' A failure loading the logo or icon is swallowed, leaving the form's current image and
        ' icon.
        Try
            PicLogo.Image = clase_routine.clase_picLogo1c 'set the dynamic image path
        Catch ex As Exception
        End Try
        Try
            Me.Icon = clase_routine.clase_icon 'set the dynamic image path
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies every line of the file named by strDir, resolved against mPathTxt, into output file
    ''' number 1, which the caller must already have open. Each line gets its own line break and is
    ''' counted in intKont. Calcular_registros runs first so that the progress bar maximum equals
    ''' the line count.
    ''' </summary>
    Private Sub Proceso_CargarTxtSum()
        'CHKTXTVIEW Sta, Txt, Rfc, cSer, cFol, Approx, dMedU, dImpo, dIva, dIep, nTsl, nSta, nRet, nIsr, cFrg, cIet, Peai, fDpai, nAdpai

        strArchF = strDir
        Calcular_registros()
        intMax = intK
        Parametros_ProgressBar()

        ChDir(mPathTxt)
        FileOpen(2, strArchF, OpenMode.Input)
        Do While Not EOF(2)
            PBar1.PerformStep()

            strLinea = LineInput(2)
            Try
                intKont = intKont + 1
                Print(1, strLinea)
            Catch ex As Exception

            End Try
            PrintLine(1)
        Loop
        FileClose(2)
        PBar1.Visible = False
    End Sub

    ''' <summary>
    ''' Counts the lines of strArchF by reading it to the end on file number 3, kept apart from
    ''' numbers 1 and 2, which the copy loop uses at the same time. An empty file leaves intK at 0.
    ''' </summary>
    Private Sub Calcular_registros()
        ChDir(mPathTxt)

        FileOpen(3, strArchF, OpenMode.Input)
        intK = 0
        Do While Not EOF(3)
            strLinea = LineInput(3)
            intK = intK + 1
        Loop
        FileClose(3)
    End Sub

    ''' <summary>
    ''' Builds one pipe-delimited record that starts and ends with "|" and appends it, with a line
    ''' break, to output file 1. The amounts use "###.00", so 1234.5 becomes "1234.50" and 0.5
    ''' becomes ".50" with no leading zero.
    ''' </summary>
    Private Sub Carga_txtSum()

        strLinea = ""

        Try

            strLinea = strLinea & "|" & strRfc & "|"
            strLinea = strLinea & strSer & "|"
            strLinea = strLinea & strNumFol & "|"
            strLinea = strLinea & strNumApr & "|"
            strLinea = strLinea & strFecExp & "|"
            strLinea = strLinea & Format(decImp, "###.00") & "|"
            strLinea = strLinea & Format(decIva, "###.00") & "|"
            strLinea = strLinea & strSta & "|"
            strLinea = strLinea & strIet & "|"
            strLinea = strLinea & strPedImp & "|"
            strLinea = strLinea & strFecImp & "|"
            strLinea = strLinea & strAduImp & "|"

            Try
                Print(1, strLinea)
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
            PrintLine(1)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        Orden_grid()
    End Sub

    ''' <summary>
    ''' Selecting the current row makes the whole record appear highlighted rather than a single
    ''' cell.
    ''' </summary>
    Private Sub grdCdx_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.CurrentCellChanged
        ' If the CurrentRowIndex is -1 then there are no more rows and we should not be able to drill down. 
        If grdCdx.CurrentRowIndex <> -1 Then grdCdx.Select(grdCdx.CurrentRowIndex)
    End Sub

    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick
        ' If the CurrentRowIndex is -1 then there are no more rows and we should not be able to drill down. 
        If grdCdx.CurrentRowIndex <> -1 Then grdCdx.Select(grdCdx.CurrentRowIndex)
    End Sub

    Private Sub txtFactura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFactura.KeyDown
        ' The Down arrow runs the lookup as well as Enter. The typed text goes to modStrFactura,
        ' which Proceso_consultarFacturas reads, and focus returns to the box afterwards.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            modStrFactura = txtFactura.Text
            Proceso_consultarFacturas()
            txtFactura.Focus()
        End If
    End Sub

    ''' <summary>
    ''' mSoloFac is 1 only while the detail dialog is open, and mRecEle is cleared before it opens.
    ''' After the dialog closes, the invoice in modStrFactura is looked up again to refresh the
    ''' screen.
    ''' </summary>
    Private Sub cmnuConsultarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuConsultarFactura.Click
        mSoloFac = 1
        mRecEle = 0
        Dim frmVoyFac As New frmRfc_FacturasDetalle
        frmVoyFac.ShowDialog()
        frmVoyFac.Dispose()
        mSoloFac = 0
        Proceso_consultarFacturas()
    End Sub

    Private Sub Proceso_cancelar()
        Proceso_inicializar()
        txtFactura.Focus()
    End Sub

    ''' <summary>
    ''' Returns the form to its empty state: labels cleared, print and new disabled, only the
    ''' invoice number box editable, and the grid data set dasCdx emptied.
    ''' </summary>
    Private Sub Proceso_inicializar()
        fraIsrIva.Visible = False
        fraPropFol.Visible = False
        LblIvaTit.Text = "Iva"
        lblTotalTit.Text = "Total "
        lblImporteTexto.Text = ""
        lblTotalTit.ForeColor = Color.Black
        lblRetIsr.Text = ""
        lblRetIva.Text = ""
        ImprimirToolStripButton.Enabled = False
        NuevoToolStripButton.Enabled = False
        txtFactura.Enabled = True
        txtCli.Text = ""
        txtCli.Enabled = False
        txtFactura.Text = ""
        lblNombre.Text = ""
        lblDireccion.Text = ""
        lblColonia.Text = ""
        lblCiudad.Text = ""
        lblRfc.Text = ""
        lblReferencia.Text = ""
        lblFecha.Text = ""
        lblFolio.Text = ""
        lblPropina.Text = ""
        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblIeps.Text = ""
        lblTotal.Text = ""

        dasCdx.Clear()

    End Sub

    ''' <summary>
    ''' An empty modStrFactura only returns focus to the box. Otherwise the number is locked into
    ''' the text box and the invoice is read; the checks that follow use strMon, strStatusFac and
    ''' bolExisteRegistro as they stand after Leer_Factura.
    ''' </summary>
    Private Sub Proceso_consultarFacturas()
        If modStrFactura = "" Then
            txtFactura.Focus()
        Else
            modFactura = modStrFactura
            txtFactura.Text = modStrFactura
            txtFactura.Enabled = False
            ImprimirToolStripButton.Enabled = True
            NuevoToolStripButton.Enabled = True

            'AQUI SE LEE LA FACTURA 1/3 
            Leer_Factura()

            ' For dollar invoices, Iva and tip are divided by the exchange rate. A zero Iva
            ' stays zero. decTca must not be zero, since Decimal division by zero throws.
            If strMon = "1" Then
                Exhibe_Dolares()
                If decIva <> 0 Then
                    decIva = decIva / decTca
                End If
                ' With decTca 20, for example, a tip of 200 becomes 10.
                decPropina = decPropina / decTca
            Else
                Exhibe_Pesos()
            End If

            ' A status other than "1" is treated as cancelled and a missing record as not found;
            ' both show a message and reset the form through Proceso_cancelar.
            If strStatusFac = "1" Then
                If bolExisteRegistro = True Then

                    Exhibe_grid()
                    If strMon = "1" Then
                        'se realiza en dolares
                        Convierte_a_Dolares()
                    End If
                    ' Calcula_total runs after the dollar conversion, so the totals follow the
                    ' converted amounts.
                    Calcula_total()
                    If modPropIncl = "1" Then
                        'AQUI SE LEE LA FACTURA 2/3 
                        strFactura = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = @aNumeroFactura"
                    Else
                        strFactura = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = @aNumeroFactura"
                    End If

                    ' strFactura must be set before Leer_Factura2, which runs it with the invoice
                    ' number as its parameter. Cargar_Imagen then writes into the rows that call
                    ' filled.
                    Leer_Factura2()
                    Leer_QrCode()


                    '===========================================================================================
                    ' CARGA LA IMAGEN EN EL CAMPO IMAGEN para con base en el generar el PDF en el reporte
                    '===========================================================================================
                    '
                    If Microsoft.VisualBasic.Mid(mVecRfc, 8, 1) = "1" Then
                        Cargar_Imagen()
                    End If
                Else
                    MessageBox.Show("La Factura no existe", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Proceso_cancelar()
                End If
            Else
                MessageBox.Show("La factura está cancelada" & Chr(13) & "No puede reimprimir una factura cancelada", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Proceso_cancelar()
            End If
        End If
        txtFactura.Focus()
    End Sub

    ''' <summary>
    ''' Acts only when mQrcode has text and character 8 of mVecRfc is "1". The text is written to
    ''' modQrCodeTxt under modPathBmp, and QRCode.exe under strPf and strDirSie is started with the
    ''' same text as its argument. WaitForExit blocks the form until that process ends, and a start
    ''' failure is shown in a message box.
    ''' </summary>
    Private Sub Leer_QrCode()
        If Not String.IsNullOrEmpty(mQrcode) Then
            strLinea = mQrcode
            If Microsoft.VisualBasic.Mid(mVecRfc, 8, 1) = "1" Then
                FileOpen(1, modPathBmp & "\" & modQrCodeTxt, OpenMode.Output)
                Print(1, strLinea)
                FileClose(1)
                '
                ' =================================================
                ' Genera el codigo QR con su ejecutable de manera directa
                ' a través de un archivo txt con el string para que se genere el codigo QR
                ' el ejecutable lee el String para formar el codigo
                ' =================================================
                '
                Try
                    proLoc = New Process
                    proLoc.StartInfo.FileName = strPf & strDirSie & "\Facturación Rfc\" & "QRCode.exe"
                    proLoc.StartInfo.Arguments = mQrcode
                    proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    proLoc.Start()
                    proLoc.WaitForExit()
                    proLoc.Close()

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Puts image bytes into column aJpg of every row in tblFactura. It uses the freshly written QR
    ''' PNG when it exists, otherwise sierra1x.png on the drive of the current directory, taken as
    ''' the first two characters of CurDir, such as "C:". The file is reopened for each row, and the
    ''' reader and stream are closed in Finally even when reading fails.
    ''' </summary>
    Private Sub Cargar_Imagen()

        cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC
        cnnBDRFCfactura.Open()
        'CREA EL QR PARA GUARDARLO EN LA BASE DE DATOS
        Try
            ' If the PNG was not written (an empty QR text among the causes), the one of an earlier
            ' invoice is removed and the loop below falls back to a fixed image file.
            Crear_QrImage(mQrcode)
        Catch ex As Exception
            Try : File.Delete(modPathBmp & modQrCodeBmp) : Catch : End Try
        End Try

        ' Rows are visited by index up to davFactura.Count - 1, and a failed fetch leaves dr1
        ' holding the previous row.
        For intI = 0 To davFactura.Count - 1
            Try
                dr1 = dasFactura.Tables("tblFactura").Rows(intI)
            Catch ex As Exception
            End Try

            Try
                If File.Exists(modPathBmp & modQrCodeBmp) Then
                    fs = New FileStream(modPathBmp & modQrCodeBmp, FileMode.Open)
                Else
                    fs = New FileStream(Mid(CurDir, 1, 2) & "\SierraDocs\Imag\sierra1x.png", FileMode.Open)
                End If

                br = New BinaryReader(fs)

                Dim imgdata(fs.Length) As Byte

                imgdata = br.ReadBytes(Convert.ToInt32(fs.Length))
                dr1("aJpg") = imgdata

            Catch ex As Exception

            Finally
                If br IsNot Nothing Then br.Close()
                If fs IsNot Nothing Then fs.Close()

            End Try

        Next

        cnnBDRFCfactura.Close()
        cnnBDRFCfactura.Dispose()


    End Sub
    ''' <summary>
    ''' Encodes str as a 300 by 300 pixel QR code with ZXing and saves it as PNG at modPathBmp &amp;
    ''' modQrCodeBmp, replacing any earlier file. An encoding error propagates to Cargar_Imagen,
    ''' which then deletes the old PNG.
    ''' </summary>
    Sub Crear_QrImage(ByVal str As String)

        Dim writer As New BarcodeWriter
        writer.Format = BarcodeFormat.QR_CODE
        writer.Options.Height = 300
        writer.Options.Width = 300
        Dim result As Object = writer.Write(str)
        Using fsQr As New FileStream(modPathBmp & modQrCodeBmp, FileMode.Create)
            result.Save(fsQr, Imaging.ImageFormat.Png)
        End Using

    End Sub

    Private Sub Leer_Factura2()

        Try
            cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfactura.Open()
            dapFactura.SelectCommand = New SqlCommand(strFactura, cnnBDRFCfactura)
            dapFactura.SelectCommand.Parameters.AddWithValue("@aNumeroFactura", modStrFactura)
            dasFactura = New DataSet
            dapFactura.Fill(dasFactura, "tblFactura")
            If Not dasFactura Is Nothing Then
                davFactura = New DataView
                davFactura = dasFactura.Tables("tblFactura").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapFactura.Dispose()
            dasFactura.Dispose()
            cnnBDRFCfactura.Close()
            cnnBDRFCfactura.Dispose()

        End Try
    End Sub
End Class
