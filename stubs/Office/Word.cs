// Stand-in for the Word object model (Microsoft.Office.Interop.Word): an application that opens,
// creates (from templates), fills and saves .docx/.dotx files through DocumentFormat.OpenXml, finds
// text and sets bookmarks, and hands PDF output to a plain text renderer (PDFsharp). Windows, views
// and dialogs only keep their values: there is no screen and no printer.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using W = DocumentFormat.OpenXml.Wordprocessing;
using OfficeStandIn;

namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// Keeps each open document as an Open XML package in a memory stream, edits its paragraphs and
    /// runs in place through ranges, find and bookmarks, and writes the stream out on save. Unlike
    /// Word it lays nothing out, so PDF, print and plain-text output carry only the text lines,
    /// with headers first and footers last.
    /// </summary>
    public enum WdProtectionType { wdNoProtection = -1, wdAllowOnlyRevisions = 0, wdAllowOnlyComments = 1, wdAllowOnlyFormFields = 2, wdAllowOnlyReading = 3 }
    public enum WdPageFit { wdPageFitNone = 0, wdPageFitFullPage = 1, wdPageFitBestFit = 2, wdPageFitTextFit = 3 }
    public enum WdViewType { wdNormalView = 1, wdOutlineView = 2, wdPrintView = 3, wdPrintPreview = 4, wdMasterView = 5, wdWebView = 6, wdReadingView = 7 }
    public enum WdWindowState { wdWindowStateNormal = 0, wdWindowStateMaximize = 1, wdWindowStateMinimize = 2 }
    public enum WdSaveFormat { wdFormatDocument = 0, wdFormatTemplate = 1, wdFormatText = 2, wdFormatRTF = 6, wdFormatXMLDocument = 12, wdFormatXMLTemplate = 14, wdFormatDocumentDefault = 16, wdFormatPDF = 17 }
    public enum WdSaveOptions { wdDoNotSaveChanges = 0, wdSaveChanges = -1, wdPromptToSaveChanges = -2 }
    public enum WdExportFormat { wdExportFormatPDF = 17, wdExportFormatXPS = 18 }
    public enum WdAlertLevel { wdAlertsNone = 0, wdAlertsMessageBox = -2, wdAlertsAll = -1 }
    public enum WdWordDialog { wdDialogFilePrintSetup = 97 }
    public enum WdBookmarkSortBy { wdSortByName = 0, wdSortByLocation = 1 }
    public enum WdStoryType { wdMainTextStory = 1, wdFootnotesStory = 2, wdEndnotesStory = 3, wdCommentsStory = 4, wdTextFrameStory = 5, wdEvenPagesHeaderStory = 6, wdPrimaryHeaderStory = 7, wdEvenPagesFooterStory = 8, wdPrimaryFooterStory = 9, wdFirstPageHeaderStory = 10, wdFirstPageFooterStory = 11 }

    [ComVisible(true), ProgId("Word.Application")]
    public class Application : HostApplication<Application>
    {
        internal const string ProgIdName = "Word.Application";

        public Application()
        {
            Documents = new Documents(this);
            Selection = new Selection();
            ActiveWindow = new Window();
            Dialogs = new Dialogs(this);
            RunningObjects.Register(ProgIdName, this);
        }

        /// <summary>
        /// The version string is fixed here, whereas Word reports the version that is installed.
        /// </summary>
        public string Version => "16.0";
        public Documents Documents { get; }
        public Selection Selection { get; }
        public Window ActiveWindow { get; }
        public Dialogs Dialogs { get; }
        public bool Visible { get; set; }
        public bool ScreenUpdating { get; set; } = true;
        public WdWindowState WindowState { get; set; }
        public WdAlertLevel DisplayAlerts { get; set; } = WdAlertLevel.wdAlertsAll;
        public string ActivePrinter { get; set; } = "";

        public Document ActiveDocument
        {
            get
            {
                if (Documents.active == null) throw StandIn.Error(4248, "This command is not available because no document is open.");
                return Documents.active;
            }
        }

        /// <summary>Closes every document (saving those with a file when asked) and ends this instance.</summary>
        public void Quit(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            // SaveChanges goes unchanged to each document's Close, so when it is missing nothing
            // is saved and nothing is asked. Word prompts for documents with unsaved changes
            // instead.
            foreach (var doc in Documents.list.ToList()) doc.Close(SaveChanges);
            RunningObjects.Revoke(ProgIdName, this);
        }
    }

    public class Documents : IEnumerable
    {
        private readonly Application app;
        internal readonly List<Document> list = new List<Document>();
        internal Document active;
        private int untitled;

        internal Documents(Application app) { this.app = app; }

        public int Count => list.Count;
        /// <summary>
        /// A name that matches no open document throws InvalidOperationException from First here,
        /// where Word raises a COM error.
        /// </summary>
        public Document this[object Index] => Index is string name ? list.First(d => string.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase)) : list[Convert.ToInt32(Index) - 1];
        public IEnumerator GetEnumerator() => list.GetEnumerator();

        /// <summary>A new document, empty or a copy of the template's content.</summary>
        public Document Add(object Template = null, object NewTemplate = null, object DocumentType = null, object Visible = null)
        {
            var template = StandIn.Text(Template);
            Document doc;
            // Without a template, the new document is an empty package with a single paragraph,
            // not a document based on the Normal template as in Word.
            if (string.IsNullOrEmpty(template))
            {
                doc = Document.Blank(app);
            }
            else
            {
                doc = Document.Load(app, StandIn.LocalPath(template));
                doc.MakeDocument(StandIn.Flag(NewTemplate, false));
            }
            doc.Name = "Document" + (++untitled);
            return Track(doc);
        }

        /// <summary>Opens a file for editing: its own path stays the document's path.</summary>
        public Document Open(object FileName, object ConfirmConversions = null, object ReadOnly = null, object AddToRecentFiles = null,
            object PasswordDocument = null, object PasswordTemplate = null, object Revert = null, object WritePasswordDocument = null,
            object WritePasswordTemplate = null, object Format = null, object Encoding = null, object Visible = null)
        {
            // Passwords, Format, Encoding, Revert and Visible are ignored here. A file that is
            // already open is loaded a second time as another document, where Word hands back the
            // open one.
            var path = StandIn.LocalPath(StandIn.Text(FileName));
            if (!File.Exists(path)) throw StandIn.Error(5174, "Sorry, we couldn't find your file. (" + path + ")");
            var doc = Document.Load(app, path);
            doc.FullName = Path.GetFullPath(path);
            doc.Name = Path.GetFileName(path);
            doc.ReadOnly = StandIn.Flag(ReadOnly, false);
            return Track(doc);
        }

        private Document Track(Document doc)
        {
            list.Add(doc);
            active = doc;
            return doc;
        }

        internal void Remove(Document doc)
        {
            list.Remove(doc);
            if (active == doc) active = list.LastOrDefault();
        }
    }

    public class Document
    {
        private readonly Application app;
        private MemoryStream stream;
        internal WordprocessingDocument Package;
        /// <summary>
        /// Such a file is not converted as Word would convert it: its text cannot be read or
        /// rendered. Any save other than PDF or text writes these bytes back unchanged, whatever
        /// format is asked for.
        /// </summary>
        private byte[] raw;          // a file that is no Open XML package (.doc, .rtf): kept as it was read
        private bool template;

        private Document(Application app)
        {
            this.app = app;
            Bookmarks = new Bookmarks(this);
        }

        public Application Application => app;
        public string Name { get; internal set; }
        public string FullName { get; internal set; } = "";
        public string Path => string.IsNullOrEmpty(FullName) ? "" : System.IO.Path.GetDirectoryName(FullName);
        public bool ReadOnly { get; internal set; }
        /// <summary>
        /// Only Save and SaveAs set this here, and no edit clears it, unlike Word, which marks a
        /// document unsaved as soon as it changes.
        /// </summary>
        public bool Saved { get; set; }
        public Bookmarks Bookmarks { get; }
        public StoryRanges StoryRanges => new StoryRanges(this);
        public Range Content => new Range(this, Body, WdStoryType.wdMainTextStory);

        internal W.Body Body => Package?.MainDocumentPart.Document.Body;

        public WdProtectionType ProtectionType
        {
            get
            {
                var protection = Package?.MainDocumentPart.DocumentSettingsPart?.Settings?.GetFirstChild<W.DocumentProtection>();
                if (protection == null || protection.Enforcement == null || !protection.Enforcement.Value) return WdProtectionType.wdNoProtection;
                var edit = protection.Edit?.Value;
                if (edit == W.DocumentProtectionValues.ReadOnly) return WdProtectionType.wdAllowOnlyReading;
                if (edit == W.DocumentProtectionValues.Comments) return WdProtectionType.wdAllowOnlyComments;
                if (edit == W.DocumentProtectionValues.TrackedChanges) return WdProtectionType.wdAllowOnlyRevisions;
                return WdProtectionType.wdAllowOnlyFormFields;
            }
        }

        /// <summary>
        /// The password is ignored here and the protection is removed in any case, whereas Word
        /// raises an error when the password is wrong.
        /// </summary>
        public void Unprotect(object Password = null)
        {
            var settings = Package?.MainDocumentPart.DocumentSettingsPart?.Settings;
            settings?.GetFirstChild<W.DocumentProtection>()?.Remove();
        }

        internal static Document Blank(Application app)
        {
            var doc = new Document(app) { stream = new MemoryStream() };
            doc.Package = WordprocessingDocument.Create(doc.stream, WordprocessingDocumentType.Document);
            var main = doc.Package.AddMainDocumentPart();
            main.Document = new W.Document(new W.Body(new W.Paragraph()));
            return doc;
        }

        internal static Document Load(Application app, string path)
        {
            var bytes = File.ReadAllBytes(path);
            var doc = new Document(app);
            var ext = System.IO.Path.GetExtension(path).ToLowerInvariant();
            if (ext == ".txt" || ext == ".log" || ext == ".csv")
            {
                var blank = Blank(app);
                blank.Body.RemoveAllChildren();
                foreach (var line in File.ReadAllLines(path)) blank.Body.AppendChild(new W.Paragraph(new W.Run(new W.Text(line) { Space = SpaceProcessingModeValues.Preserve })));
                return blank;
            }
            try
            {
                doc.stream = new MemoryStream();
                doc.stream.Write(bytes, 0, bytes.Length);
                doc.stream.Position = 0;
                doc.Package = WordprocessingDocument.Open(doc.stream, true);
                doc.template = doc.Package.DocumentType == WordprocessingDocumentType.Template || doc.Package.DocumentType == WordprocessingDocumentType.MacroEnabledTemplate;
            }
            catch (Exception ex) when (ex is OpenXmlPackageException || ex is InvalidDataException || ex is FileFormatException || ex is IOException)
            {
                doc.Package = null;
                doc.stream = null;
                doc.raw = bytes;
            }
            return doc;
        }

        /// <summary>A document based on a template is a document (or, with NewTemplate, a template) of its own.</summary>
        internal void MakeDocument(bool asTemplate)
        {
            SetKind(asTemplate);
        }

        private void SetKind(bool asTemplate)
        {
            if (Package == null || template == asTemplate) return;
            // The changes made so far go into the parts first: changing the type copies the parts.
            Package.Save();
            Package.ChangeDocumentType(asTemplate ? WordprocessingDocumentType.Template : WordprocessingDocumentType.Document);
            template = asTemplate;
        }

        public void Activate()
        {
            app.Documents.active = this;
        }

        public void Save()
        {
            // Word's Save on a document that has never been saved opens the Save As dialog. This
            // stub throws error 4198 instead.
            if (string.IsNullOrEmpty(FullName)) throw StandIn.Error(4198, "Command failed: the document has no file name yet; use SaveAs.");
            if (ReadOnly) throw StandIn.Error(4198, "This document is read-only.");
            Write(FullName, template ? WdSaveFormat.wdFormatXMLTemplate : WdSaveFormat.wdFormatXMLDocument);
            Saved = true;
        }

        public void SaveAs(object FileName = null, object FileFormat = null, object LockComments = null, object Password = null,
            object AddToRecentFiles = null, object WritePassword = null, object ReadOnlyRecommended = null, object EmbedTrueTypeFonts = null,
            object SaveNativePictureFormat = null, object SaveFormsData = null, object SaveAsAOCELetter = null, object Encoding = null,
            object InsertLineBreaks = null, object AllowSubstitutions = null, object LineEnding = null, object AddBiDiMarks = null)
        {
            var name = StandIn.Text(FileName);
            if (string.IsNullOrEmpty(name)) name = string.IsNullOrEmpty(FullName) ? Name : FullName;
            var path = StandIn.LocalPath(name);
            WdSaveFormat format;
            if (StandIn.IsMissing(FileFormat))
            {
                switch (System.IO.Path.GetExtension(path).ToLowerInvariant())
                {
                    case ".dot": case ".dotx": format = WdSaveFormat.wdFormatXMLTemplate; break;
                    case ".pdf": format = WdSaveFormat.wdFormatPDF; break;
                    case ".txt": format = WdSaveFormat.wdFormatText; break;
                    case "": format = template ? WdSaveFormat.wdFormatXMLTemplate : WdSaveFormat.wdFormatXMLDocument; break;
                    default: format = WdSaveFormat.wdFormatXMLDocument; break;
                }
            }
            else
            {
                format = (WdSaveFormat)Convert.ToInt32(FileFormat);
            }
            path = StandIn.WithExtension(path, DefaultExtension(format));
            Write(path, format);
            if (format != WdSaveFormat.wdFormatPDF)
            {
                FullName = System.IO.Path.GetFullPath(path);
                Name = System.IO.Path.GetFileName(path);
                ReadOnly = false;
                Saved = true;
            }
        }

        public void SaveAs2(object FileName = null, object FileFormat = null, object LockComments = null, object Password = null,
            object AddToRecentFiles = null, object WritePassword = null, object ReadOnlyRecommended = null, object EmbedTrueTypeFonts = null,
            object SaveNativePictureFormat = null, object SaveFormsData = null, object SaveAsAOCELetter = null, object Encoding = null,
            object InsertLineBreaks = null, object AllowSubstitutions = null, object LineEnding = null, object AddBiDiMarks = null, object CompatibilityMode = null)
        {
            SaveAs(FileName, FileFormat);
        }

        /// <summary>The form C# callers use: the file name passed by reference.</summary>
        public void SaveAs2(ref object FileName)
        {
            SaveAs(FileName);
        }

        private static string DefaultExtension(WdSaveFormat format)
        {
            switch (format)
            {
                case WdSaveFormat.wdFormatTemplate:
                case WdSaveFormat.wdFormatXMLTemplate: return ".dotx";
                case WdSaveFormat.wdFormatPDF: return ".pdf";
                case WdSaveFormat.wdFormatText: return ".txt";
                case WdSaveFormat.wdFormatRTF: return ".rtf";
                default: return ".docx";
            }
        }

        private void Write(string path, WdSaveFormat format)
        {
            var dir = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(path));
            Directory.CreateDirectory(dir);
            switch (format)
            {
                case WdSaveFormat.wdFormatPDF:
                    PdfOut.Write(path, Name, TextLines());
                    return;
                case WdSaveFormat.wdFormatText:
                    // The text is written as UTF-8 without a byte order mark, while Word's
                    // plain-text default is the Windows code page.
                    File.WriteAllLines(path, TextLines(), new UTF8Encoding(false));
                    return;
            }
            if (Package == null)
            {
                // A file that is no Open XML package is written as it was read.
                File.WriteAllBytes(path, raw);
                return;
            }
            // Every other format, RTF and wdFormatDocument included, is written as an Open XML
            // package here. Word writes RTF or the binary .doc format for those.
            SetKind(format == WdSaveFormat.wdFormatTemplate || format == WdSaveFormat.wdFormatXMLTemplate);
            Package.Save();
            File.WriteAllBytes(path, stream.ToArray());
        }

        /// <summary>The text of the document, a line a paragraph (table cells joined by tabs), headers first.</summary>
        internal List<string> TextLines()
        {
            if (Package == null) throw StandIn.Error(5097, "This file format cannot be rendered here: " + Name);
            var lines = new List<string>();
            foreach (var header in Package.MainDocumentPart.HeaderParts) lines.AddRange(ParagraphLines(header.Header));
            lines.AddRange(ParagraphLines(Body));
            foreach (var footer in Package.MainDocumentPart.FooterParts) lines.AddRange(ParagraphLines(footer.Footer));
            return lines;
        }

        private static IEnumerable<string> ParagraphLines(OpenXmlElement root)
        {
            if (root == null) yield break;
            foreach (var element in root.Elements())
            {
                if (element is W.Paragraph p)
                {
                    foreach (var l in WordText.Of(p).Split('\n')) yield return l;
                }
                else if (element is W.Table table)
                {
                    foreach (var row in table.Elements<W.TableRow>())
                        yield return string.Join("\t", row.Elements<W.TableCell>().Select(c => string.Join(" ", c.Elements<W.Paragraph>().Select(WordText.Of))));
                }
                else
                {
                    foreach (var l in ParagraphLines(element)) yield return l;
                }
            }
        }

        public void ExportAsFixedFormat(string OutputFileName, WdExportFormat ExportFormat, bool OpenAfterExport = false,
            object OptimizeFor = null, object Range = null, int From = 1, int To = 1, object Item = null, bool IncludeDocProps = false,
            bool KeepIRM = true, object CreateBookmarks = null, bool DocStructureTags = true, bool BitmapMissingFonts = true, bool UseISO19005_1 = false, object FixedFormatExtClassPtr = null)
        {
            // Word also writes XPS; here it throws. Range, From, To and OpenAfterExport are
            // ignored, so the whole text is always exported.
            if (ExportFormat != WdExportFormat.wdExportFormatPDF) throw new NotSupportedException("Only PDF output is made here.");
            PdfOut.Write(StandIn.WithExtension(OutputFileName, ".pdf"), Name, TextLines());
        }

        /// <summary>There is no printer: output to a file (PrintToFile) is the document rendered as PDF.</summary>
        public void PrintOut(object Background = null, object Append = null, object Range = null, object OutputFileName = null,
            object From = null, object To = null, object Item = null, object Copies = null, object Pages = null, object PageType = null,
            object PrintToFile = null, object Collate = null, object FileName = null, object ActivePrinterMacGX = null, object ManualDuplexPrint = null,
            object PrintZoomColumn = null, object PrintZoomRow = null, object PrintZoomPaperWidth = null, object PrintZoomPaperHeight = null)
        {
            // Without PrintToFile and a file name nothing happens, where Word sends the document
            // to the printer. With them the output is this text-only PDF, not the printer's own
            // file format.
            var target = StandIn.Text(OutputFileName);
            if (StandIn.Flag(PrintToFile, false) && !string.IsNullOrEmpty(target)) PdfOut.Write(target, Name, TextLines());
        }

        public void Close(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            // A missing SaveChanges or wdPromptToSaveChanges closes without saving and without
            // asking. wdSaveChanges on a document with no file name, or on a read-only one, also
            // discards its changes, where Word would prompt or show Save As.
            if (!StandIn.IsMissing(SaveChanges) && !(SaveChanges is bool) && Convert.ToInt32(SaveChanges) == (int)WdSaveOptions.wdSaveChanges && !string.IsNullOrEmpty(FullName) && !ReadOnly)
                Save();
            else if (SaveChanges is bool b && b && !string.IsNullOrEmpty(FullName) && !ReadOnly)
                Save();
            app.Documents.Remove(this);
            Package?.Dispose();
            Package = null;
        }

        internal IEnumerable<Range> Stories()
        {
            if (Package == null) yield break;
            yield return new Range(this, Body, WdStoryType.wdMainTextStory);
            var main = Package.MainDocumentPart;
            var section = Body.Descendants<W.SectionProperties>().LastOrDefault();
            foreach (var header in main.HeaderParts)
                yield return new Range(this, header.Header, StoryOf(main, header, section, true));
            foreach (var footer in main.FooterParts)
                yield return new Range(this, footer.Footer, StoryOf(main, footer, section, false));
        }

        private static WdStoryType StoryOf(MainDocumentPart main, OpenXmlPart part, W.SectionProperties section, bool header)
        {
            var id = main.GetIdOfPart(part);
            string kind = null;
            if (section != null)
            {
                if (header) kind = section.Elements<W.HeaderReference>().FirstOrDefault(r => r.Id == id)?.Type?.Value.ToString();
                else kind = section.Elements<W.FooterReference>().FirstOrDefault(r => r.Id == id)?.Type?.Value.ToString();
            }
            kind = (kind ?? "default").ToLowerInvariant();
            if (kind.Contains("first")) return header ? WdStoryType.wdFirstPageHeaderStory : WdStoryType.wdFirstPageFooterStory;
            if (kind.Contains("even")) return header ? WdStoryType.wdEvenPagesHeaderStory : WdStoryType.wdEvenPagesFooterStory;
            return header ? WdStoryType.wdPrimaryHeaderStory : WdStoryType.wdPrimaryFooterStory;
        }
    }

    public class StoryRanges : IEnumerable
    {
        private readonly Document doc;
        internal StoryRanges(Document doc) { this.doc = doc; }

        public int Count => doc.Stories().Count();
        public Range this[WdStoryType Index] => doc.Stories().FirstOrDefault(r => r.StoryType == Index) ?? throw StandIn.Error(5941, "The requested member of the collection does not exist.");
        public IEnumerator GetEnumerator() => doc.Stories().ToList().GetEnumerator();
    }

    /// <summary>
    /// A stretch of one story: the whole story, the text that Find matched (a paragraph and character
    /// offsets in it), or what a bookmark encloses.
    /// </summary>
    public class Range
    {
        internal readonly Document doc;
        internal readonly OpenXmlElement story;
        internal W.Paragraph paragraph;
        internal int start, end;
        internal string bookmark;

        internal Range(Document doc, OpenXmlElement story, WdStoryType type)
        {
            this.doc = doc;
            this.story = story;
            StoryType = type;
            Find = new Find(this);
        }

        public WdStoryType StoryType { get; }
        public Find Find { get; }
        public Document Document => doc;

        public Bookmarks Bookmarks => doc.Bookmarks;

        public void Select()
        {
            doc.Application.Selection.Range = Copy();
        }

        internal Range Copy()
        {
            return new Range(doc, story, StoryType) { paragraph = paragraph, start = start, end = end, bookmark = bookmark };
        }

        public string Text
        {
            get
            {
                if (bookmark != null) return WordText.OfRuns(BookmarkRuns());
                if (paragraph != null) return WordText.Of(paragraph).Substring(start, end - start);
                // Only the story's top-level paragraphs are joined, so text inside tables is left
                // out, unlike Word's Range.Text, which includes table text with its cell marks.
                return string.Join("\r", story.Elements<W.Paragraph>().Select(WordText.Of)) + "\r";
            }
            set
            {
                if (bookmark != null)
                {
                    ReplaceBookmarkText(value ?? "");
                }
                else if (paragraph != null)
                {
                    var runs = WordText.Isolate(paragraph, start, end);
                    var first = runs.First.Value;
                    var replacement = WordText.NewRun(first.RunProperties, value ?? "");
                    first.InsertBeforeSelf(replacement);
                    foreach (var run in runs) run.Remove();
                    end = start + (value ?? "").Length;
                }
                else
                {
                    // Only paragraphs are removed, so tables stay in the story, whereas Word
                    // replaces everything the story holds.
                    story.RemoveAllChildren<W.Paragraph>();
                    foreach (var line in (value ?? "").Replace("\r\n", "\r").Split('\r', '\n'))
                        story.AppendChild(new W.Paragraph(WordText.NewRun(null, line)));
                }
            }
        }

        public void InsertAfter(string Text)
        {
            this.Text = this.Text + Text;
        }

        public void InsertBefore(string Text)
        {
            this.Text = Text + this.Text;
        }

        internal List<W.Run> BookmarkRuns()
        {
            var runs = new List<W.Run>();
            var inside = false;
            string id = null;
            foreach (var element in story.Descendants())
            {
                if (element is W.BookmarkStart bs && bs.Name == bookmark) { inside = true; id = bs.Id; continue; }
                if (element is W.BookmarkEnd be && inside && be.Id == id) break;
                if (inside && element is W.Run run) runs.Add(run);
            }
            return runs;
        }

        private void ReplaceBookmarkText(string value)
        {
            var start = story.Descendants<W.BookmarkStart>().First(b => b.Name == bookmark);
            var runs = BookmarkRuns();
            var replacement = WordText.NewRun(runs.FirstOrDefault()?.RunProperties, value);
            if (start.Parent is W.Paragraph)
            {
                start.InsertAfterSelf(replacement);
            }
            else
            {
                var next = start.ElementsAfter().OfType<W.Paragraph>().FirstOrDefault() ?? start.Parent.Descendants<W.Paragraph>().FirstOrDefault();
                if (next == null) start.InsertAfterSelf(new W.Paragraph(replacement));
                else next.PrependChild(replacement);
            }
            foreach (var run in runs) run.Remove();
        }
    }

    public class Find
    {
        private readonly Range range;
        internal Find(Range range) { this.range = range; }

        public string Text { get; set; }
        public bool MatchCase { get; set; }

        /// <summary>Looks for the text in the range's story; when found, the range becomes the match.</summary>
        public bool Execute(object FindText = null, object MatchCase = null, object MatchWholeWord = null, object MatchWildcards = null,
            object MatchSoundsLike = null, object MatchAllWordForms = null, object Forward = null, object Wrap = null, object Format = null,
            object ReplaceWith = null, object Replace = null, object MatchKashida = null, object MatchDiacritics = null,
            object MatchAlefHamza = null, object MatchControl = null)
        {
            // ReplaceWith, Replace, whole-word, wildcard, direction and wrap settings are ignored,
            // so Execute only finds and never replaces, unlike Word. A match must also lie within
            // one paragraph.
            var text = StandIn.Text(FindText) ?? Text;
            if (string.IsNullOrEmpty(text)) return false;
            var comparison = StandIn.Flag(MatchCase, this.MatchCase) ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
            IEnumerable<W.Paragraph> paragraphs = range.story.Descendants<W.Paragraph>();
            if (range.paragraph != null) paragraphs = paragraphs.SkipWhile(p => p != range.paragraph);
            foreach (var p in paragraphs)
            {
                var from = p == range.paragraph ? range.end : 0;
                var at = WordText.Of(p).IndexOf(text, from, comparison);
                if (at < 0) continue;
                range.paragraph = p;
                range.start = at;
                range.end = at + text.Length;
                range.bookmark = null;
                return true;
            }
            return false;
        }
    }

    public class Selection
    {
        /// <summary>
        /// The range stays null until some Range.Select runs, whereas Word's selection always has a
        /// range at the insertion point.
        /// </summary>
        public Range Range { get; internal set; }
        public string Text => Range?.Text ?? "";
    }

    public class Bookmarks : IEnumerable
    {
        private readonly Document doc;
        internal Bookmarks(Document doc) { this.doc = doc; }

        public WdBookmarkSortBy DefaultSorting { get; set; }
        public bool ShowHidden { get; set; }

        /// <summary>
        /// Names starting with an underscore are skipped even when ShowHidden is true, whereas Word
        /// lists hidden bookmarks then.
        /// </summary>
        private IEnumerable<(W.BookmarkStart start, Range story)> All()
        {
            foreach (var story in doc.Stories())
                foreach (var b in story.story.Descendants<W.BookmarkStart>())
                    if (b.Name != null && !b.Name.Value.StartsWith("_")) yield return (b, story);
        }

        private List<Bookmark> List()
        {
            var list = All().Select(x => new Bookmark(doc, x.story, x.start.Name)).ToList();
            if (DefaultSorting == WdBookmarkSortBy.wdSortByName) list.Sort((a, b) => string.Compare(a.Name, b.Name, StringComparison.OrdinalIgnoreCase));
            return list;
        }

        public int Count => List().Count;
        public bool Exists(string Name) => All().Any(x => string.Equals(x.start.Name, Name, StringComparison.OrdinalIgnoreCase));
        public IEnumerator GetEnumerator() => List().GetEnumerator();

        public Bookmark this[object Index]
        {
            get
            {
                var list = List();
                var found = Index is string name ? list.FirstOrDefault(b => string.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase)) : list.ElementAtOrDefault(Convert.ToInt32(Index) - 1);
                return found ?? throw StandIn.Error(5941, "The requested member of the collection does not exist.");
            }
        }

        /// <summary>Marks the range with a bookmark; one of the same name elsewhere is moved here.</summary>
        public Bookmark Add(string Name, object Range = null)
        {
            var range = Range as Range ?? doc.Application.Selection.Range ?? doc.Content;
            foreach (var old in All().Where(x => string.Equals(x.start.Name, Name, StringComparison.OrdinalIgnoreCase)).ToList())
            {
                var id = old.start.Id;
                old.story.story.Descendants<W.BookmarkEnd>().Where(e => e.Id == id).ToList().ForEach(e => e.Remove());
                old.start.Remove();
            }
            var newId = (doc.Stories().SelectMany(s => s.story.Descendants<W.BookmarkStart>()).Select(b => int.TryParse(b.Id, out var n) ? n : 0).DefaultIfEmpty(0).Max() + 1).ToString();
            // The name is not checked here, so any string, even an empty one, becomes a bookmark.
            // Word rejects names that contain spaces or do not begin with a letter.
            var bs = new W.BookmarkStart { Name = Name, Id = newId };
            var be = new W.BookmarkEnd { Id = newId };
            if (range.paragraph != null)
            {
                if (range.end > range.start)
                {
                    var runs = WordText.Isolate(range.paragraph, range.start, range.end);
                    runs.First.Value.InsertBeforeSelf(bs);
                    runs.Last.Value.InsertAfterSelf(be);
                }
                else
                {
                    range.paragraph.AppendChild(bs);
                    range.paragraph.AppendChild(be);
                }
            }
            else
            {
                var first = range.story.Descendants<W.Paragraph>().FirstOrDefault();
                var last = range.story.Descendants<W.Paragraph>().LastOrDefault();
                if (first == null) { first = last = range.story.AppendChild(new W.Paragraph()); }
                first.PrependChild(bs);
                last.AppendChild(be);
            }
            return new Bookmark(doc, range, Name);
        }
    }

    public class Bookmark
    {
        private readonly Document doc;
        private readonly Range story;
        internal Bookmark(Document doc, Range story, string name)
        {
            this.doc = doc;
            this.story = story;
            Name = name;
        }

        public string Name { get; }
        public Range Range => new Range(doc, story.story, story.StoryType) { bookmark = Name };

        public void Delete()
        {
            var start = story.story.Descendants<W.BookmarkStart>().FirstOrDefault(b => b.Name == Name);
            if (start == null) return;
            story.story.Descendants<W.BookmarkEnd>().Where(e => e.Id == start.Id).ToList().ForEach(e => e.Remove());
            start.Remove();
        }
    }

    public class Window
    {
        public Window() { ActivePane = new Pane(); }
        public int SplitVertical { get; set; }
        public bool Split { get; set; }
        public Pane ActivePane { get; }
        public View View => ActivePane.View;
        public WdWindowState WindowState { get; set; }
    }

    public class Pane
    {
        public int VerticalPercentScrolled { get; set; }
        public View View { get; } = new View();
    }

    public class View
    {
        public WdViewType Type { get; set; } = WdViewType.wdPrintView;
        public Zoom Zoom { get; } = new Zoom();
    }

    public class Zoom
    {
        public WdPageFit PageFit { get; set; }
        public int Percentage { get; set; } = 100;
    }

    public class Dialogs
    {
        private readonly Application app;
        internal Dialogs(Application app) { this.app = app; }
        public Dialog this[WdWordDialog Index] => new Dialog(app, Index);
    }

    /// <summary>The print set-up dialog: Execute applies the chosen printer to the application.</summary>
    public class Dialog
    {
        private readonly Application app;
        internal Dialog(Application app, WdWordDialog type)
        {
            this.app = app;
            Type = type;
            Printer = app.ActivePrinter;
        }

        public WdWordDialog Type { get; }
        public string Printer { get; set; }
        public int DoNotSetAsSysDefault { get; set; }

        public void Execute()
        {
            if (Type == WdWordDialog.wdDialogFilePrintSetup) app.ActivePrinter = Printer;
        }

        /// <summary>
        /// No dialog is shown: the values are applied at once, and -1 is returned, the value Word
        /// gives when OK is chosen.
        /// </summary>
        public int Show(object TimeOut = null)
        {
            Execute();
            return -1;
        }
    }
}

