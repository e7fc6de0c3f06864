Imports System.IO
Imports System.Text
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Asn1
Imports Org.BouncyCastle.Asn1.Pkcs
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Xunit

Public Class ImporteAtextoTests
    ''' <summary>
    ''' A new converter is made for each call, and StrImporte is blanked before converting.
    ''' </summary>
    Private Shared Function Convertir(ByVal dblImporte As Double, ByVal strMoneda As String) As String
        Dim claImpTxt As New claseImporteAtexto
        claImpTxt.Clase_DblImporte = dblImporte
        claImpTxt.Clase_StrImporte = ""
        claImpTxt.Clase_StrMoneda = strMoneda
        claImpTxt.Clase_ConvierteImporteAtexto()
        Return claImpTxt.Clase_StrImporte
    End Function

    ''' <summary>
    ''' Expected values show the rules: 21 gives "VEINTIUN" before the currency, whole millions take
    ''' "DE", and cents are two digits over 100. 999.999 expects "MIL PESOS 00/100", so the amount
    ''' is rounded to cents before it is spelled.
    ''' </summary>
    <Theory>
    <InlineData(0, "CERO PESOS 00/100")>
    <InlineData(1, "UN PESO 00/100")>
    <InlineData(7.05, "SIETE PESOS 05/100")>
    <InlineData(16, "DIECISEIS PESOS 00/100")>
    <InlineData(21, "VEINTIUN PESOS 00/100")>
    <InlineData(30, "TREINTA PESOS 00/100")>
    <InlineData(99.5, "NOVENTA Y NUEVE PESOS 50/100")>
    <InlineData(100, "CIEN PESOS 00/100")>
    <InlineData(101, "CIENTO UN PESOS 00/100")>
    <InlineData(515, "QUINIENTOS QUINCE PESOS 00/100")>
    <InlineData(1000, "MIL PESOS 00/100")>
    <InlineData(1234.56, "MIL DOSCIENTOS TREINTA Y CUATRO PESOS 56/100")>
    <InlineData(21000, "VEINTIUN MIL PESOS 00/100")>
    <InlineData(100100, "CIEN MIL CIEN PESOS 00/100")>
    <InlineData(1000000, "UN MILLON DE PESOS 00/100")>
    <InlineData(2000000, "DOS MILLONES DE PESOS 00/100")>
    <InlineData(2500001.99, "DOS MILLONES QUINIENTOS MIL UN PESOS 99/100")>
    <InlineData(999.999, "MIL PESOS 00/100")>
    Public Sub Pesos_en_letras(ByVal dblImporte As Double, ByVal strEsperado As String)
        Assert.Equal(strEsperado, Convertir(dblImporte, "P"))
    End Sub

    <Fact>
    Public Sub Dolares_con_la_moneda_D()
        ' Currency "D" gives "DOLARES", and the singular "DOLAR" when the amount is 1.
        Assert.Equal("CUARENTA Y CINCO DOLARES 10/100", Convertir(45.1, "D"))
        Assert.Equal("UN DOLAR 00/100", Convertir(1, "D"))
    End Sub

    <Fact>
    Public Sub Cada_conversion_reemplaza_la_anterior()
        ' One instance is reused and StrImporte is not blanked between calls, so the second result
        ' must replace the first, not add to it.
        Dim claImpTxt As New claseImporteAtexto
        claImpTxt.Clase_StrMoneda = "P"
        claImpTxt.Clase_DblImporte = 300
        claImpTxt.Clase_ConvierteImporteAtexto()
        claImpTxt.Clase_DblImporte = 2
        claImpTxt.Clase_ConvierteImporteAtexto()
        Assert.Equal("DOS PESOS 00/100", claImpTxt.Clase_StrImporte)
    End Sub
End Class

Public Class RedondeoTests
    ''' <summary>
    ''' Ties go toward positive infinity: 2.345 gives 2.35, but -12.345 gives -12.34 rather than
    ''' -12.35.
    ''' </summary>
    <Theory>
    <InlineData("2.345", 2, "2.35")>
    <InlineData("2.344", 2, "2.34")>
    <InlineData("-12.345", 2, "-12.34")>
    <InlineData("2.5", 0, "3")>
    <InlineData("0.125", 2, "0.13")>
    Public Sub Redondea_la_mitad_hacia_arriba(ByVal strImporte As String, ByVal intDecimales As Integer, ByVal strEsperado As String)
        Dim claRedondeo As New claseRedondeo
        ' Parsed with the invariant culture so "." is the decimal separator whatever the thread's
        ' culture is.
        Dim decImporte As Decimal = Decimal.Parse(strImporte, Globalization.CultureInfo.InvariantCulture)
        Assert.Equal(Decimal.Parse(strEsperado, Globalization.CultureInfo.InvariantCulture), claRedondeo.Redondeo(decImporte, intDecimales))
    End Sub
End Class

