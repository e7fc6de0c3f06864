// STAND-IN for the PAC's SOAP service "Utilerias" and the SAT's CFDI status service (ConsultaCFDIService), as
// 004's generated proxies call them (com/sf/ws/Utilerias, Service References/ValidarXml). A small HTTP server
// on 127.0.0.1 (port: first argument, else $PACWS_PORT, else 8085) answering SOAP 1.1 on any path, chosen by
// the operation element in the Body, from the store the connector stand-in writes (stubs/SF_ConectorWS,
// AlmacenPac.cs: $PAC_STANDIN_STORE, else <drive>\SierraDocs\PacStandIn of the working folder):
//   buscar      (SOAPAction urn:buscar, ns http://utilerias.timbrado.ws.cfdi.solucionfactible.com, data types
//               in .../xsd): the CFDIs stamped for parametros emisorRFC [receptorRFC, serie, folio, uuid] whose
//               FechaTimbrado (Mexico's central time) is within fechaTimbradoInicio..fechaTimbradoFin, paged by
//               offset/limit; return = status, mensaje, cantidad (all matches), cfdis (dates in UTC).
//   generarPDF  (urn:generarPDF): return = status, mensaje, pdf: a plain PDF with the CFDI's data (404 if the
//               uuid was not stamped here).
//   Consulta    (SOAPAction http://tempuri.org/IConsultaCFDIService/Consulta, ns http://tempuri.org/,
//               Acuse in http://schemas.datacontract.org/2004/07/Sat.Cfdi.Negocio.ConsultaCfdi.Servicio):
//               expresionImpresa "?re=..&rr=..&tt=..&id=uuid" -> CodigoEstatus, EsCancelable, Estado
//               (Vigente/Cancelado), EstatusCancelacion; "N - 602" when no such CFDI.
// Any other operation answers a SOAP fault. Credentials are not checked.
// It is also the HTTP proxy the programs' connectivity probe (IsConnectionAvailable: a GET of
// http://www.google.com/) goes through here: on 127.0.0.1:$PACWS_PROXY_PORT (else 8086) every proxied
// request is answered 200 with an empty body (tools/start.sh and tools/test.sh set http_proxy to it and
// no_proxy to 127.0.0.1,localhost, so the SOAP calls above stay direct).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;
using System.Xml;

namespace SF_ConectorWS_TypeLib
{
    static class Program
    {
        const string NsSoap = "http://schemas.xmlsoap.org/soap/envelope/";
        const string NsUtl = "http://utilerias.timbrado.ws.cfdi.solucionfactible.com";
        const string NsUtlXsd = "http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd";
        const string NsSat = "http://tempuri.org/";
        const string NsAcuse = "http://schemas.datacontract.org/2004/07/Sat.Cfdi.Negocio.ConsultaCfdi.Servicio";

        static int Main(string[] args)
        {
            string puerto = args.Length > 0 ? args[0] : Environment.GetEnvironmentVariable("PACWS_PORT");
            if (string.IsNullOrEmpty(puerto)) puerto = "8085";
            var oyente = new HttpListener();
            oyente.Prefixes.Add("http://127.0.0.1:" + puerto + "/");
            oyente.Start();
            string proxy = Environment.GetEnvironmentVariable("PACWS_PROXY_PORT");
            var sonda = new System.Net.Sockets.TcpListener(IPAddress.Loopback, int.Parse(string.IsNullOrEmpty(proxy) ? "8086" : proxy));
            sonda.Start();
            new System.Threading.Thread(() => { while (true) Sondear(sonda.AcceptTcpClient()); }) { IsBackground = true }.Start();
            Console.WriteLine("pacws: http://127.0.0.1:" + puerto + "/  store " + AlmacenPac.Carpeta);
            while (true)
            {
                HttpListenerContext ctx = oyente.GetContext();
                try
                {
                    Atender(ctx);
                }
                catch (Exception ex)
                {
                    Console.WriteLine("pacws: " + ex.Message);
                    try { Responder(ctx, 500, Falla(ex.Message)); } catch (Exception) { }
                }
            }
        }

