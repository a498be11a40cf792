// Stands in for Vintasoft.Imaging.Codecs.ImageFiles.Tiff (TiffFile): a multi-page TIFF written with
// the System.Drawing TIFF encoder.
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
            if (version == TiffFileVersion.BigTIFF)
                throw new NotSupportedException("BigTIFF is not written by this encoder.");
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
            EncoderValue compressione = Pages.EncoderSettings.Compression == TiffCompression.None ? EncoderValue.CompressionNone
                                      : Pages.EncoderSettings.Compression == TiffCompression.Ccitt4 ? EncoderValue.CompressionCCITT4
                                      : EncoderValue.CompressionLZW;
            if (stream.CanSeek)
                stream.SetLength(0);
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

        public void Dispose()
        {
            foreach (VintasoftImage img in Pages.Images)
                img.Dispose();
            Pages.Images.Clear();
        }
    }
}
