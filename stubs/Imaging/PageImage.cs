// Stand-in support (stubs/Imaging): the page raster that the stand-ins for the image control
// (AxImvbLib.AxImageMan), the TWAIN scanner (ImTwain80.ImTwain), GdPicture10 and the PDF toolkit
// (APToolkit.Object) share. It reads and writes TIFF through BitMiracle.LibTiff.NET (Mono's
// System.Drawing can neither append TIFF pages nor compress them), packs pages as Windows DIBs
// (the handle a TWAIN native transfer hands over) and puts them on PDF pages through PDFsharp.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using BitMiracle.LibTiff.Classic;
using PdfSharp.Drawing;
using PdfSharp.Pdf;

namespace ImagingStandIns
{
    /// <summary>
    /// One page: 1 bit (a set bit is white), 8 bit grey (0 is black) or 24 bit RGB, rows top down.
    /// </summary>
    internal sealed class PageImage
    {
        public int Width, Height, Bits;
        public double DpiX, DpiY;
        public byte[] Data;

        public PageImage(int width, int height, int bits, double dpiX, double dpiY)
        {
            Width = width;
            Height = height;
            Bits = bits;
            DpiX = dpiX > 0 ? dpiX : 96;
            DpiY = dpiY > 0 ? dpiY : 96;
            Data = new byte[Stride * height];
        }

        public int Stride
        {
            get { return Bits == 1 ? (Width + 7) / 8 : Width * (Bits / 8); }
        }

        public void GetRgb(int x, int y, out int r, out int g, out int b)
        {
            int row = y * Stride;
            if (Bits == 1)
            {
                r = g = b = (Data[row + x / 8] & (0x80 >> (x % 8))) != 0 ? 255 : 0;
            }
            else if (Bits == 8)
            {
                r = g = b = Data[row + x];
            }
            else
            {
                r = Data[row + x * 3];
                g = Data[row + x * 3 + 1];
                b = Data[row + x * 3 + 2];
            }
        }

        public void SetRgb(int x, int y, int r, int g, int b)
        {
            int row = y * Stride;
            if (Bits == 1)
            {
                if ((r * 299 + g * 587 + b * 114) / 1000 >= 128)
                    Data[row + x / 8] |= (byte)(0x80 >> (x % 8));
                else
                    Data[row + x / 8] &= (byte)~(0x80 >> (x % 8));
            }
            else if (Bits == 8)
            {
                Data[row + x] = (byte)((r * 299 + g * 587 + b * 114) / 1000);
            }
            else
            {
                Data[row + x * 3] = (byte)r;
                Data[row + x * 3 + 1] = (byte)g;
                Data[row + x * 3 + 2] = (byte)b;
            }
        }

        /// <summary>The same page at another depth: 1 bit thresholds at half grey.</summary>
        public PageImage ToBits(int bits)
        {
            if (bits == Bits)
                return this;
            PageImage to = new PageImage(Width, Height, bits, DpiX, DpiY);
            for (int y = 0; y < Height; y++)
                for (int x = 0; x < Width; x++)
                {
                    int r, g, b;
                    GetRgb(x, y, out r, out g, out b);
                    to.SetRgb(x, y, r, g, b);
                }
            return to;
        }

        /// <summary>Negative image: every sample becomes its complement.</summary>
        public void Invert()
        {
            for (int i = 0; i < Data.Length; i++)
                Data[i] = (byte)~Data[i];
        }

