' Handles the main menu form's closing, reads the user's option vector and a year vector from the
' security database, checks this PC's license against network card addresses, and enables or
' disables menu items from the option vector. The methods share form-level fields: one connection,
' one command and one reader are reused by both database reads, and the loop counter intI is
' shared by the license and option loops. Leer_Opciones must run before Autoriza_Opciones, because
' the menu is enabled from the strVectorOpciones value that Leer_Opciones leaves behind.
' Leer_Opciones also copies that vector to modOpciones for use elsewhere.
Imports System.Convert
Imports System.Data.SqlClient
Partial Public Class FrmRfc_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leer_mLicPc calls this first. After the call it compares slots 1 to 10 of modLicMacAdr with
    ''' mLicPc.
    ''' </summary>
    Private claLicMacAdr As claseMacAdr                             'Licencia MacAdr
    ''' <summary>
    ''' Used only as a second pass in Leer_mLicPc, when the first pass finds no match and strVerSO
    ''' compares at or above "6".
    ''' </summary>
    Private claLicMacAdrVista As claseMacAdrVista                   'Licencia MacAdrVista

    Private strOpciones As String                                   'Leer opciones
    Private strNombre As String                                     'Leer opciones
    Private strVectorOpciones As String                             'Leer opciones
    ''' <summary>
    ''' Both Leer_VectorAnos and Leer_Opciones set its connection string, open it, and then close
    ''' and dispose it in their Finally blocks.
    ''' </summary>
    Private cnnBDSEG As SqlClient.SqlConnection                     'Leer opciones
    Private darTemp As SqlClient.SqlDataReader
    Private strAnos As String                                       'Leer VectorAnos
    Private strClaveAnos As String                                  'Leer VectorAnos
    Private cmdDatos As SqlClient.SqlCommand                        'Leer VectorAnos
    Private bolExisteRegistro As Boolean                            'Leer VectorAnos
    Private strVectorAnos As String                                 'Leer VectorAnos
    Private strUsuarioSistema As String                             'Leer Opciones
    ''' <summary>
    ''' Shared loop counter used by both Leer_mLicPc and Leer_Opciones, so neither method relies on
    ''' its value after returning.
    ''' </summary>
    Private intI As Integer                                         'Leer opciones
    Private intOpc As Integer                                       'Leer opciones
    ''' <summary>
    ''' Upper bound of the digit sum in Leer_Opciones. It is not assigned in these methods, so it
    ''' must be set before Leer_Opciones runs.
    ''' </summary>
    Private intMaxOpc As Integer                                    'Leer opciones
    Private BolExisteLicPc As Boolean                               'Leer opciones
    Private strVerSO As String                                      'Leer opciones
    ''' <summary>
    ''' Holds "Si" or "No". It is appended to the exit activity text, for example "Salida  -
    ''' CS:Si".
    ''' </summary>
    Private strSiNo As String                                       'Leer opciones

    Private Sub Usuarios_conectados()

    End Sub

    Private Sub FrmRfc_MenuPrincipal_Closed(ByVal sender As Object, _
                    ByVal e As System.EventArgs) Handles Me.Closed

        ' Closed from its own Load (a refused check), the form still finishes being created: with
        ' no menu left it has none to attach to its destroyed window.
        Me.Menu = Nothing
        ' The wait cursor stays up while the close-session dialog runs modally. The dialog is
        ' disposed before the cursor is restored.
        Cursor.Current = Cursors.WaitCursor
        Dim frm_CerrarSesion As New frmRfc_CerrarSesion
        frm_CerrarSesion.ShowDialog()
        frm_CerrarSesion.Dispose()
        Cursor.Current = Cursors.Default

        ' Defaults to "No". It becomes "Si" only when mCerSes is 1.
        strSiNo = "No"

        'Borra archivo User.dat de cada estacion
        If mCerSes = 1 Then
            Try
                ' Mid(CurDir(), 1, 2) keeps the drive letter and colon, so a current folder of
                ' C:\Apps gives C:\SierraDocs\User.dat. Any failure, such as a missing file, is
                ' swallowed.
                Kill(Mid(CurDir(), 1, 2) + "\SierraDocs\User.dat")
            Catch excep As Exception

            End Try
            ' Set after the Try block, so "Si" is recorded even when the delete failed.
            strSiNo = "Si"
        End If

        'Registro de la opcion
        If modAccesoAutorizado = True Then
            ' The shared strTipo and strActividad are filled in before Registra_seguridad is
            ' called, and only when modAccesoAutorizado is True.
            strTipo = "S"
            strActividad = "Salida  -  CS:" + strSiNo
            Registra_seguridad()
        End If

        Me.Visible = False

        ' Beeps only when mMet is 0.
        If mMet = 0 Then
            Beep()
        End If

    End Sub

    Private Sub mnuAltasClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuAltasCiudades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuAltasConceptos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuAltasIvas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuFacturar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Proceso_facturar()

        Cursor.Current = Cursors.WaitCursor

        ' Character 11 of mVecRfc selects the invoice mode. "1" gives 0, and any other character
        ' gives 1, including an empty result when mVecRfc is shorter than 11 characters. mStaFac
        ' is set before the invoice dialog opens.
        If Mid(mVecRfc, 11, 1) = "1" Then
            mStaFac = 0   '0-Standard
        Else
            mStaFac = 1   '1-Sin montos
        End If

        Dim frmFacStandard As New frmRfc_FacturaStandard
        frmFacStandard.ShowDialog()
        frmFacStandard.Dispose()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub mnuReportesCatalogosClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuReportesCatalogosCiudades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuReportesCatalogosConceptos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuReportesCatalogosIvas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuReportesFacturasReimprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuReportesFacturasDetalle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuReportesFacturasResumen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuReportesFacturasAnual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuMantenimientoParametros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuMantenimientoCierreAnual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuMantenimientoPeriodo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuCancelarFacturas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuConsultarSeguridad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuBorrarSeguridad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuDatGrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuAltFol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuInfMenCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuValCfd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuSolFol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuManReEnv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuCorEnc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuExpFac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuAcercaDe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Leer_VectorAnos()
        Try
            'Lee abriendo y cerrando la base
            cnnBDSEG.ConnectionString = modstrCnnBDSEG + ";Connect Timeout=5"
            cnnBDSEG.Open()
            strAnos = "SELECT * FROM SegAnos WHERE SegAnos_Clave = @Clave"
            cmdDatos = New SqlClient.SqlCommand(strAnos, cnnBDSEG)
            ' A blank strClaveAnos becomes DBNull. Under SQL Server's default null comparison, "=
            ' NULL" matches no row, so the "No existe" branch is taken.
            cmdDatos.Parameters.AddWithValue("@Clave", ValorParametro(strClaveAnos.ToString()))
            darTemp = cmdDatos.ExecuteReader()

            If darTemp.HasRows = True Then
                ' Only the first matching row is read. Its second column (index 1) becomes the
                ' year vector and is copied to modVectorAnos.
                If darTemp.Read() Then
                    strVectorAnos = darTemp.GetString(1)
                    modVectorAnos = strVectorAnos
                Else
                    MessageBox.Show("Error al leer registro: " + Err.Number.ToString + " " + Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show("No existe: " + Err.Number.ToString + " " + Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch excep As System.Exception
            MessageBox.Show("Error al leer registro: " + Err.Number.ToString + " " + Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Cleanup runs on every path: the command is disposed, the reader is closed if one was
            ' created, and the shared connection is closed and disposed.
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
            If darTemp IsNot Nothing Then darTemp.Close()
            cnnBDSEG.Close()
            cnnBDSEG.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds an SQL literal. Blank or whitespace-only input gives the unquoted NULL, and any other
    ''' input has single quotes doubled and is then trimmed and wrapped, so "O'Neil " becomes
    ''' 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Regresa valor para insert, si es vacio Null
        PreparaStr = ""
        If strValor.Trim() = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim() & "'"
        End If
    End Function

    ''' <summary>
    ''' Prepares a command parameter value. Blank or whitespace-only input gives DBNull.Value, and
    ''' any other input is returned trimmed, so " ABC " becomes "ABC".
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        'Regresa valor para parametro, si es vacio Null
        If strValor.Trim() = "" Then
            Return DBNull.Value
        End If
        Return strValor.Trim()
    End Function

    Private Sub Carga_ParametrosImagenes()
        'Logos y/o Imagenes 
        modLogoChico = modPathImag + "\Sierra1x.png"
        modLogoGrande = modPathImag + "\Sierra1.png"
        modLogoSolo = modPathImag + "\Sierra6.jpg"
        modLogoSierra = modPathImag + "\Sierra4.jpg"
        modSierraNet = modPathImag + "\SierraNet.png"
    End Sub

    Private Sub Leer_mLicPc()
        ' Starts as False, so only a matching address or the modCnx = 1 branch sets it to True.
        BolExisteLicPc = False

        If modCnx <> 1 Then

            'Licencia MacAdr
            claLicMacAdr.Licencia_MacAdr()

            'De la PC, busca tarjeta correcta
            For intI = 1 To 10
                ' The first match sets the flag and leaves the method, which skips the second pass
                ' entirely.
                If modLicMacAdr(intI) = mLicPc Then
                    BolExisteLicPc = True
                    Exit Sub
                End If
            Next

            'si no encuentra y es vista, busca de nuevo
            If strVerSO >= "6" Then

                'Licencia MacAdr
                claLicMacAdrVista.Licencia_MacAdrVista()

                'De la PC, busca tarjeta correcta
                For intI = 1 To 10
                    ' Same ten-slot search after the second routine has run. A match exits only
                    ' the loop, and the method then ends.
                    If modLicMacAdr(intI) = mLicPc Then
                        BolExisteLicPc = True
                        Exit For
                    End If
                Next
            End If

        Else
            'Si es servidor web, siempre es válida
            BolExisteLicPc = True

        End If

    End Sub ' Leer_mLicPc

    ''' <summary>
    ''' Loads the signed-in user's name and option vector from SegOpciones and counts the enabled
    ''' options. It then leaves a vector of at least usable form in strVectorOpciones and
    ''' modOpciones.
    ''' </summary>
    Private Sub Leer_Opciones()

        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG + ";Connect Timeout=5"
            cnnBDSEG.Open()
            strOpciones = "SELECT * FROM SegOpciones WHERE SegOpciones_ClaveUsuarioSistema = @Usuario"
            cmdDatos = New SqlClient.SqlCommand(strOpciones, cnnBDSEG)
            ' The user key passes through ValorParametro, so a blank strUsuarioSistema queries
            ' with DBNull. A Nothing value throws inside the Try block and is reported by the
            ' Catch block.
            cmdDatos.Parameters.AddWithValue("@Usuario", ValorParametro(strUsuarioSistema.ToString()))

            'Leer renglones
            darTemp = cmdDatos.ExecuteReader()

            If darTemp.HasRows = True Then
                If darTemp.Read() Then
                    ' Column index 1 is read as the name and column index 2 as the option vector.
                    ' GetString throws on a database null, which the Catch block shows as a
                    ' message.
                    strNombre = darTemp.GetString(1).Trim()
                    strVectorOpciones = darTemp.GetString(2)

                    'Sumar opciones
                    intOpc = 0
                    For intI = 1 To intMaxOpc
                        ' Adds the numeric value of each character from 1 to intMaxOpc. For
                        ' example, a vector "1011" with intMaxOpc 4 gives 3, and positions past
                        ' the end of the string add Val("") = 0.
                        intOpc = intOpc + Val(Mid(strVectorOpciones, intI, 1))
                    Next
                Else
                    MessageBox.Show("Error al leer registro: " + Err.Number.ToString + " " + Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            Else
                ' With no row, only the count is reset. strNombre keeps whatever value it already
                ' held.
                intOpc = 0
            End If

        Catch excep As System.Exception
            MessageBox.Show(excep.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
            If darTemp IsNot Nothing Then darTemp.Close()
            cnnBDSEG.Close()
            cnnBDSEG.Dispose()
        End Try

        ' This test is also True when strNombre is Nothing. A missing user then gets a vector of
        ' 100 "0" characters, which disables every menu item in Autoriza_Opciones.
        If strNombre = "" Then
            'No existe
            bolExisteRegistro = False
            strVectorOpciones = StrDup(100, "0")
        Else
            'Existe y puede problemas si tiene vector vacio
            bolExisteRegistro = True
            ' An existing user with an empty vector also gets 100 zeros, so later Mid lookups find
            ' "0" rather than an empty string.
            If strVectorOpciones = "" Then
                strVectorOpciones = StrDup(100, "0")
            End If
        End If

        modOpciones = strVectorOpciones

    End Sub ' Leer Opciones del usuario 

    Private Sub Autoriza_Opciones()

        ' Positions 1 to 28 of the option vector each control exactly one menu item. Only the
        ' character "1" enables the item, and any other character, or a position past the end of
        ' the string, disables it. For example, "10" enables client entry and disables city entry.
        If Mid(strVectorOpciones, 1, 1) = "1" Then
            AltClientesToolStripMenuItem.Enabled = True
        Else
            AltClientesToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 2, 1) = "1" Then
            AltCiudadesToolStripMenuItem.Enabled = True
        Else
            AltCiudadesToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 3, 1) = "1" Then
            AltConceptosToolStripMenuItem.Enabled = True
        Else
            AltConceptosToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 4, 1) = "1" Then
            AltIvasToolStripMenuItem.Enabled = True
        Else
            AltIvasToolStripMenuItem.Enabled = False
        End If

        ' Position 5 controls the invoicing entry. Positions 6 to 13 control the catalog and
        ' invoice reports, with position 11 mapped to the detail report.
        If Mid(strVectorOpciones, 5, 1) = "1" Then
            AltFacturarToolStripMenuItem.Enabled = True
        Else
            AltFacturarToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 6, 1) = "1" Then
            RepClientesToolStripMenuItem1.Enabled = True
        Else
            RepClientesToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 7, 1) = "1" Then
            RepCiudadesToolStripMenuItem1.Enabled = True
        Else
            RepCiudadesToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 8, 1) = "1" Then
            RepConceptosToolStripMenuItem1.Enabled = True
        Else
            RepConceptosToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 9, 1) = "1" Then
            RepIvasToolStripMenuItem1.Enabled = True
        Else
            RepIvasToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 10, 1) = "1" Then
            RepReimprimirToolStripMenuItem.Enabled = True
        Else
            RepReimprimirToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 11, 1) = "1" Then
            RepDetalleToolStripMenuItem.Enabled = True
        Else
            RepDetalleToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 12, 1) = "1" Then
            RepResumenToolStripMenuItem.Enabled = True
        Else
            RepResumenToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 13, 1) = "1" Then
            RepAnualToolStripMenuItem.Enabled = True
        Else
            RepAnualToolStripMenuItem.Enabled = False
        End If

        ' Positions 14 to 26 control the maintenance items, in the order the checks appear.
        ' Position 23 is the SMTP setup and position 26 is the sent-mail query, which comes after
        ' the export at position 25.
        If Mid(strVectorOpciones, 14, 1) = "1" Then
            ManParámetrosToolStripMenuItem.Enabled = True
        Else
            ManParámetrosToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 15, 1) = "1" Then
            ManCierreAnualToolStripMenuItem.Enabled = True
        Else
            ManCierreAnualToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 16, 1) = "1" Then
            ManPeriodoToolStripMenuItem.Enabled = True
        Else
            ManPeriodoToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 17, 1) = "1" Then
            ManCancelarFacturasToolStripMenuItem.Enabled = True
        Else
            ManCancelarFacturasToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 18, 1) = "1" Then
            ManDatosGeneralesPToolStripMenuItem.Enabled = True
        Else
            ManDatosGeneralesPToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 19, 1) = "1" Then
            AManAltaDeFoliosToolStripMenuItem.Enabled = True
        Else
            AManAltaDeFoliosToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 20, 1) = "1" Then
            ManInformeMensualDeComprobantesEmitidosToolStripMenuItem.Enabled = True
        Else
            ManInformeMensualDeComprobantesEmitidosToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 21, 1) = "1" Then
            ManValidarComprobanteFiscalDigitalSATToolStripMenuItem.Enabled = True
        Else
            ManValidarComprobanteFiscalDigitalSATToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 22, 1) = "1" Then
            ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem.Enabled = True
        Else
            ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 23, 1) = "1" Then
            ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem.Enabled = True
        Else
            ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 24, 1) = "1" Then
            ManReenviarDocumentosAClientesToolStripMenuItem.Enabled = True
        Else
            ManReenviarDocumentosAClientesToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 25, 1) = "1" Then
            ManExportarPólizaDeFacturaciónToolStripMenuItem.Enabled = True
        Else
            ManExportarPólizaDeFacturaciónToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 26, 1) = "1" Then
            ManConsultarCorreosEnviadosToolStripMenuItem.Enabled = True
        Else
            ManConsultarCorreosEnviadosToolStripMenuItem.Enabled = False
        End If

        ' The last two positions, 27 and 28, control querying and deleting the security log.
        ' Characters beyond position 28 enable nothing here.
        If Mid(strVectorOpciones, 27, 1) = "1" Then
            ManConsultarSeguridadToolStripMenuItem.Enabled = True
        Else
            ManConsultarSeguridadToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 28, 1) = "1" Then
            ManBorrarSeguridadToolStripMenuItem.Enabled = True
        Else
            ManBorrarSeguridadToolStripMenuItem.Enabled = False
        End If

    End Sub

End Class
