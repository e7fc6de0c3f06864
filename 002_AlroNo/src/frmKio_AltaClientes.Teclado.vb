' Keeps the customer-registration form's helper logic: a lookup that only reports whether an IVA
' key exists, opening and closing an on-screen keyboard, and live filtering of the city grid. The
' lookup sets the shared bolExiste flag for other code to read. Typing in txtNombre rebuilds the
' davCiudades row filter and rebinds the grid. The close button shuts the keyboard before closing
' the form.
#Region " Options "

Option Explicit On
Option Strict Off

#End Region

#Region " Imports "

Imports System.Data.SqlClient
Imports System.Management
#End Region

Partial Public Class frmKio_AltaClientes
    Inherits System.Windows.Forms.Form

    ' RFC COMPARTIDA '


    ' -----------------------------------------------------------------------------
    ' STRING PARA FILTAR LA INFO POR NOMBRE '
    ' -----------------------------------------------------------------------------

#Region " Leer IVA "

    Private Sub Leer_Iva2()
        ' The flag is reset before the query, so any failure below leaves it False.
        bolExiste = False ' indica que el registro no existe'

        Try
            bolExisteRegistro = False
            ' Set on every call, because the finally block closes and disposes this shared
            ' connection.
            cnnBDRFCIva.ConnectionString = modstrcnnBDRFC
            cnnBDRFCIva.Open()

            strIvax = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = @ClaveIva"

            cmdIva = New SqlCommand(strIvax, cnnBDRFCIva)
            cmdIva.Parameters.AddWithValue("@ClaveIva", mTabIva)
            dapIva.SelectCommand = New SqlCommand(strIvax, cnnBDRFCIva)
            dapIva.SelectCommand.Parameters.AddWithValue("@ClaveIva", mTabIva)

            darIva = cmdIva.ExecuteReader

            ' Only whether a row matching mTabIva exists is recorded; no column values are read.
            If darIva.HasRows Then
                If darIva.Read Then
                    bolExiste = True

                End If
            End If

        Catch exc As Exception
            ' On error the message is shown and bolExiste stays False.
            MessageBox.Show(exc.Message.ToString())

        Finally
            'liberamos los objetos
            If cmdIva IsNot Nothing Then cmdIva.Dispose()
            dapIva.Dispose()
            If darIva IsNot Nothing Then darIva.Close()
            cnnBDRFCIva.Close()
            cnnBDRFCIva.Dispose()
        End Try

    End Sub

#End Region

#Region " Cerrar Teclado "

    Private Sub btnTeclado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTeclado.Click
        ' Version "6" and above uses the system Osk keyboard; lower versions use FreeVK.
        If strVerSO >= "6" Then
            System.Diagnostics.Process.Start("c:\Windows\System32\Osk.exe")
        Else
            System.Diagnostics.Process.Start("c:\Windows\System32\FreeVK.exe")
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click

        ' The keyboard process is shut first so it does not outlive the form.
        Cerrar_Teclado()

        Me.Close()
    End Sub

    Private Sub Cerrar_Teclado()

        Try
            If strVerSO >= "6" Then

                Dim targetProcess() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("Osk")

                ' Only the first matching process is handled. If none is running, indexing the
                ' empty array throws, and the empty Catch ignores it.
                targetProcess(0).CloseMainWindow()

                'Si fallo al cerrarse.'
                If targetProcess(0).HasExited = False Then
                    targetProcess(0).Kill()
                    targetProcess(0).Close()
                End If
            Else
                Dim targetProcess() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("FreeVK")

                targetProcess(0).CloseMainWindow()

                'Si fallo al cerrarse.'
                If targetProcess(0).HasExited = False Then
                    targetProcess(0).Kill()
                    targetProcess(0).Close()
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        Procesa_grid()
    End Sub

    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        Me.grdCiudades.DataSource = Me.davCiudades
        ' The first row is selected only when the filtered view has a current row.
        If Me.grdCiudades.CurrentRowIndex <> -1 Then
            Me.grdCiudades.Select(0)
        End If
        Me.lblReg.Text = davCiudades.Count.ToString
    End Sub

    Private Sub Ejecuta_Proceso()
        ' The trailing * makes this a prefix match: typing "San" keeps cities whose name begins
        ' with "San".
        strFilNombre = "(RfcCiudades_NombreCiudad LIKE " & PreparaStr(EscapaLike(txtNombre.Text) + "*") & ")"

        strFiltro = strFilNombre
        davCiudades.RowFilter = strFiltro
    End Sub

End Class
