// Stands in for Vintasoft.Imaging.Codecs.ImageFiles.Tiff (TiffFile): a multi-page TIFF written with
// the System.Drawing TIFF encoder (under Mono, whose GDI+ cannot add frames, by a small baseline writer).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;

namespace Vintasoft.Imaging.Codecs.ImageFiles.Tiff
{
    public enum TiffFileFormat
    {
        LittleEndian,
        BigEndian
    }

    public enum TiffFileVersion
    {
        StandardTIFF,
        BigTIFF
    }

    public enum TiffCompression
    {
        Auto,
        None,
        Lzw,
        Ccitt4,
        Zip,
        Jpeg
    }

    public class TiffEncoderSettings
    {
        public TiffCompression Compression { get; set; } = TiffCompression.Auto;
    }

    public class TiffPageCollection
    {
        private readonly List<VintasoftImage> _images = new List<VintasoftImage>();

        public TiffEncoderSettings EncoderSettings { get; } = new TiffEncoderSettings();
        public int Count { get { return _images.Count; } }

        /// <summary>The page keeps its own copy of the image.</summary>
        public void Add(VintasoftImage image)
        {
            _images.Add(new VintasoftImage(image.GetAsBitmap()));
        }

        internal IList<VintasoftImage> Images { get { return _images; } }
    }

    public class TiffFile : IDisposable
    {
        public TiffFile(TiffFileFormat format, TiffFileVersion version)
        {
            // Vintasoft's TiffFile can write BigTIFF, but this stub refuses it in the constructor,
            // before any page is added.
            if (version == TiffFileVersion.BigTIFF)
                throw new NotSupportedException("BigTIFF is not written by this encoder.");
            // Format is only stored. The Mono writer always emits a little-endian header, and the
            // GDI+ path passes no byte-order setting, whereas Vintasoft's TiffFile writes
            // big-endian files when BigEndian is chosen.
            Format = format;
        }

        public TiffFileFormat Format { get; private set; }
        public TiffPageCollection Pages { get; } = new TiffPageCollection();

        /// <summary>Writes all the pages to the stream as one TIFF file.</summary>
        public void SaveChanges(Stream stream)
        {
            IList<VintasoftImage> images = Pages.Images;
            if (images.Count == 0)
                return;
            ImageCodecInfo codec = ImageCodecInfo.GetImageEncoders().First(c => c.FormatID == ImageFormat.Tiff.Guid);
            // Only None and Ccitt4 reach the encoder as chosen. Auto, Zip and Jpeg all fall back
            // to LZW in this stub, unlike Vintasoft, which encodes Zip and JPEG pages with those
            // compressions. The Mono multi-page path ignores the setting altogether.
            EncoderValue compressione = Pages.EncoderSettings.Compression == TiffCompression.None ? EncoderValue.CompressionNone
                                      : Pages.EncoderSettings.Compression == TiffCompression.Ccitt4 ? EncoderValue.CompressionCCITT4
                                      : EncoderValue.CompressionLZW;
            if (stream.CanSeek)
                stream.SetLength(0);
            if (images.Count > 1 && Type.GetType("Mono.Runtime") != null)
            {
                // Mono's GDI+ cannot add frames to a TIFF: the pages are written here, uncompressed.
                ScriviMultipagina(stream, images);
                return;
            }
            Bitmap primo = images[0].Bitmap;
            using (EncoderParameters ep = new EncoderParameters(2))
            {
                ep.Param[0] = new EncoderParameter(Encoder.Compression, (long)compressione);
                ep.Param[1] = new EncoderParameter(Encoder.SaveFlag, (long)(images.Count > 1 ? EncoderValue.MultiFrame : EncoderValue.LastFrame));
                primo.Save(stream, codec, ep);
            }
            for (int i = 1; i < images.Count; i++)
            {
                using (EncoderParameters ep = new EncoderParameters(2))
                {
                    ep.Param[0] = new EncoderParameter(Encoder.Compression, (long)compressione);
                    ep.Param[1] = new EncoderParameter(Encoder.SaveFlag, (long)EncoderValue.FrameDimensionPage);
                    primo.SaveAdd(images[i].Bitmap, ep);
                }
            }
            if (images.Count > 1)
            {
                using (EncoderParameters ep = new EncoderParameters(1))
                {
                    ep.Param[0] = new EncoderParameter(Encoder.SaveFlag, (long)EncoderValue.Flush);
                    primo.SaveAdd(ep);
                }
            }
        }

        /// <summary>
        /// Baseline TIFF, one IFD per page: 8-bit RGB, uncompressed, one strip, little endian.
        /// </summary>
        private static void ScriviMultipagina(Stream stream, IList<VintasoftImage> images)
        {
            BinaryWriter w = new BinaryWriter(stream);
            long inizio = stream.Position;
            w.Write((byte)'I'); w.Write((byte)'I'); w.Write((ushort)42);
            long puntatoreIfd = stream.Position;
            w.Write((uint)0);
            foreach (VintasoftImage img in images)
            {
                Bitmap bmp = img.Bitmap;
                int larghezza = bmp.Width, altezza = bmp.Height;
                // Pixel data first, then the bits-per-sample values, then the IFD.
                long offsetDati = stream.Position - inizio;
                for (int y = 0; y < altezza; y++)
                    for (int x = 0; x < larghezza; x++)
                    {
                        Color c = bmp.GetPixel(x, y);
                        w.Write(c.R); w.Write(c.G); w.Write(c.B);
                    }
                if ((stream.Position - inizio) % 2 == 1) w.Write((byte)0);
                long offsetBps = stream.Position - inizio;
                w.Write((ushort)8); w.Write((ushort)8); w.Write((ushort)8);
                long offsetIfd = stream.Position - inizio;
                long fine = stream.Position;
                stream.Position = puntatoreIfd;
                w.Write((uint)offsetIfd);
                stream.Position = fine;
                var voci = new List<uint[]>
                {
                    new uint[] { 256, 4, 1, (uint)larghezza },          // ImageWidth
                    new uint[] { 257, 4, 1, (uint)altezza },            // ImageLength
                    new uint[] { 258, 3, 3, (uint)offsetBps },          // BitsPerSample 8,8,8
                    new uint[] { 259, 3, 1, 1 },                        // Compression: none
                    new uint[] { 262, 3, 1, 2 },                        // Photometric: RGB
                    new uint[] { 273, 4, 1, (uint)offsetDati },         // StripOffsets
                    new uint[] { 277, 3, 1, 3 },                        // SamplesPerPixel
                    new uint[] { 278, 4, 1, (uint)altezza },            // RowsPerStrip
                    new uint[] { 279, 4, 1, (uint)(larghezza * altezza * 3) }, // StripByteCounts
                };
                w.Write((ushort)voci.Count);
                foreach (uint[] v in voci)
                {
                    w.Write((ushort)v[0]); w.Write((ushort)v[1]); w.Write(v[2]);
                    if (v[1] == 3 && v[2] == 1) { w.Write((ushort)v[3]); w.Write((ushort)0); }
                    else w.Write(v[3]);
                }
                puntatoreIfd = stream.Position;
                w.Write((uint)0);
            }
            w.Flush();
        }

        public void Dispose()
        {
            foreach (VintasoftImage img in Pages.Images)
                img.Dispose();
            Pages.Images.Clear();
        }
    }
}
