// Stand-in for the Outlook object model (Microsoft.Office.Interop.Outlook). The mailbox is a folder
// tree on disk: the folder named by the OutlookFolder setting holds the stores ("Mailbox", "Public
// Folders"), each store its folders (Inbox, Sent Items, Drafts, Tasks, Contacts, ...), and each folder
// its items as files: mail, post and task items as MIME messages (.eml, through MimeKit), contacts as
// vCards (.vcf). A saved item is written into its folder, a sent one into Sent Items, a displayed one
// into Drafts (where Outlook keeps open drafts). Item.SaveAs writes .txt, .html, .msg (MsgKit) or .eml.
// The explorer and inspectors are windows without a screen: the host selects folders and items.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;
using MimeKit;
using OfficeStandIn;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType { olMailItem = 0, olAppointmentItem = 1, olContactItem = 2, olTaskItem = 3, olJournalItem = 4, olNoteItem = 5, olPostItem = 6, olDistributionListItem = 7 }
    public enum OlDefaultFolders { olFolderDeletedItems = 3, olFolderOutbox = 4, olFolderSentMail = 5, olFolderInbox = 6, olFolderCalendar = 9, olFolderContacts = 10, olFolderJournal = 11, olFolderNotes = 12, olFolderTasks = 13, olFolderDrafts = 16, olPublicFoldersAllPublicFolders = 18 }
    public enum OlAttachmentType { olByValue = 1, olByReference = 4, olEmbeddeditem = 5, olOLE = 6 }
    public enum OlBodyFormat { olFormatUnspecified = 0, olFormatPlain = 1, olFormatHTML = 2, olFormatRichText = 3 }
    public enum OlSaveAsType { olTXT = 0, olRTF = 1, olTemplate = 2, olMSG = 3, olDoc = 4, olHTML = 5, olVCard = 6, olVCal = 7, olICal = 8, olMSGUnicode = 9, olMHTML = 10 }
    public enum OlRemoteStatus { olRemoteStatusNone = 0, olUnMarked = 1, olMarkedForDownload = 2, olMarkedForCopy = 3, olMarkedForDelete = 4 }
    public enum OlInspectorClose { olSave = 0, olDiscard = 1, olPromptForSave = 2 }
    public enum OlMailRecipientType { olOriginator = 0, olTo = 1, olCC = 2, olBCC = 3 }

    public delegate void ExplorerEvents_10_FolderSwitchEventHandler();
    public delegate void ExplorerEvents_10_SelectionChangeEventHandler();

    [ComVisible(true), ProgId("Outlook.Application")]
    public class Application : HostApplication<Application>
    {
        internal const string ProgIdName = "Outlook.Application";
        // Outlook runs once: every Application object shares its session, explorer and open inspector.
        private static NameSpace session;
        private static Explorer explorer;
        private static Inspector inspector;

        internal Inspector activeInspector
        {
            get => inspector;
            set => inspector = value;
        }

        public Application()
        {
            RunningObjects.Register(ProgIdName, this);
        }

        /// <summary>
        /// A fixed "16.0" in this stub; Outlook reports the installed program's full version
        /// string, with build and revision parts after the major and minor numbers.
        /// </summary>
        public string Version => "16.0";
        public string Name => "Outlook";
        public NameSpace Session => session ?? (session = new NameSpace(this));

        public NameSpace GetNamespace(string Type)
        {
            if (!string.Equals(Type, "MAPI", StringComparison.OrdinalIgnoreCase)) throw StandIn.Error(5, "Invalid namespace type: " + Type);
            return Session;
        }

        public Explorer ActiveExplorer() => explorer ?? (explorer = new Explorer(this, Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox)));

        public Inspector ActiveInspector() => activeInspector;

        public object CreateItem(OlItemType ItemType)
        {
            switch (ItemType)
            {
                case OlItemType.olMailItem: return new MailItem(this);
                case OlItemType.olPostItem: return new PostItem(this);
                case OlItemType.olTaskItem: return new TaskItem(this);
                case OlItemType.olContactItem: return new ContactItem(this);
            }
            // Appointment, journal, note and distribution list items throw in this stub, while
            // Outlook creates an item for each OlItemType.
            throw StandIn.Error(5, "Items of type " + ItemType + " are not kept here.");
        }

        /// <summary>
        /// Quit here only withdraws this object's registration, and no window or session is closed;
        /// Outlook closes the application.
        /// </summary>
        public void Quit()
        {
            RunningObjects.Revoke(ProgIdName, this);
        }
    }

    public class NameSpace
    {
        private readonly Application app;
        internal NameSpace(Application app) { this.app = app; }

        public Application Application => app;
        public string Type => "MAPI";
        /// <summary>
        /// This stub gives the Windows login name; Outlook gives the display name of the current
        /// profile's user.
        /// </summary>
        public string CurrentUserName => Environment.UserName;

        /// <summary>The stores: the folders directly under the OutlookFolder setting's folder.</summary>
        public Folders Folders
        {
            get
            {
                MailStore.Ensure();
                return new Folders(app, MailStore.Root, null);
            }
        }

        public MAPIFolder GetDefaultFolder(OlDefaultFolders FolderType)
        {
            var dir = MailStore.DefaultFolder(FolderType);
            return new Folder(app, dir);
        }

        /// <summary>
        /// EntryIDStore is ignored in this stub, and the ID is only joined onto the mailbox folder;
        /// Outlook looks the ID up in the given store.
        /// </summary>
        public MAPIFolder GetFolderFromID(string EntryIDFolder, object EntryIDStore = null) => new Folder(app, MailStore.FromEntryId(EntryIDFolder));

        /// <summary>The folder picker: a folder dialog on the mailbox tree; Nothing when cancelled.</summary>
        public MAPIFolder PickFolder()
        {
            MailStore.Ensure();
            using (var dialog = new System.Windows.Forms.FolderBrowserDialog { SelectedPath = MailStore.Root, ShowNewFolderButton = false })
            {
                if (dialog.ShowDialog() != System.Windows.Forms.DialogResult.OK) return null;
                var picked = Path.GetFullPath(dialog.SelectedPath);
                if (!picked.StartsWith(MailStore.Root, StringComparison.Ordinal) || picked == MailStore.Root) return null;
                return new Folder(app, picked);
            }
        }
    }

    public class MAPIFolder
    {
        internal readonly Application app;
        internal readonly string dir;

        internal MAPIFolder(Application app, string dir)
        {
            this.app = app;
            this.dir = dir;
            Directory.CreateDirectory(dir);
        }

        public Application Application => app;
        public string Name => Path.GetFileName(dir);
        public string FolderPath => "\\\\" + MailStore.Relative(dir).Replace('/', '\\');
        /// <summary>
        /// Entry IDs in this stub are readable paths relative to the mailbox folder; Outlook's are
        /// opaque hexadecimal strings.
        /// </summary>
        public string EntryID => MailStore.Relative(dir);
        public OlItemType DefaultItemType => MailStore.ItemTypeOf(dir);
        public Folders Folders => new Folders(app, dir, this);
        public Items Items => new Items(app, dir);
        public object Parent => Path.GetDirectoryName(dir) == MailStore.Root ? (object)app.Session : new Folder(app, Path.GetDirectoryName(dir));
        public override bool Equals(object obj) => obj is MAPIFolder f && f.dir == dir;
        public override int GetHashCode() => dir.GetHashCode();
    }

    public class Folder : MAPIFolder
    {
        internal Folder(Application app, string dir) : base(app, dir) { }
    }

    public class Folders : IEnumerable
    {
        private readonly Application app;
        private readonly string dir;
        internal Folders(Application app, string dir, MAPIFolder parent) { this.app = app; this.dir = dir; Parent = parent; }

        public object Parent { get; }
        private List<string> List() => Directory.Exists(dir) ? Directory.GetDirectories(dir).OrderBy(d => d, StringComparer.OrdinalIgnoreCase).ToList() : new List<string>();
        public int Count => List().Count;
        public IEnumerator GetEnumerator() => List().Select(d => (object)new Folder(app, d)).GetEnumerator();

        public MAPIFolder Item(object Index)
        {
            var list = List();
            string found = Index is string name ? list.FirstOrDefault(d => string.Equals(Path.GetFileName(d), name, StringComparison.OrdinalIgnoreCase))
                                                : list.ElementAtOrDefault(Convert.ToInt32(Index) - 1);
            if (found == null) throw StandIn.Error(-2147221233, "The attempted operation failed. An object could not be found. (" + Index + ")");
            return new Folder(app, found);
        }

        /// <summary>
        /// Type is ignored in this stub, so the new folder's kind follows only its name and its
        /// files; in Outlook, Type sets the folder's default item type.
        /// </summary>
        public MAPIFolder Add(string Name, object Type = null)
        {
            var path = Path.Combine(dir, Name);
            if (Directory.Exists(path)) throw StandIn.Error(-2147352567, "Cannot create the folder: it exists.");
            return new Folder(app, path);
        }
    }

    /// <summary>The items of a folder: its .eml files and the vCards of its .vcf files, in file name order.</summary>
    public class Items : IEnumerable
    {
        private readonly Application app;
        private readonly string dir;
        private List<object> items;
        internal Items(Application app, string dir) { this.app = app; this.dir = dir; }

        private List<object> List() => items ?? (items = MailStore.Load(app, dir));
        public int Count => List().Count;
        /// <summary>
        /// The index must convert to a number in this stub, so a string such as a subject throws;
        /// Outlook also accepts a string and matches it against the items' default property.
        /// </summary>
        public object Item(object Index) => List().ElementAtOrDefault(Convert.ToInt32(Index) - 1) ?? throw StandIn.Error(-2147352567, "Array index out of bounds.");
        public IEnumerator GetEnumerator() => List().GetEnumerator();
        public object GetFirst() { position = 0; return List().FirstOrDefault(); }
        public object GetNext() => List().ElementAtOrDefault(++position);
        private int position;
    }

    public class MailItem : OutlookItem
    {
        internal MailItem(Application app) : base(app, "IPM.Note") { }
        public void Send() => SendItem();
    }

    public class PostItem : OutlookItem
    {
        internal PostItem(Application app) : base(app, "IPM.Post") { }

        /// <summary>Posts the item into the folder it belongs to (the default: the Inbox).</summary>
        public void Post()
        {
            SentOn = DateTime.Now;
            SenderName = Environment.UserName;
            Save();
        }
    }

    public class TaskItem : OutlookItem
    {
        internal TaskItem(Application app) : base(app, "IPM.Task") { }
        public DateTime StartDate { get; set; } = MailStore.None;
        public DateTime DueDate { get; set; } = MailStore.None;
        public bool Complete { get; set; }
    }

    public class ReportItem : OutlookItem
    {
        internal ReportItem(Application app) : base(app, "REPORT.IPM.Note") { }
    }

    /// <summary>
    /// An empty class in this stub; Outlook's CalendarView carries the view's mode, dates and
    /// display settings.
    /// </summary>
    public class CalendarView
    {
    }

    /// <summary>
    /// ContactItem in this stub has no Save, Delete or Display, so a contact read from a vCard is
    /// never written back; Outlook's contact items have all three.
    /// </summary>
    public class ContactItem
    {
        private readonly Application app;
        internal ContactItem(Application app) { this.app = app; }

        public Application Application => app;
        public string FullName { get; set; } = "";
        public string FirstName { get; set; } = "";
        public string LastName { get; set; } = "";
        public string CompanyName { get; set; } = "";
        public string JobTitle { get; set; } = "";
        public string Email1Address { get; set; } = "";
        public string Email2Address { get; set; } = "";
        public string Email3Address { get; set; } = "";
        public string BusinessTelephoneNumber { get; set; } = "";
        public string BusinessFaxNumber { get; set; } = "";
        public string MobileTelephoneNumber { get; set; } = "";
        public string HomeTelephoneNumber { get; set; } = "";
        public string BusinessAddressStreet { get; set; } = "";
        public string BusinessAddressCity { get; set; } = "";
        public string BusinessAddressState { get; set; } = "";
        public string BusinessAddressPostalCode { get; set; } = "";
        public string BusinessAddressCountry { get; set; } = "";

        public string BusinessAddress
        {
            get => string.Join("\r\n", new[] { BusinessAddressStreet, string.Join(" ", new[] { BusinessAddressPostalCode, BusinessAddressCity, BusinessAddressState }.Where(s => s.Length > 0)), BusinessAddressCountry }.Where(s => s.Length > 0));
            // Setting the whole address only fills the street in this stub; Outlook parses the
            // text into street, city, state, postal code and country.
            set => BusinessAddressStreet = value ?? "";
        }

        internal string File { get; set; }
    }

    public class Attachments : IEnumerable
    {
        internal readonly List<Attachment> list = new List<Attachment>();
        internal Attachments() { }

        public int Count => list.Count;
        public Attachment Item(object Index) => list.ElementAtOrDefault(Convert.ToInt32(Index) - 1) ?? throw StandIn.Error(-2147352567, "Array index out of bounds.");
        public IEnumerator GetEnumerator() => list.ToList().GetEnumerator();

        /// <summary>Copies the file (or, for an item, its message) into the item.</summary>
        public Attachment Add(object Source, object Type = null, object Position = null, object DisplayName = null)
        {
            Attachment attachment;
            if (Source is OutlookItem item)
            {
                var name = MailStore.Safe(item.Subject) + ".eml";
                attachment = new Attachment(name, item.MimeBytes());
            }
            else
            {
                var path = StandIn.LocalPath(Convert.ToString(Source, CultureInfo.InvariantCulture));
                if (!System.IO.File.Exists(path)) throw StandIn.Error(-2147024894, "Cannot find this file. Verify the path and file name are correct. (" + Source + ")");
                attachment = new Attachment(Path.GetFileName(path), System.IO.File.ReadAllBytes(path));
            }
            var display = StandIn.Text(DisplayName);
            if (!string.IsNullOrEmpty(display)) attachment.DisplayName = display;
            attachment.Type = StandIn.IsMissing(Type) ? OlAttachmentType.olByValue : (OlAttachmentType)Convert.ToInt32(Type);
            list.Add(attachment);
            return attachment;
        }

        public void Remove(int Index) => list.RemoveAt(Index - 1);
    }

    public class Attachment
    {
        internal readonly byte[] data;
        internal Attachment(string fileName, byte[] data)
        {
            FileName = fileName;
            DisplayName = fileName;
            this.data = data;
        }

        public string FileName { get; }
        public string DisplayName { get; set; }
        public OlAttachmentType Type { get; internal set; } = OlAttachmentType.olByValue;
        public int Size => data.Length;

        public void SaveAsFile(string Path)
        {
            var path = StandIn.LocalPath(Path);
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(path)));
            System.IO.File.WriteAllBytes(path, data);
        }
    }

    public class Recipients : IEnumerable
    {
        private readonly OutlookItem item;
        internal readonly List<Recipient> list = new List<Recipient>();
        internal Recipients(OutlookItem item) { this.item = item; }

        public int Count => list.Count;
        public Recipient Item(object Index) => list.ElementAtOrDefault(Convert.ToInt32(Index) - 1) ?? throw StandIn.Error(-2147352567, "Array index out of bounds.");
        public IEnumerator GetEnumerator() => list.ToList().GetEnumerator();

        public Recipient Add(string Name)
        {
            var r = new Recipient(Name ?? "") { Type = (int)OlMailRecipientType.olTo };
            list.Add(r);
            return r;
        }

        public bool ResolveAll() => list.All(r => r.Resolve());
        public void Remove(int Index) => list.RemoveAt(Index - 1);
    }

    public class Recipient
    {
        internal Recipient(string name)
        {
            Name = name;
            // In this stub the address is simply the name as given; Outlook takes it from the
            // address book entry that the name resolves to.
            Address = name;
        }

        public string Name { get; }
        public string Address { get; }
        public int Type { get; set; }
        public bool Resolved { get; private set; }
        /// <summary>
        /// Any non-empty name counts as resolved in this stub; Outlook checks the name against its
        /// address books and fails on a name it cannot match.
        /// </summary>
        public bool Resolve() => Resolved = Name.Length > 0;
    }

    public class Explorer
    {
        private readonly Application app;
        private MAPIFolder current;
        internal readonly List<object> selected = new List<object>();

        internal Explorer(Application app, MAPIFolder folder)
        {
            this.app = app;
            current = folder;
        }

        public event ExplorerEvents_10_FolderSwitchEventHandler FolderSwitch;
        public event ExplorerEvents_10_SelectionChangeEventHandler SelectionChange;

        public Application Application => app;
        public string Caption => current.Name + " - Outlook";

        /// <summary>Setting the folder switches the explorer to it (FolderSwitch) and clears the selection.</summary>
        public MAPIFolder CurrentFolder
        {
            get => current;
            set
            {
                current = value ?? throw StandIn.Error(5, "A folder is needed.");
                FolderSwitch?.Invoke();
                ClearSelection();
            }
        }

        public Selection Selection => new Selection(selected.ToList());

        public void AddToSelection(object Item)
        {
            selected.Add(Item);
            SelectionChange?.Invoke();
        }

        public void RemoveFromSelection(object Item)
        {
            selected.Remove(Item);
            SelectionChange?.Invoke();
        }

        public void ClearSelection()
        {
            selected.Clear();
            SelectionChange?.Invoke();
        }

        /// <summary>
        /// An empty body in this stub; Outlook brings the explorer window to the front.
        /// </summary>
        public void Activate() { }
    }

    public class Selection : IEnumerable
    {
        private readonly List<object> items;
        internal Selection(List<object> items) { this.items = items; }

        public int Count => items.Count;
        public object Item(object Index) => items.ElementAtOrDefault(Convert.ToInt32(Index) - 1) ?? throw StandIn.Error(-2147352567, "Array index out of bounds.");
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    public class Inspector
    {
        private readonly Application app;
        internal Inspector(Application app, object item)
        {
            this.app = app;
            CurrentItem = item;
        }

        public object CurrentItem { get; }
        public Application Application => app;
        public string Caption => (CurrentItem as OutlookItem)?.Subject ?? "";

        /// <summary>
        /// Modal is ignored and no window appears in this stub: the inspector only becomes the
        /// active one, while Outlook shows the item's window, modally when asked.
        /// </summary>
        public void Display(object Modal = null) => app.activeInspector = this;

        public void Close(OlInspectorClose SaveMode)
        {
            if (CurrentItem is OutlookItem item) item.Close(SaveMode);
            else if (app.activeInspector == this) app.activeInspector = null;
        }
    }
}

