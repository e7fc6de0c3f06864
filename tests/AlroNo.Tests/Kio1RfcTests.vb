Imports Xunit
Imports AlroNo

''' <summary>
''' The touch kiosk's first screen (frmKio_1Rfc), behind the licence: the Module1 globals
''' frmKio_Kiosco sets after its checks are set here, then the form is opened.
''' </summary>
Public Class Kio1RfcTests

    Private Shared Function Abrir(vecRfc As String) As frmKio_1Rfc
        Module1.modAccesoAutorizado = True
        Module1.modNombreEmpresa = "EMPRESA DE PRUEBA SA DE CV"
        Module1.mVecRfc = vecRfc
        Dim f As New frmKio_1Rfc
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' The RFC is typed on the on-screen keyboard; Continuar opens only once 12 characters are in.
    ''' </summary>
    <Fact>
    Public Sub TecladoEnPantalla_ContinuarConDoceCaracteres()
        Using f = Abrir(New String("0"c, 100))
            Assert.True(f.GroupBox1.Visible)
            Assert.Equal("EMPRESA DE PRUEBA SA DE CV", f.lblEmpresa.Text)
            For i = 1 To 11
                f.btnA.PerformClick()
            Next
            Assert.Equal(New String("A"c, 11), f.txtNum.Text)
            Assert.False(f.btnSiguiente.Enabled)
            f.btn1.PerformClick()
            Assert.True(f.btnSiguiente.Enabled)
        End Using
    End Sub

    ''' <summary>Flag 28 of mVecRfc hides the on-screen keyboard.</summary>
    <Fact>
    Public Sub Bandera28_OcultaElTeclado()
        Using f = Abrir(New String("0"c, 27) & "1" & New String("0"c, 72))
            Assert.False(f.GroupBox1.Visible)
        End Using
    End Sub

End Class
