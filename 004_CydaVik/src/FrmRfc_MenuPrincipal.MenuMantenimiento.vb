' Handles the main form's menu items for security, maintenance, reprinting, email, accounting,
' period, calculator and manuals. Most handlers follow one pattern: set the wait cursor, open a
' dialog modally, dispose it, then restore the default cursor. Several handlers also share
' module-level state with the dialogs they open. The general-data handler refreshes the branch
' labels from the shared branch variables. The reprint handler holds mSta at "1" only while its
' dialog is open. The manual handlers set modManualSis and modPathMan before calling claManUsu.
' Two items open fixed web pages instead of dialogs.
Imports System.Data.SqlClient 'libreria sql
Imports System.Security.Cryptography 'libreria de seguridad
Imports System.IO 'libreria de archivos
Imports System.Text 'libreria de textos
Partial Public Class FrmRfc_MenuPrincipal

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region
#Region "Variables"
    ''' <summary>
    ''' Both manual handlers call Proc_ManualUsuario on this field right after setting modManualSis
    ''' and modPathMan.
    ''' </summary>
    Private claManUsu As claseManualUsuario
    ''' <summary>
    ''' Rebuilt on every calculator click, so changes to strPF or strDirUti are picked up the next
    ''' time.
    ''' </summary>
    Private strPathCalc As String
#End Region
#Region "Menu Seguridad"
    Private Sub ManBorrarSeguridadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManBorrarSeguridadToolStripMenuItem.Click
        ' The wait cursor covers the dialog's construction and load, and the default cursor comes
        ' back only after the dialog is closed and disposed.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim Forma As New frmSeg_BorrarSeguridad
        Forma.ShowDialog()
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so Dispose is
        ' called here to release its window and controls.
        Forma.Dispose()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region
#Region "Menu Mantenimiento"
    Private Sub ManDatosGeneralesPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManDatosGeneralesPToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim Forma As New frmRfc_ManDatGrl
        Forma.ShowDialog()
        Forma.Dispose()
        ' Only in this mode are the branch values re-read after the dialog closes, so mFeSer,
        ' mInstPdv and the three header labels match the branch in mStrRfcSuc at that time.
        If mBolCedisRfc = True Then
            Dim DtsSuc As New DatosSucursal
            ' The object created on the line above is replaced by the one LeerSerieDeSucursal
            ' returns, and its Serie and InstanciaPdv are copied into the shared variables.
            DtsSuc = LeerSerieDeSucursal(mStrRfcSuc)
            mFeSer = DtsSuc.Serie
            mInstPdv = DtsSuc.InstanciaPdv
            ' For a branch "01" whose Descripcion is "Centro", the label reads "Sucursal - 01
            ' Centro".
            Me.LblSuc.Text = "Sucursal - " + mStrRfcSuc + " " + DtsSuc.Descripcion
            LblSuc.Visible = True
            Me.LblSer.Text = "Serie - " + mFeSer
            LblSer.Visible = True
            LblPdv.Text = "BdPdv - " + mInstPdv
            LblPdv.Visible = True
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub AManAltaDeFoliosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AManAltaDeFoliosToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim Forma As New frmRfc_ManAltaFolios
        Forma.ShowDialog()
        Forma.Dispose()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region
#Region "Menu Proceso"
    Private Sub ManInformeMensualDeComprobantesEmitidosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManInformeMensualDeComprobantesEmitidosToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim Forma As New frmRfc_FacturasReimprime
        ' mSta and modTip are set before ShowDialog so the reprint dialog can read them while it
        ' is open.
        mSta = "1"
        modTip = 0
        Forma.ShowDialog()
        Forma.Dispose()
        ' mSta goes back to "0" once the dialog closes, so it is "1" only for the life of this
        ' dialog.
        mSta = "0"
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

#End Region
#Region "Menu SAT"
    Private Sub ManValidarComprobanteFiscalDigitalSATToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManValidarComprobanteFiscalDigitalSATToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Process.Start with a web address hands it to the system's default browser, and no window
        ' of this application opens, so the cursor is reset at once.
        System.Diagnostics.Process.Start("https://www.consulta.sat.gob.mx/SICOFI_WEB/ModuloECFD_Plus/ValidadorComprobantes/Validador.html")
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Diagnostics.Process.Start("https://www.consulta.sat.gob.mx/SICOFI_WEB/moduloECFD_Plus/acceso.asp")
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region
#Region "Menu Email"
    Private Sub ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim Forma As New frmRfc_ManEmail
        Forma.ShowDialog()
        Forma.Dispose()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub ManReenviarDocumentosAClientesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManReenviarDocumentosAClientesToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim Forma As New frmRfc_ManEmail2
        Forma.ShowDialog()
        Forma.Dispose()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub ManConsultarCorreosEnviadosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManConsultarCorreosEnviadosToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim Forma As New frmRfc_ConEnv
        Forma.ShowDialog()
        Forma.Dispose()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region
#Region "Menu Contabiliad"
    Private Sub ManExportarPólizaDeFacturaciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManExportarPólizaDeFacturaciónToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim Forma As New frmRfc_ManExpFac
        Forma.ShowDialog()
        Forma.Dispose()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region
#Region "Menu Acerca De"
    Private Sub ACercaDeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ACercaDeToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim Forma As New frmRfc_AcercaDe
        Forma.ShowDialog()
        Forma.Dispose()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region
#Region "Menu Periodo"
    Private Sub PeríodoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PeríodoToolStripMenuItem1.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim Forma As New frmRfc_ManPeriodo
        Forma.ShowDialog()
        Forma.Dispose()
        ' Nombre_Mes runs before the label is set, because the label reads modNomMes, which may
        ' reflect the period just chosen in the dialog.
        Nombre_Mes()
        Me.lblNomMes.Text = modNomMes
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region
#Region "Menu Calculadora"
    Private Sub CalculadoraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculadoraToolStripMenuItem.Click
        ' No separator is inserted between the parts, so strPF and strDirUti must carry their own
        ' trailing backslashes; for example "C:\App\" and "Util\" give "C:\App\Util\Calc.exe".
        strPathCalc = strPF & strDirUti & "Calc.exe"
        Try
            System.Diagnostics.Process.Start(strPathCalc)
        Catch ex As Exception
            ' A missing or unstartable executable is reported in a message box instead of ending
            ' the application; this handler never changes the cursor.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region "Menu Manuales"
    Private Sub ManualDeoperaciónToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ManualDeoperaciónToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The file name and folder set here are the values Proc_ManualUsuario is called with; they
        ' are shared variables, so they stay set after the handler ends.
        modManualSis = "Man_FacturacionRfc.pdf"
        modPathMan = "/SierraDocumentacion/Sierra/Manuales/Software/Ventas/"
        ' Any error while opening the manual is shown to the user, and the cursor is still restored
        ' afterwards.
        Try
            claManUsu.Proc_ManualUsuario()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub ManualDeactualizacionesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ManualDeactualizacionesToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Same flow as the operation manual, but with the updates document and its folder.
        modManualSis = "Act_FacturacionRfc.pdf"
        modPathMan = "/SierraDocumentacion/Sierra/Actualizaciones/Ventas/"
        Try
            claManUsu.Proc_ManualUsuario()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region
End Class
