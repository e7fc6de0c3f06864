' Saves a new city record, checks that the configured IVA table exists, starts and stops an
' on-screen keyboard, and filters a city grid as the user types. Failures are reported through
' shared flags: bolError is set by Proceso_Iva and checked by btnSiguiente_Click after
' Proceso_grabar. The keyboard is opened and closed behind the same test on mVecRfc, so both paths
' agree on whether the keyboard button shows. mPan carries the result of the frmExhibeRfc dialog
' back to decide whether this form closes.
Imports System.Data.SqlClient
Imports System.Management
Imports System.Data.OleDb
Partial Public Class frmKio_AltCli

    Inherits System.Windows.Forms.Form


#Region " Código generado por el Diseñador de Windows Forms "

#End Region


    Private Sub btnGrabarCiu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabarCiu.Click

        Cursor.Current = Cursors.WaitCursor

        ' Checks run in the order city, state, country, and the first empty box stops the save and
        ' takes the focus; only a truly empty string is rejected, so spaces pass.
        If txtNomCiu.Text = "" Then
            Beep()
            MessageBox.Show("Debe indicar el nombre de la ciudad", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNomCiu.Focus()
            Exit Sub
        End If

        If txtNomEdo.Text = "" Then
            Beep()
            MessageBox.Show("Debe indicar el nombre del estado", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNomEdo.Focus()
            Exit Sub
        End If

        If txtNomPai.Text = "" Then
            Beep()
            MessageBox.Show("Debe indicar el nombre del país", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNomPai.Focus()
            Exit Sub
        End If

        Try
            ' No column list is given, so the four values must follow RfcCiudades column order:
            ' key, city, state, country.
            strCiudades = "INSERT INTO RfcCiudades VALUES (" & PreparaStr(txtCveCiu.Text) & "," _
            & PreparaStr(txtNomCiu.Text) & "," & PreparaStr(txtNomEdo.Text) & "," _
            & PreparaStr(txtNomPai.Text) & ")"
            dapCiudades.InsertCommand = New SqlCommand(strCiudades, cnnBDRfc)
            strDatos = strCiudades
            Actualiza_datos()
            ' The audit entry is written after the insert call; with key 12 and name PUEBLA the
            ' activity reads "Alta: Ciudad, 12, PUEBLA".
            strTipo = "A"
            strActividad = "Alta: Ciudad, " & txtCveCiu.Text & ", " & txtNomCiu.Text
            Registra_seguridad()
            Beep()
        Catch oExcepcion As Exception
            MessageBox.Show("Error al insertar ciudad: " & Err.Number & " " & Err.Description, _
            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The adapter is disposed whether the insert succeeded or raised an error.
            dapCiudades.Dispose()
        End Try

        ' The reset runs even after a failed insert, so the typed values are lost; the country
        ' goes back to MEXICO and only the key box stays enabled.
        txtCveCiu.Text = ""
        txtNomCiu.Text = ""
        txtNomEdo.Text = ""
        txtNomPai.Text = "MEXICO"

        txtCveCiu.Enabled = True
        txtNomCiu.Enabled = False
        txtNomEdo.Enabled = False
        txtNomPai.Enabled = False
        btnGrabarCiu.Enabled = False
        txtCveCiu.Focus()

        Cursor.Current = Cursors.Default
    End Sub


    Private Sub Proceso_Iva()
        If Valida_Iva() = False Then
            ' bolError is only set to True here and never cleared, so the caller must reset it
            ' before each run.
            bolError = True
            Exit Sub
        End If

        Leer_Iva2()

        If bolExiste = False Then
            Beep()
            MessageBox.Show("No existe la tabla de iva asignada en parámetros", "No autorizado...")
            bolError = True
            Exit Sub
        End If
    End Sub

    Private Function Valida_Iva() As Boolean
        If mTabIva = "" Then
            Beep()
            MessageBox.Show("Debe asignar una tabla de iva en parámetros", "No autorizado...")
            Return False
        End If

        Return True
    End Function

    Private Sub Leer_Iva2()
        ' The flag is reset before the Try, so any exception leaves it False and Proceso_Iva
        ' reports the table as missing.
        bolExiste = False
        Try
            bolExisteRegistro = False
            cnnBDRFCIva.ConnectionString = modstrcnnBDRFC
            cnnBDRFCIva.Open()
            strIvax = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(mTabIva)
            cmdIva = New SqlCommand(strIvax, cnnBDRFCIva)
            dapIva.SelectCommand = New SqlCommand(strIvax, cnnBDRFCIva)
            darIva = cmdIva.ExecuteReader
            ' The table counts as present when the reader returns at least one row for the key
            ' held in mTabIva.
            If darIva.HasRows Then
                If darIva.Read Then
                    bolExiste = True
                End If
            End If
        Catch oExcepcion As Exception
            MessageBox.Show(oExcepcion.Message.ToString)
        Finally
            ' The null checks cover failures that happen before the command or reader is created;
            ' the connection is closed on every path.
            If cmdIva IsNot Nothing Then cmdIva.Dispose()
            dapIva.Dispose()
            If darIva IsNot Nothing Then darIva.Close()
            cnnBDRFCIva.Close()
            cnnBDRFCIva.Dispose()
        End Try
    End Sub

    Private Sub btnTeclado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTeclado.Click
        Abrir_Teclado()
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
       ' The keyboard is closed before the form so no keyboard window is left running.
       Cerrar_Teclado()
       Me.Close()
    End Sub

    Private Sub Abrir_Teclado()

        ' Mid is 1-based, so this reads the 28th character of mVecRfc; "1" hides the button and
        ' starts nothing.
        If Mid(mVecRfc, 28, 1) = "1" Then
            btnTeclado.Visible = False
        Else

            ' This is a string comparison, not a numeric one: a version text at or above "6"
            ' starts Osk.exe, and anything else starts FreeVK under strPF.
            If strVerSO >= "6" Then
                Process.Start("c:\Windows\System32\Osk.exe")
            Else
                Process.Start(strPF & "\Sistemas SIERRA\Facturación Rfc\FreeVK.exe")
            End If

            btnTeclado.Visible = True
        End If
    End Sub

    Private Sub Cerrar_Teclado()

        If Mid(mVecRfc, 28, 1) = "1" Then
            btnTeclado.Visible = False
        Else

            If strVerSO >= "6" Then
                Try
                    Dim pProcess() As Process
                    ' Only the first matching process is handled: it is asked to close, then
                    ' killed if still running. When none runs, the index throws and the empty
                    ' Catch hides it.
                    pProcess = System.Diagnostics.Process.GetProcessesByName("Osk")
                    pProcess(0).CloseMainWindow()
                    If pProcess(0).HasExited = False Then
                        pProcess(0).Kill()
                        pProcess(0).Close()
                    End If
                Catch oExcepcion As Exception
                End Try
            Else
                Try
                    Dim pProcess() As Process
                    pProcess = System.Diagnostics.Process.GetProcessesByName("FreeVK")
                    pProcess(0).CloseMainWindow()
                    If pProcess(0).HasExited = False Then
                        pProcess(0).Kill()
                        pProcess(0).Close()
                    End If
                Catch oExcepcion As Exception
                End Try
            End If

            btnTeclado.Visible = True
        End If
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        Procesa_grid()
    End Sub

    Private Sub Procesa_grid()

        Ejecuta_Proceso()
        grdCiudades.DataSource = davCiudades
        ' The first row is selected only when the grid has a current row (index not -1); lblReg
        ' shows how many rows pass the filter.
        If Not grdCiudades.CurrentRowIndex = -1 Then grdCiudades.Select(0)
        Me.lblReg.Text = davCiudades.Count.ToString

    End Sub

    Private Sub Ejecuta_Proceso()

        ' Wildcards typed by the user are escaped first, then * is appended, so typing SAN matches
        ' every city name that begins with SAN.
        strFilNombre = "(RfcCiudades_NombreCiudad LIKE " & PreparaStr(EscapaLike(txtNombre.Text) & "*") & ")"
        strFiltro = strFilNombre
        davCiudades.RowFilter = strFiltro

    End Sub

    Private Sub btnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiguiente.Click

        Cursor.Current = Cursors.WaitCursor
        modClaveRfc = txtRfc.Text

        If ValidaCampos() = False Then
            Exit Sub
        End If

        Proceso_grabar()
        ' Stops here when the save step has flagged an error, so the keyboard stays open and no
        ' client is read.
        If bolError Then Exit Sub

        Cursor.Current = Cursors.Default
        Cerrar_Teclado()

        ' Reloads the saved client by its key mCliCve before showing it.
        strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = " & PreparaStr(mCliCve)
        Leer_Rfc()

        ' mPan is set to 1 before the dialog; if the dialog leaves it at 0, this form closes too.
        mPan = 1
        frmExhibeRfc.ShowDialog()

        If mPan = 0 Then
            Me.Close()
        End If
    End Sub


   
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Zero marks a cancel for any code that reads mPan after this form closes.
        mPan = 0
        Cursor.Current = Cursors.WaitCursor
        Cerrar_Teclado()
        Me.Close()
        Cursor.Current = Cursors.Default
    End Sub

End Class
