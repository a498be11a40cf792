// Stands in for Vintasoft.Imaging.UI (ImageViewer, ThumbnailViewer and their settings), its visual tools
// (pan, rectangular selection with copy/paste) and Vintasoft.Imaging.Utils.WinFormsSystemClipboard, on
// Windows Forms: the viewer paints the focused image of its collection scaled by its size mode, the
// thumbnail viewer is a flow panel of thumbnails of its master viewer's images. Appearance settings of
// the thumbnails (colours, borders, caption) are applied when a thumbnail is painted.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Vintasoft.Imaging.Codecs.Decoders;
using Vintasoft.Imaging.UI.VisualTools;
using Vintasoft.Imaging.Utils;

namespace Vintasoft.Imaging.Utils
{
    /// <summary>Copies images to and from the Windows Forms clipboard.</summary>
    public class WinFormsSystemClipboard
    {
        public void SetImage(VintasoftImage image)
        {
            Clipboard.SetImage(image.GetAsBitmap());
        }

        /// <summary>The clipboard's image, or null when it holds none.</summary>
        public VintasoftImage GetImage()
        {
            Image img = Clipboard.ContainsImage() ? Clipboard.GetImage() : null;
            return img == null ? null : new VintasoftImage(new Bitmap(img));
        }
    }
}

namespace Vintasoft.Imaging.UI
{
    public enum ImageSizeMode
    {
        Normal,
        BestFit,
        FitToWidth,
        FitToHeight,
        Zoom,
        PixelToPixel
    }

    public enum ThumbnailFlowStyle
    {
        HorizontalTopToBottom,
        VerticalLeftToRight
    }

    public class ZoomChangedEventArgs : EventArgs
    {
        public ZoomChangedEventArgs(int zoom) { Zoom = zoom; }
        public int Zoom { get; private set; }
    }

    public class ThumbnailAppearance
    {
        public Color BackColor { get; set; } = Color.Transparent;
        public Color BorderColor { get; set; } = Color.Gray;
        public ButtonBorderStyle BorderStyle { get; set; } = ButtonBorderStyle.Solid;
        public int BorderWidth { get; set; } = 1;
    }

    public class ThumbnailCaption
    {
        public PaddingF Padding { get; set; }
        public Color TextColor { get; set; } = Color.Black;
        public bool IsVisible { get; set; } = true;
    }

    public class ImageViewer : ScrollableControl
    {
        private ImageSizeMode _sizeMode = ImageSizeMode.BestFit;
        private int _zoom = 100;
        private int _zoomMostrato = -1;
        private int _focusedIndex = -1;
        private int _rotazione;
        private VintasoftImage _agganciata;
        private VisualTool _tool;

        public ImageViewer()
        {
            DoubleBuffered = true;
            AutoScroll = true;
            BackColor = SystemColors.AppWorkspace;
            Images = new ImageCollection();
            Images.Changed += (s, e) => { FocusedIndex = Math.Min(Math.Max(_focusedIndex, 0), Images.Count - 1); Aggiorna(); };
            Images.ImageLoading += (s, e) => ImageLoading?.Invoke(this, e);
            Images.ImageLoadingProgress += (s, e) => ImageLoadingProgress?.Invoke(this, e);
            Images.ImageLoaded += (s, e) => ImageLoaded?.Invoke(this, e);
            Images.ImageLoadingException += (s, e) => ImageLoadingException?.Invoke(this, e);
        }

        public event EventHandler<ImageLoadingEventArgs> ImageLoading;
        public event EventHandler<ProgressEventArgs> ImageLoadingProgress;
        public event EventHandler<ImageLoadedEventArgs> ImageLoaded;
        public event EventHandler<ExceptionEventArgs> ImageLoadingException;
        public event EventHandler<ZoomChangedEventArgs> ZoomChanged;
        public event EventHandler FocusedIndexChanged;

        public ImageCollection Images { get; private set; }
        public VintasoftImage Image { get { return _focusedIndex >= 0 && _focusedIndex < Images.Count ? Images[_focusedIndex] : null; } }
        public RenderingSettings ImageRenderingSettings { get; set; } = new RenderingSettings();
        public WinFormsSystemClipboard Clipboard { get; set; } = new WinFormsSystemClipboard();

