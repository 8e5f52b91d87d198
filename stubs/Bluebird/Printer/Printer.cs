// Stand-in for the Bluebird terminal SDK's printer (Bluebird.BIP.Printer.Printer, the built-in receipt
// printer of the Bluebird terminal), with only the members the project calls. Once opened it is ready
// with paper. What it prints is appended as text (UTF-8) to the file named by STUB_PRINT_FILE
// (nothing when unset); a printed bitmap gives a line "[BITMAP name]", as the native printer stand-ins do.
using System;
using System.IO;
using System.Text;

namespace Bluebird.BIP.Printer
{
    public class Printer
    {
        private bool opened;

        /// <summary>Opens the printer on the given port (0 = the built-in printer).</summary>
        public bool Open(int port) { opened = true; return true; }

        public bool Close() { bool was = opened; opened = false; return was; }

        public bool SetDensity(int density) { return opened; }

        public bool SetLineSpacing(int spacing) { return opened; }

        public bool RegisterFontType(int fontType) { return opened; }

        /// <summary>Printing is done when each call returns, so there is nothing to wait for.</summary>
        public bool WaitUntilPrintEnd() { return opened; }

        /// <summary>Prints text; the style bits (font, bold, double size) do not show in plain text.
        /// CR and other control characters are dropped, as on paper.</summary>
        public bool PrintText(string text, uint style)
        {
            if (!opened) return false;
            var sb = new StringBuilder();
            foreach (char c in text ?? "")
                if (c == '\n' || c == '\t' || c >= ' ') sb.Append(c);
            Append(sb.ToString(), false);
            return true;
        }

        /// <summary>Prints a bitmap file; fails when the file is missing. Names are matched without
        /// regard to case, as on the device's file system.</summary>
        public bool PrintBitmap(string path, int align)
        {
            if (!opened || Find(path) == null) return false;
            string p = path.Replace('\\', '/');
            Append("[BITMAP " + p.Substring(p.LastIndexOf('/') + 1) + "]\n", true);
            return true;
        }

        private static string Find(string path)
        {
            string full = Path.GetFullPath(path), name = Path.GetFileName(full), dir = Path.GetDirectoryName(full);
            if (File.Exists(full)) return full;
            if (!Directory.Exists(dir)) return null;
            foreach (string f in Directory.GetFiles(dir))
                if (string.Equals(Path.GetFileName(f), name, StringComparison.OrdinalIgnoreCase)) return f;
            return null;
        }

        private static void Append(string text, bool ownLine)
        {
            string f = Environment.GetEnvironmentVariable("STUB_PRINT_FILE");
            if (string.IsNullOrEmpty(f) || text.Length == 0) return;
            using (var fs = new FileStream(f, FileMode.OpenOrCreate, FileAccess.ReadWrite))
            {
                if (ownLine && fs.Length > 0)
                {
                    fs.Seek(-1, SeekOrigin.End);
                    if (fs.ReadByte() != '\n') text = "\n" + text;
                }
                fs.Seek(0, SeekOrigin.End);
                byte[] b = new UTF8Encoding(false).GetBytes(text);
                fs.Write(b, 0, b.Length);
            }
        }
    }
}