        /// <summary>A proxied request of the connectivity probe: its headers are read and 200 is answered.</summary>
        static void Sondear(System.Net.Sockets.TcpClient cliente)
        {
            try
            {
                using (cliente)
                {
                    var s = cliente.GetStream();
                    var r = new StreamReader(s, Encoding.ASCII);
                    // Only the request line and headers are read. Any request body is left unread
                    // and nothing is forwarded to the target host, whereas a real HTTP proxy
                    // relays the request and passes back the origin's answer. A CONNECT also gets
                    // this 200, and then the connection closes, so an HTTPS request sent through
                    // this proxy fails.
                    string linea = r.ReadLine();
                    Console.WriteLine("pacws: proxy " + linea);
                    while (!string.IsNullOrEmpty(linea)) linea = r.ReadLine();
                    byte[] datos = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK\r\nContent-Length: 0\r\nConnection: close\r\n\r\n");
                    s.Write(datos, 0, datos.Length);
                }
            }
            catch (Exception ex) { Console.WriteLine("pacws: proxy " + ex.Message); }
        }

        static void Atender(HttpListenerContext ctx)
        {
            var peticion = new XmlDocument { XmlResolver = null };
            using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8))
                peticion.LoadXml(r.ReadToEnd());
            XmlElement op = null;
            foreach (XmlNode n in peticion.GetElementsByTagName("Body", NsSoap)[0].ChildNodes)
                if (n is XmlElement) { op = (XmlElement)n; break; }
            string nombre = op == null ? "" : op.LocalName;
            Console.WriteLine("pacws: " + nombre);
            var sb = new StringBuilder();
            using (XmlWriter w = XmlWriter.Create(sb, new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                w.WriteStartElement("s", "Envelope", NsSoap);
                w.WriteStartElement("s", "Body", NsSoap);
                switch (nombre)
                {
                    case "buscar": Buscar(op, w); break;
                    case "generarPDF": GenerarPdf(op, w); break;
                    case "Consulta": Consulta(op, w); break;
                    default:
                        w.WriteStartElement("s", "Fault", NsSoap);
                        w.WriteElementString("faultcode", "s:Client");
                        w.WriteElementString("faultstring", "Operación no disponible: " + nombre);
                        w.WriteEndElement();
                        break;
                }
                w.WriteEndElement();
                w.WriteEndElement();
            }
            Responder(ctx, nombre == "buscar" || nombre == "generarPDF" || nombre == "Consulta" ? 200 : 500, sb.ToString());
        }

        static void Responder(HttpListenerContext ctx, int codigo, string xml)
        {
            byte[] datos = Encoding.UTF8.GetBytes(xml);
            ctx.Response.StatusCode = codigo;
            ctx.Response.ContentType = "text/xml; charset=utf-8";
            ctx.Response.ContentLength64 = datos.Length;
            ctx.Response.OutputStream.Write(datos, 0, datos.Length);
            ctx.Response.OutputStream.Close();
        }

        static string Falla(string mensaje)
        {
            return "<s:Envelope xmlns:s=\"" + NsSoap + "\"><s:Body><s:Fault><faultcode>s:Server</faultcode><faultstring>" +
                   System.Security.SecurityElement.Escape(mensaje) + "</faultstring></s:Fault></s:Body></s:Envelope>";
        }

        /// <summary>Text of the first descendant with that local name, whatever its namespace ("" if none or nil).</summary>
        static string Valor(XmlElement e, string nombre)
        {
            foreach (XmlNode n in e.GetElementsByTagName("*"))
                if (n.LocalName == nombre) return n.InnerText.Trim();
            return "";
        }

        static DateTime? FechaMexico(string s)
        {
            if (s == "") return null;
            DateTime d = DateTime.Parse(s, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind);
            if (d.Kind == DateTimeKind.Local) d = d.ToUniversalTime();
            return d.Kind == DateTimeKind.Utc ? AlmacenPac.AHoraMexico(d) : d;
        }