        /// <summary>
        /// The page turned clockwise by degrees on a canvas that holds all of it; the corners
        /// that the page leaves uncovered take the back colour (a COLORREF, 0x00BBGGRR).
        /// </summary>
        public PageImage Rotate(double degrees, uint backColor)
        {
            double turn = ((degrees % 360) + 360) % 360;
            if (turn == 0)
                return this;
            double cos, sin;
            if (turn == 90) { cos = 0; sin = 1; }
            else if (turn == 180) { cos = -1; sin = 0; }
            else if (turn == 270) { cos = 0; sin = -1; }
            else { cos = Math.Cos(turn * Math.PI / 180); sin = Math.Sin(turn * Math.PI / 180); }

            int w = (int)Math.Round(Math.Abs(Width * cos) + Math.Abs(Height * sin));
            int h = (int)Math.Round(Math.Abs(Width * sin) + Math.Abs(Height * cos));
            bool quarter = turn == 90 || turn == 270;
            PageImage to = new PageImage(w, h, Bits, quarter ? DpiY : DpiX, quarter ? DpiX : DpiY);
            int br = (int)(backColor & 0xFF), bg = (int)((backColor >> 8) & 0xFF), bb = (int)((backColor >> 16) & 0xFF);
            double cx = (Width - 1) / 2.0, cy = (Height - 1) / 2.0, tx = (w - 1) / 2.0, ty = (h - 1) / 2.0;
            for (int y = 0; y < h; y++)
                for (int x = 0; x < w; x++)
                {
                    // Back from the target pixel to the source pixel (y grows downwards, so a
                    // clockwise turn on screen is the mathematical one).
                    double dx = x - tx, dy = y - ty;
                    int sx = (int)Math.Round(cx + dx * cos + dy * sin);
                    int sy = (int)Math.Round(cy - dx * sin + dy * cos);
                    int r, g, b;
                    if (sx >= 0 && sy >= 0 && sx < Width && sy < Height)
                        GetRgb(sx, sy, out r, out g, out b);
                    else
                    {
                        r = br; g = bg; b = bb;
                    }
                    to.SetRgb(x, y, r, g, b);
                }
            return to;
        }

        // ---- DIB (BITMAPINFOHEADER, palette, bottom-up rows padded to 4 bytes) ----

        public byte[] ToDib()
        {
            int colours = Bits == 24 ? 0 : 1 << Bits;
            // DIB rows are padded to whole 4-byte words, but Data rows are not: a 10 pixel wide 1
            // bit page has Stride 2 and dibStride 4.
            int dibStride = ((Width * Bits + 31) / 32) * 4;
            byte[] dib = new byte[40 + colours * 4 + dibStride * Height];
            using (BinaryWriter w = new BinaryWriter(new MemoryStream(dib)))
            {
                w.Write(40);
                w.Write(Width);
                w.Write(Height);
                w.Write((short)1);
                w.Write((short)Bits);
                w.Write(0);
                w.Write(dibStride * Height);
                // The header stores pixels per metre, so 300 dpi is written as 11811.
                w.Write((int)Math.Round(DpiX / 0.0254));
                w.Write((int)Math.Round(DpiY / 0.0254));
                w.Write(colours);
                w.Write(0);
                for (int i = 0; i < colours; i++)
                {
                    // A grey ramp from black to white. At 1 bit, index 0 is black and index 1 is
                    // white, which matches the raster's set-bit-is-white rule, so 1 and 8 bit rows
                    // are copied unchanged below.
                    byte v = (byte)(i * 255 / (colours - 1));
                    w.Write(new byte[] { v, v, v, 0 });
                }
            }
            int offset = 40 + colours * 4;
            for (int y = 0; y < Height; y++)
            {
                int to = offset + (Height - 1 - y) * dibStride;
                if (Bits == 24)
                {
                    for (int x = 0; x < Width; x++)
                    {
                        // DIB pixels are stored blue, green, red, the reverse of Data.
                        dib[to + x * 3] = Data[y * Stride + x * 3 + 2];
                        dib[to + x * 3 + 1] = Data[y * Stride + x * 3 + 1];
                        dib[to + x * 3 + 2] = Data[y * Stride + x * 3];
                    }
                }
                else
                {
                    Buffer.BlockCopy(Data, y * Stride, dib, to, Stride);
                }
            }
            return dib;
        }

