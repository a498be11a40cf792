/*
 * Lets the logged-in user manage named scanner-parameter profiles. The user's profiles are loaded
 * into a drop-down, and choosing one hands its code to an embedded parameters control, which shows
 * that profile's settings. Saving reads the settings back from that control and writes a profile
 * row plus two value records, current and default, both keyed by profile code and login. The
 * drop-down and a name text box sit in the same spot, and whichever is visible decides whether
 * save updates an existing profile or inserts a new one. Administrators can also copy a profile to
 * other users, and any user can delete the selected profile.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.ScannerTwain
{
   /// <summary>
   /// Form that hosts the profile list, the menu actions and the parameters control, and keeps them
   /// in step.
   /// </summary>
   public class ParametriScanner : VELTADEX_RadForm
    {
        /// <summary>
        /// Not created by InitializeComponent: the constructor builds it and places it in
        /// radPanel2.
        /// </summary>
        private UC_ParametriScanner ucParametriScanner1;
        private System.ComponentModel.IContainer components = null;
        private VELTADEX_RadMenuItem Impostazioni;
        private VELTADEX_RadMenuItem radMenuItem1;
        /// <summary>
        /// The top RadMenu holding the Nuovo, Salva, Ripristina, Strumenti and Chiudi items,
        /// despite its name.
        /// </summary>
        private Telerik.WinControls.UI.RadMenu btnSalvaProvilo;
        private VELTADEX_RadMenuItem btnSalvaProfilo;
        /// <summary>
        /// The designer fills this with two fixed items, but CaricaProfili replaces them by binding
        /// a DataSource.
        /// </summary>
        private Telerik.WinControls.UI.RadDropDownList cmbProfili;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private VELTADEX_RadMenuItem btnChiudi;
        private VELTADEX_RadMenuItem btnNuovoProfilo;
        /// <summary>
        /// Same location and size as cmbProfili; the code keeps only one of the two visible, and
        /// its visibility marks "new profile" mode.
        /// </summary>
        private Telerik.WinControls.UI.RadTextBox txtProfilo;
        private VELTADEX_RadMenuItem btnAnnulla;
        private VELTADEX_RadMenuItem btnPropagaProfilo;
        private VELTADEX_RadMenuItem btnEliminaProfilo;
        private VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadPanel radPanel2;

        public ParametriScanner()
        {
            InitializeComponent();
            // Must run after InitializeComponent, because radPanel2 does not exist before it.
            this.ucParametriScanner1 = new UC_ParametriScanner();
            this.radPanel2.Controls.Add(this.ucParametriScanner1);
        }
        
        private void ParametriScanner_Load(object sender, EventArgs e)
        {
            this.CaricaProfili();
            // Only administrators see the propagate command; everyone else gets it hidden, not
            // just disabled.
            if (ClsFramework.IsAmministratore)
                btnPropagaProfilo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            else
                btnPropagaProfilo.Visibility = Telerik.WinControls.ElementVisibility.Hidden;

        }

        /// <summary>
        /// Rebinds the drop-down to the current login's profiles and switches back to drop-down
        /// mode; with no login it does nothing, and both controls keep their designer state
        /// (hidden).
        /// </summary>
        private void CaricaProfili()
        {
            if (ClsFramework.Login != null)
            {
                // Clears any typed text before rebinding, so a stale name is not shown over the
                // new list.
                this.cmbProfili.Text = "";
                this.cmbProfili.Visible = true;
                this.txtProfilo.Visible = false;

                ClsAcquisizione_Profili objProfili = new ClsAcquisizione_Profili();
                ClsAcquisizione_Profili.ClsAcquisizione_Profili_Collection ltProfili = objProfili.GetByPKlogin(ClsFramework.Login);

                this.cmbProfili.DataSource = ltProfili;

                // Descrizione is shown to the user, and Codice is what SelectedValue yields once
                // this mapping applies.
                this.cmbProfili.DisplayMember = "Descrizione";
                this.cmbProfili.ValueMember = "Codice";
            }
        }

        /// <summary>
        /// Pushes the selected code to the parameters control; this is -1 when nothing is selected
        /// or a new name is being typed.
        /// </summary>
        private void cmbProfili_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            int codProfilo = this.GetCodiceProfilo();
            this.ucParametriScanner1.SetParametriScannerProfili(codProfilo);
        }

        /// <summary>
        /// Returns the selected profile code, or -1 when the drop-down is hidden, nothing is
        /// selected, or reading the value throws; the -1 sentinel drives the update/insert choice
        /// in btnSalvaProfilo_Click.
        /// </summary>
        private int GetCodiceProfilo()
        {
            try
            {
                if (!this.cmbProfili.Visible || this.cmbProfili.SelectedIndex < 0)
                    return -1;

                object objCodisceProfilo = this.cmbProfili.SelectedValue;
                int codProfilo = 0;
                // SelectedValue is either an Int32 code (ValueMember applied) or the bound profile
                // object itself; each shape is read differently.
                if (objCodisceProfilo.GetType().Name == "Int32")
                {
                    codProfilo = Convert.ToInt32(objCodisceProfilo);
                }
                else
                {
                    codProfilo = ((ClsAcquisizione_Profili)this.cmbProfili.SelectedValue).Codice;
                }
                return codProfilo;
            }
            catch
            {
                return -1;
            }
        }
        
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        /// <summary>
        /// Saves the parameters shown in the control to the selected profile, or creates a profile
        /// from the typed name, then reloads and reselects it.
        /// </summary>
        private void btnSalvaProfilo_Click(object sender, EventArgs e)
        {
            ClsAcquisizioneValori valoriInseriti = this.ucParametriScanner1.GetParametriScanner();
            ClsAcquisizioneValoriCorrenti valoricorrenti = new ClsAcquisizioneValoriCorrenti();
            ClsAcquisizioneValoriDefault valoriDefault = new ClsAcquisizioneValoriDefault();

            int codProfilo = this.GetCodiceProfilo();
            // Existing profile: rename it to whatever text the drop-down now holds, then fetch its
            // two value records so they are updated rather than duplicated.
            if (codProfilo > -1)
            {
                ClsAcquisizione_Profili profilo = new ClsAcquisizione_Profili();
                profilo = profilo.GetByPK(codProfilo,ClsFramework.Login);
                if (profilo != null)
                {
                    profilo.Descrizione = this.cmbProfili.Text;
                    profilo.Update();
                }
                // A lookup may come back null; the null checks below then create fresh records for
                // this code.
                valoricorrenti = valoricorrenti.GetByPK(codProfilo, ClsFramework.Login);
                valoriDefault = valoriDefault.GetByPK(codProfilo, ClsFramework.Login);
            }
            else
            {
                // New profile: a blank or whitespace-only name stops the save before anything is
                // written.
                if (string.IsNullOrEmpty(this.txtProfilo.Text.Trim()))
                {
                    Utility.ClsException.GestException("Inserire la descrizione del profilo", enumErrorType.ActionIndication, "btnSalvaProfilo_Click");
                    return;
                }
                ClsAcquisizione_Profili objProfiliUtente = new ClsAcquisizione_Profili();
                objProfiliUtente.Descrizione = this.txtProfilo.Text;
                objProfiliUtente.Utente = ClsFramework.Login;
                // Insert returns the new profile's code, which keys both value records below.
                codProfilo = objProfiliUtente.Insert();
                // A brand-new profile has no value records yet, so both are built fresh below.
                valoricorrenti = null;
                valoriDefault = null;
            }
            if (valoricorrenti == null)
            {
                valoricorrenti = new ClsAcquisizioneValoriCorrenti();
                // The record stores the code as a short, so the int code is narrowed here.
                valoricorrenti.CodiceProfilo = (short)codProfilo;
            }
            if (valoriDefault == null)
            {
                valoriDefault = new ClsAcquisizioneValoriDefault();
                valoriDefault.CodiceProfilo = (short)codProfilo;
            }

            //Memorizzo valori
            ValorizzaValori(valoriInseriti, valoricorrenti, valoriDefault,ClsFramework.Login);
            // Both records receive identical values, so current and default match right after a
            // save.
            valoricorrenti.Update();
            valoriDefault.Update();

            // Reloading returns to drop-down mode. Reselecting by code may throw, and that error
            // is swallowed so the completion message still appears.
            this.CaricaProfili();
            try
            {
                this.cmbProfili.SelectedValue = codProfilo;
            }
            catch { }

            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Aggiornamento effettuato", enumErrorType.OperationCompleted, "btnSalvaProfilo_Click");
        }
        /// <summary>
        /// Copies the same ten scanner settings from the form values into both the current and the
        /// default record, and stamps both with the login.
        /// </summary>
        private static void ValorizzaValori(ClsAcquisizioneValori valoriInseriti, ClsAcquisizioneValoriCorrenti valoricorrenti, ClsAcquisizioneValoriDefault valoriDefault,string Login)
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
            valoricorrenti.Utente = Login;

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
            valoriDefault.Utente = Login;

        }
        /// <summary>
        /// Switches to name-entry mode; from now on GetCodiceProfilo returns -1, so the next save
        /// inserts.
        /// </summary>
        private void btnNuovoProfilo_Click(object sender, EventArgs e)
        {
            this.txtProfilo.Text = "";
            this.txtProfilo.Visible = true;
            this.cmbProfili.Visible = false;
        }
        /// <summary>
        /// Discards name-entry mode and any unsaved choice by reloading the list from storage.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            this.CaricaProfili();
        }
                
        /// <summary>
        /// Copies the selected profile, by description, to each user picked in a dialog. For every
        /// user, an existing profile with the same description is deleted, a new profile is
        /// inserted, and the value records read once here are written as new rows under that code
        /// and user.
        /// </summary>
        private void btnPropagaProfilo_Click(object sender, EventArgs e)
        {
            try
            {
                int profilo = GetCodiceProfilo();
                // Rejects 0 as well as the -1 sentinel, so profile code 0 cannot be propagated.
                if (profilo <= 0)
                {
                    Utility.ClsException.GestException("Selezionare un profilo valido", enumErrorType.OperationCompleted, "btnPropagaProfilo_Click");
                    return;
                }
                string profiloDes = this.cmbProfili.SelectedItem.Text;

                frmSelezionaUtenti frmSelUtenti = new frmSelezionaUtenti(profiloDes);
                frmSelUtenti.ShowDialog();

                // A null list means the dialog returned no selection, and nothing is done.
                if (frmSelUtenti.ltUtentiSelezionati != null)
                {
                    bool bEseguito = false;
                    ClsAcquisizioneValoriCorrenti valCorrenti = new ClsAcquisizioneValoriCorrenti();
                    ClsAcquisizioneValoriDefault valDefault = new ClsAcquisizioneValoriDefault();
                    // Read once from the current user's profile; the same two objects are reused
                    // and rewritten for every target user.
                    valCorrenti = valCorrenti.GetByPK(profilo, ClsFramework.Login);
                    valDefault = valDefault.GetByPK(profilo, ClsFramework.Login);
                    foreach (string utenteSel in frmSelUtenti.ltUtentiSelezionati)
                    {
                        if (ClsAcquisizione_Profili.GetEsistenzaByDescrizioneLogin(profiloDes, utenteSel))
                        {
                            //Elimino vecchio profilo 
                            if(!EliminaProfilo(null, utenteSel,profiloDes))
                            {
                                Utility.ClsException.GestException("Attenzione non è stato possibile eliminare il profilo " + profiloDes + " per l'utente " + utenteSel + ". " + Environment.NewLine + "Elaborazione sospesa.", enumErrorType.Warning, "btnPropagaProfilo_Click");
                                return;
                            }
                        }

                        ClsAcquisizione_Profili acqPro = new ClsAcquisizione_Profili();
                        acqPro.Descrizione = profiloDes;
                        acqPro.Utente = utenteSel;
                        int codProfilo = acqPro.Insert();

                        valCorrenti.CodiceProfilo = (short)codProfilo;
                        valCorrenti.Utente = utenteSel;
                        // IsNew forces Update to insert a new row instead of overwriting the
                        // source profile's record, which these objects were loaded from.
                        valCorrenti.IsNew = true;
                        valCorrenti.Update();

                        valDefault.CodiceProfilo = (short)codProfilo;
                        valDefault.Utente = utenteSel;
                        valDefault.IsNew = true;
                        valDefault.Update();

                        bEseguito = true;
                    }

                    // The completion message appears only if at least one user was processed.
                    if(bEseguito)
                        Utility.ClsException.GestException("Elaborazione terminata", enumErrorType.OperationCompleted, "btnPropagaProfilo_Click");
                }


            }
            catch(Exception err )
            {
                Utility.ClsException.GestException("Errore nell'aggiornamento dei profili. Err: " + err.Message, enumErrorType.Warning, "btnPropagaProfilo_Click");
            }

        }

        /// <summary>
        /// Deletes the selected profile of the current login after checking that a profile is
        /// selected and that its value parses as an integer code.
        /// </summary>
        private void btnEliminaProfilo_Click(object sender, EventArgs e)
        {
            if (!this.cmbProfili.Visible || this.cmbProfili.SelectedIndex < 0)
            {
                Utility.ClsException.GestException("Selezionare il profilo da eliminare ", enumErrorType.OperationCompleted, "btnEliminaProfilo_Click");
                return;
            }
            int idProfilo = 0;
            if (!int.TryParse(this.cmbProfili.SelectedValue.ToString(), out idProfilo))
            {
                Utility.ClsException.GestException("Non è stato possibile estrarre il codice profilo. ", enumErrorType.Warning, "btnEliminaProfilo_Click");
                return;
            }

            // The description is unused when a code is passed, so an empty string is enough.
            if (this.EliminaProfilo(idProfilo, ClsFramework.Login,""))
            {
                this.CaricaProfili();
            }
        }

        /// <summary>
        /// Deletes one profile for a login, found by code when idCodice has a value, otherwise by
        /// description. A profile that is not found counts as success. Dependent value records and
        /// a matching preference go first, then the profile itself. Any exception is reported and
        /// yields false.
        /// </summary>
        private bool EliminaProfilo(int? idCodice, string login, string descrizione)
        {
            try
            {
                ClsAcquisizione_Profili acqPro = new ClsAcquisizione_Profili();
                if (idCodice != null)
                {
                    acqPro = acqPro.GetByPK(idCodice.Value, login);
                }
                else
                {
                    acqPro = acqPro.GetByPKLoginDescrizione(descrizione, login);
                }
                if (acqPro == null)
                {
                    return true;
                }
                ClsAcquisizioneValoriCorrenti valCorrente = new ClsAcquisizioneValoriCorrenti();
                ClsAcquisizioneValoriDefault valDefault = new ClsAcquisizioneValoriDefault();

                valCorrente = valCorrente.GetByPK(acqPro.Codice, login);
                valDefault = valDefault.GetByPK(acqPro.Codice, login);

                valCorrente.Delete();
                valDefault.Delete();

                //Dissocio profilo da login
                ClsAcquisizione_PreferenzeUtenti prefUtente = new ClsAcquisizione_PreferenzeUtenti();
                prefUtente = prefUtente.GetByLogin(login);
                // The user's preference is removed only when its last-used profile is the one
                // being deleted and is not 0.
                if (prefUtente != null && prefUtente.LastProfilo != 0)
                {
                    if (prefUtente.LastProfilo == acqPro.Codice)
                    {
                        prefUtente.Delete();
                    }
                }

                // The profile row is removed last, after every record that refers to its code.
                acqPro.Delete();

                return true;
            }
            catch (Exception e)
            {
                Utility.ClsException.GestException("Errore nell'eliminazione del profilo. Err:" + e.Message, enumErrorType.Warning, "EliminaProfilo");
                return false;
            }
        }

        /// <summary>
        /// Disposes designer components along with the form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout: the menu is 50 pixels high at the top, radPanel1 (label, drop-down,
        /// name box) is docked below it, and radPanel2 fills the rest for the parameters control.
        /// It also wires the Load, selection and menu click handlers.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.RadListDataItem radListDataItem1 = new Telerik.WinControls.UI.RadListDataItem();
            Telerik.WinControls.UI.RadListDataItem radListDataItem2 = new Telerik.WinControls.UI.RadListDataItem();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ParametriScanner));
            this.Impostazioni = new VELTADEX_RadMenuItem();
            this.radMenuItem1 = new VELTADEX_RadMenuItem();
            this.txtProfilo = new Telerik.WinControls.UI.RadTextBox();
            this.cmbProfili = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.btnSalvaProvilo = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovoProfilo = new VELTADEX_RadMenuItem();
            this.btnSalvaProfilo = new VELTADEX_RadMenuItem();
            this.btnAnnulla = new VELTADEX_RadMenuItem();
            this.btnStrumenti = new VELTADEX_RadMenuItem();
            this.btnPropagaProfilo = new VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnEliminaProfilo = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.radPanel2 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.txtProfilo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProfili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSalvaProvilo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // Impostazioni
            // 
            this.Impostazioni.BorderHighlightColor = System.Drawing.Color.White;
            this.Impostazioni.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.Impostazioni.Name = "Impostazioni";
            this.Impostazioni.Text = "Impostazioni";
            this.Impostazioni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.Impostazioni.ToolTipText = "Impostazioni";
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuItem1.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "Impostazioni";
            this.radMenuItem1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.radMenuItem1.ToolTipText = "Impostazioni";
            // 
            // txtProfilo
            // 
            this.txtProfilo.Location = new System.Drawing.Point(65, 11);
            this.txtProfilo.Name = "txtProfilo";
            this.txtProfilo.Size = new System.Drawing.Size(202, 23);
            this.txtProfilo.TabIndex = 22;
            this.txtProfilo.TabStop = false;
            this.txtProfilo.Visible = false;
            // 
            // cmbProfili
            // 
            this.cmbProfili.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            radListDataItem1.Text = "Piano";
            radListDataItem2.Text = "Alimentazione";
            this.cmbProfili.Items.Add(radListDataItem1);
            this.cmbProfili.Items.Add(radListDataItem2);
            this.cmbProfili.Location = new System.Drawing.Point(65, 11);
            this.cmbProfili.Name = "cmbProfili";
            this.cmbProfili.Size = new System.Drawing.Size(202, 23);
            this.cmbProfili.TabIndex = 21;
            this.cmbProfili.Visible = false;
            this.cmbProfili.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbProfili_SelectedIndexChanged);
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(12, 15);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(38, 19);
            this.radLabel1.TabIndex = 20;
            this.radLabel1.Text = "Profili";
            // 
            // btnSalvaProvilo
            // 
            this.btnSalvaProvilo.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovoProfilo,
            this.btnSalvaProfilo,
            this.btnAnnulla,
            this.btnStrumenti,
            this.btnChiudi});
            this.btnSalvaProvilo.Location = new System.Drawing.Point(0, 0);
            this.btnSalvaProvilo.Name = "btnSalvaProvilo";
            this.btnSalvaProvilo.Size = new System.Drawing.Size(692, 50);
            this.btnSalvaProvilo.TabIndex = 2;
            // 
            // btnNuovoProfilo
            // 
            this.btnNuovoProfilo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovoProfilo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovoProfilo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovoProfilo.Image")));
            this.btnNuovoProfilo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovoProfilo.Name = "btnNuovoProfilo";
            this.btnNuovoProfilo.Tag = "Nuovo profilo";
            this.btnNuovoProfilo.Text = "Nuovo";
            this.btnNuovoProfilo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovoProfilo.ToolTipText = "Nuovo";
            this.btnNuovoProfilo.Click += new System.EventHandler(this.btnNuovoProfilo_Click);
            // 
            // btnSalvaProfilo
            // 
            this.btnSalvaProfilo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaProfilo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaProfilo.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaProfilo.Image")));
            this.btnSalvaProfilo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaProfilo.Name = "btnSalvaProfilo";
            this.btnSalvaProfilo.Tag = "Salva";
            this.btnSalvaProfilo.Text = "Salva";
            this.btnSalvaProfilo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaProfilo.ToolTipText = "Salva";
            this.btnSalvaProfilo.Click += new System.EventHandler(this.btnSalvaProfilo_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Tag = "Ripristina";
            this.btnAnnulla.Text = "Ripristina";
            this.btnAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAnnulla.ToolTipText = "Ripristina";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnPropagaProfilo,
            this.radMenuSeparatorItem1,
            this.btnEliminaProfilo});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnPropagaProfilo
            // 
            this.btnPropagaProfilo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnPropagaProfilo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnPropagaProfilo.Image = null;
            this.btnPropagaProfilo.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnPropagaProfilo.Name = "btnPropagaProfilo";
            this.btnPropagaProfilo.Text = "Propaga profilo ad altro utente";
            this.btnPropagaProfilo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnPropagaProfilo.ToolTipText = "Propaga profilo ad altro utente";
            this.btnPropagaProfilo.Click += new System.EventHandler(this.btnPropagaProfilo_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnEliminaProfilo
            // 
            this.btnEliminaProfilo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaProfilo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaProfilo.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaProfilo.Image")));
            this.btnEliminaProfilo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaProfilo.Name = "btnEliminaProfilo";
            this.btnEliminaProfilo.Text = "Elimina";
            this.btnEliminaProfilo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEliminaProfilo.ToolTipText = "Elimina";
            this.btnEliminaProfilo.Click += new System.EventHandler(this.btnEliminaProfilo_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Esci";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.txtProfilo);
            this.radPanel1.Controls.Add(this.cmbProfili);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 60);
            this.radPanel1.TabIndex = 3;
            // 
            // radPanel2
            // 
            this.radPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel2.Location = new System.Drawing.Point(0, 110);
            this.radPanel2.Name = "radPanel2";
            this.radPanel2.Size = new System.Drawing.Size(692, 407);
            this.radPanel2.TabIndex = 4;
            // 
            // ParametriScanner
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.ClientSize = new System.Drawing.Size(692, 517);
            this.Controls.Add(this.radPanel2);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.btnSalvaProvilo);
            this.Name = "ParametriScanner";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Profili parametri scanner";
            this.Load += new System.EventHandler(this.ParametriScanner_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtProfilo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProfili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSalvaProvilo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
