// Stand-in for the PDF toolkit that modPDF makes with CreateObject("APToolkit.Object") (a COM
// object): TIFF to PDF, and a header stamped on every page of a PDF, done through PDFsharp. Under
// Mono, CreateObject finds this class by its ProgId among the assemblies in the program's folder.
using System;
using System.Diagnostics;
using System.IO;
using System.Runtime.InteropServices;
using ImagingStandIns;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;

namespace APToolkit
{
    [ProgId("APToolkit.Object")]
    public class Toolkit
    {
        private PdfDocument input;
        private PdfDocument output;
        private string outputPath;
        private byte[] memory;
        private string headerFont = "Arial";
        private double headerSize = 10;
        private int headerBackground;
        private double headerRotation;
        private string headerText;
        private double headerX, headerY;
        private int headerFirstPage;

        /// <summary>
        /// Writes every page of the TIFF as a PDF page of its size. 1 on success, 99 when the input
        /// cannot be opened, 97 when it is no TIFF.
        /// </summary>
        public int TIFFToPDF(string inputFile, string outputFile)
        {
            if (!File.Exists(inputFile))
                return 99;
            System.Collections.Generic.List<PageImage> pages;
            try
            {
                pages = PageImage.ReadTiff(inputFile);
            }
            catch (Exception)
            {
                return 97;
            }
            using (PdfDocument pdf = new PdfDocument())
            {
                foreach (PageImage page in pages)
                    page.AddToPdf(pdf);
                pdf.Save(outputFile);
            }
            return 1;
        }

        /// <summary>The page count of the PDF; it does not open the PDF as the input file.</summary>
        public int NumPages(string inputFile)
        {
            using (MemoryStream ms = new MemoryStream(File.ReadAllBytes(inputFile)))
            using (PdfDocument pdf = PdfReader.Open(ms, PdfDocumentOpenMode.Import))
                return pdf.PageCount;
        }

        /// <summary>Opens the PDF as the input file that CopyForm copies from.</summary>
        public int OpenInputFile(string inputFile)
        {
            CloseInputFile();
            using (MemoryStream ms = new MemoryStream(File.ReadAllBytes(inputFile)))
                input = PdfReader.Open(ms, PdfDocumentOpenMode.Import);
            return 0;
        }

        /// <summary>Starts the output: "memory" keeps it for SaveMemoryToDisk, else a file path.</summary>
        public int OpenOutputFile(string fileName)
        {
            output = new PdfDocument();
            outputPath = fileName;
            memory = null;
            return 0;
        }

        public void SetHeaderFont(string fontName, double fontSize)
        {
            headerFont = fontName;
            headerSize = fontSize;
        }

        /// <summary>0 draws the header on the page as it is; any other value on a white box.</summary>
        public void SetHeaderTextBackground(int background)
        {
            headerBackground = background;
        }

        /// <summary>Header text turned counter-clockwise by degrees.</summary>
        public void SetHeaderRotation(double degrees)
        {
            headerRotation = degrees;
        }

        /// <summary>Width in points of the text in the header font.</summary>
        public double GetHeaderTextWidth(string text)
        {
            XGraphics g = XGraphics.CreateMeasureContext(new XSize(2000, 2000), XGraphicsUnit.Point, XPageDirection.Downwards);
            return g.MeasureString(text, HeaderFont()).Width;
        }

        /// <summary>
        /// The header for the pages copied next: text at x, y points from the page's top left,
        /// where %p stands for the page number, on pages from firstPage on.
        /// </summary>
        public void SetHeaderWPgNbr(double x, double y, string text, int firstPage)
        {
            headerX = x;
            headerY = y;
            headerText = text;
            headerFirstPage = firstPage;
        }

        public void ClearHeaderInfo()
        {
            headerText = null;
        }

        /// <summary>
        /// Copies the input's pages firstPage to lastPage (from 1; 0 for the first or the last) to
        /// the output, with the header on each. 1 on success, 0 with no input or output.
        /// </summary>
        public int CopyForm(int firstPage, int lastPage)
        {
            if (input == null || output == null)
                return 0;
            int first = firstPage <= 0 ? 1 : firstPage;
            int last = lastPage <= 0 || lastPage > input.PageCount ? input.PageCount : lastPage;
            for (int n = first; n <= last; n++)
            {
                PdfPage page = output.AddPage(input.Pages[n - 1]);
                if (headerText == null || n < headerFirstPage)
                    continue;
                string text = headerText.Replace("%p", n.ToString());
                using (XGraphics g = XGraphics.FromPdfPage(page, XGraphicsPdfPageOptions.Append))
                {
                    XFont font = HeaderFont();
                    g.RotateAtTransform(-headerRotation, new XPoint(headerX, headerY));
                    if (headerBackground != 0)
                        g.DrawRectangle(XBrushes.White, new XRect(new XPoint(headerX, headerY), g.MeasureString(text, font)));
                    g.DrawString(text, font, XBrushes.Black, headerX, headerY, XStringFormats.TopLeft);
                }
            }
            return 1;
        }

        public int CloseOutputFile()
        {
            if (output == null)
                return 0;
            if (outputPath == "memory")
            {
                using (MemoryStream ms = new MemoryStream())
                {
                    output.Save(ms, false);
                    memory = ms.ToArray();
                }
            }
            else
            {
                output.Save(outputPath);
            }
            output.Dispose();
            output = null;
            return 1;
        }

        public int CloseInputFile()
        {
            if (input == null)
                return 0;
            input.Dispose();
            input = null;
            return 1;
        }

        public int SaveMemoryToDisk(string fileName)
        {
            if (memory == null)
                return 0;
            File.WriteAllBytes(fileName, memory);
            return 1;
        }

        private XFont HeaderFont()
        {
            SystemFonts.Use();
            return new XFont(headerFont, headerSize);
        }
    }

    /// <summary>
    /// Gives PDFsharp the machine's fonts: Windows' own, elsewhere the file fontconfig (fc-match)
    /// names for the family.
    /// </summary>
    internal sealed class SystemFonts : IFontResolver
    {
        public static void Use()
        {
            if (Environment.OSVersion.Platform == PlatformID.Win32NT)
                GlobalFontSettings.UseWindowsFontsUnderWindows = true;
            else if (GlobalFontSettings.FontResolver == null)
                GlobalFontSettings.FontResolver = new SystemFonts();
        }

        public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic)
        {
            string style = (bold ? ":bold" : "") + (italic ? ":italic" : "");
            return new FontResolverInfo(Match(familyName + style));
        }

        public byte[] GetFont(string faceName)
        {
            return File.ReadAllBytes(faceName);
        }

        private static string Match(string pattern)
        {
            ProcessStartInfo start = new ProcessStartInfo("fc-match", "-f %{file} \"" + pattern + "\"")
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                CreateNoWindow = true,
            };
            using (Process p = Process.Start(start))
            {
                string file = p.StandardOutput.ReadToEnd().Trim();
                p.WaitForExit();
                return file;
            }
        }
    }
}