namespace OfficeStandIn
{
    /// <summary>Text of Word paragraphs and runs, and the splitting of runs where a match begins and ends.</summary>
    internal static class WordText
    {
        internal static string Of(W.Paragraph p) => OfRuns(p.Descendants<W.Run>().Where(r => r.Ancestors<W.Paragraph>().FirstOrDefault() == p));

        internal static string OfRuns(IEnumerable<W.Run> runs)
        {
            var sb = new StringBuilder();
            foreach (var run in runs)
                foreach (var child in run.ChildElements)
                {
                    if (child is W.Text t) sb.Append(t.Text);
                    else if (child is W.TabChar) sb.Append('\t');
                    else if (child is W.Break || child is W.CarriageReturn) sb.Append('\n');
                }
            return sb.ToString();
        }

        private static int Length(OpenXmlElement child)
        {
            if (child is W.Text t) return t.Text.Length;
            if (child is W.TabChar || child is W.Break || child is W.CarriageReturn) return 1;
            return 0;
        }

        internal static W.Run NewRun(W.RunProperties properties, string text)
        {
            var run = new W.Run();
            if (properties != null) run.AppendChild((W.RunProperties)properties.CloneNode(true));
            var lines = text.Replace("\r\n", "\n").Replace('\r', '\n').Split('\n');
            for (int i = 0; i < lines.Length; i++)
            {
                if (i > 0) run.AppendChild(new W.Break());
                run.AppendChild(new W.Text(lines[i]) { Space = SpaceProcessingModeValues.Preserve });
            }
            return run;
        }

