// Stand-in for what only Office's renderers do: a document, workbook or presentation "exported" or
// "printed" to PDF. The text of the file is laid out as plain lines on A4 pages through PDFsharp.
using System;
using System.Collections.Generic;
using System.IO;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace OfficeStandIn
{
    internal static class PdfOut
    {
        private const string Family = "StandIn Sans";
        private static string family = Family;
        private static readonly object gate = new object();
        private static bool resolverSet;

        /// <summary>Writes lines (wrapped to the page width) into a new PDF file at path.</summary>
        internal static void Write(string path, string title, IEnumerable<string> lines)
        {
            EnsureFonts();
            path = StandIn.LocalPath(path);
            var doc = new PdfDocument();
            doc.Info.Title = title ?? "";
            // Every line gets the same 11-point regular face in black, so bold, italics, colours,
            // sizes and pictures in the source are dropped; Office's own PDF export keeps the
            // document's fonts and formatting.
            var font = new XFont(family, 11);
            const double margin = 56;
            PdfPage page = null;
            XGraphics gfx = null;
            double y = 0;
            double lineHeight = font.GetHeight() * 1.2;

            void NewPage()
            {
                gfx?.Dispose();
                page = doc.AddPage();
                // Every page here is A4 portrait, whatever the source sets; Office's export uses
                // each document's or sheet's own page size, orientation and margins.
                page.Size = PdfSharp.PageSize.A4;
                gfx = XGraphics.FromPdfPage(page);
                y = margin;
            }

            NewPage();
            foreach (var line in lines)
            {
                foreach (var piece in Wrap(gfx, font, line ?? "", page.Width.Point - 2 * margin))
                {
                    // Page breaks come only from running out of room on the page, so breaks set in
                    // the source are not kept as Office would keep them.
                    if (y + lineHeight > page.Height.Point - margin) NewPage();
                    if (piece.Length > 0) gfx.DrawString(piece, font, XBrushes.Black, new XPoint(margin, y + font.GetHeight()));
                    y += lineHeight;
                }
            }
            gfx.Dispose();
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(path)));
            doc.Save(path);
        }

        private static IEnumerable<string> Wrap(XGraphics gfx, XFont font, string line, double width)
        {
            line = line.Replace("\t", "    ");
            if (line.Length == 0 || gfx.MeasureString(line, font).Width <= width)
            {
                yield return line;
                yield break;
            }
            var current = "";
            foreach (var word in line.Split(' '))
            {
                var candidate = current.Length == 0 ? word : current + " " + word;
                if (gfx.MeasureString(candidate, font).Width <= width)
                {
                    current = candidate;
                    continue;
                }
                if (current.Length > 0) yield return current;
                current = word;
                // A single word wider than the line is cut where it no longer fits.
                while (current.Length > 1 && gfx.MeasureString(current, font).Width > width)
                {
                    int n = current.Length - 1;
                    while (n > 1 && gfx.MeasureString(current.Substring(0, n), font).Width > width) n--;
                    yield return current.Substring(0, n);
                    current = current.Substring(n);
                }
            }
            if (current.Length > 0) yield return current;
        }

        private static void EnsureFonts()
        {
            lock (gate)
            {
                if (resolverSet) return;
                resolverSet = true;
                try
                {
                    // A resolver set before by other code stays in use for the families it knows.
                    GlobalFontSettings.FontResolver = new SystemFontResolver(GlobalFontSettings.FontResolver);
                }
                catch (InvalidOperationException)
                {
                    // Fonts are in use already with another resolver: text goes through that one.
                    family = "Arial";
                }
            }
        }

        /// <summary>Text needs a font file: the first regular sans-serif TrueType font found on this machine.</summary>
        private sealed class SystemFontResolver : IFontResolver
        {
            private readonly IFontResolver next;
            private byte[] data;

            internal SystemFontResolver(IFontResolver next)
            {
                this.next = next;
            }

            public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic)
            {
                if (familyName == Family || next == null) return new FontResolverInfo(Family);
                return next.ResolveTypeface(familyName, bold, italic);
            }

            public byte[] GetFont(string faceName)
            {
                if (faceName != Family) return next?.GetFont(faceName);
                if (data != null) return data;
                foreach (var file in Candidates())
                {
                    if (File.Exists(file)) return data = File.ReadAllBytes(file);
                }
                throw new FileNotFoundException("No TrueType font was found for the PDF text (looked for DejaVuSans.ttf, LiberationSans-Regular.ttf, arial.ttf).");
            }

            private static IEnumerable<string> Candidates()
            {
                var windows = Environment.GetFolderPath(Environment.SpecialFolder.Fonts);
                if (!string.IsNullOrEmpty(windows)) yield return Path.Combine(windows, "arial.ttf");
                yield return "/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf";
                yield return "/usr/share/fonts/truetype/liberation/LiberationSans-Regular.ttf";
                yield return "/usr/share/fonts/truetype/liberation2/LiberationSans-Regular.ttf";
                yield return "/System/Library/Fonts/Supplemental/Arial.ttf";
                foreach (var root in new[] { "/usr/share/fonts", "/usr/local/share/fonts" })
                {
                    if (!Directory.Exists(root)) continue;
                    foreach (var f in Directory.GetFiles(root, "*.ttf", SearchOption.AllDirectories))
                    {
                        var name = Path.GetFileNameWithoutExtension(f);
                        if (name.IndexOf("Bold", StringComparison.OrdinalIgnoreCase) < 0 && name.IndexOf("Italic", StringComparison.OrdinalIgnoreCase) < 0 && name.IndexOf("Oblique", StringComparison.OrdinalIgnoreCase) < 0)
                            yield return f;
                    }
                }
            }
        }
    }
}
