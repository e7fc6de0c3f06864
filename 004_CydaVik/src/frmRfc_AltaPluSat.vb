' Maintains the RfcPlu table, which pairs each five-digit PLU with a description, SAT product key,
' SAT unit and VAT table, both by hand through the form and in bulk from point-of-sale data.
' Manual edits start at txtPlu: once the key is full length, Leer_Plu loads the stored row.
' Proceso_Grabar or Proceso_Borrar then builds SQL text and runs it through Actualiza_datos, and
' Exhibe_grid reloads vwPlu into the grid. The bulk update behind ActualizarPlusToolStripButton1
' takes one of three routes: a CSV exported from the previous day's backup zip, a dated database
' attached from a backup zip, or the BDPdv_Ventas database read directly; each route feeds every
' record to Alta_Plu. Most state lives in shared form fields (strCdx, strDatos, bolExiste, the
' reused connections and strNumPlu, strNomPlu, strTabIva), so each step relies on the step before
' it having set them.
Imports System.Data.SqlClient
Imports System.Diagnostics

Public Class frmRfc_AltaPluSat

    ''' <summary>
    ''' These connections are shared by many methods. Each user sets ConnectionString right before
    ''' Open and ends with Close and Dispose, so the same object is reused call after call. During
    ''' bulk loads, cnnBDWeb and cnnBDRfc are held open by the caller while Leer_Plu2 and
    ''' Actualiza_datos2 use them.
    ''' </summary>
    Dim cnnBDWeb As New SqlClient.SqlConnection
    Dim cnnBDRfc As New SqlClient.SqlConnection
    Dim cnnBDPlu As New SqlClient.SqlConnection
    Dim cnnBDPlu2 As New SqlClient.SqlConnection
    Dim cnnBD As New SqlClient.SqlConnection
    Dim cnnBDCdx2 As New SqlClient.SqlConnection

    ''' <summary>
    ''' Each data source has its own group of adapter, command, reader, data set, view and table.
    ''' The Cdx group backs the main grid, and the Cdx2 group holds the PLU list read from a
    ''' point-of-sale database during a bulk update.
    ''' </summary>
    Dim dapCdx As New SqlClient.SqlDataAdapter
    Dim cmdCdx As New SqlClient.SqlCommand
    Dim darCdx As SqlClient.SqlDataReader
    Dim dasCdx As New DataSet
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    Dim strCdx As String
    Dim dapPlu As New SqlClient.SqlDataAdapter
    Dim cmdPlu As New SqlClient.SqlCommand
    Dim darPlu As SqlClient.SqlDataReader
    Dim dasPlu As New DataSet
    Dim davPlu As New DataView
    Dim datPlu As New DataTable
    Dim strPlu As String
    Dim dapPlu2 As New SqlClient.SqlDataAdapter
    Dim cmdPlu2 As New SqlClient.SqlCommand
    Dim darPlu2 As SqlClient.SqlDataReader
    Dim dasPlu2 As New DataSet
    Dim davPlu2 As New DataView
    Dim datPlu2 As New DataTable
    Dim strPlu2 As String
    Dim dapCdx2 As New SqlClient.SqlDataAdapter
    Dim cmdCdx2 As New SqlClient.SqlCommand
    Dim darCdx2 As SqlClient.SqlDataReader
    Dim dasCdx2 As New DataSet
    Dim davCdx2 As New DataView
    Dim datCdx2 As New DataTable
    Dim strCdx2 As String
    Dim dapRfc As New SqlClient.SqlDataAdapter
    Dim darRfc As SqlClient.SqlDataReader
    Dim cmdRfc As New SqlClient.SqlCommand
    Dim strRfc As String
    Dim dapIvas As New SqlClient.SqlDataAdapter
    Dim darIvas As SqlClient.SqlDataReader
    Dim cmdIvas As New SqlClient.SqlCommand
    Dim strIvas As String
    Dim strDatos As String
    Dim cmdDatos As New SqlClient.SqlCommand
    ''' <summary>
    ''' True when the PLU in the form (or strNumPlu during bulk loads) already has a RfcPlu row; it
    ''' picks UPDATE over INSERT in Proceso_Grabar and Alta_Plu.
    ''' </summary>
    Dim bolExiste As Boolean
    Dim Respuesta
    ''' <summary>
    ''' Stays True until the first grid fill in Load, so the TextChanged handlers ignore the
    ''' clearing of the text boxes done while the form is built.
    ''' </summary>
    Dim bLoad As Boolean = True

    ''' <summary>
    ''' Set by the SAT catalog buttons to the last key or unit picked, or emptied when nothing was
    ''' chosen.
    ''' </summary>
    Private strCveProdSat As String
    Private strCveUnidSat As String
    Private strFue As String
    Private strDes As String
    Private strPathUrl As String
    ''' <summary>
    ''' Mid(CurDir, 1, 2) takes the drive of the current directory, so a program running from
    ''' C:\Apps gets "C:\TrfRfc" as the working folder for extracted and exported files.
    ''' </summary>
    Public strPathRfc As String = Mid(CurDir, 1, 2) & "\TrfRfc"
    Private strPosb As String = "pos-b"
    Private strPosbxxx As String = "pos-b.xxx"
    Private strPluToCsv As String = "PLUtoCSV.csv"
    Private strOrder1 As String = "order1.que"
    ''' <summary>
    ''' Alta_CatalogoPlus rebuilds this before use as "BK", then the two-digit month, two-digit day
    ''' and four-digit year of the previous day, then ".zip".
    ''' </summary>
    Private strBKmmddaaaa As String = "BKddmmaaaa.zip"
    Private strPathBK As String = "/bdrive/zback/"
    Private modPathVenta As String = Mid(CurDir, 1, 2) & "\BDrive\ZBack"
    ''' <summary>
    ''' Has no drive letter, so it resolves against the drive of the current directory.
    ''' Descompacta_Bk copies the pos-b files into it, and Crear_AscB reads the exported CSV from
    ''' it.
    ''' </summary>
    Private strPathPos As String = "\Pos"
    Dim bolError As Boolean
    ''' <summary>
    ''' Raised when the bulk update could not get or install its source files; the ActualizarPlus
    ''' handler then skips the refresh, the log entry and the success message.
    ''' </summary>
    Private bolErrTransf As Boolean
    Private strFechaBk As String
    Private strFechag As String
    Private strMensaje As String
    Private strLinea As String
    Private strNomPlu As String
    Private strNcoPlu As String
    Private strNumPlu As String
    Private strTabIva As String
    Private datFec As Date

    ''' <summary>
    ''' intI is a form field, and it is the counter of the bulk import loops as well.
    ''' </summary>
    Dim intI, intJ, intMax, intReg As Integer

    ''' <summary>
    ''' One archive object serves both extract methods; each closes the archive in Finally so the
    ''' next OpenArchive starts clean.
    ''' </summary>
    Dim ZipForge1 As New ComponentAce.Compression.ZipForge.ZipForge
    Dim strZip As String

    Dim proLoc As New Process
    Private strBKaaaammdd As String
    Private strAaaammdd As String
    Private strPathVenta As String
    Private strConecBd As String
    Private strDesconecBD As String
    Private strCnnBd As String
    Private strCnnBDm As String
    Private strPathBKPdv As String
    Private strArchPdv As String
    Private strMod As String
    Private strServer As String
    Private strPathBd As String
    Private strCve As String
    ''' <summary>
    ''' Cleared by Copia_BKmmddaaaa when no backup zip could be found or fetched, which makes
    ''' Alta_CatalogoPlusPdv stop early.
    ''' </summary>
    Private bolExisteArch As Boolean
    Private bolSta As Boolean
    ''' <summary>
    ''' SAT key and unit given to imported PLUs that lack them; Leer_Concepto0000 refills both
    ''' before every bulk update.
    ''' </summary>
    Private strCveSat0000 As String
    Private strUniSat0000 As String

    ''' <summary>
    ''' Clears the fields and fills the grid with every vwPlu row, then clears bLoad so that later
    ''' edits reach the TextChanged handlers. mUseBdPdvVentas is reset and is set through
    ''' UseBdPdvVentas only when character 67 of mVecRfc is "1"; it later chooses the bulk route in
    ''' ActualizarPlus. grdCdx is handed over through mGrd before ResizeGrid runs. Logo and icon
    ''' failures are ignored, so a missing image does not stop the form from opening.
    ''' </summary>
    Private Sub frmWeb_AltaPluMp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Inicializar_Campos()

        strCdx = "SELECT * FROM vwPlu "
        Exhibe_grid()
        bLoad = False
        mUseBdPdvVentas = False
        If Mid(mVecRfc, 67, 1) = "1" Then mUseBdPdvVentas = UseBdPdvVentas()
        Dim Cursor As claseLogoSierra
        Dim resize As New claseResizeForm

        resize.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdCdx
        resize.ResizeGrid()

        Me.CenterToScreen()

        Cursor = New claseLogoSierra
        Cursor.clase_ExhibeLogo()
        Try
            PicLogo.Image = Cursor.clase_picLogo1c    'cambiarcliente
        Catch ex As Exception
        End Try
        Try
            Me.Icon = Cursor.clase_icon
        Catch ex As Exception
        End Try

        txtPlu.Focus()
    End Sub
    ''' <summary>
    ''' When bolExiste says the key is stored, it UPDATEs description, SAT key, unit and VAT table.
    ''' Otherwise it INSERTs values in the order key, description, SAT key, unit, VAT table, which
    ''' is the column order Leer_Plu reads by position. Blank boxes become SQL NULL through
    ''' PreparaStr. The statement runs through strDatos in Actualiza_datos, and the form is cleared
    ''' afterward whatever the outcome.
    ''' </summary>
    Private Sub Proceso_Grabar()
        Try
            If bolExiste Then
                strCdx = "UPDATE RfcPlu SET RfcPlu_Des = " _
                 & PreparaStr(txtDes.Text) & " ,RfcPlu_CveSat = " & PreparaStr(txtCveSat.Text) _
                 & " ,RfcPlu_UniSat = " & PreparaStr(txtUniSat.Text) _
                 & " ,RfcPlu_TabIva = " & PreparaStr(txtTabIva.Text) _
                 & " WHERE RfcPlu_Cve = " & PreparaStr(txtPlu.Text)

                dapCdx.UpdateCommand = New SqlClient.SqlCommand(strCdx, cnnBDWeb)
                strDatos = strCdx
                Actualiza_datos()
                Beep()
            Else
                bolExiste = True

                strCdx = "INSERT INTO RfcPlu VALUES (" _
                 & PreparaStr(txtPlu.Text) _
                 & "," & PreparaStr(txtDes.Text) _
                 & "," & PreparaStr(txtCveSat.Text) _
                 & "," & PreparaStr(txtUniSat.Text) _
                 & "," & PreparaStr(txtTabIva.Text) & ")"

                dapCdx.InsertCommand = New SqlClient.SqlCommand(strCdx, cnnBDWeb)
                strDatos = strCdx
                Actualiza_datos()
                Beep()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
        End Try
        Inicializar_Campos()
    End Sub
    ''' <summary>
    ''' The confirmation defaults to No, so pressing Enter leaves the row alone. Only Yes builds the
    ''' DELETE for the current key and runs it through Actualiza_datos; the fields are reset either
    ''' way.
    ''' </summary>
    Private Sub Proceso_Borrar()
        Beep()
        Respuesta = MessageBox.Show("Desea borrar el Plu " & txtPlu.Text & " ?" & Chr(13) & Chr(13) & "Confirmar...", "Borrar tablero...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Respuesta = vbYes Then

            strCdx = "DELETE RfcPlu WHERE RfcPlu_Cve = " & PreparaStr(txtPlu.Text)
            dapCdx.DeleteCommand = New SqlClient.SqlCommand(strCdx, cnnBDWeb)
            strDatos = strCdx
            Actualiza_datos()
            Beep()
        End If
        Inicializar_Campos()

    End Sub
    ''' <summary>
    ''' Runs whatever SQL text is in strDatos against the RFC database on a fresh open of cnnBDWeb.
    ''' Errors appear in a message box and are not passed on, so callers continue, and beep, even
    ''' when the statement failed. Because it closes and disposes cnnBDWeb, it must not run while a
    ''' bulk load holds that connection open; the bulk path uses Actualiza_datos2 instead.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDWeb.ConnectionString = modstrcnnBDRFC
            cnnBDWeb.Open()

            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDWeb)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            cmdDatos.Dispose()
            cnnBDWeb.Close()
            cnnBDWeb.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the grid from the query in strCdx, so callers set strCdx first: either all of vwPlu or
    ''' the filtered form from chkVal. The table's DefaultView is bound with AllowNew turned off, so
    ''' the grid cannot add rows. lblReg takes its count from davCdx after the Finally; if the fill
    ''' failed, davCdx is still the previous view and its count is shown.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDWeb.ConnectionString = modstrcnnBDRFC
            cnnBDWeb.Open()

            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDWeb)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabTab")
            datCdx = dasCdx.Tables("tabTab")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabTab").DefaultView
                grdCdx.DataSource = davCdx
                davCdx.AllowNew = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDWeb.Close()
            cnnBDWeb.Dispose()
        End Try
        lblReg.Text = davCdx.Count.ToString
        txtPlu.Focus()
    End Sub
    ''' <summary>
    ''' Returns the form to the "enter a PLU" state: clears every entry field, disables the detail
    ''' fields, the SAT buttons, Save and Delete, resets bolExiste and unchecks the filter. If
    ''' chkVal was checked, unchecking it raises CheckedChanged, which reloads the full grid.
    ''' </summary>
    Private Sub Inicializar_Campos()
        txtPlu.Text = ""
        txtDes.Text = ""
        txtCveSat.Text = ""
        txtUniSat.Text = ""
        txtTabIva.Text = ""
        lblTabIva.Text = ""

        HabilitarInhabilitar_Campos(False)
        HabilitarInhabilitar_Botones(False)

        bolExiste = False
        GuardarToolStripButton.Enabled = False

        CortarToolStripButton.Enabled = False
        chkVal.Checked = False
    End Sub
    Private Sub HabilitarInhabilitar_Campos(ByVal bolValor As Boolean)
        txtDes.Enabled = bolValor
        txtCveSat.Enabled = bolValor
        txtUniSat.Enabled = bolValor
        txtTabIva.Enabled = bolValor
    End Sub
    Private Sub HabilitarInhabilitar_Botones(ByVal bolValor As Boolean)
        ClaveSatToolStripButton1.Enabled = bolValor
        BuscadorSatToolStripButton1.Enabled = bolValor
        TutorialSatToolStripButton2.Enabled = bolValor
        UnidadesSatStripButton3.Enabled = bolValor
    End Sub

    ''' <summary>
    ''' Copies the key and description of the clicked row into the form. Setting txtPlu.Text raises
    ''' TextChanged, so a full-length key runs Leer_Plu and enables editing before the description
    ''' is overwritten with the grid's aDes. bolExiste is then forced True so that a save updates
    ''' the row.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        If davCdx.Count > 0 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)

            Try
                txtPlu.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aCve").ToString.Trim
            Catch ex As Exception
                txtPlu.Text = ""
            End Try
            Try
                txtDes.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aDes").ToString.Trim
            Catch ex As Exception
                txtDes.Text = ""
            End Try
            bolExiste = True
        End If
    End Sub
    ''' <summary>
    ''' Turns a value into a SQL literal. Blank or all-space text becomes the bare word NULL; any
    ''' other text has its single quotes doubled, is trimmed and is wrapped in quotes. Example: "Pan
    ''' d'oro " becomes 'Pan d''oro', and "   " becomes NULL. Every statement in the form is built
    ''' by concatenation through this function.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return ("'" & strValor.Trim & "'")
        End If
    End Function

    ''' <summary>
    ''' Enter or the Down arrow moves on to the SAT key box.
    ''' </summary>
    Private Sub txtPlu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPlu.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtCveSat.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits and control characters such as Backspace, so typing "12a4" leaves
    ''' "124". Enter, Tab and Esc are marked handled so they insert nothing; focus movement for
    ''' Enter is done in KeyDown.
    ''' </summary>
    Private Sub txtPlu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPlu.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' A key counts as complete only when its length equals the box's MaxLength. At that point
    ''' Leer_Plu loads the stored row, if any, and the detail fields, SAT buttons, Save and Delete
    ''' are enabled. Nothing happens for shorter text.
    ''' </summary>
    Private Sub txtPlu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlu.TextChanged
        If bLoad Then Exit Sub
        If Len(txtPlu.Text) = txtPlu.MaxLength Then
            Leer_Plu()
            HabilitarInhabilitar_Campos(True)
            CortarToolStripButton.Enabled = True
            HabilitarInhabilitar_Botones(True)

            GuardarToolStripButton.Enabled = True
            txtDes.Focus()
        End If
    End Sub

    Private Sub txtCveSat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCveSat.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtUniSat.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter as the PLU box.
    ''' </summary>
    Private Sub txtCveSat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCveSat.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' A full-length SAT key enables Save and moves focus to the unit box.
    ''' </summary>
    Private Sub txtCveSat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCveSat.TextChanged
        If bLoad Then Exit Sub
        If Len(txtCveSat.Text) = txtCveSat.MaxLength Then
            GuardarToolStripButton.Enabled = True
            txtUniSat.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the typed key in RfcPlu and loads the columns by position: 1 description, 2 SAT
    ''' key, 3 unit, 4 VAT table, the same order the INSERT statements write. A NULL column makes
    ''' GetString throw; each field catches this and gets an empty box, or "0" for the VAT table.
    ''' bolExiste starts False and turns True only when a row is read. When no row exists, only the
    ''' SAT key is cleared, and description, unit and VAT table keep their previous text.
    ''' </summary>
    Private Sub Leer_Plu()
        Try

            txtCveSat.Text = ""
            bolExiste = False

            cnnBDWeb.ConnectionString = modstrcnnBDRFC
            cnnBDWeb.Open()

            strCdx = "SELECT * FROM RfcPlu WHERE RfcPlu_Cve = " & PreparaStr(txtPlu.Text)
            cmdCdx = New SqlClient.SqlCommand(strCdx, cnnBDWeb)
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDWeb)
            darCdx = cmdCdx.ExecuteReader
            If darCdx.HasRows Then
                If darCdx.Read Then
                    Try
                        txtDes.Text = darCdx.GetString(1).Trim()
                    Catch ex As Exception
                        txtDes.Text = ""
                    End Try
                    Try
                        txtCveSat.Text = darCdx.GetString(2).Trim()
                    Catch ex As Exception
                        txtCveSat.Text = ""
                    End Try
                    Try
                        txtUniSat.Text = darCdx.GetString(3).Trim()
                    Catch ex As Exception
                        txtUniSat.Text = ""
                    End Try
                    Try
                        txtTabIva.Text = darCdx.GetString(4).Trim()
                    Catch ex As Exception
                        txtTabIva.Text = "0"
                    End Try


                    bolExiste = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCdx.Dispose()
            dapCdx.Dispose()
            If darCdx IsNot Nothing Then darCdx.Close()
            cnnBDWeb.Close()
            cnnBDWeb.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Bulk-load version of the lookup: sets bolExiste according to whether strNumPlu has a RfcPlu
    ''' row, without touching the form. It uses cnnBDWeb as left open by the caller and closes only
    ''' the reader, which frees the connection for the next PLU's command.
    ''' </summary>
    Private Sub Leer_Plu2()
        Try

            bolExiste = False

            strCdx = "SELECT * FROM RfcPlu WHERE RfcPlu_Cve = " & PreparaStr(strNumPlu)
            cmdCdx = New SqlClient.SqlCommand(strCdx, cnnBDWeb)
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDWeb)
            darCdx = cmdCdx.ExecuteReader
            If darCdx.HasRows Then
                If darCdx.Read Then
                    bolExiste = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCdx.Dispose()
            dapCdx.Dispose()
            darCdx.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The VAT table is looked up only once the PLU key is complete; the check is on txtPlu, not on
    ''' the VAT box.
    ''' </summary>
    Private Sub txtTabIva_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabIva.TextChanged
        If bLoad Then Exit Sub
        If Len(txtPlu.Text) = txtPlu.MaxLength Then
            Leer_Iva()
            txtTabIva.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Shows in lblTabIva column 1 of the RfcIvas row whose key equals txtTabIva. The label stays
    ''' empty when no row matches or when the box is blank, because PreparaStr turns blank into NULL
    ''' and "= NULL" matches no row under default SQL Server settings.
    ''' </summary>
    Private Sub Leer_Iva()
        Try

            lblTabIva.Text = ""

            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(txtTabIva.Text)
            cmdIvas = New SqlClient.SqlCommand(strIvas, cnnBDRfc)
            dapIvas.SelectCommand = New SqlClient.SqlCommand(strIvas, cnnBDRfc)
            darIvas = cmdIvas.ExecuteReader
            If darIvas.HasRows Then
                If darIvas.Read Then
                    lblTabIva.Text = darIvas.GetDecimal(1)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            If darIvas IsNot Nothing Then darIvas.Close()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' CSV route of the bulk update. It clears leftover files and copies the previous day's zip
    ''' into strPathRfc, from the local ZBack folder or a host's share, then extracts it. Only when
    ''' all three expected files are present does it run the export and the import; otherwise
    ''' bolErrTransf is raised. A failed copy is ignored here and shows up as missing files in
    ''' Valida_archivosTrfRfc.
    ''' </summary>
    Private Sub Alta_CatalogoPlus()
        ' datFec is the date the ActualizarPlus handler later writes into the activity log.
        datFec = Today.Date.AddDays(-1)
        strFechaBk = Format(datFec.Month, "00") & Format(datFec.Day, "00") & datFec.Year
        strFechag = Format(datFec, "yyyyMMdd").ToString

        strBKmmddaaaa = "BK" & strFechaBk & ".zip"
        Borrar_archivos()

        ' An empty strPathUrl means the backup is read from the program's own drive. Otherwise it is
        ' read from the C share on that host.
        If strPathUrl = "" Then
            strFue = Mid(CurDir, 1, 2) & "\BDrive\ZBack\" & strBKmmddaaaa
        Else
            strFue = "\\" & strPathUrl & "\c\BDrive\ZBack\" & strBKmmddaaaa
        End If
        strDes = strPathRfc & "\" & strBKmmddaaaa
        Try
            FileCopy(strFue, strDes)
        Catch ex As Exception
        End Try

        Descompacta_Bk()
        If Valida_archivosTrfRfc() Then
            bolErrTransf = False
            Crear_AscB()
            Crear_Catalogo_plus()
        Else
            bolErrTransf = True
        End If
    End Sub
    Private Sub Crear_Catalogo_plus()
        Calcular_registrosAscB()

        ChDir(strPathRfc)

        Try
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()
            cnnBDWeb.ConnectionString = modstrcnnBDRFC
            cnnBDWeb.Open()
            FileOpen(3, strPathRfc & "\" & strPluToCsv, OpenMode.Input)

            intI = 0
            ' The bar maximum is the total line count from Calcular_registrosAscB, header
            ' included, while only data lines step the bar.
            intMax = intReg

            Parametros_ProgressBar()

            Do While Not EOF(3)
                strLinea = LineInput(3)
                intI = intI + 1
                If intI > 1 Then

                    PBar1.PerformStep()

                    Dim Split() As String = Microsoft.VisualBasic.Split(strLinea, ",")
                    Try
                        strNumPlu = Split(0).Trim
                    Catch ex As Exception
                        strNumPlu = ""
                    End Try
                    Try
                        strNomPlu = Split(2).Trim
                    Catch ex As Exception
                        strNomPlu = ""
                    End Try
                    strNomPlu = EliminaComillas(strNomPlu)
                    Try
                        strTabIva = Split(5).Trim
                    Catch ex As Exception
                        strTabIva = "0"
                    End Try
                    ' The VAT table must be a single character: "12" or any longer value is
                    ' replaced by "0", while "2" passes unchanged.
                    If Len(strTabIva) > 1 Then strTabIva = "0"
                    ' Only five-character numeric keys are imported, and not those starting with 9
                    ' or having 0 in the second or third place. Lines whose name was blank, which
                    ' EliminaComillas turned into "NULL", are skipped. Example: "12345" is
                    ' imported; "10345", "12045", "91234" and "1234" are not.
                    If Val(strNumPlu) > 0 AndAlso Mid(strNumPlu, 1, 1) <> "9" AndAlso Mid(strNumPlu, 2, 1) <> "0" AndAlso Mid(strNumPlu, 3, 1) <> "0" AndAlso Mid(strNcoPlu, 1, 1) <> "*" AndAlso Mid(strNcoPlu, 1, 1) <> "&" AndAlso strNomPlu.Trim <> "NULL" AndAlso Len(strNumPlu.Trim) = 5 Then
                        Alta_Plu()
                    End If
                End If
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            PBar1.Visible = False

            FileClose(3)
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try
        cnnBDWeb.Close()
        cnnBDWeb.Dispose()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Upserts one PLU from strNumPlu, strNomPlu and strTabIva. An existing row gets its
    ''' description and VAT table replaced, and its SAT key and unit are filled from the 0000
    ''' defaults only where they are NULL, so keys set by hand survive the bulk load. A new row is
    ''' inserted with the defaults. The statement goes through strDatos to Actualiza_datos2 on the
    ''' caller's open cnnBDRfc. Example: a stored row with a SAT key and a NULL unit keeps its key
    ''' and gets strUniSat0000 as its unit.
    ''' </summary>
    Private Sub Alta_Plu()
        Leer_Plu2()
        If bolExiste Then
            strRfc = "UPDATE RfcPlu SET RfcPlu_Des = " & PreparaStr(strNomPlu) _
             & " ,RfcPlu_TabIva = " & PreparaStr(strTabIva) _
             & " WHERE RfcPlu_Cve = " & PreparaStr(strNumPlu)

            strRfc = "UPDATE RfcPlu SET " _
             & "   RfcPlu_Des = " & PreparaStr(strNomPlu) _
             & ",    RfcPlu_TabIva = " & PreparaStr(strTabIva) _
             & ",    RfcPlu_CveSat = CASE WHEN RfcPlu_CveSat IS NULL THEN " & PreparaStr(strCveSat0000) & " ELSE RfcPlu_CveSat END" _
            & ",    RfcPlu_UniSat = CASE WHEN RfcPlu_UniSat IS NULL THEN " & PreparaStr(strUniSat0000) & " ELSE RfcPlu_UniSat END WHERE RfcPlu_Cve = " & PreparaStr(strNumPlu)


            dapRfc.UpdateCommand = New SqlClient.SqlCommand(strCdx, cnnBDRfc)
            strDatos = strRfc
        Else
            Try
                strRfc = "INSERT INTO RfcPlu VALUES (" _
                 & PreparaStr(strNumPlu) _
                 & "," & PreparaStr(strNomPlu) _
                 & "," & PreparaStr(strCveSat0000) _
                 & "," & PreparaStr(strUniSat0000) _
                 & "," & PreparaStr(strTabIva) & ")"

                dapRfc.InsertCommand = New SqlClient.SqlCommand(strRfc, cnnBDRfc)
                strDatos = strRfc
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                dapRfc.Dispose()
            End Try
        End If
        Actualiza_datos2()
    End Sub
    ''' <summary>
    ''' Runs strDatos on cnnBDRfc without opening or closing it, so the bulk loop avoids one connect
    ''' per PLU. A failing PLU shows a message box, and the loop carries on with the next one.
    ''' </summary>
    Private Sub Actualiza_datos2()
        Try

            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDRfc)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Counts the lines of PLUtoCSV.csv, header included, to size the progress bar. If the file
    ''' cannot be read, the error is swallowed and the count stays at the lines read so far, 0 when
    ''' the file is absent.
    ''' </summary>
    Private Sub Calcular_registrosAscB()
        ChDir(strPathRfc)
        intReg = 0
        Try
            FileOpen(1, strPathRfc & "\" & strPluToCsv, OpenMode.Input)

            Do While Not EOF(1)
                strLinea = LineInput(1)
                intReg += 1
            Loop
        Catch ex As Exception
        Finally
            FileClose(1)
        End Try
        intMax = intReg
    End Sub

    ''' <summary>
    ''' Downloads the backup zip from strPathUrl plus the bdrive/zback folder into strPathRfc, with
    ''' the network progress dialog, a 500 ms connection timeout and overwrite. Any failure, or no
    ''' file after the call, sets bolError and deletes whatever partial file was written. When the
    ''' file is there, bolErrTransf is cleared and a copy is placed in the sales backup folder: the
    ''' local ZBack for modCnx 0 or 2, or the C share on modNomSvrSql for 1. The copy's source is
    ''' the bare file name, so it resolves against the current directory.
    ''' </summary>
    Private Sub Traer_archivo()

        bolError = False
        strFue = strPathUrl & strPathBK & strBKmmddaaaa
        strDes = strPathRfc & "\" & strBKmmddaaaa
        Try
            My.Computer.Network.DownloadFile(strFue, strDes, "", "", True, 500, True, FileIO.UICancelOption.ThrowException)
            If Dir(strDes) = "" Then
                MessageBox.Show("No localizó la venta solicitada, o" & Chr(13) & "No se estableció comunicación con el Servidor.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                bolError = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            bolError = True
        End Try
        If bolError Then
            Try
                Kill(strDes)
            Catch ex As Exception
            End Try
        End If
        If Not IO.File.Exists(strDes) Then
            bolErrTransf = True
        Else
            bolErrTransf = False
            Select Case modCnx
                Case 0, 2
                    Try
                        strFue = strBKmmddaaaa
                        strDes = modPathVenta & "\" & strBKmmddaaaa
                        FileCopy(strFue, strDes)
                    Catch ex As Exception
                    End Try
                Case 1
                    Try
                        strFue = strBKmmddaaaa
                        strDes = "\\" & modNomSvrSql & "\c\BDrive\ZBack\" & strBKmmddaaaa
                        FileCopy(strFue, strDes)
                    Catch ex As Exception
                    End Try
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Opens the backup zip in strPathRfc and extracts order1.que, pos-b and pos-b.xxx there, then
    ''' copies the two pos-b files into \Pos, the folder Crear_AscB later reads the CSV from. All
    ''' errors are swallowed; the caller checks the result with Valida_archivosTrfRfc.
    ''' </summary>
    Private Sub Descompacta_Bk()
        ChDir(strPathRfc)

        Try
            strZip = strPathRfc & "\" & strBKmmddaaaa
            ZipForge1.FileName = strZip
            ZipForge1.OpenArchive(IO.FileMode.Open)

            ZipForge1.BaseDir = strPathRfc

            ZipForge1.ExtractFiles(strOrder1)
            ZipForge1.ExtractFiles(strPosb)
            ZipForge1.ExtractFiles(strPosbxxx)

        Catch ex As Exception
        Finally
            ZipForge1.CloseArchive()
        End Try
        Try
            strFue = strPathRfc & "\" & strPosb
            strDes = strPathPos & "\" & strPosb
            FileCopy(strFue, strDes)
        Catch ex As Exception
        End Try
        Try
            strFue = strPathRfc & "\" & strPosbxxx
            strDes = strPathPos & "\" & strPosbxxx
            FileCopy(strFue, strDes)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Extracts the database data and log files (*.MDF, *.LDF) from the dated zip into mstrPathRfc.
    ''' Errors are swallowed and surface later when Valida_archivosTrfPdv finds no data file.
    ''' </summary>
    Private Sub Descompacta_BkPdv()
        PBar1.PerformStep()
        ChDir(mstrPathRfc)

        Try
            strZip = mstrPathRfc & "\" & strBKaaaammdd
            ZipForge1.FileName = strZip
            ZipForge1.OpenArchive(IO.FileMode.Open)
            ZipForge1.BaseDir = mstrPathRfc
            ZipForge1.ExtractFiles("*.MDF")
            ZipForge1.ExtractFiles("*.LDF")
        Catch ex As Exception
        Finally
            ZipForge1.CloseArchive()
        End Try
    End Sub
    ''' <summary>
    ''' Checks strPathRfc for the three files the CSV route needs. It returns False at the first
    ''' missing one and leaves an error text in strMensaje.
    ''' </summary>
    Private Function Valida_archivosTrfRfc() As Boolean
        strMensaje = "Archivos instalados correctamente..."

        ChDir(strPathRfc)

        If Dir(strOrder1) = "" Then
            strMensaje = "Error al instalar venta..."
            Return False
        End If
        If Dir(strPosb) = "" Then
            strMensaje = "Error al instalar venta..."
            Return False
        End If
        If Dir(strPosbxxx) = "" Then
            strMensaje = "Error al instalar venta..."
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Starts the external export program hidden, with mstrPathRfc as current directory and fixed
    ''' arguments, and waits for it to exit so the CSV exists before it is copied from \Pos into
    ''' strPathRfc. A program that fails to start shows a message; a failed copy is ignored.
    ''' </summary>
    Private Sub Crear_AscB()

        ChDir(mstrPathRfc)

        Try
            proLoc = New Process
            proLoc.StartInfo.FileName = "SNC_Export.exe"
            proLoc.StartInfo.Arguments = " XXX XXX -S POSB_CSV"
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            proLoc.Start()
            proLoc.WaitForExit()
            proLoc.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Try
            strFue = strPathPos & "\" & strPluToCsv
            strDes = strPathRfc & "\" & strPluToCsv
            FileCopy(strFue, strDes)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the previous run's extracted files, CSV and zip from mstrPathRfc; each delete
    ''' ignores a file that is not there.
    ''' </summary>
    Private Sub Borrar_archivos()
        ChDir(mstrPathRfc)

        Try
            Kill(strPosb)
        Catch ex As Exception
        End Try
        Try
            Kill(strPosbxxx)
        Catch ex As Exception
        End Try
        Try
            Kill(strOrder1)
        Catch ex As Exception
        End Try
        Try
            Kill(strPluToCsv)
        Catch ex As Exception
        End Try
        Try
            Kill(strBKmmddaaaa)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shows the bar and sets its range to 0..intMax with step 1, so callers must set intMax first.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub

    ''' <summary>
    ''' Removes single quotes from a name instead of escaping them, so "Pan d'oro" becomes "Pan
    ''' doro". Blank input returns the word NULL, which callers compare against (Crear_Catalogo_plus
    ''' skips such lines). Passed on to PreparaStr, that word becomes the quoted text 'NULL', not a
    ''' database null.
    ''' </summary>
    Private Function EliminaComillas(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "")
            Return (strValor.Trim)
        End If
    End Function


    ''' <summary>
    ''' Opens the VAT table catalog modally. The chosen key comes back in mTabIva; an empty value
    ''' means nothing was chosen, so the box is cleared and focused. Setting the box raises
    ''' TextChanged, which looks up the rate.
    ''' </summary>
    Private Sub ConsultarTablaDeIvaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarTablaDeIvaToolStripMenuItem.Click
        Dim Frm As New frmRfc_CatalogoIvas
        Frm.ShowDialog()
        Frm.Dispose()

        If mTabIva = "" Then
            txtTabIva.Text = ""
            txtTabIva.Focus()
        Else
            txtTabIva.Text = mTabIva
        End If
    End Sub

    ''' <summary>
    ''' Checked narrows the grid to PLUs still lacking a SAT key or unit; unchecked shows all of
    ''' vwPlu.
    ''' </summary>
    Private Sub chkVal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVal.CheckedChanged
        Select Case chkVal.Checked
            Case False
                strCdx = "SELECT * FROM vwPlu "
                Exhibe_grid()
            Case True
                strCdx = "SELECT * FROM vwPlu WHERE aCveSat IS NULL OR aUniSat IS NULL"
                Exhibe_grid()
        End Select
    End Sub

    ''' <summary>
    ''' Backup-database route. The previous day is formatted yyyyMMdd, which gives the zip name "BK"
    ''' + date + ".zip" and the database name "BDPdv" + date. The order matters: the zip is copied
    ''' and extracted, then Asignar_conexionPdv builds the attach, detach and connection strings and
    ''' modstrBDPdv, which Valida_archivosTrfPdv needs. The database is then attached through
    ''' master, read if its data file exists, and detached again. Only a zip that cannot be found or
    ''' fetched ends the run early, before anything is attached.
    ''' </summary>
    Private Sub Alta_CatalogoPlusPdv()
        datFec = Today
        modAno = datFec.AddDays(-1).Year.ToString

        modPathVenta = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
        modPathVenta2 = "/SierraBDBak/Pdv"
        modPathVentaStd = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
        modPathVentaStd2 = "/SierraBDBak/Pdv"
        modPathVentaRes = Mid(CurDir, 1, 2) & "\JalsaRo\BDBak"
        modPathVentaRes2 = "/JalsaRo/BDBak"
        strFechaBk = Today.AddDays(-1).Year & Format(Today.AddDays(-1).Month, "00") & Format(Today.AddDays(-1).Day, "00")
        modAno = Today.AddDays(-1).Year
        strBKaaaammdd = "BK" & strFechaBk & ".zip"
        strFechag = Format(Today.AddDays(-1).Date, "yyyyMMdd")
        ' POOLING=FALSE makes closing this connection end its server session, which matters
        ' because sp_detach_db in Separar_BD fails while a session still uses the database.
        modstrcnnBDPdv2 = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & "BDPdv" & strFechaBk & ";POOLING=FALSE"

        Cursor.Current = Cursors.WaitCursor
        Borrar_archivosBK()
        bolExisteArch = True
        Copia_BKmmddaaaa()
        If Not bolExisteArch Then Exit Sub
        Descompacta_BkPdv()
        Asignar_conexionPdv() 'cambiarcliente
        Adjuntar_BD()
        If Valida_archivosTrfPdv() Then
            Crear_Catalogo_plusPdv()
        Else
            bolErrTransf = True
        End If
        Separar_BD()
    End Sub

    ''' <summary>
    ''' Brings the dated zip into mstrPathRfc from the sales backup tree, kept per year, and per
    ''' location when modNumLoc is set. With no location ("000" or empty), the zip must already
    ''' exist: on this drive for modCnx 0 or 2, or on the C share of modNomSvrSql for 1. Otherwise
    ''' an error is shown and both flags are set. With a location, a copy is tried first, then the
    ''' local per-location archive is checked: an absent zip is downloaded by Traer_archivos and, on
    ''' success, also saved into that archive.
    ''' </summary>
    Private Sub Copia_BKmmddaaaa()
        Dim datFec As Date = Today
        modAno = datFec.AddDays(-1).Year.ToString
        strPathVenta = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
        Select Case modNumLoc
            Case "000", ""
                Select Case modCnx
                    Case 0, 2
                        strFue = strPathVenta & "\" & modAno & "\" & strBKaaaammdd    'cambiarcliente
                        strDes = mstrPathRfc & "\" & strBKaaaammdd
                        If Not IO.File.Exists(strFue) Then
                            MessageBox.Show("Error al instalar día " & Today.AddDays(-1).ToShortDateString & "." & Chr(13) & _
                            "No existe la venta, o " & Chr(13) & _
                            "El servidor está apagado, o " & Chr(13) & _
                            "No hay internet.", "Venta no instalada...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            bolExisteArch = False
                            bolErrTransf = True
                            Exit Sub
                        End If
                        Try
                            FileCopy(strFue, strDes)
                        Catch ex As Exception
                        End Try
                    Case 1
                        strFue = "\\" & modNomSvrSql & "\c\SierraBDBak\Pdv\" & modAno & "\" & strBKaaaammdd    'cambiarcliente
                        strDes = mstrPathRfc & "\" & strBKaaaammdd
                        If Not IO.File.Exists(strFue) Then
                            MessageBox.Show("Error al instalar día " & Today.AddDays(-1).Date.ToShortDateString & "." & Chr(13) & _
                            "No existe la venta, o " & Chr(13) & _
                            "El servidor está apagado, o " & Chr(13) & _
                            "No hay internet.", "Venta no instalada...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            bolExisteArch = False
                            bolErrTransf = True
                            Exit Sub
                        End If

                        Try
                            FileCopy(strFue, strDes)
                        Catch ex As Exception
                        End Try
                End Select
            Case Else
                Select Case modCnx
                    Case 0, 2
                        strFue = strPathVenta & "\" & modNumLoc & "\" & modAno & "\" & strBKaaaammdd
                        strDes = mstrPathRfc & "\" & strBKaaaammdd
                        Try
                            FileCopy(strFue, strDes)
                        Catch ex As Exception
                        End Try
                    Case 1
                        strFue = "\\" & modNomSvrSql & "\c\SierraBDBak\Pdv\" & modAno & "\" & strBKaaaammdd
                        strDes = mstrPathRfc & "\" & strBKaaaammdd
                        Try
                            FileCopy(strFue, strDes)
                        Catch ex As Exception
                        End Try
                End Select
                ' Whatever the first attempt did, the local per-location path decides the rest. If
                ' the zip is there it is copied again over the earlier copy; if not, the download
                ' path runs.
                strFue = strPathVenta & "\" & modNumLoc & "\" & modAno & "\" & strBKaaaammdd
                strDes = mstrPathRfc & "\" & strBKaaaammdd
                If Not IO.File.Exists(strFue) Then
                    If Not (modNumLoc = "000" Or modNumLoc = "") Then
                        Traer_archivos()
                    Else
                        bolExisteArch = False
                        Exit Sub
                    End If

                    If Not bolError Then
                        strFue = mstrPathRfc & "\" & strBKaaaammdd
                        strDes = strPathVenta & "\" & modNumLoc & "\" & modAno & "\" & strBKaaaammdd
                        Try
                            FileCopy(strFue, strDes)
                        Catch ex As Exception
                        End Try
                    Else
                        MessageBox.Show("Error al instalar día " & Today.AddDays(-1).Date.ToShortDateString & "." & Chr(13) & _
                        "No existe la venta, o " & Chr(13) & _
                        "El servidor está apagado, o " & Chr(13) & _
                        "No hay internet.", "Venta no instalada...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bolExisteArch = False
                        bolErrTransf = True
                        Exit Sub
                    End If
                Else
                    Try
                        FileCopy(strFue, strDes)
                    Catch ex As Exception
                    End Try
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Deletes every zip in mstrPathRfc, so Descompacta_BkPdv can only open the zip copied in this
    ''' run.
    ''' </summary>
    Private Sub Borrar_archivosBK()
        ChDir(mstrPathRfc)

        Try
            Kill(strBKaaaammdd)
        Catch ex As Exception
        End Try
        Try
            Kill("*.zip")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs the sp_attach_db statement from strConecBd through the shared cmdDatos on a master
    ''' connection. Failures are swallowed; if the attach failed, Exhibe_gridPdv reports the error
    ''' when it cannot open the dated database.
    ''' </summary>
    Private Sub Adjuntar_BD()
        PBar1.PerformStep()
        cnnBD.ConnectionString = strCnnBDm
        Try
            cnnBD.Open()

            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strConecBd
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
        Finally
            cmdDatos.Dispose()
        End Try
        cmdDatos.Dispose()
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub
    ''' <summary>
    ''' Detaches the dated database through master, with the 'true' argument skipping the statistics
    ''' update, so the extracted files are released after the import. Errors are swallowed.
    ''' </summary>
    Private Sub Separar_BD()
        PBar1.PerformStep()

        cnnBD.ConnectionString = strCnnBDm
        Try
            cnnBD.Open()

            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strDesconecBD
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            cmdDatos.Dispose()
        End Try
        cmdDatos.Dispose()
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub
    ''' <summary>
    ''' Removes the extracted BDPdv folder with all its contents, plus any zip in mstrPathRfc.
    ''' </summary>
    Private Sub Borrar_Bd()
        PBar1.PerformStep()

        ChDir(mstrPathRfc)
        Try
            IO.Directory.Delete(mstrPathRfc & "\BDPdv", True)
        Catch ex As Exception
        End Try
        Try
            Kill("*.zip")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Downloads the dated zip from modPathUrl + strPathBKPdv + the year folder into mstrPathRfc,
    ''' with the same options as Traer_archivo. On any failure bolError is set and the partial file
    ''' is deleted; an exception here shows no message.
    ''' </summary>
    Private Sub Traer_archivos()
        bolError = False
        strFue = modPathUrl & strPathBKPdv & modAno & "/" & strBKaaaammdd
        strDes = mstrPathRfc & "\" & strBKaaaammdd
        Try
            My.Computer.Network.DownloadFile(strFue, strDes, "", "", True, 500, True, FileIO.UICancelOption.ThrowException)
            If Dir(strDes) = "" Then
                MessageBox.Show("No localizó la venta solicitada, o" & Chr(13) & "No se estableció comunicación con el Servidor.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                bolError = True
            End If
        Catch ex As Exception
            bolError = True
        End Try
        If bolError Then
            Try
                Kill(strDes)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Reads vwPlu of the attached database through Exhibe_gridPdv and upserts each qualifying PLU
    ''' with Alta_Plu, keeping both RFC connections open for the loop as Alta_Plu requires. Names
    ''' are stripped of quotes and cut to 80 characters, and a multi-character VAT table becomes
    ''' "0". A PLU is skipped when it starts with 9, 88 or 89, is not five characters long, or its
    ''' aMod is "1". Example: "88123" is skipped; "12345" is imported with aMod "0" but not with
    ''' aMod "1".
    ''' </summary>
    Private Sub Crear_Catalogo_plusPdv()

        ChDir(strPathRfc)
        Exhibe_gridPdv()
        ' The bar is sized from the row count, so it fills exactly once every row has stepped it.
        intMax = davCdx2.Count

        Parametros_ProgressBar()
        cnnBDRfc.ConnectionString = modstrcnnBDRFC
        cnnBDRfc.Open()
        cnnBDWeb.ConnectionString = modstrcnnBDRFC
        cnnBDWeb.Open()
        For intI = 0 To davCdx2.Count - 1
            PBar1.PerformStep()
            Try
                ' A DBNull key makes the late-bound Trim throw; the catch gives an empty key,
                ' which the length check later rejects.
                strNumPlu = davCdx2.Item(intI).Item("aCve").Trim
            Catch ex As Exception
                strNumPlu = ""
            End Try
            Try
                strNomPlu = davCdx2.Item(intI).Item("aNomL").Trim
            Catch ex As Exception
                strNomPlu = ""
            End Try
            strNomPlu = EliminaComillas(strNomPlu)
            Try
                If Len(strNomPlu) > 80 Then
                    strNomPlu = Mid(strNomPlu, 1, 80)
                End If
            Catch ex As Exception
            End Try
            Try
                strTabIva = davCdx2.Item(intI).Item("aTabIva")
            Catch ex As Exception
                strTabIva = "0"
            End Try
            If Len(strTabIva) > 1 Then strTabIva = "0"
            Try
                strMod = davCdx2.Item(intI).Item("aMod")
            Catch ex As Exception
                strMod = "0"
            End Try
            If Mid(strNumPlu, 1, 1) <> "9" Then
                If Mid(strNumPlu, 1, 2) <> "88" Then
                    If Mid(strNumPlu, 1, 2) <> "89" Then
                        If Len(strNumPlu) = 5 Then
                            If strMod <> "1" Then
                                Alta_Plu()
                            End If
                        End If
                    End If
                End If
            End If
        Next

        cnnBDRfc.Close()
        cnnBDRfc.Dispose()

        cnnBDWeb.Close()
        cnnBDWeb.Dispose()

        PBar1.Visible = False

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' The data file must exist under mstrPathRfc\BDPdv with the name built from modstrBDPdv, so
    ''' Asignar_conexionPdv has to run first.
    ''' </summary>
    Private Function Valida_archivosTrfPdv() As Boolean
        strMensaje = "Archivos instalados correctamente..."

        strArchPdv = mstrPathRfc & "\" & "BDPdv" & "\" & modstrBDPdv & "_Data.mdf"
        ChDir(mstrPathRfc)
        'cambiarcliente
        If Dir(strArchPdv) = "" Then
            strMensaje = "Error al instalar venta..."
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Loads vwPlu from the dated database (modstrcnnBDPdv2), ordered by key, into davCdx2 only;
    ''' nothing is bound to the grid. On failure a message is shown and davCdx2 keeps its previous
    ''' contents.
    ''' </summary>
    Private Sub Exhibe_gridPdv()
        Try
            cnnBDCdx2.ConnectionString = modstrcnnBDPdv2
            cnnBDCdx2.Open()
            strCdx2 = "SELECT * FROM vwPlu ORDER BY aCve"
            dapCdx2.SelectCommand = New SqlClient.SqlCommand(strCdx2, cnnBDCdx2)
            dasCdx2 = New DataSet
            dapCdx2.Fill(dasCdx2, "tabTab")
            datCdx2 = dasCdx2.Tables("tabTab")
            If Not dasCdx2 Is Nothing Then
                davCdx2 = New DataView
                davCdx2 = dasCdx2.Tables("tabTab").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx2.Dispose()
            dasCdx2.Dispose()
            cnnBDCdx2.Close()
            cnnBDCdx2.Dispose()
        End Try
        txtPlu.Focus()
    End Sub

    ''' <summary>
    ''' Builds, from strFechaBk, the database name "BDPdv" followed by the eight date digits. From
    ''' that name it builds the statement to attach the database from &lt;name&gt;_Data.mdf and
    ''' &lt;name&gt;_Log.ldf under mstrPathRfc\BDPdv, the statement to detach it, and connection
    ''' strings to that database and to master. Attach and detach go through master because the
    ''' dated database cannot serve as its own catalog before it is attached.
    ''' </summary>
    Private Sub Asignar_conexionPdv()
        PBar1.PerformStep()
        modstrBDPdv = "BDPdv" & strFechaBk
        strConecBd = "EXEC sp_attach_db '" & modstrBDPdv & _
        "', '" & mstrPathRfc & "\" & "BDPdv" & "\" & modstrBDPdv & "_Data.mdf" & _
        "', '" & mstrPathRfc & "\" & "BDPdv" & "\" & modstrBDPdv & "_Log.ldf" & "'"

        strDesconecBD = "EXEC sp_detach_db '" & modstrBDPdv & "', 'true'"

        strCnnBd = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDPdv & ";POOLING=FALSE"

        strCnnBDm = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & "master"    'cambiarcliente
    End Sub
    ''' <summary>
    ''' Builds the same names, statements and connection strings as Asignar_conexionPdv.
    ''' </summary>
    Private Sub Asignar_conexion()
        PBar1.PerformStep()

        modstrBDPdv = "BDPdv" & strFechaBk
        strConecBd = "EXEC sp_attach_db '" & modstrBDPdv & _
        "', '" & mstrPathRfc & "\" & "BDPdv" & "\" & modstrBDPdv & "_Data.mdf" & _
        "', '" & mstrPathRfc & "\" & "BDPdv" & "\" & modstrBDPdv & "_Log.ldf" & "'"

        strDesconecBD = "EXEC sp_detach_db '" & modstrBDPdv & "', 'true'"

        strCnnBd = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDPdv & ";POOLING=FALSE"

        strCnnBDm = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & "master"
    End Sub
    ''' <summary>
    ''' Sets the fallback SAT key and unit, then overrides each with columns 4 and 5 of the
    ''' rfcConceptos row for concept '0000' when that row exists. A NULL column throws in GetString
    ''' and is ignored, which keeps that default. The 5-second connect timeout keeps an unreachable
    ''' server from stalling the bulk update for long, and the Using blocks close reader, command
    ''' and connection even on error.
    ''' </summary>
    Private Sub Leer_Concepto0000()

        strCveSat0000 = "90101500"
        strUniSat0000 = "E48"

        Try
            Using cnnBian As New SqlClient.SqlConnection(modstrcnnBDRFC & ";Connect Timeout=5")
                cnnBian.Open()
                Dim strQry As String = "SELECT * FROM rfcConceptos WHERE rfcConceptos_ClaveConcepto = '0000'"
                Using cmdBian As New SqlClient.SqlCommand(strQry, cnnBian)
                    Using darBian As SqlClient.SqlDataReader = cmdBian.ExecuteReader
                        If darBian.HasRows Then
                            If darBian.Read Then
                                Try
                                    strCveSat0000 = darBian.GetString(4).Trim
                                Catch ex As Exception
                                End Try
                                Try
                                    strUniSat0000 = darBian.GetString(5).Trim
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Direct route: no backup is copied or attached, and the PLUs come straight from BDPdv_Ventas.
    ''' datFec is today here, and that is the date written to the activity log.
    ''' </summary>
    Private Sub Alta_CatalogoPlusPdvV2()
        datFec = Today
        Crear_Catalogo_plusPdvV2()
    End Sub
    ''' <summary>
    ''' Same loop, filters and upsert as Crear_Catalogo_plusPdv; only the source, Exhibe_gridPdvV2,
    ''' differs.
    ''' </summary>
    Private Sub Crear_Catalogo_plusPdvV2()
        Exhibe_gridPdvV2()
        intMax = davCdx2.Count

        Parametros_ProgressBar()
        cnnBDRfc.ConnectionString = modstrcnnBDRFC
        cnnBDRfc.Open()
        cnnBDWeb.ConnectionString = modstrcnnBDRFC
        cnnBDWeb.Open()
        For intI = 0 To davCdx2.Count - 1
            PBar1.PerformStep()
            Try
                strNumPlu = davCdx2.Item(intI).Item("aCve").Trim
            Catch ex As Exception
                strNumPlu = ""
            End Try
            Try
                strNomPlu = davCdx2.Item(intI).Item("aNomL").Trim
            Catch ex As Exception
                strNomPlu = ""
            End Try
            strNomPlu = EliminaComillas(strNomPlu)
            Try
                If Len(strNomPlu) > 80 Then
                    strNomPlu = Mid(strNomPlu, 1, 80)
                End If
            Catch ex As Exception
            End Try
            Try
                strTabIva = davCdx2.Item(intI).Item("aTabIva")
            Catch ex As Exception
                strTabIva = "0"
            End Try
            If Len(strTabIva) > 1 Then strTabIva = "0"
            Try
                strMod = davCdx2.Item(intI).Item("aMod")
            Catch ex As Exception
                strMod = "0"
            End Try
            If Mid(strNumPlu, 1, 1) <> "9" Then
                If Mid(strNumPlu, 1, 2) <> "88" Then
                    If Mid(strNumPlu, 1, 2) <> "89" Then
                        If Len(strNumPlu) = 5 Then
                            If strMod <> "1" Then
                                Alta_Plu()
                            End If
                        End If
                    End If
                End If
            End If
        Next

        cnnBDRfc.Close()
        cnnBDRfc.Dispose()

        cnnBDWeb.Close()
        cnnBDWeb.Dispose()

        PBar1.Visible = False

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Loads vwPlu from the BDPdv_Ventas database on modSvrSql into davCdx2, ordered by key. On
    ''' failure davCdx2 keeps its previous contents.
    ''' </summary>
    Private Sub Exhibe_gridPdvV2()
        Try
            Dim strCnn As String = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & "BDPdv_Ventas" & ";POOLING=FALSE"
            cnnBDCdx2.ConnectionString = strCnn
            cnnBDCdx2.Open()
            strCdx2 = "SELECT * FROM vwPlu ORDER BY aCve"
            dapCdx2.SelectCommand = New SqlClient.SqlCommand(strCdx2, cnnBDCdx2)
            dasCdx2 = New DataSet
            dapCdx2.Fill(dasCdx2, "tabTab")
            datCdx2 = dasCdx2.Tables("tabTab")
            If Not dasCdx2 Is Nothing Then
                davCdx2 = New DataView
                davCdx2 = dasCdx2.Tables("tabTab").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx2.Dispose()
            dasCdx2.Dispose()
            cnnBDCdx2.Close()
            cnnBDCdx2.Dispose()
        End Try
        txtPlu.Focus()
    End Sub

    ''' <summary>
    ''' Clears the form and reloads the full grid, dropping any filter.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Inicializar_Campos()

        strCdx = "SELECT * FROM vwPlu "
        Exhibe_grid()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' After the save, the full list is reloaded so the grid shows the change.
    ''' </summary>
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Proceso_Grabar()

        strCdx = "SELECT * FROM vwPlu "
        Exhibe_grid()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub CortarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CortarToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Proceso_Borrar()

        strCdx = "SELECT * FROM vwPlu "
        Exhibe_grid()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the SAT product catalog modally. The selection comes back in the shared mClave, and an
    ''' empty value means nothing was chosen. Assigning txtCveSat raises TextChanged, which enables
    ''' Save when the key has full length.
    ''' </summary>
    Private Sub ClaveSatToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClaveSatToolStripButton1.Click
        Dim Cat As frmRfc_ConsultarCatProdSat
        Try
            Cat = New frmRfc_ConsultarCatProdSat
            Cat.ShowDialog()
            Cat.Dispose()
            If mClave = "" Then
                strCveProdSat = ""
                txtCveSat.Focus()
            Else
                txtCveSat.Text = mClave
                strCveProdSat = mClave
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Opens the SAT product search page in the default browser.
    ''' </summary>
    Private Sub BuscadorSatToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuscadorSatToolStripButton1.Click
        Cursor.Current = Cursors.WaitCursor
        Process.Start("http://200.57.3.46:443/PyS/catPyS.aspx")
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens a video tutorial in the default browser.
    ''' </summary>
    Private Sub TutorialSatToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TutorialSatToolStripButton2.Click
        Cursor.Current = Cursors.WaitCursor
        Process.Start("https://www.youtube.com/watch?v=fKTMmWWvD0A&feature=youtu.be")
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same flow as the product catalog button, for SAT units into txtUniSat.
    ''' </summary>
    Private Sub UnidadesSatStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnidadesSatStripButton3.Click
        Dim Cat As frmRfc_ConsultarCatUnidSat
        Try
            Cat = New frmRfc_ConsultarCatUnidSat
            Cat.ShowDialog()
            Cat.Dispose()
            If mClave = "" Then
                strCveUnidSat = ""
                txtUniSat.Focus()
            Else
                txtUniSat.Text = mClave
                strCveUnidSat = mClave
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation text depends on mUseBdPdvVentas and defaults to No. On Yes the 0000
    ''' defaults are loaded first, since Alta_Plu on every route uses them. Character 53 of mVecRfc
    ''' then picks the route: "1" means a point-of-sale database (BDPdv_Ventas directly when
    ''' mUseBdPdvVentas is set, otherwise the attached backup), and anything else the CSV route.
    ''' Unless bolErrTransf was raised, the form is reset, the grid reloaded and the update logged
    ''' through Registra_seguridad with type "P".
    ''' </summary>
    Private Sub ActualizarPlusToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActualizarPlusToolStripButton1.Click
        Beep()
        If mUseBdPdvVentas Then
            Respuesta = MessageBox.Show("Este proceso actualiza el catálogo de plus. " & Chr(13) & Chr(13) & _
                "1. Lee los Plus de BdPdv_Ventas." & Chr(13) & _
                "2. Actualiza catálogo de plus (Plu, Descripción y Tabla de iva). " & _
                "  Para esto usa la Clave y Unidad SAT del concepto 0000 o en su defecto la clave y unidad SAT correspondiente a Establecimientos Para Comer y Beber (90101500) y Unidad de Servicio (E48)" & Chr(13) & Chr(13) & _
                "Confirmar...", "Actualizar catálogo de plus...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        Else
            Respuesta = MessageBox.Show("Este proceso actualiza el catálogo de plus. " & Chr(13) & Chr(13) & _
                "1. Instala la venta del dia de ayer." & Chr(13) & _
                "2. Actualiza catálogo de plus (Plu, Descripción y Tabla de iva). " & _
                "  Para esto usa la Clave y Unidad SAT del concepto 0000 o en su defecto la clave y unidad SAT correspondiente a Establecimientos Para Comer y Beber (90101500) y Unidad de Servicio (E48)" & Chr(13) & Chr(13) & _
                "Confirmar...", "Actualizar catálogo de plus...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        End If

        If Respuesta = vbYes Then
            Cursor.Current = Cursors.WaitCursor
            ' Alta_CatalogoPlus and Traer_archivo build their source paths from strPathUrl, so it
            ' is taken from mSvrRed before any route runs.
            strPathUrl = mSvrRed
            Leer_Concepto0000()
            If Mid(mVecRfc, 53, 1) = "1" Then
                If mUseBdPdvVentas Then
                    Alta_CatalogoPlusPdvV2()
                Else
                    Alta_CatalogoPlusPdv()
                End If
            Else
                Alta_CatalogoPlus()
            End If
            If Not bolErrTransf Then
                Inicializar_Campos()
                strCdx = "SELECT * FROM vwPlu "
                Exhibe_grid()

                strTipo = "P"
                strActividad = "Se actualizó catálogo de plus al " & datFec.ToShortDateString
                strActividad = Mid(strActividad, 1, 200)
                Registra_seguridad()

                Beep()
                MessageBox.Show("Catálogo actualizado...", "Fin de proceso...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Beep()
                strFue = "\\" & strPathUrl & "\c\BDrive\ZBack\" & strBKmmddaaaa
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Applies the SAT key, unit and VAT table in the form to every PLU whose key starts with the
    ''' typed prefix. The prefix length sets how many leading characters SUBSTRING compares, and an
    ''' empty box or a full five-digit key is refused. Example: prefix "12" builds WHERE
    ''' SUBSTRING(RfcPlu_Cve,1,2) = '12', which updates every key beginning with 12, such as 12001
    ''' or 12950. Blank boxes write NULL to those columns. The grid is reloaded whether or not
    ''' anything ran.
    ''' </summary>
    Private Sub GrupoToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrupoToolStripButton1.Click
        Respuesta = MessageBox.Show("Desea sustituir:" & Chr(13) & "Clave SAT " & _
        txtCveSat.Text & ",  " & Chr(13) & "Unidad Sat " & txtUniSat.Text & ", y" & _
        Chr(13) & "Tabla de Iva " & txtTabIva.Text & ", en todos " & Chr(13) & _
        "los plus que inicien con " & txtPlu.Text & " ?" & Chr(13) & Chr(13) & "Confirmar...", "Actualizar claves SAT...", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If Respuesta = vbYes Then
            Cursor.Current = Cursors.WaitCursor
            Try
                strNumPlu = txtPlu.Text.Trim
            Catch ex As Exception
                strNumPlu = ""
            End Try
            bolError = False

            Select Case Len(strNumPlu)
                Case 0, 5
                    Beep()
                    MessageBox.Show("El Plu debe ser de 1 a 4 números", "No autorizado...")
                    bolError = True
                Case 1
                    strRfc = "UPDATE RfcPlu SET RfcPlu_CveSat = " & PreparaStr(txtCveSat.Text) _
                     & " ,RfcPlu_UniSat = " & PreparaStr(txtUniSat.Text) _
                     & " ,RfcPlu_TabIva = " & PreparaStr(txtTabIva.Text) _
                     & " WHERE SUBSTRING(RfcPlu_Cve,1,1) = " & PreparaStr(strNumPlu)
                Case 2
                    strRfc = "UPDATE RfcPlu SET RfcPlu_CveSat = " & PreparaStr(txtCveSat.Text) _
                     & " ,RfcPlu_UniSat = " & PreparaStr(txtUniSat.Text) _
                     & " ,RfcPlu_TabIva = " & PreparaStr(txtTabIva.Text) _
                     & " WHERE SUBSTRING(RfcPlu_Cve,1,2) = " & PreparaStr(strNumPlu)
                Case 3
                    strRfc = "UPDATE RfcPlu SET RfcPlu_CveSat = " & PreparaStr(txtCveSat.Text) _
                     & " ,RfcPlu_UniSat = " & PreparaStr(txtUniSat.Text) _
                     & " ,RfcPlu_TabIva = " & PreparaStr(txtTabIva.Text) _
                     & " WHERE SUBSTRING(RfcPlu_Cve,1,3) = " & PreparaStr(strNumPlu)
                Case 4
                    strRfc = "UPDATE RfcPlu SET RfcPlu_CveSat = " & PreparaStr(txtCveSat.Text) _
                     & " ,RfcPlu_UniSat = " & PreparaStr(txtUniSat.Text) _
                     & " ,RfcPlu_TabIva = " & PreparaStr(txtTabIva.Text) _
                     & " WHERE SUBSTRING(RfcPlu_Cve,1,4) = " & PreparaStr(strNumPlu)
                Case Else
            End Select
            If Not bolError Then
                dapRfc.UpdateCommand = New SqlClient.SqlCommand(strRfc, cnnBDWeb)
                strDatos = strRfc
                Actualiza_datos()

                strTipo = "P"
                strActividad = "Proceso automático: Se actualizó claves Sat " & txtCveSat.Text & "  " & txtUniSat.Text & " en Plus " & txtPlu.Text
                strActividad = Mid(strActividad, 1, 200)
                Registra_seguridad()

                Beep()
                MessageBox.Show("Claves SAT actualizadas...", "Fin de proceso...", MessageBoxButtons.OK)
            End If
        End If

        strCdx = "SELECT * FROM vwPlu "
        Exhibe_grid()

        Cursor.Current = Cursors.Default

    End Sub
End Class
