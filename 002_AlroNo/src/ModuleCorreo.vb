Imports System.Net
Imports System.Net.Mail

''' <summary>
''' Envío de correo del kiosco con los datos SMTP de RfcParametros que Leer_Parametros deja en el
''' módulo: servidor mSvrSmtp, puerto mPtoSmtp, SSL cuando mSegSmtp es "1", cuenta mDeEmi con
''' contraseña mPswEmi. Lo usan Enviar_Email/Enviar_EmailPdf de las formas y SendErrorsLogEmail.
''' </summary>
Module ModuleCorreo

    ''' <summary>
    ''' Nombre del PDF de la factura actual, el mismo que escribe frmKio_ImpReportes.
    ''' </summary>
    Public Function Archivo_Pdf() As String
        Return mPathPdf & mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"
    End Function

    ''' <summary>
    ''' Envía un correo a strPara (y copia a strCopia si trae algo) con los archivos que existan.
    ''' Regresa True sólo si el servidor aceptó el mensaje.
    ''' </summary>
    Public Function Enviar_Correo(ByVal strPara As String, ByVal strCopia As String, ByVal strAsunto As String, ByVal strCuerpo As String, ByVal ParamArray archivos() As String) As Boolean
        Try
            Using mensaje As New MailMessage()
                mensaje.From = New MailAddress(mDeEmi)
                mensaje.To.Add(strPara.Trim)
                If Not String.IsNullOrEmpty(strCopia) AndAlso strCopia.Trim <> "" Then
                    mensaje.CC.Add(strCopia.Trim)
                End If
                mensaje.Subject = strAsunto
                mensaje.Body = strCuerpo
                For Each strArchivo As String In archivos
                    If Not String.IsNullOrEmpty(strArchivo) AndAlso System.IO.File.Exists(strArchivo) Then
                        mensaje.Attachments.Add(New Attachment(strArchivo))
                    End If
                Next
                Using cliente As New SmtpClient(mSvrSmtp, CInt(Val(mPtoSmtp)))
                    cliente.EnableSsl = (mSegSmtp = "1")
                    cliente.Credentials = New NetworkCredential(mDeEmi, mPswEmi)
                    cliente.Send(mensaje)
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
