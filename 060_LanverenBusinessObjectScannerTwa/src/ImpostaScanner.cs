/*
 * Acquires pages from a TWAIN scanner through a Vintasoft DeviceManager, previews them one at a
 * time and writes them to files. On load the form reads the user's saved acquisition profiles and
 * last device, then lists the TWAIN sources. The acquire command configures and opens the chosen
 * Device from the settings control, and its ImageAcquired event appends each page to _images,
 * deskewed on request. Scan completion or cancellation closes the device and can save
 * automatically. Saving writes one file or a timestamped series and raises ImmagineSalvata with
 * the names. _images and _imageIndex are the shared state behind preview, navigation, deletion and
 * button enabling.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

using Vintasoft.Twain;
using System.IO;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using static Lanveren.BusinessObject.Utilities.Utility.ClsParametriPersonalizzazioni;

namespace Lanveren.BusinessObject.ScannerTwain
{
    /// <summary>
    /// Form che consente di impostare i valori di acquisizione da scanner
    /// </summary>
    public class ImpostaScanner : VELTADEX_RadForm
    {
        /// <summary>
        /// Settings control built in the constructor and placed in pnlImpostazioni.
        /// GetParametriScanner supplies the values for each acquisition and each profile save, and
        /// SetParametriScannerProfili loads a chosen profile into it.
        /// </summary>
        private UC_ParametriScanner ucParametriScanner1;

        #region Fields
        
        /// <summary>
        /// Device manager.
        /// </summary>
        DeviceManager _deviceManager;

        /// <summary>
        /// Collection of images.
        /// </summary>
        AcquiredImageCollection _images = new AcquiredImageCollection();

        /// <summary>
        /// Index of current image.
        /// </summary>
        int _imageIndex = -1;

        /// <summary>
        /// Current TWAIN device.
        /// </summary>
        Device _currentDevice;



        /// <summary>
        /// Copied from the settings by AcquireImage at each acquisition. Salva reads it later: the
        /// value 1 puts every page into one file.
        /// </summary>
        int TipoAcquisizioneCorrente;
        /// <summary>
        /// Captured at acquisition start, so ImageAcquired, which receives no settings, knows
        /// whether to straighten each page.
        /// </summary>
        bool DeskewCorrente;
        /// <summary>
        /// Captured alongside DeskewCorrente from the settings of the current acquisition.
        /// </summary>
        bool EliminaPagineBiancheCorrente;

        /// <summary>
        /// Localized labels that ImpostazioniVisible alternates on the Impostazioni menu item.
        /// Comparing the item's ToolTipText with MSG_MENU_IMP decides which label comes next.
        /// </summary>
        string MSG_MENU_IMP;
        string MSG_MENU_SCANNER;

        /// <summary>
        /// Replaced as a whole by LoadProfili and bound to cmbProfili. Its last entry is a blank
        /// profile appended after the user's saved ones.
        /// </summary>
        ClsAcquisizione_Profili.ClsAcquisizione_Profili_Collection ElencoProfili = new ClsAcquisizione_Profili.ClsAcquisizione_Profili_Collection();

        /// <summary>
        /// Target folder passed to the constructor. Empty means Salva asks the user. A folder
        /// chosen for a series is stored here, so later series saves in this form go there without
        /// asking.
        /// </summary>
        string PathFileScanner = string.Empty;

        /// <summary>
        /// Filled the first time logging is enabled, then reused.
        /// </summary>
        string _logFilePath = string.Empty;

        /// <summary>
        /// Raised at the end of a successful Salva with a ScannerEventArgs listing the written
        /// files. The sender is a fresh object, not the form.
        /// </summary>
        public event EventHandler ImmagineSalvata;

        #endregion

        #region Constructor

        /// <summary>
        /// Inizializza un'istanza di ImpostaScanner.
        /// </summary>
        public ImpostaScanner(string PathFile)
        {
            // An empty string makes Salva ask for a file or folder instead of building timestamped
            // names inside this folder.
            PathFileScanner = PathFile;
            TwainGlobalSettings.Register("Licensee Name", "licensee@company.example", "<VINTASOFT_REGISTRATION_KEY>");

            // Designer controls must exist before InitializeDesignComponent sets their icons and
            // captions, and before the settings control is added to pnlImpostazioni.
            InitializeComponent();

            InitializeDesignComponent();

            // The settings control lives in the settings panel, which stays hidden until
            // ImpostazioniVisible swaps it with the preview panel.
            ucParametriScanner1 = new UC_ParametriScanner();
            pnlImpostazioni.Controls.Add(ucParametriScanner1);

            CountryCode country;
            LanguageType language;
            GetCountryAndLanguage(out country, out language);
            
            // The manager is created with the form passed in but is not opened here;
            // ImpostaScanner_Load opens it through openDeviceManager.
            _deviceManager = new DeviceManager(this);
            // Clearing the collection resets the preview through SetCurrentImage(-1), so the
            // picture box does not keep showing removed pages.
            _images.Cleared += new EventHandler(_device_AcquiredImages_Cleared);

            // With no pages, _imageIndex -1 and Count 0 disable the navigation, save, delete and
            // stretch controls.
            UpdateUI();
        }

        #endregion
        /// <summary>
        /// Assigns toolbar icons, localized captions and tooltips after InitializeComponent has
        /// created the controls. A failure is reported as non-blocking and the form still opens,
        /// keeping whatever texts were set before the failure.
        /// </summary>
        public void InitializeDesignComponent()
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                this.radMenu.BeginInit();
                
                this.btnNuovaScanzione.Image = ClsUtilityTelerik.GetResourceIcon("icon_acquisisci_da_scanner");
                
                this.primoImageButton.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_vai_a_prima_pagina");
                this.previousImageButton.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_vai_a_pagina_precedente");
                this.nextImageButton.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_vai_a_prossima_pagina");
                this.btnUltimoDocumento.Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_vai_a_ultima_pagina");
                this.radMenu.EndInit();

                // Captions come from GetMsg by message key and replace the designer texts. The
                // same key feeds both the Impostazioni caption and MSG_MENU_IMP.
                this.Text =                 GetMsg("22CD9AB1-084F-43C9-990C-9BC1B27DD53F");
                this.imageInfoLabel.Text =  GetMsg("CBA01976-78E3-430A-91C7-86E86461ACEE");

                //Impostazioni
                this.Impostazioni.Text =     GetMsg("BE940893-A26B-4121-96B4-5405CBE7D3EC");
                
                this.radLabel1.Text =        GetMsg("A66E2EC4-3726-4CC3-B251-0F16A8B9D6FB");
                this.radLabel3.Text =        GetMsg("456821C1-CA0B-4EFE-8D8D-A5E8D5F3FBD5");

                this.stretchImageCheckBox.Text =      GetMsg("F8680EF6-A36E-4DBD-943C-02B96726C925");
                this.radchkDimensioniReali.Text =     GetMsg("85C509A2-486B-43E3-BC07-8AD20F12FD4D");
                this.twain2CompatibleCheckBox.Text =  GetMsg("0997C0E1-B20B-4A78-BBF9-0AF78728CD9B");
                this.twain2CompatibleCheckBox.RipristinaUltimoValore(this.Name);
                //Menu

                this.btnNuovaScanzione.Text =   GetMsg("22C020CD-2F9D-4959-A065-CD1DEDD85114");

                this.primoImageButton.ButtonElement.ToolTipText =    GetMsg("19A760C3-E4BC-4006-A66D-16CB32FD4936");
                this.previousImageButton.ButtonElement.ToolTipText = GetMsg("D05C9D26-874D-4259-8CEA-18D770AF3549");
                this.nextImageButton.ButtonElement.ToolTipText =     GetMsg("DCCAF441-36F4-40E7-9F50-C0F2A6E8E309");
                this.btnUltimoDocumento.ButtonElement.ToolTipText =  GetMsg("44029F55-3295-43E5-894E-C3C5F26B4C1E");
                // Cached once here because ImpostazioniVisible needs both labels on every toggle.
                MSG_MENU_IMP =    GetMsg("BE940893-A26B-4121-96B4-5405CBE7D3EC");
                MSG_MENU_SCANNER = GetMsg("98749A1A-4220-44A0-B380-6AF061E109EB");
            }
            catch (System.Exception ex)
            {
                // The error is logged and swallowed, so construction continues.
                ClsException.GestException(ex.ToString(), enumErrorType.NONBLOCCANTE, "InitializeDesignComponent");
            }
            finally
            {
                // Runs in finally, so the wait cursor is restored even after an exception.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        #region EventHandling

        /// <summary>
        /// Vola quando form visualizzato per la prima volta.
        /// </summary>
        private void ImpostaScanner_Load(object sender, EventArgs e)
        {
            // Nothing is loaded without a logged-in user, because profiles, devices and
            // preferences are all keyed by ClsFramework.Login. In that case the device manager
            // also stays unopened.
            if (ClsFramework.Login != null)
            {
                // LoadProfili replaces the field instead of filling it, so the combo must be bound
                // after the call to see the new collection.
                LoadProfili();

                cmbProfili.DataSource = ElencoProfili;
                cmbProfili.DisplayMember = "Descrizione";
                cmbProfili.ValueMember = "Codice";

                // The device list must be filled before the saved device name can be matched
                // below.
                openDeviceManager();

                ClsAcquisizione_PreferenzeUtenti preferenzaUtente = new ClsAcquisizione_PreferenzeUtenti();
                preferenzaUtente = preferenzaUtente.GetByLogin(ClsFramework.Login);

                // With no saved preferences the first entry is selected; with no saved profiles
                // that entry is the blank one. With a saved row, the last profile is selected by
                // code and the device by exact product-name match. When no name matches, the
                // default device chosen by openDeviceManager stays selected.
                if (preferenzaUtente == null)
                {
                    cmbProfili.SelectedIndex = 0;
                }
                else
                {
                    cmbProfili.SelectedValue = preferenzaUtente.LastProfilo;

                    for (int i = 0; i < devicesComboBox.Items.Count; i++)
                    {
                        if (devicesComboBox.Items[i].Text == preferenzaUtente.LastPeriferica)
                        {
                            devicesComboBox.SelectedIndex = i;
                            break;
                        }
                    }
                }
             }
         }

        /// <summary>
        /// Rebuilds ElencoProfili from the user's saved profiles and appends one empty
        /// ClsAcquisizione_Profili at the end. If the query throws, the error is reported and the
        /// field keeps its previous collection, so the combo still has a list to bind.
        /// </summary>
        private void LoadProfili()
        {
            try
            {
                ClsAcquisizione_Profili profili = new ClsAcquisizione_Profili();
                ElencoProfili = profili.GetByPKlogin(ClsFramework.Login);

                ElencoProfili.Add(new ClsAcquisizione_Profili());
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.NONBLOCCANTE, "LoadProfili");
            }

        }

        /// <summary>
        /// Open TWAIN device.
        /// </summary>
        bool OpenDevice()
        {
            // Reopening needs a closed manager, so an open one is closed first and TWAIN debugging
            // is switched off.
            if (_deviceManager.State == DeviceManagerState.Opened)
            {
                _deviceManager.Close();
                SetLogging(false, false);
            }
            // The checkbox chooses the TWAIN version first, and the other version is tried when
            // that manager is missing. For example, with the box checked, no 2.x manager and a 1.x
            // one installed, the flag flips to false and the 1.x manager is opened.
            _deviceManager.IsTwain2Compatible = twain2CompatibleCheckBox.Checked;

            if (!_deviceManager.IsTwainAvailable)
                _deviceManager.IsTwain2Compatible = !_deviceManager.IsTwain2Compatible;

            // When the fallback version is also missing, the errors are reported but Open is still
            // attempted below. Its TwainDeviceManagerException is then caught.
            if (!_deviceManager.IsTwainAvailable)
            {
                if (_deviceManager.IsTwain2Compatible)
                {
                    ClsException.GestException("TWAIN 2.x device manager non trovato", enumErrorType.NONBLOCCANTE, "OpenDevice");

                }

                _deviceManager.IsTwain2Compatible = _deviceManager.IsTwain2Compatible;
                if (!_deviceManager.IsTwainAvailable)
                {
                    ClsException.GestException("TWAIN device manager non trovato", enumErrorType.NONBLOCCANTE, "OpenDevice");

                }
            }

            try
            {
                // True only when Open succeeds. On TwainDeviceManagerException the manager is
                // closed again, the error is reported and false is returned, so openDeviceManager
                // leaves the device list empty.
                _deviceManager.Open();
                return true;
            }
            catch (TwainDeviceManagerException ex)
            {
                _deviceManager.Close();

                ClsException.GestException(ex.ToString(), enumErrorType.NONBLOCCANTE, "OpenDevice");

                return false;
            }
        }

        /// <summary>
        /// Open TWAIN device manager.
        /// </summary>
        void openDeviceManager()
        {
            // Debugging is turned off, the preview bitmap released and the device list emptied
            // before reopening. A failed open therefore leaves an empty list rather than stale
            // names.
            SetLogging(false, false);
            DisposeImageOfPictureBox();
            devicesComboBox.Items.Clear();

            if (!OpenDevice())
                return;

            SetLogging(false, false);

            // Each source's product name becomes a combo item at the same index it has in Devices,
            // and the manager's default device is preselected. AcquireImage later finds the device
            // again by that name.
            DeviceCollection devices = _deviceManager.Devices;
            for (int i = 0; i < devices.Count; i++)
            {
                devicesComboBox.Items.Add(devices[i].Info.ProductName);
                if (devices[i] == _deviceManager.DefaultDevice)
                    devicesComboBox.SelectedIndex = i;
            }

            // The preview is reset to no image. Pages already in _images are not touched here.
            _imageIndex = -1;
            SetCurrentImage(_imageIndex);
            SetStateOfImageProcessingButtons();

            UpdateUI();
        }



        /// <summary>
        /// Aggiorna interfaccia utente in base al corrente stato dell'acquisizione.
        /// </summary>
        void UpdateUI()
        {
            devicesComboBox.Enabled = true;
            
            // Previous needs a page before the current one. With three pages it is disabled when
            // _imageIndex is 0 and enabled when _imageIndex is 2.
            if (_imageIndex > 0) 
            {
                previousImageButton.Enabled = true;
                
            }
            else
            {
                previousImageButton.Enabled = false;
            }
                

            // Next and Last need a page after the current one. Three pages with _imageIndex 2
            // gives 2 < 2, which is false, so both are disabled; _imageIndex -1 with no pages
            // gives -1 < -1, also false.
            if (_imageIndex < _images.Count - 1)
            {
                nextImageButton.Enabled = true;
                btnUltimoDocumento.Enabled = true;
                
            }
            else
            {
                nextImageButton.Enabled = false;
                btnUltimoDocumento.Enabled = false;
            }

            // Saving, deleting and stretching need at least one page. The first-page button is not
            // managed here.
            btnSalva.Enabled = (_images.Count > 0);
            btnEliminaFileCorrente.Enabled = (_images.Count > 0);
            btnEliminaTutti.Enabled = (_images.Count > 0);
                       stretchImageCheckBox.Enabled = (_images.Count > 0);
        }

        /// <summary>
        /// Applies the same enabling rules as UpdateUI, using a local copy of the count, and
        /// swallows any exception. Navigation handlers call it right after SetCurrentImage, which
        /// has already called UpdateUI.
        /// </summary>
        void SetStateOfImageProcessingButtons()
        {
            try
            {
                int count = _images.Count;

                
                if (_imageIndex > 0)
                {
                    previousImageButton.Enabled = true;
                    previousImageButton.Enabled = true;
                    
                }
                else
                {
                    previousImageButton.Enabled = false;
                    previousImageButton.Enabled = false;
                }

                if (_imageIndex < count - 1)
                {
                    nextImageButton.Enabled = true;
                    btnUltimoDocumento.Enabled = true;
                }
                else
                {
                    nextImageButton.Enabled = false;
                    btnUltimoDocumento.Enabled = false;
                }

                btnSalva.Enabled = (count > 0);
                btnEliminaFileCorrente.Enabled = (count > 0);
                btnEliminaTutti.Enabled = (count > 0);
                stretchImageCheckBox.Enabled = (count > 0);

            }
            catch
            {
            }
        }

        /// <summary>
        /// Builds the caption under the preview from the page's ImageInfo. The index is shown as
        /// passed, zero-based, so the first of three pages reads "Immagine 0 di 3".
        /// </summary>
        string GetCurrentImageInfo(int index, AcquiredImage acquiredImage)
        {
            ImageInfo imageInfo = acquiredImage.ImageInfo;
            return String.Format(
                "Immagine {0} di {1} ({2} x {3}, {4} bpp, {5})",
                index, _images.Count,
                imageInfo.Width, imageInfo.Height,
                imageInfo.BitCount, imageInfo.Resolution);
        }

        /// <summary>
        /// The one place that changes the displayed page. It releases the previous bitmap, loads
        /// the page at index, sizes the picture box, updates the caption and _imageIndex, then
        /// refreshes the buttons. Any negative index shows "No images"; callers keep a non-negative
        /// index below Count.
        /// </summary>
        void SetCurrentImage(int index)
        {
            // Locks on the form instance, so two callers cannot interleave disposing and assigning
            // the bitmap.
            lock (this)
            {
                // освобождаем ресурсы ,занимаемые под предыдущее изображение
                if (pictureBox1.Image != null)
                {
                    // The displayed bitmap is disposed here before the next page's bitmap replaces
                    // it.
                    pictureBox1.Image.Dispose();
                    pictureBox1.Image = null;
                }
                // Collapsing the box first means SetImageScrolls sizes it afresh for the new page,
                // or AutoSize grows it to the bitmap.
                pictureBox1.Size = new System.Drawing.Size(0, 0);

                if (index >= 0)
                {
                    AcquiredImage image = _images[index];
                    pictureBox1.Image = image.GetAsBitmap(true);

                    SetImageScrolls();

                    // выводим информацию об изображении
                    imageInfoLabel.Text = GetCurrentImageInfo(index, image);

                    // _imageIndex changes only after the page has loaded, so a failing load leaves
                    // the previous index in place.
                    _imageIndex = index;
                }
                else
                {
                    imageInfoLabel.Text = "No images";
                    _imageIndex = -1;
                }

                UpdateUI();
            }
        }

        /// <summary>
        /// Устанавливает скроллы для изображения.
        /// </summary>
        void SetImageScrolls()
        {
            // Stretch takes precedence over real size: with stretch on, the real-size box is
            // cleared and disabled. Unchecking it raises its ToggleStateChanged, which calls back
            // into this method and takes the same branch.
            if (stretchImageCheckBox.Checked)
            {// растягиваем изображения на всю панель
                
                // Fills the panel less 2 pixels in each direction; a 692 x 373 panel gives a 690 x
                // 371 picture box.
                pictureBox1.Size = new System.Drawing.Size(pictureBoxPanel.Size.Width - 2, pictureBoxPanel.Size.Height - 2);
                pictureBox1.SizeMode = PictureBoxSizeMode.StretchImage;

                if (radchkDimensioniReali.Checked)
                    radchkDimensioniReali.Checked = false;
                radchkDimensioniReali.Enabled = false;
            }
            else
            {// изображение имеет реальные размеры или масштабируется в зависимости от размеров панели
                radchkDimensioniReali.Enabled = true;
                if (radchkDimensioniReali.Checked)
                {// устанавливаем соответствующие настройки
                    // AutoSize makes the picture box follow the bitmap's own size instead of the
                    // panel's.
                    pictureBox1.SizeMode = PictureBoxSizeMode.AutoSize;
                }
                else
                {// устанавливаем соответствующие настройки
                    // Zoom keeps the page's aspect ratio inside the same area, 2 pixels smaller
                    // than the panel.
                    pictureBox1.Size = new System.Drawing.Size(pictureBoxPanel.Size.Width - 2, pictureBoxPanel.Size.Height - 2);
                    pictureBox1.SizeMode = PictureBoxSizeMode.Zoom;
                }
            }
        }

        /// <summary>
        /// Устанавливает параметры логгирования.
        /// </summary>
        /// <param name="enableLogging">Параметр, указывающий, должно ли быть включено логгирование.</param>
        /// <param name="extendedLogging">Параметр, указывающий, должно ли быть включено подробное логгирование.</param>
        void SetLogging(bool enableLogging, bool extendedLogging)
        {
            // Any active debugging is turned off first, so calling with false simply stops
            // logging. Every call in this form passes false, false.
            if (TwainEnvironment.IsDebuggingEnabled)
            {
                // выключаем логгирование
                TwainEnvironment.DisableDebugging();
            }

            if (enableLogging)
            {
                // включаем логгирование
                if (_logFilePath == string.Empty)
                {
                    // Computed once, next to the executing assembly's module file, and reused on
                    // later calls.
                    string exeFolder = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().ManifestModule.FullyQualifiedName);
                    _logFilePath = Path.Combine(exeFolder, "vstwain.log");

                }

                TwainEnvironment.EnableDebugging(_logFilePath);

                // если выбран режим расширеного логгирования, включаем его
                if (extendedLogging)
                    TwainEnvironment.DebugLevel = DebugLevel.All;
            }
        }

        /// <summary>
        /// Releases the preview bitmap without touching _images, sizes or captions. Used when the
        /// device manager is reopened.
        /// </summary>
        void DisposeImageOfPictureBox()
        {
            if (pictureBox1.Image != null)
            {
                pictureBox1.Image.Dispose();
                pictureBox1.Image = null;
            }
        }

        /// <summary>
        /// Re-enables the device combo whatever isImageAcquiring holds.
        /// </summary>
        void SetStateOfUI(bool isImageAcquiring)
        {
            devicesComboBox.Enabled = true;
        }

        /// <summary>
        /// Подписывает обработчики событий устройства.
        /// </summary>
        void SubscribeToDeviceEvents(Device device)
        {
            // Each handler attached here is removed by UnsubscribeFromDeviceEvents. AcquireImage
            // unsubscribes the previous device first, so a device picked twice does not fire each
            // handler twice.
            device.ImageAcquiringProgress += new EventHandler<ImageAcquiringProgressEventArgs>(_device_ImageAcquiringProgress);
            device.ImageAcquired += new EventHandler<ImageAcquiredEventArgs>(_device_ImageAcquired);
            device.ScanCanceled += new EventHandler(_device_ScanCanceled);
            device.ScanFailed += new EventHandler<ScanFailedEventArgs>(_device_ScanFailed);
            device.ScanFinished += new EventHandler(_device_ScanFinished);
            device.ScanCompleted += new EventHandler(_device_ScanCompleted);
            device.UserInterfaceClosed += new EventHandler(_device_UserInterfaceClosed);
        }

        /// <summary>
        /// Отписывает обработчики событий устройства.
        /// </summary>
        void UnsubscribeFromDeviceEvents(Device device)
        {
            // Removal works with freshly created delegates, because delegates to the same instance
            // method on the same target compare equal.
            device.ImageAcquiringProgress -= new EventHandler<ImageAcquiringProgressEventArgs>(_device_ImageAcquiringProgress);
            device.ImageAcquired -= new EventHandler<ImageAcquiredEventArgs>(_device_ImageAcquired);
            device.ScanFailed -= new EventHandler<ScanFailedEventArgs>(_device_ScanFailed);
            device.ScanFinished -= new EventHandler(_device_ScanFinished);
            device.ScanCanceled -= new EventHandler(_device_ScanCanceled);
            device.ScanCompleted -= new EventHandler(_device_ScanCompleted);
            device.UserInterfaceClosed -= new EventHandler(_device_UserInterfaceClosed);
        }

        /// <summary>
        /// Вызывается при прогрессе операции отсканирования образа.
        /// </summary>
        void _device_ImageAcquiringProgress(object sender, ImageAcquiringProgressEventArgs e)
        {
            // Progress 100 snaps the bar back to 0, so the next page starts from empty. DoEvents
            // processes pending window messages so the bar repaints during acquisition.
            actionProgressBar.Value1 = e.Progress;
            if (actionProgressBar.Value1 == 100)
                actionProgressBar.Value1 = 0;
            

            Application.DoEvents();
        }


        /// <summary>
        /// Вызывается при удачном отсканировании образа.
        /// </summary>
        void _device_ImageAcquired(object sender, ImageAcquiredEventArgs e)
        {

            try
            {
                //ideskew
                if (DeskewCorrente)
                {
                    // Deskew looks for a white border, with 10 passed as the empty-border
                    // percentage and 10 as the maximum angle. If deskew fails, the page is kept as
                    // it came.
                    int emptyBorderPercentage = 10;
                    int maxAngle = 10;
                    e.Image.Deskew(Vintasoft.Twain.BorderColor.White, emptyBorderPercentage, maxAngle);
                }
            }
            catch (Exception ex)
            {

            }
            // Each page is appended and shown at once as the last page, so the preview follows the
            // scan.
            _images.Add(e.Image);
            SetCurrentImage(_images.Count - 1);
            // Preferences are rewritten on every page, so the last profile and device are stored
            // even if the scan fails later.
            SalvaPreferenzeUtente();
            Application.DoEvents();
        }


        /// <summary>
        /// Вызывается при удачном окончании отсканирования образов из устройства.
        /// </summary>
        void _device_ScanCompleted(object sender, EventArgs e)
        {
            DeviveClose();
        }

        /// <summary>
        /// Shared end-of-scan step for ScanCompleted and for a TwainException in AcquireImage. It
        /// disables the device when it is enabled without its own UI, closes it when opened,
        /// restores the UI, then runs the automatic save.
        /// </summary>
        private void DeviveClose()
        {
            if (_currentDevice.State == DeviceState.Enabled && !_currentDevice.ShowUI)
                _currentDevice.Disable();

            if (_currentDevice.State == DeviceState.Opened)
                _currentDevice.Close();

            if (!_currentDevice.ShowUI)
                SetStateOfUI(false);

            SalvataggioAutomatico();
    }
        /// <summary>
        /// Вызывается при закрытии пользовательского интерфейса устройства.
        /// </summary>
        void _device_UserInterfaceClosed(object sender, EventArgs e)
        {
                // если устройство открыто
                if (_currentDevice.State == DeviceState.Opened)
                {
                    // закрываем устройство
                    _currentDevice.Close();
                }


                // Closing the device's own dialog does not save. Unlike cancel and completion, the
                // pages stay until the user saves or deletes them.
                SetStateOfUI(false);
    }


        /// <summary>
        /// Вызывается при удачном отсканировании образов из устройства.
        /// </summary>
        void _device_ScanFinished(object sender, EventArgs e)
        {
            // Closes without checking the device state, then refreshes the buttons for the new
            // pages.
            _currentDevice.Close();
            UpdateUI();

        }

        /// <summary>
        /// Вызывается при отмене сканирования изображений из устройства.
        /// </summary>
        void _device_ScanCanceled(object sender, EventArgs e)
        {
                // если устройство открыто
                if (_currentDevice.State == DeviceState.Opened)
                {
                    // закрываем устройство
                    _currentDevice.Close();
                }

                // Pages acquired before a cancel remain in _images and go through the automatic
                // save as well.
                SetStateOfUI(false);
                SalvataggioAutomatico();

        }

        /// <summary>
        /// Вызывается при удачном отсканировании образов из устройства.
        /// </summary>
        void device_ScanFinished(object sender, EventArgs e)
        {
            _currentDevice.Close();
            UpdateUI();
        }

        /// <summary>
        /// Вызывается при возникновении ошибки при процессе сканирования образов из устройства.
        /// </summary>
        void _device_ScanFailed(object sender, ScanFailedEventArgs e)
        {
                // если устройство открыто
                if (_currentDevice.State == DeviceState.Opened)
                {
                    // закрываем устройство
                    _currentDevice.Close();
                }

                // Pages received before the failure stay in _images, and no automatic save runs
                // here.
                SetStateOfUI(false);
                ClsException.GestException("Scan failed", enumErrorType.NONBLOCCANTE, "_device_ScanFailed");
        }

        /// <summary>
        /// Вызывается при очистке списка образов.
        /// </summary>
        void _device_AcquiredImages_Cleared(object sender, EventArgs e)
        {
            SetCurrentImage(-1);
        }

        /// <summary>
        /// Вызывается при изменения размеров формы.
        /// </summary>
        private void ImpostaScanner_Resize(object sender, EventArgs e)
        {
            // Refits the picture box to the new panel size in stretch and zoom modes.
            SetImageScrolls();
        }

        /// <summary>
        /// Устанавливает яркость для устройства.
        /// </summary>
        void SetBrightness(int brightness, Device device)
        {
            try
            {
                // A TwainDeviceCapabilityException from the setter is ignored, so acquisition
                // proceeds with the device's own brightness. Other exceptions reach AcquireImage.
                device.Brightness = brightness;
            }
            catch (TwainDeviceCapabilityException)
            {
            }
        }

        /// <summary>
        /// Устанавливает контрастность для устройства.
        /// </summary>
        void SetContrast(int contrast, Device device)
        {
            try
            {
                // Same rule as SetBrightness: a capability error leaves the device's contrast
                // unchanged.
                device.Contrast = contrast;
            }
            catch (TwainDeviceCapabilityException)
            {
            }
        }


        /// <summary>
        /// Reads the settings control and starts an acquisition, hiding the settings panel first so
        /// the preview is visible. Flags stored as "S" become true and any other value false. A
        /// null nullable value throws on .Value and the click ends silently. The button is
        /// re-enabled in finally in every case.
        /// </summary>
        private void btnNuovaScanzione_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {

                if (pnlImpostazioni.Visible)
                    ImpostazioniVisible();

                ClsAcquisizioneValori valori = ucParametriScanner1.GetParametriScanner();

                bool Deskew = (valori.Deskew == "S");
                bool Duplex = (valori.Duplex == "S");
                bool EliminaPagineBianche = (valori.EliminaPagineBianche == "S");

                // Disabled while AcquireImage runs, so a second click cannot start another
                // acquisition on the same device.
                btnNuovaScanzione.Enabled = false;
                AcquireImage(valori.Alimentazione.Value, valori.TipoImmagine.Value, valori.Luminosita.Value, valori.Contrasto.Value, valori.Risoluzione.Value, valori.TipoAcquisizione.Value, valori.FormatoPagina, Deskew, Duplex, EliminaPagineBianche);

                btnNuovaScanzione.Enabled = true;
            }
            catch
            {

            }
            finally
            {
                btnNuovaScanzione.Enabled = true;
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }

        }
        /// <summary>
        /// Replaces the user's preference row: an existing one is deleted, then a new row is
        /// inserted with the selected profile code and the current device's product name. A
        /// SelectedValue that does not parse as an integer stores 0. Any exception, such as from a
        /// null SelectedValue or _currentDevice, is reported as ErroreInserimento.
        /// </summary>
        private void SalvaPreferenzeUtente()
        {
            try
            {
                ClsAcquisizione_PreferenzeUtenti preferenzaUtente = new ClsAcquisizione_PreferenzeUtenti();
                preferenzaUtente = preferenzaUtente.GetByLogin(ClsFramework.Login);
                if (preferenzaUtente != null)
                {
                    preferenzaUtente.Delete();
                }

                preferenzaUtente = new ClsAcquisizione_PreferenzeUtenti();
                preferenzaUtente.Utente = ClsFramework.Login;
                int codiceprofilo = 0;
                Int32.TryParse(cmbProfili.SelectedValue.ToString(), out codiceprofilo);
                preferenzaUtente.LastProfilo = codiceprofilo;
                preferenzaUtente.LastPeriferica = _currentDevice.Info.ProductName;
                preferenzaUtente.Insert();

            }
            catch (Exception error)
            {
                ClsException.GestException(enumErrore.ErroreInserimento, enumErrorType.OPERAZIONE, new string[] { });
            }

        }

      

  

        /// <summary>
        /// Acquisisce immagine da устройства.
        /// </summary>
        void AcquireImage(int Alimentazione, int TipoImmagine, int Luminosita, int Contrasto, int Risoluzione, int TipoAcquisizione,string FormatoPagina, bool Deskew, bool Duplex, bool EliminaPagineBianche)
        {
            // Refreshes the buttons before the device is touched, so they match the pages already
            // held.
            UpdateUI();

            try
            {
                // если выбранное устройство открыто
                if (_currentDevice != null)
                {
                    // Handlers leave the old device before the newly chosen one is subscribed.
                    UnsubscribeFromDeviceEvents(_currentDevice);
                }

                // The device is looked up again by the product name shown in the combo. A name no
                // longer present shows a message and aborts before anything is opened. With no
                // selection the call throws an exception that is not a TwainException, so it
                // reaches the click handler.
                string deviceName = devicesComboBox.SelectedItem.Text;
                Device device = _deviceManager.Devices.Find(deviceName);
                if (device == null)
                {
                    MessageBox.Show(string.Format("Device '{0}' is not found.", deviceName), "TWAIN device", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    return;
                }

                _currentDevice = device;

                SubscribeToDeviceEvents(_currentDevice);

                // если устройство открыто
                if (_currentDevice.State != DeviceState.Closed)
                    _currentDevice.Close();

                //Ideskew
                DeskewCorrente = Deskew;
                // Settings needed later by ImageAcquired and Salva are kept in fields, because
                // those run from device events and save commands that do not receive these
                // parameters.
                EliminaPagineBiancheCorrente = EliminaPagineBianche;

                TipoAcquisizioneCorrente = TipoAcquisizione;

        
                // These are set before Open: no driver dialog, non-modal, no progress indicators,
                // the device stays enabled after a transfer, and images arrive by native transfer.
                device.ShowUI = false;
                    device.ModalUI = false;
              
                device.ShowIndicators = false;

                device.DisableAfterAcquire = false;

               
                device.TransferMode = TransferMode.Native;

                try
                {
                    // A TwainException on Open shows its message and returns without DeviveClose,
                    // so no automatic save runs.
                    device.Open();
                }
                catch (TwainException ex)
                {
                    MessageBox.Show(ex.Message, "TWAIN device", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    return;
                }



                // The page size is set only when the device lists the IUndefinedImageSize
                // capability, using GetPageSize on the stored code.
                if (_currentDevice.Capabilities.Find(DeviceCapabilityId.IUndefinedImageSize) != null)
            {
                    device.PageSize = GetPageSize(FormatoPagina);
                }

                // XferCount -1 asks for all available pages rather than a fixed count.
                _currentDevice.XferCount = -1;


                try
                {
                    // The feeder starts disabled, which keeps the flatbed, and any exception from
                    // this is ignored.
                    device.DocumentFeeder.Enabled = false;
                }
                catch
                {
                   
                }

                // Alimentazione 0 selects the feeder, provided the device has one; any other value
                // keeps the flatbed. Duplex is turned on only when it is requested and DuplexMode
                // is not Unidirectional.
                if (Alimentazione == 0 && device.HasFeeder)
                {
                    device.XferCount = -1;
                    device.DocumentFeeder.Enabled = true;
                    if (Duplex)
                    {
                        if (device.DocumentFeeder.DuplexMode != DuplexMode.Unidirectional)
                        {
                            device.DocumentFeeder.DuplexEnabled = true;
                        }
                    }

                    // An empty feeder is reported as AlimentatoreVuoto, and the acquisition stops
                    // before Acquire.
                    if (!device.DocumentFeeder.Loaded)
                    {
                        ClsException.GestException(enumErrore.AlimentatoreVuoto, enumErrorType.OPERAZIONE, new string[] { });
                        return;
                    }

                }
                // Contrast is set before brightness; both helpers ignore capability errors.
                SetContrast(Contrasto, device);
                SetBrightness(Luminosita, device);
                try
                {
                    // The same value is used for horizontal and vertical resolution. Any failure
                    // is ignored and the device keeps its current resolution.
                    device.Resolution = new Resolution(Risoluzione, Risoluzione);
                }
                catch (Exception ex)
                {

                }

                // устанавливаем формат получаемого образа
                if (TipoImmagine == 0)
                     device.PixelType = PixelType.RGB;
                // Besides 0 for colour: 1 selects grey and 2 black and white. Any other value
                // leaves the pixel type the device already has.
                if (TipoImmagine == 1)
                    device.PixelType = PixelType.Gray;
                if (TipoImmagine == 2)
                    device.PixelType = PixelType.BW;

                    // начинаем отсканирование образа
                device.Acquire();

                

            }
            catch (TwainException ex)
            {
                // A TwainException in the steps above is reported, and the device is wound down
                // through DeviveClose, which also runs the automatic save for pages already held.
                ClsException.GestException(ex.ToString(), enumErrorType.NONBLOCCANTE, "AcquireImage");
                DeviveClose();
            }
        }

        /// <summary>
        /// Maps a stored page-format code to a PageSize. Matching is exact and case-sensitive, so
        /// "a4", null or an unlisted code such as "JISB5" falls to the default A4. "ISOB3", "ISOB4"
        /// and "ISOB6" return the same B3, B4 and B6 entries as "B3", "B4" and "B6".
        /// </summary>
        private PageSize GetPageSize(string FormatoPagina)
         {
            switch (FormatoPagina)
            {
                case "A1":
                    return PageSize.A1;
                case "A2":
                    return PageSize.A2;
                case "A3":
                    return PageSize.A3;
                case "A4":
                    return PageSize.A4;
                case "A5":
                    return PageSize.A5;
                case "A6":
                    return PageSize.A6;
                case "A0":
                    return PageSize.A0;
                case "A0x2":
                    return PageSize.A0x2;
                case "A0x4":
                    return PageSize.A0x4;
                case "A10":
                    return PageSize.A10;
                case "A7":
                    return PageSize.A7;

                case "A8":
                    return PageSize.A8;

                case "A9":
                    return PageSize.A9;

                case "B3":
                    return PageSize.B3;

                case "B4":
                    return PageSize.B4;
                case "B5":
                    return PageSize.B5;

                case "B6":
                    return PageSize.B6;
                case "BUSINESSCARD":
                    return PageSize.BusinessCard;

                case "C0":
                    return PageSize.C0;

                case "C1":
                    return PageSize.C1;

                case "C10":
                    return PageSize.C10;

                case "C2":
                    return PageSize.C2;

                case "C3":
                    return PageSize.C3;

                case "C4":
                    return PageSize.C4;

                case "C5":
                    return PageSize.C5;

                case "C6":
                    return PageSize.C6;

                case "C7":
                    return PageSize.C7;

                case "C8":
                    return PageSize.C8;

                case "C9":
                    return PageSize.C9;

                case "ISOB0":
                    return PageSize.ISOB0;

                case "ISOB1":
                    return PageSize.ISOB1;

                case "ISOB2":
                    return PageSize.ISOB2;

                case "ISOB3":
                    return PageSize.B3;

                case "ISOB4":
                    return PageSize.B4;

                case "ISOB5":
                    return PageSize.ISOB5;

                case "ISOB6":
                    return PageSize.B6;

                case "ISOB7":
                    return PageSize.ISOB7;

                case "ISOB8":
                    return PageSize.ISOB8;

                case "ISOB9":
                    return PageSize.ISOB9;

                case "JISB0":
                    return PageSize.JISB0;

                case "JISB1":
                    return PageSize.JISB1;

                case "JISB10":
                    return PageSize.JISB10;

                case "JISB2":
                    return PageSize.JISB2;

                case "JISB3":
                    return PageSize.JISB3;

                case "JISB4":
                    return PageSize.JISB4;

                case "JISB6":
                    return PageSize.JISB6;

                case "JISB7":
                    return PageSize.JISB7;

                case "JISB8":
                    return PageSize.JISB8;

                case "JISB9":
                    return PageSize.JISB9;

                case "USEXECUTIVE":
                    return PageSize.USEXECUTIVE;

                case "USLEDGER":
                    return PageSize.USLEDGER;

                case "USLEGAL":
                    return PageSize.USLEGAL;

                case "USLETTER":
                    return PageSize.USLETTER;

                case "USSTATEMENT":
                    return PageSize.USSTATEMENT;

                default:
                    return PageSize.A4;
            }

           
        }

        /// <summary>
        /// On success, discards all pages and closes the form. A cancelled dialog or a failed write
        /// returns early and keeps both the pages and the form open.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                if (!Salva())
                    return;
              
                EliminaImmagini();
                Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.NONBLOCCANTE, "btnSalva_Click");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        /// <summary>
        /// Writes one file holding every page when TipoAcquisizioneCorrente is 1 or only one page
        /// exists, otherwise one PDF per page. With PathFileScanner empty the user picks a file or
        /// folder. Otherwise each name is the folder + "\\" + the current time as "yyyyMMddhhmmss"
        /// + "_" + a suffix + ".pdf". The single file uses suffix 1. A series uses the zero-based
        /// page index, so three pages give ..._0.pdf, ..._1.pdf and ..._2.pdf.
        /// False when the user cancels the dialog or a file is not written: the pages stay.
        /// </summary>
        private bool Salva()
        {
            // Names of the written files, handed to ImmagineSalvata subscribers in writing order.
            List<string> elenco_files = new List<string>();

            string filename = "";
            string val = "";

            // если сохраняется только один файл
            if ((TipoAcquisizioneCorrente == 1) || (_images.Count == 1))
            {
                if (PathFileScanner == string.Empty)
                {
                    saveFileDialog1.FileName = "";
                    if (saveFileDialog1.ShowDialog() != DialogResult.OK)
                    {
                        return false;
                    }
                    filename = saveFileDialog1.FileName;
                }
                else
                {
                    // hh is the 12-hour hour, so 14:05:09 is written as 020509 in the time part. A
                    // single file saved into the folder takes the suffix _1.
                    filename = PathFileScanner+"\\"+DateTime.Now.ToString("yyyyMMddhhmmss")+"_"+"1.pdf";
                }

                this.Cursor = Cursors.WaitCursor;
                // сохраняем файл
                if (!Salva(filename, true))
                    return false;
                elenco_files.Add(filename);
            }
            else
            {// сохраняем серию файлов
                if (PathFileScanner == string.Empty)
                {
                    FolderBrowserDialog fbd = new FolderBrowserDialog();
                    if (fbd.ShowDialog() == DialogResult.OK)
                    {
                        // The chosen folder is stored in PathFileScanner, so later saves from this
                        // form use it without asking.
                        PathFileScanner = fbd.SelectedPath;
                    
                    }
                    else
                        return false;
                }

                if (PathFileScanner != string.Empty)
                {
                    for (int i = 0; i < _images.Count; ++i)
                    {   // сохраняем в  файл
                        // Salva(filename, false) writes the page at _imageIndex, so the loop moves
                        // _imageIndex to each page in turn. It is left at the last page, while the
                        // preview is not redrawn.
                        _imageIndex = i;
                        // The timestamp is taken again for each page. A failed page stops the
                        // loop: files already written stay on disk and the event is not raised.
                        filename = PathFileScanner + "\\" + DateTime.Now.ToString("yyyyMMddhhmmss") + "_" + i.ToString() + ".pdf";
                        if (!Salva(filename, false))
                            return false;
                        elenco_files.Add(filename);

                    }
                }

            }
            val = "";

            // The confirmation message is shown unless the parameter holds "N" in any case; an
            // empty or missing value shows it.
            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.SCANNER_MESSAGGIO_CONFERMA_ARCHIVIAZIONE, ClsFramework.CodiceDitta, ClsFramework.Login, out val);
            bool mostraMessaggio = true;
            if (!string.IsNullOrEmpty(val) && val.ToString().ToUpper() == "N")
            {
                mostraMessaggio = false;
            }

            if (mostraMessaggio)
            {
                ClsException.GestException(enumErrore.AcquisizioneSalvata, enumErrorType.OPERAZIONE, new string[] { });
            }

            Application.DoEvents();

            // Raised with a new object as sender; subscribers get the file list through
            // ScannerEventArgs.
            if (ImmagineSalvata != null)
            {
                ScannerEventArgs newevent = new ScannerEventArgs(elenco_files);
                ImmagineSalvata(new object(), newevent);
            }
            return true;
        }

        /// <summary>
        /// Runs only when at least one page exists and the setting is "S" in any case; it then
        /// saves every page and, once saved, discards them. It is reached from DeviveClose and from
        /// _device_ScanCanceled, so pages acquired before a cancel are saved as well.
        /// </summary>
        private void SalvataggioAutomatico()
        {
            string val = "";
            // A failed save leaves the pages in place.
            if (_images.Count > 0)
            { 
                ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.SALVATAGGIO_AUTOMATICO_DOPO_SCANNERIZZAZIONE, ClsFramework.CodiceDitta, ClsFramework.Login, out val);
                if (!string.IsNullOrEmpty(val) && val.ToString().ToUpper() == "S")
                {
                    if (Salva())
                        EliminaImmagini();
                }
            }
        }
        #endregion

        /// <summary>
        /// With saveAllImages every page in _images is written to the same file name, first page
        /// first. Otherwise only the page at _imageIndex is written, so callers must set
        /// _imageIndex beforehand. Any exception is reported as ErroreSalvataggio and not rethrown,
        /// and false is returned. The cursor is reset in both cases.
        /// </summary>
        private bool Salva(string filename, bool saveAllImages)
        {
            try
            {
                if (saveAllImages)
                {
                    // сохраняем все образы
                    _images[0].Save(filename);
                    // Each further page is saved under the same file name after the first. An
                    // empty _images throws on the first access, which ends as false.
                    for (int i = 1; i < _images.Count; ++i)
                    {
                        _images[i].Save(filename);
                    }
                }
                else
                {
                    // сохраняем только выделенный образ
                    _images[_imageIndex].Save(filename);
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(enumErrore.ErroreSalvataggio, enumErrorType.NONBLOCCANTE, new string[] { ex.ToString() });
                return false;
             }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        #region EventHandling



        /// <summary>
        /// Moves back one page; UpdateUI enables this button when _imageIndex is above 0. Any
        /// exception is swallowed.
        /// </summary>
        private void previousImageButton_Click(object sender, EventArgs e)
        {
            try
            {
                SetCurrentImage(_imageIndex - 1);
                SetStateOfImageProcessingButtons();
            }
            catch (Exception ex)
            {

            }


        }

        /// <summary>
        /// Jumps to the first page; any exception is swallowed.
        /// </summary>
        private void primoImageButton_Click(object sender, EventArgs e)
        {
            try
            {
                SetCurrentImage(0);
                SetStateOfImageProcessingButtons();
            }
            catch (Exception ex)
            {

            }

        }

        /// <summary>
        /// Moves forward one page; UpdateUI disables this button on the last page.
        /// </summary>
        private void btnNextDocumento_Click(object sender, EventArgs e)
        {
            try
            {
                SetCurrentImage(_imageIndex + 1);
                SetStateOfImageProcessingButtons();
            }
            catch (Exception ex)
            {

            }
        }

        /// <summary>
        /// Shows the last page. With no pages, Count - 1 is -1 and the preview shows "No images".
        /// </summary>
        private void btnUltimoDocumento_Click(object sender, EventArgs e)
        {
            try
            {
                SetCurrentImage(_images.Count - 1);
                SetStateOfImageProcessingButtons();
            }
            catch (Exception ex)
            {

            }
        }

        /// <summary>
        /// Disposes and removes the current page, then shows a neighbour. With three pages,
        /// deleting index 2 leaves Count 2, and 2 &gt;= 1 moves to index 1. Deleting index 0 keeps
        /// index 0, now the former second page. Deleting the only page gives 0 &gt;= -1, so the
        /// index becomes -1 and "No images" is shown.
        /// </summary>
        private void btnEliminaFileCorrente_Click(object sender, EventArgs e)
        {
            _images[_imageIndex].Dispose();
            _images.RemoveAt(_imageIndex);
            if (_imageIndex >= _images.Count - 1)
                _imageIndex = _images.Count - 1;

            SetCurrentImage(_imageIndex);
        }

        private void btnEliminaTutti_Click(object sender, EventArgs e)
        {
            EliminaImmagini();
        }

        /// <summary>
        /// Disposes every page, then resets the preview directly rather than relying on the Cleared
        /// handler; errors are swallowed. btnSalva_Click and SalvataggioAutomatico call it after a
        /// successful save.
        /// </summary>
        private void EliminaImmagini()
        {
            try
            {
                _images.ClearAndDisposeItems();
                _imageIndex = -1;
                SetCurrentImage(_imageIndex);
            }
            catch
            {

            }
        }

        /// <summary>
        /// Refits the preview for the new stretch setting.
        /// </summary>
        private void stretchImageCheckBox_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            SetImageScrolls();
        }


        #endregion

        private void Impostazioni_Click(object sender, EventArgs e)
        {
            ImpostazioniVisible();
        }

        /// <summary>
        /// Swaps the settings panel and the preview, which share the fill area. btnSalvaProfilo
        /// starts disabled in the designer and each call inverts it, so it is enabled while
        /// settings are shown.
        /// </summary>
        private void ImpostazioniVisible()
        {
            pnlImpostazioni.Visible = !pnlImpostazioni.Visible;
            pictureBoxPanel.Visible = !pnlImpostazioni.Visible;
            btnSalvaProfilo.Enabled = !btnSalvaProfilo.Enabled;
            
            // When the tooltip equals MSG_MENU_IMP the item switches to MSG_MENU_SCANNER,
            // otherwise back to MSG_MENU_IMP. Once the tooltip holds one of them, consecutive
            // calls alternate.
            if (Impostazioni.ToolTipText == MSG_MENU_IMP)
            {
                Impostazioni.Text = MSG_MENU_SCANNER;
                Impostazioni.ToolTipText = MSG_MENU_SCANNER;
            }
            else
            {
                Impostazioni.Text = MSG_MENU_IMP;
                Impostazioni.ToolTipText = MSG_MENU_IMP;
            }
        }

        /// <summary>
        /// Loads the selected profile into the settings control. SelectedValue is the Int32 code
        /// when the value member resolves, otherwise the profile object itself, whose Codice is
        /// used. A null SelectedValue does nothing.
        /// </summary>
        private void cmbProfili_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (cmbProfili.SelectedValue == null) return;
            object sel=cmbProfili.SelectedValue ;
            int Codice = 0;
            if(sel.GetType().Name== "Int32")
            {
                Codice = Convert.ToInt32(sel);
            }
            else 
            {
                Codice=((ClsAcquisizione_Profili)cmbProfili.SelectedValue).Codice;
            }
            ucParametriScanner1.SetParametriScannerProfili(Codice);

        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Saves and closes, but unlike btnSalva_Click it keeps the pages in _images until
        /// FormClosed disposes them.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            if (Salva())
                Close();
        }

        private void radchkDimensioniReali_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            SetImageScrolls();
        }

        /// <summary>
        /// Creates or updates a profile from the values in the settings control. Convert.ToInt32
        /// turns a null SelectedValue into 0. A code above 0 updates that profile's description and
        /// loads its current and default value rows. A code of 0 or less inserts a new profile
        /// named by the combo text, which must not be blank.
        /// </summary>
        private void btnSalvaProfilo_Click(object sender, EventArgs e)
        {
            ClsAcquisizioneValori valoriInseriti = ucParametriScanner1.GetParametriScanner();

            ClsAcquisizioneValoriCorrenti valoricorrenti = new ClsAcquisizioneValoriCorrenti();

            ClsAcquisizioneValoriDefault valoriDefault = new ClsAcquisizioneValoriDefault();
                
            int codiceProfilo;
            codiceProfilo = Convert.ToInt32(cmbProfili.SelectedValue);
            if (codiceProfilo > 0)
            {
                ClsAcquisizione_Profili profilo = new ClsAcquisizione_Profili();
                profilo = profilo.GetByPK(codiceProfilo, ClsFramework.Login);
                if (profilo != null)
                {
                    profilo.Descrizione = cmbProfili.Text;
                    profilo.Update();

                    valoricorrenti = valoricorrenti.GetByPK(codiceProfilo, ClsFramework.Login);
                    valoriDefault = valoriDefault.GetByPK(codiceProfilo, ClsFramework.Login);
                }
            }
            else
            {// проверка на пустоту
                if (string.IsNullOrEmpty(cmbProfili.Text.Trim()))
                {
                    ClsException.GestException("Inserire la descrizione del profilo", enumErrorType.NONBLOCCANTE, "btnSalvaProfilo_Click");
                    return;
                }
                ClsAcquisizione_Profili profilo = new ClsAcquisizione_Profili();
                profilo.Descrizione = cmbProfili.Text;
                profilo.Utente = ClsFramework.Login;
                // Insert supplies the new code used for the value rows and for the reselection
                // below.
                codiceProfilo = profilo.Insert();

                valoricorrenti = null;
                valoriDefault = null;
            }

            // Rows missing for an existing profile, and both rows of a new one, are created here.
            // The code is cast to short, so codes above 32767 wrap to negative values.
            if (valoricorrenti == null)
            {
                valoricorrenti = new ClsAcquisizioneValoriCorrenti();
                valoricorrenti.CodiceProfilo = (short)codiceProfilo;
            }
            if (valoriDefault == null)
            {
                valoriDefault = new ClsAcquisizioneValoriDefault();
                valoriDefault.CodiceProfilo = (short)codiceProfilo;
            }

            ReadValori(valoriInseriti, valoricorrenti, valoriDefault);

            // Both rows are written through Update, for new and existing profiles alike.
            valoricorrenti.Update();
            valoriDefault.Update();


            // Reloads and rebinds so a new profile or a changed description appears, then
            // reselects the profile by code.
            LoadProfili();
            
            try
            {
                cmbProfili.DataSource = ElencoProfili;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.NONBLOCCANTE, "btnSalvaProfilo_Click");
            }

            cmbProfili.SelectedValue = codiceProfilo;
            ClsException.GestException(enumErrore.ProfiloSalvato, enumErrorType.OPERAZIONE, new string[] { });
        }

        /// <summary>
        /// Copies the same ten acquisition settings into both the current and the default rows, and
        /// stamps both with the logged-in user. After a profile save the two rows hold identical
        /// values.
        /// </summary>
        private static void ReadValori(ClsAcquisizioneValori valoriInseriti, ClsAcquisizioneValoriCorrenti valoricorrenti, ClsAcquisizioneValoriDefault valoriDefault)
        {
            valoricorrenti.Alimentazione = valoriInseriti.Alimentazione;
            valoricorrenti.Contrasto = valoriInseriti.Contrasto;
            valoricorrenti.Deskew = valoriInseriti.Deskew;
            valoricorrenti.Duplex = valoriInseriti.Duplex;
            valoricorrenti.EliminaPagineBianche = valoriInseriti.EliminaPagineBianche;
            valoricorrenti.FormatoPagina = valoriInseriti.FormatoPagina;
            valoricorrenti.Luminosita = valoriInseriti.Luminosita;
            valoricorrenti.Risoluzione = valoriInseriti.Risoluzione;
            valoricorrenti.TipoAcquisizione = valoriInseriti.TipoAcquisizione;
            valoricorrenti.TipoImmagine = valoriInseriti.TipoImmagine;
            valoricorrenti.Utente = ClsFramework.Login;

            valoriDefault.Alimentazione = valoriInseriti.Alimentazione;
            valoriDefault.Contrasto = valoriInseriti.Contrasto;
            valoriDefault.Deskew = valoriInseriti.Deskew;
            valoriDefault.Duplex = valoriInseriti.Duplex;
            valoriDefault.EliminaPagineBianche = valoriInseriti.EliminaPagineBianche;
            valoriDefault.FormatoPagina = valoriInseriti.FormatoPagina;
            valoriDefault.Luminosita = valoriInseriti.Luminosita;
            valoriDefault.Risoluzione = valoriInseriti.Risoluzione;
            valoriDefault.TipoAcquisizione = valoriInseriti.TipoAcquisizione;
            valoriDefault.TipoImmagine = valoriInseriti.TipoImmagine;
            valoriDefault.Utente = ClsFramework.Login;
        }

        /// <summary>
        /// Вызывается при изменении состояния переключателя использования расширенной версии TWAIN 2.x.
        /// </summary>
        private void Twain2CompatibleCheckBox_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
          {
            // Closes the open device and the manager, applies the new checkbox value, then reopens
            // through openDeviceManager, which repopulates the device list. OpenDevice reads the
            // checkbox again and may still fall back to the other version.
            CloseDeviceAndDeviceManager();

            _deviceManager.IsTwain2Compatible = twain2CompatibleCheckBox.Checked;

            openDeviceManager();
        }

        /// <summary>
        /// Closes the current device if it is not closed, then the manager unless it was never
        /// initialized. Subscriptions and _currentDevice are left as they are.
        /// </summary>
        private void CloseDeviceAndDeviceManager()
        {
            if (_currentDevice != null)
            {
                // закрываем устройство, если оно открыто
                if (_currentDevice.State != DeviceState.Closed)
                    _currentDevice.Close();
            }
            // закрываем менеджер устройств
            if (_deviceManager.State != DeviceManagerState.NotInitialized)
                _deviceManager.Close();
        }

        /// <summary>
        /// Возвращает код страны и код языка для OS пользователя.
        /// </summary>
        /// <param name="country">Код страны.</param>
        /// <param name="language">Код языка.</param>
        void GetCountryAndLanguage(out CountryCode country, out LanguageType language)
        {
            country = CountryCode.UnitedStates;
            language = LanguageType.English;

            // Uses the parent culture's tag, so "it-IT" gives "it" and maps to Italy and Italian.
            // A tag not listed keeps United States and English.
            switch (System.Globalization.CultureInfo.CurrentUICulture.Parent.IetfLanguageTag)
            {
                case "de":
                    country = CountryCode.Germany;
                    language = LanguageType.German;
                    break;
                case "es":
                    country = CountryCode.Spain;
                    language = LanguageType.Spanish;
                    break;
                case "fr":
                    country = CountryCode.France;
                    language = LanguageType.French;
                    break;
                case "it":
                    country = CountryCode.Italy;
                    language = LanguageType.Italian;
                    break;
                case "pt":
                    country = CountryCode.Portugal;
                    language = LanguageType.Portuguese;
                    break;
                case "ru":
                    country = CountryCode.Russia;
                    language = LanguageType.Russian;
                    break;
            }
        }

        /// <summary>
        /// Вызывается при закрытии формы.
        /// </summary>
        private void ImpostaScanner_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Closing order: detach the handlers, close and forget the device, close and dispose
            // the manager, then dispose every page still held, including unsaved ones.
            if (_currentDevice != null)
            {
                UnsubscribeFromDeviceEvents(_currentDevice);

                // если устройство открыто
                _currentDevice.Close();
                _currentDevice = null;
            }
            // закрываем менеджер устройств
            _deviceManager.Close();
            _deviceManager.Dispose();

            // очищаем список изображений и освобождаем ресурсы, занятые под изображения
            _images.ClearAndDisposeItems();
        }

        /// <summary>
        /// Libera le risorse utilizzate.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Designer

        /// <summary>
        /// Builds the form's controls: the top menu with acquire, save, tools and close; the input
        /// panel with device and profile lists, navigation buttons and view checkboxes; the page
        /// caption; and two fill panels for the preview and the hidden settings. saveFileDialog1's
        /// FilterIndex is one-based, so 3 preselects JPEG image. InitializeDesignComponent later
        /// replaces these captions.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ImpostaScanner));
            this.btnNuovaScanzione = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaFileCorrente = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaTutti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.Impostazioni = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSalvaProfilo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            this.imageInfoLabel = new Telerik.WinControls.UI.RadLabel();
            this.pictureBoxPanel = new Telerik.WinControls.UI.RadPanel();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.twain2CompatibleCheckBox = new Lanveren.BusinessObject.Utilities.VELTADEX_RadCheckBox();
            this.stretchImageCheckBox = new Lanveren.BusinessObject.Utilities.VELTADEX_RadCheckBox();
            this.radchkDimensioniReali = new Lanveren.BusinessObject.Utilities.VELTADEX_RadCheckBox();
            this.btnUltimoDocumento = new Telerik.WinControls.UI.RadButton();
            this.nextImageButton = new Telerik.WinControls.UI.RadButton();
            this.previousImageButton = new Telerik.WinControls.UI.RadButton();
            this.primoImageButton = new Telerik.WinControls.UI.RadButton();
            this.actionProgressBar = new Telerik.WinControls.UI.RadProgressBar();
            this.cmbProfili = new Telerik.WinControls.UI.RadDropDownList();
            this.devicesComboBox = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.pnlInput = new Telerik.WinControls.UI.RadPanel();
            this.pnlImpostazioni = new Telerik.WinControls.UI.RadPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.imageInfoLabel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBoxPanel)).BeginInit();
            this.pictureBoxPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.twain2CompatibleCheckBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.stretchImageCheckBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radchkDimensioniReali)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnUltimoDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nextImageButton)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.previousImageButton)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.primoImageButton)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.actionProgressBar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProfili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.devicesComboBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlInput)).BeginInit();
            this.pnlInput.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlImpostazioni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // btnNuovaScanzione
            // 
            this.btnNuovaScanzione.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovaScanzione.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaScanzione.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaScanzione.Image")));
            this.btnNuovaScanzione.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovaScanzione.Name = "btnNuovaScanzione";
            this.btnNuovaScanzione.Tag = "Acquisisci";
            this.btnNuovaScanzione.Text = "Acquisisci";
            this.btnNuovaScanzione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovaScanzione.ToolTipText = "Acquisisci";
            this.btnNuovaScanzione.Click += new System.EventHandler(this.btnNuovaScanzione_Click);
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnEliminaFileCorrente
            // 
            this.btnEliminaFileCorrente.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaFileCorrente.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaFileCorrente.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaFileCorrente.Image")));
            this.btnEliminaFileCorrente.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaFileCorrente.Name = "btnEliminaFileCorrente";
            this.btnEliminaFileCorrente.Tag = "Elimina file corrente";
            this.btnEliminaFileCorrente.Text = "Elimina file corrente";
            this.btnEliminaFileCorrente.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEliminaFileCorrente.ToolTipText = "Elimina file corrente";
            this.btnEliminaFileCorrente.Click += new System.EventHandler(this.btnEliminaFileCorrente_Click);
            // 
            // btnEliminaTutti
            // 
            this.btnEliminaTutti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaTutti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaTutti.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaTutti.Image")));
            this.btnEliminaTutti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaTutti.Name = "btnEliminaTutti";
            this.btnEliminaTutti.Tag = "Elimina tutti i files";
            this.btnEliminaTutti.Text = "Elimina tutti i files";
            this.btnEliminaTutti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEliminaTutti.ToolTipText = "Elimina tutti i files";
            this.btnEliminaTutti.Click += new System.EventHandler(this.btnEliminaTutti_Click);
            // 
            // Impostazioni
            // 
            this.Impostazioni.BorderHighlightColor = System.Drawing.Color.White;
            this.Impostazioni.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.Impostazioni.Image = null;
            this.Impostazioni.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.Impostazioni.Name = "Impostazioni";
            this.Impostazioni.Tag = "Impostazioni";
            this.Impostazioni.Text = "Impostazioni";
            this.Impostazioni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.Impostazioni.ToolTipText = "Impostazioni";
            this.Impostazioni.Click += new System.EventHandler(this.Impostazioni_Click);
            // 
            // btnSalvaProfilo
            // 
            this.btnSalvaProfilo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaProfilo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaProfilo.Enabled = false;
            this.btnSalvaProfilo.Image = null;
            this.btnSalvaProfilo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaProfilo.Name = "btnSalvaProfilo";
            this.btnSalvaProfilo.Text = "Salva il profilo";
            this.btnSalvaProfilo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSalvaProfilo.ToolTipText = "Salva il profilo";
            this.btnSalvaProfilo.Click += new System.EventHandler(this.btnSalvaProfilo_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnEliminaFileCorrente,
            this.btnEliminaTutti,
            this.radMenuSeparatorItem2,
            this.btnSalvaProfilo,
            this.radMenuSeparatorItem1,
            this.Impostazioni});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // saveFileDialog1
            // 
            this.saveFileDialog1.FileName = "doc1";
            this.saveFileDialog1.Filter = "BMP image|*.bmp|GIF image|*.gif|JPEG image|*.jpg|PNG image|*.png|TIFF image|*.tif|PDF document|*.pdf";
            this.saveFileDialog1.FilterIndex = 3;
            // 
            // imageInfoLabel
            // 
            this.imageInfoLabel.AutoSize = false;
            this.imageInfoLabel.Dock = System.Windows.Forms.DockStyle.Top;
            this.imageInfoLabel.Location = new System.Drawing.Point(0, 161);
            this.imageInfoLabel.Name = "imageInfoLabel";
            this.imageInfoLabel.Size = new System.Drawing.Size(692, 33);
            this.imageInfoLabel.TabIndex = 95;
            this.imageInfoLabel.Text = "Nessuna immagine";
            this.imageInfoLabel.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pictureBoxPanel
            // 
            this.pictureBoxPanel.Controls.Add(this.pictureBox1);
            this.pictureBoxPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pictureBoxPanel.Location = new System.Drawing.Point(0, 194);
            this.pictureBoxPanel.Name = "pictureBoxPanel";
            this.pictureBoxPanel.Size = new System.Drawing.Size(692, 373);
            this.pictureBoxPanel.TabIndex = 0;
            // 
            // pictureBox1
            // 
            this.pictureBox1.BackColor = System.Drawing.Color.White;
            this.pictureBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pictureBox1.Location = new System.Drawing.Point(0, 0);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(692, 373);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pictureBox1.TabIndex = 2;
            this.pictureBox1.TabStop = false;
            // 
            // twain2CompatibleCheckBox
            // 
            this.twain2CompatibleCheckBox.BackColor = System.Drawing.Color.Transparent;
            this.twain2CompatibleCheckBox.Location = new System.Drawing.Point(511, 12);
            this.twain2CompatibleCheckBox.Name = "twain2CompatibleCheckBox";
            this.twain2CompatibleCheckBox.Size = new System.Drawing.Size(149, 18);
            this.twain2CompatibleCheckBox.TabIndex = 110;
            this.twain2CompatibleCheckBox.Text = "TWAIN 2.0 compatibile";
            this.twain2CompatibleCheckBox.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.Twain2CompatibleCheckBox_ToggleStateChanged);
            // 
            // stretchImageCheckBox
            // 
            this.stretchImageCheckBox.BackColor = System.Drawing.Color.Transparent;
            this.stretchImageCheckBox.Location = new System.Drawing.Point(511, 36);
            this.stretchImageCheckBox.Name = "stretchImageCheckBox";
            this.stretchImageCheckBox.Size = new System.Drawing.Size(120, 18);
            this.stretchImageCheckBox.TabIndex = 19;
            this.stretchImageCheckBox.Text = "Stretch immagine";
            this.stretchImageCheckBox.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.stretchImageCheckBox_ToggleStateChanged);
            // 
            // radchkDimensioniReali
            // 
            this.radchkDimensioniReali.BackColor = System.Drawing.Color.Transparent;
            this.radchkDimensioniReali.Location = new System.Drawing.Point(511, 60);
            this.radchkDimensioniReali.Name = "radchkDimensioniReali";
            this.radchkDimensioniReali.Size = new System.Drawing.Size(111, 18);
            this.radchkDimensioniReali.TabIndex = 109;
            this.radchkDimensioniReali.Text = "Dimensioni reali";
            this.radchkDimensioniReali.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.radchkDimensioniReali_ToggleStateChanged);
            // 
            // btnUltimoDocumento
            // 
            this.btnUltimoDocumento.BackColor = System.Drawing.Color.Transparent;
            this.btnUltimoDocumento.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.btnUltimoDocumento.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnUltimoDocumento.ForeColor = System.Drawing.Color.FromArgb(17, 17, 17);
            this.btnUltimoDocumento.Image = ((System.Drawing.Image)(resources.GetObject("btnUltimoDocumento.Image")));
            this.btnUltimoDocumento.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnUltimoDocumento.Location = new System.Drawing.Point(96, 70);
            this.btnUltimoDocumento.Name = "btnUltimoDocumento";
            this.btnUltimoDocumento.Size = new System.Drawing.Size(28, 28);
            this.btnUltimoDocumento.TabIndex = 107;
            this.btnUltimoDocumento.Text = "Vai all'ultima pagina";
            this.btnUltimoDocumento.Click += new System.EventHandler(this.btnUltimoDocumento_Click);
            // 
            // nextImageButton
            // 
            this.nextImageButton.BackColor = System.Drawing.Color.Transparent;
            this.nextImageButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.nextImageButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.nextImageButton.ForeColor = System.Drawing.Color.FromArgb(17, 17, 17);
            this.nextImageButton.Image = ((System.Drawing.Image)(resources.GetObject("nextImageButton.Image")));
            this.nextImageButton.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.nextImageButton.Location = new System.Drawing.Point(68, 70);
            this.nextImageButton.Name = "nextImageButton";
            this.nextImageButton.Size = new System.Drawing.Size(28, 28);
            this.nextImageButton.TabIndex = 108;
            this.nextImageButton.Text = "Vai alla prossima pagina";
            this.nextImageButton.Click += new System.EventHandler(this.btnNextDocumento_Click);
            // 
            // previousImageButton
            // 
            this.previousImageButton.BackColor = System.Drawing.Color.Transparent;
            this.previousImageButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.previousImageButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.previousImageButton.ForeColor = System.Drawing.Color.FromArgb(17, 17, 17);
            this.previousImageButton.Image = ((System.Drawing.Image)(resources.GetObject("previousImageButton.Image")));
            this.previousImageButton.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.previousImageButton.Location = new System.Drawing.Point(40, 70);
            this.previousImageButton.Name = "previousImageButton";
            this.previousImageButton.Size = new System.Drawing.Size(28, 28);
            this.previousImageButton.TabIndex = 105;
            this.previousImageButton.Text = "Vai a pagina precedente";
            this.previousImageButton.Click += new System.EventHandler(this.previousImageButton_Click);
            // 
            // primoImageButton
            // 
            this.primoImageButton.BackColor = System.Drawing.Color.Transparent;
            this.primoImageButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.primoImageButton.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.primoImageButton.Image = ((System.Drawing.Image)(resources.GetObject("primoImageButton.Image")));
            this.primoImageButton.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.primoImageButton.Location = new System.Drawing.Point(12, 70);
            this.primoImageButton.Name = "primoImageButton";
            this.primoImageButton.Size = new System.Drawing.Size(28, 28);
            this.primoImageButton.TabIndex = 106;
            this.primoImageButton.Tag = "";
            this.primoImageButton.Text = "Vai alla prima pagina";
            this.primoImageButton.Click += new System.EventHandler(this.primoImageButton_Click);
            // 
            // actionProgressBar
            // 
            this.actionProgressBar.Location = new System.Drawing.Point(158, 70);
            this.actionProgressBar.Name = "actionProgressBar";
            this.actionProgressBar.Size = new System.Drawing.Size(338, 23);
            this.actionProgressBar.TabIndex = 104;
            this.actionProgressBar.Text = "RadProgressBar1";
            this.actionProgressBar.Visible = false;
            // 
            // cmbProfili
            // 
            this.cmbProfili.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbProfili.Location = new System.Drawing.Point(158, 41);
            this.cmbProfili.Name = "cmbProfili";
            this.cmbProfili.Size = new System.Drawing.Size(338, 23);
            this.cmbProfili.TabIndex = 18;
            this.cmbProfili.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbProfili_SelectedIndexChanged);
            // 
            // devicesComboBox
            // 
            this.devicesComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.devicesComboBox.Location = new System.Drawing.Point(158, 12);
            this.devicesComboBox.Name = "devicesComboBox";
            this.devicesComboBox.Size = new System.Drawing.Size(338, 23);
            this.devicesComboBox.TabIndex = 17;
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 16);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(141, 19);
            this.radLabel3.TabIndex = 0;
            this.radLabel3.Text = "Periferica di acquisizione";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 45);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(126, 19);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Profilo di acquisizione";
            // 
            // pnlInput
            // 
            this.pnlInput.Controls.Add(this.twain2CompatibleCheckBox);
            this.pnlInput.Controls.Add(this.radchkDimensioniReali);
            this.pnlInput.Controls.Add(this.btnUltimoDocumento);
            this.pnlInput.Controls.Add(this.nextImageButton);
            this.pnlInput.Controls.Add(this.previousImageButton);
            this.pnlInput.Controls.Add(this.primoImageButton);
            this.pnlInput.Controls.Add(this.actionProgressBar);
            this.pnlInput.Controls.Add(this.stretchImageCheckBox);
            this.pnlInput.Controls.Add(this.cmbProfili);
            this.pnlInput.Controls.Add(this.devicesComboBox);
            this.pnlInput.Controls.Add(this.radLabel3);
            this.pnlInput.Controls.Add(this.radLabel1);
            this.pnlInput.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlInput.Location = new System.Drawing.Point(0, 50);
            this.pnlInput.Name = "pnlInput";
            this.pnlInput.Size = new System.Drawing.Size(692, 111);
            this.pnlInput.TabIndex = 111;
            // 
            // pnlImpostazioni
            // 
            this.pnlImpostazioni.AutoScroll = true;
            this.pnlImpostazioni.AutoSize = true;
            this.pnlImpostazioni.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlImpostazioni.Location = new System.Drawing.Point(0, 194);
            this.pnlImpostazioni.Name = "pnlImpostazioni";
            this.pnlImpostazioni.Size = new System.Drawing.Size(692, 373);
            this.pnlImpostazioni.TabIndex = 112;
            this.pnlImpostazioni.Visible = false;
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovaScanzione,
            this.btnSalva,
            this.btnStrumenti,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 1;
            // 
            // ImpostaScanner
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 567);
            this.Controls.Add(this.pnlImpostazioni);
            this.Controls.Add(this.pictureBoxPanel);
            this.Controls.Add(this.imageInfoLabel);
            this.Controls.Add(this.pnlInput);
            this.Controls.Add(this.radMenu);
            this.Name = "ImpostaScanner";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Impostazioni scanner";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.ImpostaScanner_FormClosed);
            this.Load += new System.EventHandler(this.ImpostaScanner_Load);
            this.Resize += new System.EventHandler(this.ImpostaScanner_Resize);
            ((System.ComponentModel.ISupportInitialize)(this.imageInfoLabel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBoxPanel)).EndInit();
            this.pictureBoxPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.twain2CompatibleCheckBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.stretchImageCheckBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radchkDimensioniReali)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnUltimoDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nextImageButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.previousImageButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.primoImageButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.actionProgressBar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProfili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.devicesComboBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlInput)).EndInit();
            this.pnlInput.ResumeLayout(false);
            this.pnlInput.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlImpostazioni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        /// <summary>
        /// Disposed in Dispose when not null.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaScanzione;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaFileCorrente;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaTutti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem Impostazioni;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaProfilo;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadCheckBox twain2CompatibleCheckBox;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadCheckBox stretchImageCheckBox;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadCheckBox radchkDimensioniReali;
        private System.Windows.Forms.SaveFileDialog saveFileDialog1;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        /// <summary>
        /// Items are product names added by openDeviceManager; AcquireImage finds the Device by the
        /// selected text.
        /// </summary>
        private Telerik.WinControls.UI.RadDropDownList devicesComboBox;
        /// <summary>
        /// Bound to ElencoProfili with Descrizione shown and Codice as the value. Its text also
        /// serves as the name of a new profile.
        /// </summary>
        private Telerik.WinControls.UI.RadDropDownList cmbProfili;
        private Telerik.WinControls.UI.RadLabel imageInfoLabel;
        private Telerik.WinControls.UI.RadProgressBar actionProgressBar;
        private Telerik.WinControls.UI.RadButton btnUltimoDocumento;
        private Telerik.WinControls.UI.RadButton nextImageButton;
        private Telerik.WinControls.UI.RadButton previousImageButton;
        private Telerik.WinControls.UI.RadButton primoImageButton;
        private Telerik.WinControls.UI.RadPanel pictureBoxPanel;
        /// <summary>
        /// Preview. Its Image is a bitmap made for each page by SetCurrentImage and disposed on the
        /// next change.
        /// </summary>
        private System.Windows.Forms.PictureBox pictureBox1;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadPanel pnlInput;
        /// <summary>
        /// Hosts ucParametriScanner1. It starts hidden and shares the fill area with
        /// pictureBoxPanel.
        /// </summary>
        private Telerik.WinControls.UI.RadPanel pnlImpostazioni;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Telerik.WinControls.UI.RadMenu radMenu;

        #endregion
    }
}
