namespace TelerikWinFormGriglie
{
    partial class frm_DittaZalveNixormaticaGestione
    {
        private void InitializeComponentPart7()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_DittaZalveNixormaticaGestione));
            // 
            // tlbNsoStrumenti_Elimina
            // 
            ((Telerik.WinControls.UI.RadButtonItem)(this.tlbNsoStrumenti_Elimina)).TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            ((Telerik.WinControls.RadElement)(this.tlbNsoStrumenti_Elimina)).ToolTipText = "Elimina";
            ((Telerik.WinControls.RadElement)(this.tlbNsoStrumenti_Elimina)).UseCompatibleTextRendering = false;
            ((Telerik.WinControls.RadElement)(this.tlbNsoStrumenti_Elimina)).Click += new System.EventHandler(this.tlbNsoStrumenti_Elimina_Click);
            // 
            // radPageDocEasy
            // 
            this.radPageDocEasy.AutoScroll = true;
            this.radPageDocEasy.Controls.Add(this.gbIndirizzoWebApi);
            this.radPageDocEasy.Controls.Add(this.gbApiKey);
            this.radPageDocEasy.Controls.Add(this.gbCredenziali);
            this.radPageDocEasy.Controls.Add(this.gbCredenzialiApi);
            this.radPageDocEasy.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageDocEasy.Location = new System.Drawing.Point(206, 5);
            this.radPageDocEasy.Name = "radPageDocEasy";
            this.radPageDocEasy.Size = new System.Drawing.Size(606, 527);
            this.radPageDocEasy.Text = "Configurazione DocEasy";
            // 
            // gbIndirizzoWebApi
            // 
            this.gbIndirizzoWebApi.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbIndirizzoWebApi.Controls.Add(this.txtApiUrl);
            this.gbIndirizzoWebApi.Controls.Add(this.lblApiUrl);
            this.gbIndirizzoWebApi.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbIndirizzoWebApi.HeaderText = "Indirizzo Web Api";
            this.gbIndirizzoWebApi.Location = new System.Drawing.Point(3, 340);
            this.gbIndirizzoWebApi.Name = "gbIndirizzoWebApi";
            this.gbIndirizzoWebApi.Size = new System.Drawing.Size(570, 76);
            this.gbIndirizzoWebApi.TabIndex = 10;
            this.gbIndirizzoWebApi.Text = "Indirizzo Web Api";
            // 
            // txtApiUrl
            // 
            this.txtApiUrl.Location = new System.Drawing.Point(50, 26);
            this.txtApiUrl.Name = "txtApiUrl";
            this.txtApiUrl.Size = new System.Drawing.Size(508, 23);
            this.txtApiUrl.TabIndex = 8;
            // 
            // lblApiUrl
            // 
            this.lblApiUrl.Location = new System.Drawing.Point(16, 30);
            this.lblApiUrl.Name = "lblApiUrl";
            this.lblApiUrl.Size = new System.Drawing.Size(28, 19);
            this.lblApiUrl.TabIndex = 92;
            this.lblApiUrl.Text = "URL";
            // 
            // gbApiKey
            // 
            this.gbApiKey.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbApiKey.Controls.Add(this.txtApiSecret);
            this.gbApiKey.Controls.Add(this.lblApiSecret);
            this.gbApiKey.Controls.Add(this.txtApiKey);
            this.gbApiKey.Controls.Add(this.lblApiKey);
            this.gbApiKey.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbApiKey.HeaderText = "Parametri API KEY";
            this.gbApiKey.Location = new System.Drawing.Point(3, 237);
            this.gbApiKey.Name = "gbApiKey";
            this.gbApiKey.Size = new System.Drawing.Size(570, 97);
            this.gbApiKey.TabIndex = 9;
            this.gbApiKey.Text = "Parametri API KEY";
            // 
            // txtApiSecret
            // 
            this.txtApiSecret.Location = new System.Drawing.Point(83, 56);
            this.txtApiSecret.Name = "txtApiSecret";
            this.txtApiSecret.PasswordChar = '*';
            this.txtApiSecret.Size = new System.Drawing.Size(475, 23);
            this.txtApiSecret.TabIndex = 9;
            // 
            // lblApiSecret
            // 
            this.lblApiSecret.Location = new System.Drawing.Point(16, 60);
            this.lblApiSecret.Name = "lblApiSecret";
            this.lblApiSecret.Size = new System.Drawing.Size(62, 19);
            this.lblApiSecret.TabIndex = 94;
            this.lblApiSecret.Text = "Api Secret";
            // 
            // txtApiKey
            // 
            this.txtApiKey.Location = new System.Drawing.Point(83, 27);
            this.txtApiKey.Name = "txtApiKey";
            this.txtApiKey.PasswordChar = '*';
            this.txtApiKey.Size = new System.Drawing.Size(475, 23);
            this.txtApiKey.TabIndex = 8;
            // 
            // lblApiKey
            // 
            this.lblApiKey.Location = new System.Drawing.Point(16, 31);
            this.lblApiKey.Name = "lblApiKey";
            this.lblApiKey.Size = new System.Drawing.Size(48, 19);
            this.lblApiKey.TabIndex = 92;
            this.lblApiKey.Text = "Api Key";
            // 
            // gbCredenziali
            // 
            this.gbCredenziali.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbCredenziali.Controls.Add(this.txtDominioDocEasy);
            this.gbCredenziali.Controls.Add(this.radLabel89);
            this.gbCredenziali.Controls.Add(this.txtPasswordDocEasy);
            this.gbCredenziali.Controls.Add(this.radLabel33);
            this.gbCredenziali.Controls.Add(this.radLabel88);
            this.gbCredenziali.Controls.Add(this.txtUserDocEasy);
            this.gbCredenziali.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbCredenziali.HeaderText = "Credenziali Web Service (R3)";
            this.gbCredenziali.Location = new System.Drawing.Point(3, 3);
            this.gbCredenziali.Name = "gbCredenziali";
            this.gbCredenziali.Size = new System.Drawing.Size(570, 125);
            this.gbCredenziali.TabIndex = 1;
            this.gbCredenziali.Text = "Credenziali Web Service (R3)";
            // 
            // txtDominioDocEasy
            // 
            this.txtDominioDocEasy.Location = new System.Drawing.Point(87, 85);
            this.txtDominioDocEasy.MaxLength = 50;
            this.txtDominioDocEasy.Name = "txtDominioDocEasy";
            this.txtDominioDocEasy.Size = new System.Drawing.Size(318, 23);
            this.txtDominioDocEasy.TabIndex = 5;
            // 
            // radLabel89
            // 
            this.radLabel89.Location = new System.Drawing.Point(16, 92);
            this.radLabel89.Name = "radLabel89";
            this.radLabel89.Size = new System.Drawing.Size(53, 19);
            this.radLabel89.TabIndex = 95;
            this.radLabel89.Text = "Dominio";
            // 
            // txtPasswordDocEasy
            // 
            this.txtPasswordDocEasy.Location = new System.Drawing.Point(87, 56);
            this.txtPasswordDocEasy.MaxLength = 50;
            this.txtPasswordDocEasy.Name = "txtPasswordDocEasy";
            this.txtPasswordDocEasy.PasswordChar = '*';
            this.txtPasswordDocEasy.Size = new System.Drawing.Size(318, 23);
            this.txtPasswordDocEasy.TabIndex = 4;
            // 
            // radLabel33
            // 
            this.radLabel33.Location = new System.Drawing.Point(16, 60);
            this.radLabel33.Name = "radLabel33";
            this.radLabel33.Size = new System.Drawing.Size(61, 19);
            this.radLabel33.TabIndex = 93;
            this.radLabel33.Text = "Password ";
            // 
            // radLabel88
            // 
            this.radLabel88.Location = new System.Drawing.Point(16, 31);
            this.radLabel88.Name = "radLabel88";
            this.radLabel88.Size = new System.Drawing.Size(65, 19);
            this.radLabel88.TabIndex = 91;
            this.radLabel88.Text = "Username ";
            // 
            // txtUserDocEasy
            // 
            this.txtUserDocEasy.Location = new System.Drawing.Point(87, 27);
            this.txtUserDocEasy.MaxLength = 256;
            this.txtUserDocEasy.Name = "txtUserDocEasy";
            this.txtUserDocEasy.Size = new System.Drawing.Size(318, 23);
            this.txtUserDocEasy.TabIndex = 3;
            // 
            // gbCredenzialiApi
            // 
            this.gbCredenzialiApi.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbCredenzialiApi.Controls.Add(this.txtPasswordApi);
            this.gbCredenzialiApi.Controls.Add(this.radLabel121);
            this.gbCredenzialiApi.Controls.Add(this.txtUsernameApi);
            this.gbCredenzialiApi.Controls.Add(this.radLabel52);
            this.gbCredenzialiApi.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbCredenzialiApi.HeaderText = "Credenziali Web Api (R5)";
            this.gbCredenzialiApi.Location = new System.Drawing.Point(3, 134);
            this.gbCredenzialiApi.Name = "gbCredenzialiApi";
            this.gbCredenzialiApi.Size = new System.Drawing.Size(570, 97);
            this.gbCredenzialiApi.TabIndex = 7;
            this.gbCredenzialiApi.Text = "Credenziali Web Api (R5)";
            // 
            // txtPasswordApi
            // 
            this.txtPasswordApi.Location = new System.Drawing.Point(87, 55);
            this.txtPasswordApi.MaxLength = 50;
            this.txtPasswordApi.Name = "txtPasswordApi";
            this.txtPasswordApi.PasswordChar = '*';
            this.txtPasswordApi.Size = new System.Drawing.Size(318, 23);
            this.txtPasswordApi.TabIndex = 9;
            // 
            // radLabel121
            // 
            this.radLabel121.Location = new System.Drawing.Point(16, 59);
            this.radLabel121.Name = "radLabel121";
            this.radLabel121.Size = new System.Drawing.Size(58, 19);
            this.radLabel121.TabIndex = 94;
            this.radLabel121.Text = "Password";
            // 
            // txtUsernameApi
            // 
            this.txtUsernameApi.Location = new System.Drawing.Point(87, 26);
            this.txtUsernameApi.Name = "txtUsernameApi";
            this.txtUsernameApi.Size = new System.Drawing.Size(318, 23);
            this.txtUsernameApi.TabIndex = 8;
            // 
            // radLabel52
            // 
            this.radLabel52.Location = new System.Drawing.Point(16, 30);
            this.radLabel52.Name = "radLabel52";
            this.radLabel52.Size = new System.Drawing.Size(65, 19);
            this.radLabel52.TabIndex = 92;
            this.radLabel52.Text = "Username ";
            // 
            // radPageRespConserv
            // 
            this.radPageRespConserv.AutoScroll = true;
            this.radPageRespConserv.Controls.Add(this.radGroupBox4);
            this.radPageRespConserv.Controls.Add(this.radgbResConPersonaGiuridica);
            this.radPageRespConserv.Controls.Add(this.radgbResConPersonaFisica);
            this.radPageRespConserv.Controls.Add(this.radPanel2);
            this.radPageRespConserv.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageRespConserv.Location = new System.Drawing.Point(206, 5);
            this.radPageRespConserv.Name = "radPageRespConserv";
            this.radPageRespConserv.Size = new System.Drawing.Size(606, 527);
            this.radPageRespConserv.Text = "Responsabile conservazione";
            // 
            // radGroupBox4
            // 
            this.radGroupBox4.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox4.Controls.Add(this.txtRespConserv_DomFisc_ComuneStato);
            this.radGroupBox4.Controls.Add(this.radLabel25);
            this.radGroupBox4.Controls.Add(this.radLabel29);
            this.radGroupBox4.Controls.Add(this.txtRespConserv_DomFisc_Cap);
            this.radGroupBox4.Controls.Add(this.txtRespConserv_DomFisc_Provincia);
            this.radGroupBox4.Controls.Add(this.radLabel26);
            this.radGroupBox4.Controls.Add(this.radLabel28);
            this.radGroupBox4.Controls.Add(this.txtRespConserv_DomFisc_NumCivico);
            this.radGroupBox4.Controls.Add(this.txtRespConserv_DomFisc_FrazVia);
            this.radGroupBox4.Controls.Add(this.radLabel27);
            this.radGroupBox4.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox4.HeaderText = "Domicilio fiscale/Sede legale";
            this.radGroupBox4.Location = new System.Drawing.Point(3, 435);
            this.radGroupBox4.Name = "radGroupBox4";
            this.radGroupBox4.Size = new System.Drawing.Size(570, 191);
            this.radGroupBox4.TabIndex = 2;
            this.radGroupBox4.Text = "Domicilio fiscale/Sede legale";
            // 
            // txtRespConserv_DomFisc_ComuneStato
            // 
            this.txtRespConserv_DomFisc_ComuneStato.Location = new System.Drawing.Point(108, 27);
            this.txtRespConserv_DomFisc_ComuneStato.MaxLength = 40;
            this.txtRespConserv_DomFisc_ComuneStato.Name = "txtRespConserv_DomFisc_ComuneStato";
            this.txtRespConserv_DomFisc_ComuneStato.Size = new System.Drawing.Size(440, 23);
            this.txtRespConserv_DomFisc_ComuneStato.TabIndex = 129;
            this.txtRespConserv_DomFisc_ComuneStato.TabStop = false;
            // 
            // radLabel25
            // 
            this.radLabel25.Location = new System.Drawing.Point(16, 118);
            this.radLabel25.Name = "radLabel25";
            this.radLabel25.Size = new System.Drawing.Size(29, 19);
            this.radLabel25.TabIndex = 47;
            this.radLabel25.Text = "CAP";
            // 
            // radLabel29
            // 
            this.radLabel29.Location = new System.Drawing.Point(16, 31);
            this.radLabel29.Name = "radLabel29";
            this.radLabel29.Size = new System.Drawing.Size(86, 19);
            this.radLabel29.TabIndex = 38;
            this.radLabel29.Text = "Comune/Stato";
            // 
            // txtRespConserv_DomFisc_Cap
            // 
            this.txtRespConserv_DomFisc_Cap.Location = new System.Drawing.Point(108, 114);
            this.txtRespConserv_DomFisc_Cap.MaxLength = 5;
            this.txtRespConserv_DomFisc_Cap.Name = "txtRespConserv_DomFisc_Cap";
            this.txtRespConserv_DomFisc_Cap.Size = new System.Drawing.Size(62, 23);
            this.txtRespConserv_DomFisc_Cap.TabIndex = 132;
            this.txtRespConserv_DomFisc_Cap.TabStop = false;
            // 
            // txtRespConserv_DomFisc_Provincia
            // 
            this.txtRespConserv_DomFisc_Provincia.Location = new System.Drawing.Point(108, 143);
            this.txtRespConserv_DomFisc_Provincia.MaxLength = 2;
            this.txtRespConserv_DomFisc_Provincia.Name = "txtRespConserv_DomFisc_Provincia";
            this.txtRespConserv_DomFisc_Provincia.Size = new System.Drawing.Size(62, 23);
            this.txtRespConserv_DomFisc_Provincia.TabIndex = 133;
            this.txtRespConserv_DomFisc_Provincia.TabStop = false;
            // 
            // radLabel26
            // 
            this.radLabel26.Location = new System.Drawing.Point(16, 89);
            this.radLabel26.Name = "radLabel26";
            this.radLabel26.Size = new System.Drawing.Size(70, 19);
            this.radLabel26.TabIndex = 45;
            this.radLabel26.Text = "Num. civico";
            // 
            // radLabel28
            // 
            this.radLabel28.Location = new System.Drawing.Point(16, 147);
            this.radLabel28.Name = "radLabel28";
            this.radLabel28.Size = new System.Drawing.Size(56, 19);
            this.radLabel28.TabIndex = 40;
            this.radLabel28.Text = "Provincia";
            // 
            // txtRespConserv_DomFisc_NumCivico
            // 
            this.txtRespConserv_DomFisc_NumCivico.Location = new System.Drawing.Point(108, 85);
            this.txtRespConserv_DomFisc_NumCivico.MaxLength = 6;
            this.txtRespConserv_DomFisc_NumCivico.Name = "txtRespConserv_DomFisc_NumCivico";
            this.txtRespConserv_DomFisc_NumCivico.Size = new System.Drawing.Size(62, 23);
            this.txtRespConserv_DomFisc_NumCivico.TabIndex = 131;
            this.txtRespConserv_DomFisc_NumCivico.TabStop = false;
            // 
            // txtRespConserv_DomFisc_FrazVia
            // 
            this.txtRespConserv_DomFisc_FrazVia.Location = new System.Drawing.Point(108, 56);
            this.txtRespConserv_DomFisc_FrazVia.MaxLength = 35;
            this.txtRespConserv_DomFisc_FrazVia.Name = "txtRespConserv_DomFisc_FrazVia";
            this.txtRespConserv_DomFisc_FrazVia.Size = new System.Drawing.Size(440, 23);
            this.txtRespConserv_DomFisc_FrazVia.TabIndex = 130;
            this.txtRespConserv_DomFisc_FrazVia.TabStop = false;
            // 
            // radLabel27
            // 
            this.radLabel27.Location = new System.Drawing.Point(16, 60);
            this.radLabel27.Name = "radLabel27";
            this.radLabel27.Size = new System.Drawing.Size(74, 19);
            this.radLabel27.TabIndex = 43;
            this.radLabel27.Text = "Frazione/Via";
            // 
            // radgbResConPersonaGiuridica
            // 
            this.radgbResConPersonaGiuridica.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radgbResConPersonaGiuridica.Controls.Add(this.txtRespConserv_Denominazione);
            this.radgbResConPersonaGiuridica.Controls.Add(this.radLabel24);
            this.radgbResConPersonaGiuridica.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radgbResConPersonaGiuridica.HeaderText = "Persona giuridica";
            this.radgbResConPersonaGiuridica.Location = new System.Drawing.Point(3, 355);
            this.radgbResConPersonaGiuridica.Name = "radgbResConPersonaGiuridica";
            this.radgbResConPersonaGiuridica.Size = new System.Drawing.Size(570, 74);
            this.radgbResConPersonaGiuridica.TabIndex = 1;
            this.radgbResConPersonaGiuridica.Text = "Persona giuridica";
            // 
            // txtRespConserv_Denominazione
            // 
            this.txtRespConserv_Denominazione.Location = new System.Drawing.Point(119, 27);
            this.txtRespConserv_Denominazione.MaxLength = 60;
            this.txtRespConserv_Denominazione.Name = "txtRespConserv_Denominazione";
            this.txtRespConserv_Denominazione.Size = new System.Drawing.Size(429, 23);
            this.txtRespConserv_Denominazione.TabIndex = 128;
            this.txtRespConserv_Denominazione.TabStop = false;
            // 
            // radLabel24
            // 
            this.radLabel24.Location = new System.Drawing.Point(16, 31);
            this.radLabel24.Name = "radLabel24";
            this.radLabel24.Size = new System.Drawing.Size(92, 19);
            this.radLabel24.TabIndex = 31;
            this.radLabel24.Text = "Denominazione";
            // 
            // radgbResConPersonaFisica
            // 
            this.radgbResConPersonaFisica.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radgbResConPersonaFisica.Controls.Add(this.txtRespConserv_Cognome);
            this.radgbResConPersonaFisica.Controls.Add(this.txtRespConserv_DataNascita);
            this.radgbResConPersonaFisica.Controls.Add(this.radLabel23);
            this.radgbResConPersonaFisica.Controls.Add(this.radLabel18);
            this.radgbResConPersonaFisica.Controls.Add(this.txtRespConserv_Nome);
            this.radgbResConPersonaFisica.Controls.Add(this.radLabel19);
            this.radgbResConPersonaFisica.Controls.Add(this.radLabel22);
            this.radgbResConPersonaFisica.Controls.Add(this.txtRespConserv_Provincia);
            this.radgbResConPersonaFisica.Controls.Add(this.radLabel21);
            this.radgbResConPersonaFisica.Controls.Add(this.radLabel20);
            this.radgbResConPersonaFisica.Controls.Add(this.ddlRespConserv_Sesso);
            this.radgbResConPersonaFisica.Controls.Add(this.txtRespConserv_ComuneStatoNascita);
            this.radgbResConPersonaFisica.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radgbResConPersonaFisica.HeaderText = "Persona fisica";
            this.radgbResConPersonaFisica.Location = new System.Drawing.Point(3, 135);
            this.radgbResConPersonaFisica.Name = "radgbResConPersonaFisica";
            this.radgbResConPersonaFisica.Size = new System.Drawing.Size(570, 214);
            this.radgbResConPersonaFisica.TabIndex = 21;
            this.radgbResConPersonaFisica.Text = "Persona fisica";
            // 
            // txtRespConserv_Cognome
            // 
            this.txtRespConserv_Cognome.Location = new System.Drawing.Point(150, 26);
            this.txtRespConserv_Cognome.MaxLength = 60;
            this.txtRespConserv_Cognome.Name = "txtRespConserv_Cognome";
            this.txtRespConserv_Cognome.Size = new System.Drawing.Size(387, 23);
            this.txtRespConserv_Cognome.TabIndex = 122;
            this.txtRespConserv_Cognome.TabStop = false;
            // 
            // txtRespConserv_DataNascita
            // 
            this.txtRespConserv_DataNascita.CalendarSize = new System.Drawing.Size(290, 320);
            this.txtRespConserv_DataNascita.CustomFormat = "dd/MM/yyyy";
            this.txtRespConserv_DataNascita.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.txtRespConserv_DataNascita.Location = new System.Drawing.Point(150, 171);
            this.txtRespConserv_DataNascita.Name = "txtRespConserv_DataNascita";
            this.txtRespConserv_DataNascita.Size = new System.Drawing.Size(150, 23);
            this.txtRespConserv_DataNascita.TabIndex = 127;
            this.txtRespConserv_DataNascita.TabStop = false;
            this.txtRespConserv_DataNascita.Text = "31/10/2013";
            this.txtRespConserv_DataNascita.Value = new System.DateTime(2013, 10, 31, 14, 46, 32, 296);
            this.txtRespConserv_DataNascita.ValueChanged += new System.EventHandler(this.txtRespConserv_DataNascita_ValueChanged);
            // 
            // radLabel23
            // 
            this.radLabel23.Location = new System.Drawing.Point(16, 31);
            this.radLabel23.Name = "radLabel23";
            this.radLabel23.Size = new System.Drawing.Size(60, 19);
            this.radLabel23.TabIndex = 32;
            this.radLabel23.Text = "Cognome";
            // 
            // radLabel18
            // 
            this.radLabel18.Location = new System.Drawing.Point(16, 175);
            this.radLabel18.Name = "radLabel18";
            this.radLabel18.Size = new System.Drawing.Size(73, 19);
            this.radLabel18.TabIndex = 42;
            this.radLabel18.Text = "Data nascita";
            // 
            // txtRespConserv_Nome
            // 
            this.txtRespConserv_Nome.Location = new System.Drawing.Point(150, 55);
            this.txtRespConserv_Nome.MaxLength = 60;
            this.txtRespConserv_Nome.Name = "txtRespConserv_Nome";
            this.txtRespConserv_Nome.Size = new System.Drawing.Size(387, 23);
            this.txtRespConserv_Nome.TabIndex = 123;
            this.txtRespConserv_Nome.TabStop = false;
            // 
            // radLabel19
            // 
            this.radLabel19.Location = new System.Drawing.Point(16, 146);
            this.radLabel19.Name = "radLabel19";
            this.radLabel19.Size = new System.Drawing.Size(56, 19);
            this.radLabel19.TabIndex = 41;
            this.radLabel19.Text = "Provincia";
            // 
            // radLabel22
            // 
            this.radLabel22.Location = new System.Drawing.Point(16, 59);
            this.radLabel22.Name = "radLabel22";
            this.radLabel22.Size = new System.Drawing.Size(40, 19);
            this.radLabel22.TabIndex = 34;
            this.radLabel22.Text = "Nome";
            // 
            // txtRespConserv_Provincia
            // 
            this.txtRespConserv_Provincia.Location = new System.Drawing.Point(150, 142);
            this.txtRespConserv_Provincia.MaxLength = 2;
            this.txtRespConserv_Provincia.Name = "txtRespConserv_Provincia";
            this.txtRespConserv_Provincia.Size = new System.Drawing.Size(62, 23);
            this.txtRespConserv_Provincia.TabIndex = 126;
            this.txtRespConserv_Provincia.TabStop = false;
            // 
            // radLabel21
            // 
            this.radLabel21.Location = new System.Drawing.Point(16, 88);
            this.radLabel21.Name = "radLabel21";
            this.radLabel21.Size = new System.Drawing.Size(37, 19);
            this.radLabel21.TabIndex = 35;
            this.radLabel21.Text = "Sesso";
            // 
            // radLabel20
            // 
            this.radLabel20.Location = new System.Drawing.Point(16, 117);
            this.radLabel20.Name = "radLabel20";
            this.radLabel20.Size = new System.Drawing.Size(127, 19);
            this.radLabel20.TabIndex = 38;
            this.radLabel20.Text = "Comune/Stato nascita";
            // 
            // ddlRespConserv_Sesso
            // 
            this.ddlRespConserv_Sesso.Location = new System.Drawing.Point(150, 84);
            this.ddlRespConserv_Sesso.Name = "ddlRespConserv_Sesso";
            this.ddlRespConserv_Sesso.Size = new System.Drawing.Size(79, 23);
            this.ddlRespConserv_Sesso.TabIndex = 124;
            // 
            // txtRespConserv_ComuneStatoNascita
            // 
            this.txtRespConserv_ComuneStatoNascita.Location = new System.Drawing.Point(150, 113);
            this.txtRespConserv_ComuneStatoNascita.MaxLength = 40;
            this.txtRespConserv_ComuneStatoNascita.Name = "txtRespConserv_ComuneStatoNascita";
            this.txtRespConserv_ComuneStatoNascita.Size = new System.Drawing.Size(387, 23);
            this.txtRespConserv_ComuneStatoNascita.TabIndex = 125;
            this.txtRespConserv_ComuneStatoNascita.TabStop = false;
            // 
            // radPanel2
            // 
            this.radPanel2.Controls.Add(this.lblRespConserv_RelevantDocument_NomeFile);
            this.radPanel2.Controls.Add(this.edRespConserv_RelevantDocument);
            this.radPanel2.Controls.Add(this.lblRespConserv_RelevantDocument);
            this.radPanel2.Controls.Add(this.txtRespConserv_CodFisc);
            this.radPanel2.Controls.Add(this.radLabel17);
            this.radPanel2.Controls.Add(this.radLabel16);
            this.radPanel2.Controls.Add(this.ddlRespConserv_TipoSoggetto);
            this.radPanel2.Location = new System.Drawing.Point(3, 3);
            this.radPanel2.Name = "radPanel2";
            this.radPanel2.Size = new System.Drawing.Size(570, 126);
            this.radPanel2.TabIndex = 1;
            // 
            // lblRespConserv_RelevantDocument_NomeFile
            // 
            this.lblRespConserv_RelevantDocument_NomeFile.AutoSize = false;
            this.lblRespConserv_RelevantDocument_NomeFile.Controls.Add(this.lblRespConserv_RelevantDocument_Esporta);
            this.lblRespConserv_RelevantDocument_NomeFile.Controls.Add(this.lblRespConserv_RelevantDocument_Elimina);
            this.lblRespConserv_RelevantDocument_NomeFile.Cursor = System.Windows.Forms.Cursors.Default;
            this.lblRespConserv_RelevantDocument_NomeFile.Location = new System.Drawing.Point(147, 94);
            this.lblRespConserv_RelevantDocument_NomeFile.Name = "lblRespConserv_RelevantDocument_NomeFile";
            this.lblRespConserv_RelevantDocument_NomeFile.Size = new System.Drawing.Size(366, 26);
            this.lblRespConserv_RelevantDocument_NomeFile.TabIndex = 124;
            this.lblRespConserv_RelevantDocument_NomeFile.Text = "ABCDEabcde12345";
            // 
            // lblRespConserv_RelevantDocument_Esporta
            // 
            this.lblRespConserv_RelevantDocument_Esporta.Cursor = System.Windows.Forms.Cursors.Hand;
            this.lblRespConserv_RelevantDocument_Esporta.Dock = System.Windows.Forms.DockStyle.Right;
            this.lblRespConserv_RelevantDocument_Esporta.Image = ((System.Drawing.Image)(resources.GetObject("lblRespConserv_RelevantDocument_Esporta.Image")));
            this.lblRespConserv_RelevantDocument_Esporta.Location = new System.Drawing.Point(314, 0);
            this.lblRespConserv_RelevantDocument_Esporta.Name = "lblRespConserv_RelevantDocument_Esporta";
            this.lblRespConserv_RelevantDocument_Esporta.Size = new System.Drawing.Size(26, 26);
            this.lblRespConserv_RelevantDocument_Esporta.TabIndex = 17;
            this.lblRespConserv_RelevantDocument_Esporta.Click += new System.EventHandler(this.lblRespConserv_RelevantDocument_Esporta_Click);
            // 
            // lblRespConserv_RelevantDocument_Elimina
            // 
            this.lblRespConserv_RelevantDocument_Elimina.Cursor = System.Windows.Forms.Cursors.Hand;
            this.lblRespConserv_RelevantDocument_Elimina.Dock = System.Windows.Forms.DockStyle.Right;
            this.lblRespConserv_RelevantDocument_Elimina.Image = ((System.Drawing.Image)(resources.GetObject("lblRespConserv_RelevantDocument_Elimina.Image")));
            this.lblRespConserv_RelevantDocument_Elimina.Location = new System.Drawing.Point(340, 0);
            this.lblRespConserv_RelevantDocument_Elimina.Name = "lblRespConserv_RelevantDocument_Elimina";
            this.lblRespConserv_RelevantDocument_Elimina.Size = new System.Drawing.Size(26, 26);
            this.lblRespConserv_RelevantDocument_Elimina.TabIndex = 16;
            this.lblRespConserv_RelevantDocument_Elimina.Click += new System.EventHandler(this.lblRespConserv_RelevantDocument_Elimina_Click);
            // 
            // edRespConserv_RelevantDocument
            // 
            this.edRespConserv_RelevantDocument.Location = new System.Drawing.Point(147, 70);
            this.edRespConserv_RelevantDocument.Name = "edRespConserv_RelevantDocument";
            this.edRespConserv_RelevantDocument.Size = new System.Drawing.Size(366, 22);
            this.edRespConserv_RelevantDocument.TabIndex = 122;
            this.edRespConserv_RelevantDocument.ValueChanging += new Telerik.WinControls.UI.ValueChangingEventHandler(this.edRespConserv_RelevantDocument_ValueChanging);
            // 
            // lblRespConserv_RelevantDocument
            // 
            this.lblRespConserv_RelevantDocument.Location = new System.Drawing.Point(16, 73);
            this.lblRespConserv_RelevantDocument.Name = "lblRespConserv_RelevantDocument";
            this.lblRespConserv_RelevantDocument.Size = new System.Drawing.Size(118, 19);
            this.lblRespConserv_RelevantDocument.TabIndex = 123;
            this.lblRespConserv_RelevantDocument.Text = "Documento allegato";
            // 
            // txtRespConserv_CodFisc
            // 
            this.txtRespConserv_CodFisc.Location = new System.Drawing.Point(147, 12);
            this.txtRespConserv_CodFisc.MaxLength = 16;
            this.txtRespConserv_CodFisc.Name = "txtRespConserv_CodFisc";
            this.txtRespConserv_CodFisc.Size = new System.Drawing.Size(200, 23);
            this.txtRespConserv_CodFisc.TabIndex = 120;
            this.txtRespConserv_CodFisc.TabStop = false;
            // 
            // radLabel17
            // 
            this.radLabel17.Location = new System.Drawing.Point(16, 16);
            this.radLabel17.Name = "radLabel17";
            this.radLabel17.Size = new System.Drawing.Size(118, 19);
            this.radLabel17.TabIndex = 12;
            this.radLabel17.Text = "Codice fiscale/P. IVA";
            // 
            // radLabel16
            // 
            this.radLabel16.Location = new System.Drawing.Point(16, 45);
            this.radLabel16.Name = "radLabel16";
            this.radLabel16.Size = new System.Drawing.Size(83, 19);
            this.radLabel16.TabIndex = 13;
            this.radLabel16.Text = "Tipo soggetto";
            // 
            // ddlRespConserv_TipoSoggetto
            // 
            this.ddlRespConserv_TipoSoggetto.Location = new System.Drawing.Point(147, 41);
            this.ddlRespConserv_TipoSoggetto.Name = "ddlRespConserv_TipoSoggetto";
            this.ddlRespConserv_TipoSoggetto.Size = new System.Drawing.Size(140, 23);
            this.ddlRespConserv_TipoSoggetto.TabIndex = 121;
            this.ddlRespConserv_TipoSoggetto.SelectedValueChanged += new System.EventHandler(this.ddlRespConserv_TipoSoggetto_SelectedValueChanged);
            // 
            // radPageDatiTrasm
            // 
            this.radPageDatiTrasm.AutoScroll = true;
            this.radPageDatiTrasm.Controls.Add(this.txtDatiTrasm_SoggettoObbTrasm);
            this.radPageDatiTrasm.Controls.Add(this.radLabel39);
            this.radPageDatiTrasm.Controls.Add(this.radGroupBox5);
            this.radPageDatiTrasm.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageDatiTrasm.Location = new System.Drawing.Point(206, 5);
            this.radPageDatiTrasm.Name = "radPageDatiTrasm";
            this.radPageDatiTrasm.Size = new System.Drawing.Size(606, 527);
            this.radPageDatiTrasm.Text = "Dati trasmissione";
            // 
            // txtDatiTrasm_SoggettoObbTrasm
            // 
            this.txtDatiTrasm_SoggettoObbTrasm.Location = new System.Drawing.Point(10, 80);
            this.txtDatiTrasm_SoggettoObbTrasm.MaxLength = 16;
            this.txtDatiTrasm_SoggettoObbTrasm.Name = "txtDatiTrasm_SoggettoObbTrasm";
            this.txtDatiTrasm_SoggettoObbTrasm.Size = new System.Drawing.Size(358, 23);
            this.txtDatiTrasm_SoggettoObbTrasm.TabIndex = 134;
            this.txtDatiTrasm_SoggettoObbTrasm.TabStop = false;
            // 
            // radLabel39
            // 
            this.radLabel39.AutoSize = false;
            this.radLabel39.Location = new System.Drawing.Point(10, 12);
            this.radLabel39.Name = "radLabel39";
            this.radLabel39.Size = new System.Drawing.Size(563, 62);
            this.radLabel39.TabIndex = 13;
            this.radLabel39.Text = resources.GetString("radLabel39.Text");
            // 
            // radGroupBox5
            // 
            this.radGroupBox5.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox5.Controls.Add(this.rgbIntermediario);
            this.radGroupBox5.Controls.Add(this.chbIntermediarioTrasm_Usato);
            this.radGroupBox5.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox5.HeaderText = "Parametri intermediario";
            this.radGroupBox5.Location = new System.Drawing.Point(3, 115);
            this.radGroupBox5.Name = "radGroupBox5";
            this.radGroupBox5.Size = new System.Drawing.Size(570, 241);
            this.radGroupBox5.TabIndex = 2;
            this.radGroupBox5.Text = "Parametri intermediario";
            // 
            // rgbIntermediario
            // 
            this.rgbIntermediario.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.rgbIntermediario.Controls.Add(this.txtIntermediarioTrasm_ImpegnoTrasm);
            this.rgbIntermediario.Controls.Add(this.dtIntermediarioTrasm_DataImpegno);
            this.rgbIntermediario.Controls.Add(this.radLabel38);
            this.rgbIntermediario.Controls.Add(this.txtIntermediarioTrasm_NumIscrCaf);
            this.rgbIntermediario.Controls.Add(this.radLabel37);
            this.rgbIntermediario.Controls.Add(this.radLabel36);
            this.rgbIntermediario.Controls.Add(this.radLabel35);
            this.rgbIntermediario.Controls.Add(this.txtIntermediarioTrasm_CodFisc);
            this.rgbIntermediario.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.rgbIntermediario.HeaderText = "";
            this.rgbIntermediario.Location = new System.Drawing.Point(16, 64);
            this.rgbIntermediario.Name = "rgbIntermediario";
            this.rgbIntermediario.Size = new System.Drawing.Size(539, 156);
            this.rgbIntermediario.TabIndex = 40;
            // 
            // txtIntermediarioTrasm_ImpegnoTrasm
            // 
            this.txtIntermediarioTrasm_ImpegnoTrasm.Location = new System.Drawing.Point(172, 75);
            this.txtIntermediarioTrasm_ImpegnoTrasm.MaxLength = 1;
            this.txtIntermediarioTrasm_ImpegnoTrasm.Name = "txtIntermediarioTrasm_ImpegnoTrasm";
            this.txtIntermediarioTrasm_ImpegnoTrasm.Size = new System.Drawing.Size(43, 23);
            this.txtIntermediarioTrasm_ImpegnoTrasm.TabIndex = 138;
            this.txtIntermediarioTrasm_ImpegnoTrasm.TabStop = false;
            // 
            // dtIntermediarioTrasm_DataImpegno
            // 
            this.dtIntermediarioTrasm_DataImpegno.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtIntermediarioTrasm_DataImpegno.CustomFormat = "dd/MM/yyyy";
            this.dtIntermediarioTrasm_DataImpegno.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtIntermediarioTrasm_DataImpegno.Location = new System.Drawing.Point(172, 104);
            this.dtIntermediarioTrasm_DataImpegno.Name = "dtIntermediarioTrasm_DataImpegno";
            this.dtIntermediarioTrasm_DataImpegno.Size = new System.Drawing.Size(150, 23);
            this.dtIntermediarioTrasm_DataImpegno.TabIndex = 139;
            this.dtIntermediarioTrasm_DataImpegno.TabStop = false;
            this.dtIntermediarioTrasm_DataImpegno.Text = "31/10/2013";
            this.dtIntermediarioTrasm_DataImpegno.Value = new System.DateTime(2013, 10, 31, 14, 46, 32, 296);
            this.dtIntermediarioTrasm_DataImpegno.ValueChanged += new System.EventHandler(this.dtIntermediarioTrasm_DataImpegno_ValueChanged);
            // 
            // radLabel38
            // 
            this.radLabel38.Location = new System.Drawing.Point(10, 79);
            this.radLabel38.Name = "radLabel38";
            this.radLabel38.Size = new System.Drawing.Size(127, 19);
            this.radLabel38.TabIndex = 60;
            this.radLabel38.Text = "Impegno trasmissione";
            // 
            // txtIntermediarioTrasm_NumIscrCaf
            // 
            this.txtIntermediarioTrasm_NumIscrCaf.Location = new System.Drawing.Point(172, 46);
            this.txtIntermediarioTrasm_NumIscrCaf.Mask = "99999";
            this.txtIntermediarioTrasm_NumIscrCaf.MaskType = Telerik.WinControls.UI.MaskType.Standard;
            this.txtIntermediarioTrasm_NumIscrCaf.Name = "txtIntermediarioTrasm_NumIscrCaf";
            this.txtIntermediarioTrasm_NumIscrCaf.NullText = "0";
            this.txtIntermediarioTrasm_NumIscrCaf.Size = new System.Drawing.Size(72, 23);
            this.txtIntermediarioTrasm_NumIscrCaf.TabIndex = 137;
            this.txtIntermediarioTrasm_NumIscrCaf.TabStop = false;
            this.txtIntermediarioTrasm_NumIscrCaf.Text = "_____";
            // 
            // radLabel37
            // 
            this.radLabel37.Location = new System.Drawing.Point(10, 50);
            this.radLabel37.Name = "radLabel37";
            this.radLabel37.Size = new System.Drawing.Size(142, 19);
            this.radLabel37.TabIndex = 59;
            this.radLabel37.Text = "Num. iscrizione albo CAF";
            // 
            // radLabel36
            // 
            this.radLabel36.Location = new System.Drawing.Point(10, 108);
            this.radLabel36.Name = "radLabel36";
            this.radLabel36.Size = new System.Drawing.Size(155, 19);
            this.radLabel36.TabIndex = 58;
            this.radLabel36.Text = "Data impegno trasmissione";
            // 
            // radLabel35
            // 
            this.radLabel35.Location = new System.Drawing.Point(10, 21);
            this.radLabel35.Name = "radLabel35";
            this.radLabel35.Size = new System.Drawing.Size(118, 19);
            this.radLabel35.TabIndex = 57;
            this.radLabel35.Text = "Codice fiscale/P. IVA";
            // 
            // txtIntermediarioTrasm_CodFisc
            // 
            this.txtIntermediarioTrasm_CodFisc.Location = new System.Drawing.Point(172, 17);
            this.txtIntermediarioTrasm_CodFisc.MaxLength = 16;
            this.txtIntermediarioTrasm_CodFisc.Name = "txtIntermediarioTrasm_CodFisc";
            this.txtIntermediarioTrasm_CodFisc.Size = new System.Drawing.Size(200, 23);
            this.txtIntermediarioTrasm_CodFisc.TabIndex = 136;
            this.txtIntermediarioTrasm_CodFisc.TabStop = false;
            // 
            // chbIntermediarioTrasm_Usato
            // 
            this.chbIntermediarioTrasm_Usato.Location = new System.Drawing.Point(16, 31);
            this.chbIntermediarioTrasm_Usato.Name = "chbIntermediarioTrasm_Usato";
            this.chbIntermediarioTrasm_Usato.Size = new System.Drawing.Size(191, 18);
            this.chbIntermediarioTrasm_Usato.TabIndex = 135;
            this.chbIntermediarioTrasm_Usato.Text = "Usa intermediario trasmissione";
            this.chbIntermediarioTrasm_Usato.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chbIntermediarioTrasm_Usato_ToggleStateChanged);
            // 
            // radPageDatiArchInfo
            // 
            this.radPageDatiArchInfo.AutoScroll = true;
            this.radPageDatiArchInfo.Controls.Add(this.radGroupBox12);
            this.radPageDatiArchInfo.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageDatiArchInfo.Location = new System.Drawing.Point(206, 5);
            this.radPageDatiArchInfo.Name = "radPageDatiArchInfo";
            this.radPageDatiArchInfo.Size = new System.Drawing.Size(606, 527);
            this.radPageDatiArchInfo.Text = "Dati archivio informatico";
            // 
            // radGroupBox12
            // 
            this.radGroupBox12.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox12.Controls.Add(this.radLabel34);
            this.radGroupBox12.Controls.Add(this.radLabel30);
            this.radGroupBox12.Controls.Add(this.txtLuogoCons_ComuneStato);
            this.radGroupBox12.Controls.Add(this.txtLuogoCons_Cap);
            this.radGroupBox12.Controls.Add(this.txtLuogoCons_Provincia);
            this.radGroupBox12.Controls.Add(this.radLabel42);
            this.radGroupBox12.Controls.Add(this.txtLuogoCons_FrazVia);
            this.radGroupBox12.Controls.Add(this.txtLuogoCons_NumCivico);
            this.radGroupBox12.Controls.Add(this.radLabel41);
            this.radGroupBox12.Controls.Add(this.radLabel32);
            this.radGroupBox12.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox12.HeaderText = "Parametri";
            this.radGroupBox12.Location = new System.Drawing.Point(3, 3);
            this.radGroupBox12.Name = "radGroupBox12";
            this.radGroupBox12.Size = new System.Drawing.Size(580, 191);
            this.radGroupBox12.TabIndex = 145;
            this.radGroupBox12.Text = "Parametri";
            // 
            // radLabel34
            // 
            this.radLabel34.Location = new System.Drawing.Point(16, 31);
            this.radLabel34.Name = "radLabel34";
            this.radLabel34.Size = new System.Drawing.Size(86, 19);
            this.radLabel34.TabIndex = 145;
            this.radLabel34.Text = "Comune/Stato";
            // 
            // radLabel30
            // 
            this.radLabel30.Location = new System.Drawing.Point(16, 118);
            this.radLabel30.Name = "radLabel30";
            this.radLabel30.Size = new System.Drawing.Size(29, 19);
            this.radLabel30.TabIndex = 149;
            this.radLabel30.Text = "CAP";
            // 
            // txtLuogoCons_ComuneStato
            // 
            this.txtLuogoCons_ComuneStato.Location = new System.Drawing.Point(108, 27);
            this.txtLuogoCons_ComuneStato.MaxLength = 40;
            this.txtLuogoCons_ComuneStato.Name = "txtLuogoCons_ComuneStato";
            this.txtLuogoCons_ComuneStato.Size = new System.Drawing.Size(457, 23);
            this.txtLuogoCons_ComuneStato.TabIndex = 150;
            this.txtLuogoCons_ComuneStato.TabStop = false;
            // 
            // txtLuogoCons_Cap
            // 
            this.txtLuogoCons_Cap.Location = new System.Drawing.Point(108, 114);
            this.txtLuogoCons_Cap.MaxLength = 5;
            this.txtLuogoCons_Cap.Name = "txtLuogoCons_Cap";
            this.txtLuogoCons_Cap.Size = new System.Drawing.Size(62, 23);
            this.txtLuogoCons_Cap.TabIndex = 153;
            this.txtLuogoCons_Cap.TabStop = false;
            // 
            // txtLuogoCons_Provincia
            // 
            this.txtLuogoCons_Provincia.Location = new System.Drawing.Point(108, 143);
            this.txtLuogoCons_Provincia.MaxLength = 2;
            this.txtLuogoCons_Provincia.Name = "txtLuogoCons_Provincia";
            this.txtLuogoCons_Provincia.Size = new System.Drawing.Size(62, 23);
            this.txtLuogoCons_Provincia.TabIndex = 154;
            this.txtLuogoCons_Provincia.TabStop = false;
            // 
            // radLabel42
            // 
            this.radLabel42.Location = new System.Drawing.Point(16, 89);
            this.radLabel42.Name = "radLabel42";
            this.radLabel42.Size = new System.Drawing.Size(70, 19);
            this.radLabel42.TabIndex = 148;
            this.radLabel42.Text = "Num. civico";
            // 
            // txtLuogoCons_FrazVia
            // 
            this.txtLuogoCons_FrazVia.Location = new System.Drawing.Point(108, 56);
            this.txtLuogoCons_FrazVia.MaxLength = 35;
            this.txtLuogoCons_FrazVia.Name = "txtLuogoCons_FrazVia";
            this.txtLuogoCons_FrazVia.Size = new System.Drawing.Size(457, 23);
            this.txtLuogoCons_FrazVia.TabIndex = 151;
            this.txtLuogoCons_FrazVia.TabStop = false;
            // 
            // txtLuogoCons_NumCivico
            // 
            this.txtLuogoCons_NumCivico.Location = new System.Drawing.Point(108, 85);
            this.txtLuogoCons_NumCivico.MaxLength = 6;
            this.txtLuogoCons_NumCivico.Name = "txtLuogoCons_NumCivico";
            this.txtLuogoCons_NumCivico.Size = new System.Drawing.Size(62, 23);
            this.txtLuogoCons_NumCivico.TabIndex = 152;
            this.txtLuogoCons_NumCivico.TabStop = false;
            // 
            // radLabel41
            // 
            this.radLabel41.Location = new System.Drawing.Point(16, 147);
            this.radLabel41.Name = "radLabel41";
            this.radLabel41.Size = new System.Drawing.Size(56, 19);
            this.radLabel41.TabIndex = 146;
            this.radLabel41.Text = "Provincia";
            // 
            // radLabel32
            // 
            this.radLabel32.Location = new System.Drawing.Point(16, 60);
            this.radLabel32.Name = "radLabel32";
            this.radLabel32.Size = new System.Drawing.Size(74, 19);
            this.radLabel32.TabIndex = 147;
            this.radLabel32.Text = "Frazione/Via";
            // 
            // radPageAssocDelegati
            // 
            this.radPageAssocDelegati.AutoScroll = true;
            this.radPageAssocDelegati.Controls.Add(this.grdDelegati);
            this.radPageAssocDelegati.Controls.Add(this.mnuAssocDelegati);
            this.radPageAssocDelegati.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageAssocDelegati.Location = new System.Drawing.Point(206, 5);
            this.radPageAssocDelegati.Name = "radPageAssocDelegati";
            this.radPageAssocDelegati.Size = new System.Drawing.Size(606, 527);
            this.radPageAssocDelegati.Text = "Associazione delegati";
            // 
            // grdDelegati
            // 
            this.grdDelegati.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdDelegati.Location = new System.Drawing.Point(0, 50);
            this.grdDelegati.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdDelegati.MasterTemplate.AllowCellContextMenu = false;
            this.grdDelegati.MasterTemplate.AllowDeleteRow = false;
            this.grdDelegati.MasterTemplate.AllowRowHeaderContextMenu = false;
        }
    }
}