namespace OfficeStandIn
{
    using Microsoft.Office.Interop.Outlook;

    /// <summary>What mail, post, task and report items share: fields, attachments, recipients and their file.</summary>
    public abstract class OutlookItem
    {
        internal readonly Application app;
        private string htmlBody = "";
        private string body = "";

        internal OutlookItem(Application app, string messageClass)
        {
            this.app = app;
            MessageClass = messageClass;
            Attachments = new Attachments();
            Recipients = new Recipients(this);
            CreationTime = DateTime.Now;
        }

        public Application Application => app;
        public string MessageClass { get; }
        public string Subject { get; set; } = "";
        public string SenderName { get; set; } = "";
        public string SenderEmailAddress { get; set; } = "";
        public DateTime SentOn { get; set; } = MailStore.None;
        public DateTime ReceivedTime { get; set; } = MailStore.None;
        public DateTime CreationTime { get; internal set; }
        public string CC { get; set; } = "";
        public string BCC { get; set; } = "";
        public bool UnRead { get; set; }
        public bool Saved { get; internal set; }
        public OlBodyFormat BodyFormat { get; set; } = OlBodyFormat.olFormatPlain;
        public OlRemoteStatus RemoteStatus { get; set; } = OlRemoteStatus.olRemoteStatusNone;
        public Attachments Attachments { get; }
        public Recipients Recipients { get; }
        public string EntryID => File == null ? "" : MailStore.Relative(File);

