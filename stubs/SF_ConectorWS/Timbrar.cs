// STAND-IN for the PAC's COM connector (type library SF_ConectorWS_TypeLib, normally registered with
// regsvr32 and imported as Interop.SF_ConectorWS_TypeLib.dll). There is no COM here: the programs create it
// with New SF_ConectorWS_TypeLib.Timbrar (the interface names its class, as an imported type library does)
// and the class carries a ProgId for CreateObject. It does the PAC's work locally, from its input:
//   timbrarCFDI(usuario, password, rutaXml, modo): reads the signed CFDI file, checks that it is a CFDI 4.0
//     whose Sello verifies (RSA SHA-256) against its Certificado over the cadena original of
//     cadenaoriginal_4_0.xslt (embedded), or a CFDI 3.2 whose sello verifies (RSA SHA-1) over that of
//     install\Cfdi\cadenaoriginal_3_2.xslt (embedded; it gets a TimbreFiscalDigital 1.0 with the attribute
//     names of its time), adds a tfd:TimbreFiscalDigital 1.1 (new UUID, stamp date in Mexico's
//     central time, SAT seal made with the stand-in SAT key), keeps the stamped CFDI in the store (AlmacenPac.cs)
//     and answers <CFDIResultadoCertificacion><resultado> status, mensaje, modo, <resultados> status, mensaje,
//     UUID, FechaTimbrado, SelloSAT, CertificadoSAT (number), CadenaOriginal (of the stamp), QRCode (PNG in
//     base64), CFDI (the stamped document as text). A CFDI already stamped here (same Sello) answers 307 with
//     the stamp it got. Errors keep status 200 in the first element and put the code in the second:
//     301 XML mal formado / not a CFDI 4.0 / unreadable file, 302 Sello o certificado inválido,
//     303 certificate not of the issuer's RFC, 305 Fecha outside the certificate's validity,
//     401 Fecha older than 72 hours.
//   cancelar(usuario, password, rutaCer, rutaKey, passwordKey, "uuid|motivo[|uuidSustitucion]", modo): cancels
//     a UUID stamped here after checking that the .cer belongs to its issuer and that the .key opens with the
//     password and matches the .cer. Answers <CFDIResultadoCancelacion><resultado> status, mensaje, modo,
//     <resultados> status, mensaje, uuid, statusUUID: 201 cancelled, 211 in process (the receiver has to
//     accept: income CFDI above 1,000 pesos to a non-generic RFC; the SAT status becomes Cancelado after
//     72 hours), 202 already cancelled. Refusals give the code in both status elements: 205 unknown UUID,
//     203 certificate not of the issuer, 305 key/password do not open or do not match the certificate,
//     301 malformed request (motivo not 01-04, 01 without its substitute UUID).
//   modo (the program's DEMO flag) selects nothing; it is echoed in <modo>.
// The SAT key (RSA 2048) and its self-signed certificate are made once in <store>\sat.
using System;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
using System.Xml.XPath;
using System.Xml.Xsl;

namespace SF_ConectorWS_TypeLib
{
    [ComImport, Guid("3F8A2C61-5D0E-4B7A-9C1E-2A6D4E8F0B11"), CoClass(typeof(TimbrarClass))]
    public interface Timbrar
    {
        string timbrarCFDI(string usuario, string password, string rutaXml, int modo);
        string cancelar(string usuario, string password, string rutaCer, string rutaKey, string passwordKey, string peticion, int modo);
    }

    [ComVisible(true), Guid("3F8A2C61-5D0E-4B7A-9C1E-2A6D4E8F0B12"), ProgId("SF_ConectorWS.Timbrar"), ClassInterface(ClassInterfaceType.None)]
    public class TimbrarClass : Timbrar
    {
        const string RfcProvCertif = "AAA010101AAA";
        static readonly object candado = new object();

        public string timbrarCFDI(string usuario, string password, string rutaXml, int modo)
        {
            lock (candado)
            {
                try
                {
                    return Timbra(rutaXml, modo);
                }
                catch (Exception ex)
                {
                    return RespuestaTimbrado(modo, "301", "XML mal formado: " + ex.Message, null);
                }
            }
        }

