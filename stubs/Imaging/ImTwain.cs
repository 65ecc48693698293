// Stand-in for the TWAIN scanner object ImTwain80.ImTwain (a COM class, made with New). A scanner
// is a device, so this is a plain stand-in: its document feeder is a folder of page images (TIFF
// pages or any other image file, taken in name order), named by the registry value
// cyrania14\Scanner\FeederFolder (VB's SaveSetting/GetSetting). Each page is handed over as a DIB
// in global memory, the handle that AxImvbLib.AxImageMan.hDIB takes, at the negotiated pixel type,
// resolution and page frame.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using ImagingStandIns;
using Microsoft.VisualBasic;

namespace ImTwain80
{
    /// <summary>Page frame in inches from the top left corner of the sheet.</summary>
    public class Frame
    {
        public double Left { get; set; }
        public double Top { get; set; }
        public double Right { get; set; }
        public double Bottom { get; set; }
    }

    /// <summary>The image layout capability: the frame of the sheet that is scanned.</summary>
    public class Layout
    {
        private readonly Frame frame = new Frame();

        public Frame Frame
        {
            get { return frame; }
        }
    }

    /// <summary>Identity of a data source.</summary>
    public class Identity
    {
        internal Identity(string productName)
        {
            ProductName = productName;
        }

        public string ProductName { get; private set; }
    }

    public class ImTwain
    {
        private const int CAP_FEEDERENABLED = 4098, CAP_AUTOFEED = 4103, CAP_DUPLEX = 4114, CAP_DUPLEXENABLED = 4115;
        private const int ICAP_PIXELTYPE = 257, ICAP_BRIGHTNESS = 4353, ICAP_CONTRAST = 4355;
        private const int ICAP_XRESOLUTION = 4376, ICAP_YRESOLUTION = 4377, LAYOUT = 33026;

        private readonly Dictionary<int, object> capabilities = new Dictionary<int, object>();
        private Queue<string> feeder;
        private Queue<PageImage> sheet;
        private int pagesTaken;

        public ImTwain()
        {
            MaxPages = -1;
        }

        /// <summary>Pages one scan may take; -1 takes all the feeder holds.</summary>
        public int MaxPages { get; set; }

        /// <summary>0 is the native transfer, the only one the source offers.</summary>
        public int TransferMode { get; set; }

        public Identity CurrentSource
        {
            get { return new Identity("Folder feeder " + FeederFolder()); }
        }

        /// <summary>The source's select dialog: picks the feeder folder.</summary>
        public void SelectScanner()
        {
            using (FolderBrowserDialog dialog = new FolderBrowserDialog())
            {
                dialog.Description = "Feeder folder of the scanner";
                dialog.SelectedPath = Interaction.GetSetting("cyrania14", "Scanner", "FeederFolder", "");
                if (dialog.ShowDialog() == DialogResult.OK)
                    Interaction.SaveSetting("cyrania14", "Scanner", "FeederFolder", dialog.SelectedPath);
            }
        }

        public bool GetCapability(int capability, object containerType, ref object value)
        {
            if (capability == CAP_DUPLEX)
            {
                // One-pass duplex: the feeder folder holds both sides of each sheet in order.
                value = 1;
                return true;
            }
            object current;
            if (!capabilities.TryGetValue(capability, out current))
                return false;
            value = current;
            return true;
        }

