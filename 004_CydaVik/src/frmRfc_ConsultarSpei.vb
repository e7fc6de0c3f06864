' Lists the SPEI transfer XML files in the year's Spei\Cfd folder, parses each into a row of an
' in-memory grid, and lets the user filter, search, preview and pick one. Load builds the folder
' tree, then Inicia_Proceso fills a file list, shapes an empty DataTable through a query, and
' parses every file into that table through Asignar_campos and Registrar_EnGrid, writing
' unreadable files to a text log opened in Notepad. Parsed values travel through shared module
' variables with an m prefix: Asignar_campos or Asigna_CamposGrid fill them, Exhibe_campos copies
' them to labels, and Asigna_campos reads the labels back into the values left behind when
' Insertar closes the form. Other commands query a CFDI status web service and move files whose
' UUID appears in CntPol into the Xml subfolder.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System
Imports System.ServiceModel
Imports System.Xml
Imports System.IO
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.XPath

Public Class frmRfc_ConsultarSpei

    'Definir objetos 
    Private cnnBDCnt As New SqlClient.SqlConnection
    ''' <summary>
    ''' Opened only by the Respaldar command and used by Leer_Asignacion while it runs; disposed
    ''' again at the end of that command.
    ''' </summary>
    Private cnnBDCnt2 As New SqlClient.SqlConnection

    Private dapCardex As New SqlClient.SqlDataAdapter

    Private strCardex As String


    Private dapCdx As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Default view of tabCdx, rebuilt by Carga_Cdx; rows are added through it, the grid binds to
    ''' it, and the text-box filters set its RowFilter.
    ''' </summary>
    Private davCdx As New DataView
    Private dasCdx As New DataSet
    Private datCdx As New DataTable
    Private strCdx As String

    Private dapCdx2 As New SqlClient.SqlDataAdapter
    Private davCdx2 As New DataView
    Private dasCdx2 As New DataSet
    Private datCdx2 As New DataTable
    Private cmdCdx2 As New SqlClient.SqlCommand
    Private darCdx2 As SqlClient.SqlDataReader
    Private strCdx2 As String

    Private opfExplorador As New OpenFileDialog

    Private strPathCfdCom As String
    Private strPathCfdVta As String
    ''' <summary>
    ''' Folder whose XML files are listed and parsed; Iniciar_Forma sets it to strPathCfdCom before
    ''' anything reads it.
    ''' </summary>
    Private strPathCfd As String

    Private strPF As String
    Private strDir As String
    ''' <summary>
    ''' Full path of the XML being parsed or shown; a non-empty value enables the validate button,
    ''' and Registrar_EnGrid stores it in the aArc column.
    ''' </summary>
    Private strTxt As String

    Private strLinea As String

    Private strArch As String
    Private strFolX As String
    Private strArchX As String

    ''' <summary>
    ''' Set to 1 by Iniciar_Forma; btnXml_Click only picks a starting folder when it is 1.
    ''' </summary>
    Private intSta As Integer
    ''' <summary>
    ''' Count of files that failed to load, reset by Cargar_vista and raised by Asignar_campos.
    ''' </summary>
    Private intErr As Integer
    ''' <summary>
    ''' Number of files found by Cargar_ListBox, later reused as the progress-bar maximum and, in
    ''' Respaldar, as the count of moved files.
    ''' </summary>
    Private intKont As Integer

    Private intMax As Integer
    Private intI As Integer
    Private stmRuta As System.IO.Stream

    Private strSer As String
    Private strArc As String
    Private strFol As String
    Private strFec As String
    Private strRfc As String
    Private strNom As String
    Private strUuid As String
    Private strSub As String
    Private strIva As String
    Private strTot As String

    Private strArchErr As String

    Private strFue As String
    Private strDes As String
    Private decSub As Decimal
    Private secIva As Decimal
    Private decTot As Decimal

    Private strFilSer As String
    Private strFilFol As String
    Private strFilRfc As String
    Private strFilNom As String
    Private strFiltro As String

    Private strIvaRet As String
    Private strIsrRet As String

    Private strNomImp As String
    
    Private strXml As String
    Private strFile As String
    ''' <summary>
    ''' True until Load finishes, so the TextChanged handlers do not refilter while
    ''' Inicializa_Filtros clears the boxes during setup.
    ''' </summary>
    Private bload As Boolean = True

    Private strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"
    ''' <summary>
    ''' Mid(CurDir(), 1, 2) keeps the drive of the current directory, so with a current directory of
    ''' C:\App the log folder is C:\SierraDocs.
    ''' </summary>
    Private strPathDocs As String = Mid(CurDir(), 1, 2) & "\SierraDocs"
    Private proProc As New System.Diagnostics.Process

    Private Respuesta
    Private dr1 As DataRow
    Private dr2 As DataRow
    Private bolAsig As Boolean
    Private bolTipDoc As Boolean
    Private bolVer As Boolean
    Private bolSalir As Boolean
    Private strMensaje As String

    Private strVersion As String
    Private decImp As Decimal

    Private Sub frmCnt_ConsultarFolFis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On an AMD64 processor architecture the 32-bit Program Files folder is used;
        ' Exhibe_ArchivoTxt appends strDirUti to this path to find notepad.exe.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        ' Modes 0 and 2 read from the local drive; mode 1 reads the c share of the SQL server
        ' through a UNC path. Any other value leaves the path unset.
        Select Case modCnx
            Case 0, 2 'xxx SQL local
                strPathCfdCom = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Spei\Cfd\" & modAno
            Case 1 'xxx servidor
                strPathCfdCom = "\\" & modNomSvrSql & "\c\" & "\SierraDocs\FE\Spei\Cfd\" & modAno
        End Select
        ' The folders must exist before Inicia_Proceso, because listing the files of a missing
        ' folder throws.
        Verificar_CarpetaFE()

        Inicia_Proceso()

        ' Clears the shared selection values so a form closed without choosing leaves no previous
        ' SPEI behind.
        mUuid = ""
        mdecTot = Nothing

        ' From here on, typing in the filter boxes refilters the grid.
        bload = False

        strTxt = ""
        ValidarSatToolStripButton1.Enabled = False

        ' Stays True unless Insertar completes, so closing the form any other way keeps it set.
        mBolSalir = True

        Dim resize As New claseResizeForm
        Call resize.ResizeForm(Me, mWidht, mHeight)

        ' mGrd is assigned before ResizeGrid is called.
        mGrd = grdCdx
        Call resize.ResizeGrid()

        CenterToScreen()

        Dim el As New claseLogoSierra
        el.clase_ExhibeLogo()
        ' A missing logo or icon is ignored and the form keeps its default image.
        Try
            PicLogo.Image = el.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Icon = el.clase_icon
        Catch ex As Exception
        End Try

        txtSpei.Focus()
    End Sub

    ''' <summary>
    ''' Order matters: Iniciar_Forma sets strPathCfd, Cargar_ListBox counts the files into intKont,
    ''' Carga_Cdx builds davCdx, and only then can Cargar_vista add rows and size the progress bar.
    ''' </summary>
    Private Sub Inicia_Proceso()

        Iniciar_Forma()

        Inicializa_Filtros()

        Cargar_ListBox()

        Carga_Cdx()

        Cargar_vista()

    End Sub

    ''' <summary>
    ''' Sets bolAsig to True when CntPol has at least one row whose CntPol_Uuid equals strUuid.
    ''' cnnBDCnt2 must already be open; a query error is shown and bolAsig stays False.
    ''' </summary>
    Private Sub Leer_Asignacion()

        Try

            bolAsig = False

            strCdx2 = "SELECT * FROM CntPol WHERE CntPol_Uuid = @Uuid"

            cmdCdx2 = New SqlClient.SqlCommand(strCdx2, cnnBDCnt2)
            ' A blank UUID is sent as DBNull; with standard NULL comparison, "= NULL" matches no
            ' row, so such a row is never treated as assigned.
            If strUuid.Trim = "" Then
                cmdCdx2.Parameters.AddWithValue("@Uuid", DBNull.Value)
            Else
                cmdCdx2.Parameters.AddWithValue("@Uuid", strUuid.Trim)
            End If

            dapCdx2.SelectCommand = New SqlClient.SqlCommand(strCdx2, cnnBDCnt2)

            darCdx2 = cmdCdx2.ExecuteReader
            If darCdx2.HasRows Then
                If darCdx2.Read Then
                    bolAsig = True
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdCdx2.Dispose()
            dapCdx2.Dispose()
            ' The reader is Nothing when ExecuteReader failed, so it is only closed if it was
            ' created.
            If darCdx2 IsNot Nothing Then
                darCdx2.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is wired to an event somewhere else.
    ''' </summary>
    Private Sub txtSer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bload = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtFol_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpei.TextChanged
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
        ' CurrentRowIndex is -1 when the grid has no rows; the click is then ignored.
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)


            Try
                ' aArc holds the full path saved by Registrar_EnGrid; if it cannot be read the
                ' path is cleared and the validate button turns off.
                strTxt = davCdx.Item(grdCdx.CurrentRowIndex).Item("aArc").ToString.Trim
            Catch ex As Exception
                strTxt = ""
            End Try

            Verificar_BotonValidar()
            ' Copies the row into the shared variables and then shows them; the file is not parsed
            ' again.
            Asigna_CamposGrid()
            Exhibe_campos()
        End If

    End Sub

    Private Sub btnXml_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnXml.Click

        ' Only state 1 sets a starting folder; in state 0 the dialog starts wherever strPathCfd
        ' already points.
        Select Case intSta
            Case 0 'xxx consultar
            Case 1 'xxx compras
                strPathCfd = strPathCfdCom
        End Select

        strTxt = ""
        opfExplorador.Reset()
        opfExplorador.InitialDirectory = strPathCfd
        opfExplorador.Filter = "key files (*.*)|*.*"
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True
        If opfExplorador.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The stream is opened only to confirm that the chosen file can be read, and is closed
            ' right away; parsing reopens it by path.
            stmRuta = opfExplorador.OpenFile()
            If (stmRuta IsNot Nothing) Then
                strTxt = opfExplorador.FileName.Trim
                strLinea = My.Computer.FileSystem.GetName(strTxt)
                stmRuta.Close()
            End If
        End If

        ' A picked file is parsed and shown but not added to the grid; on cancel strTxt stays
        ' empty and the validate button is disabled.
        If strTxt <> "" Then
            strArc = strLinea
            Asignar_campos()
            Exhibe_campos()
        End If

        Verificar_BotonValidar()

    End Sub

    ''' <summary>
    ''' Fills ListBox1 with the bare names of the XML files at the top level of strPathCfd and
    ''' counts them in intKont. Button1_Click rebuilds full paths from these names.
    ''' </summary>
    Private Sub Cargar_ListBox()
        Cursor.Current = Cursors.WaitCursor

        intKont = 0
        Dim strDoc As String
        ListBox1.Items.Clear()

        For Each strDoc In My.Computer.FileSystem.GetFiles(strPathCfd, FileIO.SearchOption.SearchTopLevelOnly, "*.XML", "*.xml")

            strNom = My.Computer.FileSystem.GetName(strDoc)
            ListBox1.Items.Add(strNom)
            intKont = intKont + 1
        Next
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reads the values shown on the labels back into the shared variables for the caller. Each
    ''' read falls back on failure: a total that is not a number becomes Nothing, a date that CDate
    ''' cannot parse becomes today, and the hour becomes 00:00:00.
    ''' </summary>
    Private Sub Asigna_campos()

        Try
            mRfc = lblRfcEmi.Text.Trim
        Catch ex As Exception
            mRfc = ""
        End Try

        Try
            mdecTot = CDec(lblTotal.Text)
        Catch ex As Exception
            mdecTot = Nothing
        End Try

        Try
            mFile = lblXml.Text.Trim
        Catch ex As Exception
            mFile = ""
        End Try

        Try
            mdatFecSpei = CDate(lblFecha.Text)
        Catch ex As Exception
            mdatFecSpei = Today.Date
        End Try

        Try
            mstrHor = lblHora.Text.Trim
        Catch ex As Exception
            mstrHor = "00:00:00"
        End Try

        Try
            mstrCon = lblCon.Text.Trim
        Catch ex As Exception
            mstrCon = ""
        End Try

    End Sub

    ''' <summary>
    ''' Parses the XML at strTxt and copies attributes of the first SPEI_Tercero, Ordenante and
    ''' Beneficiario elements into the shared variables. Each attribute is read in its own Try, so a
    ''' missing element or attribute only resets that one value to its default and the rest still
    ''' load.
    ''' </summary>
    Private Sub Asignar_campos()
        Dim xmlDoc As New XmlDocument()
        ' With no resolver, external DTDs and entities named in the file are not fetched while it
        ' loads.
        xmlDoc.XmlResolver = Nothing

        ' A file that fails to load raises intErr, and Cargar_vista logs it instead of adding a
        ' row. The empty document makes every lookup below throw, so every field takes its default.
        Try
            xmlDoc.Load(strTxt)
        Catch ex As Exception
            intErr = intErr + 1
        End Try

        Try
            mstrSpei = xmlDoc.GetElementsByTagName("SPEI_Tercero")(0).Attributes("ClaveSPEI").Value
        Catch ex As Exception
            mstrSpei = ""
        End Try

        Try
            ' FechaOperacion is parsed with CDate under the current culture and rewritten as
            ' dd/MM/yyyy, so the grid shows one date format whatever the source uses.
            mstrFec = Format(CDate(xmlDoc.GetElementsByTagName("SPEI_Tercero")(0).Attributes("FechaOperacion").Value), "dd/MM/yyyy").ToString
        Catch ex As Exception
            mstrFec = ""
        End Try

        Try
            mstrHor = xmlDoc.GetElementsByTagName("SPEI_Tercero")(0).Attributes("Hora").Value
        Catch ex As Exception
            mstrHor = "00:00:00"
        End Try

        Try
            mstrCadPag = xmlDoc.GetElementsByTagName("SPEI_Tercero")(0).Attributes("cadenaCDA").Value
        Catch ex As Exception
            mstrCadPag = ""
        End Try

        Try
            mstrCerPag = xmlDoc.GetElementsByTagName("SPEI_Tercero")(0).Attributes("numeroCertificado").Value
        Catch ex As Exception
            mstrCerPag = ""
        End Try

        Try
            mstrSelPag = xmlDoc.GetElementsByTagName("SPEI_Tercero")(0).Attributes("sello").Value
        Catch ex As Exception
            mstrSelPag = ""
        End Try

        Try
            mstrRfcEmi = xmlDoc.GetElementsByTagName("Ordenante")(0).Attributes("RFC").Value
        Catch ex As Exception
            mstrRfcEmi = ""
        End Try

        Try
            mstrNomEmi = xmlDoc.GetElementsByTagName("Ordenante")(0).Attributes("Nombre").Value
        Catch ex As Exception
            mstrNomEmi = ""
        End Try

        Try
            mstrBcoEmi = xmlDoc.GetElementsByTagName("Ordenante")(0).Attributes("BancoEmisor").Value
        Catch ex As Exception
            mstrBcoEmi = ""
        End Try

        Try
            mstrCtaEmi = xmlDoc.GetElementsByTagName("Ordenante")(0).Attributes("Cuenta").Value
        Catch ex As Exception
            mstrCtaEmi = ""
        End Try

        Try
            mstrTipCtaEmi = xmlDoc.GetElementsByTagName("Ordenante")(0).Attributes("TipoCuenta").Value
        Catch ex As Exception
            mstrTipCtaEmi = ""
        End Try

        Try
            mstrRfcRec = xmlDoc.GetElementsByTagName("Beneficiario")(0).Attributes("RFC").Value
        Catch ex As Exception
            mstrRfcRec = ""
        End Try

        Try
            mstrNomRec = xmlDoc.GetElementsByTagName("Beneficiario")(0).Attributes("Nombre").Value
        Catch ex As Exception
            mstrNomRec = ""
        End Try

        Try
            mstrBcoRec = xmlDoc.GetElementsByTagName("Beneficiario")(0).Attributes("BancoReceptor").Value
        Catch ex As Exception
            mstrBcoRec = ""
        End Try

        Try
            mstrCtaRec = xmlDoc.GetElementsByTagName("Beneficiario")(0).Attributes("Cuenta").Value
        Catch ex As Exception
            mstrCtaRec = ""
        End Try

        Try
            ' MontoPago becomes text with grouping and two decimals, so 1250.5 shows as 1,250.50
            ' with the current culture's separators; a missing or non-numeric amount shows 0.00.
            mstrImp = Format(CDec(xmlDoc.GetElementsByTagName("Beneficiario")(0).Attributes("MontoPago").Value), "#,##0.00").ToString
        Catch ex As Exception
            mstrImp = "0.00"
        End Try

        Try
            mstrCon = xmlDoc.GetElementsByTagName("Beneficiario")(0).Attributes("Concepto").Value
        Catch ex As Exception
            mstrCon = ""
        End Try

        Try
            mstrTipCtaRec = xmlDoc.GetElementsByTagName("Beneficiario")(0).Attributes("TipoCuenta").Value
        Catch ex As Exception
            mstrTipCtaRec = ""
        End Try

    End Sub

    ''' <summary>
    ''' Copies the current grid row back into the shared variables. The column names must match
    ''' those created in Carga_Cdx and filled by Registrar_EnGrid.
    ''' </summary>
    Private Sub Asigna_CamposGrid()

        mstrSpei = davCdx.Item(grdCdx.CurrentRowIndex).Item("aSpei")
        mstrFec = davCdx.Item(grdCdx.CurrentRowIndex).Item("aFec")
        mstrHor = davCdx.Item(grdCdx.CurrentRowIndex).Item("aHor")
        mstrImp = davCdx.Item(grdCdx.CurrentRowIndex).Item("aImp")
        mstrRfcEmi = davCdx.Item(grdCdx.CurrentRowIndex).Item("aRfcEmi")
        mstrNomEmi = davCdx.Item(grdCdx.CurrentRowIndex).Item("aNomEmi")
        mstrBcoEmi = davCdx.Item(grdCdx.CurrentRowIndex).Item("aBcoEmi")
        mstrCtaEmi = davCdx.Item(grdCdx.CurrentRowIndex).Item("aCtaEmi")
        mstrTipCtaEmi = davCdx.Item(grdCdx.CurrentRowIndex).Item("aTipCtaEmi")
        mstrRfcRec = davCdx.Item(grdCdx.CurrentRowIndex).Item("aRfcRec")
        mstrNomRec = davCdx.Item(grdCdx.CurrentRowIndex).Item("aNomRec")
        mstrBcoRec = davCdx.Item(grdCdx.CurrentRowIndex).Item("aBcoRec")
        mstrCtaRec = davCdx.Item(grdCdx.CurrentRowIndex).Item("aCtaRec")
        mstrTipCtaRec = davCdx.Item(grdCdx.CurrentRowIndex).Item("aTipCtaRec")
        mstrCon = davCdx.Item(grdCdx.CurrentRowIndex).Item("aCon")
        mstrCerPag = davCdx.Item(grdCdx.CurrentRowIndex).Item("aCerPag")
        mstrCadPag = davCdx.Item(grdCdx.CurrentRowIndex).Item("aCadPag")
        mstrSelPag = davCdx.Item(grdCdx.CurrentRowIndex).Item("aSelPag")

    End Sub

    ''' <summary>
    ''' Shows the shared values on the labels; lblXml gets only the file name of strTxt, not its
    ''' folder.
    ''' </summary>
    Private Sub Exhibe_campos()

        lblSpei.Text = mstrSpei
        lblFecha.Text = mstrFec
        lblHora.Text = mstrHor
        lblTotal.Text = mstrImp
        lblCon.Text = mstrCon

        lblRfcEmi.Text = mstrRfcEmi
        lblNomEmi.Text = mstrNomEmi
        lblBcoEmi.Text = mstrBcoEmi
        lblCtaEmi.Text = mstrCtaEmi

        lblRfcRec.Text = mstrRfcRec
        lblNomRec.Text = mstrNomRec
        lblBcoRec.Text = mstrBcoRec
        lblCtaRec.Text = mstrCtaRec

        lblXml.Text = My.Computer.FileSystem.GetName(strTxt)

    End Sub

    ''' <summary>
    ''' Creates, one level at a time, the Compras, Ventas and Spei branches under SierraDocs\FE,
    ''' each with a Cfd folder and a year folder. Compras and Spei also get an Xml folder under the
    ''' year, which is where Respaldar moves files. The local and server cases build the same tree
    ''' on different roots.
    ''' </summary>
    Private Sub Verificar_CarpetaFE()

        Dim strRuta As String

        Select Case modCnx
            Case 0, 2 'xxx SQL local
                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Compras\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Compras\Cfd\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Compras\Cfd\" & modAno
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Compras\Cfd\" & modAno & "\Xml"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cfd\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cfd\" & modAno
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cfd\" & modAno
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Spei\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Spei\Cfd\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Spei\Cfd\" & modAno
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Spei\Cfd\" & modAno & "\Xml"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

            Case 1 'xxx servidor
                ' In server mode the tree is created on the c share of the SQL server named in
                ' modNomSvrSql, so the user needs write access to that share.
                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\Compras\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\Compras\Cfd\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\Compras\Cfd\" & modAno
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\Compras\Cfd\" & modAno & "\Xml"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\Ventas\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\Ventas\Cfd\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\Ventas\Cfd\" & modAno
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\Spei\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\Spei\Cfd\"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\Spei\Cfd\" & modAno
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If

                strDir = "\\" & modNomSvrSql & "\c\" & "SierraDocs\FE\Spei\Cfd\" & modAno & "\Xml"
                If Not System.IO.Directory.Exists(strDir) Then
                    System.IO.Directory.CreateDirectory(strDir)
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Blanks every detail label so no values from a previous selection remain on screen.
    ''' </summary>
    Private Sub Inicializar_Campos()

        lblSpei.Text = ""
        lblFecha.Text = ""
        lblHora.Text = ""
        lblTotal.Text = ""
        lblCon.Text = ""

        lblRfcEmi.Text = ""
        lblNomEmi.Text = ""
        lblBcoEmi.Text = ""
        lblCtaEmi.Text = ""

        lblRfcRec.Text = ""
        lblNomRec.Text = ""
        lblBcoRec.Text = ""
        lblCtaRec.Text = ""

        lblXml.Text = ""

    End Sub

    ''' <summary>
    ''' Parses every XML in strPathCfd into the grid and writes the names of files that fail to load
    ''' to CfdErr.txt. The log is recreated each run, and it is opened in Notepad when any file
    ''' failed.
    ''' </summary>
    Private Sub Cargar_vista()
        Cursor.Current = Cursors.WaitCursor

        intErr = 0

        strArchErr = strPathDocs & "\CfdErr.txt"
        If Not System.IO.Directory.Exists(strPathDocs) Then
            System.IO.Directory.CreateDirectory(strPathDocs)
        End If
        Try
            ' Deleting the previous log fails harmlessly when there is none; FileOpen in Output
            ' mode then starts the file empty.
            Kill(strArchErr)
        Catch ex As Exception
        End Try
        ' Uses the fixed file number 1, so no other file may hold that number open while the loop
        ' runs.
        FileOpen(1, strArchErr, OpenMode.Output)

        strLinea = "DOCUMENTOS QUE NO SE PUDIERON LEER"

        Try
            Print(1, strLinea)
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        End Try
        PrintLine(1)

        strLinea = ""
        Try
            Print(1, strLinea)
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        End Try
        PrintLine(1)

        ' intKont comes from Cargar_ListBox, which scans the same folder, so the bar ends full
        ' when the file count has not changed in between.
        intMax = intKont

        Parametros_ProgressBar()

        For Each strDoc As String In My.Computer.FileSystem.GetFiles(strPathCfd, FileIO.SearchOption.SearchTopLevelOnly, "*.XML", "*.xml")
            PBar1.PerformStep()

            Try
                strNom = My.Computer.FileSystem.GetName(strDoc)

                strTxt = strPathCfd & "\" & strNom
                strLinea = strNom

                ' Comparing intErr before and after the parse tells whether this file failed. For
                ' example, with intErr at 2 and a file that does not load, intErr becomes 3 and
                ' the name is logged instead of added to the grid.
                Dim intErrAnt As Integer = intErr
                Asignar_campos()
                If intErr > intErrAnt Then
                    Print(1, strLinea)
                    PrintLine(1)
                Else
                    Registrar_EnGrid()
                End If

            Catch ex As Exception

            End Try

        Next

        FileClose(1)
        PBar1.Visible = False

        Cursor.Current = Cursors.Default

        grdCdx.DataSource = davCdx
        ' Row 0 of the view is the single '-' row from Carga_Cdx's query; it is deleted so only
        ' parsed files remain. The check skips this when the grid has no rows.
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.CurrentRowIndex = 0
            grdCdx.Select(grdCdx.CurrentRowIndex)
            davCdx.Delete(grdCdx.CurrentRowIndex)
        End If

        grdCdx.DataSource = davCdx

        ' lblReg shows the rows left after the placeholder is removed.
        lblReg.Text = davCdx.Count.ToString

        If intErr > 0 Then
            Beep()
            MessageBox.Show("Se detectaron " & intErr.ToString & " documentos XML sin Folio fiscal UUID_CFDI, " & vbCr & _
                            "o que no se pudieron leer", _
                            "Documentos ilegibles...", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exhibe_ArchivoTxt()
        End If

    End Sub

    ''' <summary>
    ''' Adds one grid row from the shared variables that Asignar_campos just filled, plus the full
    ''' path in aArc. EndEdit commits the row to tabCdx, and an error shows a message and skips that
    ''' file.
    ''' </summary>
    Private Sub Registrar_EnGrid()

        Try
            Dim dr As DataRowView = davCdx.AddNew
            dr.BeginEdit()
            dr.Item("aSpei") = mstrSpei
            dr.Item("aFec") = mstrFec
            dr.Item("aHor") = mstrHor
            dr.Item("aImp") = mstrImp
            dr.Item("aRfcEmi") = mstrRfcEmi
            dr.Item("aNomEmi") = mstrNomEmi
            dr.Item("aBcoEmi") = mstrBcoEmi
            dr.Item("aCtaEmi") = mstrCtaEmi
            dr.Item("aRfcRec") = mstrRfcRec
            dr.Item("aNomRec") = mstrNomRec
            dr.Item("aBcoRec") = mstrBcoRec
            dr.Item("aCtaRec") = mstrCtaRec
            dr.Item("aArc") = strTxt
            dr.Item("aTipCtaEmi") = mstrTipCtaEmi
            dr.Item("aTipCtaRec") = mstrTipCtaRec
            dr.Item("aCon") = mstrCon
            dr.Item("aCerPag") = mstrCerPag
            dr.Item("aCadPag") = mstrCadPag
            dr.Item("aSelPag") = mstrSelPag
            dr.EndEdit()
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Builds tabCdx and davCdx from a query that only supplies columns. The connection is opened
    ''' for this query and disposed in Finally.
    ''' </summary>
    Private Sub Carga_Cdx()

        Try
            ' The connection string is set again on every call, because the Finally block disposes
            ' the connection and Inicia_Proceso can run this method more than once.
            cnnBDCnt.ConnectionString = modstrcnnBDRFC
            cnnBDCnt.Open()

            ' The query has no FROM, so it returns exactly one row of '-' values. Its only job is
            ' to give tabCdx its nineteen string columns. Every column that the grid, the filters
            ' and Registrar_EnGrid use must be listed here.
            strCdx = "SELECT '-' AS aSpei, " & _
                    "'-' AS aFec, " & _
                    "'-' AS aHor, " & _
                    "'-' AS aImp, " & _
                    "'-' AS aRfcEmi, " & _
                    "'-' AS aNomEmi, " & _
                    "'-' AS aBcoEmi, " & _
                    "'-' AS aCtaEmi, " & _
                    "'-' AS aRfcRec, " & _
                    "'-' AS aNomRec, " & _
                    "'-' AS aBcoRec, " & _
                    "'-' AS aCtaRec, " & _
                    "'-' AS aArc, " & _
                    "'-' AS aTipCtaEmi, " & _
                    "'-' AS aTipCtaRec, " & _
                    "'-' AS aCon, " & _
                    "'-' AS aCerPag, " & _
                    "'-' AS aCadPag, " & _
                    "'-' AS aSelPag"

            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDCnt)

            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")

            datCdx = dasCdx.Tables("tabCdx")

            If dasCdx Is Nothing = False Then
                davCdx = New DataView
                ' Using the table's DefaultView means rows added through davCdx go straight into
                ' tabCdx.
                davCdx = dasCdx.Tables("tabCdx").DefaultView

            End If

        Catch exc As Exception
            MessageBox.Show("Error al exhibir grid: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Reapplies the text-box filters and moves to the first visible row; lblReg then shows the
    ''' count of rows that pass the filter.
    ''' </summary>
    Private Sub Procesa_grid()

        Ejecuta_Proceso()

        grdCdx.DataSource = davCdx
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.CurrentRowIndex = 0
        End If
        lblReg.Text = davCdx.Count


    End Sub

    ''' <summary>
    ''' Builds a DataView RowFilter from the three text boxes, ANDing one contains-style LIKE term
    ''' for each box that is not empty; with all three empty the filter is an empty string and every
    ''' row shows.
    ''' </summary>
    Private Sub Ejecuta_Proceso()

        ' Single quotes are doubled before EscapaLike is applied, so a quote typed in the box
        ' cannot end the filter's string literal.
        strFilFol = "(aSpei LIKE '*" & EscapaLike(Replace(txtSpei.Text, "'", "''")) & "*')"
        strFilRfc = "(aRfcEmi LIKE '*" & EscapaLike(Replace(txtRfc.Text, "'", "''")) & "*')"
        strFilNom = "(aNomEmi LIKE '*" & EscapaLike(Replace(txtNom.Text, "'", "''")) & "*')"


        strFiltro = ""
        If txtSpei.Text <> "" Then
            If strFiltro <> "" Then
                strFiltro = strFiltro & " AND " & strFilFol
            Else
                strFiltro = strFilFol
            End If
        End If

        If txtRfc.Text <> "" Then
            If strFiltro <> "" Then
                strFiltro = strFiltro & " AND " & strFilRfc
            Else
                strFiltro = strFilRfc
            End If
        End If

        If txtNom.Text <> "" Then
            If strFiltro <> "" Then
                strFiltro = strFiltro & " AND " & strFilNom
            Else
                strFiltro = strFilNom
            End If
        End If

        davCdx.RowFilter = strFiltro

    End Sub

    ''' <summary>
    ''' Opens CfdErr.txt with the notepad.exe found under the utilities folder in Program Files, and
    ''' waits until Notepad closes before the form goes on.
    ''' </summary>
    Private Sub Exhibe_ArchivoTxt()

        ChDir(strPathDocs)

        Try
            proProc = New Process
            proProc.StartInfo.FileName = strPF + strDirUti & "\notepad.exe"
            proProc.StartInfo.Arguments = strArchErr
            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proProc.Start()
            proProc.WaitForExit()
            proProc.Close()
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Puts the form in state 1, points strPathCfd at the SPEI folder and clears the detail labels;
    ''' it must run before any file listing.
    ''' </summary>
    Private Sub Iniciar_Forma()

        intSta = 1
        grdCdx.CaptionText = "SPEI"

        strPathCfd = strPathCfdCom
        Inicializar_Campos()
        RespaldarToolStripButton1.Enabled = True

    End Sub

    Private Sub Inicializa_Filtros()

        txtSpei.Text = ""
        txtRfc.Text = ""
        txtNom.Text = ""

    End Sub

    ''' <summary>
    ''' Turns text into a SQL literal: blank or whitespace-only input gives NULL, and anything else
    ''' has its quotes doubled and is trimmed, so " O'Neil " becomes 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        'Si la cadena está vacia regresa "NULL"

        If strValor.Trim = "" Then Return "NULL"
        strValor = Replace(strValor, "'", "''")

        'Regresa la cadena entre comillas simples

        Return "'" & Trim(strValor) & "'"

    End Function

    ''' <summary>
    ''' One step per file, from 0 to the file count found by Cargar_ListBox.
    ''' </summary>
    Private Sub Parametros_ProgressBar()

        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1

    End Sub

    ''' <summary>
    ''' Looks for the SPEI key typed in txtSpei by parsing the files in ListBox1 one after another,
    ''' and shows the first file whose ClaveSPEI matches exactly after trimming. With an empty box
    ''' nothing matches, so the labels are cleared and the not-found message is shown.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            strFolX = txtSpei.Text.Trim
        Catch ex As Exception
            strFolX = ""
        End Try

        Cursor.Current = Cursors.WaitCursor

        For Each strLinea In ListBox1.Items

            Try
                ' strLinea holds only the file name, so the folder is added back before parsing.
                strTxt = strPathCfd & "\" & strLinea
                strArc = strLinea
                Asignar_campos()

                Try
                    If strFolX <> "" AndAlso mstrSpei.Trim = strFolX Then
                        Exhibe_campos()
                        Exit Sub
                    End If
                Catch ex As Exception
                End Try

            Catch ex As Exception
            End Try

        Next
        Cursor.Current = Cursors.Default

        Inicializar_Campos()

        Beep()
        MessageBox.Show("No localizó el folio " & strFolX, _
                        "No autorizado...", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub Validar_Xml()
        RevisarCFDI(strTxt)
    End Sub

    ''' <summary>
    ''' Reads the issuer RFC, receiver RFC, TimbreFiscalDigital UUID and total from a CFDI file and
    ''' asks the CFDI query service for its status. The result, or the error text when a tag is
    ''' missing or the call fails, is shown in a message box.
    ''' </summary>
    Public Sub RevisarCFDI(ByVal xmlFileName As String)


        Dim xmlDoc As New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        Dim uuid As String
        Dim rec As String
        Dim emi As String
        Dim parametrosCfdi As String
        Dim strTot As String


        Dim consultaCfdi As ValidarXml.ConsultaCFDIServiceClient = Nothing
        Try
            consultaCfdi = New ValidarXml.ConsultaCFDIServiceClient()
            Dim acuseCfdi As New ValidarXml.Acuse()

            xmlDoc.Load(xmlFileName)

            emi = xmlDoc.GetElementsByTagName("cfdi:Emisor")(0).Attributes("rfc").Value
            rec = xmlDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes("rfc").Value
            uuid = xmlDoc.GetElementsByTagName("tfd:TimbreFiscalDigital")(0).Attributes("UUID").Value
            strTot = xmlDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes("total").Value

            ' The service takes the four values as one query string, for example
            ' ?re=issuer&rr=receiver&tt=total&id=uuid, with each value passed as written in the
            ' file.
            parametrosCfdi = "?re=" & emi & "&rr=" & rec & "&tt=" & strTot & "&id=" & uuid
            acuseCfdi = consultaCfdi.Consulta(parametrosCfdi)

            strMensaje = "Status :   " & acuseCfdi.CodigoEstatus & _
                         vbCr & "Estado:   " & acuseCfdi.Estado

            Beep()
            Try
                ' A status code that starts with S is shown with the information icon; any other
                ' code gets the error icon.
                If Mid(acuseCfdi.CodigoEstatus, 1, 1) = "S" Then
                    MessageBox.Show(strMensaje, "Resultado de Validación...", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show(strMensaje, "Resultado de Validación...", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            Catch ex As Exception
                MessageBox.Show(strMensaje, "Resultado de Validación...", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try

        Catch ex As Exception
            strMensaje = ex.Message

            Beep()
            MessageBox.Show(strMensaje, "Resultado de Validación...", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Finally
            ' Close is tried first; if the channel cannot close cleanly, Abort releases it so the
            ' client is still freed.
            If consultaCfdi IsNot Nothing Then
                Try
                    consultaCfdi.Close()
                Catch ex As Exception
                    consultaCfdi.Abort()
                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The validate button is only enabled when a file path is loaded.
    ''' </summary>
    Private Sub Verificar_BotonValidar()

        If Len(strTxt) > 0 Then
            ValidarSatToolStripButton1.Enabled = True
        Else
            ValidarSatToolStripButton1.Enabled = False

        End If

    End Sub


    ''' <summary>
    ''' Resets the form state and filters without rereading the folder; the grid rows already loaded
    ''' stay in place.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor

        Iniciar_Forma()

        Inicializa_Filtros()

        strTxt = ""
        ValidarSatToolStripButton1.Enabled = False

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        Try

            ' The labels are the source of the selection, so whatever is on screen is what gets
            ' stored, whether it came from the grid or from a picked file.
            Asigna_campos()

            ' Asigna_campos sets the total to Nothing when lblTotal is not a number, so an empty
            ' selection stops here and the form stays open.
            If mdecTot = Nothing Then
                Beep()
                MessageBox.Show("Debe seleccionar un SPEI.", _
                                "No autorizado...", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Cleared just before closing, so this is the only path that leaves mBolSalir False.
            mBolSalir = False
            Me.Close()

        Catch exc As Exception

        End Try

    End Sub

    ''' <summary>
    ''' After a confirmation, walks the rows of davCdx that the current filter shows, and for each
    ''' whose UUID has a row in CntPol, copies the file into the year's Xml folder and deletes the
    ''' original. When any file moved, the list is reloaded so moved files disappear.
    ''' </summary>
    Private Sub RespaldarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RespaldarToolStripButton1.Click

        Respuesta = MessageBox.Show("Este proceso mueve todos los documentos XML asignados" & vbCr _
                                    & "a una póliza contable de compras, a la carpeta \Xml." & vbCr _
                                    & "Confirmar...", _
                                    "Verificar XMLs...", _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button2)
        If Respuesta = MsgBoxResult.Yes Then

            cnnBDCnt2.ConnectionString = modstrcnnBDRFC
            cnnBDCnt2.Open()

            intKont = 0
            For intI = 0 To davCdx.Count - 1
                ' Moving the current row lets the reads below use grdCdx.CurrentRowIndex as the
                ' row being checked.
                grdCdx.CurrentRowIndex = intI
                grdCdx.UnSelect(grdCdx.CurrentRowIndex)

                Try
                    ' A UUID that cannot be read becomes empty, and Leer_Asignacion then finds no
                    ' assignment for that row.
                    strUuid = davCdx.Item(grdCdx.CurrentRowIndex).Item("aUuid").Trim

                Catch ex As Exception
                    strUuid = ""
                End Try

                Try
                    strXml = davCdx.Item(grdCdx.CurrentRowIndex).Item("aArc").Trim
                    strFile = My.Computer.FileSystem.GetName(strXml)
                Catch ex As Exception
                    strXml = ""
                End Try

                Leer_Asignacion()

                If bolAsig = True Then

                    '***Move File: mueva un FICHERO en el HDD
                    Try
                        strFue = strPathCfdCom & "\" & strFile
                        strDes = strPathCfdCom & "\Xml\" & strFile
                        strArchX = strPathCfdCom & "\" & strFile

                        ' Copying before deleting keeps the original when the copy fails; any
                        ' error skips the file without counting it.
                        FileCopy(strFue, strDes)
                        Kill(strArchX)

                        intKont = intKont + 1

                    Catch ex As Exception
                    End Try

                End If

            Next

            If grdCdx.CurrentRowIndex <> -1 Then
                grdCdx.CurrentRowIndex = 0
                grdCdx.Select(grdCdx.CurrentRowIndex)
            End If

            cnnBDCnt2.Close()
            cnnBDCnt2.Dispose()

            Beep()
            If intKont > 0 Then
                MessageBox.Show("Fueron respaldados " & intKont.ToString & " documentos XML ya asignados.", _
                                "Fin de proceso...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Inicia_Proceso reloads the list from disk so the moved files leave the grid; the
                ' shared selection is cleared again afterward.
                Inicia_Proceso()

                mUuid = ""
                mdecTot = Nothing
                bload = False

                txtSpei.Focus()
            Else
                MessageBox.Show("No se localizó ningún documento XML asignado.", _
                                "Fin de proceso...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sends the file in strTxt, chosen through the grid or the file dialog, to the CFDI status
    ''' check, with a wait cursor while the call runs.
    ''' </summary>
    Private Sub ValidarSatToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValidarSatToolStripButton1.Click
        Cursor.Current = Cursors.WaitCursor

        Validar_Xml()

        Cursor.Current = Cursors.Default
    End Sub
End Class
