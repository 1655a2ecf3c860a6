// Stands in for the CUPS print server (outside server that cannot be had here). Windows always
// has a printer; this machine has none, and the programs list the installed printers
// (PrinterSettings.InstalledPrinters, which Mono reads from CUPS through libcups) and refuse to
// print without one. This IPP server answers libcups' printer requests (CUPS-Get-Default,
// CUPS-Get-Printers, Get-Printer-Attributes) with one printer, MiteRioPrinter, the default.
// Jobs never reach it: the report stand-ins (stubs/VBReport, stubs/Pao) save what they print as
// files. Usage: mono CupsStandin.exe [port]   (clients set CUPS_SERVER=127.0.0.1:port)
using System;
using System.IO;
using System.Net;
using System.Text;

namespace CupsStandin
{
    internal static class Program
    {
        private const string PrinterName = "MiteRioPrinter";

        private static void Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : 6310;
            var listener = new HttpListener();
            // Local only; libcups names the host localhost in its requests.
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Prefixes.Add("http://localhost:" + port + "/");
            listener.Start();
            Console.WriteLine("CUPS stand-in on 127.0.0.1:" + port);
            while (true)
            {
                var ctx = listener.GetContext();
                try { Answer(ctx, port); }
                catch (Exception ex) { Console.Error.WriteLine(ex.Message); }
                finally { ctx.Response.Close(); }
            }
        }

        private static void Answer(HttpListenerContext ctx, int port)
        {
            if (ctx.Request.HttpMethod != "POST") { ctx.Response.StatusCode = 404; return; }
            var ms = new MemoryStream();
            ctx.Request.InputStream.CopyTo(ms);
            var req = ms.ToArray();
            int op = req.Length >= 4 ? (req[2] << 8) | req[3] : 0;
            var res = new MemoryStream();
            res.Write(new byte[] { 2, 0, 0, 0 }, 0, 4);                  // IPP 2.0, successful-ok
            res.Write(req, 4, Math.Min(4, Math.Max(0, req.Length - 4)));  // request-id
            res.WriteByte(0x01);                                          // operation attributes
            Attr(res, 0x47, "attributes-charset", Encoding.ASCII.GetBytes("utf-8"));
            Attr(res, 0x48, "attributes-natural-language", Encoding.ASCII.GetBytes("ja"));
            if (op == 0x4001 || op == 0x4002 || op == 0x000B)             // get-default, get-printers, get-printer-attributes
            {
                res.WriteByte(0x04);                                      // printer attributes
                Attr(res, 0x42, "printer-name", Encoding.UTF8.GetBytes(PrinterName));
                Attr(res, 0x45, "printer-uri-supported", Encoding.ASCII.GetBytes("ipp://127.0.0.1:" + port + "/printers/" + PrinterName));
                Attr(res, 0x45, "device-uri", Encoding.ASCII.GetBytes("file:///dev/null"));
                Attr(res, 0x23, "printer-state", Int(3));                 // idle
                Attr(res, 0x23, "printer-type", Int(0x4 | 0x8));          // black/white, color
                Attr(res, 0x22, "printer-is-accepting-jobs", new byte[] { 1 });
                Attr(res, 0x41, "printer-info", Encoding.UTF8.GetBytes(PrinterName));
                Attr(res, 0x41, "printer-location", new byte[0]);
                Attr(res, 0x41, "printer-make-and-model", Encoding.ASCII.GetBytes("Generic PostScript Printer"));
                Attr(res, 0x41, "printer-state-message", new byte[0]);
            }
            res.WriteByte(0x03);                                          // end of attributes
            ctx.Response.ContentType = "application/ipp";
            var body = res.ToArray();
            ctx.Response.ContentLength64 = body.Length;
            ctx.Response.OutputStream.Write(body, 0, body.Length);
        }

        private static byte[] Int(int v) { return new[] { (byte)(v >> 24), (byte)(v >> 16), (byte)(v >> 8), (byte)v }; }

        private static void Attr(Stream s, byte tag, string name, byte[] value)
        {
            var n = Encoding.ASCII.GetBytes(name);
            s.WriteByte(tag);
            s.WriteByte((byte)(n.Length >> 8)); s.WriteByte((byte)n.Length);
            s.Write(n, 0, n.Length);
            s.WriteByte((byte)(value.Length >> 8)); s.WriteByte((byte)value.Length);
            s.Write(value, 0, value.Length);
        }
    }
}