        public bool NegotiateCapability(int capability, object value)
        {
            switch (capability)
            {
                case CAP_FEEDERENABLED:
                case CAP_AUTOFEED:
                case CAP_DUPLEXENABLED:
                    capabilities[capability] = Convert.ToBoolean(value);
                    return true;
                case ICAP_PIXELTYPE:
                case ICAP_BRIGHTNESS:
                case ICAP_CONTRAST:
                    capabilities[capability] = Convert.ToInt32(value);
                    return true;
                case ICAP_XRESOLUTION:
                case ICAP_YRESOLUTION:
                    capabilities[capability] = Convert.ToDouble(value);
                    return true;
                case LAYOUT:
                    if (!(value is Layout))
                        return false;
                    capabilities[capability] = value;
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Takes the next page from the feeder and returns its DIB handle, or 0 when the feeder is
        /// empty, MaxPages are taken, or (with the feeder off) after the one page on the glass.
        /// The source has no user interface of its own, so showUI changes nothing.
        /// </summary>
        public long ScanPage(bool showUI)
        {
            if (feeder == null)
            {
                string folder = FeederFolder();
                feeder = new Queue<string>(Directory.GetFiles(folder)
                    .Where(f => ".tif .tiff .png .bmp .jpg .jpeg .gif".Split(' ').Contains(Path.GetExtension(f).ToLowerInvariant()))
                    .OrderBy(f => f, StringComparer.Ordinal));
                sheet = new Queue<PageImage>();
                pagesTaken = 0;
            }
            bool useFeeder = !capabilities.ContainsKey(CAP_FEEDERENABLED) || (bool)capabilities[CAP_FEEDERENABLED];
            if ((MaxPages >= 0 && pagesTaken >= MaxPages) || (!useFeeder && pagesTaken >= 1))
            {
                CloseSource();
                return 0;
            }
            while (sheet.Count == 0 && feeder.Count > 0)
                foreach (PageImage page in PageImage.Read(feeder.Dequeue()))
                    sheet.Enqueue(page);
            if (sheet.Count == 0)
            {
                CloseSource();
                return 0;
            }
            pagesTaken++;
            return Acquire(sheet.Dequeue()).ToHGlobal().ToInt64();
        }

        /// <summary>Ends the scan: the next ScanPage starts again from the top of the feeder.</summary>
        public void CloseSource()
        {
            feeder = null;
            sheet = null;
        }

        private static string FeederFolder()
        {
            string folder = Interaction.GetSetting("cyrania14", "Scanner", "FeederFolder", "");
            if (folder == "" || !Directory.Exists(folder))
                throw new InvalidOperationException("No scanner: the feeder folder (setting cyrania14\\Scanner\\FeederFolder) is not set or not there");
            return folder;
        }

        /// <summary>The sheet as the negotiated frame, resolution and pixel type make it.</summary>
        private PageImage Acquire(PageImage sheetImage)
        {
            double left = 0, top = 0;
            double right = sheetImage.Width / sheetImage.DpiX, bottom = sheetImage.Height / sheetImage.DpiY;
            object layout;
            if (capabilities.TryGetValue(LAYOUT, out layout))
            {
                Frame f = ((Layout)layout).Frame;
                if (f.Right > f.Left && f.Bottom > f.Top)
                {
                    left = f.Left; top = f.Top; right = f.Right; bottom = f.Bottom;
                }
            }
            double dpiX = Value(ICAP_XRESOLUTION, sheetImage.DpiX), dpiY = Value(ICAP_YRESOLUTION, sheetImage.DpiY);
            int pixelType = (int)Value(ICAP_PIXELTYPE, -1);
            int bits = pixelType == 0 ? 1 : pixelType == 1 ? 8 : pixelType == 2 ? 24 : sheetImage.Bits;

            int width = Math.Max(1, (int)Math.Round((right - left) * dpiX));
            int height = Math.Max(1, (int)Math.Round((bottom - top) * dpiY));
            PageImage page = new PageImage(width, height, bits, dpiX, dpiY);
            for (int y = 0; y < height; y++)
                for (int x = 0; x < width; x++)
                {
                    // Nearest sheet pixel; the frame beyond the sheet is white.
                    int sx = (int)((left + (x + 0.5) / dpiX) * sheetImage.DpiX);
                    int sy = (int)((top + (y + 0.5) / dpiY) * sheetImage.DpiY);
                    int r = 255, g = 255, b = 255;
                    if (sx < sheetImage.Width && sy < sheetImage.Height)
                        sheetImage.GetRgb(sx, sy, out r, out g, out b);
                    page.SetRgb(x, y, r, g, b);
                }
            return page;
        }

        private double Value(int capability, double missing)
        {
            object v;
            return capabilities.TryGetValue(capability, out v) ? Convert.ToDouble(v) : missing;
        }
    }
}