        /// <summary>The file the item is kept in, once saved (or read from a folder).</summary>
        internal string File { get; set; }

        /// <summary>The To line: the names of the To recipients, "; "-separated.</summary>
        public string To
        {
            get => string.Join("; ", Recipients.list.Where(r => r.Type == (int)OlMailRecipientType.olTo).Select(r => r.Name));
            set
            {
                Recipients.list.RemoveAll(r => r.Type == (int)OlMailRecipientType.olTo);
                if (!string.IsNullOrEmpty(value)) Recipients.list.Insert(0, new Recipient(value) { Type = (int)OlMailRecipientType.olTo });
            }
        }

        public string Body
        {
            get => BodyFormat == OlBodyFormat.olFormatHTML && body.Length == 0 ? MailStore.PlainText(htmlBody) : body;
            set => body = value ?? "";
        }

        public string HTMLBody
        {
            get => BodyFormat == OlBodyFormat.olFormatHTML ? htmlBody : "<html><body><pre>" + WebUtility.HtmlEncode(body) + "</pre></body></html>";
            set
            {
                htmlBody = value ?? "";
                body = "";
                BodyFormat = OlBodyFormat.olFormatHTML;
            }
        }

        internal string RawHtml => htmlBody;
        internal string RawBody => body;

        /// <summary>Writes the item into its folder: the one it came from, or the default folder for its kind.</summary>
        public void Save()
        {
            if (File == null) File = MailStore.NewFile(MailStore.DefaultFolderOf(this), Subject);
            MailStore.Write(this, File);
            Saved = true;
        }

