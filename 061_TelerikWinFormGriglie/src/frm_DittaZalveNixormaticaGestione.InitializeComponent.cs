/*
 * Builds the settings form's layout: delegate grid, delete toolbar, signer page groups and form
 * properties, then finishes initialization of the controls on every page.
 */
using System;
using System.Windows.Forms;
using System.IO.Ports;
using System.Drawing;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;

using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.Data;
using Telerik.WinControls.Styles;

using Lanveren.BusinessObject.Utilities;


namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Classe per la gestione dei dati sulla ditta dello sviluppatore per conto dell'utilizzatore
    /// </summary>
    public partial class frm_DittaZalveNixormaticaGestione
    {
        /// <summary>
        /// The EndInit and ResumeLayout calls at its end close each listed control's
        /// initialization, so this part must run after all those controls are configured.
        /// </summary>
        private void InitializeComponentPart8()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(TelerikWinFormGriglie.frm_DittaZalveNixormaticaGestione));
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn5 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn6 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition2 = new Telerik.WinControls.UI.TableViewDefinition();
            this.grdDelegati.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.LastColumn;
            this.grdDelegati.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;

            gridViewComboBoxColumn3.FieldName = "DescrSintetica";
            gridViewComboBoxColumn3.HeaderText = "Delegato conservazione";
            gridViewComboBoxColumn3.Name = "Delegato";
            gridViewComboBoxColumn3.Width = 174;

            gridViewDateTimeColumn5.CustomFormat = "dd/MM/yyyy";
            gridViewDateTimeColumn5.FieldName = "DtInizioValDelegato";
            gridViewDateTimeColumn5.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            gridViewDateTimeColumn5.FormatInfo = new System.Globalization.CultureInfo("it-IT");
            gridViewDateTimeColumn5.FormatString = "{0:dd/MM/yyyy}";
            gridViewDateTimeColumn5.HeaderText = "Data inizio validità";
            gridViewDateTimeColumn5.Name = "DtInizioValDelegato";
            gridViewDateTimeColumn5.Width = 141;

            gridViewDateTimeColumn6.CustomFormat = "dd/MM/yyyy";
            gridViewDateTimeColumn6.FieldName = "DtFineValDelegato";
            gridViewDateTimeColumn6.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            gridViewDateTimeColumn6.FormatInfo = new System.Globalization.CultureInfo("it-IT");
            gridViewDateTimeColumn6.FormatString = "{0:dd/MM/yyyy}";
            gridViewDateTimeColumn6.HeaderText = "Data fine validità";
            gridViewDateTimeColumn6.Name = "DtFineValDelegato";
            gridViewDateTimeColumn6.Width = 261;

            this.grdDelegati.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewComboBoxColumn3,
            gridViewDateTimeColumn5,
            gridViewDateTimeColumn6});
            this.grdDelegati.MasterTemplate.EnableFiltering = true;
            this.grdDelegati.MasterTemplate.EnableGrouping = false;
            this.grdDelegati.MasterTemplate.ShowFilteringRow = false;
            this.grdDelegati.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdDelegati.MasterTemplate.ViewDefinition = tableViewDefinition2;
            this.grdDelegati.Name = "grdDelegati";
            this.grdDelegati.ShowHeaderCellButtons = true;
            this.grdDelegati.Size = new System.Drawing.Size(606, 477);
            this.grdDelegati.TabIndex = 145;
            this.grdDelegati.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdDelegati_CellBeginEdit);
            this.grdDelegati.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdDelegati_CellValidating);

            this.mnuAssocDelegati.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbStrumentiDelegato});
            this.mnuAssocDelegati.Location = new System.Drawing.Point(0, 0);
            this.mnuAssocDelegati.Name = "mnuAssocDelegati";
            this.mnuAssocDelegati.Size = new System.Drawing.Size(606, 50);
            this.mnuAssocDelegati.TabIndex = 146;
            this.tlbStrumentiDelegato.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbStrumentiDelegato.Image = ((System.Drawing.Image)(resources.GetObject("tlbStrumentiDelegato.Image")));
            this.tlbStrumentiDelegato.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbStrumentiDelegato.Name = "tlbStrumentiDelegato";
            this.tlbStrumentiDelegato.Text = "Elimina";
            this.tlbStrumentiDelegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbStrumentiDelegato.ToolTipText = "Elimina";
            this.tlbStrumentiDelegato.UseCompatibleTextRendering = true;
            this.tlbStrumentiDelegato.Click += new System.EventHandler(this.tlbEliminaDelegato_Click);
            this.radPageAuthSigned.AutoScroll = true;

            this.radPageAuthSigned.Controls.Add(this.gbAutorizedSigned_Domicilio);
            this.radPageAuthSigned.Controls.Add(this.gbAutorizedSigned_PersonaGiuridica);
            this.radPageAuthSigned.Controls.Add(this.gbAutorizedSigned_PersonaFisica);
            this.radPageAuthSigned.Controls.Add(this.gbAutorizedSigned_DatiGenerali);
            this.radPageAuthSigned.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageAuthSigned.Location = new System.Drawing.Point(206, 5);
            this.radPageAuthSigned.Name = "radPageAuthSigned";
            this.radPageAuthSigned.Size = new System.Drawing.Size(606, 927);
            this.radPageAuthSigned.Text = "Autorizzato a firmare";
            // 
            // gbAutorizedSigned_Domicilio
            // 
            this.gbAutorizedSigned_Domicilio.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbAutorizedSigned_Domicilio.Controls.Add(this.txtAutorizedSigned_DomFisc_ComuneStato);
            this.gbAutorizedSigned_Domicilio.Controls.Add(this.txtAutorizedSigned_DomFisc_Cap);
            this.gbAutorizedSigned_Domicilio.Controls.Add(this.txtAutorizedSigned_DomFisc_Provincia);
            this.gbAutorizedSigned_Domicilio.Controls.Add(this.txtAutorizedSigned_DomFisc_NumCivico);
            this.gbAutorizedSigned_Domicilio.Controls.Add(this.txtAutorizedSigned_DomFisc_FrazVia);
            this.gbAutorizedSigned_Domicilio.Controls.Add(this.lblAutorizedSigned_DomFisc_Provincia);
            this.gbAutorizedSigned_Domicilio.Controls.Add(this.lblAutorizedSigned_DomFisc_Cap);
            this.gbAutorizedSigned_Domicilio.Controls.Add(this.lblAutorizedSigned_DomFisc_NumCivico);
            this.gbAutorizedSigned_Domicilio.Controls.Add(this.lblAutorizedSigned_DomFisc_FrazVia);
            this.gbAutorizedSigned_Domicilio.Controls.Add(this.lblAutorizedSigned_DomFisc_ComuneStato);
            this.gbAutorizedSigned_Domicilio.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbAutorizedSigned_Domicilio.HeaderText = "Domicilio fiscale/Sede legale";
            this.gbAutorizedSigned_Domicilio.Location = new System.Drawing.Point(3, 450);
            this.gbAutorizedSigned_Domicilio.Name = "gbAutorizedSigned_Domicilio";
            this.gbAutorizedSigned_Domicilio.Size = new System.Drawing.Size(570, 183);
            this.gbAutorizedSigned_Domicilio.TabIndex = 10;
            this.gbAutorizedSigned_Domicilio.Text = "Domicilio fiscale/Sede legale";
            // 
            // txtAutorizedSigned_DomFisc_ComuneStato
            // 
            this.txtAutorizedSigned_DomFisc_ComuneStato.Location = new System.Drawing.Point(108, 27);
            this.txtAutorizedSigned_DomFisc_ComuneStato.MaxLength = 40;
            this.txtAutorizedSigned_DomFisc_ComuneStato.Name = "txtAutorizedSigned_DomFisc_ComuneStato";
            this.txtAutorizedSigned_DomFisc_ComuneStato.Size = new System.Drawing.Size(300, 23);
            this.txtAutorizedSigned_DomFisc_ComuneStato.TabIndex = 14;
            // 
            // txtAutorizedSigned_DomFisc_Cap
            // 
            this.txtAutorizedSigned_DomFisc_Cap.Location = new System.Drawing.Point(108, 114);
            this.txtAutorizedSigned_DomFisc_Cap.MaxLength = 5;
            this.txtAutorizedSigned_DomFisc_Cap.Name = "txtAutorizedSigned_DomFisc_Cap";
            this.txtAutorizedSigned_DomFisc_Cap.Size = new System.Drawing.Size(62, 23);
            this.txtAutorizedSigned_DomFisc_Cap.TabIndex = 17;
            // 
            // txtAutorizedSigned_DomFisc_Provincia
            // 
            this.txtAutorizedSigned_DomFisc_Provincia.Location = new System.Drawing.Point(108, 143);
            this.txtAutorizedSigned_DomFisc_Provincia.MaxLength = 2;
            this.txtAutorizedSigned_DomFisc_Provincia.Name = "txtAutorizedSigned_DomFisc_Provincia";
            this.txtAutorizedSigned_DomFisc_Provincia.Size = new System.Drawing.Size(62, 23);
            this.txtAutorizedSigned_DomFisc_Provincia.TabIndex = 18;
            // 
            // txtAutorizedSigned_DomFisc_NumCivico
            // 
            this.txtAutorizedSigned_DomFisc_NumCivico.Location = new System.Drawing.Point(108, 85);
            this.txtAutorizedSigned_DomFisc_NumCivico.MaxLength = 6;
            this.txtAutorizedSigned_DomFisc_NumCivico.Name = "txtAutorizedSigned_DomFisc_NumCivico";
            this.txtAutorizedSigned_DomFisc_NumCivico.Size = new System.Drawing.Size(62, 23);
            this.txtAutorizedSigned_DomFisc_NumCivico.TabIndex = 16;
            // 
            // txtAutorizedSigned_DomFisc_FrazVia
            // 
            this.txtAutorizedSigned_DomFisc_FrazVia.Location = new System.Drawing.Point(108, 56);
            this.txtAutorizedSigned_DomFisc_FrazVia.MaxLength = 35;
            this.txtAutorizedSigned_DomFisc_FrazVia.Name = "txtAutorizedSigned_DomFisc_FrazVia";
            this.txtAutorizedSigned_DomFisc_FrazVia.Size = new System.Drawing.Size(300, 23);
            this.txtAutorizedSigned_DomFisc_FrazVia.TabIndex = 15;
            // 
            // lblAutorizedSigned_DomFisc_Provincia
            // 
            this.lblAutorizedSigned_DomFisc_Provincia.Location = new System.Drawing.Point(16, 147);
            this.lblAutorizedSigned_DomFisc_Provincia.Name = "lblAutorizedSigned_DomFisc_Provincia";
            this.lblAutorizedSigned_DomFisc_Provincia.Size = new System.Drawing.Size(56, 19);
            this.lblAutorizedSigned_DomFisc_Provincia.TabIndex = 7;
            this.lblAutorizedSigned_DomFisc_Provincia.Text = "Provincia";
            // 
            // lblAutorizedSigned_DomFisc_Cap
            // 
            this.lblAutorizedSigned_DomFisc_Cap.Location = new System.Drawing.Point(16, 118);
            this.lblAutorizedSigned_DomFisc_Cap.Name = "lblAutorizedSigned_DomFisc_Cap";
            this.lblAutorizedSigned_DomFisc_Cap.Size = new System.Drawing.Size(29, 19);
            this.lblAutorizedSigned_DomFisc_Cap.TabIndex = 6;
            this.lblAutorizedSigned_DomFisc_Cap.Text = "CAP";
            // 
            // lblAutorizedSigned_DomFisc_NumCivico
            // 
            this.lblAutorizedSigned_DomFisc_NumCivico.Location = new System.Drawing.Point(16, 89);
            this.lblAutorizedSigned_DomFisc_NumCivico.Name = "lblAutorizedSigned_DomFisc_NumCivico";
            this.lblAutorizedSigned_DomFisc_NumCivico.Size = new System.Drawing.Size(72, 19);
            this.lblAutorizedSigned_DomFisc_NumCivico.TabIndex = 5;
            this.lblAutorizedSigned_DomFisc_NumCivico.Text = "Num. Civico";
            // 
            // lblAutorizedSigned_DomFisc_FrazVia
            // 
            this.lblAutorizedSigned_DomFisc_FrazVia.Location = new System.Drawing.Point(16, 60);
            this.lblAutorizedSigned_DomFisc_FrazVia.Name = "lblAutorizedSigned_DomFisc_FrazVia";
            this.lblAutorizedSigned_DomFisc_FrazVia.Size = new System.Drawing.Size(74, 19);
            this.lblAutorizedSigned_DomFisc_FrazVia.TabIndex = 4;
            this.lblAutorizedSigned_DomFisc_FrazVia.Text = "Frazione/Via";
            // 
            // lblAutorizedSigned_DomFisc_ComuneStato
            // 
            this.lblAutorizedSigned_DomFisc_ComuneStato.Location = new System.Drawing.Point(16, 31);
            this.lblAutorizedSigned_DomFisc_ComuneStato.Name = "lblAutorizedSigned_DomFisc_ComuneStato";
            this.lblAutorizedSigned_DomFisc_ComuneStato.Size = new System.Drawing.Size(86, 19);
            this.lblAutorizedSigned_DomFisc_ComuneStato.TabIndex = 3;
            this.lblAutorizedSigned_DomFisc_ComuneStato.Text = "Comune/Stato";
            // 
            // gbAutorizedSigned_PersonaGiuridica
            // 
            this.gbAutorizedSigned_PersonaGiuridica.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbAutorizedSigned_PersonaGiuridica.Controls.Add(this.txtAutorizedSigned_Denominazione);
            this.gbAutorizedSigned_PersonaGiuridica.Controls.Add(this.lblAutorizedSigned_Denominazione);
            this.gbAutorizedSigned_PersonaGiuridica.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbAutorizedSigned_PersonaGiuridica.HeaderText = "Persona giuridica";
            this.gbAutorizedSigned_PersonaGiuridica.Location = new System.Drawing.Point(3, 372);
            this.gbAutorizedSigned_PersonaGiuridica.Name = "gbAutorizedSigned_PersonaGiuridica";
            this.gbAutorizedSigned_PersonaGiuridica.Size = new System.Drawing.Size(570, 72);
            this.gbAutorizedSigned_PersonaGiuridica.TabIndex = 9;
            this.gbAutorizedSigned_PersonaGiuridica.Text = "Persona giuridica";
            // 
            // txtAutorizedSigned_Denominazione
            // 
            this.txtAutorizedSigned_Denominazione.Location = new System.Drawing.Point(114, 27);
            this.txtAutorizedSigned_Denominazione.MaxLength = 60;
            this.txtAutorizedSigned_Denominazione.Name = "txtAutorizedSigned_Denominazione";
            this.txtAutorizedSigned_Denominazione.Size = new System.Drawing.Size(300, 23);
            this.txtAutorizedSigned_Denominazione.TabIndex = 13;
            // 
            // lblAutorizedSigned_Denominazione
            // 
            this.lblAutorizedSigned_Denominazione.Location = new System.Drawing.Point(16, 31);
            this.lblAutorizedSigned_Denominazione.Name = "lblAutorizedSigned_Denominazione";
            this.lblAutorizedSigned_Denominazione.Size = new System.Drawing.Size(92, 19);
            this.lblAutorizedSigned_Denominazione.TabIndex = 3;
            this.lblAutorizedSigned_Denominazione.Text = "Denominazione";
            // 
            // gbAutorizedSigned_PersonaFisica
            // 
            this.gbAutorizedSigned_PersonaFisica.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.dtAutorizedSigned_DataNascita);
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.txtAutorizedSigned_Provincia);
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.ddlAutorizedSigned_Sesso);
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.txtAutorizedSigned_ComuneStatoNascita);
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.txtAutorizedSigned_Nome);
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.txtAutorizedSigned_Cognome);
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.lblAutorizedSigned_DataNascita);
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.lblAutorizedSigned_Provincia);
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.lblAutorizedSigned_ComuneStatoNascita);
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.lblAutorizedSigned_Sesso);
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.lblAutorizedSigned_Nome);
            this.gbAutorizedSigned_PersonaFisica.Controls.Add(this.lblAutorizedSigned_Cognome);
            this.gbAutorizedSigned_PersonaFisica.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbAutorizedSigned_PersonaFisica.HeaderText = "Persona fisica";
            this.gbAutorizedSigned_PersonaFisica.Location = new System.Drawing.Point(3, 149);
            this.gbAutorizedSigned_PersonaFisica.Name = "gbAutorizedSigned_PersonaFisica";
            this.gbAutorizedSigned_PersonaFisica.Size = new System.Drawing.Size(570, 217);
            this.gbAutorizedSigned_PersonaFisica.TabIndex = 1;
            this.gbAutorizedSigned_PersonaFisica.Text = "Persona fisica";
            // 
            // dtAutorizedSigned_DataNascita
            // 
            this.dtAutorizedSigned_DataNascita.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtAutorizedSigned_DataNascita.CustomFormat = "dd/MM/yyyy";
            this.dtAutorizedSigned_DataNascita.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtAutorizedSigned_DataNascita.Location = new System.Drawing.Point(147, 172);
            this.dtAutorizedSigned_DataNascita.Name = "dtAutorizedSigned_DataNascita";
            this.dtAutorizedSigned_DataNascita.Size = new System.Drawing.Size(150, 23);
            this.dtAutorizedSigned_DataNascita.TabIndex = 12;
            this.dtAutorizedSigned_DataNascita.TabStop = false;
            this.dtAutorizedSigned_DataNascita.Text = "31/10/2013";
            this.dtAutorizedSigned_DataNascita.Value = new System.DateTime(2013, 10, 31, 14, 46, 32, 296);
            this.dtAutorizedSigned_DataNascita.ValueChanged += new System.EventHandler(this.dtAutorizedSigned_DataNascita_ValueChanged);
            // 
            // txtAutorizedSigned_Provincia
            // 
            this.txtAutorizedSigned_Provincia.Location = new System.Drawing.Point(147, 143);
            this.txtAutorizedSigned_Provincia.MaxLength = 2;
            this.txtAutorizedSigned_Provincia.Name = "txtAutorizedSigned_Provincia";
            this.txtAutorizedSigned_Provincia.Size = new System.Drawing.Size(62, 23);
            this.txtAutorizedSigned_Provincia.TabIndex = 11;
            // 
            // ddlAutorizedSigned_Sesso
            // 
            this.ddlAutorizedSigned_Sesso.DropDownHeight = 120;
            this.ddlAutorizedSigned_Sesso.Location = new System.Drawing.Point(147, 85);
            this.ddlAutorizedSigned_Sesso.Name = "ddlAutorizedSigned_Sesso";
            this.ddlAutorizedSigned_Sesso.Size = new System.Drawing.Size(93, 23);
            this.ddlAutorizedSigned_Sesso.TabIndex = 9;
            // 
            // txtAutorizedSigned_ComuneStatoNascita
            // 
            this.txtAutorizedSigned_ComuneStatoNascita.Location = new System.Drawing.Point(147, 114);
            this.txtAutorizedSigned_ComuneStatoNascita.MaxLength = 40;
            this.txtAutorizedSigned_ComuneStatoNascita.Name = "txtAutorizedSigned_ComuneStatoNascita";
            this.txtAutorizedSigned_ComuneStatoNascita.Size = new System.Drawing.Size(300, 23);
            this.txtAutorizedSigned_ComuneStatoNascita.TabIndex = 10;
            // 
            // txtAutorizedSigned_Nome
            // 
            this.txtAutorizedSigned_Nome.Location = new System.Drawing.Point(147, 56);
            this.txtAutorizedSigned_Nome.MaxLength = 60;
            this.txtAutorizedSigned_Nome.Name = "txtAutorizedSigned_Nome";
            this.txtAutorizedSigned_Nome.Size = new System.Drawing.Size(300, 23);
            this.txtAutorizedSigned_Nome.TabIndex = 8;
            // 
            // txtAutorizedSigned_Cognome
            // 
            this.txtAutorizedSigned_Cognome.Location = new System.Drawing.Point(147, 27);
            this.txtAutorizedSigned_Cognome.MaxLength = 60;
            this.txtAutorizedSigned_Cognome.Name = "txtAutorizedSigned_Cognome";
            this.txtAutorizedSigned_Cognome.Size = new System.Drawing.Size(300, 23);
            this.txtAutorizedSigned_Cognome.TabIndex = 7;
            // 
            // lblAutorizedSigned_DataNascita
            // 
            this.lblAutorizedSigned_DataNascita.Location = new System.Drawing.Point(16, 176);
            this.lblAutorizedSigned_DataNascita.Name = "lblAutorizedSigned_DataNascita";
            this.lblAutorizedSigned_DataNascita.Size = new System.Drawing.Size(73, 19);
            this.lblAutorizedSigned_DataNascita.TabIndex = 8;
            this.lblAutorizedSigned_DataNascita.Text = "Data nascita";
            // 
            // lblAutorizedSigned_Provincia
            // 
            this.lblAutorizedSigned_Provincia.Location = new System.Drawing.Point(16, 147);
            this.lblAutorizedSigned_Provincia.Name = "lblAutorizedSigned_Provincia";
            this.lblAutorizedSigned_Provincia.Size = new System.Drawing.Size(56, 19);
            this.lblAutorizedSigned_Provincia.TabIndex = 7;
            this.lblAutorizedSigned_Provincia.Text = "Provincia";
            // 
            // lblAutorizedSigned_ComuneStatoNascita
            // 
            this.lblAutorizedSigned_ComuneStatoNascita.Location = new System.Drawing.Point(16, 118);
            this.lblAutorizedSigned_ComuneStatoNascita.Name = "lblAutorizedSigned_ComuneStatoNascita";
            this.lblAutorizedSigned_ComuneStatoNascita.Size = new System.Drawing.Size(127, 19);
            this.lblAutorizedSigned_ComuneStatoNascita.TabIndex = 6;
            this.lblAutorizedSigned_ComuneStatoNascita.Text = "Comune/Stato nascita";
            // 
            // lblAutorizedSigned_Sesso
            // 
            this.lblAutorizedSigned_Sesso.Location = new System.Drawing.Point(16, 89);
            this.lblAutorizedSigned_Sesso.Name = "lblAutorizedSigned_Sesso";
            this.lblAutorizedSigned_Sesso.Size = new System.Drawing.Size(37, 19);
            this.lblAutorizedSigned_Sesso.TabIndex = 5;
            this.lblAutorizedSigned_Sesso.Text = "Sesso";
            // 
            // lblAutorizedSigned_Nome
            // 
            this.lblAutorizedSigned_Nome.Location = new System.Drawing.Point(16, 60);
            this.lblAutorizedSigned_Nome.Name = "lblAutorizedSigned_Nome";
            this.lblAutorizedSigned_Nome.Size = new System.Drawing.Size(40, 19);
            this.lblAutorizedSigned_Nome.TabIndex = 4;
            this.lblAutorizedSigned_Nome.Text = "Nome";
            // 
            // lblAutorizedSigned_Cognome
            // 
            this.lblAutorizedSigned_Cognome.Location = new System.Drawing.Point(16, 31);
            this.lblAutorizedSigned_Cognome.Name = "lblAutorizedSigned_Cognome";
            this.lblAutorizedSigned_Cognome.Size = new System.Drawing.Size(60, 19);
            this.lblAutorizedSigned_Cognome.TabIndex = 3;
            this.lblAutorizedSigned_Cognome.Text = "Cognome";
            // 
            // gbAutorizedSigned_DatiGenerali
            // 
            this.gbAutorizedSigned_DatiGenerali.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;

            this.gbAutorizedSigned_DatiGenerali.Controls.Add(this.lblAutorizedSigned_RelevantDocument_NomeFile);
            this.gbAutorizedSigned_DatiGenerali.Controls.Add(this.edAutorizedSigned_RelevantDocument);
            this.gbAutorizedSigned_DatiGenerali.Controls.Add(this.ddlAutorizedSigned_TipoSoggetto);
            this.gbAutorizedSigned_DatiGenerali.Controls.Add(this.txtAutorizedSigned_CodFiscale);

            this.gbAutorizedSigned_DatiGenerali.Controls.Add(this.lblAutorizedSigned_TipoSoggetto);
            this.gbAutorizedSigned_DatiGenerali.Controls.Add(this.lblAutorizedSigned_CodFiscale);
            this.gbAutorizedSigned_DatiGenerali.Controls.Add(this.lblAutorizedSigned_RelevantDocument);
            this.gbAutorizedSigned_DatiGenerali.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbAutorizedSigned_DatiGenerali.HeaderText = "Dati generali";
            this.gbAutorizedSigned_DatiGenerali.Location = new System.Drawing.Point(3, 3);
            this.gbAutorizedSigned_DatiGenerali.Name = "gbAutorizedSigned_DatiGenerali";
            this.gbAutorizedSigned_DatiGenerali.Size = new System.Drawing.Size(570, 140);
            this.gbAutorizedSigned_DatiGenerali.TabIndex = 0;
            this.gbAutorizedSigned_DatiGenerali.Text = "Dati generali";
            // 
            // lblAutorizedSigned_RelevantDocument_NomeFile
            // 
            this.lblAutorizedSigned_RelevantDocument_NomeFile.AutoSize = false;
            this.lblAutorizedSigned_RelevantDocument_NomeFile.Controls.Add(this.lblAutorizedSigned_RelevantDocument_Esporta);
            this.lblAutorizedSigned_RelevantDocument_NomeFile.Controls.Add(this.lblAutorizedSigned_RelevantDocument_Elimina);
            this.lblAutorizedSigned_RelevantDocument_NomeFile.Cursor = System.Windows.Forms.Cursors.Default;
            this.lblAutorizedSigned_RelevantDocument_NomeFile.Location = new System.Drawing.Point(146, 109);
            this.lblAutorizedSigned_RelevantDocument_NomeFile.Name = "lblAutorizedSigned_RelevantDocument_NomeFile";
            this.lblAutorizedSigned_RelevantDocument_NomeFile.Size = new System.Drawing.Size(366, 26);
            this.lblAutorizedSigned_RelevantDocument_NomeFile.TabIndex = 6;
            this.lblAutorizedSigned_RelevantDocument_NomeFile.Text = "ABCDEabcde12345";
            // 
            // lblAutorizedSigned_RelevantDocument_Esporta
            // 
            this.lblAutorizedSigned_RelevantDocument_Esporta.Cursor = System.Windows.Forms.Cursors.Hand;
            this.lblAutorizedSigned_RelevantDocument_Esporta.Dock = System.Windows.Forms.DockStyle.Right;
            this.lblAutorizedSigned_RelevantDocument_Esporta.Image = ((System.Drawing.Image)(resources.GetObject("lblAutorizedSigned_RelevantDocument_Esporta.Image")));
            this.lblAutorizedSigned_RelevantDocument_Esporta.Location = new System.Drawing.Point(314, 0);
            this.lblAutorizedSigned_RelevantDocument_Esporta.Name = "lblAutorizedSigned_RelevantDocument_Esporta";
            this.lblAutorizedSigned_RelevantDocument_Esporta.Size = new System.Drawing.Size(26, 26);
            this.lblAutorizedSigned_RelevantDocument_Esporta.TabIndex = 17;
            this.lblAutorizedSigned_RelevantDocument_Esporta.Click += new System.EventHandler(this.lblAutorizedSigned_RelevantDocument_Esporta_Click);
            // 
            // lblAutorizedSigned_RelevantDocument_Elimina
            // 
            this.lblAutorizedSigned_RelevantDocument_Elimina.Cursor = System.Windows.Forms.Cursors.Hand;
            this.lblAutorizedSigned_RelevantDocument_Elimina.Dock = System.Windows.Forms.DockStyle.Right;
            this.lblAutorizedSigned_RelevantDocument_Elimina.Image = ((System.Drawing.Image)(resources.GetObject("lblAutorizedSigned_RelevantDocument_Elimina.Image")));
            this.lblAutorizedSigned_RelevantDocument_Elimina.Location = new System.Drawing.Point(340, 0);
            this.lblAutorizedSigned_RelevantDocument_Elimina.Name = "lblAutorizedSigned_RelevantDocument_Elimina";
            this.lblAutorizedSigned_RelevantDocument_Elimina.Size = new System.Drawing.Size(26, 26);
            this.lblAutorizedSigned_RelevantDocument_Elimina.TabIndex = 16;
            this.lblAutorizedSigned_RelevantDocument_Elimina.Click += new System.EventHandler(this.lblAutorizedSigned_RelevantDocument_Elimina_Click);
            // 
            // edAutorizedSigned_RelevantDocument
            // 
            this.edAutorizedSigned_RelevantDocument.Location = new System.Drawing.Point(146, 85);
            this.edAutorizedSigned_RelevantDocument.Name = "edAutorizedSigned_RelevantDocument";
            this.edAutorizedSigned_RelevantDocument.Size = new System.Drawing.Size(366, 22);
            this.edAutorizedSigned_RelevantDocument.TabIndex = 5;
            this.edAutorizedSigned_RelevantDocument.ValueChanging += new Telerik.WinControls.UI.ValueChangingEventHandler(this.edAutorizedSigned_RelevantDocument_ValueChanging);
            // 
            // ddlAutorizedSigned_TipoSoggetto
            // 
            this.ddlAutorizedSigned_TipoSoggetto.Location = new System.Drawing.Point(146, 56);
            this.ddlAutorizedSigned_TipoSoggetto.Name = "ddlAutorizedSigned_TipoSoggetto";
            this.ddlAutorizedSigned_TipoSoggetto.Size = new System.Drawing.Size(140, 23);
            this.ddlAutorizedSigned_TipoSoggetto.TabIndex = 4;
            this.ddlAutorizedSigned_TipoSoggetto.SelectedValueChanged += new System.EventHandler(this.ddlAutorizedSigned_TipoSoggetto_SelectedValueChanged);
            // 
            // txtAutorizedSigned_CodFiscale
            // 
            this.txtAutorizedSigned_CodFiscale.Location = new System.Drawing.Point(146, 27);
            this.txtAutorizedSigned_CodFiscale.MaxLength = 16;
            this.txtAutorizedSigned_CodFiscale.Name = "txtAutorizedSigned_CodFiscale";
            this.txtAutorizedSigned_CodFiscale.Size = new System.Drawing.Size(200, 23);
            this.txtAutorizedSigned_CodFiscale.TabIndex = 3;
            // 
            // lblAutorizedSigned_TipoSoggetto
            // 
            this.lblAutorizedSigned_TipoSoggetto.Location = new System.Drawing.Point(16, 60);
            this.lblAutorizedSigned_TipoSoggetto.Name = "lblAutorizedSigned_TipoSoggetto";
            this.lblAutorizedSigned_TipoSoggetto.Size = new System.Drawing.Size(83, 19);
            this.lblAutorizedSigned_TipoSoggetto.TabIndex = 2;
            this.lblAutorizedSigned_TipoSoggetto.Text = "Tipo soggetto";
            // 
            // lblAutorizedSigned_CodFiscale
            // 
            this.lblAutorizedSigned_CodFiscale.Location = new System.Drawing.Point(16, 31);
            this.lblAutorizedSigned_CodFiscale.Name = "lblAutorizedSigned_CodFiscale";
            this.lblAutorizedSigned_CodFiscale.Size = new System.Drawing.Size(81, 19);
            this.lblAutorizedSigned_CodFiscale.TabIndex = 1;
            this.lblAutorizedSigned_CodFiscale.Text = "Codice fiscale";
            // 
            // lblAutorizedSigned_RelevantDocument
            // 
            this.lblAutorizedSigned_RelevantDocument.Location = new System.Drawing.Point(16, 88);
            this.lblAutorizedSigned_RelevantDocument.Name = "lblAutorizedSigned_RelevantDocument";
            this.lblAutorizedSigned_RelevantDocument.Size = new System.Drawing.Size(118, 19);
            this.lblAutorizedSigned_RelevantDocument.TabIndex = 0;
            this.lblAutorizedSigned_RelevantDocument.Text = "Documento allegato";
            // 
            // pnlTesta
            // 
            this.pnlTesta.Controls.Add(this.lblCodice);
            this.pnlTesta.Controls.Add(this.txtCodice);
            this.pnlTesta.Controls.Add(this.radLabel1);
            this.pnlTesta.Controls.Add(this.txtDescrizione);
            this.pnlTesta.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlTesta.Location = new System.Drawing.Point(0, 50);
            this.pnlTesta.Name = "pnlTesta";
            this.pnlTesta.Size = new System.Drawing.Size(817, 80);
            this.pnlTesta.TabIndex = 4;
            // 
            // frm_DittaZalveNixormaticaGestione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(817, 667);
            this.Controls.Add(this.pgDitta);
            this.Controls.Add(this.pnlTesta);
            this.Controls.Add(this.radMenu);
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(825, 700);
            this.Name = "frm_DittaZalveNixormaticaGestione";
            base.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Configurazione";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_DittaZalveNixormaticaGestione_FormClosed);
            this.Load += new System.EventHandler(this.frm_DittaZalveNixormaticaGestione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pgDitta)).EndInit();
            this.pgDitta.ResumeLayout(false);
            this.radPageFE_Titolare.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radgbTitolareContabilita)).EndInit();
            this.radgbTitolareContabilita.ResumeLayout(false);
            this.radgbTitolareContabilita.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblTitContab_RelevantDocument_NomeFile)).EndInit();
            this.lblTitContab_RelevantDocument_NomeFile.ResumeLayout(false);
            this.lblTitContab_RelevantDocument_NomeFile.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblTitContab_RelevantDocument_Esporta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTitContab_RelevantDocument_Elimina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edTitContab_RelevantDocument)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTitContab_RelevantDocument)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_CodiceUnivoco)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTitContab_CodiceUnivoco)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_CodFiscale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radAnnoImpostaInfrannuale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel90)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chTitContab_FatturazioneElettronica)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_PartIva)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTitContab_TipoSoggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel15)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_DomFisc_ComuneStato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_DomFisc_Cap)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_DomFisc_Provincia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel14)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel12)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_DomFisc_NumCivico)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_DomFisc_FrazVia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel13)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radgbTitPersonaGiuridica)).EndInit();
            this.radgbTitPersonaGiuridica.ResumeLayout(false);
            this.radgbTitPersonaGiuridica.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_Denominazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radgbTitPersonaFisica)).EndInit();
            this.radgbTitPersonaFisica.ResumeLayout(false);
            this.radgbTitPersonaFisica.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_Cognome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_DataNascita)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_Nome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_Provincia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTitContab_Sesso)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTitContab_ComuneStatoNascita)).EndInit();
            this.radPageFE_Trasmittente.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Tramisttente_IdPaese)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel44)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel49)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_ProgressivoInvio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Tramisttente_IdCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Trasmittente_Telefono)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Trasmittente_Email)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel47)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel48)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel45)).EndInit();
            this.radPageFE_Cedente.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).EndInit();
            this.radGroupBox3.ResumeLayout(false);
            this.radGroupBox3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel55)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_IdPaese)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_IdCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Indirizzo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel54)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupBox1)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.optNomeCognome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opDenominazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Denominazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel51)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Nome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Cognome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel50)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel53)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFE_Cedente_RegimeFiscale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_CodiceFiscale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtFE_Cedente_DataIscrizioneAlbo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Nazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel68)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Provincia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel67)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Comune)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel66)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Cap)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel65)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_NumeroCivico)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel64)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel63)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel62)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel61)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_ProvinciaAlbo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_NumeroIscrizioneAlbo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel60)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel59)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_AlboProfessionale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.FE_Cedente_AlboProfessionale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_CodEori)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel57)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Titolo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel56)).EndInit();
            this.radPageFE_CedenteDettaglio.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox16)).EndInit();
            this.radGroupBox16.ResumeLayout(false);
            this.radGroupBox16.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_RifAmministrazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel82)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox8)).EndInit();
            this.radGroupBox8.ResumeLayout(false);
            this.radGroupBox8.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel70)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Contatti_Telefono)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Contatti_Fax)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Contatti_Email)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel81)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel80)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFE_Cedente_Contatti_Presente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox7)).EndInit();
            this.radGroupBox7.ResumeLayout(false);
            this.radGroupBox7.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Rea_Ufficio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFE_Cedente_Rea_Presente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel69)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFE_Cedente_Rea_StatoLiquidazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel76)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel77)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel79)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFE_Cedente_Rea_SocioUnico)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel78)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Rea_Capitale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Rea_Numero)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox6)).EndInit();
            this.radGroupBox6.ResumeLayout(false);
            this.radGroupBox6.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel58)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Organiz_Nazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel75)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Organiz_Provincia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Organiz_Indirizzo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Organiz_Comune)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Organiz_NumeroCivico)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel74)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel71)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel72)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel73)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Cedente_Organiz_Cap)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFE_Cedente_Organiz_Presente)).EndInit();
            this.radPageFE_Rappresent.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox9)).EndInit();
            this.radGroupBox9.ResumeLayout(false);
            this.radGroupBox9.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel85)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel86)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Rappresent_IdPaese)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel95)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupBox2)).EndInit();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.optRapNomeCognome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optRappDenominazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel112)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel113)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Rappresent_Denominazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Rappresent_Nome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Rappresent_Cognome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Rappresent_Titolo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Rappresent_IdCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Rappresent_CodiceFiscale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Rappresent_CodEori)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel94)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel87)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFE_Rappresent_Presente)).EndInit();
            this.radPageFE_Terzo.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox10)).EndInit();
            this.radGroupBox10.ResumeLayout(false);
            this.radGroupBox10.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.groupBox6)).EndInit();
            this.groupBox6.ResumeLayout(false);
            this.groupBox6.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.optTerzoCodFisc)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optTerzoPartitaIva)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel99)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel100)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Terzo_IdPaese)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Terzo_IdCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Terzo_CodiceFiscale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupBox3)).EndInit();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.optTerzoNomeCognome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optTerzoDenominazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel97)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel98)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Terzo_Denominazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Terzo_Nome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Terzo_Cognome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Terzo_CodEori)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFE_Terzo_Presente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel83)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel84)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFE_Terzo_Titolo)).EndInit();
            this.radPageFE_RespFormPdV.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox15_Arancia)).EndInit();
            this.radGroupBox15_Arancia.ResumeLayout(false);
            this.radGroupBox15_Arancia.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radTxtRespFormPdV_Cognome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel114_Arancia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel43_Arancia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radTxtRespFormPdV_CodFiscale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radTxtRespFormPdV_Nome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel101_Arancia)).EndInit();
            this.radPageFE_Pec.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox15)).EndInit();
            this.radGroupBox15.ResumeLayout(false);
            this.radGroupBox15.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_MailboxArchivio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel122)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel120)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_ImapPort)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel119)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_PasswordPec)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_UsernamePec)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel118)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbPassive_ProtocolloSmtp)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel31)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_NomeAllegatoCert)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel40)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_Mailbox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel43)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_ImapAddress)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel46)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_MaxDimFattInBytes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel96)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel101)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_PreavvisoIsNonConsegna)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_IndirizzoPec)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel111)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_SmtpPec)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel114)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_PortaPec)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel115)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel116)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassive_IndirizzoPecSdi)).EndInit();

        }
    }
}
