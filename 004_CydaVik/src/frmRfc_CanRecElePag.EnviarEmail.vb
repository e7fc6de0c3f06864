Partial Public Class frmRfc_CanRecElePag

    ''' <summary>
    ''' Avisa al cliente la cancelación del recibo con el PDF marcado "CANCELADO"; bolInter queda
    ''' True si se envió.
    ''' </summary>
    Private Sub Enviar_Email()
        bolInter = Enviar_Correo(strEmail1, strEmail2, mFeSer & mFac & " " & mFec & " CANCELADO" & mAsuEmi, mMsgEmi, strPdf2)
    End Sub

End Class
