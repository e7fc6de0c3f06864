' Maintains a catalogue of events in the RfcEve table, and carries helpers for pulling a zipped
' sales backup and product (PLU) files through a working folder. The grid is filled from the vwEve
' view. A key is then looked up, or a grid row is clicked, to fill the edit fields. Saving or
' deleting builds a parameterised statement, runs it, logs the action and reloads the grid. Shared
' state ties the steps together: strCdx holds the next query, lstParametros collects the
' parameters that PreparaStr names, and bolExiste decides between UPDATE and INSERT.
Imports System.Data.SqlClient
Imports System.IO
Imports ComponentAce.Compression.ZipForge
Imports System.Diagnostics
Public Class frmRfc_AltaEventos


    ''' <summary>
    ''' The same connection object is reconfigured with modstrcnnBDRFC, opened, closed and disposed
    ''' inside each database routine, so no routine leaves it open.
    ''' </summary>
    Private cnnBDWeb As New SqlConnection()
    Private cnnBDRfc As New SqlConnection()
    Private cnnBDPlu As New SqlConnection()

    Private dapCdx As New SqlDataAdapter
    Private cmdCdx As New SqlCommand
    Private darCdx As SqlDataReader
    Private dasCdx As New DataSet
    Private davCdx As New DataView
    Private datCdx As New DataTable
    Private strCdx As String

    Private dapRfc As New SqlDataAdapter
    Private darRfc As SqlDataReader
    Private cmdRfc As New SqlCommand
    Private strRfc As String

    Private dapIvas As New SqlDataAdapter
    Private darIvas As SqlDataReader
    Private cmdIvas As New SqlCommand
    Private strIvas As String

    Private strDatos As String
    Private cmdDatos As New SqlCommand
    ''' <summary>
    ''' True once the current key is known to exist in RfcEve, so that Proceso_Grabar runs an
    ''' UPDATE; False means the next save runs an INSERT.
    ''' </summary>
    Private bolExiste As Boolean
    Private Respuesta
    ''' <summary>
    ''' Blocks the automatic key lookup in txtCve_TextChanged until the first grid load has
    ''' finished.
    ''' </summary>
    Private bLoad As Boolean = True

    Private strCveProdSat As String
    Private strCveUnidSat As String

    Private strFue As String
    Private strDes As String

    Private strPathUrl As String
    ''' <summary>
    ''' Takes the drive of the current directory plus a fixed folder: with CurDir "D:\App\Bin",
    ''' Mid(...,1,2) is "D:" and the path is "D:\TrfRfc".
    ''' </summary>
    Public strPathRfc As String = Mid(CurDir(), 1, 2) & "\TrfRfc"
    Private strPosb As String = "pos-b"
    Private strPosbxxx As String = "pos-b.xxx"
    Private strPluToCsv As String = "PLUtoCSV.csv"
    Private strOrder1 As String = "order1.que"
    Private strBKmmddaaaa As String = "BKddmmaaaa.zip"
    Private strPathBK As String = "/bdrive/zback/"
    ''' <summary>
    ''' Built on the same drive as strPathRfc, for example "D:\BDrive\ZBack"; Traer_archivo copies
    ''' the downloaded archive here when modCnx is 0 or 2.
    ''' </summary>
    Private modPathVenta As String = Mid(CurDir(), 1, 2) & "\BDrive\ZBack"
    ''' <summary>
    ''' A root-relative path, so it points to \Pos on whatever drive is current when a file copy
    ''' runs.
    ''' </summary>
    Private strPathPos As String = "\Pos"

    ''' <summary>
    ''' Set by Actualiza_datos when a write fails; the callers then skip the audit log and the beep.
    ''' Traer_archivo also uses it to mark a failed download.
    ''' </summary>
    Private bolError As Boolean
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
    Private intI As Integer
    Private intMax As Integer
    Private intReg As Integer
    Private ZipForge1 As New ZipForge
    Private strZip As String
    Private proLoc As Process = New Process()

    Private lstParametros As New List(Of SqlParameter)


    ''' <summary>
    ''' Resets the fields, then loads the grid. Only after that does it clear bLoad, so typing in
    ''' the key box can start lookups. Resizing, centring and the logo come next; a logo or icon
    ''' that fails to load is ignored.
    ''' </summary>
    Private Sub frmWeb_AltaPluMp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Inicializar_Campos()

        strCdx = "SELECT * FROM vwEve "
        Exhibe_grid()
        bLoad = False

        Dim clase_Resize As claseResizeForm = New claseResizeForm

        clase_Resize.ResizeForm(Me, mWidht, mHeight)
        mGrd = Me.grdCdx
        clase_Resize.ResizeGrid()
        Me.CenterToScreen()

        Dim clase_Logo As claseLogoSierra = New claseLogoSierra
        clase_Logo.clase_ExhibeLogo()
        Try
            PicLogo.Image = clase_Logo.clase_picLogo1c
        Catch ex As Exception

        End Try

        Try
            Me.Icon = clase_Logo.clase_icon
        Catch ex As Exception

        End Try

        txtCve.Focus()


    End Sub

    ''' <summary>
    ''' The date is stored as a yyyyMMdd string. The branch is chosen by bolExiste, which was set by
    ''' Leer_Cve or by a grid click. The fields are always cleared afterwards, even when the write
    ''' fails.
    ''' </summary>
    Private Sub Proceso_Grabar()
        strFechag = Format((dtpFecha.Value.Date), "yyyyMMdd").ToString

        Try
            If bolExiste = True Then
                ' PreparaStr is called left to right, so the names map as @p0 = date, @p1 =
                ' location, @p2 = description and @p3 = key. These must stay in step with the list
                ' that Actualiza_datos attaches.
                strCdx = "UPDATE RfcEve SET RfcEve_Fec = " & PreparaStr(strFechag) & " ," & _
                             "RfcEve_Loc = " & PreparaStr(cmbLoc.SelectedItem.ToString) & " ," & _
                             "RfcEve_Des = " & PreparaStr(txtDes.Text) & _
                             " WHERE RfcEve_Cve = " & PreparaStr(txtCve.Text)

                dapCdx.UpdateCommand = New SqlCommand(strCdx, cnnBDWeb)
                strDatos = strCdx
                Actualiza_datos()

                strTipo = "M"
                strActividad = "Modificación: Evento " & txtCve.Text & " " & dtpFecha.Value.ToShortDateString & " L:" & cmbLoc.SelectedItem.ToString & " D:" & txtDes.Text

                ' bolError comes from Actualiza_datos, so only a successful write is recorded
                ' through Registra_seguridad.
                If Not bolError Then
                    Registra_seguridad()
                    Beep()
                End If
            Else

                bolExiste = True
                ' Values are given by position with no column list, so their order must match the
                ' RfcEve column order: key, date, location, description.
                strCdx = "INSERT INTO RfcEve VALUES (" & PreparaStr(txtCve.Text) & "," & _
                                                             PreparaStr(strFechag) & "," & _
                                                             PreparaStr(cmbLoc.SelectedItem.ToString) & "," & _
                                                             PreparaStr(txtDes.Text) & ")"
                dapCdx.InsertCommand = New SqlCommand(strCdx, cnnBDWeb)
                strDatos = strCdx

                Actualiza_datos()

                strTipo = "A"
                strActividad = "Alta: Evento " & txtCve.Text & " " & dtpFecha.Value.ToShortDateString & " L:" & cmbLoc.SelectedItem.ToString & " D:" & txtDes.Text

                If Not bolError Then
                    Registra_seguridad()
                    Beep()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
        End Try
        Inicializar_Campos()
    End Sub

    ''' <summary>
    ''' Asks for confirmation first; only a Yes answer runs the DELETE and the log entry. The fields
    ''' are reset either way.
    ''' </summary>
    Private Sub Proceso_Borrar()
        Beep()
        ' Button2 is the default, so pressing Enter by accident answers No and keeps the record.
        Respuesta = MessageBox.Show("Desea borrar el evento " & txtCve.Text & " ?" & Chr(13) & Chr(13) & "Confirmar...", "Borrar evento...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If Respuesta = MsgBoxResult.Yes Then
            strCdx = "DELETE RfcEve WHERE RfcEve_Cve = " & PreparaStr(txtCve.Text)

            dapCdx.DeleteCommand = New SqlCommand(strCdx, cnnBDWeb)
            strDatos = strCdx
            Actualiza_datos()

            strTipo = "B"
            strActividad = "Borrar: Evento " & txtCve.Text & " " & dtpFecha.Value.ToShortDateString & " L:" & cmbLoc.SelectedItem.ToString & " D:" & txtDes.Text

            If Not bolError Then
                Registra_seguridad()
                Beep()
            End If
        End If
        Inicializar_Campos()
    End Sub

    ''' <summary>
    ''' Runs strDatos, with the pending parameters, on a freshly opened connection. bolError is
    ''' reset at the start so that callers see only the result of this call.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            bolError = False
            cnnBDWeb.ConnectionString = modstrcnnBDRFC
            cnnBDWeb.Open()

            cmdDatos = New SqlCommand(strDatos, cnnBDWeb)
            cmdDatos.Parameters.AddRange(lstParametros.ToArray)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            bolError = True
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Clearing happens even after an exception, so a failed statement's parameters never
            ' leak into the next one.
            lstParametros.Clear()
            cmdDatos.Dispose()
            cnnBDWeb.Close()
            cnnBDWeb.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The caller must set strCdx to the SELECT before calling. The result is put into table
    ''' "tabTab", and that table's DefaultView is bound to the grid and kept in davCdx for row
    ''' clicks and printing.
    ''' </summary>
    Private Sub Exhibe_grid()

        Try
            cnnBDWeb.ConnectionString = modstrcnnBDRFC
            cnnBDWeb.Open()

            dapCdx.SelectCommand() = New SqlCommand(strCdx, cnnBDWeb)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabTab")

            datCdx = dasCdx.Tables("tabTab")

            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabTab").DefaultView
                Me.grdCdx.DataSource = davCdx
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDWeb.Close()
            cnnBDWeb.Dispose()
        End Try
        ' This runs outside the Try, so when a fill fails the count shows whichever view davCdx
        ' held before.
        Me.lblReg.Text = davCdx.Count.ToString
        txtCve.Focus()
    End Sub

    ''' <summary>
    ''' Returns the form to "enter a key" state: only the key box is editable, Save and Delete are
    ''' off, and bolExiste is False, so the next save inserts.
    ''' </summary>
    Private Sub Inicializar_Campos()
        txtCve.Text = ""
        dtpFecha.Value = Today()
        ' Index 1 is the default location; it is used again whenever a stored location cannot be
        ' applied.
        cmbLoc.SelectedIndex = 1
        txtDes.Text = ""
        HabilitarInhabilitar_Campos(False)
        bolExiste = False
        GuardarToolStripButton.Enabled = False
        CortarToolStripButton.Enabled = False
        txtCve.Enabled = True
    End Sub

    Private Sub HabilitarInhabilitar_Campos(ByVal bolValor As Boolean)
        dtpFecha.Enabled = bolValor
        cmbLoc.Enabled = bolValor
        txtDes.Enabled = bolValor


    End Sub

    ''' <summary>
    ''' Copies the clicked row's aCve, aFec, aLoc and aDes columns into the fields. Each column has
    ''' its own Try, so one bad value falls back to its default without losing the others.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        If Not grdCdx.CurrentRowIndex = -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
            Try
                txtCve.Text = (davCdx(grdCdx.CurrentRowIndex)("aCve")).ToString.Trim
            Catch ex As Exception
                txtCve.Text = ""
            End Try
            Try
                dtpFecha.Value = davCdx(grdCdx.CurrentRowIndex)("aFec")
            Catch ex As Exception
                dtpFecha.Value = Today()
            End Try

            Try
                ' The stored text is converted implicitly to an index number; when the conversion
                ' or the index fails, index 1 is used.
                cmbLoc.SelectedIndex = (davCdx(grdCdx.CurrentRowIndex)("aLoc")).ToString.Trim
            Catch ex As Exception
                cmbLoc.SelectedIndex = 1
            End Try
            Try
                txtDes.Text = (davCdx(grdCdx.CurrentRowIndex)("aDes")).ToString.Trim
            Catch ex As Exception
                txtDes.Text = ""
            End Try

            ' The key is locked because it is the WHERE value for the later update or delete;
            ' bolExiste True makes Save run an UPDATE.
            txtCve.Enabled = False
            HabilitarInhabilitar_Campos(True)
            GuardarToolStripButton.Enabled = True
            CortarToolStripButton.Enabled = True
            bolExiste = True
            txtDes.Focus()
        End If
    End Sub

    Private Function PreparaStr(ByVal strValor As String) As String
        Dim strNombre As String = "@p" & lstParametros.Count.ToString
        If strValor.Trim = "" Then
            lstParametros.Add(New SqlParameter(strNombre, DBNull.Value))
        Else
            lstParametros.Add(New SqlParameter(strNombre, strValor.Trim))
        End If
        Return strNombre
    End Function
    ''' <summary>
    ''' Enter or Down Arrow runs the lookup, then moves focus to the date. This overrides the combo
    ''' focus that Leer_Clave sets.
    ''' </summary>
    Private Sub txtCve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Leer_Clave()
            dtpFecha.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Looks the key up as soon as its length reaches the box's MaxLength, so a full-length key
    ''' needs no Enter.
    ''' </summary>
    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        If bLoad = False Then
            If Len(txtCve.Text) = txtCve.MaxLength Then
                Leer_Clave()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edit fields and buttons are enabled whether or not the key was found. An unknown key
    ''' therefore becomes a new event, with bolExiste False from Leer_Cve.
    ''' </summary>
    Private Sub Leer_Clave()
        Leer_Cve()
        HabilitarInhabilitar_Campos(True)
        GuardarToolStripButton.Enabled = True
        CortarToolStripButton.Enabled = True
        cmbLoc.Focus()
    End Sub
    Private Sub dtpFecha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpFecha.KeyDown
        cmbLoc.Focus()
    End Sub

    ''' <summary>
    ''' Reads RfcEve by key. Columns 1, 2 and 3 are taken by position as date, location and
    ''' description. bolExiste becomes True only when a row is actually read.
    ''' </summary>
    Private Sub Leer_Cve()
        Try
            bolExiste = False
            cnnBDWeb.ConnectionString = modstrcnnBDRFC
            cnnBDWeb.Open()
            strCdx = "SELECT * FROM RfcEve WHERE RfcEve_Cve = " & PreparaStr(txtCve.Text)
            cmdCdx = New SqlCommand(strCdx, cnnBDWeb)
            cmdCdx.Parameters.AddRange(lstParametros.ToArray)
            dapCdx.SelectCommand() = New SqlCommand(strCdx, cnnBDWeb)

            darCdx = cmdCdx.ExecuteReader
            If darCdx.HasRows Then
                If darCdx.Read Then
                    Try
                        dtpFecha.Value = darCdx.GetDateTime(1)
                    Catch ex As Exception
                        dtpFecha.Value = Today()
                    End Try
                    Try
                        cmbLoc.SelectedIndex = darCdx.GetString(2).Trim
                    Catch ex As Exception
                        cmbLoc.SelectedIndex = 1
                    End Try
                    Try
                        txtDes.Text = darCdx.GetString(3).Trim
                    Catch ex As Exception
                        txtDes.Text = ""
                    End Try
                    bolExiste = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            lstParametros.Clear()
            cmdCdx.Dispose()
            dapCdx.Dispose()
            If darCdx IsNot Nothing Then darCdx.Close()
            cnnBDWeb.Close()
            cnnBDWeb.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Sets bolExiste to whether RfcPlu holds strNumPlu. It neither opens nor closes cnnBDWeb, so
    ''' the caller must have that connection configured and open.
    ''' </summary>
    Private Sub Leer_Plu2()
        Try
            bolExiste = False
            strCdx = "SELECT * FROM RfcPlu WHERE RfcPlu_Cve = " & PreparaStr(strNumPlu)
            cmdCdx = New SqlCommand(strCdx, cnnBDWeb)
            cmdCdx.Parameters.AddRange(lstParametros.ToArray)
            dapCdx.SelectCommand() = New SqlCommand(strCdx, cnnBDWeb)

            darCdx = cmdCdx.ExecuteReader
            If darCdx.HasRows Then
                If darCdx.Read Then
                    bolExiste = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            lstParametros.Clear()
            cmdCdx.Dispose()
            dapCdx.Dispose()
            darCdx.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Enter or Down Arrow in the description saves and reloads, the same as the Save button.
    ''' </summary>
    Private Sub txtDes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDes.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            Cursor.Current = Cursors.WaitCursor

            Proceso_Grabar()
            strCdx = "SELECT * FROM vwEve "
            Exhibe_grid()

            Cursor.Current = Cursors.Default

        End If
    End Sub

    Private Sub Alta_Plu()
        Leer_Plu2()
        If bolExiste Then
            strRfc = "UPDATE RfcPlu SET RfcPlu_Des = " & PreparaStr(strNomPlu) & " ," & _
                         "RfcPlu_TabIva = " & PreparaStr(strTabIva) & _
                         " WHERE RfcPlu_Cve = " & PreparaStr(strNumPlu)
            dapRfc.UpdateCommand = New SqlCommand(strCdx, cnnBDRfc)
            strDatos = strRfc
        Else
            Try
                ' Five positional values: key, name, two blanks that PreparaStr turns into NULL,
                ' and the tax table.
                strRfc = "INSERT INTO RfcPlu VALUES (" & PreparaStr(strNumPlu) & "," & _
                                                                PreparaStr(strNomPlu) & "," & _
                                                                PreparaStr("") & "," & _
                                                                PreparaStr("") & "," & _
                                                                PreparaStr(strTabIva) & ")"
                dapRfc.InsertCommand = New SqlCommand(strRfc, cnnBDRfc)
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
    ''' Runs strDatos on cnnBDRfc without opening or closing it, and does not set bolError. The
    ''' caller owns the connection state.
    ''' </summary>
    Private Sub Actualiza_datos2()
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDRfc)
            cmdDatos.Parameters.AddRange(lstParametros.ToArray)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            lstParametros.Clear()
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Leaves intReg and intMax at 0 when the file is missing, because the error is swallowed; a
    ''' failure mid-read gives the count up to that point.
    ''' </summary>
    Private Sub Calcular_registrosAscB()
        'Calcular total de productos del archivo ascii posb...
        ChDir(strPathRfc)

        intReg = 0

        Try
            ' File number 1 is fixed, so no other file may hold number 1 while this runs.
            FileOpen(1, strPathRfc & "\" & strPluToCsv, OpenMode.Input)
            Do Until EOF(1)
                strLinea = LineInput(1)

                intReg = intReg + 1
            Loop
        Catch ex As Exception
        Finally
            FileClose(1)
        End Try
        intMax = intReg
    End Sub

    ''' <summary>
    ''' Downloads the archive from strPathUrl into strPathRfc and removes it again on any failure.
    ''' bolErrTransf then records whether the file is present. When it is present, a copy goes to
    ''' the local or server backup folder.
    ''' </summary>
    Private Sub Traer_archivo()

        bolError = False

        'Traer bk del día de .zip...

        strFue = strPathUrl & strPathBK & strBKmmddaaaa
        strDes = strPathRfc & "\" & strBKmmddaaaa

        Try
            ' The arguments are empty credentials, progress UI shown, a 500 ms timeout, overwrite
            ' on, and an exception if the user cancels.
            My.Computer.Network.DownloadFile(strFue, strDes, _
            "", "", True, 500, True, FileIO.UICancelOption.ThrowException)

            'Esto es para cuando no encuentra el archivo ...

            If Dir(strDes) = "" Then
                MessageBox.Show("No localizó la venta solicitada, o" & Chr(13) & "No se estableció comunicación con el Servidor.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                bolError = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            bolError = True
        End Try

        'Kill ...

        If bolError Then
            ' Removes a partial or leftover file, so that the existence check below reflects only
            ' a good transfer.
            Try
                Kill(strDes)
            Catch ex As Exception
            End Try
        End If

        'Check existence of files

        If Not File.Exists(strDes) Then
            bolErrTransf = True
        Else
            bolErrTransf = False

            ' strFue is a bare file name and so resolves against the current directory; it is the
            ' downloaded file only when that directory is strPathRfc. Copy failures are ignored.
            Try
                Select Case modCnx

                    Case 0, 2
                        Try
                            strFue = strBKmmddaaaa
                            strDes = modPathVenta & "\" & strBKmmddaaaa

                            FileCopy(strFue, strDes)
                        Catch ex As Exception
                        End Try

                    ' Mode 1 copies to the C share on the SQL server machine named in
                    ' modNomSvrSql.
                    Case 1
                        Try
                            strFue = strBKmmddaaaa
                            strDes = "\\" & modNomSvrSql & "\c\BDrive\ZBack\" & strBKmmddaaaa

                            FileCopy(strFue, strDes)
                        Catch ex As Exception
                        End Try

                End Select
            Catch ex As Exception
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Extracts the three working files into strPathRfc, then copies pos-b and pos-b.xxx to \Pos.
    ''' Every failure is swallowed, so Valida_archivosTrfRfc is what reports success.
    ''' </summary>
    Private Sub Descompacta_Bk()
        ChDir(strPathRfc)

        Try
            strZip = strPathRfc & "\" & strBKmmddaaaa

            ZipForge1.FileName = strZip
            ZipForge1.OpenArchive(FileMode.Open)

            ZipForge1.BaseDir = strPathRfc
            ' BaseDir must be set before extracting, so the files land in strPathRfc.
            ZipForge1.ExtractFiles(strOrder1)

            ZipForge1.ExtractFiles(strPosb)
            ZipForge1.ExtractFiles(strPosbxxx)

        Catch ex As Exception
        Finally
            ZipForge1.CloseArchive()
        End Try

        'Copiar archivos de config para importar...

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
    ''' Returns False at the first of the three extracted files that is missing from strPathRfc. The
    ''' text for the user is left in strMensaje either way.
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
    ''' Changes to mstrPathRfc, runs the export tool hidden, then copies the PLUtoCSV.csv it
    ''' produced from \Pos into strPathRfc.
    ''' </summary>
    Private Sub Crear_AscB()
        ChDir(mstrPathRfc)

        Try
            'Exportar nuevamente los plu para mantener sincronía de precios, etc...

            proLoc = New Process()
            proLoc.StartInfo.FileName = "SNC_Export.exe"
            proLoc.StartInfo.Arguments = " XXX XXX -S POSB_CSV"
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

            proLoc.Start()
            ' Waiting for the tool to exit ensures the CSV is fully written before the copy below.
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
    ''' Deletes the five working files by bare name in mstrPathRfc. Each deletion has its own Try,
    ''' so a missing file does not stop the rest.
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
    ''' Returns the literal text "NULL" for blank input; otherwise it removes single quotes and
    ''' trims, so "O'Hara " becomes "OHara".
    ''' </summary>
    Private Function EliminaComillas(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "")
            Return strValor.Trim
        End If
    End Function

    ''' <summary>
    ''' Clears the form and reloads the grid, so the key box is ready for a new event.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor

        Inicializar_Campos()
        strCdx = "SELECT * FROM vwEve "
        Exhibe_grid()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Saves the record, then reloads the grid so that it shows the change.
    ''' </summary>
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor

        Proceso_Grabar()
        strCdx = "SELECT * FROM vwEve "
        Exhibe_grid()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Deletes after confirmation, then reloads the grid whether or not the user confirmed.
    ''' </summary>
    Private Sub CortarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CortarToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor

        Proceso_Borrar()
        strCdx = "SELECT * FROM vwEve "
        Exhibe_grid()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub ImprimirToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton1.Click
        Cursor.Current = Cursors.WaitCursor

        Try
            ' The report form receives its report number and the current grid view through
            ' module-level values, so those must be set before ShowDialog. Errors here are
            ' ignored.
            modRep = 24
            modDataView = davCdx
            Dim frmC As New frmRfc_ImpReportes

            frmC.ShowDialog()
            frmC.Dispose()

            strTipo = "R"
            strActividad = "Reporte: Catálogo de eventos."

            Call Registra_seguridad()
        Catch ex As Exception
        End Try

        Cursor.Current = Cursors.Default
    End Sub


End Class