        /// <summary>Sends the item: it goes (moves) into Sent Items, with the sender and the time of sending.</summary>
        internal void SendItem()
        {
            // In this stub the item is written straight into Sent Items and nothing is delivered;
            // Outlook passes it through the Outbox and its mail transport.
            if (Recipients.list.Count == 0 && CC.Length == 0 && BCC.Length == 0) throw StandIn.Error(-2147467259, "There must be at least one name or contact group in the To, Cc, or Bcc box.");
            SentOn = DateTime.Now;
            SenderName = Environment.UserName;
            var old = File;
            File = MailStore.NewFile(MailStore.DefaultFolder(OlDefaultFolders.olFolderSentMail), Subject);
            MailStore.Write(this, File);
            if (old != null && old != File && System.IO.File.Exists(old)) System.IO.File.Delete(old);
            Saved = true;
            CloseInspector();
        }

        /// <summary>Shows the item: it becomes the active inspector's item and is kept (as a draft when new).</summary>
        public void Display(object Modal = null)
        {
            // In this stub a new item is written to Drafts as soon as it is displayed, and Modal
            // is ignored; Outlook shows the window without saving the item at that point.
            if (File == null) File = MailStore.NewFile(MailStore.DefaultFolder(OlDefaultFolders.olFolderDrafts), Subject);
            MailStore.Write(this, File);
            new Inspector(app, this).Display();
        }

