/*
 * Shows one UC_VisualizzatoreMultifile for each base table that can be linked to the document's
 * category, stacked in a scrolling panel, and lets the user save or abandon the document's
 * multi-file associations. Init stores the document, the caller form and the flags, then builds
 * the child controls and wires each one's OpenFilter event to a handler that closes the other
 * controls' filters. Elabora merges every child's associations into
 * docCorrente.AssociazioneMultifile, checks the predefined values, then deletes or inserts each
 * item. Chiudi restores or clears that list. The window size is kept per login between Load and
 * FormClosed.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Collections.Generic;

namespace TelerikWinFormGriglie
{
    public partial class frmAssociazioneMultiplaEspansa : VELTADEX_RadForm
    {
        /// <summary>
        /// Stores width and height per login under the key FORM_ASSOCIAZIONE_MULTIPLA_ESPANSA; read
        /// in Load and written in FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        private ClsDocumento docCorrente;
        /// <summary>
        /// Receives the list the document held when Init ran; btnEsci_Click puts it back on
        /// documents whose IdDocumento is 0.
        /// </summary>
        private ClsMultiFile_Associazione_Collection AssociazioneMultifileoriginane = new ClsMultiFile_Associazione_Collection();
        private VELTADEX_RadForm form;
        private bool SDK;
        private bool Visualizzazione;
        private bool bChiudi = false;

        /// <summary>
        /// Builds only the UI: docCorrente stays unset, so the button handlers that read it depend
        /// on Init having run through one of the other constructors.
        /// </summary>
        public frmAssociazioneMultiplaEspansa()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        /// <summary>
        /// Replaces the designer title with a message looked up by key through the base form; the
        /// wait cursor is shown only during that lookup.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {


                this.Text = base.GetMsg("9AA02251-5BF6-4BFC-8C82-C0B3780E1705");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally { Cursor.Current = Cursors.Default; }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        public frmAssociazioneMultiplaEspansa(ClsDocumento docCorrente, VELTADEX_RadForm form, bool SDK, bool SoloVisualizzazione)
        {
            Init(docCorrente, form, SDK, SoloVisualizzazione);
        }

        /// <summary>
        /// Same as the four-argument constructor with read-only mode off, so Elabora stays enabled.
        /// </summary>
        public frmAssociazioneMultiplaEspansa(ClsDocumento docCorrente, VELTADEX_RadForm form, bool SDK)
        {
            Init(docCorrente, form, SDK, false);
        }

        /// <summary>
        /// InitializeComponent must run first, because the steps below touch btnElabora and
        /// radPanel1, which it creates.
        /// </summary>
        private void Init(ClsDocumento docCorrente, VELTADEX_RadForm form, bool SDK, bool bVisualizza)
        {


            try
            {
                InitializeComponent();
                InitializeDesignComponent();

                this.docCorrente = docCorrente;
                this.form = form;
                this.SDK = SDK;
                this.Visualizzazione = bVisualizza;
                if (bVisualizza)
                {
                    btnElabora.Enabled = false;
                }
                else
                {
                    btnElabora.Enabled = true;
                }

                // Kept so Chiudi can restore it; Elabora replaces the document's list with the
                // merged one from the child controls.
                AssociazioneMultifileoriginane = docCorrente.AssociazioneMultifile;

                // IdCategoria.Value throws InvalidOperationException when the category is null;
                // the catch below reports it and the form opens with an empty panel.
                clsTabelle_Collection ElencoTabelle = ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(docCorrente.IdCategoria.Value);
                // With no tables the error is reported and the form still opens, with nothing to
                // edit.
                if (ElencoTabelle.Count == 0)
                {
                    ClsException.GestException("Non ci sono tabelle base associate alla categoria: '" + ClsCategoria.TrovaNomeCategoria(docCorrente.IdCategoria.Value) + "'", enumErrorType.ERRORE, "Init");
                    bChiudi = false;
                }
                else
                {
                    // Runs backwards because the last control added to a WinForms container is
                    // docked first, so with Top docking tables [A, B, C] show A at the top, then
                    // B, then C.
                    for (int i = ElencoTabelle.Count - 1; i >= 0; i--)
                    {
                        // The name carries the table code so the OpenFilter handler can tell the
                        // sender apart from the other controls.
                        var ucVisualizzatoreMultifileObj = new UC_VisualizzatoreMultifile(docCorrente, form, SDK, ElencoTabelle[i].Codice.Value, bVisualizza)
                        {
                            Dock = DockStyle.Top,
                            Name = "ucVisualizzatoreMultifile_" + ElencoTabelle[i].Codice.ToString(),
                            Padding = new Padding(10, 10, 10, 20)
                        };
                        ucVisualizzatoreMultifileObj.OpenFilter += ucVisualizzatoreMultifileObj_OpenFilter;
                        radPanel1.Controls.Add(ucVisualizzatoreMultifileObj);

                    }
                    radPanel1.Select();

                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Init");
            }
        }

        /// <summary>
        /// When one child opens its filter, the filters of all the other children are closed. The
        /// parameter value "N" turns this off; if the parameter is not found, the filters are
        /// closed.
        /// </summary>
        void ucVisualizzatoreMultifileObj_OpenFilter(object sender, EventArgs e)
        {
            string setting_aperturaMultipla;
            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.APERURA_INTERFACCIA_MULTIRICERCA, ClsFramework.CodiceDitta, ClsFramework.Login, out setting_aperturaMultipla))
            {
                if (setting_aperturaMultipla.ToUpper().Trim() == "N")//non vogliamo aperture di nuove interfacce
                {
                    //non deve chiudere le altre interfacce aperte
                    return;
                }
            }
            foreach (var ctr in radPanel1.Controls)
            {
                // Matches the type by name, ignoring case, so other controls in the panel are
                // skipped.
                if (ctr.GetType().Name.ToString().ToLower() == "UC_VisualizzatoreMultifile".ToString().ToLower())
                {
                    try
                    {
                        // Names are unique per table code, as set in Init, so this skips only the
                        // sender.
                        if (((UC_VisualizzatoreMultifile)ctr).Name != ((UC_VisualizzatoreMultifile)sender).Name)
                        {
                            ((UC_VisualizzatoreMultifile)ctr).ChiudiFiltro();
                        }
                    }
                    catch (Exception ex)
                    {

                        throw;
                    }
                }
            }
        }

        private void frmAssociazioneMultiplaEspansa_Load(object sender, EventArgs e)
        {
            try
            {
                if (bChiudi)
                    this.Close();

                int width;
                int height;
                // Restores the saved size and recenters, because the CenterScreen start position
                // was worked out for the designer size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_MULTIPLA_ESPANSA", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();
                }


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmAssociazioneMultiplaEspansa_Load");
            }
        }

        private void frmAssociazioneMultiplaEspansa_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Runs however the form is closed, including the Close calls in the button
                // handlers.
                rec.SetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_MULTIPLA_ESPANSA", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmAssociazioneMultiplaEspansa_FormClosed");
            }
        }

        /// <summary>
        /// For a document with IdDocumento 0, the list saved at Init is put back; for any other
        /// value, including null, the list is set to null.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            if (docCorrente.IdDocumento == 0)
            {
                docCorrente.AssociazioneMultifile = AssociazioneMultifileoriginane;
            }
            else
            {
                docCorrente.AssociazioneMultifile = null;
            }
            this.Close();
        }

        private void btnElabora_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.radMenu.Focus();
                string msgErr = "";
                bool success = true;
                string msg;
                string message;
                // Documents with IdDocumento 0 are not written here: the form closes before the
                // children's lists are merged.
                if (docCorrente.IdDocumento == 0)
                {
                    this.Close();
                    return;
                }
                // Must run before the checks below, which search and walk the merged list it puts
                // on the document.
                GetAssociazioneMultifileCompleta();

                msg = "";
                List<int> elencoIDToClear = new List<int>();
                foreach (var ctr in radPanel1.Controls)
                {
                    try
                    {
                        // The cast throws for controls that are not UC_VisualizzatoreMultifile;
                        // the empty catch skips them.
                        var ucTel = (UC_VisualizzatoreMultifile)ctr;
                        if (ucTel.ElencoPredefiniti != null)//se ci sono campi predefiniti, devono essere obbligatoriamente selezionati
                        {
                            foreach (var p in ucTel.ElencoPredefiniti)
                            {
                                // A predefined value counts as selected only when an association
                                // has the same key, ignoring case and surrounding spaces, and is
                                // not marked Cancella.
                                var ASS = docCorrente.AssociazioneMultifile.Find(x => x.ValoreKeyTabBase.Trim().ToLower() == p.Valore.Trim().ToLower());
                                if (ASS == null || ASS.Cancella == true)
                                {
                                    var tabella = clsTabelle.GetByPKStatic(ucTel.idCodTabellaBase);
                                    msg = "Nella tabella: '" + tabella.Descrizione + "' Valore predefinito: '" + p.Valore.Trim().ToLower() + "' non selezionato. " + Environment.NewLine;
                                    // visto che ha deciso di andare avanti allora cancella le informazioni sul documento
                                    elencoIDToClear.Add(p.idBus);
                                }
                            }
                        }
                    }
                    catch { }
                }

                if (!string.IsNullOrEmpty(msg))
                {
                    // Any answer other than Yes stops here, before anything is removed, saved,
                    // deleted or inserted.
                    if (ClsMessaggioCustom.showOptionSiNo(enumErrore.E757_VALORE_PREDEFINITO_NON_SELEZIONATO, msg) != Utility.DialogResultBF.Yes)
                        return;

                    // Removes only the main save entries whose ID matches a predefined value that
                    // was not selected, then saves only when both the document and category ids
                    // are set and positive.
                    foreach (int id in elencoIDToClear)
                    {
                        docCorrente.BusSalvataggio.ListaInfoSalvataggio.RemoveAll(x => x.ID == id && x.bPrincipale);
                    }
                    string msgOut = "";
                    if (docCorrente.IdDocumento != null
                        && docCorrente.IdCategoria != null
                        && docCorrente.IdDocumento > 0
                        && docCorrente.IdCategoria > 0)
                    {
                        docCorrente.BusSalvataggio.salva(docCorrente.IdDocumento.Value, docCorrente.IdCategoria.Value, out msgOut);
                    }
                }

                // Items marked Cancella are deleted and items with IdAssociazione -1 are inserted;
                // the rest are left as they are. A failure is added to msgErr and the loop goes
                // on, so one bad item does not stop the others.
                foreach (var item in docCorrente.AssociazioneMultifile)
                {
                    string localMsgErr = "";
                    if (item.Cancella)//da eliminare
                    {
                        if (!item.Delete(out localMsgErr))
                        {
                            success = false;
                            msgErr +=
                                "Disassociazione valore: '" + item.ValoreKeyTabBase + "' " + localMsgErr +
                                Environment.NewLine;
                        }
                    }
                    else if (item.IdAssociazione == -1)//da inserire
                    {
                        if (!item.Insert(out localMsgErr))
                        {
                            success = false;
                            msgErr += "Associazione valore: '" + item.ValoreKeyTabBase + "' " + localMsgErr +
                                      Environment.NewLine;
                        }
                    }

                }
                message = "";
                // The form closes only when every operation succeeded; in both cases the list is
                // cleared and the result message is shown through GestException.
                if (success)
                {
                    message = "Aggiornamento effettuato";
                    this.Close();
                }
                else
                {
                    message = "Aggiornamento non effettuato:" + Environment.NewLine + msgErr;
                }
                docCorrente.AssociazioneMultifile = null;
                ClsException.GestException(message, enumErrorType.ERRORE, "btnElabora_Click");

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "btnElabora_Click");
            }
            finally { Cursor.Current = Cursors.Default; }
        }

        /// <summary>
        /// Joins the AssociazioneMultifile lists of all child controls into one new collection and
        /// sets it on the document, replacing the earlier list; for example, children holding 2 and
        /// 3 items give 5. Controls that fail the cast are skipped.
        /// </summary>
        private void GetAssociazioneMultifileCompleta()
        {
            ClsMultiFile_Associazione_Collection associazioneTotale = new ClsMultiFile_Associazione_Collection();
            foreach (var ctr in radPanel1.Controls)
            {
                try
                {
                    var ucTel = (UC_VisualizzatoreMultifile)ctr;
                    associazioneTotale.AddRange(ucTel.AssociazioneMultifile);
                }
                catch (Exception ex)
                {

                }
            }
            docCorrente.AssociazioneMultifile = associazioneTotale;
        }
    }
}
