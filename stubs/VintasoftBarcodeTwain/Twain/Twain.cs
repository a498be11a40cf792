// Stands in for Vintasoft.Twain (DeviceManager, Device, AcquiredImage and their enums): a TWAIN device
// manager whose devices are folders of image files. Acquire hands back each file of the device folder as
// an acquired image, raising the same events, in the same order, as a scan through a feeder.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;

namespace Vintasoft.Twain
{
    public enum DeviceManagerState { NotInitialized, Closed, Opened }
    public enum DeviceState { Closed, Opened, Enabled, Transferring }
    public enum TransferMode { Native, Memory, File }
    public enum PixelType { BW, Gray, RGB }
    public enum DuplexMode { None, Unidirectional, Bidirectional }
    public enum BorderColor { White, Black, AutoDetect }
    public enum DeviceCapabilityId { IUndefinedImageSize, IXResolution, IYResolution, IPixelType, CapFeederEnabled, CapDuplexEnabled }
    public enum CountryCode { UnitedStates, Germany, Spain, France, Italy, Portugal, Russia }
    public enum LanguageType { English, German, Spanish, French, Italian, Portuguese, Russian }
    public enum PageSize
    {
        None, A0, A0x2, A0x4, A1, A2, A3, A4, A5, A6, A7, A8, A9, A10,
        B3, B4, B5, B6, BusinessCard,
        C0, C1, C2, C3, C4, C5, C6, C7, C8, C9, C10,
        ISOB0, ISOB1, ISOB2, ISOB3, ISOB4, ISOB5, ISOB6, ISOB7, ISOB8, ISOB9, ISOB10,
        JISB0, JISB1, JISB2, JISB3, JISB4, JISB5, JISB6, JISB7, JISB8, JISB9, JISB10,
        USEXECUTIVE, USLEDGER, USLEGAL, USLETTER, USSTATEMENT
    }

    public class TwainException : Exception
    {
        public TwainException(string message) : base(message) { }
    }

    public class TwainDeviceManagerException : TwainException
    {
        public TwainDeviceManagerException(string message) : base(message) { }
    }

    public class TwainDeviceCapabilityException : TwainException
    {
        public TwainDeviceCapabilityException(string message) : base(message) { }
    }

    /// <summary>Component registration. No key is accepted here: registration always refuses.</summary>
    public static class TwainGlobalSettings
    {
        public static bool IsRegistered { get; private set; }

        public static void Register(string userName, string email, string registrationCode)
        {
            IsRegistered = false;
            throw new TwainException("TWAIN component registration refused: the stand-in accepts no registration key.");
        }
    }

    public enum DebugLevel { Error, Warning, Info, All }

    /// <summary>Logging of the TWAIN calls to a text file.</summary>
    public static class TwainEnvironment
    {
        private static string _logFile;

        public static bool IsDebuggingEnabled { get { return _logFile != null; } }
        public static DebugLevel DebugLevel { get; set; }

        public static void EnableDebugging(string logFilePath)
        {
            _logFile = logFilePath;
        }

        public static void DisableDebugging()
        {
            _logFile = null;
        }

        internal static void Log(string message)
        {
            if (_logFile != null)
                File.AppendAllText(_logFile, DateTime.Now.ToString("s") + " " + message + Environment.NewLine);
        }
    }

    public class Resolution
    {
        public Resolution(float horizontal, float vertical)
        {
            Horizontal = horizontal;
            Vertical = vertical;
        }

        public float Horizontal { get; private set; }
        public float Vertical { get; private set; }

        public override string ToString()
        {
            return string.Format("{0}x{1} dpi", Horizontal, Vertical);
        }
    }

    public class ImageInfo
    {
        internal ImageInfo(Bitmap bitmap)
        {
            Width = bitmap.Width;
            Height = bitmap.Height;
            BitCount = Image.GetPixelFormatSize(bitmap.PixelFormat);
            Resolution = new Resolution(bitmap.HorizontalResolution, bitmap.VerticalResolution);
        }