        public Inspector GetInspector => new Inspector(app, this);

        public void Close(OlInspectorClose SaveMode)
        {
            if (SaveMode == OlInspectorClose.olSave) Save();
            CloseInspector();
        }

        private void CloseInspector()
        {
            if (app.activeInspector != null && ReferenceEquals(app.activeInspector.CurrentItem, this)) app.activeInspector = null;
        }

        /// <summary>Moves the item into Deleted Items (or removes it, when it is there already).</summary>
        public void Delete()
        {
            var deleted = MailStore.DefaultFolder(OlDefaultFolders.olFolderDeletedItems);
            if (File != null && System.IO.File.Exists(File))
            {
                if (Path.GetDirectoryName(File) == deleted) System.IO.File.Delete(File);
                else
                {
                    var target = MailStore.NewFile(deleted, Subject);
                    System.IO.File.Move(File, target);
                    File = target;
                }
            }
            CloseInspector();
        }

        public void SaveAs(string Path, object Type = null)
        {
            var type = StandIn.IsMissing(Type) ? OlSaveAsType.olMSG : (OlSaveAsType)Convert.ToInt32(Type);
            MailStore.SaveAs(this, StandIn.LocalPath(Path), type);
        }

        internal byte[] MimeBytes()
        {
            using (var stream = new MemoryStream())
            {
                MailStore.ToMime(this).WriteTo(stream);
                return stream.ToArray();
            }
        }
    }

    /// <summary>The mailbox on disk: where its folders are, and how items are read from and written to files.</summary>
    internal static class MailStore
    {
        /// <summary>Outlook's "no date" (1/1/4501).</summary>
        internal static readonly DateTime None = new DateTime(4501, 1, 1);
        private const string DefaultStore = "Mailbox";
        private const string PublicStore = "Public Folders";

        internal static string Root => Path.GetFullPath(StandIn.Folder("OutlookFolder", "Outlook")).TrimEnd(Path.DirectorySeparatorChar);

        internal static void Ensure()
        {
            Directory.CreateDirectory(Path.Combine(Root, DefaultStore));
        }

        private static readonly Dictionary<OlDefaultFolders, string> names = new Dictionary<OlDefaultFolders, string>
        {
            { OlDefaultFolders.olFolderDeletedItems, "Deleted Items" },
            { OlDefaultFolders.olFolderOutbox, "Outbox" },
            { OlDefaultFolders.olFolderSentMail, "Sent Items" },
            { OlDefaultFolders.olFolderInbox, "Inbox" },
            { OlDefaultFolders.olFolderCalendar, "Calendar" },
            { OlDefaultFolders.olFolderContacts, "Contacts" },
            { OlDefaultFolders.olFolderJournal, "Journal" },
            { OlDefaultFolders.olFolderNotes, "Notes" },
            { OlDefaultFolders.olFolderTasks, "Tasks" },
            { OlDefaultFolders.olFolderDrafts, "Drafts" },
        };

        internal static string DefaultFolder(OlDefaultFolders type)
        {
            string dir = type == OlDefaultFolders.olPublicFoldersAllPublicFolders
                ? Path.Combine(Root, PublicStore, "All Public Folders")
                : Path.Combine(Root, DefaultStore, names.TryGetValue(type, out var name) ? name : throw StandIn.Error(-2147024809, "The folder type is not kept here."));
            Directory.CreateDirectory(dir);
            return dir;
        }