        public static PageImage FromDib(byte[] dib)
        {
            int size = BitConverter.ToInt32(dib, 0);
            int width = BitConverter.ToInt32(dib, 4);
            int height = BitConverter.ToInt32(dib, 8);
            int bits = BitConverter.ToInt16(dib, 14);
            int xppm = BitConverter.ToInt32(dib, 24), yppm = BitConverter.ToInt32(dib, 28);
            int colours = BitConverter.ToInt32(dib, 32);
            if (bits <= 8 && colours == 0)
                colours = 1 << bits;
            bool bottomUp = height > 0;
            height = Math.Abs(height);
            int dibStride = ((width * bits + 31) / 32) * 4;
            int offset = size + colours * 4;

            bool grey = true;
            for (int i = 0; i < colours; i++)
            {
                int p = size + i * 4;
                if (dib[p] != dib[p + 1] || dib[p] != dib[p + 2])
                    grey = false;
            }
            // A page keeps 1 or 8 bits only when every palette entry has equal red, green and
            // blue. Any other palette, and any other depth, gives a 24 bit page.
            int bitsTo = bits == 1 && grey ? 1 : bits == 8 && grey ? 8 : 24;
            PageImage page = new PageImage(width, height, bitsTo, xppm * 0.0254, yppm * 0.0254);
            for (int y = 0; y < height; y++)
            {
                int from = offset + (bottomUp ? height - 1 - y : y) * dibStride;
                for (int x = 0; x < width; x++)
                {
                    int r, g, b;
                    if (bits <= 8)
                    {
                        // Samples narrower than a byte are packed from the high bit. At 1 bit,
                        // pixel 10 is in byte 1, shifted right by 8 - 1 - 2 = 5.
                        int index = bits == 8 ? dib[from + x] : (dib[from + x * bits / 8] >> (8 - bits - (x * bits) % 8)) & ((1 << bits) - 1);
                        int p = size + index * 4;
                        b = dib[p]; g = dib[p + 1]; r = dib[p + 2];
                    }
                    else
                    {
                        int p = from + x * (bits / 8);
                        b = dib[p]; g = dib[p + 1]; r = dib[p + 2];
                    }
                    page.SetRgb(x, y, r, g, b);
                }
            }
            return page;
        }

        /// <summary>The page as a DIB in global memory; the taker frees it with FreeHGlobal.</summary>
        public IntPtr ToHGlobal()
        {
            byte[] dib = ToDib();
            IntPtr h = Marshal.AllocHGlobal(dib.Length);
            Marshal.Copy(dib, 0, h, dib.Length);
            return h;
        }

        public static PageImage FromHGlobal(IntPtr h)
        {
            int size = Marshal.ReadInt32(h);
            int width = Marshal.ReadInt32(h, 4);
            int height = Math.Abs(Marshal.ReadInt32(h, 8));
            int bits = Marshal.ReadInt16(h, 14);
            int colours = Marshal.ReadInt32(h, 32);
            if (bits <= 8 && colours == 0)
                colours = 1 << bits;
            // The length is header plus palette plus padded rows, so the pixels must follow the
            // palette directly in the block.
            byte[] dib = new byte[size + colours * 4 + ((width * bits + 31) / 32) * 4 * height];
            Marshal.Copy(h, dib, 0, dib.Length);
            return FromDib(dib);
        }

        public byte[] ToBmp()
        {
            byte[] dib = ToDib();
            int colours = Bits == 24 ? 0 : 1 << Bits;
            byte[] bmp = new byte[14 + dib.Length];
            bmp[0] = (byte)'B';
            bmp[1] = (byte)'M';
            BitConverter.GetBytes(bmp.Length).CopyTo(bmp, 2);
            BitConverter.GetBytes(14 + 40 + colours * 4).CopyTo(bmp, 10);
            dib.CopyTo(bmp, 14);
            return bmp;
        }

        // ---- System.Drawing ----

