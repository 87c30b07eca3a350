// Stand-in for the DocumentProcessor90 document exporter (a renderer that cannot be had here).
// It renders the repository stand-in's page images into real files of the asked format: TIFF
// through BitMiracle.LibTiff.NET (libgdiplus cannot compress or write multi-page TIFF), BMP, JPEG
// and PNG through System.Drawing; the pages' text for TEXT and the electronic file for
// ELECTRONICFILE. Annotations, sticky notes and redactions are carried: the stand-in repository
// has none.
namespace DocumentProcessor90 {
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.IO;
    using BitMiracle.LibTiff.Classic;
    using LFSO90Lib;

    public enum Document_Format {
        DOCUMENT_FORMAT_TIFFG4, DOCUMENT_FORMAT_TIFFJPEG, DOCUMENT_FORMAT_TIFFLZW, DOCUMENT_FORMAT_BMP,
        DOCUMENT_FORMAT_JPEG, DOCUMENT_FORMAT_PNG, DOCUMENT_FORMAT_TEXT, DOCUMENT_FORMAT_ELECTRONICFILE
    }

    public enum Image_Rotation_Amount { ROTATION_DEGREES_0, ROTATION_DEGREES_90, ROTATION_DEGREES_180, ROTATION_DEGREES_270 }

    public class DocumentExporter {
        private readonly List<KeyValuePair<LFDocumentPages, int>> _pages = new List<KeyValuePair<LFDocumentPages, int>>();

        public bool Annotate { get; set; }
        public bool IncludeStickyNotes { get; set; }
        public bool BlackoutRedactions { get; set; }
        /// <summary>10000 is 100%.</summary>
        public int Scale { get; set; } = 10000;
        public Image_Rotation_Amount Rotation { get; set; }
        public Document_Format Format { get; set; }
        public object SourceDocument { get; set; }

        /// <summary>Adds the marked pages.</summary>
        public void AddSourcePages(LFDocumentPages pages) {
            foreach (int index in pages.MarkedPages) _pages.Add(new KeyValuePair<LFDocumentPages, int>(pages, index));
        }

        /// <summary>The exported file's bytes, or a String for TEXT.</summary>
        public object Export() {
            LFDocument document = SourceDocument as LFDocument;
            if (Format == Document_Format.DOCUMENT_FORMAT_ELECTRONICFILE)
                return File.ReadAllBytes(document.ElectFile.FilePath);
            var pages = new List<KeyValuePair<LFDocumentPages, int>>(_pages);
            if (pages.Count == 0 && document != null)
                for (int i = 1; i <= document.Pages.Count; i++) pages.Add(new KeyValuePair<LFDocumentPages, int>(document.Pages, i));
            if (Format == Document_Format.DOCUMENT_FORMAT_TEXT) {
                var text = new List<string>();
                foreach (var page in pages) text.Add(page.Key.PageText(page.Value));
                return string.Join(Environment.NewLine, text);
            }
            var images = new List<Bitmap>();
            try {
                foreach (var page in pages) images.Add(Render(page.Key.ImagePath(page.Value)));
                switch (Format) {
                    case Document_Format.DOCUMENT_FORMAT_BMP: return Save(images[0], ImageFormat.Bmp);
                    case Document_Format.DOCUMENT_FORMAT_JPEG: return Save(images[0], ImageFormat.Jpeg);
                    case Document_Format.DOCUMENT_FORMAT_PNG: return Save(images[0], ImageFormat.Png);
                    default: return WriteTiff(images);
                }
            } finally {
                foreach (Bitmap image in images) image.Dispose();
            }
        }

        private Bitmap Render(string imagePath) {
            using (var source = new Bitmap(imagePath)) {
                int width = Math.Max(1, (int)((long)source.Width * Scale / 10000));
                int height = Math.Max(1, (int)((long)source.Height * Scale / 10000));
                bool quarterTurn = Rotation == Image_Rotation_Amount.ROTATION_DEGREES_90 || Rotation == Image_Rotation_Amount.ROTATION_DEGREES_270;
                var image = new Bitmap(quarterTurn ? height : width, quarterTurn ? width : height, PixelFormat.Format24bppRgb);
                using (Graphics g = Graphics.FromImage(image)) {
                    // Drawn turned rather than with Bitmap.RotateFlip, which crashes libgdiplus here.
                    g.TranslateTransform(image.Width / 2f, image.Height / 2f);
                    g.RotateTransform((int)Rotation * 90);
                    g.DrawImage(source, -width / 2f, -height / 2f, width, height);
                }
                return image;
            }
        }

        private static byte[] Save(Bitmap image, ImageFormat format) {
            using (var stream = new MemoryStream()) {
                image.Save(stream, format);
                return stream.ToArray();
            }
        }

        private byte[] WriteTiff(List<Bitmap> images) {
            bool blackAndWhite = Format == Document_Format.DOCUMENT_FORMAT_TIFFG4;
            var stream = new MemoryStream();
            using (Tiff tiff = Tiff.ClientOpen("export", "w", stream, new TiffStream())) {
                for (int p = 0; p < images.Count; p++) {
                    Bitmap image = images[p];
                    tiff.SetField(TiffTag.IMAGEWIDTH, image.Width);
                    tiff.SetField(TiffTag.IMAGELENGTH, image.Height);
                    tiff.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG);
                    tiff.SetField(TiffTag.SUBFILETYPE, FileType.PAGE);
                    tiff.SetField(TiffTag.PAGENUMBER, p, images.Count);
                    tiff.SetField(TiffTag.ROWSPERSTRIP, image.Height);
                    tiff.SetField(TiffTag.BITSPERSAMPLE, blackAndWhite ? 1 : 8);
                    tiff.SetField(TiffTag.SAMPLESPERPIXEL, blackAndWhite ? 1 : 3);
                    tiff.SetField(TiffTag.PHOTOMETRIC, blackAndWhite ? Photometric.MINISWHITE : Photometric.RGB);
                    tiff.SetField(TiffTag.COMPRESSION, blackAndWhite ? Compression.CCITTFAX4
                        : Format == Document_Format.DOCUMENT_FORMAT_TIFFJPEG ? Compression.JPEG : Compression.LZW);
                    BitmapData data = image.LockBits(new Rectangle(0, 0, image.Width, image.Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb);
                    var bgr = new byte[data.Stride];
                    for (int y = 0; y < image.Height; y++) {
                        System.Runtime.InteropServices.Marshal.Copy(data.Scan0 + y * data.Stride, bgr, 0, data.Stride);
                        var row = new byte[blackAndWhite ? (image.Width + 7) / 8 : image.Width * 3];
                        for (int x = 0; x < image.Width; x++) {
                            byte b = bgr[x * 3], g = bgr[x * 3 + 1], r = bgr[x * 3 + 2];
                            if (!blackAndWhite) { row[x * 3] = r; row[x * 3 + 1] = g; row[x * 3 + 2] = b; }
                            else if (r + g + b < 384) row[x / 8] |= (byte)(0x80 >> (x % 8));
                        }
                        tiff.WriteScanline(row, y);
                    }
                    image.UnlockBits(data);
                    tiff.WriteDirectory();
                }
            }
            return stream.ToArray();
        }
    }
}
