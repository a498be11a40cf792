// Stands in for Vintasoft.Imaging (ImageCollection, its loading event args, PaddingF, AnnotationsFormat,
// ImagingGlobalSettings): a list of VintasoftImage read from files or streams. TIFF and other raster files
// are decoded with System.Drawing, PDF pages with this stand-in's PdfDocument.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Vintasoft.Imaging.Codecs.Encoders;
using Vintasoft.Imaging.Codecs.ImageFiles.Tiff;

namespace Vintasoft.Imaging
{
    public class ImageLoadingEventArgs : EventArgs
    {
        public ImageLoadingEventArgs(string filename) { Filename = filename; }
        public string Filename { get; private set; }
    }

    public class ImageLoadedEventArgs : EventArgs
    {
        public ImageLoadedEventArgs(int count) { ImageCount = count; }
        public int ImageCount { get; private set; }
    }

    public class ExceptionEventArgs : EventArgs
    {
        public ExceptionEventArgs(Exception exception) { Exception = exception; }
        public Exception Exception { get; private set; }
    }

    public class ProgressEventArgs : EventArgs
    {
        public ProgressEventArgs(int progress) { Progress = progress; }
        /// <summary>Percent done, 0 to 100.</summary>
        public int Progress { get; private set; }
    }

    public struct PaddingF
    {
        public PaddingF(float left, float top, float right, float bottom)
        {
            Left = left; Top = top; Right = right; Bottom = bottom;
        }

        public float Left { get; set; }
        public float Top { get; set; }
        public float Right { get; set; }
        public float Bottom { get; set; }
    }

    [Flags]
    public enum AnnotationsFormat
    {
        None = 0,
        VintasoftBinary = 1,
        VintasoftXmp = 2
    }

    public static class ImagingGlobalSettings
    {
        public static string ProductVersion
        {
            get { return "Vintasoft.Imaging stand-in " + typeof(ImagingGlobalSettings).Assembly.GetName().Version; }
        }
    }

    public class ImageCollection : IList<VintasoftImage>, IDisposable
    {
        private readonly List<VintasoftImage> _images = new List<VintasoftImage>();

        public event EventHandler Changed;
        public event EventHandler<ImageLoadingEventArgs> ImageLoading;
        public event EventHandler<ProgressEventArgs> ImageLoadingProgress;
        public event EventHandler<ImageLoadedEventArgs> ImageLoaded;
        public event EventHandler<ExceptionEventArgs> ImageLoadingException;

        public int Count { get { return _images.Count; } }
        public bool IsReadOnly { get { return false; } }

        public VintasoftImage this[int index]
        {
            get { return _images[index]; }
            set { _images[index] = value; OnChanged(); }
        }

        public void Add(VintasoftImage image) { _images.Add(image); OnChanged(); }
        public void Insert(int index, VintasoftImage image) { _images.Insert(index, image); OnChanged(); }
        public void RemoveAt(int index) { _images.RemoveAt(index); OnChanged(); }
        public bool Remove(VintasoftImage image) { bool ok = _images.Remove(image); OnChanged(); return ok; }
        public void Clear() { _images.Clear(); OnChanged(); }
        public bool Contains(VintasoftImage image) { return _images.Contains(image); }
        public int IndexOf(VintasoftImage image) { return _images.IndexOf(image); }
        public void CopyTo(VintasoftImage[] array, int index) { _images.CopyTo(array, index); }
        public IEnumerator<VintasoftImage> GetEnumerator() { return _images.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return _images.GetEnumerator(); }

        public void ClearAndDisposeItems()
        {
            List<VintasoftImage> vecchie = new List<VintasoftImage>(_images);
            Clear();
            foreach (VintasoftImage img in vecchie)
                img.Dispose();
        }

        /// <summary>Adds every page of the file.</summary>
        public void Add(string filename)
        {
            using (FileStream fs = new FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.Read))
                Load(fs, filename);
        }

        public void Add(Stream stream)
        {
            Add(stream, false);
        }