        string Timbra(string rutaXml, int modo)
        {
            var doc = new XmlDocument { PreserveWhitespace = true, XmlResolver = null };
            doc.Load(rutaXml);
            XmlElement c = doc.DocumentElement;
            bool v32 = c.NamespaceURI == AlmacenPac.NsCfdi32 && c.GetAttribute("version") == "3.2";
            if (c.LocalName != "Comprobante" || !(v32 || (c.NamespaceURI == AlmacenPac.NsCfdi && c.GetAttribute("Version") == "4.0")))
                return RespuestaTimbrado(modo, "301", "XML mal formado: el documento no es un CFDI 4.0", null);

            string sello = AlmacenPac.Atr(c, "Sello");
            X509Certificate2 cert;
            try
            {
                cert = new X509Certificate2(Convert.FromBase64String(AlmacenPac.Atr(c, "Certificado")));
            }
            catch (Exception)
            {
                return RespuestaTimbrado(modo, "302", "Sello mal formado o inválido: el Certificado no se puede leer", null);
            }
            if (NumeroCertificado(cert) != AlmacenPac.Atr(c, "NoCertificado"))
                return RespuestaTimbrado(modo, "302", "Sello mal formado o inválido: NoCertificado no corresponde al Certificado", null);
            var emisor = (XmlElement)c.GetElementsByTagName("Emisor", c.NamespaceURI)[0];
            string rfc = emisor == null ? "" : AlmacenPac.Atr(emisor, "Rfc");
            if (rfc == "" || cert.Subject.IndexOf(rfc, StringComparison.OrdinalIgnoreCase) < 0)
                return RespuestaTimbrado(modo, "303", "Sello no corresponde a emisor", null);

            DateTime fecha = AlmacenPac.Fecha(AlmacenPac.Atr(c, "Fecha"));
            DateTime fechaUtc = AlmacenPac.AUtc(fecha);
            if (fechaUtc < cert.NotBefore.ToUniversalTime() || fechaUtc > cert.NotAfter.ToUniversalTime())
                return RespuestaTimbrado(modo, "305", "La fecha de emisión no está dentro de la vigencia del CSD del Emisor", null);
            DateTime ahora = AlmacenPac.AHoraMexico(DateTime.UtcNow);
            if (ahora - fecha > TimeSpan.FromHours(72))
                return RespuestaTimbrado(modo, "401", "El rango de la fecha de generación no debe de ser mayor a 72 horas para la emisión del timbre", null);

            byte[] cadena = Encoding.UTF8.GetBytes(CadenaOriginal(rutaXml, v32 ? "cadenaoriginal_3_2.xslt" : "cadenaoriginal_4_0.xslt"));
            byte[] firma;
            try { firma = Convert.FromBase64String(sello); } catch (FormatException) { firma = new byte[0]; }
            var rsaEmisor = (RSACryptoServiceProvider)cert.PublicKey.Key;
            if (firma.Length == 0 || !rsaEmisor.VerifyData(cadena, v32 ? "SHA1" : "SHA256", firma))
                return RespuestaTimbrado(modo, "302", "Sello mal formado o inválido", null);

            foreach (RegistroCfdi r in AlmacenPac.Todos())
            {
                var previo = new XmlDocument();
                previo.Load(r.Ruta);
                var t = (XmlElement)previo.GetElementsByTagName("TimbreFiscalDigital", AlmacenPac.NsTfd)[0];
                if (AlmacenPac.Atr(t, "SelloCFD") == sello)
                    return RespuestaTimbrado(modo, "307", "El CFDI contiene un timbre previo", previo);
            }
            if (c.GetElementsByTagName("TimbreFiscalDigital", AlmacenPac.NsTfd).Count > 0)
                return RespuestaTimbrado(modo, "307", "El CFDI contiene un timbre previo que no es de este PAC", null);

            // The stamp (a CFDI 3.2 gets the TimbreFiscalDigital 1.0 of its time, without RfcProvCertif).
            string uuid = Guid.NewGuid().ToString().ToUpperInvariant();
            string fechaTimbrado = ahora.ToString(AlmacenPac.FormatoFecha, CultureInfo.InvariantCulture);
            string noCertSat = LlaveSat.Numero;
            string cadenaTfd = v32 ? "||1.0|" + uuid + "|" + fechaTimbrado + "|" + sello + "|" + noCertSat + "||"
                : "||1.1|" + uuid + "|" + fechaTimbrado + "|" + RfcProvCertif + "|" + sello + "|" + noCertSat + "||";
            string selloSat = Convert.ToBase64String(LlaveSat.Firmar(Encoding.UTF8.GetBytes(cadenaTfd)));

            var complemento = (XmlElement)c.GetElementsByTagName("Complemento", c.NamespaceURI)[0];
            if (complemento == null)
            {
                complemento = doc.CreateElement("cfdi", "Complemento", c.NamespaceURI);
                var addenda = c.GetElementsByTagName("Addenda", c.NamespaceURI)[0];
                if (addenda != null) c.InsertBefore(complemento, addenda); else c.AppendChild(complemento);
            }
            XmlElement tfd = doc.CreateElement("tfd", "TimbreFiscalDigital", AlmacenPac.NsTfd);
            XmlAttribute ubicacion = doc.CreateAttribute("xsi", "schemaLocation", "http://www.w3.org/2001/XMLSchema-instance");
            ubicacion.Value = AlmacenPac.NsTfd + " http://www.sat.gob.mx/sitio_internet/cfd/TimbreFiscalDigital/" + (v32 ? "TimbreFiscalDigital.xsd" : "TimbreFiscalDigitalv11.xsd");
            tfd.Attributes.Append(ubicacion);
            tfd.SetAttribute(v32 ? "version" : "Version", v32 ? "1.0" : "1.1");
            tfd.SetAttribute("UUID", uuid);
            tfd.SetAttribute("FechaTimbrado", fechaTimbrado);
            if (!v32) tfd.SetAttribute("RfcProvCertif", RfcProvCertif);
            tfd.SetAttribute(v32 ? "selloCFD" : "SelloCFD", sello);
            tfd.SetAttribute(v32 ? "noCertificadoSAT" : "NoCertificadoSAT", noCertSat);
            tfd.SetAttribute(v32 ? "selloSAT" : "SelloSAT", selloSat);
            complemento.AppendChild(tfd);

            doc.Save(AlmacenPac.RutaCfdi(uuid));
            var guardado = new XmlDocument();
            guardado.Load(AlmacenPac.RutaCfdi(uuid));
            return RespuestaTimbrado(modo, "200", "CFDI timbrado", guardado);
        }

