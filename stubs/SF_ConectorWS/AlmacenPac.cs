// Store of the PAC stand-in (stubs/SF_ConectorWS, also compiled into stubs/pacws): the folder where the
// connector keeps what it stamped and cancelled and the SOAP stand-in reads it back.
//   folder: $PAC_STANDIN_STORE, else <drive>\SierraDocs\PacStandIn (<drive> = first two characters of the
//           working folder, as the programs do: C:\SierraDocs\PacStandIn, or /t/SierraDocs/PacStandIn when
//           the working folder is /tmp/...)
//   cfdi\<UUID>.xml   each stamped CFDI as returned to the caller
//   cfdi\<UUID>.canc  one line "estatusUUID|fecha UTC yyyy-MM-ddTHH:mm:ss|motivo|folioSustitucion" per cancellation
//   sat\              the stand-in SAT key and certificate (written by the connector on first use)
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Xml;

namespace SF_ConectorWS_TypeLib
{
    /// <summary>One stamped CFDI of the store, as the searches and the status service see it.</summary>
    internal class RegistroCfdi
    {
        public string Uuid, EmisorRfc, EmisorNombre, ReceptorRfc, ReceptorNombre, Serie, Folio, Tipo, Moneda, Total, TipoCambio;
        public DateTime FechaEmision;      // as written in the CFDI (local time of the issuer)
        public DateTime FechaTimbradoUtc;
        public string EstatusCancelacion = "";   // "", "201" (cancelled), "211" (waiting for the receiver)
        public DateTime FechaCancelacionUtc;
        public string Ruta;

        /// <summary>Vigente or Cancelado as the SAT shows it: a request waiting for the receiver counts as
        /// accepted once 72 hours have passed without an answer.</summary>
        public bool Cancelado
        {
            get
            {
                return EstatusCancelacion == "201" ||
                       (EstatusCancelacion == "211" && DateTime.UtcNow >= FechaCancelacionUtc.AddHours(72));
            }
        }

        /// <summary>Whether the receiver has to accept a cancellation: an income CFDI above 1,000 pesos to a
        /// receiver other than the generic RFCs.</summary>
        public bool RequiereAceptacion
        {
            get
            {
                decimal total = Decimal(Total), cambio = TipoCambio == "" ? 1m : Decimal(TipoCambio);
                if (Moneda == "MXN" || Moneda == "") cambio = 1m;
                return Tipo == "I" && total * cambio > 1000m && ReceptorRfc != "XAXX010101000" && ReceptorRfc != "XEXX010101000";
            }
        }

        static decimal Decimal(string s)
        {
            decimal d;
            return decimal.TryParse(s, NumberStyles.Number, CultureInfo.InvariantCulture, out d) ? d : 0m;
        }
    }

    internal static class AlmacenPac
    {
        public const string NsCfdi = "http://www.sat.gob.mx/cfd/4";
        public const string NsCfdi32 = "http://www.sat.gob.mx/cfd/3";

        /// <summary>An attribute by its 4.0 name, else by the lower-camel name CFDI 3.2 gives it (Rfc/rfc).</summary>
        public static string Atr(XmlElement e, string nombre)
        {
            string v = e.GetAttribute(nombre);
            return v != "" ? v : e.GetAttribute(char.ToLowerInvariant(nombre[0]) + nombre.Substring(1));
        }
        public const string NsTfd = "http://www.sat.gob.mx/TimbreFiscalDigital";
        public const string FormatoFecha = "yyyy-MM-ddTHH:mm:ss";

        public static string Carpeta
        {
            get
            {
                string c = Environment.GetEnvironmentVariable("PAC_STANDIN_STORE");
                if (string.IsNullOrEmpty(c))
                {
                    char s = Path.DirectorySeparatorChar;
                    c = (Environment.CurrentDirectory + " ").Substring(0, 2).Trim() + s + "SierraDocs" + s + "PacStandIn";
                }
                return c;
            }
        }