        /// <summary>A 32 bpp bitmap of the page, for drawing on screen or on the page.</summary>
        public Bitmap ToBitmap()
        {
            Bitmap bmp = new Bitmap(Width, Height, PixelFormat.Format32bppArgb);
            BitmapData bd = bmp.LockBits(new Rectangle(0, 0, Width, Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
            byte[] row = new byte[Width * 4];
            for (int y = 0; y < Height; y++)
            {
                for (int x = 0; x < Width; x++)
                {
                    int r, g, b;
                    GetRgb(x, y, out r, out g, out b);
                    row[x * 4] = (byte)b;
                    row[x * 4 + 1] = (byte)g;
                    row[x * 4 + 2] = (byte)r;
                    row[x * 4 + 3] = 255;
                }
                Marshal.Copy(row, 0, new IntPtr(bd.Scan0.ToInt64() + (long)y * bd.Stride), row.Length);
            }
            bmp.UnlockBits(bd);
            bmp.SetResolution((float)DpiX, (float)DpiY);
            return bmp;
        }

        /// <summary>A page of the given depth from a bitmap, drawn first onto a 32 bpp canvas.</summary>
        public static PageImage FromBitmap(Image image, int bits)
        {
            using (Bitmap bmp = new Bitmap(image.Width, image.Height, PixelFormat.Format32bppArgb))
            {
                using (Graphics g = Graphics.FromImage(bmp))
                {
                    g.Clear(Color.White);
                    g.DrawImage(image, 0, 0, image.Width, image.Height);
                }
                PageImage page = new PageImage(image.Width, image.Height, bits, image.HorizontalResolution, image.VerticalResolution);
                BitmapData bd = bmp.LockBits(new Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
                byte[] row = new byte[bmp.Width * 4];
                for (int y = 0; y < bmp.Height; y++)
                {
                    Marshal.Copy(new IntPtr(bd.Scan0.ToInt64() + (long)y * bd.Stride), row, 0, row.Length);
                    for (int x = 0; x < bmp.Width; x++)
                        page.SetRgb(x, y, row[x * 4 + 2], row[x * 4 + 1], row[x * 4]);
                }
                bmp.UnlockBits(bd);
                return page;
            }
        }

        // ---- files ----

        /// <summary>Every page of an image file: each page of a TIFF, or the one page of another image.</summary>
        public static List<PageImage> Read(string path)
        {
            byte[] head = new byte[4];
            using (FileStream fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                fs.Read(head, 0, 4);
            // A TIFF begins with II and 42 (little-endian) or with MM, 0 and 42 (big-endian); any
            // other file is read by System.Drawing as a single page.
            if ((head[0] == 'I' && head[1] == 'I' && head[2] == 42) || (head[0] == 'M' && head[1] == 'M' && head[3] == 42))
                return ReadTiff(path);
            using (MemoryStream ms = new MemoryStream(File.ReadAllBytes(path)))
            using (Image image = Image.FromStream(ms))
            {
                int bits = (image.PixelFormat == PixelFormat.Format1bppIndexed) ? 1 : 24;
                return new List<PageImage> { FromBitmap(image, bits) };
            }
        }

        public static List<PageImage> ReadTiff(string path)
        {
            List<PageImage> pages = new List<PageImage>();
            using (Tiff tif = Tiff.Open(path, "r"))
            {
                if (tif == null)
                    throw new IOException("Cannot open " + path + " as a TIFF file");
                do
                {
                    int width = tif.GetField(TiffTag.IMAGEWIDTH)[0].ToInt();
                    int height = tif.GetField(TiffTag.IMAGELENGTH)[0].ToInt();
                    int bps = Field(tif, TiffTag.BITSPERSAMPLE, 1);
                    int spp = Field(tif, TiffTag.SAMPLESPERPIXEL, 1);
                    int photometric = Field(tif, TiffTag.PHOTOMETRIC, 0);
                    double xres = FieldF(tif, TiffTag.XRESOLUTION), yres = FieldF(tif, TiffTag.YRESOLUTION);
                    // Unit 3 is centimetres; multiplying by 2.54 turns dots per centimetre into
                    // dots per inch.
                    if (Field(tif, TiffTag.RESOLUTIONUNIT, 2) == 3)
                    {
                        xres *= 2.54;
                        yres *= 2.54;
                    }
                    int bits = spp == 1 && bps == 1 ? 1 : spp == 1 && photometric != (int)Photometric.PALETTE ? 8 : 24;
                    int[] raster = new int[width * height];
                    // LibTiff expands any photometric or compression to packed RGBA with the top
                    // row first, so the depth chosen above only decides what SetRgb keeps.
                    if (!tif.ReadRGBAImageOriented(width, height, raster, Orientation.TOPLEFT))
                        throw new IOException("Cannot read page " + (pages.Count + 1) + " of " + path);
                    PageImage page = new PageImage(width, height, bits, xres, yres);
                    for (int y = 0; y < height; y++)
                        for (int x = 0; x < width; x++)
                        {
                            int v = raster[y * width + x];
                            page.SetRgb(x, y, Tiff.GetR(v), Tiff.GetG(v), Tiff.GetB(v));
                        }
                    pages.Add(page);
                } while (tif.ReadDirectory());
            }
            return pages;
        }

        private static int Field(Tiff tif, TiffTag tag, int missing)
        {
            FieldValue[] v = tif.GetField(tag);
            return v == null ? missing : v[0].ToInt();
        }

        private static double FieldF(Tiff tif, TiffTag tag)
        {
            FieldValue[] v = tif.GetField(tag);
            return v == null ? 0 : v[0].ToDouble();
        }

        /// <summary>
        /// Writes the pages as a TIFF, appended to the file's pages when append is set and the
        /// file is there. The compression codes are the image control's: 0 none, 1 LZW, 2 CCITT
        /// Huffman, 3 PackBits, 4 Group 3, 5 Group 4; the CCITT ones store 1 bit pages.
        /// </summary>
        public static void WriteTiff(string path, IEnumerable<PageImage> pages, int compression, bool append)
        {
            Compression scheme;
            switch (compression)
            {
                case 1: scheme = Compression.LZW; break;
                case 2: scheme = Compression.CCITTRLE; break;
                case 3: scheme = Compression.PACKBITS; break;
                case 4: scheme = Compression.CCITTFAX3; break;
                case 5: scheme = Compression.CCITTFAX4; break;
                default: scheme = Compression.NONE; break;
            }
            // Codes 2, 4 and 5 are the CCITT schemes, which store only 1 bit pages.
            bool ccitt = compression >= 2 && compression != 3;
            using (Tiff tif = Tiff.Open(path, append && File.Exists(path) ? "a" : "w"))
            {
                if (tif == null)
                    throw new IOException("Cannot write " + path);
                foreach (PageImage source in pages)
                {
                    PageImage page = ccitt ? source.ToBits(1) : source;
                    tif.SetField(TiffTag.SUBFILETYPE, FileType.PAGE);
                    tif.SetField(TiffTag.IMAGEWIDTH, page.Width);
                    tif.SetField(TiffTag.IMAGELENGTH, page.Height);
                    tif.SetField(TiffTag.BITSPERSAMPLE, page.Bits == 1 ? 1 : 8);
                    tif.SetField(TiffTag.SAMPLESPERPIXEL, page.Bits == 24 ? 3 : 1);
                    tif.SetField(TiffTag.PHOTOMETRIC, page.Bits == 1 ? Photometric.MINISWHITE : page.Bits == 8 ? Photometric.MINISBLACK : Photometric.RGB);
                    tif.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG);
                    tif.SetField(TiffTag.COMPRESSION, scheme);
                    // Each page is written as a single strip holding all its rows.
                    tif.SetField(TiffTag.ROWSPERSTRIP, page.Height);
                    tif.SetField(TiffTag.XRESOLUTION, page.DpiX);
                    tif.SetField(TiffTag.YRESOLUTION, page.DpiY);
                    tif.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH);
                    byte[] row = new byte[page.Stride];
                    for (int y = 0; y < page.Height; y++)
                    {
                        Buffer.BlockCopy(page.Data, y * page.Stride, row, 0, row.Length);
                        if (page.Bits == 1)
                        {
                            // Fax pages keep 0 as white.
                            for (int i = 0; i < row.Length; i++)
                                row[i] = (byte)~row[i];
                        }
                        tif.WriteScanline(row, y);
                    }
                    tif.WriteDirectory();
                }
            }
        }

        /// <summary>Adds a PDF page of the page's own size (pixels at its resolution) showing it.</summary>
        public void AddToPdf(PdfDocument pdf)
        {
            PdfPage p = pdf.AddPage();
            p.Width = XUnit.FromPoint(Width * 72.0 / DpiX);
            p.Height = XUnit.FromPoint(Height * 72.0 / DpiY);
            using (MemoryStream ms = new MemoryStream(ToBmp()))
            using (XImage image = XImage.FromStream(ms))
            using (XGraphics g = XGraphics.FromPdfPage(p))
                g.DrawImage(image, 0, 0, p.Width.Point, p.Height.Point);
        }
    }
}