        public int Width { get; private set; }
        public int Height { get; private set; }
        public int BitCount { get; private set; }
        public Resolution Resolution { get; private set; }
    }

    public class AcquiredImage : IDisposable
    {
        private Bitmap _bitmap;

        internal AcquiredImage(Bitmap bitmap)
        {
            _bitmap = bitmap;
        }

        public ImageInfo ImageInfo { get { return new ImageInfo(_bitmap); } }

        public Bitmap GetAsBitmap(bool clone)
        {
            return clone ? new Bitmap(_bitmap) : _bitmap;
        }

        /// <summary>
        /// Turns the page by the skew angle found on its content (at most maxAngle degrees either way);
        /// the angle is the one whose rows of dark pixels vary most, the background is the border color.
        /// </summary>
        public void Deskew(BorderColor borderColor, int emptyBorderPercentage, int maxAngle)
        {
            double best = 0, bestScore = Score(0);
            for (double a = -maxAngle; a <= maxAngle; a += 0.5)
            {
                double s = Score(a);
                if (s > bestScore) { bestScore = s; best = a; }
            }
            if (best == 0)
                return;
            var rotated = new Bitmap(_bitmap.Width, _bitmap.Height, PixelFormat.Format24bppRgb);
            rotated.SetResolution(_bitmap.HorizontalResolution, _bitmap.VerticalResolution);
            using (Graphics g = Graphics.FromImage(rotated))
            {
                g.Clear(borderColor == BorderColor.Black ? Color.Black : Color.White);
                g.TranslateTransform(_bitmap.Width / 2f, _bitmap.Height / 2f);
                g.RotateTransform((float)-best);
                g.TranslateTransform(-_bitmap.Width / 2f, -_bitmap.Height / 2f);
                g.DrawImage(_bitmap, 0, 0, _bitmap.Width, _bitmap.Height);
            }
            _bitmap.Dispose();
            _bitmap = rotated;
        }

        private double Score(double angle)
        {
            // Projection profile on a sample of dark pixels: variance of the row counts after shearing.
            int w = _bitmap.Width, h = _bitmap.Height, step = Math.Max(1, Math.Max(w, h) / 400);
            double tan = Math.Tan(angle * Math.PI / 180);
            var rows = new int[h * 2 + 1];
            for (int y = 0; y < h; y += step)
                for (int x = 0; x < w; x += step)
                    if (_bitmap.GetPixel(x, y).GetBrightness() < 0.5f)
                    {
                        int r = (int)(y + x * tan) + h;
                        if (r >= 0 && r < rows.Length) rows[r]++;
                    }
            double mean = rows.Average();
            return rows.Sum(c => (c - mean) * (c - mean));
        }