        internal static string DefaultFolderOf(OutlookItem item)
        {
            switch (item)
            {
                case TaskItem _: return DefaultFolder(OlDefaultFolders.olFolderTasks);
                case PostItem _: return DefaultFolder(OlDefaultFolders.olFolderInbox);
                default: return DefaultFolder(OlDefaultFolders.olFolderDrafts);
            }
        }

        internal static string Relative(string path)
        {
            var full = Path.GetFullPath(path);
            return full.StartsWith(Root + Path.DirectorySeparatorChar, StringComparison.Ordinal) ? full.Substring(Root.Length + 1) : full;
        }

        internal static string FromEntryId(string id) => Path.Combine(Root, StandIn.LocalPath(id));

        /// <summary>A folder's kind follows the default folder it is (or lies in); else what its files hold.</summary>
        internal static OlItemType ItemTypeOf(string dir)
        {
            var parts = Relative(dir).Split(Path.DirectorySeparatorChar);
            if (parts.Length > 0 && string.Equals(parts[0], PublicStore, StringComparison.OrdinalIgnoreCase)) return OlItemType.olPostItem;
            foreach (var part in parts.Skip(1))
            {
                switch (part.ToLowerInvariant())
                {
                    case "contacts": return OlItemType.olContactItem;
                    case "tasks": return OlItemType.olTaskItem;
                    case "calendar": return OlItemType.olAppointmentItem;
                    case "notes": return OlItemType.olNoteItem;
                    case "journal": return OlItemType.olJournalItem;
                }
            }
            if (Directory.Exists(dir) && Directory.EnumerateFiles(dir, "*.vcf").Any()) return OlItemType.olContactItem;
            return OlItemType.olMailItem;
        }

        internal static string Safe(string subject)
        {
            var name = new string((subject ?? "").Select(c => Path.GetInvalidFileNameChars().Contains(c) || c == '\\' || c == '/' || c == ':' ? '_' : c).ToArray()).Trim();
            if (name.Length > 60) name = name.Substring(0, 60);
            return name.Length == 0 ? "Untitled" : name;
        }

        internal static string NewFile(string dir, string subject)
        {
            Directory.CreateDirectory(dir);
            var stem = Safe(subject) + "_" + DateTime.Now.ToString("yyyyMMddHHmmssfff", CultureInfo.InvariantCulture);
            var path = Path.Combine(dir, stem + ".eml");
            for (int n = 2; File.Exists(path); n++) path = Path.Combine(dir, stem + "_" + n + ".eml");
            return path;
        }

        internal static List<object> Load(Application app, string dir)
        {
            var items = new List<object>();
            if (!Directory.Exists(dir)) return items;
            foreach (var file in Directory.GetFiles(dir).OrderBy(f => f, StringComparer.OrdinalIgnoreCase))
            {
                switch (Path.GetExtension(file).ToLowerInvariant())
                {
                    case ".eml": items.Add(FromMime(app, file)); break;
                    case ".vcf": items.AddRange(VCards(app, file)); break;
                }
            }
            return items;
        }

        internal static MimeMessage ToMime(OutlookItem item)
        {
            var message = new MimeMessage();
            message.Headers.Replace("X-Item-Class", item.MessageClass);
            message.Subject = item.Subject ?? "";
            if (item.SenderName.Length > 0) message.Headers.Replace(HeaderId.From, item.SenderName);
            var to = item.To;
            if (to.Length > 0) message.Headers.Replace(HeaderId.To, to);
            if (item.CC.Length > 0) message.Headers.Replace(HeaderId.Cc, item.CC);
            if (item.BCC.Length > 0) message.Headers.Replace(HeaderId.Bcc, item.BCC);
            if (item.SentOn != None) message.Date = new DateTimeOffset(item.SentOn);
            else
            {
                message.Headers.Remove(HeaderId.Date);
                message.Headers.Replace("X-Unsent", "1");
            }
            if (item.RemoteStatus != OlRemoteStatus.olRemoteStatusNone) message.Headers.Replace("X-Remote-Status", ((int)item.RemoteStatus).ToString(CultureInfo.InvariantCulture));
            if (item is TaskItem task)
            {
                if (task.StartDate != None) message.Headers.Replace("X-Task-Start", task.StartDate.ToString("o", CultureInfo.InvariantCulture));
                if (task.DueDate != None) message.Headers.Replace("X-Task-Due", task.DueDate.ToString("o", CultureInfo.InvariantCulture));
                if (task.Complete) message.Headers.Replace("X-Task-Complete", "1");
            }
            var builder = new BodyBuilder();
            if (item.BodyFormat == OlBodyFormat.olFormatHTML) builder.HtmlBody = item.RawHtml;
            if (item.RawBody.Length > 0 || item.BodyFormat != OlBodyFormat.olFormatHTML) builder.TextBody = item.RawBody;
            foreach (Attachment a in item.Attachments) builder.Attachments.Add(a.FileName, a.data);
            message.Body = builder.ToMessageBody();
            return message;
        }

        internal static void Write(OutlookItem item, string file)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            ToMime(item).WriteTo(file);
        }

