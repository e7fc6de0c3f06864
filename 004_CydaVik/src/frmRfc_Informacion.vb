''' <summary>
''' Información del cierre anual (botón Info de frmRfc_MantCierreAnual): qué hace el proceso y qué
''' revisar antes de iniciarlo.
''' </summary>
Public Class frmRfc_Informacion

    ''' <summary>
    ''' The text is rebuilt on every load from modAno, so the year shown is the one in effect when
    ''' the form opens.
    ''' </summary>
    Private Sub frmRfc_Informacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtInformacion.Text = "Cierre anual del año " & modAno & vbCrLf & vbCrLf & _
            "1. Haga un respaldo de la base de datos antes de iniciar." & vbCrLf & _
            "2. Ningún otro usuario debe estar conectado al sistema." & vbCrLf & _
            "3. El proceso separa la base de datos BDRfc del año, la copia como base del año siguiente y la vuelve a adjuntar." & vbCrLf & _
            "4. En la base del año nuevo se vacían facturas, cardex, recibos de pago, correos enviados, ventas por cajero y la bitácora de seguridad." & vbCrLf & _
            "5. El período se inicia en el mes 01 y se registra el año nuevo en la seguridad." & vbCrLf & _
            "6. No se permite en conexión por internet." & vbCrLf & vbCrLf & _
            "Al terminar, el sistema queda listo para trabajar con el año nuevo."
        ' After the text is assigned, this puts the caret back at the start of the text box.
        txtInformacion.SelectionStart = 0
    End Sub

    ''' <summary>
    ''' The button only closes the form. Nothing is saved and no other state changes.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Me.Close()
    End Sub

End Class