        /// <summary>The cadena original of the CFDI in the file, by the embedded XSLT (4.0, or 3.2 from install\Cfdi).</summary>
        internal static string CadenaOriginal(string rutaXml, string xsltNombre = "cadenaoriginal_4_0.xslt")
        {
            var xslt = new XslCompiledTransform();
            using (Stream s = typeof(TimbrarClass).Assembly.GetManifestResourceStream(xsltNombre))
            using (XmlReader r = XmlReader.Create(s))
                xslt.Load(r);
            var salida = new StringWriter();
            xslt.Transform(new XPathDocument(rutaXml), null, salida);
            return salida.ToString();
        }

        /// <summary>The certificate number: the serial's bytes are ASCII digits (as in the SAT's certificates).</summary>
        internal static string NumeroCertificado(X509Certificate2 cert)
        {
            string hex = cert.GetSerialNumberString(), numero = "";
            for (int i = 1; i < hex.Length; i += 2) numero += hex[i];
            return numero;
        }

        static string RespuestaTimbrado(int modo, string status, string mensaje, XmlDocument timbrado)
        {
            var sb = new StringBuilder();
            using (XmlWriter w = XmlWriter.Create(sb, new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                w.WriteStartElement("CFDIResultadoCertificacion");
                w.WriteStartElement("resultado");
                w.WriteElementString("status", "200");
                w.WriteElementString("mensaje", status == "200" || status == "307" ? "Proceso de timbrado exitoso" : "Proceso de timbrado terminado con errores");
                w.WriteElementString("modo", modo.ToString(CultureInfo.InvariantCulture));
                w.WriteStartElement("resultados");
                w.WriteElementString("status", status);
                w.WriteElementString("mensaje", mensaje);
                if (timbrado != null)
                {
                    XmlElement c = timbrado.DocumentElement;
                    var tfd = (XmlElement)c.GetElementsByTagName("TimbreFiscalDigital", AlmacenPac.NsTfd)[0];
                    var em = (XmlElement)c.GetElementsByTagName("Emisor", c.NamespaceURI)[0];
                    var re = (XmlElement)c.GetElementsByTagName("Receptor", c.NamespaceURI)[0];
                    string uuid = tfd.GetAttribute("UUID"), sello = AlmacenPac.Atr(tfd, "SelloCFD");
                    string version = AlmacenPac.Atr(tfd, "Version"), rfcProv = tfd.GetAttribute("RfcProvCertif");
                    w.WriteElementString("UUID", uuid);
                    w.WriteElementString("FechaTimbrado", tfd.GetAttribute("FechaTimbrado"));
                    w.WriteElementString("SelloSAT", AlmacenPac.Atr(tfd, "SelloSAT"));
                    w.WriteElementString("CertificadoSAT", AlmacenPac.Atr(tfd, "NoCertificadoSAT"));
                    w.WriteElementString("CadenaOriginal", "||" + version + "|" + uuid + "|" + tfd.GetAttribute("FechaTimbrado") + "|" +
                        (rfcProv == "" ? "" : rfcProv + "|") + sello + "|" + AlmacenPac.Atr(tfd, "NoCertificadoSAT") + "||");
                    string qr = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id=" + uuid +
                        "&re=" + AlmacenPac.Atr(em, "Rfc") + "&rr=" + AlmacenPac.Atr(re, "Rfc") + "&tt=" + AlmacenPac.Atr(c, "Total") +
                        "&fe=" + (sello.Length > 8 ? sello.Substring(sello.Length - 8) : sello);
                    w.WriteElementString("QRCode", CodigoQr(qr));
                    w.WriteElementString("CFDI", timbrado.OuterXml);
                }
                w.WriteEndElement();
                w.WriteEndElement();
                w.WriteEndElement();
            }
            return sb.ToString();
        }

        static string CodigoQr(string texto)
        {
            var writer = new ZXing.BarcodeWriter { Format = ZXing.BarcodeFormat.QR_CODE };
            writer.Options.Width = 300;
            writer.Options.Height = 300;
            writer.Options.Margin = 1;
            using (System.Drawing.Bitmap bmp = writer.Write(texto))
            using (var ms = new MemoryStream())
            {
                bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                return Convert.ToBase64String(ms.ToArray());
            }
        }

        public string cancelar(string usuario, string password, string rutaCer, string rutaKey, string passwordKey, string peticion, int modo)
        {
            lock (candado)
            {
                string[] partes = (peticion ?? "").Split('|');
                string uuid = partes[0].Trim().ToUpperInvariant();
                string motivo = partes.Length > 1 ? partes[1].Trim() : "";
                string sustituto = partes.Length > 2 ? partes[2].Trim() : "";
                try
                {
                    if (Array.IndexOf(new[] { "01", "02", "03", "04" }, motivo) < 0 || (motivo == "01" && sustituto == ""))
                        return RespuestaCancelacion(modo, uuid, "301", "Solicitud mal formada: motivo de cancelación inválido o sin folio de sustitución");
                    RegistroCfdi r = AlmacenPac.Buscar(uuid);
                    if (r == null)
                        return RespuestaCancelacion(modo, uuid, "205", "UUID no existe");
                    var cert = new X509Certificate2(File.ReadAllBytes(rutaCer));
                    if (cert.Subject.IndexOf(r.EmisorRfc, StringComparison.OrdinalIgnoreCase) < 0)
                        return RespuestaCancelacion(modo, uuid, "203", "UUID no corresponde al emisor");
                    if (!LlaveCorresponde(cert, rutaKey, passwordKey))
                        return RespuestaCancelacion(modo, uuid, "305", "La llave privada o su contraseña no corresponden al certificado");
                    if (r.Cancelado)
                        return RespuestaCancelacion(modo, uuid, "202", "UUID previamente cancelado");
                    if (r.EstatusCancelacion == "211")
                        return RespuestaCancelacion(modo, uuid, "211", "Solicitud de cancelación en proceso");
                    string estatus = r.RequiereAceptacion ? "211" : "201";
                    AlmacenPac.RegistrarCancelacion(r, estatus, motivo, sustituto);
                    return RespuestaCancelacion(modo, uuid, estatus, estatus == "201" ? "UUID cancelado" : "Solicitud de cancelación en proceso");
                }
                catch (Exception ex)
                {
                    return RespuestaCancelacion(modo, uuid, "305", "Certificado o llave inválidos: " + ex.Message);
                }
            }
        }

        /// <summary>Opens the SAT .key (PKCS#8, encrypted) with its password and compares it with the .cer.</summary>
        static bool LlaveCorresponde(X509Certificate2 cert, string rutaKey, string passwordKey)
        {
            Org.BouncyCastle.Crypto.AsymmetricKeyParameter llave;
            try
            {
                llave = Org.BouncyCastle.Security.PrivateKeyFactory.DecryptKey((passwordKey ?? "").ToCharArray(), File.ReadAllBytes(rutaKey));
            }
            catch (Exception)
            {
                return false;
            }
            var privada = llave as Org.BouncyCastle.Crypto.Parameters.RsaPrivateCrtKeyParameters;
            var publica = ((RSACryptoServiceProvider)cert.PublicKey.Key).ExportParameters(false);
            return privada != null && privada.Modulus.Equals(new Org.BouncyCastle.Math.BigInteger(1, publica.Modulus));
        }

        static string RespuestaCancelacion(int modo, string uuid, string estatus, string mensaje)
        {
            bool aceptada = estatus == "201" || estatus == "211" || estatus == "202";
            var sb = new StringBuilder();
            using (XmlWriter w = XmlWriter.Create(sb, new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                w.WriteStartElement("CFDIResultadoCancelacion");
                w.WriteStartElement("resultado");
                w.WriteElementString("status", aceptada ? "200" : estatus);
                w.WriteElementString("mensaje", aceptada ? "Proceso de cancelación terminado" : "Solicitud de cancelación rechazada");
                w.WriteElementString("modo", modo.ToString(CultureInfo.InvariantCulture));
                w.WriteStartElement("resultados");
                w.WriteElementString("status", estatus == "201" || estatus == "211" ? "200" : estatus);
                w.WriteElementString("mensaje", mensaje);
                w.WriteElementString("uuid", uuid);
                w.WriteElementString("statusUUID", estatus);
                w.WriteEndElement();
                w.WriteEndElement();
                w.WriteEndElement();
            }
            return sb.ToString();
        }
    }

    /// <summary>The stand-in SAT key and certificate, made once in the store's sat folder.</summary>
    internal static class LlaveSat
    {
        static RSACryptoServiceProvider rsa;
        static string numero;

        public static string Numero { get { Cargar(); return numero; } }

        public static byte[] Firmar(byte[] datos)
        {
            Cargar();
            return rsa.SignData(datos, "SHA256");
        }

        static void Cargar()
        {
            string llave = Path.Combine(AlmacenPac.CarpetaSat, "sat.key.xml");
            string cer = Path.Combine(AlmacenPac.CarpetaSat, "sat.cer");
            if (rsa != null && File.Exists(llave)) return;
            if (!File.Exists(llave) || !File.Exists(cer)) Crear(llave, cer);
            rsa = new RSACryptoServiceProvider();
            rsa.FromXmlString(File.ReadAllText(llave));
            numero = TimbrarClass.NumeroCertificado(new X509Certificate2(File.ReadAllBytes(cer)));
        }

        static void Crear(string llave, string cer)
        {
            var random = new Org.BouncyCastle.Security.SecureRandom();
            var generador = new Org.BouncyCastle.Crypto.Generators.RsaKeyPairGenerator();
            generador.Init(new Org.BouncyCastle.Crypto.KeyGenerationParameters(random, 2048));
            var par = generador.GenerateKeyPair();
            string serie = "00001000000" + random.Next(100000000, 999999999).ToString(CultureInfo.InvariantCulture);
            var nombre = new Org.BouncyCastle.Asn1.X509.X509Name("CN=SAT (stand-in), O=PacStandIn");
            var cg = new Org.BouncyCastle.X509.X509V3CertificateGenerator();
            cg.SetSerialNumber(new Org.BouncyCastle.Math.BigInteger(1, Encoding.ASCII.GetBytes(serie)));
            cg.SetIssuerDN(nombre);
            cg.SetSubjectDN(nombre);
            cg.SetNotBefore(DateTime.UtcNow.AddDays(-1));
            cg.SetNotAfter(DateTime.UtcNow.AddYears(4));
            cg.SetPublicKey(par.Public);
            var certificado = cg.Generate(new Org.BouncyCastle.Crypto.Operators.Asn1SignatureFactory("SHA256WITHRSA", par.Private));
            var p = Org.BouncyCastle.Security.DotNetUtilities.ToRSAParameters((Org.BouncyCastle.Crypto.Parameters.RsaPrivateCrtKeyParameters)par.Private);
            using (var r = new RSACryptoServiceProvider())
            {
                r.ImportParameters(p);
                File.WriteAllText(llave, r.ToXmlString(true));
            }
            File.WriteAllBytes(cer, certificado.GetEncoded());
        }
    }
}
