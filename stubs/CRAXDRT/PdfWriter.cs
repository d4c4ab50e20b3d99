// Stands in for the report engine's (CRAXDRT) PDF export: writes the report's text lines on A4
// (or the report's paper size) pages through PDFsharp, with a TrueType font found on this machine.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using PdfSharp;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace CRAXDRT
{
    static class PdfWriter
    {
        internal static void Write(string file, string title, List<string> lines, CRPaperSize size, CRPaperOrientation orientation)
        {
            if (GlobalFontSettings.FontResolver == null) GlobalFontSettings.FontResolver = new SystemFontResolver();
            var doc = new PdfDocument();
            doc.Info.Title = title;
            var font = new XFont("Report", 10);
            PageSize pageSize;
            if (!Enum.TryParse(size.ToString().Replace("crPaper", ""), out pageSize)) pageSize = PageSize.A4;
            for (int first = 0; first == 0 || first < lines.Count; first += 50)
            {
                var page = doc.AddPage();
                page.Size = pageSize;
                if (orientation == CRPaperOrientation.crLandscape) page.Orientation = PageOrientation.Landscape;
                using (var g = XGraphics.FromPdfPage(page))
                    for (int i = first; i < Math.Min(first + 50, lines.Count); i++)
                        g.DrawString(lines[i], font, XBrushes.Black, 40, 50 + (i - first) * 14);
            }
            doc.Save(file);
        }

        // Every face asked for is drawn with the first TrueType font found in the system's font folders.
        class SystemFontResolver : IFontResolver
        {
            static readonly string fontFile = new[] {
                Environment.GetFolderPath(Environment.SpecialFolder.Fonts), "/usr/share/fonts", "/usr/local/share/fonts", "/Library/Fonts" }
                .Where(d => d.Length > 0 && Directory.Exists(d))
                .SelectMany(d => Directory.EnumerateFiles(d, "*.ttf", SearchOption.AllDirectories))
                .OrderBy(f => Path.GetFileName(f).StartsWith("DejaVuSans.", StringComparison.OrdinalIgnoreCase) || Path.GetFileName(f).Equals("arial.ttf", StringComparison.OrdinalIgnoreCase) ? 0 : 1)
                .FirstOrDefault();

            public FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic) { return new FontResolverInfo("report-font"); }

            public byte[] GetFont(string faceName)
            {
                if (fontFile == null) throw new FileNotFoundException("No TrueType font found for the PDF export.");
                return File.ReadAllBytes(fontFile);
            }
        }
    }
}
