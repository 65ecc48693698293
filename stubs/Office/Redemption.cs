// Stand-in for Outlook Redemption's "safe" item wrappers (Redemption.SafeMailItem, SafePostItem,
// SafeReportItem): each wraps an item of the Outlook stand-in (set through Item) and reads, changes,
// saves and sends it through that item.
using System;
using System.Runtime.InteropServices;
using Microsoft.Office.Interop.Outlook;
using OfficeStandIn;

namespace Redemption
{
    [ComVisible(true), ProgId("Redemption.SafeMailItem")]
    public class SafeMailItem : SafeItem
    {
        public string To { get => Wrapped.To; set => Wrapped.To = value; }
        public string CC { get => Wrapped.CC; set => Wrapped.CC = value; }
        public string BCC { get => Wrapped.BCC; set => Wrapped.BCC = value; }
        public Recipients Recipients => Wrapped.Recipients;
        public void Send() => (Wrapped as MailItem ?? throw StandIn.Error(438, "Only a mail item is sent.")).Send();
    }

    [ComVisible(true), ProgId("Redemption.SafePostItem")]
    public class SafePostItem : SafeItem
    {
        /// <summary>A post is sent by posting it into its folder.</summary>
        public void Send() => (Wrapped as PostItem ?? throw StandIn.Error(438, "Only a post item is posted.")).Post();
    }

    [ComVisible(true), ProgId("Redemption.SafeReportItem")]
    public class SafeReportItem : SafeItem
    {
    }

    /// <summary>What the safe wrappers share: the wrapped item and the members read through it.</summary>
    public abstract class SafeItem
    {
        private OutlookItem item;

        public object Item
        {
            get => item;
            set => item = value as OutlookItem ?? throw StandIn.Error(13, "Type mismatch: the item is no Outlook item.");
        }

        internal OutlookItem Wrapped => item ?? throw StandIn.Error(91, "No item is set (Item).");

        public string Subject { get => Wrapped.Subject; set => Wrapped.Subject = value; }
        public string SenderName => Wrapped.SenderName;
        public string SenderEmailAddress => Wrapped.SenderEmailAddress;
        public DateTime SentOn => Wrapped.SentOn;
        public DateTime ReceivedTime => Wrapped.ReceivedTime;
        public string Body { get => Wrapped.Body; set => Wrapped.Body = value; }
        public string HTMLBody { get => Wrapped.HTMLBody; set => Wrapped.HTMLBody = value; }
        public Attachments Attachments => Wrapped.Attachments;
        public OlRemoteStatus RemoteStatus { get => Wrapped.RemoteStatus; set => Wrapped.RemoteStatus = value; }

        public void Save() => Wrapped.Save();
        public void SaveAs(string Path, object Type = null) => Wrapped.SaveAs(Path, Type);
        public void Display(object Modal = null) => Wrapped.Display(Modal);
        public void Close(OlInspectorClose SaveMode) => Wrapped.Close(SaveMode);
        public void Delete() => Wrapped.Delete();
    }
}
