/*
 * Shows one document's pages in a Vintasoft image viewer, with a Telerik command bar for page
 * navigation, zoom, rotation, page editing, printing, export and opening the file in another
 * program. The LoadFile overloads run the incoming stream through preview and watermark processing
 * and give the result to the viewer; if the viewer cannot take it, a link to the file is shown in
 * the split panel instead. Zoom is kept in step across three places (the viewer's Zoom, the zoom
 * text box and a hosted track bar) by UpdateZoomToTrackBar and ImageViewer1_ZoomChanged. Page
 * moves all go through SelectedPageIndex, which clamps the index and refreshes the page boxes.
 * Printing is driven by the print document events, which step _printingImageIndex across the
 * viewer's images. Nearly every action reads docCorrente, which is set only by
 * LoadFile(ClsDocumento, bool) and may be null.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [LicenseProvider]
    public partial class UserControlViewer_Base : VELTADEX_UserControl, IDisposable
    {
        /// <summary>
        /// Set to true by rotation, page add, delete and move. LoadFile resets it to false, and the
        /// DocumentIsChanged property exposes it to callers.
        /// </summary>
        private bool _documentIsChanged;
        /// <summary>
        /// Created by splitPanel1_Initialized and used only by btnStampa_Click, so printing through
        /// the manager needs that event to have fired first.
        /// </summary>
        private ThumbnailViewerPrintManager _thumbnailViewerPrintManager;
        /// <summary>
        /// The document currently shown, and the source for download, permissions, watermark and
        /// delete. It is null when content was loaded by path only. Dispose and DisposeOggetti
        /// dispose it and set it back to null.
        /// </summary>
        private ClsDocumento docCorrente;
        /// <summary>
        /// These three flags call UpdateUI whenever their properties are set.
        /// </summary>
        private bool _isImageLoaded;
        private bool _isImageProcessing;
        private bool _isImageSaving;
        /// <summary>
        /// Backs IsModifica. In ScaricaDocumento, when true and the document is not locked, the
        /// document is marked as extracted by this user before it is downloaded.
        /// </summary>
        private bool _isFileModificato;
        /// <summary>
        /// Backs IsAbilitatoCheckInOut. It switches ScaricaDocumento to keep the local copy
        /// read-only, and it chooses the branch taken in btnApriPredefinito_Click.
        /// </summary>
        private bool _isAbilitatoCheckInOut;
        private bool _isDocScaricabile;
        private bool _isDocModifica;
        private bool _isWatermarkAvanzato;
        /// <summary>
        /// When false, LoadFile applies no watermark at all, so the watermark fields below are then
        /// ignored.
        /// </summary>
        private bool _isUtenteAbilitatoWatermark;
        private string _WatermarkTesto;
        private string _WatermarkFont;
        private int _WatermarkColorArgb;
        /// <summary>
        /// Passed with the advanced parameter list to ElaboraAnteprimaWatermark. It is not used for
        /// the text, font and colour watermark.
        /// </summary>
        private bool _isPrimaPaginaPdfWatermark;
        /// <summary>
        /// Internal so the hosting form can set it. While true, UpdateUI returns at once and does
        /// not touch the title or the status label.
        /// </summary>
        internal bool _isFormClosing;
        /// <summary>
        /// Set only by OpenSourceStream and cleared by CloseSourceStream. UpdateUI shows
        /// "(Untitled)" while it is null.
        /// </summary>
        private string _sourceFilename;
        /// <summary>
        /// The stream the viewer's current images were loaded from. This control owns it and closes
        /// it in CloseSourceStream before the next load.
        /// </summary>
        private Stream _sourceStream;
        /// <summary>
        /// True when OpenSourceStream could open the file only for reading. UpdateUI then adds "
        /// [Read Only]" to the title.
        /// </summary>
        private bool _sourceStreamIsReadOnly;
        /// <summary>
        /// Zero-based index of the selected page. Apart from the reset in LoadFile, only
        /// SelectedPageIndexChange writes it.
        /// </summary>
        private int _selectedPageIndex;
        /// <summary>
        /// When true, BeginPrint starts from the focused image and PrintImage stops after that one
        /// image. PrintImage resets it to false.
        /// </summary>
        private bool _isSinglePagePrinting;
        /// <summary>
        /// Index of the next viewer image to hand to the print document. BeginPrint sets its start
        /// and PrintImage moves it forward one step per image.
        /// </summary>
        private int _printingImageIndex;
        /// <summary>
        /// Filled only during print preview: for each image index, it holds the printed page count
        /// at the moment that image began.
        /// </summary>
        private int[] _indexesOfFirstPagesOfImages;
        private bool _showPageHeader;
        private bool _showPageFooter;
        /// <summary>
        /// True when _printingImage is a copy made for printing and must be disposed. False when it
        /// is the viewer's own image, which must be left alone.
        /// </summary>
        private bool _disposePrintingImageAfterPrint;
        /// <summary>
        /// The image given to the print document for the current PrintImage step. It may be a
        /// resized or RGB copy made by DrawImageHeaderAndFooter.
        /// </summary>
        private Vintasoft.Imaging.VintasoftImage _printingImage;
        private bool _showImageHeader;
        private bool _showImageFooter;

        /// <summary>
        /// Path given to the last LoadFile call. ScaricaDocumento opens it directly when there is
        /// no docCorrente.
        /// </summary>
        public string PathCompletoFile = "";
        public string InfoFile = "";
        /// <summary>
        /// Zoom button step in percent. Above 100% the buttons move by the full 100; at or below
        /// 100% they move by a tenth of it, 10.
        /// </summary>
        private decimal zoomFattoreIngrandimento = 100m;
        /// <summary>
        /// Track bar ticks above 10 are worth this much zoom each. Tick 11 is 200% and tick 20 is
        /// 2000%.
        /// </summary>
        private int zoomFattoreConvTrackBar = 200;
        /// <summary>
        /// Upper and lower bounds, in percent, for zoom typed in the box or stepped by the buttons.
        /// </summary>
        private int zoomMaxIngrandimento = 2000;
        private int zoomMinIngrandimento = 10;
        /// <summary>
        /// Built in code rather than by the designer. InitializeDesignComponent gives it the range
        /// 0 to 20, with 10 meaning 100%, and places it in btnTlbHostedItem.
        /// </summary>
        private Telerik.WinControls.UI.RadTrackBar zoomTrackBar = new Telerik.WinControls.UI.RadTrackBar();
        private string _utenteFileEstratto = string.Empty;
        private string _pathCartellaEstratti = string.Empty;
        private string _pathCartellaLocaleUtente = string.Empty;
        /// <summary>
        /// Default extraction date until a caller sets DataFileEstratto.
        /// </summary>
        private DateTime _dataFileEstratto = new DateTime(1900, 1, 1);
        /// <summary>
        /// Both default to true. The link click and btnApriPredefinito_Click set them to true again
        /// before calling ScaricaDocumento.
        /// </summary>
        private bool _isApriDocModifica = true;
        private bool _isLocalUserDownload = true;
        private List<string> _WatermarkParametriAvanzati = new List<string>();
        /// <summary>
        /// UpdateImageInfo adds the loading-time tag only when this differs from TimeSpan.Zero.
        /// </summary>
        private TimeSpan _imageLoadingTime = TimeSpan.Zero;
        /// <summary>
        /// Composite format string. It puts the imaging library's product version first, and
        /// UpdateUI fills {0} with the file name or "(Untitled)".
        /// </summary>
        private string _titlePrefix = Vintasoft.Imaging.ImagingGlobalSettings.ProductVersion + " - {0}";

        /// <summary>
        /// Raised by btnEliminaFile_Click only after CancellaFile reports success, so the host can
        /// drop the deleted document.
        /// </summary>
        public event EventHandler currentDocDeleded;

        /// <summary>
        /// Registers the imaging library, then builds the controls. Run-time setup of icons,
        /// tooltips and the zoom track bar is added only outside the designer.
        /// </summary>
        public UserControlViewer_Base()
        {
            string errore;
            // On failure, the error is reported and the constructor returns before
            // InitializeComponent runs, so none of the child controls exist on that instance.
            if (!Utility.ClsUtilityVisualizzatore.RegistrazioneVintaSoft(out errore))
            {
                Utility.ClsException.GestException(errore, Utility.enumErrorType.ERRORE, ".ctor");
                return;
            }
            InitializeComponent();
            // Skipped while the Visual Studio designer hosts the control, so icon lookups, GetMsg
            // calls and the ZoomChanged subscription happen only at run time.
            if (LicenseManager.UsageMode == LicenseUsageMode.Runtime)
            {
                InitializeDesignComponent();
            }
            IsDownloadFileLocalPath = true;
            // Hooks the command bar's customize menu; the handler cancels every opening, so users
            // cannot rearrange the toolbar strips.
            toolbarCm.CustomizeContextMenu.DropDownOpening += new CancelEventHandler(CustomizeContextMenu_DropDownOpening);
        }

        /// <summary>
        /// Because the class lists IDisposable again, a call through an IDisposable reference or a
        /// using block reaches this method. A call through a base-class reference reaches the
        /// inherited Dispose. This method disposes only the current document; the viewer's images
        /// and the source stream are released by DisposeOggetti.
        /// </summary>
        public new void Dispose()
        {
            if (docCorrente != null)
            {
                docCorrente.Dispose();
                docCorrente = null;
            }
            GC.SuppressFinalize(this);
        }

        public bool DocumentIsChanged
        {
            get { return _documentIsChanged; }
            set { _documentIsChanged = value; }
        }

        /// <summary>
        /// For documents that are not Office files, downloads the current document and writes the
        /// viewer's images over the downloaded file. Every exception is swallowed, including the
        /// one thrown when docCorrente is null.
        /// </summary>
        public void SetNewFile()
        {
            try
            {
                if (!ClsGestoreFiles.IsDocTipoOffice(docCorrente.getExtensionFile().ToLower()))
                {
                    docCorrente.DowloadFile();
                    if (ClsGestoreFiles.EsistenzaFile(docCorrente.PathCompletoFileDowload, false))
                    {
                        // Runs only when the download produced a file at PathCompletoFileDowload,
                        // so saving never creates a new file at a missing path.
                        imageViewer1.Images.SaveSync(docCorrente.PathCompletoFileDowload);
                    }
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Restores the status label to the default text from GetMsg. It is skipped in design mode
        /// and when the label was never created.
        /// </summary>
        public void ResetStatusStripLabelInfo()
        {
            try
            {
                if (!DesignMode && imageInfoLabel != null)
                {
                    imageInfoLabel.Text = GetMsg("9A17DD6F-CC2B-40E6-AA1F-7D4B1CD1F82E");
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Returns Rectangle.Empty unless the viewer's active tool is a
        /// RectangularSelectionToolWithCopyPaste. The pan tool set by
        /// btnSpostaPaginaCorrente_Click, for example, yields Empty.
        /// </summary>
        internal Rectangle SelectionRectangle
        {
            get
            {
                Rectangle rettangolo = Rectangle.Empty;
                Vintasoft.Imaging.UI.VisualTools.RectangularSelectionToolWithCopyPaste selectionTool = imageViewer1.VisualTool as Vintasoft.Imaging.UI.VisualTools.RectangularSelectionToolWithCopyPaste;
                if (selectionTool != null)
                {
                    rettangolo = selectionTool.Rectangle;
                }
                return rettangolo;
            }
        }

        /// <summary>
        /// Setting this, or either property below, runs UpdateUI, which refreshes the control title
        /// and the status information.
        /// </summary>
        internal bool IsImageLoaded
        {
            get { return _isImageLoaded; }
            set
            {
                _isImageLoaded = value;
                UpdateUI();
            }
        }

        internal bool IsImageProcessing
        {
            get { return _isImageProcessing; }
            set
            {
                _isImageProcessing = value;
                UpdateUI();
            }
        }

        internal bool IsImageSaving
        {
            get { return _isImageSaving; }
            set
            {
                _isImageSaving = value;
                UpdateUI();
            }
        }

        /// <summary>The zoom buttons follow the viewer's current size mode.</summary>
        internal void InizializzaFattoreZoomToolbarVintaSoft()
        {
            // Re-applies the viewer's current size mode through the matching button handler.
            InizializzaFattoreZoomToolbarVintaSoft(imageViewer1.SizeMode);
        }

        /// <summary>
        /// Maps a size mode to the handler of the matching button, which sets that same SizeMode on
        /// the viewer. Zoom and PixelToPixel leave the viewer unchanged, and any other value falls
        /// back to actual size (Normal).
        /// </summary>
        internal void InizializzaFattoreZoomToolbarVintaSoft(Vintasoft.Imaging.UI.ImageSizeMode sizeMode)
        {
            switch (sizeMode)
            {
                case Vintasoft.Imaging.UI.ImageSizeMode.FitToWidth:
                    btnAdattaSchermoLarghezza_Click(this, new EventArgs());
                    break;
                case Vintasoft.Imaging.UI.ImageSizeMode.FitToHeight:
                    btnAdattaAltezza_Click(this, new EventArgs());
                    break;
                case Vintasoft.Imaging.UI.ImageSizeMode.BestFit:
                    btnAdattaASchermo_Click(this, new EventArgs());
                    break;
                case Vintasoft.Imaging.UI.ImageSizeMode.Normal:
                    btnDimesioneReale_Click(this, new EventArgs());
                    break;
                case Vintasoft.Imaging.UI.ImageSizeMode.Zoom:
                case Vintasoft.Imaging.UI.ImageSizeMode.PixelToPixel:
                    break;
                default:
                    btnDimesioneReale_Click(this, new EventArgs());
                    break;
            }
        }

        /// <summary>
        /// Write-only. It hides or shows the whole command bar; layout is suspended so the viewer
        /// and split container are re-docked only once.
        /// </summary>
        internal bool AbilitaToolbarVintaSoft
        {
            set
            {
                SuspendLayout();
                toolbarCm.Visible = value;
                ResumeLayout();
            }
        }

        /// <summary>
        /// The value controls only the PDF strip; the other three strips are always made visible.
        /// Even with true, the PDF strip is collapsed when the current document's extension is not
        /// ".pdf". For example, with a ".tif" document it stays collapsed.
        /// </summary>
        internal bool AbilitaButtonToolbarVintaSoft
        {
            set
            {
                toolbarPagine.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                toolbarZoom.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                toolbarOperazioni.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                toolbarPdf.Visibility = value ? Telerik.WinControls.ElementVisibility.Visible : Telerik.WinControls.ElementVisibility.Collapsed;
                if (docCorrente != null && docCorrente.getExtensionFile().ToLower() != ".pdf")
                {
                    toolbarPdf.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                }
            }
        }

        /// <summary>
        /// Shows or hides the page-editing strip. LoadFile calls it with false for Office files and
        /// when the viewer cannot load the stream.
        /// </summary>
        public void SetToolbarPdf(bool visibile)
        {
            toolbarPdf.Visibility = visibile ? Telerik.WinControls.ElementVisibility.Visible : Telerik.WinControls.ElementVisibility.Collapsed;
        }

        /// <summary>
        /// Set to true by the constructor. In btnApriPredefinito_Click a true value forces a fresh
        /// download, even when a downloaded path already exists.
        /// </summary>
        internal bool IsDownloadFileLocalPath { get; set; }

        internal string UtenteFileEstratto
        {
            get { return _utenteFileEstratto; }
            set { _utenteFileEstratto = value; }
        }

        internal string PathCartellaEstratti
        {
            get { return _pathCartellaEstratti; }
            set { _pathCartellaEstratti = value; }
        }

        internal string PathCartellaLocaleUtente
        {
            get { return _pathCartellaLocaleUtente; }
            set { _pathCartellaLocaleUtente = value; }
        }

        internal DateTime DataFileEstratto
        {
            get { return _dataFileEstratto; }
            set { _dataFileEstratto = value; }
        }

        /// <summary>
        /// Read by ScaricaDocumento. When true, an unlocked document is marked as extracted, with
        /// this user and the current time, before download.
        /// </summary>
        internal bool IsModifica
        {
            get { return _isFileModificato; }
            set { _isFileModificato = value; }
        }

        internal bool IsAbilitatoCheckInOut
        {
            get { return _isAbilitatoCheckInOut; }
            set { _isAbilitatoCheckInOut = value; }
        }

        /// <summary>
        /// Set by LoadFile from the preview processing, and forced to true when the viewer rejects
        /// the stream. ScaricaDocumento opens the downloaded file only when this is true.
        /// </summary>
        internal bool IsDocScaricabile
        {
            get { return _isDocScaricabile; }
            set { _isDocScaricabile = value; }
        }

        /// <summary>
        /// When false, ScaricaDocumento still downloads the file but does not start it.
        /// </summary>
        internal bool IsApriDocModifica
        {
            get { return _isApriDocModifica; }
            set { _isApriDocModifica = value; }
        }

        /// <summary>
        /// Chooses the download target in ScaricaDocumento: the local user folder when true,
        /// otherwise PathCartellaEstratti with the extraction lock logic.
        /// </summary>
        internal bool IsLocalUserDownload
        {
            get { return _isLocalUserDownload; }
            set { _isLocalUserDownload = value; }
        }

        internal bool IsDocModifica
        {
            get { return _isDocModifica; }
            set { _isDocModifica = value; }
        }

        /// <summary>
        /// When true, LoadFile uses WatermarkParametriAvanzati and IsPrimaPaginaPdfWatermark. When
        /// false, it uses the text, font and colour properties.
        /// </summary>
        internal bool IsWatermarkAvanzato
        {
            get { return _isWatermarkAvanzato; }
            set { _isWatermarkAvanzato = value; }
        }

        internal List<string> WatermarkParametriAvanzati
        {
            get { return _WatermarkParametriAvanzati; }
            set { _WatermarkParametriAvanzati = value; }
        }

        internal bool IsUtenteAbilitatoWatermark
        {
            get { return _isUtenteAbilitatoWatermark; }
            set { _isUtenteAbilitatoWatermark = value; }
        }

        internal string WatermarkTesto
        {
            get { return _WatermarkTesto; }
            set { _WatermarkTesto = value; }
        }

        internal string WatermarkFont
        {
            get { return _WatermarkFont; }
            set { _WatermarkFont = value; }
        }

        /// <summary>
        /// Colour as a packed ARGB integer, passed as is to ElaboraAnteprimaWatermark.
        /// </summary>
        internal int WatermarkColorArgb
        {
            get { return _WatermarkColorArgb; }
            set { _WatermarkColorArgb = value; }
        }

        internal bool IsPrimaPaginaPdfWatermark
        {
            get { return _isPrimaPaginaPdfWatermark; }
            set { _isPrimaPaginaPdfWatermark = value; }
        }

        /// <summary>
        /// Builds the status line for the focused image: optional tags for changed, loading time
        /// and loading error, then size, width, height, pixel format and resolution. Any exception
        /// leaves the label as it was.
        /// </summary>
        private void UpdateImageInfo()
        {
            try
            {
                // FocusedIndex is -1 when no image is focused, for example after all pages are
                // removed. The label is then blanked rather than reading a null Image.
                if (imageViewer1.FocusedIndex == -1)
                {
                    imageInfoLabel.Text = "";
                    return;
                }
                Vintasoft.Imaging.VintasoftImage immagine = imageViewer1.Image;
                string infoModifica = "";
                if (immagine.IsChanged)
                {
                    infoModifica = "[Changed] ";
                }
                string infoCaricamento = "";
                if (_imageLoadingTime != TimeSpan.Zero)
                {
                    infoCaricamento = string.Format("[Loading time: {0}ms] ", _imageLoadingTime.TotalMilliseconds);
                }
                string infoErrore = "";
                if (immagine.LoadingError)
                {
                    infoErrore = string.Format("[{0}] ", immagine.LoadingErrorString);
                }
                string dimensione;
                // Multiplying as float avoids int overflow for very large images, since width
                // times height can pass int.MaxValue. The int product below is used only under
                // 10,000 pixels.
                float megaPixel = (float)immagine.Width * (float)immagine.Height / 1000000f;
                // Unit choice traced: 100x50 gives 0.005 MPx, shown as "5000Px". 2480x3508 gives
                // 8.69984, shown as "8.70MPx". 12000x10000 gives 120, shown as "120.0MPx".
                // 50000x40000 gives 2000, shown as "2.00GPx".
                if (megaPixel < 0.01)
                {
                    dimensione = (immagine.Width * immagine.Height).ToString() + "Px";
                }
                else if (megaPixel < 10f)
                {
                    dimensione = megaPixel.ToString("F2", CultureInfo.InvariantCulture) + "MPx";
                }
                else if (megaPixel < 1000f)
                {
                    dimensione = megaPixel.ToString("F1", CultureInfo.InvariantCulture) + "MPx";
                }
                else
                {
                    dimensione = (megaPixel / 1000f).ToString("F2", CultureInfo.InvariantCulture) + "GPx";
                }
                // The placeholders are out of order on purpose in the output: {5}, the size text,
                // comes before {3} and {4}. The result reads like "[Changed] Size=8.70MPx;
                // Width=2480; Height=3508; ...".
                imageInfoLabel.Text = string.Format("{0}{1}{2} Size={5}; Width={3}; Height={4}; PixelFormat={6}; Resolution={7}",
                    infoModifica, infoCaricamento, infoErrore, immagine.Width, immagine.Height, dimensione, immagine.PixelFormat, immagine.Resolution);
            }
            catch
            {
            }
        }

        /// <summary>
        /// The setter does not store the value directly; SelectedPageIndexChange clamps it to the
        /// pages present and moves the viewer's focus.
        /// </summary>
        public int SelectedPageIndex
        {
            get { return _selectedPageIndex; }
            set { SelectedPageIndexChange(value); }
        }

        /// <summary>
        /// Refreshes the control's Text (title) and then the status label. It does nothing once
        /// _isFormClosing is set.
        /// </summary>
        private void UpdateUI()
        {
            if (_isFormClosing)
            {
                return;
            }
            if (_sourceFilename != null && !_sourceStreamIsReadOnly)
            {
                Vintasoft.Imaging.Codecs.Encoders.AvailableEncoders.CreateMultipageEncoder(_sourceFilename);
            }
            // _sourceFilename is set only by OpenSourceStream, so after a stream-based LoadFile,
            // which calls CloseSourceStream, the title reads "(Untitled)".
            if (_sourceFilename == null)
            {
                Text = string.Format(_titlePrefix, "(Untitled)");
            }
            else
            {
                // Only the file name part of the path appears in the title, with " [Read Only]"
                // added when the stream could not be opened for writing.
                string nomeFile = Path.GetFileName(_sourceFilename);
                if (_sourceStreamIsReadOnly)
                {
                    nomeFile += " [Read Only]";
                }
                Text = string.Format(_titlePrefix, nomeFile);
            }
            UpdateImageInfo();
        }

        /// <summary>
        /// Run-time setup. It replaces the designer's button images with icons from
        /// ClsUtilityTelerik, sets tooltips and the default status text through GetMsg, and builds
        /// the zoom track bar. The wait cursor is restored in finally, and any error is reported
        /// rather than thrown.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                btnTlbPrimaPagina.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_vai_a_prima_pagina");
                btnTlbPaginaPrecedente.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_vai_a_pagina_precedente");
                btnTlbProssimaPagina.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_vai_a_prossima_pagina");
                btnTlbUltimaPagina.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_vai_a_ultima_pagina");
                btnTlbDimensioneReale.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_dimensioni_reali");
                btnTlbAdattaASchermo.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_adatta_a_schermo");
                btnTlbAdattaAltezza.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_adatta_in_altezza");
                btnTlbAdattaSchermoLarghezza.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_adatta_in_larghezza");
                btnTlbZoomMeno.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_zoom_out");
                btnTlbZoomPiu.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_zoom");
                btnTlbEsportaFile.Image = ClsUtilityTelerik.GetResourceIcon("icon_esporta");
                btnTlbStampa.Image = ClsUtilityTelerik.GetResourceIcon("icon_stampa");
                btnTlbApriPredefinito.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_apri_con_programma_predefinito");
                btnTlbRuotaDx.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_ruota_a_destra");
                btnTlbRuotaSx.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_ruota_a_sinistra");
                btnTlbAggiungiPagine.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_aggiungi_pagine");
                btnTlbCancellaPagine.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_rimuovi_pagine");
                btnTlbSpostaPagina.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_sposta_la_pagina");
                btnTlbSaltaPagina.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_salta_la_pagina");
                btnTlbSpostaPaginaCorrente.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_sposta_la_pagina_corrente");
                btnTlbEliminaFile.Image = ClsUtilityTelerik.GetResourceIcon("icon_elimina");

                // Each tooltip and label text comes from GetMsg with a fixed key, so wording
                // changes belong to that lookup, not to this code.
                linkDoc.Text = GetMsg("36B24594-01DC-417A-986A-DFF1DFAD4BAC");
                btnTlbAdattaAltezza.ToolTipText = GetMsg("AB3465E2-0451-40FC-9EEF-3D0A2B18890D");
                btnTlbAdattaASchermo.ToolTipText = GetMsg("39FA9434-BADA-426A-8C9F-48D3AD8DB7CC");
                btnTlbAdattaSchermoLarghezza.ToolTipText = GetMsg("2DEC2D39-1F4D-4D61-AA36-2A4D488BCEA6");
                btnTlbAggiungiPagine.ToolTipText = GetMsg("E98366CD-95C3-4051-93DE-7244291E1CAD");
                btnTlbApriPredefinito.ToolTipText = GetMsg("30F38A84-3A73-44C4-834D-EDE2EDBA7E2E");
                btnTlbCancellaPagine.ToolTipText = GetMsg("B227A428-9486-4BC7-9014-76205AAEDA75");
                btnTlbDimensioneReale.ToolTipText = GetMsg("487BDD6E-B7DF-4EF8-99BE-B7D873F4EED4");
                btnTlbEliminaFile.ToolTipText = GetMsg("3D3A6BEC-6E63-4150-AA64-DDD9BE5C2CF5");
                btnTlbEsportaFile.ToolTipText = GetMsg("DDB1390A-C161-4B18-9E56-331545363E22");
                btnTlbPaginaPrecedente.ToolTipText = GetMsg("D05C9D26-874D-4259-8CEA-18D770AF3549");
                btnTlbPrimaPagina.ToolTipText = GetMsg("19A760C3-E4BC-4006-A66D-16CB32FD4936");
                btnTlbProssimaPagina.ToolTipText = GetMsg("DCCAF441-36F4-40E7-9F50-C0F2A6E8E309");
                btnTlbRuotaDx.ToolTipText = GetMsg("65221F1A-9DC2-40DA-B55D-F334F1B2EAF2");
                btnTlbRuotaSx.ToolTipText = GetMsg("1B8DA258-E63B-44FD-A252-2E50F97C2AF4");
                btnTlbSaltaPagina.ToolTipText = GetMsg("535C52DB-6466-4EF6-9C6F-42ABCA4E2BE9");
                btnTlbSpostaPagina.ToolTipText = GetMsg("5F4A25F4-2834-4C70-8680-142AC12B8694");
                btnTlbSpostaPaginaCorrente.ToolTipText = GetMsg("132267D6-A43A-4807-9D81-C1843DC582DA");
                btnTlbStampa.ToolTipText = GetMsg("283609B6-4658-4040-AC15-411D2185AB4E");
                btnTlbUltimaPagina.ToolTipText = GetMsg("44029F55-3295-43E5-894E-C3C5F26B4C1E");
                btnTlbZoomMeno.ToolTipText = GetMsg("52336170-3AB8-47F8-880A-1223B432BD5B");
                btnTlbZoomPiu.ToolTipText = GetMsg("9F40B684-C03B-4BF0-B318-41646B2AC50E");
                txtTlbPage.TextBoxElement.ToolTipText = GetMsg("D8A6B3B7-E449-4487-A0E6-E0941AC3E873");
                txtTlbTotalePagine.TextBoxElement.ToolTipText = GetMsg("132B5759-BB1B-43C8-8DD8-8472DBCDBA28");
                imageInfoLabel.Text = GetMsg("9A17DD6F-CC2B-40E6-AA1F-7D4B1CD1F82E");

                // The track bar runs from 0 to 20 with its start value at 10.
                // zoomTrackBar_ValueChanged and UpdateZoomToTrackBar treat 10 as 100% zoom.
                zoomTrackBar.Name = "zoomTrackBar";
                zoomTrackBar.AutoSize = true;
                zoomTrackBar.Location = new Point(504, 2);
                zoomTrackBar.Size = new Size(110, 28);
                zoomTrackBar.TabIndex = 13;
                zoomTrackBar.ThumbSize = new Size(8, 20);
                zoomTrackBar.TickStyle = Telerik.WinControls.Enumerations.TickStyles.TopLeft;
                zoomTrackBar.Maximum = 20f;
                zoomTrackBar.Value = 10f;
                zoomTrackBar.ValueChanged += new EventHandler(zoomTrackBar_ValueChanged);
                // The ZoomChanged subscription lives here, so in the designer the zoom box and
                // track bar never follow the viewer.
                imageViewer1.ZoomChanged += new EventHandler<Vintasoft.Imaging.UI.ZoomChangedEventArgs>(ImageViewer1_ZoomChanged);
                btnTlbHostedItem.MinSize = new Size(120, 28);
                // The track bar is a WinForms control placed inside the command bar through the
                // host item; the host's minimum size of 120x28 keeps room for it.
                btnTlbHostedItem.HostedControl = zoomTrackBar;

                ((Telerik.WinControls.UI.RadTextBoxElement)txtTlbPage.GetChildAt(0)).Text = "0";
                ((Telerik.WinControls.UI.RadTextBoxElement)txtTlbPage.GetChildAt(0)).TextAlign = HorizontalAlignment.Center;
                ((Telerik.WinControls.UI.RadTextBoxElement)txtTlbTotalePagine.GetChildAt(0)).Text = "0";
                ((Telerik.WinControls.UI.RadTextBoxElement)txtTlbTotalePagine.GetChildAt(0)).TextAlign = HorizontalAlignment.Center;
                ((Telerik.WinControls.UI.RadTextBoxElement)txtTlbZoomValue.GetChildAt(0)).Text = "100";
                ((Telerik.WinControls.UI.RadTextBoxElement)txtTlbZoomValue.GetChildAt(0)).TextAlign = HorizontalAlignment.Center;
            }
            catch (Exception ex)
            {
                // Errors go through GestException with the method name as context. The constructor
                // carries on with whatever setup finished before the failure.
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Cancels every opening of the command bar's customize menu, so the menu never appears.
        /// </summary>
        private void CustomizeContextMenu_DropDownOpening(object sender, CancelEventArgs e)
        {
            e.Cancel = true;
        }

        /// <summary>
        /// Disposes each image before clearing the collection. The null-conditional operator skips
        /// everything when the viewer does not exist. The thread sleeps 500 ms on the calling
        /// thread before Clear.
        /// </summary>
        public void ClearAndDisposeViewerItems()
        {
            if (imageViewer1?.Images.Count > 0)
            {
                for (int i = 0; i < imageViewer1.Images.Count; i++)
                {
                    imageViewer1.Images[i].Dispose();
                }
                System.Threading.Thread.Sleep(500);
                imageViewer1.Images.Clear();
            }
        }

        /// <summary>
        /// Makes doc the current document, then loads it. The downloaded path is preferred, falling
        /// back to PathCompletoFile when it is null or empty. File info is fetched only when
        /// IdCategoria has a value.
        /// </summary>
        public void LoadFile(ClsDocumento doc, bool bImpersonator)
        {
            docCorrente = doc;
            string infoFile = "";
            if (docCorrente.IdCategoria.HasValue)
            {
                infoFile = doc.getInfoFile(bImpersonator);
            }
            LoadFile(string.IsNullOrEmpty(docCorrente.PathCompletoFileDowload) ? docCorrente.PathCompletoFile : docCorrente.PathCompletoFileDowload,
                docCorrente.StreamFile, docCorrente.getNomeFile(), infoFile);
            // PerformClick runs btnAdattaASchermo_Click, so every document loaded this way opens
            // in best-fit mode.
            btnTlbAdattaASchermo.PerformClick();
        }

        /// <summary>
        /// Main load path. It resets page boxes and flags, lets pending image work finish, disposes
        /// the old images, closes the old stream, then runs preview and watermark processing on the
        /// new stream and adds it to the viewer.
        /// </summary>
        public void LoadFile(string _PathCompletoFile, Stream streamFile, string NomeFile, string _InfoFile)
        {
            InfoFile = _InfoFile;
            if (!string.IsNullOrEmpty(InfoFile))
            {
                // The info text is shown on one status line by turning each CRLF into two spaces.
                imageInfoLabel.Text = InfoFile.Replace("\r\n", "  ");
            }
            PathCompletoFile = _PathCompletoFile;
            txtTlbPage.Text = "0";
            txtTlbTotalePagine.Text = "0";
            _documentIsChanged = false;
            _selectedPageIndex = 0;
            // Waits for any running image operations before the images are disposed and their
            // stream is closed, so nothing is torn down mid-operation.
            WaitWhileSavingAndProcessingIsFinished();
            ClearAndDisposeViewerItems();
            CloseSourceStream();

            string estensione;
            ClsGestoreFiles.TrovaEstensione(_PathCompletoFile, out estensione);
            // Office files lose the PDF page-editing strip. The remaining strips are left as they
            // were.
            if (ClsGestoreFiles.IsDocTipoOffice(estensione))
            {
                SetToolbarPdf(false);
            }
            bool scaricabile = false;
            // Passed by ref because the preview step may replace the stream. It also reports
            // whether the document may be downloaded.
            ClsGestoreFiles.ElaboraAnteprimaDocumento(ref streamFile, estensione, out scaricabile);
            // The watermark is applied to the already processed preview stream. In advanced mode
            // the parameter list is also copied onto docCorrente, so a null docCorrente throws
            // here on a path-only load with advanced watermarking.
            if (IsUtenteAbilitatoWatermark)
            {
                if (IsWatermarkAvanzato)
                {
                    docCorrente.SetWatermarkParametriAvanzati = WatermarkParametriAvanzati;
                    ClsGestoreFiles.ElaboraAnteprimaWatermark(WatermarkParametriAvanzati, _isPrimaPaginaPdfWatermark, ref streamFile, estensione);
                }
                else
                {
                    ClsGestoreFiles.ElaboraAnteprimaWatermark(_WatermarkTesto, _WatermarkFont, _WatermarkColorArgb, ref streamFile, estensione);
                }
            }
            // From here on this control owns the stream; the next CloseSourceStream, in a later
            // LoadFile or in DisposeOggetti, closes it.
            _sourceStream = streamFile;
            lblMsg.Text = InfoFile;
            IsDocScaricabile = scaricabile;
            // Any exception thrown while adding the stream to the viewer sends control to the
            // catch below, which shows the file link instead.
            try
            {
                linkDoc.Visible = false;
                linkDoc.Text = null;
                radscInfo.Visible = false;
                try
                {
                    // Rewinds the stream so the viewer reads from the start after the processing
                    // steps. Streams that cannot seek throw, and that exception is ignored.
                    if (_sourceStream.Position > 0L)
                    {
                        _sourceStream.Position = 0L;
                    }
                }
                catch
                {
                }
                imageViewer1.Images.Add(_sourceStream, true);
                WaitWhileSavingAndProcessingIsFinished();
                // Page boxes show the new count, and page 1, since _selectedPageIndex was reset to
                // 0 above.
                UpdatePagesCount();
            }
            catch
            {
                // Fallback when the viewer cannot read the content: the file becomes downloadable,
                // a link to it is shown, and the PDF strip is hidden.
                IsDocScaricabile = true;
                VisualizzaLinkFile(_PathCompletoFile, NomeFile);
                SetToolbarPdf(false);
            }
        }

        /// <summary>
        /// Polls every image's IsProcessing every 5 ms. Application.DoEvents keeps the UI
        /// responding while waiting, but it also lets other click handlers run inside this call.
        /// </summary>
        private void WaitWhileSavingAndProcessingIsFinished()
        {
            for (int i = 0; i < imageViewer1.Images.Count; i++)
            {
                Vintasoft.Imaging.VintasoftImage immagine = imageViewer1.Images[i];
                while (immagine.IsProcessing)
                {
                    Application.DoEvents();
                    System.Threading.Thread.Sleep(5);
                }
            }
        }

        /// <summary>
        /// Shows the split container with a clickable link whose data is the full path and whose
        /// text is the file name. It does nothing for a null or blank path.
        /// </summary>
        private void VisualizzaLinkFile(string PathCompletoFile, string NomeFile)
        {
            if (PathCompletoFile != null && PathCompletoFile.Trim() != string.Empty)
            {
                linkDoc.Text = NomeFile;
                linkDoc.Visible = true;
                radscInfo.Visible = true;
                linkDoc.Links.Clear();
                linkDoc.Links.Add(0, PathCompletoFile.Length, PathCompletoFile);
                // The hint is appended unless the message already contains "rimosso", so that
                // message is shown without it.
                if (!lblMsg.Text.ToLower().Contains("rimosso"))
                {
                    lblMsg.Text = lblMsg.Text + Environment.NewLine + Environment.NewLine + " Per visualizzare il file cliccare nel link con il nome del file.";
                }
            }
        }

        /// <summary>
        /// Empties the viewer and hides the link panel. The source stream and docCorrente are kept.
        /// </summary>
        public void ResetFile()
        {
            ClearAndDisposeViewerItems();
            linkDoc.Visible = false;
            radscInfo.Visible = false;
        }

        /// <summary>
        /// Loads a file from disk by path. Unlike the stream overload, it waits without pumping
        /// messages, does no preview or watermark processing, and swallows any failure.
        /// </summary>
        public void LoadFile(string NomeFile)
        {
            for (int i = 0; i < imageViewer1.Images.Count; i++)
            {
                Vintasoft.Imaging.VintasoftImage immagine = imageViewer1.Images[i];
                while (immagine.IsProcessing)
                {
                    System.Threading.Thread.Sleep(5);
                }
            }
            ClearAndDisposeViewerItems();
            try
            {
                CloseSourceStream();
                OpenSourceStream(NomeFile);
                imageViewer1.Images.Add(_sourceStream);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Opens the file for reading and writing, and falls back to read-only when that fails with
        /// an IOException, such as a file locked by another process. Other exceptions, such as
        /// missing access rights, propagate to the caller.
        /// </summary>
        private void OpenSourceStream(string filename)
        {
            _sourceFilename = filename;
            _sourceStreamIsReadOnly = false;
            try
            {
                _sourceStream = new FileStream(_sourceFilename, FileMode.Open, FileAccess.ReadWrite);
            }
            catch (IOException)
            {
            }
            // The fallback relies on _sourceStream being null on entry; LoadFile(string) ensures
            // this by calling CloseSourceStream first.
            if (_sourceStream == null)
            {
                _sourceStream = new FileStream(_sourceFilename, FileMode.Open, FileAccess.Read);
                _sourceStreamIsReadOnly = true;
                zoomTrackBar.Value = Math.Min((float)imageViewer1.Zoom, zoomTrackBar.Maximum * 10f);
            }
        }

        /// <summary>
        /// Clears the file name and closes and releases the current stream. It is safe to call
        /// repeatedly, since the null check makes later calls do nothing.
        /// </summary>
        private void CloseSourceStream()
        {
            _sourceFilename = null;
            if (_sourceStream != null)
            {
                _sourceStream.Close();
                _sourceStream.Dispose();
                _sourceStream = null;
            }
        }

        /// <summary>
        /// Rotates the focused page clockwise in place. The angle steps 0, 90, 180, 270 and back to
        /// 0, so from 270 it resets to 0 instead of reaching 360. It does nothing with no image or
        /// for an Office document opened for editing.
        /// </summary>
        private void btnRuotaDx_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (imageViewer1.Image == null)
                {
                    return;
                }
                // Office documents open for editing are not rotated.
                if (IsDocModifica && ClsGestoreFiles.IsDocTipoOffice(docCorrente?.getExtensionFile().ToLower()))
                {
                    return;
                }
                Vintasoft.Imaging.VintasoftImage immagine = imageViewer1.Image;
                Vintasoft.Imaging.ImageProcessing.Transforms.RotateCommand rotazione = Vintasoft.Imaging.ImageProcessing.ImageProcessingCommandFactory.CreateRotateCommand(immagine);
                if (rotazione.Angle != 270d)
                {
                    rotazione.Angle += 90d;
                }
                else
                {
                    rotazione.Angle = 0d;
                }
                // ExecuteInPlace changes the viewer's own image, which is why the document is then
                // marked changed.
                rotazione.ExecuteInPlace(immagine);
                _documentIsChanged = true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "btnRuotaDx_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Counter-clockwise rotation: each press subtracts 90, and 0 wraps to 270. For example, 90
        /// becomes 0 and 0 becomes 270. The same guards as for the right turn apply.
        /// </summary>
        private void btnRuotaSx_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (imageViewer1.Image == null)
                {
                    return;
                }
                if (IsDocModifica && ClsGestoreFiles.IsDocTipoOffice(docCorrente?.getExtensionFile().ToLower()))
                {
                    return;
                }
                Vintasoft.Imaging.VintasoftImage immagine = imageViewer1.Image;
                Vintasoft.Imaging.ImageProcessing.Transforms.RotateCommand rotazione = Vintasoft.Imaging.ImageProcessing.ImageProcessingCommandFactory.CreateRotateCommand(immagine);
                if (rotazione.Angle != 0d)
                {
                    rotazione.Angle -= 90d;
                }
                else
                {
                    rotazione.Angle = 270d;
                }
                rotazione.ExecuteInPlace(immagine);
                _documentIsChanged = true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "btnRuotaSx_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Rejects any edit that leaves text int.TryParse cannot read, such as letters or a value
        /// past int.MaxValue. Empty text is allowed so the box can be cleared.
        /// </summary>
        private void txtTlbZoomValue_TextChanging(object sender, Telerik.WinControls.TextChangingEventArgs e)
        {
            int valore;
            if (!string.IsNullOrEmpty(e.NewValue) && !int.TryParse(e.NewValue, out valore))
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Because TextChanging only allows integer or empty text, Convert.ToInt32 here sees a
        /// valid int or an empty box, which counts as the 10% minimum. The value is read on every
        /// key, but it is applied only on Enter.
        /// </summary>
        private void txtTlbZoomValue_KeyPress(object sender, KeyPressEventArgs e)
        {
            int zoom = string.IsNullOrEmpty(txtTlbZoomValue.Text) ? zoomMinIngrandimento : Convert.ToInt32(txtTlbZoomValue.Text);
            if (e.KeyChar == '\r')
            {
                // Clamps to the allowed range: 5 becomes 10 and 3000 becomes 2000.
                if (zoom < zoomMinIngrandimento)
                {
                    zoom = zoomMinIngrandimento;
                }
                else if (zoom > zoomMaxIngrandimento)
                {
                    zoom = zoomMaxIngrandimento;
                }
                // Zoom mode must be set first, because in the fit modes the viewer computes its
                // own zoom.
                imageViewer1.SizeMode = Vintasoft.Imaging.UI.ImageSizeMode.Zoom;
                imageViewer1.Zoom = zoom;
                UpdateZoomToTrackBar(zoom);
            }
        }

        /// <summary>
        /// Zoom out in coarse steps above 100% and fine steps at or below it. 250 gives 150, 100
        /// gives 90, and 15 gives 5, which is raised to 10. At 10 or below nothing happens.
        /// </summary>
        private void btnZoomMeno_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                int zoom = imageViewer1.Zoom;
                int zoomBase = 100;
                if (zoom > zoomMinIngrandimento)
                {
                    decimal nuovoZoom = zoom > zoomBase ? zoom - zoomFattoreIngrandimento : zoom - zoomFattoreIngrandimento / 10m;
                    if (nuovoZoom < zoomMinIngrandimento)
                    {
                        nuovoZoom = zoomMinIngrandimento;
                    }
                    zoom = Convert.ToInt32(nuovoZoom);
                    imageViewer1.SizeMode = Vintasoft.Imaging.UI.ImageSizeMode.Zoom;
                    imageViewer1.Zoom = zoom;
                    UpdateZoomToTrackBar(zoom);
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnZoomMeno_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Zoom in, mirroring zoom out: 95 gives 105, 100 gives 200, and 1950 gives 2050, which is
        /// capped at 2000. At 2000 or above nothing happens.
        /// </summary>
        private void btnZoomPiu_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                int zoom = imageViewer1.Zoom;
                int zoomBase = 100;
                if (zoom < zoomMaxIngrandimento)
                {
                    decimal nuovoZoom = zoom < zoomBase ? zoom + zoomFattoreIngrandimento / 10m : zoom + zoomFattoreIngrandimento;
                    if (nuovoZoom > zoomMaxIngrandimento)
                    {
                        nuovoZoom = zoomMaxIngrandimento;
                    }
                    zoom = Convert.ToInt32(nuovoZoom);
                    imageViewer1.SizeMode = Vintasoft.Imaging.UI.ImageSizeMode.Zoom;
                    imageViewer1.Zoom = zoom;
                    UpdateZoomToTrackBar(zoom);
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnZoomPiu_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Converts a track bar position to zoom. Ticks above 10 are (tick - 10) * 200, so 11 gives
        /// 200 and 20 gives 4000. Ticks 2 to 10 are tick * 10, so 5 gives 50 and 10 gives 100. Tick
        /// 1 or less gives the 10% minimum.
        /// </summary>
        private void zoomTrackBar_ValueChanged(object sender, EventArgs e)
        {
            imageViewer1.SizeMode = Vintasoft.Imaging.UI.ImageSizeMode.Zoom;
            if (zoomTrackBar.Value > zoomMinIngrandimento)
            {
                imageViewer1.Zoom = ((int)zoomTrackBar.Value - 10) * zoomFattoreConvTrackBar;
            }
            else if (zoomTrackBar.Value > 1f)
            {
                imageViewer1.Zoom = (int)zoomTrackBar.Value * 10;
            }
            else
            {
                imageViewer1.Zoom = zoomMinIngrandimento;
            }
            // Writes back the zoom the viewer actually applied, so the box matches any limit the
            // viewer enforces.
            txtTlbZoomValue.Text = imageViewer1.Zoom.ToString();
        }

        /// <summary>
        /// Fit-to-height, fit-to-width, best-fit and actual-size handlers only switch the viewer's
        /// SizeMode; the viewer then works out the zoom itself.
        /// </summary>
        private void btnAdattaAltezza_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                imageViewer1.SizeMode = Vintasoft.Imaging.UI.ImageSizeMode.FitToHeight;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnAdattaAltezza_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnAdattaSchermoLarghezza_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                imageViewer1.SizeMode = Vintasoft.Imaging.UI.ImageSizeMode.FitToWidth;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnAdattaSchermoLarghezza_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnAdattaASchermo_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                imageViewer1.SizeMode = Vintasoft.Imaging.UI.ImageSizeMode.BestFit;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnAdattaASchermo_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Keeps the zoom box and track bar in step with any zoom change made by the viewer, such
        /// as one caused by a fit mode.
        /// </summary>
        private void ImageViewer1_ZoomChanged(object sender, Vintasoft.Imaging.UI.ZoomChangedEventArgs e)
        {
            txtTlbZoomValue.Text = imageViewer1.Zoom.ToString();
            UpdateZoomToTrackBar(imageViewer1.Zoom);
        }

        private void btnDimesioneReale_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                imageViewer1.SizeMode = Vintasoft.Imaging.UI.ImageSizeMode.Normal;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnDimesioneReale_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Inverse of zoomTrackBar_ValueChanged. 600 gives 600 / 200 + 10 = 13, 100 gives 10, and
        /// 50 gives 5.
        /// </summary>
        private void UpdateZoomToTrackBar(float zoom)
        {
            float valoreTrackBar = 0f;
            int zoomBase = 100;
            if (zoom > zoomBase)
            {
                valoreTrackBar = zoom / zoomFattoreConvTrackBar + 10f;
            }
            else if (zoom == zoomBase)
            {
                valoreTrackBar = zoomMinIngrandimento;
            }
            else
            {
                valoreTrackBar = zoom / 10f;
            }
            txtTlbZoomValue.Text = zoom.ToString();
            // The handler is detached while Value is set. Otherwise the set would run
            // zoomTrackBar_ValueChanged and snap the zoom to a whole tick: 150 maps to 10.75,
            // which the handler truncates to tick 10, putting the zoom back to 100.
            zoomTrackBar.ValueChanged -= new EventHandler(zoomTrackBar_ValueChanged);
            zoomTrackBar.Value = valoreTrackBar;
            zoomTrackBar.ValueChanged += new EventHandler(zoomTrackBar_ValueChanged);
        }

        /// <summary>
        /// The ++ reads SelectedPageIndex and writes it back through SelectedPageIndexChange, which
        /// keeps the index on the last page.
        /// </summary>
        private void btnProssimaPagina_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                SelectedPageIndex++;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnProssimaPagina_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// From page 0, the -1 is turned back into 0 by SelectedPageIndexChange, provided the
        /// viewer has a focused image.
        /// </summary>
        private void btnPaginaPrecedente_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                SelectedPageIndex--;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnPaginaPrecedente_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// With no images this asks for -1, and SelectedPageIndexChange handles that by setting
        /// both boxes to "0".
        /// </summary>
        private void btnUltimaPagina_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                SelectedPageIndex = imageViewer1.Images.Count - 1;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnUltimaPagina_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnPrimaPagina_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                SelectedPageIndex = 0;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnPrimaPagina_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Sets the first image to print and, for previews, allocates the page map. When there are
        /// no images the job is cancelled, but the fields are still set.
        /// </summary>
        private void imagePrintDocument1_BeginPrint(object sender, System.Drawing.Printing.PrintEventArgs e)
        {
            if (imageViewer1.Images.Count == 0)
            {
                e.Cancel = true;
            }
            if (_isSinglePagePrinting)
            {
                _printingImageIndex = imageViewer1.FocusedIndex;
            }
            else
            {
                // FromPage is 1-based. When the dialog leaves it at 0, for example when printing
                // all pages, this gives -1, which the next check turns into 0.
                _printingImageIndex = imagePrintDocument1.PrinterSettings.FromPage - 1;
            }
            if (_printingImageIndex == -1)
            {
                _printingImageIndex = 0;
            }
            // During preview, one slot per image is allocated, so PrintImage can record where each
            // image begins.
            if (((Vintasoft.Imaging.Print.ImagePrintDocument)sender).PrintController.IsPreview)
            {
                if (imageViewer1.Images.Count == 0)
                {
                    _indexesOfFirstPagesOfImages = null;
                    return;
                }
                _indexesOfFirstPagesOfImages = new int[imageViewer1.Images.Count];
            }
        }

        /// <summary>
        /// Page-level header and footer are drawn only when one of the two flags is set.
        /// </summary>
        private void imagePrintDocument1_PrintPage(object sender, System.Drawing.Printing.PrintPageEventArgs e)
        {
            if (_showPageHeader || _showPageFooter)
            {
                DrawPageHeaderAndFooter(e);
            }
        }

        /// <summary>
        /// Supplies one image per call. It first disposes any copy left from the previous step,
        /// then picks the image at _printingImageIndex, optionally adds image header and footer,
        /// and says whether more images follow.
        /// </summary>
        private void imagePrintDocument1_PrintImage(object sender, Vintasoft.Imaging.Print.PrintImageEventArgs e)
        {
            if (_printingImage != null && _disposePrintingImageAfterPrint)
            {
                _printingImage.Dispose();
                _printingImage = null;
            }
            int indiceImmagine = _printingImageIndex;
            // Exclusive end index. Example: 10 images with pages 3 to 5 selected start at index 2
            // and end at Min(10, 5) = 5, so images 2, 3 and 4 are printed.
            int ultimaImmagine = imageViewer1.Images.Count;
            if (((Vintasoft.Imaging.Print.ImagePrintDocument)sender).PrintController.IsPreview)
            {
                _indexesOfFirstPagesOfImages[_printingImageIndex] = imagePrintDocument1.PrintedPageCount;
            }
            else if (_isSinglePagePrinting)
            {
                _isSinglePagePrinting = false;
                // Single-page printing ends after one image: after the increment the index is at
                // least 1, which is not below 1.
                ultimaImmagine = 1;
            }
            else if (imagePrintDocument1.PrinterSettings.PrintRange == System.Drawing.Printing.PrintRange.SomePages)
            {
                ultimaImmagine = Math.Min(ultimaImmagine, imagePrintDocument1.PrinterSettings.ToPage);
            }
            // Returns the viewer's own image, with no dispose needed, or null when reading it
            // failed. A null image still moves the index on, so the rest of the job continues.
            _printingImage = GetPrintingImage(indiceImmagine, out _disposePrintingImageAfterPrint);
            e.Image = _printingImage;
            if (e.Image != null)
            {
                if (_showImageHeader || _showImageFooter)
                {
                    // The header and footer step may swap _printingImage for a larger copy, so the
                    // event's image is set again afterwards.
                    DrawImageHeaderAndFooter();
                    e.Image = _printingImage;
                }
            }
            _printingImageIndex++;
            e.HasMoreImages = _printingImageIndex < ultimaImmagine;
        }

        /// <summary>
        /// Releases the last copy made for printing. The viewer's own images are never disposed
        /// here.
        /// </summary>
        private void imagePrintDocument1_EndPrint(object sender, System.Drawing.Printing.PrintEventArgs e)
        {
            if (_printingImage != null && _disposePrintingImageAfterPrint)
            {
                _printingImage.Dispose();
                _printingImage = null;
            }
        }

        /// <summary>
        /// Returns the viewer image at pageIndex and reports that it must not be disposed. TIFF
        /// read errors and processing errors are reported and give null; other exceptions propagate
        /// to the print event.
        /// </summary>
        private Vintasoft.Imaging.VintasoftImage GetPrintingImage(int pageIndex, out bool disposePrintingImageAfterPrint)
        {
            disposePrintingImageAfterPrint = false;
            try
            {
                return imageViewer1.Images[pageIndex];
            }
            catch (Vintasoft.Imaging.Codecs.ImageFiles.Tiff.TiffFileException ex)
            {
                Utility.ClsException.GestException(ex.Message, Utility.enumErrorType.ERRORE, "GetPrintingImage");
            }
            catch (Vintasoft.Imaging.ImageProcessing.ImageProcessingException ex)
            {
                Utility.ClsException.GestException(ex.Message, Utility.enumErrorType.ERRORE, "GetPrintingImage");
            }
            return null;
        }

        /// <summary>
        /// Draws on the printed page itself. The header sits 100 units above the top margin, or at
        /// 0 if that would be negative. The footer sits at the bottom margin line.
        /// </summary>
        private void DrawPageHeaderAndFooter(System.Drawing.Printing.PrintPageEventArgs e)
        {
            if (_showPageHeader)
            {
                int x = e.MarginBounds.X;
                int y = e.MarginBounds.Y - 100;
                if (y < 0)
                {
                    y = 0;
                }
                string intestazione = string.Format("Page: {0}; Scale mode: {1}", imagePrintDocument1.PrintedPageCount, imagePrintDocument1.PrintScaleMode);
                e.Graphics.DrawString(intestazione, new Font(FontFamily.GenericSerif, 20f), Brushes.Black, new PointF(x, y));
            }
            if (_showPageFooter)
            {
                int x = e.MarginBounds.X;
                int y = e.MarginBounds.Y + e.MarginBounds.Height;
                string piePagina = string.Format("{0}", DateTime.Now);
                e.Graphics.DrawString(piePagina, new Font(FontFamily.GenericSerif, 20f), Brushes.Black, new PointF(x, y));
            }
        }

        /// <summary>
        /// Adds white bands of 100 pixels above and/or below the image and writes text into them.
        /// For an 800x1000 image with both bands, the canvas becomes 800x1200, the image moves to
        /// y=100, and the footer starts at y=1100.
        /// </summary>
        private void DrawImageHeaderAndFooter()
        {
            int larghezza = _printingImage.Width;
            int altezza = _printingImage.Height;
            int yImmagine = 0;
            if (_showImageHeader)
            {
                altezza += 100;
                yImmagine += 100;
            }
            if (_showImageFooter)
            {
                altezza += 100;
            }
            int yIntestazione = 0;
            int yPiePagina = yImmagine + _printingImage.Height;

            Vintasoft.Imaging.ImageProcessing.ResizeCanvasCommand resizeCanvas = new Vintasoft.Imaging.ImageProcessing.ResizeCanvasCommand(larghezza, altezza);
            resizeCanvas.CanvasColor = Color.White;
            resizeCanvas.ImagePosition = new Point(0, yImmagine);
            // An image already owned by printing is resized in place. The viewer's own image is
            // copied by Execute and then marked for disposal, so the displayed page is never
            // changed.
            if (_disposePrintingImageAfterPrint)
            {
                resizeCanvas.ExecuteInPlace(_printingImage);
            }
            else
            {
                _printingImage = resizeCanvas.Execute(_printingImage);
                _disposePrintingImageAfterPrint = true;
            }

            // Images of 8 bits per pixel or fewer are converted to RGB before drawing, since GDI+
            // cannot open a Graphics on indexed pixel formats.
            if (_printingImage.BitsPerPixel <= 8)
            {
                if (!_disposePrintingImageAfterPrint)
                {
                    _printingImage = (Vintasoft.Imaging.VintasoftImage)_printingImage.Clone();
                }
                _printingImage.ConvertToRGB();
                _disposePrintingImageAfterPrint = true;
            }

            Graphics graphics = _printingImage.OpenGraphics();
            // The text describes the viewer's original image. _printingImageIndex has not been
            // advanced yet, so it still points at the page being printed.
            Vintasoft.Imaging.VintasoftImage immagineOriginale = imageViewer1.Images[_printingImageIndex];
            if (_showImageHeader)
            {
                string intestazione = string.Format("Filename: {0}; Page index: {1}", Path.GetFileName(immagineOriginale.SourceInfo.Filename), immagineOriginale.SourceInfo.PageIndex);
                graphics.DrawString(intestazione, new Font(FontFamily.GenericSerif, 20f), Brushes.Black, new PointF(2f, yIntestazione + 2));
            }
            if (_showImageFooter)
            {
                string piePagina = string.Format("Image info: {0}x{1}, {2}, {3}", immagineOriginale.Width, immagineOriginale.Height, immagineOriginale.PixelFormat, immagineOriginale.Resolution);
                graphics.DrawString(piePagina, new Font(FontFamily.GenericSerif, 20f), Brushes.Black, new PointF(2f, yPiePagina + 2));
            }
            // Graphics from OpenGraphics must be closed before the image is handed to the print
            // document.
            _printingImage.CloseGraphics();
        }

        /// <summary>
        /// Clamps the index, stores it, shows it 1-based and moves the viewer's focus. Example with
        /// 5 pages: 7 becomes 4 and shows "5"; -1 becomes 0. With no pages, both boxes show "0" and
        /// nothing is stored.
        /// </summary>
        private void SelectedPageIndexChange(int index)
        {
            int totalePagine = imageViewer1.Images.Count;
            if (totalePagine == 0)
            {
                txtTlbTotalePagine.Text = "0";
                txtTlbPage.Text = "0";
                return;
            }
            if (index > totalePagine - 1)
            {
                index = totalePagine - 1;
            }
            // A negative index is kept only when it equals FocusedIndex, meaning -1 with nothing
            // focused; otherwise it becomes 0.
            if (index < 0 && imageViewer1.FocusedIndex != index)
            {
                index = 0;
            }
            _selectedPageIndex = index;
            txtTlbPage.Text = string.Format(CultureInfo.InvariantCulture, "{0}", _selectedPageIndex + 1);
            // Focus is set only when it differs, so a call for the current page does not make the
            // viewer refocus it.
            if (imageViewer1.FocusedIndex != index)
            {
                imageViewer1.FocusedIndex = index;
            }
            UpdatePagesCount();
        }

        /// <summary>
        /// Lets the user pick several files, and appends each one after its own confirmation. A
        /// failure on one file does not stop the rest. Multiselect is turned off again, the page
        /// box is cleared and the total is refreshed afterwards.
        /// </summary>
        private void btnAggiungiPagine_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                openFileDialog1.Multiselect = true;
                if (openFileDialog1.ShowDialog() == DialogResult.OK)
                {
                    foreach (string nomeFile in openFileDialog1.FileNames)
                    {
                        try
                        {
                            AddPages(nomeFile);
                        }
                        catch
                        {
                        }
                    }
                }
                openFileDialog1.Multiselect = false;
                txtTlbPage.Text = "";
                txtTlbTotalePagine.Text = imageViewer1.Images.Count.ToString();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnAggiungiPagine_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Asks before appending, and marks the document changed only when the file is added. An
        /// error while adding is reported as a file-open error.
        /// </summary>
        private void AddPages(string filename)
        {
            try
            {
                if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.ConfermaAggiungiPagine) == Utility.DialogResultBF.Yes)
                {
                    imageViewer1.Images.Add(filename);
                    _documentIsChanged = true;
                }
            }
            catch
            {
                Utility.ClsException.GestException(Utility.enumErrore.ErroreAperturaFile, Utility.enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Downloads the current document and, if allowed, opens it with its default program. With
        /// no document, it opens PathCompletoFile, showing XML files as HTML when StampaHtml
        /// succeeds.
        /// </summary>
        public void ScaricaDocumento()
        {
            string pathFile = string.Empty;
            try
            {
                if (docCorrente != null)
                {
                    docCorrente.PathCartellaLocaleUtente = ClsFramework.PATH_LOCAL_USER;
                    // Local-user download: the extraction folder becomes the user's local folder,
                    // and the file is written there under its document name.
                    if (_isLocalUserDownload)
                    {
                        docCorrente.PathCartellaEstratti = docCorrente.PathCartellaLocaleUtente;
                        pathFile = docCorrente.PathCartellaLocaleUtente + "\\" + docCorrente.getNomeFile();
                        // Any read-only flag is removed so the download can overwrite the file.
                        // With check-in/out on, the flag is put back so the local copy cannot be
                        // edited.
                        if (IsAbilitatoCheckInOut)
                        {
                            ClsGestoreFiles.UnsetFileReadonly(pathFile);
                            docCorrente.DowloadFile(pathFile, false);
                            ClsGestoreFiles.SetFileReadonly(pathFile);
                        }
                        else
                        {
                            ClsGestoreFiles.UnsetFileReadonly(pathFile);
                            docCorrente.DowloadFile(pathFile, false);
                        }
                    }
                    else
                    {
                        docCorrente.PathCartellaEstratti = _pathCartellaEstratti;
                        pathFile = _pathCartellaEstratti + "\\" + docCorrente.getNomeFile();
                        // In the shared extraction folder, a document already locked by an
                        // extraction is not downloaded again. With IsModifica, the lock, user and
                        // time are saved before downloading.
                        if (!docCorrente.IsLockFileEstratto)
                        {
                            if (IsModifica)
                            {
                                docCorrente.IsLockFileEstratto = true;
                                docCorrente.UtenteFileEstratto = UtenteFileEstratto;
                                docCorrente.DataFileEstratto = DateTime.Now;
                                docCorrente.AggiornaEstrazioneFile();
                            }
                            docCorrente.DowloadFile(pathFile, false);
                        }
                    }

                    // Opening requires a computed path and a downloadable document. A missing file
                    // gives a warning instead.
                    if (!string.IsNullOrEmpty(pathFile) && IsDocScaricabile)
                    {
                        if (ClsGestoreFiles.EsistenzaFile(pathFile, false))
                        {
                            if (IsApriDocModifica)
                            {
                                System.Diagnostics.Process.Start(pathFile);
                            }
                        }
                        else
                        {
                            Utility.ClsException.GestException(Utility.enumErrore.FileNonTrovato, Utility.enumErrorType.ATTENZIONE);
                        }
                    }

                    // Refreshes the viewer form's extraction-state icon after a locked download,
                    // only when this control sits in the form named frm_Visualizzatore.
                    if (IsAbilitatoCheckInOut && ParentForm != null && docCorrente.IsLockFileEstratto && ParentForm.Name == "frm_Visualizzatore")
                    {
                        (ParentForm as frm_Visualizzatore).ImpostaIconaStatoEstrazione();
                    }
                }
                else
                {
                    // XML files are first rendered to HTML and shown in a modal viewer. Any other
                    // file, or an XML that does not render, is handed to Process.Start so the
                    // shell opens it.
                    if (ClsGestoreFiles.EsistenzaFile(PathCompletoFile, false) && Path.GetExtension(PathCompletoFile).Trim().ToLower() == ".xml")
                    {
                        string html = "";
                        string errore = "";
                        if (Cls_FE_GestioneNotifiche.StampaHtml(PathCompletoFile, Path.GetFileName(PathCompletoFile), ref html, ref errore, false, 0, 0))
                        {
                            frm_FE_ViewHtml viewer = new frm_FE_ViewHtml(html, false);
                            viewer.WindowState = FormWindowState.Normal;
                            viewer.ShowDialog();
                            viewer.Dispose();
                            return;
                        }
                    }
                    System.Diagnostics.Process.Start(PathCompletoFile);
                }
            }
            catch (Exception)
            {
                Utility.ClsException.GestException(Utility.enumErrore.ErroreAperturaFile, Utility.enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Releases the viewer's image collection, the source stream and the current document. Each
        /// part is skipped when already gone.
        /// </summary>
        public void DisposeOggetti()
        {
            imageViewer1?.Images.Dispose();
            CloseSourceStream();
            if (docCorrente != null)
            {
                docCorrente.Dispose();
                docCorrente = null;
            }
        }

        /// <summary>
        /// Marks the clicked link as visited and opens the document through ScaricaDocumento. The
        /// local user folder is used unless the document is locked by an extraction. Errors are
        /// swallowed.
        /// </summary>
        private void linkDoc_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                LinkLabel link = (LinkLabel)sender;
                if (link != null)
                {
                    link.Links[link.Links.IndexOf(e.Link)].Visited = true;
                }
                IsApriDocModifica = true;
                if (docCorrente != null && !docCorrente.IsLockFileEstratto)
                {
                    IsLocalUserDownload = true;
                }
                ScaricaDocumento();
            }
            catch
            {
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Deletes the selected page after confirmation, and reports any exception with the
        /// handler's name.
        /// </summary>
        private void btnCancellaPagine_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                DeleteCurrentPage();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnCancellaPagine_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Removes the selected page only when the user confirms and the index is in range. If the
        /// removed page was the last one, selection steps back: with 3 pages, deleting index 2
        /// leaves index 1 selected.
        /// </summary>
        private void DeleteCurrentPage()
        {
            DocumentIsChanged = true;
            if (SelectedPageIndex >= 0 && SelectedPageIndex < imageViewer1.Images.Count)
            {
                if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.ConfermaCancellaPagina, (SelectedPageIndex + 1).ToString()) == Utility.DialogResultBF.Yes)
                {
                    imageViewer1.Images.RemoveAt(SelectedPageIndex);
                    UpdatePagesCount();
                    if (SelectedPageIndex >= imageViewer1.Images.Count)
                    {
                        SelectedPageIndex--;
                    }
                    if (imageViewer1.Images.Count == 0)
                    {
                        imageViewer1.Images.Clear();
                    }
                }
            }
        }

        /// <summary>
        /// Writes the 1-based selected page and the viewer's image count into the two toolbar
        /// boxes.
        /// </summary>
        private void UpdatePagesCount()
        {
            txtTlbPage.Text = string.Format(CultureInfo.InvariantCulture, "{0}", _selectedPageIndex + 1);
            txtTlbTotalePagine.Text = imageViewer1.Images.Count.ToString();
        }

        /// <summary>
        /// Replaces the viewer's active tool with a pan tool, so dragging moves the view. It also
        /// ends any rectangular selection, so SelectionRectangle becomes Empty.
        /// </summary>
        private void btnSpostaPaginaCorrente_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                Vintasoft.Imaging.UI.VisualTools.PanTool panTool = new Vintasoft.Imaging.UI.VisualTools.PanTool();
                imageViewer1.VisualTool = panTool;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnSpostaPaginaCorrente_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Wired to the status label's Click in InitializeComponent. It shows the document's info,
        /// or InfoFile when there is no document, as an information message. Info is requested with
        /// the impersonator flag only when IdDocumento is above 0.
        /// </summary>
        private void btnInfoFile_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                bool impersonator = false;
                if (docCorrente != null && docCorrente.IdDocumento.HasValue && docCorrente.IdDocumento > 0)
                {
                    impersonator = true;
                }
                if (docCorrente != null)
                {
                    Utility.ClsException.GestException(docCorrente.getInfoFile(impersonator), Utility.enumErrorType.INFORMAZIONE, "btnInfoFile_Click");
                }
                else
                {
                    Utility.ClsException.GestException(InfoFile, Utility.enumErrorType.INFORMAZIONE, "btnInfoFile_Click");
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnInfoFile_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// On Enter, reads the typed 1-based page number and jumps to it. Any other key is kept
        /// only if it is a single digit, so Backspace and letters are dropped.
        /// </summary>
        private void txtPage_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar == '\r')
            {
                int pagina = 0;
                if (!int.TryParse(txtTlbPage.Text, out pagina))
                {
                    return;
                }
                // Clamping of the typed number with 5 pages: "0" gives index 0, "5" or "9" gives
                // index 4 through the >= branch, and "3" gives index 2.
                if (pagina <= 0)
                {
                    SelectedPageIndex = 0;
                    return;
                }
                if (pagina >= imageViewer1.Images.Count)
                {
                    SelectedPageIndex = imageViewer1.Images.Count - 1;
                    return;
                }
                SelectedPageIndex = pagina - 1;
                return;
            }
            int cifra = 0;
            e.Handled = !int.TryParse(e.KeyChar.ToString(), out cifra);
        }

        /// <summary>
        /// Two print paths. Electronic-invoice XML documents are rendered to HTML and shown in a
        /// modal viewer. Everything else needs a good focused image and read or write permission,
        /// is logged as a print event, and goes to the thumbnail print manager.
        /// </summary>
        private void btnStampa_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (docCorrente != null && (docCorrente.IsFE || docCorrente.IsFEPassiva || docCorrente.IsFEBus))
                {
                    string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(docCorrente.PathCompletoFile);
                    string estensione;
                    // Only documents whose stored file name ends in ".xml" take the HTML path;
                    // other electronic-invoice files fall through to normal image printing.
                    if (!string.IsNullOrEmpty(nomeFile) && ClsGestoreFiles.TrovaEstensione(nomeFile, out estensione) && estensione.ToLower() == ".xml")
                    {
                        docCorrente.DowloadFile();
                        string pathFile = docCorrente.PathCompletoFileDowload;
                        if (string.IsNullOrEmpty(pathFile))
                        {
                            return;
                        }
                        string nomeFileOriginale = "";
                        string errore = "";
                        if (docCorrente.IsFE)
                        {
                            ClsFE_Consolle consolle = new ClsFE_Consolle();
                            consolle = consolle.GetByPkDocumento(docCorrente.IdCategoria, docCorrente.IdDocumento);
                            if (consolle != null)
                            {
                                nomeFileOriginale = consolle.NomeFileOriginale;
                            }
                            else
                            {
                                Utility.ClsException.GestException(errore, Utility.enumErrorType.ERRORE, "btnStampa_Click");
                            }
                        }
                        else if (docCorrente.IsFEPassiva || docCorrente.IsFEBus)
                        {
                            nomeFileOriginale = Path.GetFileName(pathFile);
                        }
                        string html = "";
                        bool rispostaNo = false;
                        // A No answer is not a cancel; it is passed to StampaHtml as rispostaNo
                        // and rendering still goes ahead.
                        if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.ConfermaStampaFE) == Utility.DialogResultBF.No)
                        {
                            rispostaNo = true;
                        }
                        if (Cls_FE_GestioneNotifiche.StampaHtml(pathFile, nomeFileOriginale, ref html, ref errore, false, docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value, rispostaNo))
                        {
                            frm_FE_ViewHtml viewer = new frm_FE_ViewHtml(html);
                            viewer.ShowDialog();
                            viewer.Dispose();
                            return;
                        }
                        // Reached only when StampaHtml fails; its error text is reported and image
                        // printing is skipped, because this branch always returns or throws before
                        // image printing.
                        Utility.ClsException.GestException(errore, Utility.enumErrorType.ERRORE, "btnStampa_Click");
                    }
                }

                if (!CheckImage())
                {
                    return;
                }

                // Saved documents, with IdDocumento above 0, need write or read permission to
                // print, and each print is logged before the job starts. Unsaved files skip both
                // checks.
                if (docCorrente != null && docCorrente.IdDocumento > 0)
                {
                    if (docCorrente.PermessoDoc != Utility.ClsStrutture.enumPermessi.Scrittura && docCorrente.PermessoDoc != Utility.ClsStrutture.enumPermessi.Lettura)
                    {
                        Utility.ClsException.GestException(Utility.enumErrore.PermessoStampaNegato, Utility.enumErrorType.ATTENZIONE);
                        return;
                    }
                    ClsGDPR_Log.InsertLogEvento(Utility.ClsStrutture.enumEventoLog.Stampa, docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value);
                }
                // Requires splitPanel1_Initialized to have run, since that is where the print
                // manager is created.
                _thumbnailViewerPrintManager.Print();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnStampa_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Opens the export dialog for the current document with the viewer's images, only with
        /// write or read permission. Without a document it does nothing, and any failure is
        /// reported as an export error.
        /// </summary>
        private void btnEsportaFile_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (docCorrente == null)
                {
                    return;
                }
                if (docCorrente.PermessoDoc == Utility.ClsStrutture.enumPermessi.Scrittura || docCorrente.PermessoDoc == Utility.ClsStrutture.enumPermessi.Lettura)
                {
                    frm_exportFile exportForm = new frm_exportFile(docCorrente, docCorrente.getNomeFile(), imageViewer1.Images);
                    exportForm.ShowDialog();
                    exportForm.Dispose();
                }
                else
                {
                    Utility.ClsException.GestException(Utility.enumErrore.PermessoEsportaNegato, Utility.enumErrorType.ATTENZIONE);
                }
            }
            catch
            {
                Utility.ClsException.GestException(Utility.enumErrore.ErroreEsportazioneFile, Utility.enumErrorType.ATTENZIONE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Builds the print manager from the thumbnail viewer, print document and dialog once the
        /// split panel is initialised.
        /// </summary>
        private void splitPanel1_Initialized(object sender, EventArgs e)
        {
            _thumbnailViewerPrintManager = new ThumbnailViewerPrintManager(thumbnailViewer1, imagePrintDocument1, printDialog1);
        }

        /// <summary>
        /// Only files with IdDocumento equal to 0 may be deleted, after confirmation. Subscribers
        /// to currentDocDeleded are told only when CancellaFile reports success. Any other document
        /// gives an error, and exceptions are swallowed.
        /// </summary>
        private void btnEliminaFile_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (docCorrente == null)
                {
                    return;
                }
                if (docCorrente.IdDocumento == 0)
                {
                    if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.ConfermaEliminaFile, docCorrente.PathCompletoFile) != Utility.DialogResultBF.Yes)
                    {
                        return;
                    }
                    if (ClsGestoreFiles.CancellaFile(docCorrente.PathCompletoFile, true) && currentDocDeleded != null)
                    {
                        currentDocDeleded(this, new EventArgs());
                    }
                }
                else
                {
                    Utility.ClsException.GestException(Utility.enumErrore.EliminaFileNonConsentito, Utility.enumErrorType.ERRORE);
                }
            }
            catch
            {
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Opens the current document with its default program. With check-in/out on, a saved
        /// document goes through ScaricaDocumento, and a file with IdDocumento 0 is downloaded and
        /// started directly. Without check-in/out, the file is downloaded with watermark when
        /// needed and then started.
        /// </summary>
        private void btnApriPredefinito_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (docCorrente == null)
                {
                    return;
                }
                if (IsAbilitatoCheckInOut)
                {
                    // Files with IdDocumento 0, forced local downloads, and documents not yet
                    // downloaded are fetched again. Otherwise nothing happens in this branch.
                    if (docCorrente.IdDocumento == 0 || IsDownloadFileLocalPath || docCorrente.PathCompletoFileDowload == string.Empty)
                    {
                        if (docCorrente.IdDocumento != 0)
                        {
                            IsApriDocModifica = true;
                            if (docCorrente != null && !docCorrente.IsLockFileEstratto)
                            {
                                IsLocalUserDownload = true;
                            }
                            ScaricaDocumento();
                        }
                        else
                        {
                            docCorrente.DowloadFile();
                            if (ClsGestoreFiles.EsistenzaFile(docCorrente.PathCompletoFileDowload, false))
                            {
                                System.Diagnostics.Process.Start(docCorrente.PathCompletoFileDowload);
                            }
                            else
                            {
                                Utility.ClsException.GestException(Utility.enumErrore.FileNonTrovato, Utility.enumErrorType.ATTENZIONE);
                            }
                        }
                    }
                }
                else
                {
                    // Same refresh rule as above, but the download carries the watermark.
                    if (docCorrente.IdDocumento == 0 || IsDownloadFileLocalPath || docCorrente.PathCompletoFileDowload == string.Empty)
                    {
                        docCorrente.DowloadFileWatermark();
                    }
                    if (ClsGestoreFiles.EsistenzaFile(docCorrente.PathCompletoFileDowload, false))
                    {
                        // Opening externally counts as a change only for unsigned documents that
                        // are both editable and downloadable. A change already recorded is kept.
                        if (!DocumentIsChanged && !docCorrente.IsFirmato)
                        {
                            DocumentIsChanged = _isDocModifica && _isDocScaricabile;
                        }
                        System.Diagnostics.Process.Start(docCorrente.PathCompletoFileDowload);
                    }
                    else
                    {
                        Utility.ClsException.GestException(Utility.enumErrore.FileNonTrovato, Utility.enumErrorType.ATTENZIONE);
                    }
                }
            }
            catch
            {
                Utility.ClsException.GestException(Utility.enumErrore.ErroreAperturaFile, Utility.enumErrorType.ATTENZIONE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Removes the page at IndexPage when it is in range, refreshes the counts and steps the
        /// selection back if it now points past the end. Unlike DeleteCurrentPage, it asks nothing.
        /// </summary>
        private void DeletePage(int IndexPage)
        {
            DocumentIsChanged = true;
            if (IndexPage >= 0 && IndexPage < imageViewer1.Images.Count)
            {
                imageViewer1.Images.RemoveAt(IndexPage);
                UpdatePagesCount();
                if (SelectedPageIndex >= imageViewer1.Images.Count)
                {
                    SelectedPageIndex--;
                }
                if (imageViewer1.Images.Count == 0)
                {
                    imageViewer1.Images.Clear();
                }
            }
        }

        /// <summary>
        /// Printing guard: a warning when nothing is focused or loaded, and an error when the
        /// focused image is marked bad. Returns true only when both checks pass.
        /// </summary>
        private bool CheckImage()
        {
            if (imageViewer1.FocusedIndex == -1 || imageViewer1.Images.Count == 0)
            {
                Utility.ClsException.GestException(Utility.enumErrore.NessunaImmagineCaricata, Utility.enumErrorType.ATTENZIONE);
                return false;
            }
            if (imageViewer1.Image.IsBad)
            {
                Utility.ClsException.GestException(Utility.enumErrore.NessunaImmagineCaricata, Utility.enumErrorType.ERRORE);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Moves the focused page to a position chosen in a dialog. The image is inserted at the
        /// chosen index and the entry at FocusedIndex is then removed. A dialog result of -1, or
        /// the current position, leaves the pages unchanged.
        /// </summary>
        private void btnSpostaPagina_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (imageViewer1 != null && imageViewer1.Image != null && imageViewer1.Images.Count > 0)
                {
                    frmSelezionaPagina selezionaPagina = new frmSelezionaPagina(imageViewer1.Images.Count);
                    selezionaPagina.ShowDialog();
                    int paginaSelezionata = selezionaPagina.paginaSelezionata;
                    if (paginaSelezionata > -1 && imageViewer1.FocusedIndex != paginaSelezionata)
                    {
                        Vintasoft.Imaging.VintasoftImage immagine = imageViewer1.Image;
                        imageViewer1.Images.Insert(paginaSelezionata, immagine);
                        if (paginaSelezionata > imageViewer1.FocusedIndex)
                        {
                            DeletePage(imageViewer1.FocusedIndex);
                        }
                        else
                        {
                            DeletePage(imageViewer1.FocusedIndex);
                        }
                    }
                    selezionaPagina.Dispose();
                }
                _documentIsChanged = true;
            }
            catch
            {
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnSaltaPagina_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// The progress bar is shown while an image loads, follows the loading progress, and is
        /// hidden again when loading ends or fails. Value1 is reset on success so the next load
        /// starts empty.
        /// </summary>
        private void imageViewer1_ImageLoaded(object sender, Vintasoft.Imaging.ImageLoadedEventArgs e)
        {
            imageLoadingProgressBar.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            imageLoadingProgressBar.Value1 = 0;
        }

        private void imageViewer1_ImageLoading(object sender, Vintasoft.Imaging.ImageLoadingEventArgs e)
        {
            imageLoadingProgressBar.Visibility = Telerik.WinControls.ElementVisibility.Visible;
        }

        private void imageViewer1_ImageLoadingException(object sender, Vintasoft.Imaging.ExceptionEventArgs e)
        {
            imageLoadingProgressBar.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
        }

        private void imageViewer1_ImageLoadingProgress(object sender, Vintasoft.Imaging.ProgressEventArgs e)
        {
            // Progress from the viewer goes into Value2 of the status bar's progress element.
            imageLoadingProgressBar.Value2 = e.Progress;
        }
    }
}
