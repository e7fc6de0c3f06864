' Runs the annual closing of the Rfc database. It detaches the current year's database and copies
' its data and log files under a name ending in the next year. It attaches the copy, writes the
' new year into the year vector of the security database, and empties or resets the year-dependent
' tables of the copy. It then reattaches the old database and shrinks the new one. Sessions are
' checked on load and again before detaching, and an Internet connection is refused. Each step
' reports through the shared flag bolCierreAnual, and module variables such as modstrBDRFC and
' modAno are rewritten mid-run, so later steps aim at the new database.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.IO

Public Class frmRfc_MantCierreAnual
    ''' <summary>
    ''' Reused for every statement on the Rfc database; each helper sets its ConnectionString from
    ''' modstrcnnBDRFC, then opens, closes and disposes it.
    ''' </summary>
    Dim cnnBDRFC As New SqlConnection
    Dim cnnBDRfc2 As New SqlConnection
    ''' <summary>
    ''' Used only by Actualiza_Datos, with modstrCnnBDSEG, to reach the table that holds the year
    ''' vector.
    ''' </summary>
    Dim cnnBDSEG As New SqlConnection

    Dim dapSeguridad As New SqlDataAdapter
    Dim cmdSeguridad As New SqlCommand
    Dim strSeguridad As String

    Dim dapParametros As New SqlDataAdapter
    Dim strParametros As String

    Dim dapCardex As New SqlDataAdapter
    Dim strCardex As String

    Dim dapFacturas As New SqlDataAdapter
    Dim strFacturas As String

    Dim strAnos As String
    Dim strVectorAnos As String
    Dim dapAnos As New SqlDataAdapter

    Dim strBD As String

    Dim strServer As String
    Dim strCnnBD As String
    Dim strCnnBDnva As String
    Dim strCnnBDm As String
    Dim strConecBD As String
    Dim strDesconecBD As String
    Dim strSistema As String
    Dim strPath As String

    ''' <summary>
    ''' Connection to master used by Adjuntar_BD and Separar_BD, because attach and detach cannot
    ''' run inside the database they act on.
    ''' </summary>
    Dim cnnBD As New SqlConnection
    Dim cmdDatos As New SqlCommand
    ''' <summary>
    ''' SQL text run by the Actualiza_* helpers; each caller must set it right before the call,
    ''' since every helper overwrites it.
    ''' </summary>
    Dim strDatos As String

    Dim dapTabla As New SqlDataAdapter
    Dim strTabla As String
    Dim datTabla As DataTable

    Dim strPathBDNueva As String

    ''' <summary>
    ''' Untyped, so it can hold a MessageBox result; comparing it with MsgBoxResult.Yes works
    ''' because that member and DialogResult.Yes share the value 6.
    ''' </summary>
    Dim Respuesta
    ''' <summary>
    ''' Key of the single RfcParametros row whose period Modificar_periodo resets.
    ''' </summary>
    Dim strClaveParametros As String = "0001"

    ''' <summary>
    ''' Progress bar maximum: 8 for the detach, copy and attach phase, then 6 for the table-cleaning
    ''' phase.
    ''' </summary>
    Dim intMax As Integer
    Dim strBDAnt As String
    Dim strBDNva As String
    Dim strNuevoAno As String
    Dim strConecBDnva As String
    ''' <summary>
    ''' Attach command for the old database, captured before Copiar_BaseDatos switches modstrBDRFC
    ''' to the new name; used to reattach the old files on failure and at the end.
    ''' </summary>
    Dim strConecBDant As String

    ''' <summary>
    ''' Status shared by all steps: each step sets it, and Proceso_CierreAnual and the click handler
    ''' read it to decide whether to stop, roll back or close.
    ''' </summary>
    Dim bolCierreAnual As Boolean

    '
    Private Sub frmRfc_CierreAnual_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The logo paths are set here so claseLogoSierra can load them further down.
        Carga_ParametrosImagenes()

        'Aqui se obtiene el número de años posibles y los que se han dado de alta
        strVectorAnos = modVectorAnos

        lblFinProceso.Text = ""
        bolCierreAnual = False
        ' A first session check; if the user declines while sessions are open, the form closes
        ' before anything is touched.
        Usuarios_conectados()

        'Antes de ejecutar un cierre anual, se verifica que no haya nadie conectado, en caso de
        'haber usuarios conectados, con confirmación se puede hacer el cierre. Se permite la conexion
        'LOCAL, RED pero NO INTERNET---------------------------------------------------------
        '
        If bolCierreAnual = False Then
            Me.Close()
        End If
        ' Only value 2 is rejected; Proceso_CierreAnual builds paths only for 0 (local folder) and
        ' 1 (share on the SQL server machine).
        Select Case modCnx
            Case 2 'Internet no se puede hacer el cierre
                MessageBox.Show("No es válido en conexión INTERNET." & Chr(13) & _
                          "Este proceso sólo se permite en" & Chr(13) & _
                            "tipo de conexión LOCAL o RED.", "Cierre anual no autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
        End Select
        Dim oResizeForm As New claseResizeForm()
        oResizeForm.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()
        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()

        ' Logo and icon failures are swallowed so the form still opens without them.
        Try
            PicLogo.Image = objLogo.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
        '
    End Sub
    ''' <summary>
    ''' Order matters: detach, copy, attach the copy, record the year, clean the copy, reattach the
    ''' old database, shrink. The flag is checked after each early step, and any failure after the
    ''' detach reattaches whatever was detached.
    ''' </summary>
    Private Sub Proceso_CierreAnual()
        strSistema = "Facturación Rfc"
        strBD = "BDRfc"
        strPath = modPathBD & "\" & "Rfc"

        pbar1.PerformStep()
        'Obtener el año al cual se cerrara el proceso me base al modAno + 1
        'Hace la BD con modAno y Contin
        strNuevoAno = (Format(Val(modAno) + 1, "0000")).ToString
        'Asigna el nuevo año al Path y al nombre de la nueva BD
        strBDNva = Mid(modstrBDRFC, 1, 13) & strNuevoAno
        'Asigna conexion a las BD's y aplica el nuevo año en el nombre y el Path de la BD
        Select Case modCnx
            Case 0 'LOCAL
                ChDir(modPathBD & "\" & "Rfc")
                strPathBDNueva = strPath & "\" & strBDNva & "_Data.MDF"
            Case 1 'RED
                ChDir("\\" & modNomSvrSql & "\" & "c\SierraBD\Rfc")
                strPathBDNueva = "\\" & modNomSvrSql & "\" & "c\SierraBD\Rfc\" & strBDNva & "_Data.MDF"
        End Select

        'Verifica que no se haya hecho el cierre anual, si ese es el caso da aviso y se cancela el proceso
        If File.Exists(strPathBDNueva) Then
            MessageBox.Show("El cierre ya fué realizado " & Chr(13) & _
                        "La Base de Datos " & strBDNva & ", ya existe", "Proceso no autorizado... ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolCierreAnual = False
            Exit Sub
        End If

        pbar1.PerformStep()
        ' Builds the attach and detach commands for the current (old) name; the attach text is
        ' saved next because Asignar_conexion is called again after the rename.
        Asignar_conexion()
        strConecBDant = strConecBD
        ' A second session check, right before the detach, because users may have connected since
        ' the form loaded.
        Usuarios_conectados()
        If bolCierreAnual = False Then
            Exit Sub
        End If
        pbar1.PerformStep()
        'Registra el cierre anual.
        strTipo = "P"
        strActividad = "Proceso automático: Cierre anual. Se creó el " & strNuevoAno & "."
        Registra_seguridad()
        pbar1.PerformStep()
        ' Detaching makes SQL Server release the database files so they can be copied.
        Separar_BD()
        If bolCierreAnual = False Then
            Exit Sub
        End If
        pbar1.PerformStep()
        Copiar_BaseDatos()
        ' The copy failed and strConecBD still holds the old name's attach command, so this call
        ' reattaches the old database.
        If bolCierreAnual = False Then
            Adjuntar_BD()
            Exit Sub
        End If
        pbar1.PerformStep()
        ' modstrBDRFC now holds the new name, so this builds the attach command for the copied
        ' files.
        Asignar_conexion()
        Adjuntar_BD()
        ' The new database could not be attached; the saved command reattaches the old one
        ' instead.
        If bolCierreAnual = False Then
            strConecBD = strConecBDant
            Adjuntar_BD()
            Exit Sub
        End If
        pbar1.PerformStep()
        ' Each system owns four characters of the vector; e.g. modSistema 2 starts at 4*(2-1)+1 =
        ' 5 and replaces characters 5 to 8 with the new year.
        Mid(strVectorAnos, 4 * (modSistema - 1) + 1, 4) = strNuevoAno.ToString
        modAno = strNuevoAno
        modVectorAnos = strVectorAnos
        Grabar_VectorAnos()
        pbar1.PerformStep()
        ' The bar restarts for the cleanup; after six steps it sits at its maximum and the later
        ' PerformStep calls leave it full.
        intMax = 6
        Parametros_ProgressBar()
        ' The cleanup uses modstrcnnBDRFC, which now points at the new database; errors are shown,
        ' but none of these calls stops the run.
        Borrar_TablaCardex()

        Borrar_TablaFacturas()

        Borrar_TablaRecibos()

        Modificar_periodo()

        Borrar_EnvMail()

        Borrar_TablaFgCaj()

        pbar1.PerformStep()
        ' The security table is cleared last, after the other cleanup steps.
        Borrar_seguridad()
        pbar1.PerformStep()
        ' Reattaches the old year's database under its old name, so both years end up attached.
        strConecBD = strConecBDant
        Adjuntar_BD()
        pbar1.PerformStep()
        ' Bracket quoting with doubled "]" keeps the database name a single identifier. The shrink
        ' runs through Actualiza_Datos2, which does not touch bolCierreAnual.
        strDatos = "DBCC SHRINKDATABASE ([" & Replace(strBDNva, "]", "]]") & "], 0)"
        Actualiza_Datos2()

        pbar1.PerformStep()
        Beep()

        lblFinProceso.Text = "Fin de proceso..."
        MessageBox.Show("Listo para trabajar con el año " & modAno & Chr(13) & _
                    "Se cerrará la aplicación...", "Fin de proceso...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Reaching this line marks success, whatever the cleanup helpers left in the flag.
        bolCierreAnual = True

    End Sub

    Private Sub Borrar_seguridad()

        ' Clears the security table, resets its identity, then logs the closing again with modAno,
        ' which now holds the new year.
        Try
            '
            strSeguridad = "TRUNCATE TABLE RfcSeguridad"
            ' The statement actually runs from strDatos in Actualiza_DatosRfc; this adapter
            ' command is not executed here.
            dapSeguridad.DeleteCommand = New SqlCommand(Me.strSeguridad, Me.cnnBDRFC)
            strDatos = strSeguridad
            Actualiza_DatosRfc()
            ' Inicializar_consecutivo reads strTabla, so it must be set first.
            strTabla = "DBCC CHECKIDENT(RfcSeguridad,RESEED,0)"
            '
            Inicializar_consecutivo()

            strTipo = "P"
            strActividad = "Proceso automático: Cierre anual. Se creó el " & modAno & "."
            Registra_seguridad()

            '
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            dapSeguridad.Dispose()
            Beep()
        End Try
        '
    End Sub

    Private Sub Inicializar_consecutivo()
        ' Runs whatever DBCC CHECKIDENT text the caller left in strTabla, resetting that table's
        ' identity seed.
        Try

            dapTabla.DeleteCommand = New SqlCommand(strTabla, cnnBDRFC)
            strDatos = strTabla
            Actualiza_DatosRfc()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTabla.Dispose()
        End Try
    End Sub
    Private Sub Usuarios_conectados()
        '
        Dim cnn As SqlConnection
        Dim dapUsuarios As New SqlDataAdapter
        Dim dstUsuarios As New DataSet
        cnn = New SqlConnection
        Dim strCnn As String
        Dim strQuery As String
        Dim intUsuarios As String
        strCnn = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=master"
        ' The flag starts true, so it stays true when no session is found and turns false only if
        ' the user declines or the query fails.
        Try
            'Verifica si hay usuarios conectados antes de autorizar el cierre
            bolCierreAnual = True
            ' Connecting to master keeps this check's own session out of the count for the target
            ' database.
            cnn.ConnectionString = strCnn
            cnn.Open()
            ' The database name is passed as a parameter, so quotes in it need no escaping.
            strQuery = "select spid, loginame, hostname, cmd from master..sysprocesses where db_name(dbid)=@BD"

            dapUsuarios = New SqlDataAdapter(strQuery, cnn)
            dapUsuarios.SelectCommand.Parameters.AddWithValue("@BD", modstrBDRFC & "")
            dstUsuarios = New DataSet
            dapUsuarios.Fill(dstUsuarios, "tblUsuario")
            intUsuarios = (dstUsuarios.Tables(0).Rows.Count).ToString
            ' Every row is counted, whatever the session is doing; one open session is enough to
            ' ask for confirmation.
            If CInt(intUsuarios) > 0 Then
                Respuesta = MessageBox.Show("No se debe hacer el cierre " & Chr(13) & _
                                            "Hay " & intUsuarios & " usuarios conectados " & _
                                            "Confirmar cierre...", "Status", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If Respuesta = MsgBoxResult.Yes Then
                    bolCierreAnual = True
                Else
                    bolCierreAnual = False
                End If
            End If
            '
        Catch ex As Exception
            MsgBox(ex.Message)
            ' If the check cannot run, closing is not allowed.
            bolCierreAnual = False

        Finally
            cmdDatos.Dispose()
        End Try
        dapUsuarios.Dispose()
        dstUsuarios.Dispose()
        cnn.Close()
        cnn.Dispose()
    End Sub

    Private Sub Kill_session()
    End Sub

    Private Sub Asignar_conexion()
        ' Doubling single quotes keeps each name inside its SQL literal; e.g. a'b becomes a''b.
        Dim strBDSql As String = Replace(modstrBDRFC, "'", "''")
        Dim strPathSql As String = Replace(strPath, "'", "''")

        ' The file names follow the pattern <name>_Data.mdf and <name>_Log.ldf under strPath, the
        ' same pattern Copiar_BaseDatos copies.
        strConecBD = "EXEC sp_attach_db '" & strBDSql & "', '" & strPathSql & "\" & strBDSql & "_Data.mdf', '" & strPathSql & "\" & strBDSql & "_Log.ldf'"
        ' The second argument of sp_detach_db, 'true', skips the statistics update during the
        ' detach.
        strDesconecBD = "EXEC sp_detach_db '" & strBDSql & "', 'true'"
        strServer = modSvrSql
        strCnnBD = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDRFC & ";POOLING=FALSE"
        strCnnBDm = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=master"
    End Sub
    '
    Private Sub Adjuntar_BD()
        ' Attaches whichever database strConecBD currently describes; callers choose the target by
        ' setting strConecBD first.
        cnnBD.ConnectionString = strCnnBDm
        Try

            cnnBD.Open()
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strConecBD
            cmdDatos.ExecuteNonQuery()
            '
        Catch ex As Exception
            MessageBox.Show("Error al adjuntar la Base de Datos: " & Chr(13) & ex.Message.ToString, strSistema, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolCierreAnual = False
        Finally
            cmdDatos.Dispose()
        End Try
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub

    Private Sub Separar_BD()
        ' On success it sets the flag to true, overriding earlier values, so the caller's next
        ' check sees only the detach result.
        cnnBD.ConnectionString = strCnnBDm
        Try

            cnnBD.Open()
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strDesconecBD
            cmdDatos.ExecuteNonQuery()
            bolCierreAnual = True
            '
        Catch ex As Exception
            MessageBox.Show("Error al separar la Base de Datos" & Chr(13) & ex.Message.ToString, strSistema, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolCierreAnual = False
        Finally
            cmdDatos.Dispose()
        End Try
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub
    Private Sub Copiar_BaseDatos()
        Dim objError As Exception
        ' Recomputes the next year and the new name the same way as Proceso_CierreAnual, so both
        ' always agree.
        strBDAnt = modstrBDRFC

        strNuevoAno = (Format(Val(modAno) + 1, "0000")).ToString
        strBDNva = Mid(modstrBDRFC, 1, 13) & strNuevoAno

        Select Case modCnx
            Case 0 'LOCAL
                ' Changing the current directory lets the FileCopy calls below use bare file
                ' names.
                ChDir(modPathBD & "\" & "Rfc")
                strPathBDNueva = strPath & "\" & strBDNva & "_Data.MDF"
            Case 1 'RED
                ChDir("\\" & modNomSvrSql & "\" & "c\SierraBD\Rfc")
                strPathBDNueva = "\\" & modNomSvrSql & "\" & "c\SierraBD\Rfc\" & strBDNva & "_Data.MDF"
        End Select

        'Verifica que no se haya hecho el cierre anual, si ese es el caso da aviso y se cancela el proceso
        If Dir(strPathBDNueva) <> "" Then
            MessageBox.Show("El cierre ya fué realizado " & Chr(13) & _
                        "La Base de Datos " & strBDNva & ", ya existe", "Proceso no autorizado... ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolCierreAnual = False
            Exit Sub
        End If

        Try

            'Copia archivo de datos
            FileCopy(strBDAnt & "_Data.MDF", strBDNva & "_Data.MDF")
            'Copia archivo de log
            FileCopy(strBDAnt & "_Log.LDF", strBDNva & "_Log.LDF")
            ' From here on, every helper that reads modstrBDRFC, modAno or modstrcnnBDRFC targets
            ' the new year's database.
            modstrBDRFC = strBDNva
            modAno = strNuevoAno
            modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDRFC & ";POOLING=FALSE"
            bolCierreAnual = True
        Catch objError
            MessageBox.Show(objError.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolCierreAnual = False
        End Try
    End Sub


    Private Sub Grabar_VectorAnos()
        Try
            ' The UPDATE has no WHERE clause, so it sets the vector on every row of SegAnos.
            strAnos = "UPDATE SegAnos SET SegAnos_VectorAnos = " & PreparaStr(strVectorAnos.ToString)

            dapAnos.UpdateCommand = New SqlCommand(Me.strAnos, Me.cnnBDSEG)
            strDatos = strAnos
            Actualiza_Datos()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapAnos.Dispose()
        End Try
    End Sub
    Private Sub Borrar_TablaCardex()
        ' Truncates the table and then resets its identity seed; the FgCaj and EnvMail routines
        ' follow the same pattern.
        pbar1.PerformStep()
        Try
            strCardex = "TRUNCATE TABLE RfcCardex"
            dapCardex.DeleteCommand = New SqlCommand(Me.strCardex, Me.cnnBDRFC)
            strDatos = strCardex
            Actualiza_DatosRfc()
            strTabla = "DBCC CHECKIDENT(RfcCardex,RESEED,0)"
            Inicializar_consecutivo()
            '
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCardex.Dispose()
        End Try
    End Sub

    Private Sub Borrar_TablaFacturas()
        ' Only truncates; no identity reseed follows for this table.
        pbar1.PerformStep()
        Try
            'Borra tabla de facturas
            strFacturas = "TRUNCATE TABLE RfcFacturas"
            dapFacturas.DeleteCommand = New SqlCommand(Me.strFacturas, Me.cnnBDRFC)
            strDatos = strFacturas
            Actualiza_DatosRfc()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapFacturas.Dispose()
        End Try

    End Sub

    Private Sub Borrar_TablaRecibos()
        pbar1.PerformStep()
        ' Two tables are cleared, each in its own Try, so a failure on the first still lets the
        ' second run.
        Try
            'Borra tblDocPag (pagos)
            strFacturas = "TRUNCATE TABLE RfcDocPag"
            dapFacturas.DeleteCommand = New SqlCommand(Me.strFacturas, Me.cnnBDRFC)
            strDatos = strFacturas
            Actualiza_DatosRfc()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapFacturas.Dispose()
        End Try

        'Borra tblCdxPag (pagos)
        Try
            strFacturas = "TRUNCATE TABLE RfcCdxPag"
            dapFacturas.DeleteCommand = New SqlCommand(Me.strFacturas, Me.cnnBDRFC)
            strDatos = strFacturas
            Actualiza_DatosRfc()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapFacturas.Dispose()
        End Try
    End Sub

    '
    Private Sub Borrar_EnvMail()
        ' Clears the send table and resets its identity, without a progress step.
        Try
            strFacturas = "TRUNCATE TABLE RfcEnv"
            dapFacturas.DeleteCommand = New SqlCommand(Me.strFacturas, Me.cnnBDRFC)
            strDatos = strFacturas
            Actualiza_DatosRfc()
            strTabla = "DBCC CHECKIDENT(RfcEnv,RESEED,0)"
            Inicializar_consecutivo()
            '
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapFacturas.Dispose()
        End Try

    End Sub

    Private Sub Modificar_periodo()
        pbar1.PerformStep()
        Try
            'Modifica el período
            strParametros = "UPDATE RfcParametros " & _
                "SET RfcParametros_PeriodoMes = " & PreparaStr("01") & " ,RfcParametros_PeriodoAno = " & PreparaStr(modAno) & _
                " WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClaveParametros.ToString)
            dapParametros.UpdateCommand = New SqlCommand(Me.strParametros, Me.cnnBDRFC)
            strDatos = strParametros
            Actualiza_DatosRfc()
        Catch ex As Exception
            MessageBox.Show("Error al modificar período: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapParametros.Dispose()
        End Try
    End Sub
    '
    '
    Private Sub Actualiza_Datos()
        ' Runs strDatos on the security database and sets the flag from the outcome, so the flag
        ' reflects only this statement.
        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG
            cnnBDSEG.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDSEG)
            cmdDatos.ExecuteNonQuery()
            bolCierreAnual = True
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolCierreAnual = False
        Finally
            cmdDatos.Dispose()
            cnnBDSEG.Close()
            cnnBDSEG.Dispose()
        End Try
    End Sub
    '
    Private Sub Actualiza_Datos2()
        Try
            ' Same as Actualiza_DatosRfc except that it leaves bolCierreAnual unchanged, so a
            ' failed shrink does not mark the closing as aborted.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    '
    Private Sub Actualiza_DatosRfc()
        Try
            ' Each call opens a new session and sets the flag to its own outcome, so a later
            ' success overwrites an earlier failure.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
            bolCierreAnual = True
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolCierreAnual = False
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    '
    Private Function PreparaStr(ByVal strValor As String) As String
        ' A blank value becomes SQL NULL; anything else is trimmed, its quotes doubled, and
        ' wrapped in quotes; e.g. " a'b " becomes 'a''b'.
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If
    End Function
    'Carga los parámetros para las imágenes: Logos, etc.
    Private Sub Carga_ParametrosImagenes()
        modLogoChico = modPathImag & "\" & "Sierra1x.png"
        modLogoGrande = modPathImag & "\" & "Sierra1.png"
        modLogoSolo = modPathImag & "\" & "Sierra6.jpg"
        modLogoSierra = modPathImag & "\" & "Sierra4.jpg"
    End Sub
    '
    Private Sub Parametros_ProgressBar()
        ' Resets the bar to 0 with a step of 1, so each PerformStep advances one unit up to
        ' intMax.
        pbar1.Visible = True
        'Establece los valores mínimo
        'y máximo
        pbar1.Minimum = 0
        pbar1.Maximum = intMax
        'Establece el valor inicial del ProgressBar
        pbar1.Value = 0
        'Establece el valor de los incrementos
        'que se realizarán con cada llamada al
        'método PerformStep
        pbar1.Step = 1
    End Sub
    Private Sub Borrar_TablaFgCaj()
        ' Uses the Cardex adapter and string; the statement still runs through strDatos.
        pbar1.PerformStep()
        Try
            strCardex = "TRUNCATE TABLE RfcFgCaj"
            dapCardex.DeleteCommand = New SqlCommand(Me.strCardex, Me.cnnBDRFC)
            strDatos = strCardex
            Actualiza_DatosRfc()
            strTabla = "DBCC CHECKIDENT(RfcFgCaj,RESEED,0)"
            Inicializar_consecutivo()
            '
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCardex.Dispose()
        End Try
    End Sub
    '
    Private Sub InfoToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripButton1.Click
        '
        Try
            ' Errors opening the information dialog are ignored.
            Dim frmRfc_InformacionNew As New frmRfc_Informacion
            frmRfc_InformacionNew.ShowDialog()
            frmRfc_InformacionNew.Dispose()
        Catch ex As Exception
        End Try
        '
    End Sub
    '
    Private Sub IniciarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IniciarToolStripButton.Click
        ' The default button is No, so pressing Enter does not start the closing.
        Respuesta = MessageBox.Show("Desea hacer el Cierra Anual?" & Chr(13) & _
                                    "Se recomienda tener un respaldo.", "Confirmar proceso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

        If Respuesta = MsgBoxResult.Yes Then
            ' Set to true before the run so that each step's result decides the final value.
            bolCierreAnual = True
            intMax = 8
            Parametros_ProgressBar()

            Proceso_CierreAnual()
            ' The bar is disposed after one run and the button disabled, so the closing cannot be
            ' started twice from this form.
            pbar1.Dispose()
            IniciarToolStripButton.Enabled = False

            If bolCierreAnual = False Then
                lblFinProceso.Text = "Proceso abortado."
                ' mCieAnu tells other code whether the closing finished: 1 on success, when the
                ' form closes, and 0 on abort, when it stays open with the message.
                mCieAnu = 0
            Else
                mCieAnu = 1
                Me.Close()
            End If

        End If
    End Sub
End Class
