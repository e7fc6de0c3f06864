Imports System.IO
Imports System.Text
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Security

Namespace CFD
    ''' <summary>
    ''' The seal (sello) of a CFDI: the original string signed with the issuer's SAT CSD private
    ''' key, SHA-256 with RSA, in base64. The key file (.key) is the SAT's DER PKCS#8
    ''' EncryptedPrivateKeyInfo opened with its password. A missing file, a wrong password or a key
    ''' that is not an RSA private key give "", which the callers take as a rejected key or password.
    ''' </summary>
    Public Class CryptoCFD
        Public Shared Function Cifrar(ByVal strRutaLlave As String, ByVal sbPassword As StringBuilder, ByVal strCadenaOriginal As String) As String
            Try
                Dim bytLlave As Byte() = File.ReadAllBytes(strRutaLlave)
                Dim llavePrivada As AsymmetricKeyParameter = PrivateKeyFactory.DecryptKey(sbPassword.ToString().ToCharArray(), bytLlave)
                If Not TypeOf llavePrivada Is RsaKeyParameters OrElse Not llavePrivada.IsPrivate Then Return ""
                Dim firmador As ISigner = SignerUtilities.GetSigner("SHA256WITHRSA")
                firmador.Init(True, llavePrivada)
                Dim bytCadena As Byte() = Encoding.UTF8.GetBytes(strCadenaOriginal)
                firmador.BlockUpdate(bytCadena, 0, bytCadena.Length)
                Return System.Convert.ToBase64String(firmador.GenerateSignature())
            Catch ex As Exception
                Return ""
            End Try
        End Function
    End Class
End Namespace
