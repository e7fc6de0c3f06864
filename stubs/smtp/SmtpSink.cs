// STAND-IN for the mail server the programs' parameters name (RfcParametros: server, port, user, password):
// an SMTP sink on 127.0.0.1 (port: first argument, else $SMTP_SINK_PORT, else 2525) that accepts every
// message and stores it as a .eml file (the DATA as sent, after X-Envelope-From / X-Envelope-To lines) in
// $SMTP_SINK_DIR, else <drive>\SierraDocs\SmtpSink (<drive> = first two characters of the working folder).
// It offers AUTH LOGIN/PLAIN and takes any user (a sink, not a sign-in service); no STARTTLS, so the
// programs' SSL flag must be off for it.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace SmtpSink
{
    static class Program
    {
        static string carpeta;
        static int contador;

        static int Main(string[] args)
        {
            string puerto = args.Length > 0 ? args[0] : Environment.GetEnvironmentVariable("SMTP_SINK_PORT");
            if (string.IsNullOrEmpty(puerto)) puerto = "2525";
            carpeta = Environment.GetEnvironmentVariable("SMTP_SINK_DIR");
            if (string.IsNullOrEmpty(carpeta))
            {
                char s = Path.DirectorySeparatorChar;
                carpeta = (Environment.CurrentDirectory + " ").Substring(0, 2).Trim() + s + "SierraDocs" + s + "SmtpSink";
            }
            Directory.CreateDirectory(carpeta);
            var oyente = new TcpListener(IPAddress.Loopback, int.Parse(puerto, CultureInfo.InvariantCulture));
            oyente.Start();
            Console.WriteLine("smtpsink: 127.0.0.1:" + puerto + "  folder " + carpeta);
            while (true)
            {
                TcpClient cliente = oyente.AcceptTcpClient();
                new Thread(() => Sesion(cliente)) { IsBackground = true }.Start();
            }
        }

        static void Sesion(TcpClient cliente)
        {
            try
            {
                using (cliente)
                using (NetworkStream red = cliente.GetStream())
                {
                    var entrada = new StreamReader(red, new UTF8Encoding(false));
                    var salida = new StreamWriter(red, new UTF8Encoding(false)) { NewLine = "\r\n", AutoFlush = true };
                    string de = "";
                    var para = new List<string>();
                    salida.WriteLine("220 localhost SMTP sink ready");
                    string linea;
                    while ((linea = entrada.ReadLine()) != null)
                    {
                        // Commands are recognized by their first four characters alone, so STAR
                        // stands for STARTTLS. No order is enforced: MAIL, RCPT and DATA are taken
                        // before EHLO or MAIL, and a DATA with no recipients is still stored,
                        // where a real SMTP server answers 503 for a bad sequence.
                        string orden = linea.Length >= 4 ? linea.Substring(0, 4).ToUpperInvariant() : linea.ToUpperInvariant();
                        if (orden == "EHLO")
                        {
                            salida.WriteLine("250-localhost");
                            salida.WriteLine("250-8BITMIME");
                            salida.WriteLine("250 AUTH LOGIN PLAIN");
                        }
                        else if (orden == "HELO") salida.WriteLine("250 localhost");
                        else if (orden == "AUTH")
                        {
                            string[] p = linea.Split(' ');
                            if (p.Length > 1 && p[1].ToUpperInvariant() == "LOGIN")
                            {
                                if (p.Length < 3) { salida.WriteLine("334 VXNlcm5hbWU6"); entrada.ReadLine(); }
                                salida.WriteLine("334 UGFzc3dvcmQ6");
                                entrada.ReadLine();
                            }
                            else if (p.Length < 3)
                            {
                                salida.WriteLine("334 ");
                                entrada.ReadLine();
                            }
                            salida.WriteLine("235 2.7.0 Authentication successful");
                        }
                        else if (orden == "MAIL") { de = Direccion(linea); para.Clear(); salida.WriteLine("250 2.1.0 OK"); }
                        else if (orden == "RCPT") { para.Add(Direccion(linea)); salida.WriteLine("250 2.1.5 OK"); }
                        else if (orden == "DATA")
                        {
                            salida.WriteLine("354 End data with <CR><LF>.<CR><LF>");
                            var texto = new StringBuilder();
                            texto.Append("X-Envelope-From: ").Append(de).Append("\r\n");
                            texto.Append("X-Envelope-To: ").Append(string.Join(", ", para)).Append("\r\n");
                            while ((linea = entrada.ReadLine()) != null && linea != ".")
                                texto.Append(linea.StartsWith("..") ? linea.Substring(1) : linea).Append("\r\n");
                            // The file is written even when the connection drops before the lone
                            // "." line, so a cut-off message is stored; a real server delivers
                            // only after that line and its 250 reply. Only lines beginning with
                            // two dots lose their first dot.
                            string nombre = DateTime.Now.ToString("yyyyMMdd-HHmmss-fff", CultureInfo.InvariantCulture) + "-" +
                                            Interlocked.Increment(ref contador) + ".eml";
                            File.WriteAllText(Path.Combine(carpeta, nombre), texto.ToString(), new UTF8Encoding(false));
                            Console.WriteLine("smtpsink: " + nombre + " from " + de + " to " + string.Join(", ", para));
                            salida.WriteLine("250 2.0.0 OK stored as " + nombre);
                        }
                        else if (orden == "RSET") { de = ""; para.Clear(); salida.WriteLine("250 2.0.0 OK"); }
                        else if (orden == "NOOP") salida.WriteLine("250 2.0.0 OK");
                        else if (orden == "QUIT") { salida.WriteLine("221 2.0.0 Bye"); break; }
                        else if (orden == "STAR") salida.WriteLine("454 4.7.0 TLS not available");
                        else salida.WriteLine("502 5.5.2 Command not recognized");
                    }
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("smtpsink: " + ex.Message);
            }
        }

        static string Direccion(string linea)
        {
            int i = linea.IndexOf('<'), j = linea.IndexOf('>');
            return i >= 0 && j > i ? linea.Substring(i + 1, j - i - 1) : linea.Substring(linea.IndexOf(':') + 1).Trim();
        }
    }
}
