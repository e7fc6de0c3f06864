Partial Public Class frmKio_5Imprimir

    ''' <summary>
    ''' Envía la factura (PDF y XML) al correo del cliente; bolInter queda True si se envió.
    ''' </summary>
    Private Sub Enviar_Email()
        bolInter = Enviar_Correo(strEmail1, strEmail2, mFac & " " & mFec & mAsuEmi, mMsgEmi, Archivo_Pdf(), strDocXml)
    End Sub

    ''' <summary>
    ''' Envía sólo el PDF de la factura al correo del cliente; bolInter queda True si se envió.
    ''' </summary>
    Private Sub Enviar_EmailPdf()
        bolInter = Enviar_Correo(strEmail1, strEmail2, mFac & " " & mFec & mAsuEmi, mMsgEmi, Archivo_Pdf())
    End Sub

End Class
