Imports Xunit
Imports AlroNo

''' <summary>
''' The touch kiosk's confirm step (frmKio_2ExhibeRfc): Continuar leads to the e-mail step and from
''' there to scanning the ticket (frmKio_3Escanear); cancelling there (mPan 0) unwinds back.
''' </summary>
Public Class Kio2ExhibeRfcTests

    <Fact>
    Public Sub Continuar_PideCorreoYLlevaAEscanear_CancelarRegresa()
        Module1.modAccesoAutorizado = True
        Module1.modNombreEmpresa = "EMPRESA DE PRUEBA SA DE CV"
        Module1.mVecRfc = New String("0"c, 100)
        Module1.mCliRfc = "XAXX010101000"
        Module1.mCliEma = "anterior@cliente.example"
        Dim pantallas As New List(Of String)
        Dim correoMostrado As String = Nothing
        Using f As New frmKio_2ExhibeRfc
            f.Show()
            Application.DoEvents()
            Assert.Equal("anterior@cliente.example", f.lblEma.Text)
            Using reloj As New Timer With {.Interval = 100}
                AddHandler reloj.Tick,
                    Sub()
                        Dim actual = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible)
                        ' The pantallas check makes each screen get answered only once, even if
                        ' further ticks fire before that screen closes.
                        If TypeOf actual Is frmKio_Email AndAlso Not pantallas.Contains("Email") Then
                            pantallas.Add("Email")
                            Dim correo = CType(actual, frmKio_Email)
                            correoMostrado = correo.txtEmail.Text
                            correo.txtEmail.Text = "nuevo@cliente.example"
                            ' BeginInvoke posts the click to the message queue, so this tick
                            ' handler returns before the next screen's click runs.
                            correo.BeginInvoke(New Action(Sub() correo.btnSiguiente.PerformClick()))
                        ElseIf TypeOf actual Is frmKio_3Escanear AndAlso Not pantallas.Contains("Escanear") Then
                            pantallas.Add("Escanear")
                            Dim escanear = CType(actual, frmKio_3Escanear)
                            escanear.BeginInvoke(New Action(Sub() escanear.btnCancelar.PerformClick()))
                        End If
                    End Sub
                reloj.Start()
                f.btnSiguiente.PerformClick()
            End Using
            ' The list order shows that the e-mail step came before scanning, and that each screen
            ' was seen once.
            Assert.Equal({"Email", "Escanear"}, pantallas.ToArray())
            Assert.Equal("anterior@cliente.example", correoMostrado)
            Assert.Equal("nuevo@cliente.example", Module1.mCliEma)
            Assert.Equal(0, Module1.mPan)
            Assert.False(f.Visible)
        End Using
    End Sub

End Class