        internal static OutlookItem FromMime(Application app, string file)
        {
            var message = MimeMessage.Load(file);
            var kind = message.Headers["X-Item-Class"] ?? "IPM.Note";
            OutlookItem item;
            if (kind.StartsWith("IPM.Task", StringComparison.OrdinalIgnoreCase)) item = (OutlookItem)app.CreateItem(OlItemType.olTaskItem);
            else if (kind.StartsWith("IPM.Post", StringComparison.OrdinalIgnoreCase)) item = (OutlookItem)app.CreateItem(OlItemType.olPostItem);
            else item = (OutlookItem)app.CreateItem(OlItemType.olMailItem);
            item.File = file;
            item.Subject = message.Subject ?? "";
            var from = message.From.Mailboxes.FirstOrDefault();
            item.SenderName = from != null ? (string.IsNullOrEmpty(from.Name) ? from.Address : from.Name) : (message.Headers[HeaderId.From] ?? "");
            item.SenderEmailAddress = from?.Address ?? item.SenderName;
            item.To = (message.Headers[HeaderId.To] ?? "").Trim();
            item.CC = (message.Headers[HeaderId.Cc] ?? "").Trim();
            item.BCC = (message.Headers[HeaderId.Bcc] ?? "").Trim();
            var unsent = message.Headers["X-Unsent"] == "1" || !message.Headers.Contains(HeaderId.Date);
            item.SentOn = unsent ? None : message.Date.LocalDateTime;
            item.ReceivedTime = unsent ? None : item.SentOn;
            item.CreationTime = File.GetCreationTime(file);
            if (int.TryParse(message.Headers["X-Remote-Status"], out var status)) item.RemoteStatus = (OlRemoteStatus)status;
            if (message.HtmlBody != null) item.HTMLBody = message.HtmlBody;
            if (message.TextBody != null) item.Body = message.TextBody;
            if (message.HtmlBody == null) item.BodyFormat = OlBodyFormat.olFormatPlain;
            foreach (var part in message.Attachments)
            {
                using (var stream = new MemoryStream())
                {
                    string name;
                    if (part is MimePart mime)
                    {
                        mime.Content.DecodeTo(stream);
                        name = mime.FileName ?? "attachment";
                    }
                    else
                    {
                        ((MessagePart)part).Message.WriteTo(stream);
                        name = Safe(((MessagePart)part).Message.Subject) + ".eml";
                    }
                    item.Attachments.list.Add(new Attachment(name, stream.ToArray()));
                }
            }
            if (item is TaskItem task)
            {
                if (DateTime.TryParse(message.Headers["X-Task-Start"], CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, out var start)) task.StartDate = start;
                if (DateTime.TryParse(message.Headers["X-Task-Due"], CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, out var due)) task.DueDate = due;
                task.Complete = message.Headers["X-Task-Complete"] == "1";
            }
            item.Saved = true;
            return item;
        }

