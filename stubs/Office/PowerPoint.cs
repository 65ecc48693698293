// Stand-in for the PowerPoint object model (Microsoft.Office.Interop.PowerPoint): presentations that
// are created empty or opened from .pptx/.potx files and saved (as presentation or template) through
// DocumentFormat.OpenXml, with PDF output of the slides' text through the plain text renderer
// (PDFsharp). Window state, visibility and print options only keep their values.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using DocumentFormat.OpenXml.Packaging;
using Microsoft.Office.Core;
using OfficeStandIn;

namespace Microsoft.Office.Interop.PowerPoint
{
    /// <summary>
    /// Presentations are kept in memory as Open XML package bytes: Add builds an empty package
    /// through PresentationFiles.Blank, Open reads a file's bytes, SaveAs sets the package kind and
    /// writes it out, and PDF export and printing to a file render only the slides' paragraph text.
    /// </summary>
    public enum PpSaveAsFileType { ppSaveAsPresentation = 1, ppSaveAsTemplate = 5, ppSaveAsDefault = 11, ppSaveAsOpenXMLPresentation = 24, ppSaveAsOpenXMLTemplate = 26, ppSaveAsPDF = 32 }
    public enum PpWindowState { ppWindowNormal = 1, ppWindowMinimized = 2, ppWindowMaximized = 3 }
    public enum PpFixedFormatType { ppFixedFormatTypeXPS = 1, ppFixedFormatTypePDF = 2 }
    public enum PpPrintColorType { ppPrintColor = 1, ppPrintBlackAndWhite = 2, ppPrintPureBlackAndWhite = 3 }

    [ComVisible(true), ProgId("PowerPoint.Application")]
    public class Application : HostApplication<Application>
    {
        internal const string ProgIdName = "PowerPoint.Application";

        public Application()
        {
            Presentations = new Presentations(this);
            RunningObjects.Register(ProgIdName, this);
        }

        /// <summary>
        /// This stub always returns this fixed value, whereas PowerPoint reports the version that
        /// is installed.
        /// </summary>
        public string Version => "16.0";
        public Presentations Presentations { get; }
        public MsoTriState Visible { get; set; } = MsoTriState.msoFalse;
        public PpWindowState WindowState { get; set; } = PpWindowState.ppWindowNormal;
        public string ActivePrinter { get; set; } = "";

        public Presentation ActivePresentation => Presentations.active ?? throw StandIn.Error(91, "No presentation is open.");

        public void Quit()
        {
            foreach (var p in Presentations.list.ToList()) p.Close();
            RunningObjects.Revoke(ProgIdName, this);
        }
    }

    public class Presentations : IEnumerable
    {
        private readonly Application app;
        internal readonly List<Presentation> list = new List<Presentation>();
        internal Presentation active;
        private int untitled;

        internal Presentations(Application app) { this.app = app; }

        public int Count => list.Count;
        /// <summary>
        /// In this stub, a name that matches no presentation makes First throw
        /// InvalidOperationException, where PowerPoint raises a COM error.
        /// </summary>
        public Presentation this[object Index] => Index is string name ? list.First(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)) : list[Convert.ToInt32(Index) - 1];
        public IEnumerator GetEnumerator() => list.GetEnumerator();

        public Presentation Add(MsoTriState WithWindow = MsoTriState.msoTrue)
        {
            var p = new Presentation(app, PresentationFiles.Blank(), false) { Name = "Presentation" + (++untitled) };
            return Track(p);
        }

        public Presentation Open(string FileName, MsoTriState ReadOnly = MsoTriState.msoFalse, MsoTriState Untitled = MsoTriState.msoFalse, MsoTriState WithWindow = MsoTriState.msoTrue)
        {
            var path = StandIn.LocalPath(FileName);
            if (!File.Exists(path)) throw StandIn.Error(-2147467259, "PowerPoint could not open the file. (" + FileName + ")");
            var bytes = File.ReadAllBytes(path);
            var p = new Presentation(app, bytes, PresentationFiles.IsTemplate(bytes));
            if (Untitled == MsoTriState.msoTrue || Untitled == MsoTriState.msoCTrue)
            {
                p.Name = "Presentation" + (++untitled);
            }
            else
            {
                p.Name = Path.GetFileName(path);
                p.FullName = Path.GetFullPath(path);
            }
            p.ReadOnly = ReadOnly;
            return Track(p);
        }

        private Presentation Track(Presentation p)
        {
            list.Add(p);
            active = p;
            return p;
        }

