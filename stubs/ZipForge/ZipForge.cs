// Stand-in for ComponentAce ZipForge.NET (class ComponentAce.Compression.ZipForge.ZipForge), which
// can't be had here: only the members 002/004 call (FileName, OpenArchive, BaseDir, ExtractFiles,
// CloseArchive), handing the work on to System.IO.Compression.
//  - OpenArchive(FileMode) opens FileName (Open: it must exist; Create/CreateNew/OpenOrCreate/
//    Truncate as System.IO.FileMode says).
//  - ExtractFiles(mask) writes every entry whose file name matches the mask (* and ?, case
//    ignored; "*.*" takes every file; a mask with a folder part is matched against the whole
//    entry path) under BaseDir (the working folder when empty), keeping the entry's folders and
//    overwriting files already there. No matching entry extracts nothing.
//  - CloseArchive closes the archive; it does nothing when none is open.
using System;
using System.ComponentModel;
using System.IO;
using System.IO.Compression;
using System.Text.RegularExpressions;

namespace ComponentAce.Compression.ZipForge
{
    public class ZipForge : Component
    {
        private ZipArchive archivo;

        /// <summary>Path of the archive that OpenArchive opens.</summary>
        public string FileName { get; set; }

        /// <summary>Folder the extracted files go to.</summary>
        public string BaseDir { get; set; }

        public void OpenArchive(FileMode fileMode)
        {
            CloseArchive();
            if (string.IsNullOrEmpty(FileName))
                throw new InvalidOperationException("ZipForge: FileName is not set.");
            var flujo = new FileStream(FileName, fileMode, fileMode == FileMode.Open ? FileAccess.Read : FileAccess.ReadWrite);
            try
            {
                ZipArchiveMode modo = fileMode == FileMode.Open ? ZipArchiveMode.Read
                    : flujo.Length == 0 ? ZipArchiveMode.Create : ZipArchiveMode.Update;
                archivo = new ZipArchive(flujo, modo);
            }
            catch
            {
                flujo.Dispose();
                throw;
            }
        }

        public void ExtractFiles(string fileMask)
        {
            if (archivo == null)
                throw new InvalidOperationException("ZipForge: the archive is not open.");
            string destino = Path.GetFullPath(string.IsNullOrEmpty(BaseDir) ? Environment.CurrentDirectory : BaseDir);
            string normalizada = (fileMask ?? "*.*").Replace('\\', '/');
            bool conCarpeta = normalizada.Contains("/");
            Regex patron = Patron(normalizada);
            foreach (ZipArchiveEntry entrada in archivo.Entries)
            {
                string ruta = entrada.FullName.Replace('\\', '/');
                if (ruta.EndsWith("/")) continue;
                if (!patron.IsMatch(conCarpeta ? ruta : ruta.Substring(ruta.LastIndexOf('/') + 1))) continue;
                string salida = Path.Combine(destino, ruta.Replace('/', Path.DirectorySeparatorChar));
                Directory.CreateDirectory(Path.GetDirectoryName(salida));
                entrada.ExtractToFile(salida, true);
            }
        }

        public void CloseArchive()
        {
            if (archivo == null) return;
            archivo.Dispose();
            archivo = null;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) CloseArchive();
            base.Dispose(disposing);
        }

        /// <summary>Mask to pattern: * any run, ? one character, case ignored; "*.*" also takes names without a dot.</summary>
        private static Regex Patron(string mascara)
        {
            if (mascara.EndsWith("*.*")) mascara = mascara.Substring(0, mascara.Length - 3) + "*";
            string expresion = "^" + Regex.Escape(mascara).Replace(@"\*", ".*").Replace(@"\?", ".") + "$";
            return new Regex(expresion, RegexOptions.IgnoreCase | RegexOptions.CultureInvariant);
        }
    }
}