        public int FocusedIndex
        {
            get { return _focusedIndex; }
            set
            {
                int nuovo = Images.Count == 0 ? -1 : Math.Max(-1, Math.Min(value, Images.Count - 1));
                if (_agganciata != Image || nuovo != _focusedIndex)
                {
                    if (_agganciata != null) _agganciata.Changed -= ImmagineCambiata;
                    _focusedIndex = nuovo;
                    _agganciata = Image;
                    if (_agganciata != null) _agganciata.Changed += ImmagineCambiata;
                    Aggiorna();
                    FocusedIndexChanged?.Invoke(this, EventArgs.Empty);
                }
            }
        }

        public ImageSizeMode SizeMode
        {
            get { return _sizeMode; }
            set { _sizeMode = value; Aggiorna(); }
        }

        /// <summary>Zoom in percent: the one set in Zoom mode, else the one the size mode gives.</summary>
        public int Zoom
        {
            get { return (int)Math.Round(Scala() * 100); }
            set { _zoom = Math.Max(1, value); _sizeMode = ImageSizeMode.Zoom; Aggiorna(); }
        }

        /// <summary>Turns the view of the image clockwise, by multiples of 90 degrees.</summary>
        public int ImageRotationAngle
        {
            get { return _rotazione; }
            set { _rotazione = ((value / 90 * 90) % 360 + 360) % 360; Aggiorna(); }
        }

        public VisualTool VisualTool
        {
            get { return _tool; }
            set
            {
                if (_tool != null) _tool.Viewer = null;
                _tool = value;
                if (_tool != null) _tool.Viewer = this;
                Invalidate();
            }
        }

        private void ImmagineCambiata(object sender, EventArgs e)
        {
            Aggiorna();
        }

        private SizeF DimensioneVista()
        {
            VintasoftImage img = Image;
            if (img == null || img.Bitmap == null) return SizeF.Empty;
            return _rotazione % 180 == 0 ? new SizeF(img.Width, img.Height) : new SizeF(img.Height, img.Width);
        }

        private float Scala()
        {
            SizeF d = DimensioneVista();
            if (d.IsEmpty) return _sizeMode == ImageSizeMode.Zoom ? _zoom / 100f : 1f;
            Size c = ClientSize;
            switch (_sizeMode)
            {
                case ImageSizeMode.BestFit: return Math.Max(0.01f, Math.Min(c.Width / d.Width, c.Height / d.Height));
                case ImageSizeMode.FitToWidth: return Math.Max(0.01f, c.Width / d.Width);
                case ImageSizeMode.FitToHeight: return Math.Max(0.01f, c.Height / d.Height);
                case ImageSizeMode.Zoom: return _zoom / 100f;
                default: return 1f;
            }
        }

        /// <summary>From image pixels to control coordinates.</summary>
        internal Matrix Trasformazione()
        {
            VintasoftImage img = Image;
            SizeF d = DimensioneVista();
            float s = Scala();
            float ox = Math.Max(0, (ClientSize.Width - d.Width * s) / 2) + AutoScrollPosition.X;
            float oy = Math.Max(0, (ClientSize.Height - d.Height * s) / 2) + AutoScrollPosition.Y;
            Matrix m = new Matrix();
            m.Translate(ox + d.Width * s / 2, oy + d.Height * s / 2);
            m.Rotate(_rotazione);
            m.Scale(s, s);
            if (img != null && img.Bitmap != null) m.Translate(-img.Width / 2f, -img.Height / 2f);
            return m;
        }

        internal Point PuntoImmagine(Point controllo)
        {
            using (Matrix m = Trasformazione())
            {
                m.Invert();
                Point[] p = { controllo };
                m.TransformPoints(p);
                return p[0];
            }
        }

        private void Aggiorna()
        {
            SizeF d = DimensioneVista();
            float s = Scala();
            AutoScrollMinSize = new Size((int)(d.Width * s), (int)(d.Height * s));
            int zoom = Zoom;
            if (zoom != _zoomMostrato)
            {
                _zoomMostrato = zoom;
                ZoomChanged?.Invoke(this, new ZoomChangedEventArgs(zoom));
            }
            Invalidate();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            Aggiorna();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            VintasoftImage img = Image;
            if (img == null || img.Bitmap == null) return;
            GraphicsState stato = e.Graphics.Save();
            using (Matrix m = Trasformazione())
                e.Graphics.Transform = m;
            e.Graphics.InterpolationMode = Scala() < 1 ? InterpolationMode.HighQualityBilinear : InterpolationMode.NearestNeighbor;
            e.Graphics.DrawImage(img.Bitmap, 0, 0, img.Width, img.Height);
            e.Graphics.Restore(stato);
            _tool?.Paint(e.Graphics);
        }