        internal void Remove(Presentation p)
        {
            list.Remove(p);
            if (active == p) active = list.LastOrDefault();
        }
    }

    public class Presentation
    {
        private readonly Application app;
        private byte[] content;
        private bool template;

        internal Presentation(Application app, byte[] content, bool template)
        {
            this.app = app;
            this.content = content;
            this.template = template;
        }

        public Application Application => app;
        public string Name { get; internal set; }
        public string FullName { get; internal set; } = "";
        public string Path => string.IsNullOrEmpty(FullName) ? "" : System.IO.Path.GetDirectoryName(FullName);
        public MsoTriState ReadOnly { get; internal set; }
        public MsoTriState Saved { get; set; }
        public PrintOptions PrintOptions { get; } = new PrintOptions();

        public void Save()
        {
            if (string.IsNullOrEmpty(FullName)) throw StandIn.Error(-2147467259, "The presentation has no file name yet; use SaveAs.");
            File.WriteAllBytes(FullName, content);
            Saved = MsoTriState.msoTrue;
        }

        public void SaveAs(string FileName, PpSaveAsFileType FileFormat = PpSaveAsFileType.ppSaveAsDefault, MsoTriState EmbedTrueTypeFonts = MsoTriState.msoTriStateMixed)
        {
            var path = StandIn.LocalPath(FileName);
            var ext = System.IO.Path.GetExtension(path).ToLowerInvariant();
            if (FileFormat == PpSaveAsFileType.ppSaveAsPDF || (FileFormat == PpSaveAsFileType.ppSaveAsDefault && ext == ".pdf"))
            {
                ExportAsFixedFormat(path, PpFixedFormatType.ppFixedFormatTypePDF);
                return;
            }
            // PowerPoint writes the binary .ppt and .pot formats for ppSaveAsPresentation and
            // ppSaveAsTemplate. This stub writes .pptx or .potx for those values, and it writes a
            // presentation for every format value other than PDF and the two template values.
            bool asTemplate = FileFormat == PpSaveAsFileType.ppSaveAsTemplate || FileFormat == PpSaveAsFileType.ppSaveAsOpenXMLTemplate
                || (FileFormat == PpSaveAsFileType.ppSaveAsDefault && (ext == ".pot" || ext == ".potx" || (ext == "" && template)));
            // Presentations are written in the Open XML format (.pptx), templates as .potx.
            path = StandIn.WithExtension(path, asTemplate ? ".potx" : ".pptx");
            content = PresentationFiles.WithKind(content, asTemplate);
            template = asTemplate;
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(path)));
            File.WriteAllBytes(path, content);
            FullName = System.IO.Path.GetFullPath(path);
            Name = System.IO.Path.GetFileName(path);
            ReadOnly = MsoTriState.msoFalse;
            Saved = MsoTriState.msoTrue;
        }

        /// <summary>Saves under a new name, as SaveAs does with the default format.</summary>
        public void SaveAs2(string FileName, PpSaveAsFileType FileFormat = PpSaveAsFileType.ppSaveAsDefault, MsoTriState EmbedTrueTypeFonts = MsoTriState.msoTriStateMixed)
        {
            SaveAs(FileName, FileFormat, EmbedTrueTypeFonts);
        }

        public void SaveCopyAs(string FileName, PpSaveAsFileType FileFormat = PpSaveAsFileType.ppSaveAsDefault, MsoTriState EmbedTrueTypeFonts = MsoTriState.msoTriStateMixed)
        {
            // FileFormat and EmbedTrueTypeFonts are ignored here, so every copy is a .pptx with
            // the same package bytes, whereas PowerPoint saves the copy in the format requested.
            var path = StandIn.WithExtension(FileName, ".pptx");
            File.WriteAllBytes(path, content);
        }

        public void ExportAsFixedFormat(string Path, PpFixedFormatType FixedFormatType, object Intent = null, MsoTriState FrameSlides = MsoTriState.msoFalse,
            object HandoutOrder = null, object OutputType = null, MsoTriState PrintHiddenSlides = MsoTriState.msoFalse, object PrintRange = null,
            object RangeType = null, string SlideShowName = "", bool IncludeDocProperties = false, bool KeepIRMSettings = true,
            bool DocStructureTags = true, bool BitmapMissingFonts = true, bool UseISO19005_1 = false, object ExternalExporter = null)
        {
            // PowerPoint also exports XPS, but this stub throws for it. The PDF holds only each
            // slide's text, one line per paragraph under a "Slide n" heading, and every argument
            // after FixedFormatType is ignored.
            if (FixedFormatType != PpFixedFormatType.ppFixedFormatTypePDF) throw new NotSupportedException("Only PDF output is made here.");
            PdfOut.Write(StandIn.WithExtension(Path, ".pdf"), Name, PresentationFiles.TextLines(content, Name));
        }

        /// <summary>There is no printer: output to a file is the slides' text rendered as PDF.</summary>
        public void PrintOut(int From = -1, int To = -1, string PrintToFile = "", int Copies = 0, MsoTriState Collate = MsoTriState.msoTriStateMixed)
        {
            // From, To, Copies and Collate are ignored in this stub, so the file always holds all
            // slides once, whereas PowerPoint honours them.
            if (!string.IsNullOrEmpty(PrintToFile)) PdfOut.Write(PrintToFile, Name, PresentationFiles.TextLines(content, Name));
        }

        public void Close()
        {
            app.Presentations.Remove(this);
        }
    }

    public class PrintOptions
    {
        public MsoTriState PrintInBackground { get; set; } = MsoTriState.msoTrue;
        public PpPrintColorType PrintColorType { get; set; } = PpPrintColorType.ppPrintColor;
        public string ActivePrinter { get; set; } = "";
    }
}

