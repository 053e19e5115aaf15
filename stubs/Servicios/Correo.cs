// Stand-in for the mail server (SMTP) that Emailer.Correo sends through (CONFIGURACION_EMAIL's host and
// port): it accepts each message, signing in any account that asks, and writes it whole, as it was sent,
// to a file of its own in the correo folder under the data folder. It relays nothing.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace Servicios
{
    static class Correo
    {
        static readonly Encoding Bytes = Encoding.GetEncoding("ISO-8859-1"); // one char a byte: the message is kept as sent
        static int enviados;

        public static void Iniciar(int puerto)
        {
            var oyentes = new List<TcpListener> { new TcpListener(IPAddress.Loopback, puerto) };
            if (Socket.OSSupportsIPv6) oyentes.Add(new TcpListener(IPAddress.IPv6Loopback, puerto));
            foreach (var o in oyentes.ToArray())
                try { o.Start(); } catch (SocketException) when (o.LocalEndpoint.AddressFamily == AddressFamily.InterNetworkV6) { oyentes.Remove(o); }
            foreach (var o in oyentes)
                new Thread(() => { while (true) { var c = o.AcceptTcpClient(); new Thread(() => Sesion(c)) { IsBackground = true }.Start(); } }) { IsBackground = true }.Start();
        }

        static void Sesion(TcpClient cliente)
        {
            using (cliente)
            using (var red = cliente.GetStream())
            using (var lector = new StreamReader(red, Bytes))
            using (var escritor = new StreamWriter(red, Bytes) { NewLine = "\r\n", AutoFlush = true })
            {
                escritor.WriteLine("220 localhost SMTP stand-in");
                string remitente = null;
                var destinatarios = new List<string>();
                string linea;
                while ((linea = lector.ReadLine()) != null)
                {
                    var orden = linea.Split(' ')[0].ToUpperInvariant();
                    switch (orden)
                    {
                        case "EHLO":
                            escritor.WriteLine("250-localhost");
                            escritor.WriteLine("250 AUTH LOGIN PLAIN");
                            break;
                        case "HELO": escritor.WriteLine("250 localhost"); break;
                        case "AUTH":
                            // LOGIN asks for the user and the password; PLAIN takes them on the line or asks once.
                            var partes = linea.Split(' ');
                            if (partes.Length > 1 && partes[1].Equals("LOGIN", StringComparison.OrdinalIgnoreCase))
                            {
                                if (partes.Length < 3) { escritor.WriteLine("334 VXNlcm5hbWU6"); lector.ReadLine(); }
                                escritor.WriteLine("334 UGFzc3dvcmQ6"); lector.ReadLine();
                            }
                            else if (partes.Length == 2) { escritor.WriteLine("334 "); lector.ReadLine(); }
                            escritor.WriteLine("235 Authentication successful");
                            break;
                        case "MAIL": remitente = Direccion(linea); destinatarios.Clear(); escritor.WriteLine("250 OK"); break;
                        case "RCPT":
                            if (remitente == null) escritor.WriteLine("503 MAIL first");
                            else { destinatarios.Add(Direccion(linea)); escritor.WriteLine("250 OK"); }
                            break;
                        case "DATA":
                            if (destinatarios.Count == 0) { escritor.WriteLine("503 RCPT first"); break; }
                            escritor.WriteLine("354 End data with <CR><LF>.<CR><LF>");
                            var mensaje = new StringBuilder();
                            while ((linea = lector.ReadLine()) != null && linea != ".")
                                mensaje.Append(linea.StartsWith(".") ? linea.Substring(1) : linea).Append("\r\n");
                            escritor.WriteLine("250 OK " + Guardar(mensaje.ToString()));
                            remitente = null; destinatarios.Clear();
                            break;
                        case "RSET": remitente = null; destinatarios.Clear(); escritor.WriteLine("250 OK"); break;
                        case "NOOP": escritor.WriteLine("250 OK"); break;
                        case "QUIT": escritor.WriteLine("221 Bye"); return;
                        default: escritor.WriteLine("502 Command not implemented"); break;
                    }
                }
            }
        }

        static string Direccion(string linea)
        {
            int a = linea.IndexOf('<'), b = linea.LastIndexOf('>');
            return a >= 0 && b > a ? linea.Substring(a + 1, b - a - 1) : linea.Substring(linea.IndexOf(':') + 1).Trim();
        }

        static string Guardar(string mensaje)
        {
            var carpeta = Path.Combine(Programa.Datos, "correo");
            Directory.CreateDirectory(carpeta);
            var nombre = DateTime.Now.ToString("yyyyMMdd-HHmmss") + "-" + Interlocked.Increment(ref enviados) + ".eml";
            File.WriteAllText(Path.Combine(carpeta, nombre), mensaje, Bytes);
            return nombre;
        }
    }
}