        public static string CarpetaCfdi { get { return Subcarpeta("cfdi"); } }
        public static string CarpetaSat { get { return Subcarpeta("sat"); } }

        static string Subcarpeta(string nombre)
        {
            string c = Path.Combine(Carpeta, nombre);
            Directory.CreateDirectory(c);
            return c;
        }

        /// <summary>Mexico's central time (UTC-6, no daylight saving since 2022), the time of the stamps.</summary>
        public static DateTime AHoraMexico(DateTime utc) { return utc.AddHours(-6); }
        public static DateTime AUtc(DateTime mexico) { return mexico.AddHours(6); }

        public static string RutaCfdi(string uuid) { return Path.Combine(CarpetaCfdi, uuid.ToUpperInvariant() + ".xml"); }

        public static RegistroCfdi Buscar(string uuid)
        {
            if (string.IsNullOrEmpty(uuid)) return null;
            string ruta = RutaCfdi(uuid.Trim());
            return File.Exists(ruta) ? Leer(ruta) : null;
        }

        public static List<RegistroCfdi> Todos()
        {
            var lista = new List<RegistroCfdi>();
            foreach (string ruta in Directory.GetFiles(CarpetaCfdi, "*.xml"))
            {
                RegistroCfdi r = Leer(ruta);
                if (r != null) lista.Add(r);
            }
            lista.Sort((a, b) => a.FechaTimbradoUtc.CompareTo(b.FechaTimbradoUtc));
            return lista;
        }

        static RegistroCfdi Leer(string ruta)
        {
            try
            {
                var doc = new XmlDocument();
                doc.Load(ruta);
                XmlElement c = doc.DocumentElement;
                var em = (XmlElement)c.GetElementsByTagName("Emisor", c.NamespaceURI)[0];
                var re = (XmlElement)c.GetElementsByTagName("Receptor", c.NamespaceURI)[0];
                var tfd = (XmlElement)c.GetElementsByTagName("TimbreFiscalDigital", NsTfd)[0];
                var r = new RegistroCfdi
                {
                    Ruta = ruta,
                    Uuid = tfd.GetAttribute("UUID"),
                    EmisorRfc = Atr(em, "Rfc"), EmisorNombre = Atr(em, "Nombre"),
                    ReceptorRfc = Atr(re, "Rfc"), ReceptorNombre = Atr(re, "Nombre"),
                    Serie = Atr(c, "Serie"), Folio = Atr(c, "Folio"),
                    Tipo = Atr(c, "TipoDeComprobante"), Moneda = c.GetAttribute("Moneda"),
                    Total = Atr(c, "Total"), TipoCambio = c.GetAttribute("TipoCambio"),
                    FechaEmision = Fecha(Atr(c, "Fecha")),
                    FechaTimbradoUtc = AUtc(Fecha(tfd.GetAttribute("FechaTimbrado")))
                };
                string canc = Path.ChangeExtension(ruta, ".canc");
                if (File.Exists(canc))
                {
                    string[] lineas = File.ReadAllLines(canc);
                    string[] ultima = lineas[lineas.Length - 1].Split('|');
                    r.EstatusCancelacion = ultima[0];
                    r.FechaCancelacionUtc = Fecha(ultima[1]);
                }
                return r;
            }
            catch (Exception)
            {
                return null;
            }
        }

        public static void RegistrarCancelacion(RegistroCfdi r, string estatus, string motivo, string folioSustitucion)
        {
            File.AppendAllText(Path.ChangeExtension(r.Ruta, ".canc"),
                estatus + "|" + DateTime.UtcNow.ToString(FormatoFecha, CultureInfo.InvariantCulture) + "|" + motivo + "|" + folioSustitucion + Environment.NewLine);
        }

        public static DateTime Fecha(string s)
        {
            return DateTime.ParseExact(s.Trim(), FormatoFecha, CultureInfo.InvariantCulture);
        }
    }
}