namespace OfficeStandIn
{
    /// <summary>Open XML presentation packages: a new empty one, its kind (presentation or template) and its text.</summary>
    internal static class PresentationFiles
    {
        private const string P = "http://schemas.openxmlformats.org/presentationml/2006/main";
        private const string A = "http://schemas.openxmlformats.org/drawingml/2006/main";
        private const string R = "http://schemas.openxmlformats.org/officeDocument/2006/relationships";

        internal static byte[] Blank()
        {
            using (var stream = new MemoryStream())
            {
                using (var doc = PresentationDocument.Create(stream, DocumentFormat.OpenXml.PresentationDocumentType.Presentation))
                {
                    var presentation = doc.AddPresentationPart();
                    var master = presentation.AddNewPart<SlideMasterPart>("rId1");
                    var layout = master.AddNewPart<SlideLayoutPart>("rId1");
                    layout.AddPart(master, "rId1");
                    var theme = master.AddNewPart<ThemePart>("rId2");
                    presentation.AddPart(theme, "rId2");
                    Feed(theme, "<a:theme xmlns:a=\"" + A + "\" name=\"Office Theme\"><a:themeElements>"
                        + "<a:clrScheme name=\"Office\"><a:dk1><a:srgbClr val=\"000000\"/></a:dk1><a:lt1><a:srgbClr val=\"FFFFFF\"/></a:lt1>"
                        + "<a:dk2><a:srgbClr val=\"44546A\"/></a:dk2><a:lt2><a:srgbClr val=\"E7E6E6\"/></a:lt2><a:accent1><a:srgbClr val=\"4472C4\"/></a:accent1>"
                        + "<a:accent2><a:srgbClr val=\"ED7D31\"/></a:accent2><a:accent3><a:srgbClr val=\"A5A5A5\"/></a:accent3><a:accent4><a:srgbClr val=\"FFC000\"/></a:accent4>"
                        + "<a:accent5><a:srgbClr val=\"5B9BD5\"/></a:accent5><a:accent6><a:srgbClr val=\"70AD47\"/></a:accent6><a:hlink><a:srgbClr val=\"0563C1\"/></a:hlink>"
                        + "<a:folHlink><a:srgbClr val=\"954F72\"/></a:folHlink></a:clrScheme>"
                        + "<a:fontScheme name=\"Office\"><a:majorFont><a:latin typeface=\"Calibri Light\"/><a:ea typeface=\"\"/><a:cs typeface=\"\"/></a:majorFont>"
                        + "<a:minorFont><a:latin typeface=\"Calibri\"/><a:ea typeface=\"\"/><a:cs typeface=\"\"/></a:minorFont></a:fontScheme>"
                        + "<a:fmtScheme name=\"Office\"><a:fillStyleLst>" + Repeat("<a:solidFill><a:schemeClr val=\"phClr\"/></a:solidFill>") + "</a:fillStyleLst>"
                        + "<a:lnStyleLst>" + Repeat("<a:ln w=\"6350\"><a:solidFill><a:schemeClr val=\"phClr\"/></a:solidFill></a:ln>") + "</a:lnStyleLst>"
                        + "<a:effectStyleLst>" + Repeat("<a:effectStyle><a:effectLst/></a:effectStyle>") + "</a:effectStyleLst>"
                        + "<a:bgFillStyleLst>" + Repeat("<a:solidFill><a:schemeClr val=\"phClr\"/></a:solidFill>") + "</a:bgFillStyleLst></a:fmtScheme>"
                        + "</a:themeElements></a:theme>");
                    const string tree = "<p:cSld><p:spTree><p:nvGrpSpPr><p:cNvPr id=\"1\" name=\"\"/><p:cNvGrpSpPr/><p:nvPr/></p:nvGrpSpPr><p:grpSpPr/></p:spTree></p:cSld>";
                    Feed(master, "<p:sldMaster xmlns:p=\"" + P + "\" xmlns:a=\"" + A + "\" xmlns:r=\"" + R + "\">" + tree
                        + "<p:clrMap bg1=\"lt1\" tx1=\"dk1\" bg2=\"lt2\" tx2=\"dk2\" accent1=\"accent1\" accent2=\"accent2\" accent3=\"accent3\" accent4=\"accent4\" accent5=\"accent5\" accent6=\"accent6\" hlink=\"hlink\" folHlink=\"folHlink\"/>"
                        + "<p:sldLayoutIdLst><p:sldLayoutId id=\"2147483649\" r:id=\"rId1\"/></p:sldLayoutIdLst></p:sldMaster>");
                    Feed(layout, "<p:sldLayout xmlns:p=\"" + P + "\" xmlns:a=\"" + A + "\" xmlns:r=\"" + R + "\" type=\"blank\">" + tree
                        + "<p:clrMapOvr><a:masterClrMapping/></p:clrMapOvr></p:sldLayout>");
                    Feed(presentation, "<p:presentation xmlns:p=\"" + P + "\" xmlns:a=\"" + A + "\" xmlns:r=\"" + R + "\">"
                        + "<p:sldMasterIdLst><p:sldMasterId id=\"2147483648\" r:id=\"rId1\"/></p:sldMasterIdLst>"
                        + "<p:sldSz cx=\"12192000\" cy=\"6858000\"/><p:notesSz cx=\"6858000\" cy=\"9144000\"/></p:presentation>");
                }
                return stream.ToArray();
            }
        }

