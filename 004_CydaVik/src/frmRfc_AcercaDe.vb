''' <summary>
''' Acerca de: nombre del sistema, versión del programa, licencia y empresa con que se trabaja.
''' </summary>
Public Class frmRfc_AcercaDe

    Private Sub frmRfc_AcercaDe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = "Versión " & My.Application.Info.Version.ToString & "  (" & modVersionSoftware & ")"
        lblLicencia.Text = "Licencia: " & modClaveLicencia
        lblEmpresa.Text = modNombreEmpresa

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        ' Sin logo el formulario abre con su icono propio.
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Me.Close()
    End Sub

End Class