        /// <summary>Splits the paragraph's runs so that characters [start, end) are whole runs, and returns them.</summary>
        internal static LinkedList<W.Run> Isolate(W.Paragraph p, int start, int end)
        {
            SplitAt(p, start);
            SplitAt(p, end);
            var result = new LinkedList<W.Run>();
            int pos = 0;
            foreach (var run in p.Descendants<W.Run>().Where(r => r.Ancestors<W.Paragraph>().FirstOrDefault() == p).ToList())
            {
                int len = run.ChildElements.Sum(Length);
                if (pos >= start && pos + len <= end && len > 0) result.AddLast(run);
                pos += len;
            }
            return result;
        }

        private static void SplitAt(W.Paragraph p, int offset)
        {
            int pos = 0;
            foreach (var run in p.Descendants<W.Run>().Where(r => r.Ancestors<W.Paragraph>().FirstOrDefault() == p).ToList())
            {
                foreach (var child in run.ChildElements.ToList())
                {
                    int len = Length(child);
                    if (offset > pos && offset < pos + len && child is W.Text t)
                    {
                        // Split inside this text: the tail and every later child go to a new run.
                        var tail = (W.Run)run.CloneNode(false);
                        if (run.RunProperties != null) tail.AppendChild((W.RunProperties)run.RunProperties.CloneNode(true));
                        tail.AppendChild(new W.Text(t.Text.Substring(offset - pos)) { Space = SpaceProcessingModeValues.Preserve });
                        t.Text = t.Text.Substring(0, offset - pos);
                        t.Space = SpaceProcessingModeValues.Preserve;
                        foreach (var later in child.ElementsAfter().ToList())
                        {
                            later.Remove();
                            tail.AppendChild(later);
                        }
                        run.InsertAfterSelf(tail);
                        return;
                    }
                    if (offset == pos + len && len > 0 && child != run.ChildElements.Last(c => !(c is W.RunProperties)))
                    {
                        var tail = (W.Run)run.CloneNode(false);
                        if (run.RunProperties != null) tail.AppendChild((W.RunProperties)run.RunProperties.CloneNode(true));
                        foreach (var later in child.ElementsAfter().ToList())
                        {
                            later.Remove();
                            tail.AppendChild(later);
                        }
                        run.InsertAfterSelf(tail);
                        return;
                    }
                    pos += len;
                    if (pos > offset) return;
                }
            }
        }
    }
}