Public Class CryptoCFDTests
    Implements IDisposable

    ''' <summary>
    ''' The fixed text that gets signed. Verification hashes its exact UTF-8 bytes, so any change to
    ''' Cifrar's encoding would fail the test.
    ''' </summary>
    Private Const strCadena As String = "||4.0|A|1|2026-01-15T10:30:00|01|350.00|MXN|406.00|I|01|PUE|64000|EKU9003173C9|Emisor de Prueba|601||"
    ''' <summary>
    ''' A GUID in "N" form (32 hex digits) gives each test instance its own key file in the temp
    ''' folder.
    ''' </summary>
    Private ReadOnly strRutaLlave As String = Path.Combine(Path.GetTempPath(), "csd_" & Guid.NewGuid().ToString("N") & ".key")
    Private ReadOnly llavePublica As AsymmetricKeyParameter

    Public Sub New()
        ' A CSD-like key: RSA 2048, PKCS#8 encrypted with PBES2 and triple DES, DER.
        Dim generador As New Org.BouncyCastle.Crypto.Generators.RsaKeyPairGenerator()
        generador.Init(New KeyGenerationParameters(New SecureRandom(), 2048))
        Dim par As AsymmetricCipherKeyPair = generador.GenerateKeyPair()
        llavePublica = par.Public
        File.WriteAllBytes(strRutaLlave, LlaveCifrada(par.Private, "Clave12345a"))
    End Sub

    ''' <summary>
    ''' EncryptedPrivateKeyInfo as the SAT writes it: PBES2, PBKDF2 with HMAC-SHA1, DES-EDE3-CBC.
    ''' </summary>
    Private Shared Function LlaveCifrada(ByVal llave As AsymmetricKeyParameter, ByVal strPassword As String) As Byte()
        Dim aleatorio As New SecureRandom()
        ' Eight-byte salt and IV. The IV must be 8 bytes because triple DES has an 8-byte block.
        Dim bytSal(7) As Byte, bytIv(7) As Byte
        aleatorio.NextBytes(bytSal) : aleatorio.NextBytes(bytIv)
        Dim derivador As New Pkcs5S2ParametersGenerator()
        ' 2048 iterations. This count must equal the one stored in Pbkdf2Params below, or a reader
        ' would derive a different key.
        derivador.Init(PbeParametersGenerator.Pkcs5PasswordToUtf8Bytes(strPassword.ToCharArray()), bytSal, 2048)
        ' 192 bits gives a 24-byte, three-key triple DES key.
        Dim parLlave As ICipherParameters = New ParametersWithIV(derivador.GenerateDerivedParameters("DESEDE", 192), bytIv)
        Dim cifrador As IBufferedCipher = CipherUtilities.GetCipher("DESEDE/CBC/PKCS7PADDING")
        cifrador.Init(True, parLlave)
        ' The private key is encoded as a DER PKCS#8 PrivateKeyInfo before it is encrypted.
        Dim bytCifrado As Byte() = cifrador.DoFinal(PrivateKeyInfoFactory.CreatePrivateKeyInfo(llave).GetEncoded())
        ' Salt, iteration count, scheme and IV are written into the structure so a reader can
        ' derive the same key. Pbkdf2Params without a PRF means the default HMAC-SHA1.
        Dim pbes2 As New PbeS2Parameters(
            New KeyDerivationFunc(PkcsObjectIdentifiers.IdPbkdf2, New Pbkdf2Params(bytSal, 2048)),
            New EncryptionScheme(PkcsObjectIdentifiers.DesEde3Cbc, New DerOctetString(bytIv)))
        Return New EncryptedPrivateKeyInfo(New AlgorithmIdentifier(PkcsObjectIdentifiers.IdPbeS2, pbes2), bytCifrado).GetEncoded()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(strRutaLlave)
    End Sub

    <Fact>
    Public Sub Sella_con_la_llave_y_su_password()
        Dim strSello As String = CFD.CryptoCFD.Cifrar(strRutaLlave, New StringBuilder("Clave12345a"), strCadena)
        Assert.NotEqual("", strSello)
        ' The signature is checked independently with the public half of the pair: SHA256withRSA
        ' over the UTF-8 text, with the seal decoded from Base64.
        Dim verificador As ISigner = SignerUtilities.GetSigner("SHA256WITHRSA")
        verificador.Init(False, llavePublica)
        Dim bytCadena As Byte() = Encoding.UTF8.GetBytes(strCadena)
        verificador.BlockUpdate(bytCadena, 0, bytCadena.Length)
        Assert.True(verificador.VerifySignature(System.Convert.FromBase64String(strSello)))
    End Sub

    <Fact>
    Public Sub Password_erroneo_o_llave_ausente_dan_cadena_vacia()
        ' A password one character off and a file that does not exist must both give "" instead of
        ' throwing.
        Assert.Equal("", CFD.CryptoCFD.Cifrar(strRutaLlave, New StringBuilder("Clave12345b"), strCadena))
        Assert.Equal("", CFD.CryptoCFD.Cifrar(strRutaLlave & ".no", New StringBuilder("Clave12345a"), strCadena))
    End Sub
End Class