        static string Utc(DateTime d) { return d.ToString(AlmacenPac.FormatoFecha, CultureInfo.InvariantCulture); }

        static void Buscar(XmlElement op, XmlWriter w)
        {
            string emisor = Valor(op, "emisorRFC"), receptor = Valor(op, "receptorRFC"), serie = Valor(op, "serie"),
                   folio = Valor(op, "folio"), uuid = Valor(op, "uuid"), lim = Valor(op, "limit"), off = Valor(op, "offset");
            DateTime? inicio = FechaMexico(Valor(op, "fechaTimbradoInicio")), fin = FechaMexico(Valor(op, "fechaTimbradoFin"));
            var hallados = new List<RegistroCfdi>();
            foreach (RegistroCfdi r in AlmacenPac.Todos())
            {
                DateTime fecha = AlmacenPac.AHoraMexico(r.FechaTimbradoUtc);
                if ((emisor == "" || string.Equals(emisor, r.EmisorRfc, StringComparison.OrdinalIgnoreCase)) &&
                    (receptor == "" || string.Equals(receptor, r.ReceptorRfc, StringComparison.OrdinalIgnoreCase)) &&
                    (serie == "" || serie == r.Serie) && (folio == "" || folio == r.Folio) &&
                    (uuid == "" || string.Equals(uuid, r.Uuid, StringComparison.OrdinalIgnoreCase)) &&
                    (inicio == null || fecha >= inicio.Value) && (fin == null || fecha <= fin.Value))
                    hallados.Add(r);
            }
            int desde = off == "" ? 0 : int.Parse(off, CultureInfo.InvariantCulture);
            int cuantos = lim == "" ? hallados.Count : int.Parse(lim, CultureInfo.InvariantCulture);

            w.WriteStartElement("buscarResponse", NsUtl);
            w.WriteStartElement("return", NsUtl);
            w.WriteElementString("status", NsUtlXsd, "200");
            w.WriteElementString("mensaje", NsUtlXsd, "Búsqueda terminada");
            w.WriteElementString("cantidad", NsUtlXsd, hallados.Count.ToString(CultureInfo.InvariantCulture));
            for (int i = desde; i < hallados.Count && i < desde + cuantos; i++)
            {
                RegistroCfdi r = hallados[i];
                w.WriteStartElement("cfdis", NsUtlXsd);
                w.WriteElementString("uuid", NsUtlXsd, r.Uuid);
                w.WriteElementString("serie", NsUtlXsd, r.Serie);
                w.WriteElementString("folio", NsUtlXsd, r.Folio);
                w.WriteElementString("emisorRFC", NsUtlXsd, r.EmisorRfc);
                w.WriteElementString("receptorRFC", NsUtlXsd, r.ReceptorRfc);
                w.WriteElementString("receptorNombre", NsUtlXsd, r.ReceptorNombre);
                w.WriteElementString("fechaEmision", NsUtlXsd, Utc(AlmacenPac.AUtc(r.FechaEmision)));
                w.WriteElementString("fechaTimbrado", NsUtlXsd, Utc(r.FechaTimbradoUtc));
                w.WriteElementString("fechaCancelacion", NsUtlXsd, Utc(r.Cancelado ? FechaCancelacion(r) : DateTime.MinValue));
                w.WriteElementString("total", NsUtlXsd, r.Total == "" ? "0" : r.Total);
                w.WriteElementString("cancelado", NsUtlXsd, r.Cancelado ? "true" : "false");
                w.WriteEndElement();
            }
            w.WriteEndElement();
            w.WriteEndElement();
        }

        /// <summary>When the cancellation took effect: at the request, or 72 hours later when it waited for the receiver.</summary>
        static DateTime FechaCancelacion(RegistroCfdi r)
        {
            return r.EstatusCancelacion == "211" ? r.FechaCancelacionUtc.AddHours(72) : r.FechaCancelacionUtc;
        }