        /// <summary>Writes the item as text (olTXT), a web page (olHTML), an Outlook message (olMSG, olMSGUnicode) or a MIME message (the rest).</summary>
        internal static void SaveAs(OutlookItem item, string path, OlSaveAsType type)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(path)));
            var sent = item.SentOn == None ? "" : item.SentOn.ToString("F", CultureInfo.CurrentCulture);
            switch (type)
            {
                case OlSaveAsType.olTXT:
                    {
                        var sb = new StringBuilder();
                        sb.Append("From:\t").Append(item.SenderName).Append("\r\n");
                        sb.Append("Sent:\t").Append(sent).Append("\r\n");
                        sb.Append("To:\t").Append(item.To).Append("\r\n");
                        if (item.CC.Length > 0) sb.Append("Cc:\t").Append(item.CC).Append("\r\n");
                        sb.Append("Subject:\t").Append(item.Subject).Append("\r\n\r\n");
                        sb.Append(item.Body);
                        File.WriteAllText(path, sb.ToString(), new UTF8Encoding(false));
                        return;
                    }
                case OlSaveAsType.olHTML:
                    {
                        string E(string s) => WebUtility.HtmlEncode(s ?? "");
                        var body = item.BodyFormat == OlBodyFormat.olFormatHTML ? BodyOf(item.RawHtml) : "<pre>" + E(item.Body) + "</pre>";
                        var html = "<html><head><meta charset=\"utf-8\"><title>" + E(item.Subject) + "</title></head><body>"
                            + "<p><b>From:</b> " + E(item.SenderName) + "<br><b>Sent:</b> " + E(sent) + "<br><b>To:</b> " + E(item.To)
                            + (item.CC.Length > 0 ? "<br><b>Cc:</b> " + E(item.CC) : "") + "<br><b>Subject:</b> " + E(item.Subject) + "</p>"
                            + body + "</body></html>";
                        File.WriteAllText(path, html, new UTF8Encoding(false));
                        return;
                    }
                case OlSaveAsType.olMSG:
                case OlSaveAsType.olMSGUnicode:
                    WriteMsg(item, path);
                    return;
                // Every other type, such as olRTF, olDoc, olVCard, olICal or olMHTML, gives a MIME
                // message in this stub, while Outlook writes each of them in its own format.
                default:
                    ToMime(item).WriteTo(path);
                    return;
            }
        }

        private static void WriteMsg(OutlookItem item, string path)
        {
            var senderName = item.SenderName.Length > 0 ? item.SenderName : Environment.UserName;
            var senderAddress = item.SenderEmailAddress.Contains("@") ? item.SenderEmailAddress : senderName;
            using (var email = new MsgKit.Email(new MsgKit.Sender(senderAddress, senderName), item.Subject ?? "", item.SentOn == None))
            {
                foreach (var to in Split(item.To)) email.Recipients.AddTo(to, to);
                foreach (var cc in Split(item.CC)) email.Recipients.AddCc(cc, cc);
                foreach (var bcc in Split(item.BCC)) email.Recipients.AddBcc(bcc, bcc);
                if (item.SentOn != None) email.SentOn = item.SentOn.ToUniversalTime();
                email.BodyText = item.Body;
                if (item.BodyFormat == OlBodyFormat.olFormatHTML) email.BodyHtml = item.RawHtml;
                var streams = new List<Stream>();
                try
                {
                    foreach (Attachment a in item.Attachments)
                    {
                        var s = new MemoryStream(a.data);
                        streams.Add(s);
                        email.Attachments.Add(s, a.FileName);
                    }
                    email.Save(path);
                }
                finally
                {
                    streams.ForEach(s => s.Dispose());
                }
            }
        }

        private static IEnumerable<string> Split(string recipients) => (recipients ?? "").Split(';', ',').Select(s => s.Trim()).Where(s => s.Length > 0);

        private static string BodyOf(string html)
        {
            var m = Regex.Match(html ?? "", "<body[^>]*>(.*)</body>", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            return m.Success ? m.Groups[1].Value : html ?? "";
        }

        internal static string PlainText(string html)
        {
            var text = Regex.Replace(html ?? "", "<(br|/p|p)( [^>]*)?/?>", "\r\n", RegexOptions.IgnoreCase);
            text = Regex.Replace(text, "<[^>]+>", "");
            return WebUtility.HtmlDecode(text).Trim();
        }

        /// <summary>The contacts of a vCard file (FN, N, ORG, TITLE, EMAIL, TEL and ADR properties).</summary>
        private static IEnumerable<ContactItem> VCards(Application app, string file)
        {
            var lines = new List<string>();
            foreach (var raw in File.ReadAllLines(file))
            {
                if ((raw.StartsWith(" ") || raw.StartsWith("\t")) && lines.Count > 0) lines[lines.Count - 1] += raw.Substring(1);
                else lines.Add(raw);
            }
            ContactItem contact = null;
            var emails = new List<string>();
            foreach (var line in lines)
            {
                var colon = line.IndexOf(':');
                if (colon < 0) continue;
                var head = line.Substring(0, colon).ToUpperInvariant();
                var value = line.Substring(colon + 1).Replace("\\,", ",").Replace("\\;", "\u0001").Replace("\\n", "\r\n").Replace("\\N", "\r\n");
                var name = head.Split(';')[0];
                if (name.Contains(".")) name = name.Substring(name.IndexOf('.') + 1);
                string V(string s) => s.Replace("\u0001", ";");
                switch (name)
                {
                    case "BEGIN":
                        contact = new ContactItem(app) { File = file };
                        emails.Clear();
                        break;
                    case "END":
                        if (contact != null)
                        {
                            contact.Email1Address = emails.ElementAtOrDefault(0) ?? "";
                            contact.Email2Address = emails.ElementAtOrDefault(1) ?? "";
                            contact.Email3Address = emails.ElementAtOrDefault(2) ?? "";
                            if (contact.FullName.Length == 0) contact.FullName = (contact.FirstName + " " + contact.LastName).Trim();
                            yield return contact;
                        }
                        contact = null;
                        break;
                    case "FN": if (contact != null) contact.FullName = V(value); break;
                    case "N":
                        if (contact != null)
                        {
                            var n = value.Split(';');
                            contact.LastName = V(n.ElementAtOrDefault(0) ?? "");
                            contact.FirstName = V(n.ElementAtOrDefault(1) ?? "");
                        }
                        break;
                    case "ORG": if (contact != null) contact.CompanyName = V(value.Split(';')[0]); break;
                    case "TITLE": if (contact != null) contact.JobTitle = V(value); break;
                    case "EMAIL": emails.Add(V(value)); break;
                    case "TEL":
                        if (contact == null) break;
                        if (head.Contains("CELL")) contact.MobileTelephoneNumber = V(value);
                        else if (head.Contains("FAX")) { if (contact.BusinessFaxNumber.Length == 0) contact.BusinessFaxNumber = V(value); }
                        else if (head.Contains("HOME")) contact.HomeTelephoneNumber = V(value);
                        else if (contact.BusinessTelephoneNumber.Length == 0) contact.BusinessTelephoneNumber = V(value);
                        break;
                    case "ADR":
                        if (contact == null || (contact.BusinessAddressStreet.Length > 0 && !head.Contains("WORK"))) break;
                        var a = value.Split(';');
                        contact.BusinessAddressStreet = V(a.ElementAtOrDefault(2) ?? "");
                        contact.BusinessAddressCity = V(a.ElementAtOrDefault(3) ?? "");
                        contact.BusinessAddressState = V(a.ElementAtOrDefault(4) ?? "");
                        contact.BusinessAddressPostalCode = V(a.ElementAtOrDefault(5) ?? "");
                        contact.BusinessAddressCountry = V(a.ElementAtOrDefault(6) ?? "");
                        break;
                }
            }
        }
    }
}
