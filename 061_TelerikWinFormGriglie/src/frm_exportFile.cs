/*
 * Shows a dialog that exports a document's pages to a chosen folder, or zips the document and
 * opens it as an attachment in a new Outlook mail. The document and the image collection come from
 * the constructor; from them the form builds a page list and a list of allowed extensions. The two
 * radio buttons call EnableOptions, so only the matching group box can be edited. The Elabora menu
 * item validates the controls and calls Elabora, which goes to SalvaDisco (folder check, then
 * SalvaFileAs) or to InviaEmail. SalvaFileAs either downloads the stored file with a watermark or
 * re-encodes the images through a Vintasoft encoder chosen by the destination name.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Outlook = Microsoft.Office.Interop.Outlook;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using Vintasoft.Imaging;
using Vintasoft.Imaging.Codecs.Encoders;

namespace TelerikWinFormGriglie;

public class frm_exportFile : VELTADEX_RadForm
{
    /// <summary>
    /// Only the parameterized constructor assigns this collection. Its Count decides whether the
    /// page picker is shown and which extensions are offered.
    /// </summary>
    private readonly ImageCollection imagesCorrente;
    private readonly ClsRecent rec = new ClsRecent();
    /// <summary>
    /// Starts as a placeholder built with null and is replaced by the constructor's document
    /// argument.
    /// </summary>
    private readonly ClsDocumento docCorrente = new ClsDocumento(null);
    /// <summary>
    /// Holds the extension that TrovaEstensione found in the incoming file name. The page handler
    /// uses it to reselect the extension each time it rebinds the extension list.
    /// </summary>
    private readonly string estensione = "";

    /// <summary>
    /// SalvaFileAs sets these two paths just before encoding; the encoder is chosen from
    /// _destFilename.
    /// </summary>
    private string _sourceFilename = string.Empty;

    private string _destFilename = string.Empty;

    private IContainer components;

    private RadMenu radMenu;

    private VELTADEX_RadMenuItem btnElabora;

    private VELTADEX_RadMenuItem btnEsci;

    private RadRadioButton btnInviaEmail;

    private RadRadioButton optSalvaSuDisco;

    private RadGroupBox gbSalvaSuDisco;

    private RadLabel radLabel3;

    private RadTextBox txtNomeFile;

    private RadLabel radLabel1;

    private RadLabel radLabel2;

    private RadGroupBox gbSendEmail;

    private RadTextBox txtNomeAllegato;

    private RadLabel radLabel5;

    private RadDropDownList cmbEstenzione;

    private RadCheckBox chkFirmato;

    private RadDropDownList cmbPagine;

    private RadLabel lblPagina;

    private RadPanel radPanel1;

    private VELTADEX_RadBrowserEditor edCartellaDestinazione;
    /// <summary>
    /// Builds the UI only: imagesCorrente stays null and docCorrente stays the placeholder.
    /// </summary>
    public frm_exportFile()
    {
        InitializeComponent();
        InitializeDesignComponent();
    }

    public frm_exportFile(ClsDocumento _Doc, string NomeFile, ImageCollection images)
    {
        try
        {
            InitializeComponent();
            InitializeDesignComponent();
            docCorrente = _Doc;
            imagesCorrente = images;
            // The allowed extensions depend on the page count, because a single image can also go
            // to raster formats.
            List<string> list = LoadEstensioniAmmesse(imagesCorrente.Count);
            if (imagesCorrente.Count <= 1)
            {
                cmbPagine.Visible = false;
                lblPagina.Visible = false;
            }
            else
            {
                cmbPagine.Visible = true;
                lblPagina.Visible = true;
                // Item text and value are both the 1-based page number. The extra "Tutte" item has
                // value 0, which SalvaFileAs reads as "all pages".
                for (int i = 1; i <= imagesCorrente.Count; i++)
                    cmbPagine.Items.Add(new RadListDataItem(i.ToString(), i));

                cmbPagine.Items.Add(new RadListDataItem("Tutte", 0));
            }

            // If the source extension is not among the allowed ones, it is added and the extension
            // combo is locked. The page picker is also hidden, so the export keeps the original
            // format and the whole document. An example is a multi-page file with a raster
            // extension, which the multi-page list leaves out.
            if (ClsGestoreFiles.TrovaEstensione(NomeFile, out estensione))
            {
                if (list.Find(x => x.ToLower().Trim() == estensione.ToLower().Trim()) == null)
                {
                    list.Add(estensione.ToLower().Trim());
                    cmbEstenzione.DataSource = list;
                    cmbEstenzione.SelectedValue = estensione.ToLower();
                    cmbEstenzione.Enabled = false;
                    cmbPagine.Visible = false;
                    lblPagina.Visible = false;
                }
                else
                {
                    cmbEstenzione.DataSource = list;
                    cmbEstenzione.SelectedValue = estensione.ToLower();
                }

                // Cuts the name at the last occurrence of the extension. The check for a position
                // above 0 keeps a name that consists only of the extension.
                int num = NomeFile.LastIndexOf(estensione);
                if (num > 0)
                    NomeFile = NomeFile.Substring(0, num);
            }

            // The same base name seeds both the disk file name and the attachment name.
            txtNomeAllegato.Text = NomeFile;
            txtNomeFile.Text = NomeFile;
            chkFirmato.Visible = false;
            // The option to include the signed file is shown only for signed documents; the Load
            // handler repeats this check.
            if (_Doc.IsFirmato)
                chkFirmato.Visible = true;
        }
        catch (Exception e)
        {
            // Errors are reported through GestException rather than rethrown, so the form can
            // still open after a partial setup.
            ClsException.GestException(e.ToString(), enumErrorType.ERRORE, ".ctor");
        }
    }

    /// <summary>
    /// Runs after InitializeComponent and replaces the designer's fixed texts with messages that
    /// GetMsg fetches by identifier. It also sets the folder editor to a folder browser and calls
    /// RipristinaUltimoValore with the form's Name. The wait cursor is reset in finally, even when
    /// an error occurs.
    /// </summary>
    public void InitializeDesignComponent()
    {
        Cursor.Current = Cursors.WaitCursor;
        try
        {
            edCartellaDestinazione.DialogType = BrowseEditorDialogType.FolderBrowserDialog;
            edCartellaDestinazione.ReadOnly = false;
            edCartellaDestinazione.RipristinaUltimoValore(Name);
            Text = GetMsg("DE6AB37C-F923-46C2-8F16-0A3770169CAB");
            btnInviaEmail.Text = GetMsg("62A258D2-F4C2-4C7D-9059-045949CA4FF0");
            chkFirmato.Text = GetMsg("2AC4E3FF-7BDD-48D7-90CF-08B70A4356FC");
            gbSalvaSuDisco.Text = GetMsg("D45FFA7D-CF06-4795-9B4C-056E1A8EBF25");
            gbSendEmail.Text = GetMsg("54C51D1B-C231-4B6E-BEBD-D66929F0124D");
            lblPagina.Text = GetMsg("39EE2BD7-F75A-4AF0-B181-B9981B35ED62");
            optSalvaSuDisco.Text = GetMsg("0AEDD5D2-3982-45B4-8495-A67C100E6B48");
            radLabel1.Text = GetMsg("78A4D55B-8D95-44EE-B39B-CE8BC908A329");
            radLabel2.Text = GetMsg("BA6E02A0-47EE-4581-A334-3F3D829A538C");
            radLabel3.Text = GetMsg("BBC3D4A0-CB60-4137-8A7B-7A3A627F9F30");
            radLabel5.Text = GetMsg("D6F82E02-7F70-4D3F-8AD9-FA1C6CCB805A");
        }
        catch (Exception e)
        {
            ClsException.GestException(e.ToString(), enumErrorType.ERRORE, nameof(InitializeDesignComponent));
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    /// <summary>
    /// One page gives 8 entries, from .jpg to .gif. Two or more pages give only the 4
    /// multi-page-capable entries: .pdf, .tif, .tiff and .gif.
    /// </summary>
    private List<string> LoadEstensioniAmmesse(int iNumeroPagine)
    {
        List<string> list = new List<string>();
        if (iNumeroPagine <= 1)
        {
            list.Add(".jpg");
            list.Add(".jpeg");
            list.Add(".png");
            list.Add(".bmp");
        }

        list.Add(".pdf");
        list.Add(".tif");
        list.Add(".tiff");
        list.Add(".gif");
        return list;
    }

    private void frm_exportFile_Load(object sender, EventArgs e)
    {
        try
        {
            if (docCorrente.IsFirmato)
                chkFirmato.Visible = true;
        }
        catch (Exception e2)
        {
            ClsException.GestException(e2.ToString(), enumErrorType.ERRORE, nameof(frm_exportFile_Load));
        }
    }

    private void btnEsci_Click(object sender, EventArgs e)
    {
        Close();
    }

    private void btnInviaEmail_ToggleStateChanged(object sender, StateChangedEventArgs args)
    {
        Cursor.Current = Cursors.WaitCursor;
        try
        {
            EnableOptions();
        }
        catch (Exception e)
        {
            ClsException.GestException(e.ToString(), enumErrorType.ERRORE, nameof(btnInviaEmail_ToggleStateChanged));
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    private void btnElabora_Click(object sender, EventArgs e)
    {
        Cursor.Current = Cursors.WaitCursor;
        try
        {
            // Validate pushes pending edits in the focused control through validation before
            // Elabora reads the control values.
            Validate();
            Elabora();
        }
        catch (Exception e2)
        {
            ClsException.GestException(e2.ToString(), enumErrorType.ERRORE, nameof(btnElabora_Click));
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    /// <summary>
    /// Checks the typed folder as soon as the editor is clicked, through ControllaPercorso.
    /// </summary>
    private void edCartellaDestinazione_Click(object sender, EventArgs e)
    {
        Cursor.Current = Cursors.WaitCursor;
        try
        {
            ControllaPercorso();
        }
        catch (Exception e2)
        {
            ClsException.GestException(e2.ToString(), enumErrorType.ERRORE, nameof(edCartellaDestinazione_Click));
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    private void optSalvaSuDisco_ToggleStateChanged(object sender, StateChangedEventArgs args)
    {
        Cursor.Current = Cursors.WaitCursor;
        try
        {
            EnableOptions();
        }
        catch (Exception e)
        {
            ClsException.GestException(e.ToString(), enumErrorType.ERRORE, nameof(optSalvaSuDisco_ToggleStateChanged));
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    /// <summary>
    /// Picking one specific page (value above 0) means a single image is exported, so the
    /// single-page list with raster formats is offered. "Tutte" (value 0) or a value that can't be
    /// parsed keeps the list based on the page count. Setting DataSource resets the selection,
    /// which is why estensione is selected again.
    /// </summary>
    private void cmbPagine_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
    {
        Cursor.Current = Cursors.WaitCursor;
        try
        {
            List<string> list = LoadEstensioniAmmesse(imagesCorrente.Count);
            if (cmbPagine.SelectedValue != null)
            {
                int result = 0;
                int.TryParse(cmbPagine.SelectedValue.ToString(), out result);
                if (result > 0)
                    list = LoadEstensioniAmmesse(1);
            }

            cmbEstenzione.DataSource = list;
            cmbEstenzione.SelectedValue = estensione.ToLower();
        }
        catch (Exception e2)
        {
            ClsException.GestException(e2.ToString(), enumErrorType.ERRORE, nameof(cmbPagine_SelectedIndexChanged));
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    /// <summary>
    /// Expects exactly one radio to be checked. If neither is checked, both group boxes keep their
    /// current Enabled state.
    /// </summary>
    internal void EnableOptions()
    {
        if (optSalvaSuDisco.IsChecked)
        {
            gbSendEmail.Enabled = false;
            gbSalvaSuDisco.Enabled = true;
        }

        if (btnInviaEmail.IsChecked)
        {
            gbSendEmail.Enabled = true;
            gbSalvaSuDisco.Enabled = false;
        }
    }

    /// <summary>
    /// Any state other than "save to disk" takes the e-mail route.
    /// </summary>
    internal void Elabora()
    {
        Cursor.Current = Cursors.WaitCursor;
        try
        {
            if (optSalvaSuDisco.IsChecked)
                SalvaDisco();
            else
                InviaEmail();
        }
        catch (Exception e)
        {
            ClsException.GestException(e, enumErrorType.ERRORE, nameof(Elabora));
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    /// <summary>
    /// An empty value or an existing folder is replaced by the result of ImpostaCartella. A folder
    /// that doesn't exist raises a warning and puts focus back in the editor's text box so the user
    /// can correct it.
    /// </summary>
    internal void ControllaPercorso()
    {
        try
        {
            string text = edCartellaDestinazione.Value?.ToString().Trim();
            if (string.IsNullOrEmpty(text))
            {
                edCartellaDestinazione.Value = ClsFunzioni.ImpostaCartella(text);
            }
            else if (ClsGestoreFiles.EsistenzaCartella(text))
            {
                edCartellaDestinazione.Value = ClsFunzioni.ImpostaCartella(text);
            }
            else
            {
                ClsException.GestException(enumErrore.ERROR_CARTELLA_NON_TROVATA, enumErrorType.ATTENZIONE, text);
                edCartellaDestinazione.BrowseElement.TextBoxItem.HostedControl.Select();
            }
        }
        catch (Exception e)
        {
            ClsException.GestException(e.ToString(), enumErrorType.ERRORE, nameof(ControllaPercorso));
            edCartellaDestinazione.BrowseElement.TextBoxItem.HostedControl.Select();
        }
    }

    /// <summary>
    /// The form closes only when SalvaFileAs returns true, after the information message. A
    /// declined overwrite or a missing encoder leaves the form open.
    /// </summary>
    internal void SalvaDisco()
    {
        string value = edCartellaDestinazione.Value;
        if (string.IsNullOrEmpty(value))
        {
            ClsException.GestException(enumErrore.ERROR_DEFAULT, enumErrorType.ATTENZIONE);
        }
        else if (ClsGestoreFiles.EsistenzaCartella(value))
        {
            if (SalvaFileAs(value))
            {
                ClsException.GestException(enumErrore.STAMPA_ESPORTA_FILE, enumErrorType.INFORMAZIONE);
                Close();
            }
        }
        else
        {
            ClsException.GestException(enumErrore.ERROR_CARTELLA_NON_TROVATA, enumErrorType.ERRORE, value);
        }
    }

    /// <summary>
    /// Builds the attachment under PathApplicazione\App with the user's name and writes the
    /// document stream there. It can also copy the signed file, then zips both into a file named
    /// after the attachment without its extension. The temporary files are deleted and Outlook
    /// shows a new mail with the zip attached; Display(false) makes the window non-modal.
    /// </summary>
    internal void InviaEmail()
    {
        string path = string.Empty;
        string msgErrore = string.Empty;
        path = Path.Combine(ClsFramework.PathApplicazione, "App");
        string text = Path.Combine(path, txtNomeAllegato.Text);
        ClsGestoreFiles.TrovaEstensione(ClsGestoreFiles.GetNomeFilesFromPath(text), out var extension);
        // A user-typed extension that isEstensioneFileAcc rejects is discarded, and the source
        // file's extension is appended instead.
        if (!ClsTipiFileGestiti.isEstensioneFileAcc(extension))
            extension = string.Empty;

        if (string.IsNullOrEmpty(extension))
        {
            ClsGestoreFiles.TrovaEstensione(ClsGestoreFiles.GetNomeFilesFromPath(docCorrente.PathCompletoFile), out extension);
            text += extension;
        }

        // StreamFile must be loaded from the source path before SalvaFileByPathAssoluto can write
        // it out.
        docCorrente.LoadStreamFromfile(docCorrente.PathCompletoFile, true);
        if (!ClsGestoreFiles.SalvaFileByPathAssoluto(docCorrente.StreamFile, text, false))
        {
            ClsException.GestException(enumErrore.ERROR_CREAZIONE_FILE, enumErrorType.ERRORE, text);
            return;
        }

        // path changes here from the App folder to the full zip path.
        path = Path.Combine(path, Path.GetFileNameWithoutExtension(text) + ".zip");
        string text2 = string.Empty;
        // The signed copy is used only when the document is signed and the visible checkbox is
        // checked. If the copy fails, text2 is emptied, which also skips deleting it later.
        if (docCorrente.IsFirmato && chkFirmato.Visible && chkFirmato.Checked)
        {
            text2 = Path.Combine(Path.Combine(ClsFramework.PathApplicazione, "App"), txtNomeAllegato.Text) + extension;
            ClsGestoreFiles.TrovaEstensione(ClsGestoreFiles.GetNomeFilesFromPath(docCorrente.PathCompletoFileFirmato), out extension);
            text2 += extension;
            if (!ClsGestoreFiles.CopiaFileDeleteDest(docCorrente.PathCompletoFileFirmato, text2, TipoImpersonator.Tutto))
                text2 = "";
        }

        // If ComprimiFile fails, it returns its message through msgErrore, which is shown in the
        // error branch.
        if (ClsZip.ComprimiFile(text, text2, path, docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value, ref msgErrore))
        {
            // Any failure while deleting the temporary files or driving Outlook is shown as an
            // e-mail warning; the zip is left in place.
            try
            {
                ClsGestoreFiles.DeleteFile(text);
                if (!string.IsNullOrEmpty(text2))
                    ClsGestoreFiles.DeleteFile(text2);

                Outlook.Application application = new Outlook.Application();
                Outlook._MailItem obj = (Outlook._MailItem)application.CreateItem(Outlook.OlItemType.olMailItem);
                obj.Attachments.Add(path, Outlook.OlAttachmentType.olByValue, Type.Missing, Type.Missing);
                obj.Display(false);
            }
            catch
            {
                ClsException.GestException(enumErrore.ERROR_INVIO_E_MAIL, enumErrorType.ATTENZIONE);
            }
        }
        else
        {
            ClsException.GestException(enumErrore.ERROR_GENERICO, enumErrorType.ERRORE, msgErrore);
        }
    }

    /// <summary>
    /// Returns true when a file was written. It returns false when the user declines an overwrite,
    /// no encoder fits the chosen extension, or the collection has no images.
    /// </summary>
    internal bool SalvaFileAs(string PathBase)
    {
        string fileName = "";
        if (docCorrente.IsFirmato && chkFirmato.Visible && chkFirmato.Checked)
        {
            // Uses the unsanitized name from the text box. The signed file's extension is appended
            // when it differs from the source extension: "Atto" with source "x.pdf" and signed
            // "x.pdf.p7m" gives "Atto.pdf.p7m".
            string text = txtNomeFile.Text + Path.GetExtension(docCorrente.PathCompletoFile);
            if (Path.GetExtension(docCorrente.PathCompletoFile).Trim().ToUpper() != Path.GetExtension(docCorrente.PathCompletoFileFirmato).Trim().ToUpper())
                text += Path.GetExtension(docCorrente.PathCompletoFileFirmato);

            if (!string.IsNullOrEmpty(text))
            {
                fileName = Path.Combine(PathBase, text);
                docCorrente.DowloadFileFirmato(docCorrente.PathCompletoFileFirmato, fileName, false);
            }
        }

        // Replaces each of the characters / \ : * ? < > | with an underscore, so "a/b:c" becomes
        // "a_b_c". It then applies GetPathCharsChek and writes the result back so the user sees
        // the name actually used.
        string text2 = txtNomeFile.Text;
        text2 = text2.Replace("/", "_");
        text2 = text2.Replace("\\", "_");
        text2 = text2.Replace(":", "_");
        text2 = text2.Replace("*", "_");
        text2 = text2.Replace("?", "_");
        text2 = text2.Replace("<", "_");
        text2 = text2.Replace(">", "_");
        text2 = text2.Replace("|", "_");
        text2 = ClsHelper.GetPathCharsChek(text2);
        txtNomeFile.Text = text2;
        // The chosen extension is appended; an empty selection falls back to the source file's
        // extension.
        if (cmbEstenzione.SelectedValue.ToString() != string.Empty)
            text2 += cmbEstenzione.SelectedValue?.ToString();
        else
            text2 += Path.GetExtension(docCorrente.PathCompletoFile);

        string text3 = Path.Combine(PathBase, text2);
        // Used when the extension is unchanged and the whole document is wanted (page picker
        // hidden, nothing selected, or "Tutte"). The stored file is then delivered through
        // DownloadFileWatermark instead of being re-encoded, and only this branch writes the
        // FileEsportato log event.
        if (Path.GetExtension(docCorrente.PathCompletoFile).ToLower() == Path.GetExtension(text3).ToLower() && (!cmbPagine.Visible || cmbPagine.SelectedValue == null || !(cmbPagine.SelectedValue.ToString() != "0")))
        {
            // The overwrite prompt is skipped when the existing file is the signed copy written
            // above to the same path.
            if (ClsGestoreFiles.EsistenzaFile(text3) && fileName != text3 && ClsMessaggioCustom.showOptionSiNo(enumErrore.ERROR_ESISTE_GIA_FILE) == DialogResultBF.No)
                return false;

            // PathCompletoFileDowload is saved and restored around the download, so the document
            // keeps its value from before the export.
            string pathCompletoFileDowload = docCorrente.PathCompletoFileDowload;
            bool result = docCorrente.DownloadFileWatermark(text3);
            docCorrente.PathCompletoFileDowload = pathCompletoFileDowload;
            ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.FileEsportato, docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value);
            return result;
        }

        if (ClsGestoreFiles.EsistenzaFile(text3) && ClsMessaggioCustom.showOptionSiNo(enumErrore.ERROR_ESISTE_GIA_FILE) == DialogResultBF.No)
            return false;

        _sourceFilename = docCorrente.PathCompletoFile;
        _destFilename = text3;
        // CreateEncoder picks the encoder from the destination name's extension; null means no
        // encoder handles it.
        EncoderBase imageEncoder = AvailableEncoders.CreateEncoder(_destFilename);
        if (imageEncoder == null)
        {
            ClsException.GestException(enumErrore.ERROR_ENCODER, enumErrorType.ERRORE);
            return false;
        }

        // Annotations are written as Vintasoft XMP only when the encoder supports that format.
        if ((imageEncoder.SupportedAnnotationsFormat & AnnotationsFormat.VintasoftXmp) != 0)
            imageEncoder.AnnotationsFormat = AnnotationsFormat.VintasoftXmp;

        bool flag;
        // Covers a single image or one chosen page. The 1-based page value becomes a collection
        // index: page "3" becomes index 2, and a single image with the picker hidden uses index 0.
        // FileMode.Create replaces an existing file, which the user has already agreed to
        // overwrite.
        if (imagesCorrente.Count == 1 || (cmbPagine.Visible && cmbPagine.SelectedValue != null && cmbPagine.SelectedValue.ToString() != "0"))
        {
            int num = 0;
            if (cmbPagine.Visible && cmbPagine.SelectedValue != null && cmbPagine.SelectedValue.ToString() != "0")
            {
                int.TryParse(cmbPagine.SelectedValue.ToString(), out num);
                if (num > 0)
                    num--;
            }

            using FileStream fileStream = new FileStream(_destFilename, FileMode.Create, FileAccess.ReadWrite);
            imageEncoder.SaveImage(imagesCorrente[num], fileStream);
            flag = true;
        }
        else
        {
            // With "Tutte" and several images, SaveSync writes the whole collection into one file.
            // An empty collection returns false.
            if (imagesCorrente.Count > 1)
            {
                imagesCorrente.SaveSync(_destFilename, imageEncoder);
                return true;
            }

            return false;
        }

        return flag;
    }

    /// <summary>
    /// Releases the designer's component container before the base form cleans up.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        if (disposing && components != null)
        {
            components.Dispose();
        }

        base.Dispose(disposing);
    }

    /// <summary>
    /// Designer layout and event wiring. optSalvaSuDisco starts checked and gbSendEmail starts
    /// disabled, which matches the state EnableOptions sets for "save to disk". The texts set here
    /// are overwritten by InitializeDesignComponent.
    /// </summary>
    private void InitializeComponent()
    {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_exportFile));
        radMenu = new RadMenu();
        btnElabora = new VELTADEX_RadMenuItem();
        btnEsci = new VELTADEX_RadMenuItem();
        chkFirmato = new RadCheckBox();
        gbSendEmail = new RadGroupBox();
        txtNomeAllegato = new RadTextBox();
        radLabel5 = new RadLabel();
        gbSalvaSuDisco = new RadGroupBox();
        edCartellaDestinazione = new VELTADEX_RadBrowserEditor();
        cmbPagine = new RadDropDownList();
        lblPagina = new RadLabel();
        cmbEstenzione = new RadDropDownList();
        radLabel2 = new RadLabel();
        txtNomeFile = new RadTextBox();
        radLabel1 = new RadLabel();
        radLabel3 = new RadLabel();
        btnInviaEmail = new RadRadioButton();
        optSalvaSuDisco = new RadRadioButton();
        radPanel1 = new RadPanel();
        ((System.ComponentModel.ISupportInitialize)radMenu).BeginInit();
        ((System.ComponentModel.ISupportInitialize)chkFirmato).BeginInit();
        ((System.ComponentModel.ISupportInitialize)gbSendEmail).BeginInit();
        gbSendEmail.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)txtNomeAllegato).BeginInit();
        ((System.ComponentModel.ISupportInitialize)radLabel5).BeginInit();
        ((System.ComponentModel.ISupportInitialize)gbSalvaSuDisco).BeginInit();
        gbSalvaSuDisco.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)edCartellaDestinazione).BeginInit();
        ((System.ComponentModel.ISupportInitialize)cmbPagine).BeginInit();
        ((System.ComponentModel.ISupportInitialize)lblPagina).BeginInit();
        ((System.ComponentModel.ISupportInitialize)cmbEstenzione).BeginInit();
        ((System.ComponentModel.ISupportInitialize)radLabel2).BeginInit();
        ((System.ComponentModel.ISupportInitialize)txtNomeFile).BeginInit();
        ((System.ComponentModel.ISupportInitialize)radLabel1).BeginInit();
        ((System.ComponentModel.ISupportInitialize)radLabel3).BeginInit();
        ((System.ComponentModel.ISupportInitialize)btnInviaEmail).BeginInit();
        ((System.ComponentModel.ISupportInitialize)optSalvaSuDisco).BeginInit();
        ((System.ComponentModel.ISupportInitialize)radPanel1).BeginInit();
        radPanel1.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)this).BeginInit();
        SuspendLayout();
        radMenu.Items.AddRange(new Telerik.WinControls.RadItem[2] { btnElabora, btnEsci });
        radMenu.Location = new System.Drawing.Point(0, 0);
        radMenu.Name = "radMenu";
        radMenu.Size = new System.Drawing.Size(602, 50);
        radMenu.TabIndex = 7;
        btnElabora.BorderHighlightColor = Color.White;
        btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
        btnElabora.Image = (Image)resources.GetObject("btnElabora.Image");
        btnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
        btnElabora.Name = "btnElabora";
        btnElabora.Tag = "Elabora";
        btnElabora.Text = "Elabora";
        btnElabora.TextImageRelation = TextImageRelation.ImageAboveText;
        btnElabora.ToolTipText = "Elabora";
        btnElabora.UseCompatibleTextRendering = true;
        btnElabora.Click += new System.EventHandler(btnElabora_Click);
        btnEsci.BorderHighlightColor = Color.White;
        btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
        btnEsci.Image = (Image)resources.GetObject("btnEsci.Image");
        btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
        btnEsci.Name = "btnEsci";
        btnEsci.Tag = "Esci";
        btnEsci.Text = "Chiudi";
        btnEsci.TextImageRelation = TextImageRelation.ImageAboveText;
        btnEsci.ToolTipText = "Chiudi";
        btnEsci.UseCompatibleTextRendering = true;
        btnEsci.Click += new System.EventHandler(btnEsci_Click);
        chkFirmato.Location = new System.Drawing.Point(12, 274);
        chkFirmato.Name = "chkFirmato";
        chkFirmato.Size = new System.Drawing.Size(132, 18);
        chkFirmato.TabIndex = 12;
        chkFirmato.Text = "Includi il file firmato";
        gbSendEmail.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
        gbSendEmail.Controls.Add(txtNomeAllegato);
        gbSendEmail.Controls.Add(radLabel5);
        gbSendEmail.Enabled = false;
        gbSendEmail.HeaderMargin = new System.Windows.Forms.Padding(1);
        gbSendEmail.HeaderText = "Allegato e-mail";
        gbSendEmail.Location = new System.Drawing.Point(12, 178);
        gbSendEmail.Name = "gbSendEmail";
        gbSendEmail.Size = new System.Drawing.Size(572, 81);
        gbSendEmail.TabIndex = 8;
        gbSendEmail.Text = "Allegato e-mail";
        txtNomeAllegato.Location = new System.Drawing.Point(108, 32);
        txtNomeAllegato.Name = "txtNomeAllegato";
        txtNomeAllegato.Size = new System.Drawing.Size(446, 23);
        txtNomeAllegato.TabIndex = 11;
        txtNomeAllegato.TabStop = false;
        radLabel5.Location = new System.Drawing.Point(15, 36);
        radLabel5.Name = "radLabel5";
        radLabel5.Size = new System.Drawing.Size(87, 19);
        radLabel5.TabIndex = 10;
        radLabel5.Text = "Nome allegato";
        gbSalvaSuDisco.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
        gbSalvaSuDisco.Controls.Add(edCartellaDestinazione);
        gbSalvaSuDisco.Controls.Add(cmbPagine);
        gbSalvaSuDisco.Controls.Add(lblPagina);
        gbSalvaSuDisco.Controls.Add(cmbEstenzione);
        gbSalvaSuDisco.Controls.Add(radLabel2);
        gbSalvaSuDisco.Controls.Add(txtNomeFile);
        gbSalvaSuDisco.Controls.Add(radLabel1);
        gbSalvaSuDisco.Controls.Add(radLabel3);
        gbSalvaSuDisco.HeaderMargin = new System.Windows.Forms.Padding(1);
        gbSalvaSuDisco.HeaderText = "Esporta su disco locale";
        gbSalvaSuDisco.Location = new System.Drawing.Point(12, 42);
        gbSalvaSuDisco.Name = "gbSalvaSuDisco";
        gbSalvaSuDisco.Size = new System.Drawing.Size(572, 130);
        gbSalvaSuDisco.TabIndex = 2;
        gbSalvaSuDisco.Text = "Esporta su disco locale";
        edCartellaDestinazione.DialogType = BrowseEditorDialogType.FolderBrowserDialog;
        edCartellaDestinazione.Location = new System.Drawing.Point(141, 31);
        edCartellaDestinazione.Name = "edCartellaDestinazione";
        edCartellaDestinazione.Size = new System.Drawing.Size(413, 22);
        edCartellaDestinazione.TabIndex = 3;
        edCartellaDestinazione.Click += new System.EventHandler(edCartellaDestinazione_Click);
        cmbPagine.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
        cmbPagine.Location = new System.Drawing.Point(370, 88);
        cmbPagine.Name = "cmbPagine";
        cmbPagine.Size = new System.Drawing.Size(184, 23);
        cmbPagine.TabIndex = 9;
        cmbPagine.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(cmbPagine_SelectedIndexChanged);
        lblPagina.Location = new System.Drawing.Point(321, 92);
        lblPagina.Name = "lblPagina";
        lblPagina.Size = new System.Drawing.Size(43, 19);
        lblPagina.TabIndex = 8;
        lblPagina.Text = "Pagina";
        cmbEstenzione.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
        cmbEstenzione.Location = new System.Drawing.Point(141, 88);
        cmbEstenzione.Name = "cmbEstenzione";
        cmbEstenzione.Size = new System.Drawing.Size(174, 23);
        cmbEstenzione.TabIndex = 7;
        radLabel2.Location = new System.Drawing.Point(15, 92);
        radLabel2.Name = "radLabel2";
        radLabel2.Size = new System.Drawing.Size(84, 19);
        radLabel2.TabIndex = 6;
        radLabel2.Text = "Estensione file";
        txtNomeFile.Location = new System.Drawing.Point(141, 59);
        txtNomeFile.Name = "txtNomeFile";
        txtNomeFile.Size = new System.Drawing.Size(413, 23);
        txtNomeFile.TabIndex = 5;
        txtNomeFile.TabStop = false;
        radLabel1.Location = new System.Drawing.Point(15, 63);
        radLabel1.Name = "radLabel1";
        radLabel1.Size = new System.Drawing.Size(63, 19);
        radLabel1.TabIndex = 4;
        radLabel1.Text = "Nome file ";
        radLabel3.Location = new System.Drawing.Point(15, 34);
        radLabel3.Name = "radLabel3";
        radLabel3.Size = new System.Drawing.Size(120, 19);
        radLabel3.TabIndex = 2;
        radLabel3.Text = "Cartella destinazione";
        btnInviaEmail.Location = new System.Drawing.Point(120, 13);
        btnInviaEmail.Name = "btnInviaEmail";
        btnInviaEmail.Size = new System.Drawing.Size(165, 19);
        btnInviaEmail.TabIndex = 1;
        btnInviaEmail.Text = "Invia come allegato e-mail";
        btnInviaEmail.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(btnInviaEmail_ToggleStateChanged);
        optSalvaSuDisco.CheckState = System.Windows.Forms.CheckState.Checked;
        optSalvaSuDisco.Location = new System.Drawing.Point(12, 13);
        optSalvaSuDisco.Name = "optSalvaSuDisco";
        optSalvaSuDisco.Size = new System.Drawing.Size(97, 19);
        optSalvaSuDisco.TabIndex = 0;
        optSalvaSuDisco.Text = "Salva su disco";
        optSalvaSuDisco.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
        optSalvaSuDisco.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(optSalvaSuDisco_ToggleStateChanged);
        radPanel1.Controls.Add(gbSalvaSuDisco);
        radPanel1.Controls.Add(optSalvaSuDisco);
        radPanel1.Controls.Add(btnInviaEmail);
        radPanel1.Controls.Add(gbSendEmail);
        radPanel1.Controls.Add(chkFirmato);
        radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
        radPanel1.Location = new System.Drawing.Point(0, 50);
        radPanel1.Name = "radPanel1";
        radPanel1.Size = new System.Drawing.Size(602, 317);
        radPanel1.TabIndex = 14;
        base.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
        base.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        ClientSize = new System.Drawing.Size(602, 367);
        Controls.Add(radPanel1);
        Controls.Add(radMenu);
        base.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
        MaximizeBox = false;
        MinimizeBox = false;
        Name = "frm_exportFile";
        base.RootElement.ApplyShapeToControl = true;
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        Text = "Esporta il file";
        Load += new System.EventHandler(frm_exportFile_Load);
        ((System.ComponentModel.ISupportInitialize)radMenu).EndInit();
        ((System.ComponentModel.ISupportInitialize)chkFirmato).EndInit();
        ((System.ComponentModel.ISupportInitialize)gbSendEmail).EndInit();
        gbSendEmail.ResumeLayout(false);
        gbSendEmail.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)txtNomeAllegato).EndInit();
        ((System.ComponentModel.ISupportInitialize)radLabel5).EndInit();
        ((System.ComponentModel.ISupportInitialize)gbSalvaSuDisco).EndInit();
        gbSalvaSuDisco.ResumeLayout(false);
        gbSalvaSuDisco.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)edCartellaDestinazione).EndInit();
        ((System.ComponentModel.ISupportInitialize)cmbPagine).EndInit();
        ((System.ComponentModel.ISupportInitialize)lblPagina).EndInit();
        ((System.ComponentModel.ISupportInitialize)cmbEstenzione).EndInit();
        ((System.ComponentModel.ISupportInitialize)radLabel2).EndInit();
        ((System.ComponentModel.ISupportInitialize)txtNomeFile).EndInit();
        ((System.ComponentModel.ISupportInitialize)radLabel1).EndInit();
        ((System.ComponentModel.ISupportInitialize)radLabel3).EndInit();
        ((System.ComponentModel.ISupportInitialize)btnInviaEmail).EndInit();
        ((System.ComponentModel.ISupportInitialize)optSalvaSuDisco).EndInit();
        ((System.ComponentModel.ISupportInitialize)radPanel1).EndInit();
        radPanel1.ResumeLayout(false);
        radPanel1.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)this).EndInit();
        ResumeLayout(false);
        PerformLayout();
    }
}