        static void GenerarPdf(XmlElement op, XmlWriter w)
        {
            RegistroCfdi r = AlmacenPac.Buscar(Valor(op, "uuid"));
            w.WriteStartElement("generarPDFResponse", NsUtl);
            w.WriteStartElement("return", NsUtl);
            w.WriteElementString("status", NsUtlXsd, r == null ? "404" : "200");
            w.WriteElementString("mensaje", NsUtlXsd, r == null ? "UUID no encontrado" : "PDF generado");
            if (r != null)
            {
                byte[] pdf = PdfSimple.Crear(LineasCfdi(r));
                w.WriteStartElement("pdf", NsUtlXsd);
                w.WriteBase64(pdf, 0, pdf.Length);
                w.WriteEndElement();
            }
            w.WriteEndElement();
            w.WriteEndElement();
        }

        /// <summary>The printed form of a CFDI: its header, parties, concepts, totals and stamp.</summary>
        static List<string> LineasCfdi(RegistroCfdi r)
        {
            var doc = new XmlDocument();
            doc.Load(r.Ruta);
            XmlElement c = doc.DocumentElement;
            var l = new List<string>();
            l.Add("CFDI " + c.GetAttribute("Version") + "  Tipo " + c.GetAttribute("TipoDeComprobante") + "  Serie " + r.Serie + "  Folio " + r.Folio);
            if (r.Cancelado) l.Add("*** CANCELADO ***");
            l.Add("Fecha " + c.GetAttribute("Fecha") + "  Lugar de expedición " + c.GetAttribute("LugarExpedicion"));
            l.Add("Emisor: " + r.EmisorRfc + "  " + r.EmisorNombre);
            l.Add("Receptor: " + r.ReceptorRfc + "  " + r.ReceptorNombre);
            l.Add("");
            foreach (XmlElement k in c.GetElementsByTagName("Concepto", AlmacenPac.NsCfdi))
                l.Add(k.GetAttribute("Cantidad") + " " + k.GetAttribute("ClaveUnidad") + "  " + k.GetAttribute("Descripcion") +
                      "  " + k.GetAttribute("ValorUnitario") + "  " + k.GetAttribute("Importe"));
            l.Add("");
            l.Add("Subtotal " + c.GetAttribute("SubTotal") + "  Total " + r.Total + " " + r.Moneda + "  Forma de pago " +
                  c.GetAttribute("FormaPago") + "  Método de pago " + c.GetAttribute("MetodoPago"));
            var tfd = (XmlElement)c.GetElementsByTagName("TimbreFiscalDigital", AlmacenPac.NsTfd)[0];
            l.Add("Folio fiscal " + r.Uuid + "  Fecha de timbrado " + tfd.GetAttribute("FechaTimbrado"));
            l.Add("No. certificado emisor " + c.GetAttribute("NoCertificado") + "  No. certificado SAT " + tfd.GetAttribute("NoCertificadoSAT"));
            l.Add("Sello CFD:");
            Partir(l, tfd.GetAttribute("SelloCFD"));
            l.Add("Sello SAT:");
            Partir(l, tfd.GetAttribute("SelloSAT"));
            return l;
        }

        static void Partir(List<string> l, string texto)
        {
            for (int i = 0; i < texto.Length; i += 90) l.Add(texto.Substring(i, Math.Min(90, texto.Length - i)));
        }