        protected override void OnMouseDown(MouseEventArgs e) { base.OnMouseDown(e); Focus(); _tool?.MouseDown(e); }
        protected override void OnMouseMove(MouseEventArgs e) { base.OnMouseMove(e); _tool?.MouseMove(e); }
        protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); _tool?.MouseUp(e); }
        protected override void OnKeyDown(KeyEventArgs e) { base.OnKeyDown(e); _tool?.KeyDown(e); }

        protected override void Dispose(bool disposing)
        {
            if (disposing && _agganciata != null) _agganciata.Changed -= ImmagineCambiata;
            base.Dispose(disposing);
        }
    }

    public class ThumbnailViewer : FlowLayoutPanel
    {
        private readonly ImageCollection _proprie = new ImageCollection();
        private readonly List<VintasoftImage> _mostrate = new List<VintasoftImage>();
        private ImageViewer _master;
        private ThumbnailFlowStyle _flow = ThumbnailFlowStyle.HorizontalTopToBottom;
        private Size _thumbnailSize = new Size(100, 100);

        public ThumbnailViewer()
        {
            AutoScroll = true;
            _proprie.Changed += (s, e) => Ricostruisci();
        }

        /// <summary>The viewer whose images are shown; a click on a thumbnail focuses its image there.</summary>
        public ImageViewer MasterViewer
        {
            get { return _master; }
            set
            {
                if (_master != null)
                {
                    _master.Images.Changed -= MasterCambiato;
                    _master.FocusedIndexChanged -= MasterCambiato;
                }
                _master = value;
                if (_master != null)
                {
                    _master.Images.Changed += MasterCambiato;
                    _master.FocusedIndexChanged += MasterCambiato;
                }
                Ricostruisci();
            }
        }

        public ImageCollection Images { get { return _master != null ? _master.Images : _proprie; } }
        public WinFormsSystemClipboard Clipboard { get; set; } = new WinFormsSystemClipboard();
        public ThumbnailAppearance ThumbnailAppearance { get; set; } = new ThumbnailAppearance();
        public ThumbnailAppearance FocusedThumbnailAppearance { get; set; } = new ThumbnailAppearance();
        public ThumbnailAppearance HoveredThumbnailAppearance { get; set; } = new ThumbnailAppearance();
        public ThumbnailAppearance NotReadyThumbnailAppearance { get; set; } = new ThumbnailAppearance();
        public ThumbnailAppearance SelectedThumbnailAppearance { get; set; } = new ThumbnailAppearance();
        public ThumbnailCaption ThumbnailCaption { get; set; } = new ThumbnailCaption();
        public PaddingF ThumbnailImagePadding { get; set; }
        public Padding ThumbnailMargin { get; set; } = new Padding(3);
        /// <summary>
        /// Stored but never read in this stub: Ricostruisci renders every thumbnail at once.
        /// Vintasoft's thumbnail viewer, with this set, creates thumbnails only as they come into
        /// view.
        /// </summary>
        public bool GenerateOnlyVisibleThumbnails { get; set; }
        /// <summary>
        /// Never read in this stub, so thumbnails are drawn unrotated whatever the value, unlike
        /// Vintasoft's thumbnail viewer, which rotates its thumbnails by this angle.
        /// </summary>
        public int ImageRotationAngle { get; set; }

        public ThumbnailFlowStyle ThumbnailFlowStyle
        {
            get { return _flow; }
            set
            {
                _flow = value;
                FlowDirection = value == ThumbnailFlowStyle.VerticalLeftToRight ? FlowDirection.TopDown : FlowDirection.LeftToRight;
            }
        }

        public Size ThumbnailSize
        {
            get { return _thumbnailSize; }
            set { _thumbnailSize = value; Ricostruisci(); }
        }

        private int Focalizzata { get { return _master != null ? _master.FocusedIndex : -1; } }

        private void MasterCambiato(object sender, EventArgs e)
        {
            if (sender is ImageCollection) Ricostruisci();
            else foreach (Control c in Controls) c.Invalidate();
        }

        private void ImmagineCambiata(object sender, EventArgs e)
        {
            int i = _mostrate.IndexOf((VintasoftImage)sender);
            if (i >= 0 && i < Controls.Count)
            {
                PictureBox pb = (PictureBox)Controls[i];
                pb.Image?.Dispose();
                pb.Image = Miniatura((VintasoftImage)sender);
            }
        }

        private Image Miniatura(VintasoftImage img)
        {
            if (img.Bitmap == null) return null;
            Rectangle area = new Rectangle((int)ThumbnailImagePadding.Left, (int)ThumbnailImagePadding.Top,
                _thumbnailSize.Width - (int)(ThumbnailImagePadding.Left + ThumbnailImagePadding.Right),
                _thumbnailSize.Height - (int)(ThumbnailImagePadding.Top + ThumbnailImagePadding.Bottom));
            float s = Math.Min((float)area.Width / img.Width, (float)area.Height / img.Height);
            int w = Math.Max(1, (int)(img.Width * s)), h = Math.Max(1, (int)(img.Height * s));
            Bitmap bmp = new Bitmap(_thumbnailSize.Width, _thumbnailSize.Height);
            using (Graphics g = Graphics.FromImage(bmp))
            {
                g.InterpolationMode = InterpolationMode.HighQualityBilinear;
                g.DrawImage(img.Bitmap, area.X + (area.Width - w) / 2, area.Y + (area.Height - h) / 2, w, h);
            }
            return bmp;
        }

        private void Ricostruisci()
        {
            foreach (VintasoftImage img in _mostrate) img.Changed -= ImmagineCambiata;
            _mostrate.Clear();
            SuspendLayout();
            while (Controls.Count > 0)
            {
                PictureBox vecchio = (PictureBox)Controls[0];
                Controls.RemoveAt(0);
                vecchio.Image?.Dispose();
                vecchio.Dispose();
            }
            for (int i = 0; i < Images.Count; i++)
            {
                VintasoftImage img = Images[i];
                _mostrate.Add(img);
                img.Changed += ImmagineCambiata;
                int indice = i;
                PictureBox pb = new PictureBox { Size = _thumbnailSize, Margin = ThumbnailMargin, Image = Miniatura(img), SizeMode = PictureBoxSizeMode.Normal };
                // A click only moves the master viewer's focus, and does nothing without a
                // MasterViewer. This stub keeps no selection of several thumbnails, while
                // Vintasoft's thumbnail viewer keeps a multiple selection apart from the focus.
                pb.Click += (s, e) => { if (_master != null) _master.FocusedIndex = indice; };
                pb.MouseEnter += (s, e) => pb.Tag = true;
                pb.MouseLeave += (s, e) => { pb.Tag = null; pb.Invalidate(); };
                pb.Paint += (s, e) => DisegnaBordo(e.Graphics, pb, indice);
                Controls.Add(pb);
            }
            ResumeLayout();
        }

        private void DisegnaBordo(Graphics g, PictureBox pb, int indice)
        {
            // The focused thumbnail is drawn with SelectedThumbnailAppearance, and
            // FocusedThumbnailAppearance is never used. Only border colour, width and style are
            // applied; BackColor of every appearance is ignored here. Vintasoft treats focused and
            // selected thumbnails as separate states with their own appearances.
            ThumbnailAppearance a = indice == Focalizzata ? SelectedThumbnailAppearance
                                  : pb.Tag != null ? HoveredThumbnailAppearance
                                  : pb.Image == null ? NotReadyThumbnailAppearance : ThumbnailAppearance;
            if (a.BorderWidth > 0)
                ControlPaint.DrawBorder(g, pb.ClientRectangle, a.BorderColor, a.BorderWidth, a.BorderStyle, a.BorderColor, a.BorderWidth, a.BorderStyle,
                    a.BorderColor, a.BorderWidth, a.BorderStyle, a.BorderColor, a.BorderWidth, a.BorderStyle);
            if (ThumbnailCaption.IsVisible)
                using (Brush b = new SolidBrush(ThumbnailCaption.TextColor))
                    g.DrawString((indice + 1).ToString(), Font, b, ThumbnailCaption.Padding.Left + 2, pb.Height - Font.Height - ThumbnailCaption.Padding.Bottom - 2);
        }
    }
}

