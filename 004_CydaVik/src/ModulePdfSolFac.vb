' Downloads the PDF of a stamped invoice by UUID from the Utilerias SOAP service and saves it to
' mDoc. Any file already at mDoc is first renamed using its creation time. The endpoint is chosen
' from the eleventh character of mVecRfc, and the credentials come from mUsuPac and mPswPac. Every
' error is swallowed, so the caller gets no signal of failure.
Imports System.Web.Services.Protocols
Imports System.Net
Imports System.IO

Imports CydaVik.com.sf.ws.Utilerias
Module ModulePdfSolFac
    Public Sub GetPDFFromSolFac(uuid As String, mDoc As String)
        ' Turns off the Expect: 100-continue handshake for all HTTP requests in the process, not
        ' only this call.
        System.Net.ServicePointManager.Expect100Continue = False
        Dim client As UtileriasPortTypeClient = Nothing
        Try
            ' "1" selects the plain HTTP endpoint configuration; any other value uses the HTTPS
            ' one.
            If Mid(mVecRfc, 11, 1) = "1" Then
                client = New UtileriasPortTypeClient("UtileriasHttpSoap11Endpoint")
            Else
                client = New UtileriasPortTypeClient("UtileriasHttpsSoap11Endpoint")
            End If

            'For correct requests, if no custom fields are needed, the array can be declared as Nothing.
            Dim customFields As List(Of CampoPersonalizado) = New List(Of CampoPersonalizado)()
            Dim cField As CampoPersonalizado = New CampoPersonalizado()
            cField.etiqueta = "etiqueta personalizada"
            cField.nombre = "nombre"
            cField.valor = "valor personalizado"

            customFields.Add(cField)

            Dim response As ResponsePDF = client.generarPDF(mUsuPac, mPswPac, uuid, customFields.ToArray(), True)

            ' The status comes back as a string, so it is compared with "200" as text.
            If response.status = "200" Then 'Success status must be 200
                Dim pdf As Byte() = response.pdf                'PDF file in bytes array

                Try
                    If File.Exists(mDoc) Then
                        Dim mFiName As String = Path.GetFileNameWithoutExtension(mDoc)
                        Dim mDirecto As String = Path.GetDirectoryName(mDoc)
                        Dim mFiExt As String = Path.GetExtension(mDoc)
                        ' An existing F1.pdf becomes F1_ followed by its creation time as
                        ' yyyyMMddTHHmmss, plus .pdf, in the same folder, before the new bytes are
                        ' written.
                        Dim timestamp As String = File.GetCreationTime(mDoc).ToString("yyyyMMddTHHmmss")
                        mFiName = $"{mFiName}_{timestamp}"
                        Dim mOldFile As String = mFiName & mFiExt
                        mOldFile = Path.Combine(mDirecto, mOldFile)
                        File.Move(mDoc, mOldFile)
                    End If
                    ' WriteAllBytes creates mDoc, or overwrites it if the rename above did not
                    ' happen.
                    File.WriteAllBytes(mDoc, pdf)
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        Finally
            If client IsNot Nothing Then
                Try
                    ' Close can throw on a faulted channel; Abort then releases it.
                    client.Close()
                Catch
                    client.Abort()
                End Try
            End If
        End Try
    End Sub
End Module