        /// <summary>Adds every page of the stream; the stream is closed afterwards when asked.</summary>
        public void Add(Stream stream, bool closeStreamAfterUse)
        {
            try
            {
                Load(stream, stream is FileStream fs ? fs.Name : null);
            }
            finally
            {
                if (closeStreamAfterUse)
                    stream.Close();
            }
        }

        private void Load(Stream stream, string filename)
        {
            ImageLoading?.Invoke(this, new ImageLoadingEventArgs(filename));
            List<VintasoftImage> pagine;
            try
            {
                pagine = Decode(stream, filename, p => ImageLoadingProgress?.Invoke(this, new ProgressEventArgs(p)));
            }
            catch (Exception ex)
            {
                ImageLoadingException?.Invoke(this, new ExceptionEventArgs(ex));
                throw;
            }
            _images.AddRange(pagine);
            OnChanged();
            ImageLoaded?.Invoke(this, new ImageLoadedEventArgs(pagine.Count));
        }

        /// <summary>Reads the pages of a PDF, TIFF or other raster image.</summary>
        internal static List<VintasoftImage> Decode(Stream stream, string filename, Action<int> progress)
        {
            MemoryStream ms = new MemoryStream();
            stream.CopyTo(ms);
            byte[] dati = ms.ToArray();
            List<VintasoftImage> pagine = new List<VintasoftImage>();
            if (dati.Length >= 4 && dati[0] == '%' && dati[1] == 'P' && dati[2] == 'D' && dati[3] == 'F')
            {
                using (Pdf.PdfDocument doc = new Pdf.PdfDocument(new MemoryStream(dati)))
                {
                    for (int i = 0; i < doc.Pages.Count; i++)
                    {
                        VintasoftImage img = doc.Pages[i].Render();
                        img.SourceInfo = new ImageSourceInfo(filename, i) { PdfBytes = dati };
                        pagine.Add(img);
                        progress((i + 1) * 100 / doc.Pages.Count);
                    }
                }
                return pagine;
            }
            bool tiff = dati.Length >= 4 && ((dati[0] == 'I' && dati[1] == 'I') || (dati[0] == 'M' && dati[1] == 'M'));
            Image immagine;
            try
            {
                immagine = Image.FromStream(new MemoryStream(dati));
            }
            catch (ArgumentException ex) when (tiff)
            {
                throw new TiffFileException("The TIFF file cannot be read: " + ex.Message, ex);
            }
            using (immagine)
            {
                int quante = immagine.FrameDimensionsList.Length > 0 ? immagine.GetFrameCount(FrameDimension.Page) : 1;
                for (int i = 0; i < quante; i++)
                {
                    if (quante > 1)
                        immagine.SelectActiveFrame(FrameDimension.Page, i);
                    Bitmap bmp = new Bitmap(immagine);
                    if (immagine.HorizontalResolution > 0 && immagine.VerticalResolution > 0)
                        bmp.SetResolution(immagine.HorizontalResolution, immagine.VerticalResolution);
                    pagine.Add(new VintasoftImage(bmp) { SourceInfo = new ImageSourceInfo(filename, i) });
                    progress((i + 1) * 100 / quante);
                }
            }
            return pagine;
        }

        /// <summary>Writes all the images to the file with the encoder its extension calls for.</summary>
        public void SaveSync(string filename)
        {
            EncoderBase encoder = _images.Count > 1 ? AvailableEncoders.CreateMultipageEncoder(filename) : AvailableEncoders.CreateEncoder(filename);
            if (encoder == null)
                throw new NotSupportedException("No encoder for " + Path.GetExtension(filename));
            SaveSync(filename, encoder);
        }

        public void SaveSync(string filename, EncoderBase encoder)
        {
            // The pages are encoded in memory first: the file may be the one they were read from.
            MemoryStream ms = new MemoryStream();
            encoder.SaveImages(_images, ms);
            File.WriteAllBytes(filename, ms.ToArray());
            foreach (VintasoftImage img in _images)
                img.IsChanged = false;
        }

        protected virtual void OnChanged()
        {
            Changed?.Invoke(this, EventArgs.Empty);
        }

        public void Dispose()
        {
            ClearAndDisposeItems();
        }
    }
}
