namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Summary description for frm_DittaZalveNixormaticaGestione.
    /// </summary>
    public partial class frm_DittaZalveNixormaticaGestione : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        private void InitializeComponentPart3()
        {
            // 
            // txtTitContab_DataNascita
            // 
            this.txtTitContab_DataNascita.Name = "txtTitContab_DataNascita";
            this.txtTitContab_DataNascita.Size = new System.Drawing.Size(150, 23);
            this.txtTitContab_DataNascita.TabIndex = 16;
            this.txtTitContab_DataNascita.TabStop = false;
            this.txtTitContab_DataNascita.Text = "31/10/2013";
            this.txtTitContab_DataNascita.Value = new System.DateTime(2013, 10, 31, 14, 46, 32, 296);
            this.txtTitContab_DataNascita.ValueChanged += new System.EventHandler(this.txtTitContab_DataNascita_ValueChanged);
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(10, 32);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(60, 19);
            this.radLabel4.TabIndex = 32;
            this.radLabel4.Text = "Cognome";
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(10, 177);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(73, 19);
            this.radLabel9.TabIndex = 42;
            this.radLabel9.Text = "Data nascita";
            // 
            // txtTitContab_Nome
            // 
            this.txtTitContab_Nome.Location = new System.Drawing.Point(146, 57);
            this.txtTitContab_Nome.MaxLength = 60;
            this.txtTitContab_Nome.Name = "txtTitContab_Nome";
            this.txtTitContab_Nome.Size = new System.Drawing.Size(300, 23);
            this.txtTitContab_Nome.TabIndex = 12;
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(10, 148);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(56, 19);
            this.radLabel8.TabIndex = 41;
            this.radLabel8.Text = "Provincia";
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(10, 61);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(40, 19);
            this.radLabel5.TabIndex = 34;
            this.radLabel5.Text = "Nome";
            // 
            // txtTitContab_Provincia
            // 
            this.txtTitContab_Provincia.Location = new System.Drawing.Point(147, 144);
            this.txtTitContab_Provincia.MaxLength = 2;
            this.txtTitContab_Provincia.Name = "txtTitContab_Provincia";
            this.txtTitContab_Provincia.Size = new System.Drawing.Size(62, 23);
            this.txtTitContab_Provincia.TabIndex = 15;
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(10, 90);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(37, 19);
            this.radLabel6.TabIndex = 35;
            this.radLabel6.Text = "Sesso";
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(10, 119);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(127, 19);
            this.radLabel7.TabIndex = 38;
            this.radLabel7.Text = "Comune/Stato nascita";
            // 
            // ddlTitContab_Sesso
            // 
            this.ddlTitContab_Sesso.DropDownHeight = 120;
            this.ddlTitContab_Sesso.Location = new System.Drawing.Point(146, 86);
            this.ddlTitContab_Sesso.Name = "ddlTitContab_Sesso";
            this.ddlTitContab_Sesso.Size = new System.Drawing.Size(93, 23);
            this.ddlTitContab_Sesso.TabIndex = 13;
            // 
            // txtTitContab_ComuneStatoNascita
            // 
            this.txtTitContab_ComuneStatoNascita.Location = new System.Drawing.Point(146, 115);
            this.txtTitContab_ComuneStatoNascita.MaxLength = 40;
            this.txtTitContab_ComuneStatoNascita.Name = "txtTitContab_ComuneStatoNascita";
            this.txtTitContab_ComuneStatoNascita.Size = new System.Drawing.Size(300, 23);
            this.txtTitContab_ComuneStatoNascita.TabIndex = 14;
            // 
            // radPageFE_Trasmittente
            // 
            this.radPageFE_Trasmittente.AutoScroll = true;
            this.radPageFE_Trasmittente.Controls.Add(this.radGroupBox2);
            this.radPageFE_Trasmittente.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageFE_Trasmittente.Location = new System.Drawing.Point(206, 5);
            this.radPageFE_Trasmittente.Name = "radPageFE_Trasmittente";
            this.radPageFE_Trasmittente.Size = new System.Drawing.Size(606, 927);
            this.radPageFE_Trasmittente.Text = "FE Trasmittente";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.txtFE_Tramisttente_IdPaese);
            this.radGroupBox2.Controls.Add(this.radLabel44);
            this.radGroupBox2.Controls.Add(this.radLabel49);
            this.radGroupBox2.Controls.Add(this.txtFE_ProgressivoInvio);
            this.radGroupBox2.Controls.Add(this.txtFE_Tramisttente_IdCodice);
            this.radGroupBox2.Controls.Add(this.txtFE_Trasmittente_Telefono);
            this.radGroupBox2.Controls.Add(this.txtFE_Trasmittente_Email);
            this.radGroupBox2.Controls.Add(this.radLabel47);
            this.radGroupBox2.Controls.Add(this.radLabel48);
            this.radGroupBox2.Controls.Add(this.radLabel45);
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox2.HeaderText = "Parametri";
            this.radGroupBox2.Location = new System.Drawing.Point(3, 3);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Size = new System.Drawing.Size(570, 193);
            this.radGroupBox2.TabIndex = 21;
            this.radGroupBox2.Text = "Parametri";
            // 
            // txtFE_Tramisttente_IdPaese
            // 
            this.txtFE_Tramisttente_IdPaese.Location = new System.Drawing.Point(136, 28);
            this.txtFE_Tramisttente_IdPaese.MaxLength = 2;
            this.txtFE_Tramisttente_IdPaese.Name = "txtFE_Tramisttente_IdPaese";
            this.txtFE_Tramisttente_IdPaese.Size = new System.Drawing.Size(58, 23);
            this.txtFE_Tramisttente_IdPaese.TabIndex = 20;
            this.txtFE_Tramisttente_IdPaese.TabStop = false;
            // 
            // radLabel44
            // 
            this.radLabel44.Location = new System.Drawing.Point(14, 119);
            this.radLabel44.Name = "radLabel44";
            this.radLabel44.Size = new System.Drawing.Size(36, 19);
            this.radLabel44.TabIndex = 51;
            this.radLabel44.Text = "Email";
            // 
            // radLabel49
            // 
            this.radLabel49.Location = new System.Drawing.Point(14, 32);
            this.radLabel49.Name = "radLabel49";
            this.radLabel49.Size = new System.Drawing.Size(55, 19);
            this.radLabel49.TabIndex = 21;
            this.radLabel49.Text = "Id. Paese";
            // 
            // txtFE_ProgressivoInvio
            // 
            this.txtFE_ProgressivoInvio.Location = new System.Drawing.Point(136, 144);
            this.txtFE_ProgressivoInvio.MaxLength = 5;
            this.txtFE_ProgressivoInvio.Name = "txtFE_ProgressivoInvio";
            this.txtFE_ProgressivoInvio.Size = new System.Drawing.Size(94, 23);
            this.txtFE_ProgressivoInvio.TabIndex = 24;
            this.txtFE_ProgressivoInvio.TabStop = false;
            // 
            // txtFE_Tramisttente_IdCodice
            // 
            this.txtFE_Tramisttente_IdCodice.Location = new System.Drawing.Point(136, 57);
            this.txtFE_Tramisttente_IdCodice.MaxLength = 16;
            this.txtFE_Tramisttente_IdCodice.Name = "txtFE_Tramisttente_IdCodice";
            this.txtFE_Tramisttente_IdCodice.Size = new System.Drawing.Size(169, 23);
            this.txtFE_Tramisttente_IdCodice.TabIndex = 21;
            this.txtFE_Tramisttente_IdCodice.TabStop = false;
            // 
            // txtFE_Trasmittente_Telefono
            // 
            this.txtFE_Trasmittente_Telefono.Location = new System.Drawing.Point(136, 86);
            this.txtFE_Trasmittente_Telefono.MaxLength = 12;
            this.txtFE_Trasmittente_Telefono.Name = "txtFE_Trasmittente_Telefono";
            this.txtFE_Trasmittente_Telefono.Size = new System.Drawing.Size(169, 23);
            this.txtFE_Trasmittente_Telefono.TabIndex = 22;
            this.txtFE_Trasmittente_Telefono.TabStop = false;
            // 
            // txtFE_Trasmittente_Email
            // 
            this.txtFE_Trasmittente_Email.Location = new System.Drawing.Point(136, 115);
            this.txtFE_Trasmittente_Email.MaxLength = 256;
            this.txtFE_Trasmittente_Email.Name = "txtFE_Trasmittente_Email";
            this.txtFE_Trasmittente_Email.Size = new System.Drawing.Size(300, 23);
            this.txtFE_Trasmittente_Email.TabIndex = 23;
            this.txtFE_Trasmittente_Email.TabStop = false;
            // 
            // radLabel47
            // 
            this.radLabel47.Location = new System.Drawing.Point(14, 148);
            this.radLabel47.Name = "radLabel47";
            this.radLabel47.Size = new System.Drawing.Size(99, 19);
            this.radLabel47.TabIndex = 24;
            this.radLabel47.Text = "Progressivo Invio";
            // 
            // radLabel48
            // 
            this.radLabel48.Location = new System.Drawing.Point(14, 61);
            this.radLabel48.Name = "radLabel48";
            this.radLabel48.Size = new System.Drawing.Size(114, 19);
            this.radLabel48.TabIndex = 23;
            this.radLabel48.Text = "Cod. fiscale azienda";
            // 
            // radLabel45
            // 
            this.radLabel45.Location = new System.Drawing.Point(14, 90);
            this.radLabel45.Name = "radLabel45";
            this.radLabel45.Size = new System.Drawing.Size(54, 19);
            this.radLabel45.TabIndex = 29;
            this.radLabel45.Text = "Telefono";
            // 
            // radPageFE_Cedente
            // 
            this.radPageFE_Cedente.AutoScroll = true;
            this.radPageFE_Cedente.Controls.Add(this.radGroupBox3);
            this.radPageFE_Cedente.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageFE_Cedente.Location = new System.Drawing.Point(206, 5);
            this.radPageFE_Cedente.Name = "radPageFE_Cedente";
            this.radPageFE_Cedente.Size = new System.Drawing.Size(606, 927);
            this.radPageFE_Cedente.Text = "FE Cedente";
            // 
            // radGroupBox3
            // 
            this.radGroupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox3.Controls.Add(this.radLabel55);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_IdPaese);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_IdCodice);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_Indirizzo);
            this.radGroupBox3.Controls.Add(this.radLabel54);
            this.radGroupBox3.Controls.Add(this.groupBox1);
            this.radGroupBox3.Controls.Add(this.radLabel53);
            this.radGroupBox3.Controls.Add(this.ddlFE_Cedente_RegimeFiscale);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_CodiceFiscale);
            this.radGroupBox3.Controls.Add(this.dtFE_Cedente_DataIscrizioneAlbo);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_Nazione);
            this.radGroupBox3.Controls.Add(this.radLabel68);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_Provincia);
            this.radGroupBox3.Controls.Add(this.radLabel67);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_Comune);
            this.radGroupBox3.Controls.Add(this.radLabel66);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_Cap);
            this.radGroupBox3.Controls.Add(this.radLabel65);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_NumeroCivico);
            this.radGroupBox3.Controls.Add(this.radLabel64);
            this.radGroupBox3.Controls.Add(this.radLabel63);
            this.radGroupBox3.Controls.Add(this.radLabel62);
            this.radGroupBox3.Controls.Add(this.radLabel61);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_ProvinciaAlbo);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_NumeroIscrizioneAlbo);
            this.radGroupBox3.Controls.Add(this.radLabel60);
            this.radGroupBox3.Controls.Add(this.radLabel59);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_AlboProfessionale);
            this.radGroupBox3.Controls.Add(this.FE_Cedente_AlboProfessionale);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_CodEori);
            this.radGroupBox3.Controls.Add(this.radLabel57);
            this.radGroupBox3.Controls.Add(this.txtFE_Cedente_Titolo);
            this.radGroupBox3.Controls.Add(this.radLabel56);
            this.radGroupBox3.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox3.HeaderText = "Parametri";
            this.radGroupBox3.Location = new System.Drawing.Point(3, 3);
            this.radGroupBox3.MinimumSize = new System.Drawing.Size(25, 530);
            this.radGroupBox3.Name = "radGroupBox3";
            this.radGroupBox3.RootElement.MinSize = new System.Drawing.Size(25, 530);
            this.radGroupBox3.Size = new System.Drawing.Size(570, 689);
            this.radGroupBox3.TabIndex = 22;
            this.radGroupBox3.Text = "Parametri";
            // 
            // radLabel55
            // 
            this.radLabel55.Location = new System.Drawing.Point(14, 32);
            this.radLabel55.Name = "radLabel55";
            this.radLabel55.Size = new System.Drawing.Size(55, 19);
            this.radLabel55.TabIndex = 21;
            this.radLabel55.Text = "Id. Paese";
            // 
            // txtFE_Cedente_IdPaese
            // 
            this.txtFE_Cedente_IdPaese.Location = new System.Drawing.Point(110, 28);
            this.txtFE_Cedente_IdPaese.MaxLength = 2;
            this.txtFE_Cedente_IdPaese.Name = "txtFE_Cedente_IdPaese";
            this.txtFE_Cedente_IdPaese.Size = new System.Drawing.Size(42, 23);
            this.txtFE_Cedente_IdPaese.TabIndex = 25;
            this.txtFE_Cedente_IdPaese.TabStop = false;
            // 
            // txtFE_Cedente_IdCodice
            // 
            this.txtFE_Cedente_IdCodice.Location = new System.Drawing.Point(110, 57);
            this.txtFE_Cedente_IdCodice.MaxLength = 11;
            this.txtFE_Cedente_IdCodice.Name = "txtFE_Cedente_IdCodice";
            this.txtFE_Cedente_IdCodice.Size = new System.Drawing.Size(200, 23);
            this.txtFE_Cedente_IdCodice.TabIndex = 26;
            this.txtFE_Cedente_IdCodice.TabStop = false;
            // 
            // txtFE_Cedente_Indirizzo
            // 
            this.txtFE_Cedente_Indirizzo.Location = new System.Drawing.Point(153, 521);
            this.txtFE_Cedente_Indirizzo.MaxLength = 60;
            this.txtFE_Cedente_Indirizzo.Name = "txtFE_Cedente_Indirizzo";
            this.txtFE_Cedente_Indirizzo.Size = new System.Drawing.Size(385, 23);
            this.txtFE_Cedente_Indirizzo.TabIndex = 41;
            this.txtFE_Cedente_Indirizzo.TabStop = false;
            // 
            // radLabel54
            // 
            this.radLabel54.Location = new System.Drawing.Point(14, 61);
            this.radLabel54.Name = "radLabel54";
            this.radLabel54.Size = new System.Drawing.Size(64, 19);
            this.radLabel54.TabIndex = 23;
            this.radLabel54.Text = "Partita IVA";
            // 
            // groupBox1
            // 
            this.groupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.groupBox1.Controls.Add(this.optNomeCognome);
            this.groupBox1.Controls.Add(this.opDenominazione);
            this.groupBox1.Controls.Add(this.txtFE_Cedente_Denominazione);
            this.groupBox1.Controls.Add(this.radLabel51);
            this.groupBox1.Controls.Add(this.txtFE_Cedente_Nome);
            this.groupBox1.Controls.Add(this.txtFE_Cedente_Cognome);
            this.groupBox1.Controls.Add(this.radLabel50);
            this.groupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.groupBox1.HeaderText = "";
            this.groupBox1.Location = new System.Drawing.Point(14, 125);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(540, 153);
            this.groupBox1.TabIndex = 18;
            this.groupBox1.TabStop = false;
            // 
            // optNomeCognome
            // 
            this.optNomeCognome.Location = new System.Drawing.Point(12, 49);
            this.optNomeCognome.Name = "optNomeCognome";
            this.optNomeCognome.Size = new System.Drawing.Size(120, 19);
            this.optNomeCognome.TabIndex = 30;
            this.optNomeCognome.Text = "Nome e cognome";
            this.optNomeCognome.CheckStateChanged += new System.EventHandler(this.optNomeCognome_CheckStateChanged);
            // 
            // opDenominazione
            // 
            this.opDenominazione.CheckState = System.Windows.Forms.CheckState.Checked;
            this.opDenominazione.Location = new System.Drawing.Point(11, 17);
            this.opDenominazione.Name = "opDenominazione";
            this.opDenominazione.Size = new System.Drawing.Size(107, 19);
            this.opDenominazione.TabIndex = 28;
            this.opDenominazione.Text = "Denominazione";
            this.opDenominazione.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.opDenominazione.CheckStateChanged += new System.EventHandler(this.opDenominazione_CheckStateChanged);
            // 
            // txtFE_Cedente_Denominazione
            // 
            this.txtFE_Cedente_Denominazione.Location = new System.Drawing.Point(136, 13);
            this.txtFE_Cedente_Denominazione.MaxLength = 80;
            this.txtFE_Cedente_Denominazione.Name = "txtFE_Cedente_Denominazione";
            this.txtFE_Cedente_Denominazione.Size = new System.Drawing.Size(388, 23);
            this.txtFE_Cedente_Denominazione.TabIndex = 29;
            this.txtFE_Cedente_Denominazione.TabStop = false;
            // 
            // radLabel51
            // 
            this.radLabel51.Location = new System.Drawing.Point(68, 81);
            this.radLabel51.Name = "radLabel51";
            this.radLabel51.Size = new System.Drawing.Size(40, 19);
            this.radLabel51.TabIndex = 29;
            this.radLabel51.Text = "Nome";
            // 
            // txtFE_Cedente_Nome
            // 
            this.txtFE_Cedente_Nome.Enabled = false;
            this.txtFE_Cedente_Nome.Location = new System.Drawing.Point(136, 77);
            this.txtFE_Cedente_Nome.MaxLength = 60;
            this.txtFE_Cedente_Nome.Name = "txtFE_Cedente_Nome";
            this.txtFE_Cedente_Nome.Size = new System.Drawing.Size(388, 23);
            this.txtFE_Cedente_Nome.TabIndex = 31;
            this.txtFE_Cedente_Nome.TabStop = false;
            // 
            // txtFE_Cedente_Cognome
            // 
            this.txtFE_Cedente_Cognome.Enabled = false;
            this.txtFE_Cedente_Cognome.Location = new System.Drawing.Point(136, 107);
            this.txtFE_Cedente_Cognome.MaxLength = 60;
            this.txtFE_Cedente_Cognome.Name = "txtFE_Cedente_Cognome";
            this.txtFE_Cedente_Cognome.Size = new System.Drawing.Size(388, 23);
            this.txtFE_Cedente_Cognome.TabIndex = 32;
            this.txtFE_Cedente_Cognome.TabStop = false;
            // 
            // radLabel50
            // 
            this.radLabel50.Location = new System.Drawing.Point(68, 111);
            this.radLabel50.Name = "radLabel50";
            this.radLabel50.Size = new System.Drawing.Size(60, 19);
            this.radLabel50.TabIndex = 51;
            this.radLabel50.Text = "Cognome";
            // 
            // radLabel53
            // 
            this.radLabel53.Location = new System.Drawing.Point(14, 90);
            this.radLabel53.Name = "radLabel53";
            this.radLabel53.Size = new System.Drawing.Size(81, 19);
            this.radLabel53.TabIndex = 24;
            this.radLabel53.Text = "Codice fiscale";
            // 
            // ddlFE_Cedente_RegimeFiscale
            // 
            this.ddlFE_Cedente_RegimeFiscale.Location = new System.Drawing.Point(153, 463);
            this.ddlFE_Cedente_RegimeFiscale.Name = "ddlFE_Cedente_RegimeFiscale";
            this.ddlFE_Cedente_RegimeFiscale.Size = new System.Drawing.Size(341, 23);
            this.ddlFE_Cedente_RegimeFiscale.TabIndex = 39;
            // 
            // txtFE_Cedente_CodiceFiscale
            // 
            this.txtFE_Cedente_CodiceFiscale.Location = new System.Drawing.Point(110, 86);
            this.txtFE_Cedente_CodiceFiscale.MaxLength = 16;
            this.txtFE_Cedente_CodiceFiscale.Name = "txtFE_Cedente_CodiceFiscale";
            this.txtFE_Cedente_CodiceFiscale.Size = new System.Drawing.Size(200, 23);
            this.txtFE_Cedente_CodiceFiscale.TabIndex = 27;
            this.txtFE_Cedente_CodiceFiscale.TabStop = false;
            // 
            // dtFE_Cedente_DataIscrizioneAlbo
            // 
            this.dtFE_Cedente_DataIscrizioneAlbo.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtFE_Cedente_DataIscrizioneAlbo.CustomFormat = "dd/MM/yyyy";
            this.dtFE_Cedente_DataIscrizioneAlbo.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtFE_Cedente_DataIscrizioneAlbo.Location = new System.Drawing.Point(153, 434);
            this.dtFE_Cedente_DataIscrizioneAlbo.Name = "dtFE_Cedente_DataIscrizioneAlbo";
            this.dtFE_Cedente_DataIscrizioneAlbo.Size = new System.Drawing.Size(150, 23);
            this.dtFE_Cedente_DataIscrizioneAlbo.TabIndex = 38;
            this.dtFE_Cedente_DataIscrizioneAlbo.TabStop = false;
            this.dtFE_Cedente_DataIscrizioneAlbo.Text = "31/10/2013";
            this.dtFE_Cedente_DataIscrizioneAlbo.Value = new System.DateTime(2013, 10, 31, 14, 46, 32, 296);
            this.dtFE_Cedente_DataIscrizioneAlbo.ValueChanged += new System.EventHandler(this.dtFE_Cedente_DataIscrizioneAlbo_ValueChanged);
            // 
            // txtFE_Cedente_Nazione
            // 
            this.txtFE_Cedente_Nazione.Location = new System.Drawing.Point(153, 637);
            this.txtFE_Cedente_Nazione.MaxLength = 2;
            this.txtFE_Cedente_Nazione.Name = "txtFE_Cedente_Nazione";
            this.txtFE_Cedente_Nazione.Size = new System.Drawing.Size(94, 23);
            this.txtFE_Cedente_Nazione.TabIndex = 45;
            this.txtFE_Cedente_Nazione.TabStop = false;
            this.txtFE_Cedente_Nazione.TextChanged += new System.EventHandler(this.txtFE_Cedente_Nazione_TextChanged);
            // 
            // radLabel68
            // 
            this.radLabel68.Location = new System.Drawing.Point(14, 641);
            this.radLabel68.Name = "radLabel68";
            this.radLabel68.Size = new System.Drawing.Size(51, 19);
            this.radLabel68.TabIndex = 74;
            this.radLabel68.Text = "Nazione";
            // 
            // txtFE_Cedente_Provincia
            // 
            this.txtFE_Cedente_Provincia.Location = new System.Drawing.Point(153, 608);
            this.txtFE_Cedente_Provincia.MaxLength = 2;
            this.txtFE_Cedente_Provincia.Name = "txtFE_Cedente_Provincia";
            this.txtFE_Cedente_Provincia.Size = new System.Drawing.Size(94, 23);
            this.txtFE_Cedente_Provincia.TabIndex = 44;
            this.txtFE_Cedente_Provincia.TabStop = false;
            // 
            // radLabel67
            // 
            this.radLabel67.Location = new System.Drawing.Point(14, 612);
            this.radLabel67.Name = "radLabel67";
            this.radLabel67.Size = new System.Drawing.Size(56, 19);
            this.radLabel67.TabIndex = 72;
            this.radLabel67.Text = "Provincia";
            // 
            // txtFE_Cedente_Comune
            // 
            this.txtFE_Cedente_Comune.Location = new System.Drawing.Point(153, 492);
            this.txtFE_Cedente_Comune.MaxLength = 60;
            this.txtFE_Cedente_Comune.Name = "txtFE_Cedente_Comune";
            this.txtFE_Cedente_Comune.Size = new System.Drawing.Size(300, 23);
            this.txtFE_Cedente_Comune.TabIndex = 40;
            this.txtFE_Cedente_Comune.TabStop = false;
            // 
            // radLabel66
            // 
            this.radLabel66.Location = new System.Drawing.Point(14, 496);
            this.radLabel66.Name = "radLabel66";
            this.radLabel66.Size = new System.Drawing.Size(52, 19);
            this.radLabel66.TabIndex = 70;
            this.radLabel66.Text = "Comune";
            // 
            // txtFE_Cedente_Cap
            // 
            this.txtFE_Cedente_Cap.Location = new System.Drawing.Point(153, 579);
            this.txtFE_Cedente_Cap.MaxLength = 5;
            this.txtFE_Cedente_Cap.Name = "txtFE_Cedente_Cap";
            this.txtFE_Cedente_Cap.Size = new System.Drawing.Size(94, 23);
            this.txtFE_Cedente_Cap.TabIndex = 43;
            this.txtFE_Cedente_Cap.TabStop = false;
            // 
            // radLabel65
            // 
            this.radLabel65.Location = new System.Drawing.Point(14, 583);
            this.radLabel65.Name = "radLabel65";
            this.radLabel65.Size = new System.Drawing.Size(29, 19);
            this.radLabel65.TabIndex = 68;
            this.radLabel65.Text = "CAP";
            // 
            // txtFE_Cedente_NumeroCivico
            // 
            this.txtFE_Cedente_NumeroCivico.Location = new System.Drawing.Point(153, 550);
            this.txtFE_Cedente_NumeroCivico.MaxLength = 8;
            this.txtFE_Cedente_NumeroCivico.Name = "txtFE_Cedente_NumeroCivico";
            this.txtFE_Cedente_NumeroCivico.Size = new System.Drawing.Size(94, 23);
            this.txtFE_Cedente_NumeroCivico.TabIndex = 42;
            this.txtFE_Cedente_NumeroCivico.TabStop = false;
            // 
            // radLabel64
            // 
            this.radLabel64.Location = new System.Drawing.Point(14, 554);
            this.radLabel64.Name = "radLabel64";
            this.radLabel64.Size = new System.Drawing.Size(85, 19);
            this.radLabel64.TabIndex = 66;
            this.radLabel64.Text = "Numero civico";
            // 
            // radLabel63
            // 
            this.radLabel63.Location = new System.Drawing.Point(14, 525);
            this.radLabel63.Name = "radLabel63";
            this.radLabel63.Size = new System.Drawing.Size(53, 19);
            this.radLabel63.TabIndex = 64;
            this.radLabel63.Text = "Indirizzo";
            // 
            // radLabel62
            // 
            this.radLabel62.Location = new System.Drawing.Point(14, 467);
            this.radLabel62.Name = "radLabel62";
            this.radLabel62.Size = new System.Drawing.Size(85, 19);
            this.radLabel62.TabIndex = 62;
            this.radLabel62.Text = "Regime fiscale";
            // 
            // radLabel61
            // 
            this.radLabel61.Location = new System.Drawing.Point(14, 438);
            this.radLabel61.Name = "radLabel61";
            this.radLabel61.Size = new System.Drawing.Size(113, 19);
            this.radLabel61.TabIndex = 60;
            this.radLabel61.Text = "Data iscrizione albo";
            // 
            // txtFE_Cedente_ProvinciaAlbo
            // 
            this.txtFE_Cedente_ProvinciaAlbo.Location = new System.Drawing.Point(153, 376);
            this.txtFE_Cedente_ProvinciaAlbo.MaxLength = 2;
            this.txtFE_Cedente_ProvinciaAlbo.Name = "txtFE_Cedente_ProvinciaAlbo";
            this.txtFE_Cedente_ProvinciaAlbo.Size = new System.Drawing.Size(95, 23);
            this.txtFE_Cedente_ProvinciaAlbo.TabIndex = 36;
            this.txtFE_Cedente_ProvinciaAlbo.TabStop = false;
            // 
            // txtFE_Cedente_NumeroIscrizioneAlbo
            // 
            this.txtFE_Cedente_NumeroIscrizioneAlbo.Location = new System.Drawing.Point(153, 405);
            this.txtFE_Cedente_NumeroIscrizioneAlbo.MaxLength = 80;
            this.txtFE_Cedente_NumeroIscrizioneAlbo.Name = "txtFE_Cedente_NumeroIscrizioneAlbo";
            this.txtFE_Cedente_NumeroIscrizioneAlbo.Size = new System.Drawing.Size(341, 23);
            this.txtFE_Cedente_NumeroIscrizioneAlbo.TabIndex = 37;
            this.txtFE_Cedente_NumeroIscrizioneAlbo.TabStop = false;
            // 
            // radLabel60
            // 
            this.radLabel60.Location = new System.Drawing.Point(14, 380);
            this.radLabel60.Name = "radLabel60";
            this.radLabel60.Size = new System.Drawing.Size(83, 19);
            this.radLabel60.TabIndex = 58;
            this.radLabel60.Text = "Provincia albo";
            // 
            // radLabel59
            // 
            this.radLabel59.Location = new System.Drawing.Point(14, 409);
            this.radLabel59.Name = "radLabel59";
            this.radLabel59.Size = new System.Drawing.Size(132, 19);
            this.radLabel59.TabIndex = 58;
            this.radLabel59.Text = "Numero iscrizione albo";
            // 
            // txtFE_Cedente_AlboProfessionale
            // 
            this.txtFE_Cedente_AlboProfessionale.Location = new System.Drawing.Point(153, 347);
            this.txtFE_Cedente_AlboProfessionale.MaxLength = 60;
            this.txtFE_Cedente_AlboProfessionale.Name = "txtFE_Cedente_AlboProfessionale";
            this.txtFE_Cedente_AlboProfessionale.Size = new System.Drawing.Size(385, 23);
            this.txtFE_Cedente_AlboProfessionale.TabIndex = 35;
            this.txtFE_Cedente_AlboProfessionale.TabStop = false;
            // 
            // FE_Cedente_AlboProfessionale
            // 
            this.FE_Cedente_AlboProfessionale.Location = new System.Drawing.Point(14, 351);
            this.FE_Cedente_AlboProfessionale.Name = "FE_Cedente_AlboProfessionale";
            this.FE_Cedente_AlboProfessionale.Size = new System.Drawing.Size(108, 19);
            this.FE_Cedente_AlboProfessionale.TabIndex = 56;
            this.FE_Cedente_AlboProfessionale.Text = "Albo professionale";
            // 
            // txtFE_Cedente_CodEori
            // 
            this.txtFE_Cedente_CodEori.Location = new System.Drawing.Point(153, 318);
            this.txtFE_Cedente_CodEori.MaxLength = 17;
            this.txtFE_Cedente_CodEori.Name = "txtFE_Cedente_CodEori";
            this.txtFE_Cedente_CodEori.Size = new System.Drawing.Size(94, 23);
            this.txtFE_Cedente_CodEori.TabIndex = 34;
            this.txtFE_Cedente_CodEori.TabStop = false;
            // 
            // radLabel57
            // 
            this.radLabel57.Location = new System.Drawing.Point(14, 322);
            this.radLabel57.Name = "radLabel57";
            this.radLabel57.Size = new System.Drawing.Size(61, 19);
            this.radLabel57.TabIndex = 54;
            this.radLabel57.Text = "Cod. EORI";
            // 
            // txtFE_Cedente_Titolo
            // 
            this.txtFE_Cedente_Titolo.Location = new System.Drawing.Point(153, 289);
            this.txtFE_Cedente_Titolo.MaxLength = 10;
            this.txtFE_Cedente_Titolo.Name = "txtFE_Cedente_Titolo";
            this.txtFE_Cedente_Titolo.Size = new System.Drawing.Size(95, 23);
            this.txtFE_Cedente_Titolo.TabIndex = 33;
            this.txtFE_Cedente_Titolo.TabStop = false;
            // 
            // radLabel56
            // 
            this.radLabel56.Location = new System.Drawing.Point(14, 293);
            this.radLabel56.Name = "radLabel56";
            this.radLabel56.Size = new System.Drawing.Size(38, 19);
            this.radLabel56.TabIndex = 52;
            this.radLabel56.Text = "Titolo";
            // 
            // radPageFE_CedenteDettaglio
            // 
            this.radPageFE_CedenteDettaglio.AutoScroll = true;
            this.radPageFE_CedenteDettaglio.Controls.Add(this.radGroupBox16);
            this.radPageFE_CedenteDettaglio.Controls.Add(this.radGroupBox8);
            this.radPageFE_CedenteDettaglio.Controls.Add(this.radGroupBox7);
            this.radPageFE_CedenteDettaglio.Controls.Add(this.radGroupBox6);
            this.radPageFE_CedenteDettaglio.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageFE_CedenteDettaglio.Location = new System.Drawing.Point(206, 5);
            this.radPageFE_CedenteDettaglio.Name = "radPageFE_CedenteDettaglio";
            this.radPageFE_CedenteDettaglio.Size = new System.Drawing.Size(606, 927);
            this.radPageFE_CedenteDettaglio.Text = "FE Cedente dettaglio";
            // 
            // radGroupBox16
            // 
            this.radGroupBox16.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox16.Controls.Add(this.txtFE_Cedente_RifAmministrazione);
            this.radGroupBox16.Controls.Add(this.radLabel82);
            this.radGroupBox16.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox16.HeaderText = "";
            this.radGroupBox16.Location = new System.Drawing.Point(3, 633);
            this.radGroupBox16.Name = "radGroupBox16";
            this.radGroupBox16.Size = new System.Drawing.Size(570, 69);
            this.radGroupBox16.TabIndex = 44;
            // 
            // txtFE_Cedente_RifAmministrazione
            // 
            this.txtFE_Cedente_RifAmministrazione.Location = new System.Drawing.Point(146, 17);
            this.txtFE_Cedente_RifAmministrazione.MaxLength = 20;
            this.txtFE_Cedente_RifAmministrazione.Name = "txtFE_Cedente_RifAmministrazione";
            this.txtFE_Cedente_RifAmministrazione.Size = new System.Drawing.Size(413, 23);
            this.txtFE_Cedente_RifAmministrazione.TabIndex = 63;
            this.txtFE_Cedente_RifAmministrazione.TabStop = false;
            // 
            // radLabel82
            // 
            this.radLabel82.Location = new System.Drawing.Point(14, 21);
            this.radLabel82.Name = "radLabel82";
            this.radLabel82.Size = new System.Drawing.Size(126, 19);
            this.radLabel82.TabIndex = 32;
            this.radLabel82.Text = "Riferimento amminist.";
            // 
            // radGroupBox8
            // 
            this.radGroupBox8.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox8.Controls.Add(this.radLabel70);
            this.radGroupBox8.Controls.Add(this.txtFE_Cedente_Contatti_Telefono);
            this.radGroupBox8.Controls.Add(this.txtFE_Cedente_Contatti_Fax);
            this.radGroupBox8.Controls.Add(this.txtFE_Cedente_Contatti_Email);
            this.radGroupBox8.Controls.Add(this.radLabel81);
            this.radGroupBox8.Controls.Add(this.radLabel80);
            this.radGroupBox8.Controls.Add(this.chkFE_Cedente_Contatti_Presente);
            this.radGroupBox8.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox8.HeaderText = "Contatti";
            this.radGroupBox8.Location = new System.Drawing.Point(3, 471);
            this.radGroupBox8.Name = "radGroupBox8";
            this.radGroupBox8.Size = new System.Drawing.Size(570, 156);
            this.radGroupBox8.TabIndex = 31;
            this.radGroupBox8.Text = "Contatti";
            // 
            // radLabel70
            // 
            this.radLabel70.Location = new System.Drawing.Point(14, 65);
            this.radLabel70.Name = "radLabel70";
            this.radLabel70.Size = new System.Drawing.Size(54, 19);
            this.radLabel70.TabIndex = 69;
            this.radLabel70.Text = "Telefono";
            // 
            // txtFE_Cedente_Contatti_Telefono
            // 
            this.txtFE_Cedente_Contatti_Telefono.Location = new System.Drawing.Point(98, 61);
            this.txtFE_Cedente_Contatti_Telefono.MaxLength = 12;
            this.txtFE_Cedente_Contatti_Telefono.Name = "txtFE_Cedente_Contatti_Telefono";
            this.txtFE_Cedente_Contatti_Telefono.Size = new System.Drawing.Size(161, 23);
            this.txtFE_Cedente_Contatti_Telefono.TabIndex = 72;
            this.txtFE_Cedente_Contatti_Telefono.TabStop = false;
            // 
            // txtFE_Cedente_Contatti_Fax
            // 
            this.txtFE_Cedente_Contatti_Fax.Location = new System.Drawing.Point(98, 90);
            this.txtFE_Cedente_Contatti_Fax.MaxLength = 12;
            this.txtFE_Cedente_Contatti_Fax.Name = "txtFE_Cedente_Contatti_Fax";
            this.txtFE_Cedente_Contatti_Fax.Size = new System.Drawing.Size(161, 23);
            this.txtFE_Cedente_Contatti_Fax.TabIndex = 73;
            this.txtFE_Cedente_Contatti_Fax.TabStop = false;
            // 
            // txtFE_Cedente_Contatti_Email
            // 
            this.txtFE_Cedente_Contatti_Email.Location = new System.Drawing.Point(98, 119);
            this.txtFE_Cedente_Contatti_Email.MaxLength = 256;
            this.txtFE_Cedente_Contatti_Email.Name = "txtFE_Cedente_Contatti_Email";
            this.txtFE_Cedente_Contatti_Email.Size = new System.Drawing.Size(300, 23);
            this.txtFE_Cedente_Contatti_Email.TabIndex = 74;
            this.txtFE_Cedente_Contatti_Email.TabStop = false;
            // 
            // radLabel81
            // 
            this.radLabel81.Location = new System.Drawing.Point(14, 123);
            this.radLabel81.Name = "radLabel81";
            this.radLabel81.Size = new System.Drawing.Size(36, 19);
            this.radLabel81.TabIndex = 71;
            this.radLabel81.Text = "Email";
            // 
            // radLabel80
            // 
            this.radLabel80.Location = new System.Drawing.Point(14, 94);
            this.radLabel80.Name = "radLabel80";
            this.radLabel80.Size = new System.Drawing.Size(24, 19);
            this.radLabel80.TabIndex = 70;
            this.radLabel80.Text = "Fax";
            // 
            // chkFE_Cedente_Contatti_Presente
            // 
            this.chkFE_Cedente_Contatti_Presente.Location = new System.Drawing.Point(14, 34);
            this.chkFE_Cedente_Contatti_Presente.Name = "chkFE_Cedente_Contatti_Presente";
            this.chkFE_Cedente_Contatti_Presente.Size = new System.Drawing.Size(118, 18);
            this.chkFE_Cedente_Contatti_Presente.TabIndex = 59;
            this.chkFE_Cedente_Contatti_Presente.Text = "Contatti Presente";
            this.chkFE_Cedente_Contatti_Presente.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkFE_Cedente_Contatti_Presente_ToggleStateChanged);
            // 
            // radGroupBox7
            // 
            this.radGroupBox7.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox7.Controls.Add(this.txtFE_Cedente_Rea_Ufficio);
            this.radGroupBox7.Controls.Add(this.chkFE_Cedente_Rea_Presente);
            this.radGroupBox7.Controls.Add(this.radLabel69);
            this.radGroupBox7.Controls.Add(this.ddlFE_Cedente_Rea_StatoLiquidazione);
            this.radGroupBox7.Controls.Add(this.radLabel76);
            this.radGroupBox7.Controls.Add(this.radLabel77);
            this.radGroupBox7.Controls.Add(this.radLabel79);
            this.radGroupBox7.Controls.Add(this.ddlFE_Cedente_Rea_SocioUnico);
            this.radGroupBox7.Controls.Add(this.radLabel78);
            this.radGroupBox7.Controls.Add(this.txtFE_Cedente_Rea_Capitale);
            this.radGroupBox7.Controls.Add(this.txtFE_Cedente_Rea_Numero);
            this.radGroupBox7.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox7.HeaderText = "REA";
            this.radGroupBox7.Location = new System.Drawing.Point(3, 252);
            this.radGroupBox7.Name = "radGroupBox7";
            this.radGroupBox7.Size = new System.Drawing.Size(570, 213);
            this.radGroupBox7.TabIndex = 23;
            this.radGroupBox7.Text = "REA";
            // 
            // txtFE_Cedente_Rea_Ufficio
            // 
            this.txtFE_Cedente_Rea_Ufficio.Location = new System.Drawing.Point(136, 59);
            this.txtFE_Cedente_Rea_Ufficio.MaxLength = 2;
            this.txtFE_Cedente_Rea_Ufficio.Name = "txtFE_Cedente_Rea_Ufficio";
            this.txtFE_Cedente_Rea_Ufficio.Size = new System.Drawing.Size(123, 23);
            this.txtFE_Cedente_Rea_Ufficio.TabIndex = 79;
            this.txtFE_Cedente_Rea_Ufficio.TabStop = false;
            // 
            // chkFE_Cedente_Rea_Presente
            // 
            this.chkFE_Cedente_Rea_Presente.Location = new System.Drawing.Point(14, 32);
            this.chkFE_Cedente_Rea_Presente.Name = "chkFE_Cedente_Rea_Presente";
            this.chkFE_Cedente_Rea_Presente.Size = new System.Drawing.Size(94, 18);
            this.chkFE_Cedente_Rea_Presente.TabIndex = 53;
            this.chkFE_Cedente_Rea_Presente.Text = "Rea Presente";
            this.chkFE_Cedente_Rea_Presente.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkFE_Cedente_Rea_Presente_ToggleStateChanged);
            // 
            // radLabel69
            // 
            this.radLabel69.Location = new System.Drawing.Point(14, 63);
            this.radLabel69.Name = "radLabel69";
            this.radLabel69.Size = new System.Drawing.Size(42, 19);
            this.radLabel69.TabIndex = 70;
            this.radLabel69.Text = "Ufficio";
            // 
            // ddlFE_Cedente_Rea_StatoLiquidazione
            // 
            this.ddlFE_Cedente_Rea_StatoLiquidazione.Location = new System.Drawing.Point(136, 175);
            this.ddlFE_Cedente_Rea_StatoLiquidazione.Name = "ddlFE_Cedente_Rea_StatoLiquidazione";
            this.ddlFE_Cedente_Rea_StatoLiquidazione.Size = new System.Drawing.Size(165, 23);
            this.ddlFE_Cedente_Rea_StatoLiquidazione.TabIndex = 78;
            // 
            // radLabel76
            // 
            this.radLabel76.Location = new System.Drawing.Point(14, 92);
            this.radLabel76.Name = "radLabel76";
            this.radLabel76.Size = new System.Drawing.Size(51, 19);
            this.radLabel76.TabIndex = 71;
            this.radLabel76.Text = "Numero";
            // 
            // radLabel77
            // 
            this.radLabel77.Location = new System.Drawing.Point(14, 121);
            this.radLabel77.Name = "radLabel77";
            this.radLabel77.Size = new System.Drawing.Size(51, 19);
            this.radLabel77.TabIndex = 72;
            this.radLabel77.Text = "Capitale";
            // 
            // radLabel79
            // 
            this.radLabel79.Location = new System.Drawing.Point(14, 179);
            this.radLabel79.Name = "radLabel79";
            this.radLabel79.Size = new System.Drawing.Size(108, 19);
            this.radLabel79.TabIndex = 74;
            this.radLabel79.Text = "Stato liquidazione ";
            // 
            // ddlFE_Cedente_Rea_SocioUnico
            // 
            this.ddlFE_Cedente_Rea_SocioUnico.Location = new System.Drawing.Point(136, 146);
            this.ddlFE_Cedente_Rea_SocioUnico.Name = "ddlFE_Cedente_Rea_SocioUnico";
            this.ddlFE_Cedente_Rea_SocioUnico.Size = new System.Drawing.Size(165, 23);
            this.ddlFE_Cedente_Rea_SocioUnico.TabIndex = 77;
            // 
            // radLabel78
            // 
            this.radLabel78.Location = new System.Drawing.Point(14, 150);
            this.radLabel78.Name = "radLabel78";
            this.radLabel78.Size = new System.Drawing.Size(73, 19);
            this.radLabel78.TabIndex = 73;
            this.radLabel78.Text = "Socio unico ";
            // 
            // txtFE_Cedente_Rea_Capitale
            // 
            this.txtFE_Cedente_Rea_Capitale.Location = new System.Drawing.Point(136, 117);
            this.txtFE_Cedente_Rea_Capitale.MaxLength = 15;
            this.txtFE_Cedente_Rea_Capitale.Name = "txtFE_Cedente_Rea_Capitale";
            this.txtFE_Cedente_Rea_Capitale.Size = new System.Drawing.Size(123, 23);
            this.txtFE_Cedente_Rea_Capitale.TabIndex = 76;
            this.txtFE_Cedente_Rea_Capitale.TabStop = false;
            this.txtFE_Cedente_Rea_Capitale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtFE_Cedente_Rea_Capitale.TextChanged += new System.EventHandler(this.txtFE_Cedente_Rea_Capitale_TextChanged);
            this.txtFE_Cedente_Rea_Capitale.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtFE_Cedente_Rea_Capitale_KeyPress);
            // 
            // txtFE_Cedente_Rea_Numero
            // 
            this.txtFE_Cedente_Rea_Numero.Location = new System.Drawing.Point(136, 88);
            this.txtFE_Cedente_Rea_Numero.MaxLength = 20;
            this.txtFE_Cedente_Rea_Numero.Name = "txtFE_Cedente_Rea_Numero";
            this.txtFE_Cedente_Rea_Numero.Size = new System.Drawing.Size(123, 23);
            this.txtFE_Cedente_Rea_Numero.TabIndex = 75;
            this.txtFE_Cedente_Rea_Numero.TabStop = false;
            // 
            // radGroupBox6
            // 
            this.radGroupBox6.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox6.Controls.Add(this.radLabel58);
            this.radGroupBox6.Controls.Add(this.txtFE_Cedente_Organiz_Nazione);
            this.radGroupBox6.Controls.Add(this.radLabel75);
            this.radGroupBox6.Controls.Add(this.txtFE_Cedente_Organiz_Provincia);
            this.radGroupBox6.Controls.Add(this.txtFE_Cedente_Organiz_Indirizzo);
            this.radGroupBox6.Controls.Add(this.txtFE_Cedente_Organiz_Comune);
            this.radGroupBox6.Controls.Add(this.txtFE_Cedente_Organiz_NumeroCivico);
            this.radGroupBox6.Controls.Add(this.radLabel74);
            this.radGroupBox6.Controls.Add(this.radLabel71);
            this.radGroupBox6.Controls.Add(this.radLabel72);
            this.radGroupBox6.Controls.Add(this.radLabel73);
            this.radGroupBox6.Controls.Add(this.txtFE_Cedente_Organiz_Cap);
            this.radGroupBox6.Controls.Add(this.chkFE_Cedente_Organiz_Presente);
            this.radGroupBox6.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox6.HeaderText = "Organizzazione";
            this.radGroupBox6.Location = new System.Drawing.Point(3, 3);
            this.radGroupBox6.Name = "radGroupBox6";
            this.radGroupBox6.Size = new System.Drawing.Size(570, 243);
            this.radGroupBox6.TabIndex = 1;
            this.radGroupBox6.Text = "Organizzazione";
            // 
            // radLabel58
            // 
            this.radLabel58.Location = new System.Drawing.Point(14, 94);
        }
    }
}
