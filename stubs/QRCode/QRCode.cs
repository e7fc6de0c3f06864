// STAND-IN for QRCode.exe, the suite's QR helper in the install folder (%programfiles%\Sistemas SIERRA\
// Facturación Rfc), which the reprint forms and the kiosk start after writing the QR text to
// <drive>\SierraDocs\BitMaps\QRCode.txt and passing it as the argument; they wait for it and then load
// <drive>\SierraDocs\BitMaps\QRCode.bmp. It writes that image (300 x 300) with ZXing.Net from the
// argument, else from QRCode.txt. <drive> is the first two characters of the working folder, as in
// the programs (Mid(CurDir, 1, 2)); here /X of /X/...
// The callers start it by a path with backslashes, from which Mono finds no base folder for zxing.dll:
// it is loaded from the folder of this program.
using System;
using System.Drawing.Imaging;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using ZXing;

static class QRCode
{
    static int Main(string[] args)
    {
        AppDomain.CurrentDomain.AssemblyResolve += (s, e) =>
        {
            string dll = Path.Combine(Path.GetDirectoryName(typeof(QRCode).Assembly.Location.Replace('\\', '/')), new AssemblyName(e.Name).Name + ".dll");
            return File.Exists(dll) ? Assembly.LoadFrom(dll) : null;
        };
        return Escribir(args);
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    static int Escribir(string[] args)
    {
        string carpeta = Path.Combine(Directory.GetCurrentDirectory().Substring(0, 2), "SierraDocs", "BitMaps");
        string texto = args.Length > 0 ? string.Join(" ", args) : File.ReadAllText(Path.Combine(carpeta, "QRCode.txt")).Trim();
        var escritor = new BarcodeWriter { Format = BarcodeFormat.QR_CODE };
        escritor.Options.Height = 300;
        escritor.Options.Width = 300;
        Directory.CreateDirectory(carpeta);
        using (var imagen = escritor.Write(texto))
            imagen.Save(Path.Combine(carpeta, "QRCode.bmp"), ImageFormat.Bmp);
        return 0;
    }
}