namespace Vintasoft.Imaging.UI.VisualTools
{
    /// <summary>A tool that handles the mouse and keys of its viewer.</summary>
    public abstract class VisualTool
    {
        /// <summary>
        /// The handlers below are internal in this stub, so a tool derived outside this assembly
        /// cannot react to the mouse or keys or paint. Vintasoft's VisualTool exposes overridable
        /// handlers for that.
        /// </summary>
        public ImageViewer Viewer { get; internal set; }
        internal virtual void MouseDown(MouseEventArgs e) { }
        internal virtual void MouseMove(MouseEventArgs e) { }
        internal virtual void MouseUp(MouseEventArgs e) { }
        internal virtual void KeyDown(KeyEventArgs e) { }
        internal virtual void Paint(Graphics g) { }
    }

    /// <summary>Drags the view of the image with the left button.</summary>
    public class PanTool : VisualTool
    {
        private Point? _inizio;
        private Point _scrollIniziale;

        internal override void MouseDown(MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left) return;
            _inizio = e.Location;
            _scrollIniziale = new Point(-Viewer.AutoScrollPosition.X, -Viewer.AutoScrollPosition.Y);
            Viewer.Cursor = Cursors.Hand;
        }

        internal override void MouseMove(MouseEventArgs e)
        {
            if (_inizio == null) return;
            Viewer.AutoScrollPosition = new Point(_scrollIniziale.X - (e.X - _inizio.Value.X), _scrollIniziale.Y - (e.Y - _inizio.Value.Y));
            Viewer.Invalidate();
        }

