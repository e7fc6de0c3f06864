' Drives a form for looking up electronic invoice files: it works out the sales and purchase CFDI
' folders, lists the XML files in the active folder, fills and filters a grid, and shows the
' fields of the row or file the user picks. Load resolves folders, runs Inicia_Proceso, then
' clears bload so the text-change handlers start refiltering. The sales and purchase buttons set
' intSta and strPathCfd, which the file dialog and the folder listing then read. The handlers
' share module-level fields such as strTxt, strArc and the m-prefixed values.
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml

Partial Public Class frmRfc_ConsultarFolFis2
    Inherits System.Windows.Forms.Form

    Private Sub frmCnt_ConsultarFolFis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The processor_architecture variable chooses between programfiles(x86) on AMD64 machines
        ' and programfiles otherwise.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If
        Carga_Combos()

        ' With mFacRec 1, sales point to CfdRe and strPathXml and strPathPdf are set; with 0 they
        ' keep their earlier values. Other values of mFacRec or modCnx leave every path unchanged.
        Select Case mFacRec
            Case 0
                Select Case modCnx
                    Case 0, 2
                        ' Mid(CurDir,1,2) keeps the drive of the current directory, so "D:\App"
                        ' gives "D:\SierraDocs\FE\Compras\Cfd\" followed by modAno.
                        strPathCfdCom = Mid(CurDir, 1, 2) & "\SierraDocs\FE\Compras\Cfd\" & modAno
                        strPathCfdVta = Mid(CurDir, 1, 2) & "\SierraDocs\FE\Ventas\Cfd\" & modAno
                    Case 1
                        ' Connection mode 1 builds a UNC path on the server's "c" share, e.g.
                        ' "\\SRV\c\\SierraDocs\FE\Compras\Cfd\" followed by modAno when
                        ' modNomSvrSql is "SRV".
                        strPathCfdCom = "\\" & modNomSvrSql & "\c\\SierraDocs\FE\Compras\Cfd\" & modAno
                        strPathCfdVta = "\\" & modNomSvrSql & "\c\\SierraDocs\FE\Ventas\Cfd\" & modAno
                End Select
            Case 1
                Select Case modCnx
                    Case 0, 2
                        strPathCfdCom = Mid(CurDir, 1, 2) & "\SierraDocs\FE\Compras\Cfd\" & modAno
                        strPathCfdVta = Mid(CurDir, 1, 2) & "\SierraDocs\FE\Ventas\CfdRe\" & modAno
                        strPathXml = Mid(CurDir, 1, 2) & "\SierraDocs\FE\Ventas\XmlRe\" & modAno
                        strPathPdf = Mid(CurDir, 1, 2) & "\SierraDocs\FE\Ventas\PdfRe\" & modAno
                    Case 1
                        strPathCfdCom = "\\" & modNomSvrSql & "\c\\SierraDocs\FE\Compras\Cfd\" & modAno
                        strPathCfdVta = "\\" & modNomSvrSql & "\c\\SierraDocs\FE\Ventas\CfdRe\" & modAno
                        strPathXml = "\\" & modNomSvrSql & "\c\\SierraDocs\FE\Ventas\XmlRe\" & modAno
                        strPathPdf = "\\" & modNomSvrSql & "\c\\SierraDocs\FE\Ventas\PdfRe\" & modAno
                End Select
        End Select
        ' Runs before Inicia_Proceso, whose listing reads the folder through GetFiles.
        Verificar_CarpetaFE()
        Inicia_Proceso()
        mUuid = ""
        mdecTot = 0.0
        ' Cleared after the initial loads, so any text typed from here on calls Procesa_grid.
        bload = False
        strTxt = ""
        PdfToolStripButton1.Enabled = False
        AsignarToolStripButton1.Enabled = False

        If mBolXml = True Then
            Carga_Tabla()
        End If
        ' Insert and backup are hidden in both cases; only the PDF button follows mBFolFis.
        Select Case mBFolFis
            Case False
                InsertarToolStripButton.Visible = False
                RespaldarToolStripButton.Visible = False
                PdfToolStripButton1.Visible = False
            Case True
                InsertarToolStripButton.Visible = False
                RespaldarToolStripButton.Visible = False
                PdfToolStripButton1.Visible = True
        End Select
        Dim rsz As New claseResizeForm
        rsz.ResizeForm(Me, mWidht, mHeight)
        ' mGrd must hold the grid before ResizeGrid, which takes no argument.
        mGrd = grdCdx
        rsz.ResizeGrid()
        Me.CenterToScreen()
        Dim ico As New claseLogoSierra
        ico.clase_ExhibeLogo()
        ' Logo and icon errors are ignored so the form still opens.
        Try
            PicLogo.Image = ico.clase_picLogo1c
        Catch ex As Exception

        End Try


        Try
            Me.Icon = ico.clase_icon
        Catch ex As Exception

        End Try

        txtFol.Focus()

    End Sub

    Private Sub Inicia_Proceso()
        Iniciar_Forma()
        Inicializa_Filtros()
        Cargar_ListBox()
        Carga_Cdx()
        Cargar_vista()
    End Sub

    Private Sub Leer_Asignacion()
        Try
            ' bolAsig becomes True only when CntPol has a row whose CntPol_Uuid equals strUuid; a
            ' Nothing strUuid is searched as an empty string.
            bolAsig = False
            strCdx2 = "SELECT * FROM CntPol WHERE CntPol_Uuid = @Uuid"
            cmdCdx2 = New SqlCommand(strCdx2, cnnBDCnt2)
            cmdCdx2.Parameters.AddWithValue("@Uuid", If(strUuid, ""))
            dapCdx2.SelectCommand = New SqlCommand(strCdx2, cnnBDCnt2)
            dapCdx2.SelectCommand.Parameters.AddWithValue("@Uuid", If(strUuid, ""))
            ' Runs on cnnBDCnt2, which must already be open.
            darCdx2 = cmdCdx2.ExecuteReader()
            If darCdx2.HasRows = True Then
                If darCdx2.Read Then
                    bolAsig = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCdx2.Dispose()
            dapCdx2.Dispose()
            darCdx2.Close()
        End Try
    End Sub


    ''' <summary>
    ''' All four filter boxes follow the same rule and only refilter when bload is False.
    ''' </summary>
    Private Sub txtSer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSer.TextChanged
        If bload = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtFol_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFol.TextChanged
        If bload = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtRfc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRfc.TextChanged
        If bload = False Then
            Procesa_grid()
        End If
    End Sub


    Private Sub txtNom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNom.TextChanged
        If bload = False Then
            Procesa_grid()
        End If
    End Sub


    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        ' CurrentRowIndex is -1 when the grid has no current row.
        If grdCdx.CurrentRowIndex = -1 Then : Exit Sub
        End If
        grdCdx.Select(grdCdx.CurrentRowIndex)
        Try
            ' A missing "aArc" value or a bad index leaves strTxt empty instead of stopping the
            ' click.
            strTxt = davCdx(grdCdx.CurrentRowIndex)("aArc").ToString.Trim
        Catch ex As Exception
            strTxt = ""
        End Try
        Verificar_BotonValidar()
        Asignar_campos()
        Exhibe_campos()
        ' Copied after the field methods run, so Leer_Rfc sees the selected row's RFC.
        strCveRfc = strRfc
        Leer_Rfc()
        Leer_Iva()
    End Sub

    Private Sub btnVta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVta.Click
        ' Cleared first because Cargar_ListBox only appends.
        ListBox1.Items.Clear()
        ' intSta 0 means sales and 1 means purchases; btnXml_Click reads it to choose the dialog
        ' folder.
        intSta = 0
        grdCdx.CaptionText = "FACTURAS   DE   VENTA"
        strPathCfd = strPathCfdVta
        Cargar_ListBox()
        Carga_Cdx()
        Cargar_vista()
        RespaldarToolStripButton.Enabled = False
    End Sub

    Private Sub btnCom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCom.Click
        ListBox1.Items.Clear()
        intSta = 1
        grdCdx.CaptionText = "FACTURAS   DE   COMPRA"
        strPathCfd = strPathCfdCom
        Cargar_ListBox()
        Carga_Cdx()
        Cargar_vista()
        RespaldarToolStripButton.Enabled = True
    End Sub

    Private Sub btnXml_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnXml.Click
        Select Case intSta
            Case 0
                strPathCfd = strPathCfdVta
            Case 1
                strPathCfd = strPathCfdCom
        End Select

        ' Reset first so a cancelled dialog leaves strTxt empty and skips the field display.
        strTxt = ""
        opfExplorador.Reset()
        opfExplorador.InitialDirectory = strPathCfd
        opfExplorador.Filter = "key files (*.*)|*.*"
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True
        If opfExplorador.ShowDialog() = DialogResult.OK Then
            ' The stream is opened only to confirm the file can be read, then closed at once.
            stmRuta = opfExplorador.OpenFile()
            If Not (stmRuta Is Nothing) Then
                strTxt = opfExplorador.FileName.Trim
                ' GetName keeps only the file name, which becomes strArc.
                strLinea = My.Computer.FileSystem.GetName(strTxt)
                stmRuta.Close()
            End If
        End If
        If strTxt <> "" Then
            strArc = strLinea
            Asignar_campos()
            Exhibe_campos()
        End If
        ' Runs even when the dialog was cancelled, so the button state follows the empty strTxt.
        Verificar_BotonValidar()
    End Sub

    Private Sub Cargar_ListBox()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        intKont = 0
        ' Only files directly in strPathCfd are listed; intKont counts the names added.
        For Each strArvs As String In My.Computer.FileSystem.GetFiles(strPathCfd, FileIO.SearchOption.SearchTopLevelOnly, "*.XML", "*.xml")
            strNom = My.Computer.FileSystem.GetName(strArvs)
            ListBox1.Items.Add(strNom)
            intKont = intKont + 1
        Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies the label values into the m-prefixed fields; each one falls back on its own to "" or
    ''' 0.
    ''' </summary>
    Private Sub Asigna_campos()
        Try
            mUuid = lblUuid.Text.Trim
        Catch ex As Exception
            mUuid = ""
        End Try
        Try
            mRfc = lblRfc.Text.Trim
        Catch ex As Exception
            mRfc = ""
        End Try
        Try
            mFol = lblFolio.Text.Trim
        Catch ex As Exception
            mFol = ""
        End Try
        Try
            ' Text that is empty or not a number makes CDec throw, so mdecTot becomes 0.
            mdecTot = CDec(lblTotal.Text)
        Catch ex As Exception
            mdecTot = 0.0
        End Try
        Try
            mFile = lblXml.Text.Trim
        Catch ex As Exception
            mFile = ""
        End Try
    End Sub

End Class