        private static string Repeat(string xml) => xml + xml + xml;

        private static void Feed(OpenXmlPart part, string xml)
        {
            using (var s = new MemoryStream(Encoding.UTF8.GetBytes(xml))) part.FeedData(s);
        }

        internal static bool IsTemplate(byte[] content)
        {
            try
            {
                using (var stream = new MemoryStream(content))
                using (var doc = PresentationDocument.Open(stream, false))
                    return doc.DocumentType == DocumentFormat.OpenXml.PresentationDocumentType.Template;
            }
            catch (Exception ex) when (ex is DocumentFormat.OpenXml.Packaging.OpenXmlPackageException || ex is InvalidDataException || ex is FileFormatException || ex is IOException)
            {
                return false;
            }
        }

        /// <summary>The package as presentation or template; a file that is no Open XML package stays as it is.</summary>
        internal static byte[] WithKind(byte[] content, bool template)
        {
            try
            {
                using (var stream = new MemoryStream())
                {
                    stream.Write(content, 0, content.Length);
                    stream.Position = 0;
                    using (var doc = PresentationDocument.Open(stream, true))
                    {
                        var kind = template ? DocumentFormat.OpenXml.PresentationDocumentType.Template : DocumentFormat.OpenXml.PresentationDocumentType.Presentation;
                        if (doc.DocumentType != kind) doc.ChangeDocumentType(kind);
                    }
                    return stream.ToArray();
                }
            }
            catch (Exception ex) when (ex is DocumentFormat.OpenXml.Packaging.OpenXmlPackageException || ex is InvalidDataException || ex is FileFormatException || ex is IOException)
            {
                return content;
            }
        }

        internal static List<string> TextLines(byte[] content, string name)
        {
            var lines = new List<string>();
            try
            {
                using (var stream = new MemoryStream(content))
                using (var doc = PresentationDocument.Open(stream, false))
                {
                    var presentation = doc.PresentationPart;
                    var ids = presentation.Presentation.SlideIdList?.Elements<DocumentFormat.OpenXml.Presentation.SlideId>().ToList() ?? new List<DocumentFormat.OpenXml.Presentation.SlideId>();
                    int n = 0;
                    foreach (var id in ids)
                    {
                        var slide = (SlidePart)presentation.GetPartById(id.RelationshipId);
                        lines.Add("Slide " + (++n));
                        foreach (var paragraph in slide.Slide.Descendants<DocumentFormat.OpenXml.Drawing.Paragraph>())
                            lines.Add(string.Concat(paragraph.Descendants<DocumentFormat.OpenXml.Drawing.Text>().Select(t => t.Text)));
                        lines.Add("");
                    }
                }
            }
            catch (Exception ex) when (ex is DocumentFormat.OpenXml.Packaging.OpenXmlPackageException || ex is InvalidDataException || ex is FileFormatException || ex is IOException)
            {
                throw StandIn.Error(-2147467259, "This file format cannot be rendered here: " + name);
            }
            return lines;
        }
    }
}
