Partial Public Class frmRfc_FacturaStandard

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

    ''' <summary>
    ''' Al cerrar la facturación global desatendida (mMet 2) manda los mensajes juntados en
    ''' lstFacGlobMsg al correo de avisos de RfcParametros (strEmailFacSemMsg).
    ''' </summary>
    Private Sub SendErrorsLogEmail()
        If String.IsNullOrEmpty(strEmailFacSemMsg) OrElse strEmailFacSemMsg.Trim = "" Then Exit Sub
        If Not Enviar_Correo(strEmailFacSemMsg, "", "Facturación global " & Today.ToShortDateString, _
                             String.Join(vbCrLf, lstFacGlobMsg.ToArray())) Then
            Grabar_Bitacoras("SendErrorsLogEmail - No se envió el correo a " & strEmailFacSemMsg, 0)
        End If
    End Sub

    ''' <summary>
    ''' Zonas horarias por desplazamiento, en el orden con que ModuleCedis guarda
    ''' RfcParametros_ZonHorEm (mZonaHoraria es el índice en esa lista).
    ''' </summary>
    Private Function OrdenarColeccion(ByVal a As ZonaHorariaInfo, ByVal b As ZonaHorariaInfo) As Integer
        Return String.Compare(a.Desplazamiento, b.Desplazamiento)
    End Function

End Class
