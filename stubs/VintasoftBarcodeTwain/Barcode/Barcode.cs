// Stands in for Vintasoft.Barcode (BarcodeReader, ReaderSettings, IBarcodeInfo, BarcodeGlobalSettings):
// the reading of Code 39 / Code 128 symbols from a page image, handed to ZXing.Net.
using System;
using System.Collections.Generic;
using System.Drawing;
using ZXing;

namespace Vintasoft.Barcode
{
    [Flags]
    public enum BarcodeType
    {
        None = 0,
        Code39 = 1,
        Code128 = 2
    }

    [Flags]
    public enum ScanDirection
    {
        None = 0,
        LeftToRight = 1,
        RightToLeft = 2,
        TopToBottom = 4,
        BottomToTop = 8
    }

    public enum ThresholdMode
    {
        Automatic,
        Iterations
    }

    /// <summary>Component registration. No key is accepted here: registration always refuses.</summary>
    public static class BarcodeGlobalSettings
    {
        /// <summary>Name of the server the component runs on; null on a desktop installation.</summary>
        public static string ServerName { get { return null; } }

        public static bool IsRegistered { get; private set; }

        public static void RegisterBarcodeReader(string userName, string email, string registrationCode)
        {
            IsRegistered = false;
            throw new InvalidOperationException("Barcode reader registration refused: the stand-in accepts no registration key.");
        }
    }

    public interface IBarcodeInfo
    {
        string Value { get; }
        BarcodeType BarcodeType { get; }
        double Confidence { get; }
        bool ShowNonDataFlagsInValue { get; set; }
        Rectangle Region { get; }
    }

    internal class BarcodeInfo : IBarcodeInfo
    {
        internal BarcodeInfo(string value, BarcodeType type, double confidence, Rectangle region)
        {
            Value = value;
            BarcodeType = type;
            Confidence = confidence;
            Region = region;
        }

        public string Value { get; private set; }
        public BarcodeType BarcodeType { get; private set; }
        public double Confidence { get; private set; }
        public bool ShowNonDataFlagsInValue { get; set; }
        public Rectangle Region { get; private set; }
    }

    public class ReaderSettings
    {
        public bool AutomaticRecognition { get; set; }
        public ThresholdMode ThresholdMode { get; set; }
        public int ThresholdIterations { get; set; }
        public int ScanInterval { get; set; }
        public int ExpectedBarcodes { get; set; }
        public int MinConfidence { get; set; }
        public ScanDirection ScanDirection { get; set; } = ScanDirection.LeftToRight;
        public BarcodeType ScanBarcodeTypes { get; set; } = BarcodeType.Code39 | BarcodeType.Code128;
    }

    public class BarcodeReader : IDisposable
    {
        public ReaderSettings Settings { get; } = new ReaderSettings();

        /// <summary>
        /// Reads the symbols of the requested types from the image (its active frame). ZXing returns only
        /// readings whose check passed, so each one is reported with confidence 100.
        /// </summary>
        public IBarcodeInfo[] ReadBarcodes(Image image)
        {
            if (image == null)
                throw new ArgumentNullException("image");

            var formats = new List<BarcodeFormat>();
            if ((Settings.ScanBarcodeTypes & BarcodeType.Code39) != 0)
                formats.Add(BarcodeFormat.CODE_39);
            if ((Settings.ScanBarcodeTypes & BarcodeType.Code128) != 0)
                formats.Add(BarcodeFormat.CODE_128);

            var results = new List<IBarcodeInfo>();
            if (formats.Count == 0)
                return results.ToArray();

            var reader = new ZXing.BarcodeReader();
            reader.Options.PossibleFormats = formats;
            reader.Options.TryHarder = true;
            reader.AutoRotate = (Settings.ScanDirection & (ScanDirection.TopToBottom | ScanDirection.BottomToTop)) != 0;

            using (var bitmap = new Bitmap(image))
            {
                Result[] found = reader.DecodeMultiple(bitmap);
                if (found == null)
                    return results.ToArray();

                foreach (Result r in found)
                {
                    if (Settings.ExpectedBarcodes > 0 && results.Count >= Settings.ExpectedBarcodes)
                        break;
                    const double confidence = 100;
                    if (confidence < Settings.MinConfidence)
                        continue;
                    BarcodeType type = r.BarcodeFormat == BarcodeFormat.CODE_39 ? BarcodeType.Code39 : BarcodeType.Code128;
                    results.Add(new BarcodeInfo(r.Text, type, confidence, Bounds(r)));
                }
            }
            return results.ToArray();
        }

        private static Rectangle Bounds(Result r)
        {
            if (r.ResultPoints == null || r.ResultPoints.Length == 0)
                return Rectangle.Empty;
            float minX = float.MaxValue, minY = float.MaxValue, maxX = float.MinValue, maxY = float.MinValue;
            foreach (ResultPoint p in r.ResultPoints)
            {
                minX = Math.Min(minX, p.X); minY = Math.Min(minY, p.Y);
                maxX = Math.Max(maxX, p.X); maxY = Math.Max(maxY, p.Y);
            }
            return Rectangle.FromLTRB((int)minX, (int)minY, (int)Math.Ceiling(maxX), (int)Math.Ceiling(maxY));
        }

        public void Dispose()
        {
        }
    }
}

namespace Vintasoft.Barcode.GS1
{
    /// <summary>GS1 element strings: only the check whether a value is written in a GS1 format.</summary>
    public static class GS1Codec
    {
        /// <summary>
        /// Returns the GS1 symbology format of the value, or null when the value is no GS1 element string
        /// (a GS1 value starts with the FNC1 flag, shown as "]C1" / "]d2" / "]Q3" or the group separator).
        /// </summary>
        public static string GetSymbologyFormat(string value)
        {
            if (string.IsNullOrEmpty(value))
                return null;
            if (value.StartsWith("]C1") || value.StartsWith("]e0"))
                return "GS1-128";
            if (value.StartsWith("]d2"))
                return "GS1 DataMatrix";
            if (value.StartsWith("]Q3"))
                return "GS1 QR";
            if (value[0] == '\u001d')
                return "GS1";
            return null;
        }
    }
}