        internal override void MouseUp(MouseEventArgs e)
        {
            _inizio = null;
            Viewer.Cursor = Cursors.Default;
        }
    }

    /// <summary>
    /// Selects a rectangle of the image with the left button; Ctrl+C copies it to the viewer's clipboard,
    /// Ctrl+V draws the clipboard's image at its top left corner.
    /// </summary>
    public class RectangularSelectionToolWithCopyPaste : VisualTool
    {
        private Point? _inizio;

        /// <summary>The selection, in image pixels.</summary>
        public Rectangle Rectangle { get; set; }

        internal override void MouseDown(MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left || Viewer.Image == null) return;
            _inizio = Viewer.PuntoImmagine(e.Location);
            Rectangle = Rectangle.Empty;
        }

        internal override void MouseMove(MouseEventArgs e)
        {
            if (_inizio == null) return;
            Point p = Viewer.PuntoImmagine(e.Location), a = _inizio.Value;
            Rectangle r = Rectangle.FromLTRB(Math.Min(a.X, p.X), Math.Min(a.Y, p.Y), Math.Max(a.X, p.X), Math.Max(a.Y, p.Y));
            Rectangle = Rectangle.Intersect(r, new Rectangle(0, 0, Viewer.Image.Width, Viewer.Image.Height));
            Viewer.Invalidate();
        }

        internal override void MouseUp(MouseEventArgs e)
        {
            _inizio = null;
        }

        internal override void KeyDown(KeyEventArgs e)
        {
            VintasoftImage img = Viewer.Image;
            if (!e.Control || img == null || Viewer.Clipboard == null) return;
            if (e.KeyCode == Keys.C && Rectangle.Width > 0 && Rectangle.Height > 0)
            {
                using (Bitmap parte = img.Bitmap.Clone(Rectangle, img.Bitmap.PixelFormat))
                using (VintasoftImage copia = new VintasoftImage(parte))
                    Viewer.Clipboard.SetImage(copia);
            }
            else if (e.KeyCode == Keys.V)
            {
                using (VintasoftImage incolla = Viewer.Clipboard.GetImage())
                {
                    if (incolla == null) return;
                    img.ConvertToRGB();
                    img.OpenGraphics().DrawImage(incolla.Bitmap, Rectangle.X, Rectangle.Y, incolla.Width, incolla.Height);
                    img.CloseGraphics();
                }
            }
        }

        internal override void Paint(Graphics g)
        {
            if (Rectangle.IsEmpty || Viewer.Image == null) return;
            Point[] angoli = { Rectangle.Location, new Point(Rectangle.Right, Rectangle.Top), new Point(Rectangle.Right, Rectangle.Bottom), new Point(Rectangle.Left, Rectangle.Bottom) };
            using (Matrix m = Viewer.Trasformazione())
                m.TransformPoints(angoli);
            using (Pen pen = new Pen(Color.Blue) { DashStyle = DashStyle.Dash })
                g.DrawPolygon(pen, angoli);
        }
    }
}
