/*
 * Builds placeholder preview images as labelled boxes: a white 128 by 128 tile with a coloured
 * band showing the file type text. Each property getter calls Riquadro, so every read draws and
 * returns a new Bitmap. The caller owns that Bitmap and is responsible for disposing it.
 */
using System.Drawing;

namespace Lanveren.BusinessObject.GestoreFiles
{
    /// <summary>
    /// Immagini delle anteprime dei file senza anteprima propria: un riquadro con il tipo di file,
    /// disegnato al momento (le immagini della risorsa originale non sono nel codice).
    /// </summary>
    internal static class Resource
    {
        /// <summary>
        /// Gray "?" tile used when no specific type applies.
        /// </summary>
        internal static Bitmap no_preview { get { return Riquadro("?", Color.Gray); } }
        internal static Bitmap ricerca_excel_ico { get { return Riquadro("XLS", Color.FromArgb(33, 115, 70)); } }
        internal static Bitmap ricerca_word_ico { get { return Riquadro("DOC", Color.FromArgb(43, 87, 154)); } }
        internal static Bitmap ricerca_outlook_ico { get { return Riquadro("EML", Color.FromArgb(0, 114, 198)); } }
        internal static Bitmap ricerca_rtf_ico { get { return Riquadro("RTF", Color.FromArgb(90, 90, 90)); } }
        internal static Bitmap ricerca_powerpoint_ico { get { return Riquadro("PPT", Color.FromArgb(208, 68, 35)); } }
        internal static Bitmap ricerca_txt_ico { get { return Riquadro("TXT", Color.FromArgb(120, 120, 120)); } }

        private static Bitmap Riquadro(string testo, Color colore)
        {
            Bitmap bmp = new Bitmap(128, 128);
            // The drawing objects are disposed at the end of the block, but the bitmap is not,
            // because it is returned.
            using (Graphics g = Graphics.FromImage(bmp))
            using (SolidBrush fondo = new SolidBrush(colore))
            using (Font font = new Font(FontFamily.GenericSansSerif, 28, FontStyle.Bold, GraphicsUnit.Pixel))
            using (StringFormat sf = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
            {
                g.Clear(Color.White);
                // Coordinates 0 to 127 keep the one pixel outline inside the 128 pixel image.
                g.DrawRectangle(Pens.LightGray, 0, 0, 127, 127);
                // The band spans 8 to 120 across and 40 to 88 down, leaving 40 pixels above and
                // below, so it is vertically centred.
                g.FillRectangle(fondo, 8, 40, 112, 48);
                // Drawing into the same rectangle with centre alignment on both axes centres the
                // label inside the band.
                g.DrawString(testo, font, Brushes.White, new RectangleF(8, 40, 112, 48), sf);
            }
            return bmp;
        }
    }
}
