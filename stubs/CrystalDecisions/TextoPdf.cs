// Part of the plain CrystalDecisions stand-in assembly (see Engine.cs): writes a list of text
// lines as a minimal, valid PDF 1.4 (Courier 9 pt, WinAnsiEncoding, US Letter pages). Content
// streams are not compressed: each line is one "(text) Tj" string, so the text can be found in
// the file's bytes (characters ( ) \ are escaped with a backslash; text is in Windows-1252).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;

namespace CrystalDecisions
{
    internal static class TextoPdf
    {
        internal const int Ancho = 100;          // characters per line (Courier 9 pt: 5.4 pt each)
        private const int LineasPorPagina = 64;  // 11 pt leading between 36 pt margins

        /// <summary>Joins fields after a prefix into lines of at most Ancho characters, breaking
        /// between fields (a field longer than a line is cut); continuation lines are indented.</summary>
        internal static List<string> Partir(string prefijo, IEnumerable<string> campos, string separador)
        {
            var lineas = new List<string>();
            string sangria = new string(' ', Math.Min(prefijo.Length, 8));
            var actual = new StringBuilder(prefijo);
            bool vacia = true;
            foreach (string campo in campos)
            {
                string texto = (campo ?? "").Replace("\r\n", " ").Replace('\n', ' ').Replace('\r', ' ');
                if (!vacia && actual.Length + separador.Length + texto.Length > Ancho)
                {
                    lineas.Add(actual.ToString());
                    actual.Clear().Append(sangria);
                    vacia = true;
                }
                if (!vacia) actual.Append(separador);
                actual.Append(texto);
                vacia = false;
                while (actual.Length > Ancho)
                {
                    lineas.Add(actual.ToString(0, Ancho));
                    string resto = actual.ToString(Ancho, actual.Length - Ancho);
                    actual.Clear().Append(sangria).Append(resto);
                }
            }
            lineas.Add(actual.ToString());
            return lineas;
        }

        internal static byte[] Escribir(string titulo, IList<string> lineas)
        {
            var paginas = new List<List<string>>();
            // An empty list still gives one blank page, since the loop runs while no page exists.
            for (int i = 0; i < lineas.Count || paginas.Count == 0; i += LineasPorPagina)
            {
                var pagina = new List<string>();
                for (int j = i; j < lineas.Count && j < i + LineasPorPagina; j++) pagina.Add(lineas[j]);
                paginas.Add(pagina);
            }

            var salida = new MemoryStream();
            var posiciones = new List<long>();
            Action<string> escribir = t => { byte[] b = Bytes(t); salida.Write(b, 0, b.Length); };
            Action<string> objeto = t =>
            {
                posiciones.Add(salida.Position);
                escribir(posiciones.Count.ToString(CultureInfo.InvariantCulture) + " 0 obj\n" + t + "\nendobj\n");
            };

            escribir("%PDF-1.4\n%\u00e2\u00e3\u00cf\u00d3\n");
            var hijos = new StringBuilder();
            for (int p = 0; p < paginas.Count; p++)
                hijos.Append(p == 0 ? "" : " ").Append((5 + 2 * p).ToString(CultureInfo.InvariantCulture)).Append(" 0 R");
            objeto("<< /Type /Catalog /Pages 2 0 R >>");
            objeto("<< /Type /Pages /Kids [" + hijos + "] /Count " + paginas.Count.ToString(CultureInfo.InvariantCulture) + " >>");
            objeto("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>");
            objeto("<< /Title (" + Escapar(titulo) + ") /Producer (CrystalDecisions stand-in) >>");
            for (int p = 0; p < paginas.Count; p++)
            {
                var contenido = new StringBuilder("BT\n/F1 9 Tf\n11 TL\n36 756 Td\n");
                foreach (string linea in paginas[p])
                    contenido.Append('(').Append(Escapar(linea)).Append(") Tj T*\n");
                contenido.Append("ET");
                string texto = contenido.ToString();
                objeto("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents "
                       + (6 + 2 * p).ToString(CultureInfo.InvariantCulture) + " 0 R >>");
                objeto("<< /Length " + Bytes(texto).Length.ToString(CultureInfo.InvariantCulture) + " >>\nstream\n" + texto + "\nendstream");
            }

            long inicioXref = salida.Position;
            var xref = new StringBuilder("xref\n0 " + (posiciones.Count + 1).ToString(CultureInfo.InvariantCulture) + "\n0000000000 65535 f \n");
            foreach (long pos in posiciones)
                xref.Append(pos.ToString("D10", CultureInfo.InvariantCulture)).Append(" 00000 n \n");
            xref.Append("trailer\n<< /Size ").Append((posiciones.Count + 1).ToString(CultureInfo.InvariantCulture))
                .Append(" /Root 1 0 R /Info 4 0 R >>\nstartxref\n").Append(inicioXref.ToString(CultureInfo.InvariantCulture)).Append("\n%%EOF\n");
            escribir(xref.ToString());
            return salida.ToArray();
        }

        private static string Escapar(string texto)
        {
            var sb = new StringBuilder(texto.Length);
            foreach (char c in texto)
            {
                if (c == '(' || c == ')' || c == '\\') sb.Append('\\');
                sb.Append(c < ' ' ? ' ' : c);
            }
            return sb.ToString();
        }

        /// <summary>Windows-1252 bytes (WinAnsiEncoding); characters it lacks become '?'.</summary>
        private static byte[] Bytes(string texto)
        {
            var b = new byte[texto.Length];
            for (int i = 0; i < texto.Length; i++)
            {
                char c = texto[i];
                switch (c)
                {
                    case '\u20ac': b[i] = 0x80; break;
                    case '\u2026': b[i] = 0x85; break;
                    case '\u2018': b[i] = 0x91; break;
                    case '\u2019': b[i] = 0x92; break;
                    case '\u201c': b[i] = 0x93; break;
                    case '\u201d': b[i] = 0x94; break;
                    case '\u2013': b[i] = 0x96; break;
                    case '\u2014': b[i] = 0x97; break;
                    default: b[i] = (byte)(c <= 0xFF && (c < 0x80 || c >= 0xA0) ? c : '?'); break;
                }
            }
            return b;
        }
    }
}