        /// <summary>Saves the page; a PDF or TIFF file that exists already gets the page added at its end.</summary>
        public void Save(string filename)
        {
            string ext = Path.GetExtension(filename).ToLowerInvariant();
            if (ext == ".pdf")
            {
                PdfSharpCore.Pdf.PdfDocument doc = File.Exists(filename)
                    ? PdfSharpCore.Pdf.IO.PdfReader.Open(filename, PdfSharpCore.Pdf.IO.PdfDocumentOpenMode.Modify)
                    : new PdfSharpCore.Pdf.PdfDocument();
                using (doc)
                {
                    var ms = new MemoryStream();
                    _bitmap.Save(ms, ImageFormat.Png);
                    ms.Position = 0;
                    using (var ximg = PdfSharpCore.Drawing.XImage.FromStream(() => new MemoryStream(ms.ToArray())))
                    {
                        PdfSharpCore.Pdf.PdfPage page = doc.AddPage();
                        double dpiX = _bitmap.HorizontalResolution > 0 ? _bitmap.HorizontalResolution : 96;
                        double dpiY = _bitmap.VerticalResolution > 0 ? _bitmap.VerticalResolution : 96;
                        page.Width = _bitmap.Width * 72.0 / dpiX;
                        page.Height = _bitmap.Height * 72.0 / dpiY;
                        using (var gfx = PdfSharpCore.Drawing.XGraphics.FromPdfPage(page))
                            gfx.DrawImage(ximg, 0, 0, page.Width, page.Height);
                    }
                    doc.Save(filename);
                }
            }
            else if (ext == ".tif" || ext == ".tiff")
            {
                var pages = new List<Bitmap>();
                if (File.Exists(filename))
                    using (var old = Image.FromFile(filename))
                    {
                        var dim = new FrameDimension(old.FrameDimensionsList[0]);
                        for (int i = 0; i < old.GetFrameCount(dim); i++)
                        {
                            old.SelectActiveFrame(dim, i);
                            pages.Add(new Bitmap(old));
                        }
                    }
                pages.Add(new Bitmap(_bitmap));
                ImageCodecInfo codec = ImageCodecInfo.GetImageEncoders().First(c => c.MimeType == "image/tiff");
                var ps = new EncoderParameters(1);
                ps.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.SaveFlag, (long)EncoderValue.MultiFrame);
                string tmp = filename + ".tmp";
                pages[0].Save(tmp, codec, ps);
                for (int i = 1; i < pages.Count; i++)
                {
                    ps.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.SaveFlag, (long)EncoderValue.FrameDimensionPage);
                    pages[0].SaveAdd(pages[i], ps);
                }
                ps.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.SaveFlag, (long)EncoderValue.Flush);
                pages[0].SaveAdd(ps);
                pages.ForEach(p => p.Dispose());
                File.Copy(tmp, filename, true);
                File.Delete(tmp);
            }
            else
            {
                ImageFormat format = ext == ".jpg" || ext == ".jpeg" ? ImageFormat.Jpeg : ext == ".png" ? ImageFormat.Png : ext == ".gif" ? ImageFormat.Gif : ImageFormat.Bmp;
                _bitmap.Save(filename, format);
            }
        }

        public void Dispose()
        {
            if (_bitmap != null)
            {
                _bitmap.Dispose();
                _bitmap = null;
            }
        }
    }

    public class AcquiredImageCollection : List<AcquiredImage>
    {
        /// <summary>Raised after the collection has been emptied.</summary>
        public event EventHandler Cleared;

        public new void Clear()
        {
            base.Clear();
            Cleared?.Invoke(this, EventArgs.Empty);
        }

        public void ClearAndDisposeItems()
        {
            foreach (AcquiredImage image in this)
                image.Dispose();
            Clear();
        }
    }

    public class ImageAcquiredEventArgs : EventArgs
    {
        public ImageAcquiredEventArgs(AcquiredImage image) { Image = image; }
        public AcquiredImage Image { get; private set; }
    }

    public class ImageAcquiringProgressEventArgs : EventArgs
    {
        public ImageAcquiringProgressEventArgs(int progress) { Progress = progress; }
        public int Progress { get; private set; }
    }

    public class ScanFailedEventArgs : EventArgs
    {
        public ScanFailedEventArgs(string errorString) { ErrorString = errorString; }
        public string ErrorString { get; private set; }
    }

    public class DeviceInfo
    {
        internal DeviceInfo(string productName) { ProductName = productName; }
        public string ProductName { get; private set; }
    }

    public class DeviceCapability
    {
        internal DeviceCapability(DeviceCapabilityId id) { CapabilityId = id; }
        public DeviceCapabilityId CapabilityId { get; private set; }
    }

    public class DeviceCapabilityCollection : List<DeviceCapability>
    {
        public DeviceCapability Find(DeviceCapabilityId id)
        {
            return this.FirstOrDefault(c => c.CapabilityId == id);
        }
    }

    public class DocumentFeeder
    {
        private readonly Device _device;
        internal DocumentFeeder(Device device) { _device = device; }
        public bool Enabled { get; set; }
        public bool DuplexEnabled { get; set; }
        /// <summary>
        /// Always Unidirectional in this stub, where a TWAIN data source reports the duplex type of
        /// the scanner.
        /// </summary>
        public DuplexMode DuplexMode { get { return DuplexMode.Unidirectional; } }
        /// <summary>The feeder is loaded while the device folder holds image files.</summary>
        public bool Loaded { get { return _device.Files().Length > 0; } }
    }

    public class Device
    {
        private readonly string _folder;
        private static readonly string[] Extensions = { ".bmp", ".jpg", ".jpeg", ".png", ".gif", ".tif", ".tiff" };

        internal Device(string folder)
        {
            _folder = folder;
            Info = new DeviceInfo(Path.GetFileName(folder));
            DocumentFeeder = new DocumentFeeder(this);
            // Every device gets these same two capabilities here; a TWAIN data source lists the
            // capabilities its driver supports.
            Capabilities = new DeviceCapabilityCollection { new DeviceCapability(DeviceCapabilityId.IUndefinedImageSize), new DeviceCapability(DeviceCapabilityId.CapFeederEnabled) };
            State = DeviceState.Closed;
            XferCount = -1;
        }

        public DeviceInfo Info { get; private set; }
        public DeviceState State { get; private set; }
        public DocumentFeeder DocumentFeeder { get; private set; }
        public DeviceCapabilityCollection Capabilities { get; private set; }
        /// <summary>
        /// Always true in this stub, whatever the folder holds; a TWAIN data source reports whether
        /// the scanner has a feeder.
        /// </summary>
        public bool HasFeeder { get { return true; } }
        public bool ShowUI { get; set; }
        public bool ModalUI { get; set; }
        public bool ShowIndicators { get; set; }
        public bool DisableAfterAcquire { get; set; }
        public TransferMode TransferMode { get; set; }
        public int XferCount { get; set; }
        public PageSize PageSize { get; set; }
        public PixelType PixelType { get; set; } = PixelType.RGB;
        public Resolution Resolution { get; set; } = new Resolution(200, 200);
        /// <summary>
        /// Brightness and Contrast are stored here but never applied to the pages, whereas a TWAIN
        /// scanner takes them as settings for the scan itself.
        /// </summary>
        public float Brightness { get; set; }
        public float Contrast { get; set; }

        public event EventHandler<ImageAcquiringProgressEventArgs> ImageAcquiringProgress;
        public event EventHandler<ImageAcquiredEventArgs> ImageAcquired;
        public event EventHandler ScanCanceled;
        public event EventHandler<ScanFailedEventArgs> ScanFailed;
        public event EventHandler ScanFinished;
        public event EventHandler ScanCompleted;
        public event EventHandler UserInterfaceClosed;

        internal string[] Files()
        {
            if (!Directory.Exists(_folder))
                return new string[0];
            return Directory.GetFiles(_folder).Where(f => Extensions.Contains(Path.GetExtension(f).ToLowerInvariant()))
                .OrderBy(f => f, StringComparer.OrdinalIgnoreCase).ToArray();
        }

        public void Open()
        {
            if (!Directory.Exists(_folder))
                throw new TwainException("Device " + Info.ProductName + " is not available.");
            State = DeviceState.Opened;
        }

        public void Disable()
        {
            if (State == DeviceState.Enabled)
                State = DeviceState.Opened;
        }

        public void Close()
        {
            State = DeviceState.Closed;
        }

        /// <summary>Hands back the images of the device folder (each frame of a TIFF is one page).</summary>
        public void Acquire()
        {
            if (State == DeviceState.Closed)
                throw new TwainException("Device is not open.");
            State = DeviceState.Enabled;
            TwainEnvironment.Log("Acquire " + Info.ProductName);
            // This stub raises every event on the calling thread before Acquire returns, and it
            // ignores ShowUI apart from the closing event.
            try
            {
                string[] files = Files();
                int limit = XferCount < 0 ? int.MaxValue : XferCount;
                int count = 0;
                foreach (string file in files)
                {
                    using (Image source = Image.FromFile(file))
                    {
                        int frames = source.FrameDimensionsList.Length > 0 ? source.GetFrameCount(new FrameDimension(source.FrameDimensionsList[0])) : 1;
                        for (int f = 0; f < frames && count < limit; f++, count++)
                        {
                            if (frames > 1)
                                source.SelectActiveFrame(new FrameDimension(source.FrameDimensionsList[0]), f);
                            ImageAcquiringProgress?.Invoke(this, new ImageAcquiringProgressEventArgs(0));
                            Bitmap page = Convert(new Bitmap(source));
                            ImageAcquiringProgress?.Invoke(this, new ImageAcquiringProgressEventArgs(100));
                            ImageAcquired?.Invoke(this, new ImageAcquiredEventArgs(new AcquiredImage(page)));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ScanFailed?.Invoke(this, new ScanFailedEventArgs(ex.Message));
                return;
            }
            if (DisableAfterAcquire)
                State = DeviceState.Opened;
            ScanCompleted?.Invoke(this, EventArgs.Empty);
            ScanFinished?.Invoke(this, EventArgs.Empty);
            if (ShowUI)
                UserInterfaceClosed?.Invoke(this, EventArgs.Empty);
        }

        private Bitmap Convert(Bitmap page)
        {
            // Only the dpi label of the page changes here, and its pixel size stays that of the
            // file, whereas a TWAIN scanner samples the page at the resolution that was set.
            page.SetResolution(Resolution.Horizontal, Resolution.Vertical);
            if (PixelType == PixelType.RGB)
                return page;
            var result = new Bitmap(page.Width, page.Height, PixelFormat.Format24bppRgb);
            result.SetResolution(Resolution.Horizontal, Resolution.Vertical);
            for (int y = 0; y < page.Height; y++)
                for (int x = 0; x < page.Width; x++)
                {
                    Color c = page.GetPixel(x, y);
                    int gray = (int)(c.R * 0.299 + c.G * 0.587 + c.B * 0.114);
                    if (PixelType == PixelType.BW)
                        gray = gray < 128 ? 0 : 255;
                    result.SetPixel(x, y, Color.FromArgb(gray, gray, gray));
                }
            page.Dispose();
            return result;
        }
    }

    public class DeviceCollection : List<Device>
    {
        public Device Find(string productName)
        {
            return this.FirstOrDefault(d => d.Info.ProductName == productName);
        }
    }

    public class DeviceManager : IDisposable
    {
        public DeviceManager(object parent)
        {
            State = DeviceManagerState.Closed;
            Devices = new DeviceCollection();
        }

        public DeviceManagerState State { get; private set; }
        public bool IsTwain2Compatible { get; set; }

        /// <summary>The folder of the devices (VINTASOFT_TWAIN_DEVICES, else TwainDevices beside the program).</summary>
        public static string DevicesFolder
        {
            get
            {
                string folder = Environment.GetEnvironmentVariable("VINTASOFT_TWAIN_DEVICES");
                return string.IsNullOrEmpty(folder) ? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TwainDevices") : folder;
            }
        }

        public bool IsTwainAvailable { get { return Directory.Exists(DevicesFolder); } }
        public DeviceCollection Devices { get; private set; }
        public Device DefaultDevice { get { return Devices.Count > 0 ? Devices[0] : null; } }

        public void Open()
        {
            if (!IsTwainAvailable)
                throw new TwainDeviceManagerException("TWAIN device manager not found: " + DevicesFolder);
            Devices.Clear();
            // Devices are the subfolders of DevicesFolder, in name order, rather than the data
            // sources listed by the TWAIN Data Source Manager.
            foreach (string dir in Directory.GetDirectories(DevicesFolder).OrderBy(d => d, StringComparer.OrdinalIgnoreCase))
                Devices.Add(new Device(dir));
            State = DeviceManagerState.Opened;
        }

        public void Close()
        {
            Devices.Clear();
            State = DeviceManagerState.Closed;
        }

        public void Dispose()
        {
            Close();
        }
    }
}