        static void Consulta(XmlElement op, XmlWriter w)
        {
            string expresion = Valor(op, "expresionImpresa");
            var p = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            foreach (string par in expresion.TrimStart('?').Split('&'))
            {
                int i = par.IndexOf('=');
                if (i > 0) p[par.Substring(0, i).Trim()] = par.Substring(i + 1).Trim();
            }
            string id, re, rr, tt;
            p.TryGetValue("id", out id); p.TryGetValue("re", out re); p.TryGetValue("rr", out rr); p.TryGetValue("tt", out tt);
            RegistroCfdi r = AlmacenPac.Buscar(id);
            decimal a, b;
            bool coincide = r != null && string.Equals(re, r.EmisorRfc, StringComparison.OrdinalIgnoreCase) &&
                string.Equals(rr, r.ReceptorRfc, StringComparison.OrdinalIgnoreCase) &&
                decimal.TryParse(tt, NumberStyles.Number, CultureInfo.InvariantCulture, out a) &&
                decimal.TryParse(r.Total, NumberStyles.Number, CultureInfo.InvariantCulture, out b) && a == b;

            w.WriteStartElement("ConsultaResponse", NsSat);
            w.WriteStartElement("ConsultaResult", NsSat);
            if (!coincide)
            {
                w.WriteElementString("CodigoEstatus", NsAcuse, "N - 602: Comprobante no encontrado.");
                w.WriteElementString("EsCancelable", NsAcuse, "");
                w.WriteElementString("Estado", NsAcuse, "No Encontrado");
                w.WriteElementString("EstatusCancelacion", NsAcuse, "");
            }
            else
            {
                string estatus = "";
                if (r.Cancelado)
                    estatus = r.EstatusCancelacion == "211" ? "Plazo vencido" : "Cancelado sin aceptación";
                else if (r.EstatusCancelacion == "211")
                    estatus = "En proceso";
                w.WriteElementString("CodigoEstatus", NsAcuse, "S - Comprobante obtenido satisfactoriamente.");
                w.WriteElementString("EsCancelable", NsAcuse, r.RequiereAceptacion ? "Cancelable con aceptación" : "Cancelable sin aceptación");
                w.WriteElementString("Estado", NsAcuse, r.Cancelado ? "Cancelado" : "Vigente");
                w.WriteElementString("EstatusCancelacion", NsAcuse, estatus);
            }
            w.WriteEndElement();
            w.WriteEndElement();
        }
    }

    /// <summary>A plain PDF of text lines (Helvetica, WinAnsi), 60 lines a page.</summary>
    static class PdfSimple
    {
        public static byte[] Crear(List<string> lineas)
        {
            Encoding ansi = Encoding.GetEncoding(1252);
            var paginas = new List<string>();
            for (int i = 0; i < Math.Max(1, lineas.Count); i += 60)
            {
                var sb = new StringBuilder("BT /F1 9 Tf 40 800 Td 12 TL\n");
                for (int j = i; j < lineas.Count && j < i + 60; j++)
                    sb.Append('(').Append(lineas[j].Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") '\n");
                sb.Append("ET\n");
                paginas.Add(sb.ToString());
            }
            var objetos = new List<string>();
            int n = paginas.Count;
            var kids = new StringBuilder();
            for (int i = 0; i < n; i++) kids.Append(4 + 2 * i).Append(" 0 R ");
            objetos.Add("<< /Type /Catalog /Pages 2 0 R >>");
            objetos.Add("<< /Type /Pages /Kids [" + kids + "] /Count " + n + " >>");
            objetos.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>");
            foreach (string contenido in paginas)
            {
                objetos.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (objetos.Count + 2) + " 0 R >>");
                objetos.Add("<< /Length " + ansi.GetByteCount(contenido) + " >>\nstream\n" + contenido + "endstream");
            }
            var ms = new MemoryStream();
            var desplazamientos = new List<long>();
            Escribir(ms, ansi, "%PDF-1.4\n");
            for (int i = 0; i < objetos.Count; i++)
            {
                desplazamientos.Add(ms.Length);
                Escribir(ms, ansi, (i + 1) + " 0 obj\n" + objetos[i] + "\nendobj\n");
            }
            long xref = ms.Length;
            var t = new StringBuilder("xref\n0 " + (objetos.Count + 1) + "\n0000000000 65535 f \n");
            foreach (long d in desplazamientos) t.Append(d.ToString("0000000000")).Append(" 00000 n \n");
            t.Append("trailer\n<< /Size " + (objetos.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            Escribir(ms, ansi, t.ToString());
            return ms.ToArray();
        }

        static void Escribir(Stream s, Encoding e, string texto)
        {
            byte[] b = e.GetBytes(texto);
            s.Write(b, 0, b.Length);
        }
    }
}
