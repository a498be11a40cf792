using System.ComponentModel;

namespace TelerikWinFormGriglie
{
    partial class frm_DittaZalveNixormaticaGestione
    {
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponentPart4()
        {
            this.radLabel58.Name = "radLabel58";
            this.radLabel58.Size = new System.Drawing.Size(53, 19);
            this.radLabel58.TabIndex = 78;
            this.radLabel58.Text = "Indirizzo";
            // 
            // txtFE_Cedente_Organiz_Nazione
            // 
            this.txtFE_Cedente_Organiz_Nazione.Location = new System.Drawing.Point(112, 206);
            this.txtFE_Cedente_Organiz_Nazione.MaxLength = 2;
            this.txtFE_Cedente_Organiz_Nazione.Name = "txtFE_Cedente_Organiz_Nazione";
            this.txtFE_Cedente_Organiz_Nazione.Size = new System.Drawing.Size(83, 23);
            this.txtFE_Cedente_Organiz_Nazione.TabIndex = 77;
            this.txtFE_Cedente_Organiz_Nazione.TabStop = false;
            // 
            // radLabel75
            // 
            this.radLabel75.Location = new System.Drawing.Point(14, 210);
            this.radLabel75.Name = "radLabel75";
            this.radLabel75.Size = new System.Drawing.Size(51, 19);
            this.radLabel75.TabIndex = 83;
            this.radLabel75.Text = "Nazione";
            // 
            // txtFE_Cedente_Organiz_Provincia
            // 
            this.txtFE_Cedente_Organiz_Provincia.Location = new System.Drawing.Point(112, 177);
            this.txtFE_Cedente_Organiz_Provincia.MaxLength = 2;
            this.txtFE_Cedente_Organiz_Provincia.Name = "txtFE_Cedente_Organiz_Provincia";
            this.txtFE_Cedente_Organiz_Provincia.Size = new System.Drawing.Size(82, 23);
            this.txtFE_Cedente_Organiz_Provincia.TabIndex = 76;
            this.txtFE_Cedente_Organiz_Provincia.TabStop = false;
            // 
            // txtFE_Cedente_Organiz_Indirizzo
            // 
            this.txtFE_Cedente_Organiz_Indirizzo.Location = new System.Drawing.Point(112, 90);
            this.txtFE_Cedente_Organiz_Indirizzo.MaxLength = 60;
            this.txtFE_Cedente_Organiz_Indirizzo.Name = "txtFE_Cedente_Organiz_Indirizzo";
            this.txtFE_Cedente_Organiz_Indirizzo.Size = new System.Drawing.Size(447, 23);
            this.txtFE_Cedente_Organiz_Indirizzo.TabIndex = 73;
            this.txtFE_Cedente_Organiz_Indirizzo.TabStop = false;
            // 
            // txtFE_Cedente_Organiz_Comune
            // 
            this.txtFE_Cedente_Organiz_Comune.Location = new System.Drawing.Point(112, 61);
            this.txtFE_Cedente_Organiz_Comune.MaxLength = 60;
            this.txtFE_Cedente_Organiz_Comune.Name = "txtFE_Cedente_Organiz_Comune";
            this.txtFE_Cedente_Organiz_Comune.Size = new System.Drawing.Size(447, 23);
            this.txtFE_Cedente_Organiz_Comune.TabIndex = 72;
            this.txtFE_Cedente_Organiz_Comune.TabStop = false;
            // 
            // txtFE_Cedente_Organiz_NumeroCivico
            // 
            this.txtFE_Cedente_Organiz_NumeroCivico.Location = new System.Drawing.Point(112, 119);
            this.txtFE_Cedente_Organiz_NumeroCivico.MaxLength = 8;
            this.txtFE_Cedente_Organiz_NumeroCivico.Name = "txtFE_Cedente_Organiz_NumeroCivico";
            this.txtFE_Cedente_Organiz_NumeroCivico.Size = new System.Drawing.Size(83, 23);
            this.txtFE_Cedente_Organiz_NumeroCivico.TabIndex = 74;
            this.txtFE_Cedente_Organiz_NumeroCivico.TabStop = false;
            // 
            // radLabel74
            // 
            this.radLabel74.Location = new System.Drawing.Point(14, 181);
            this.radLabel74.Name = "radLabel74";
            this.radLabel74.Size = new System.Drawing.Size(56, 19);
            this.radLabel74.TabIndex = 82;
            this.radLabel74.Text = "Provincia";
            // 
            // radLabel71
            // 
            this.radLabel71.Location = new System.Drawing.Point(14, 123);
            this.radLabel71.Name = "radLabel71";
            this.radLabel71.Size = new System.Drawing.Size(85, 19);
            this.radLabel71.TabIndex = 79;
            this.radLabel71.Text = "Numero civico";
            // 
            // radLabel72
            // 
            this.radLabel72.Location = new System.Drawing.Point(14, 152);
            this.radLabel72.Name = "radLabel72";
            this.radLabel72.Size = new System.Drawing.Size(29, 19);
            this.radLabel72.TabIndex = 80;
            this.radLabel72.Text = "CAP";
            // 
            // radLabel73
            // 
            this.radLabel73.Location = new System.Drawing.Point(14, 65);
            this.radLabel73.Name = "radLabel73";
            this.radLabel73.Size = new System.Drawing.Size(52, 19);
            this.radLabel73.TabIndex = 81;
            this.radLabel73.Text = "Comune";
            // 
            // txtFE_Cedente_Organiz_Cap
            // 
            this.txtFE_Cedente_Organiz_Cap.Location = new System.Drawing.Point(112, 148);
            this.txtFE_Cedente_Organiz_Cap.MaxLength = 5;
            this.txtFE_Cedente_Organiz_Cap.Name = "txtFE_Cedente_Organiz_Cap";
            this.txtFE_Cedente_Organiz_Cap.Size = new System.Drawing.Size(83, 23);
            this.txtFE_Cedente_Organiz_Cap.TabIndex = 75;
            this.txtFE_Cedente_Organiz_Cap.TabStop = false;
            this.txtFE_Cedente_Organiz_Cap.TextChanged += new System.EventHandler(this.txtFE_Cedente_Organiz_Cap_TextChanged);
            // 
            // chkFE_Cedente_Organiz_Presente
            // 
            this.chkFE_Cedente_Organiz_Presente.Location = new System.Drawing.Point(14, 33);
            this.chkFE_Cedente_Organiz_Presente.Name = "chkFE_Cedente_Organiz_Presente";
            this.chkFE_Cedente_Organiz_Presente.Size = new System.Drawing.Size(158, 18);
            this.chkFE_Cedente_Organiz_Presente.TabIndex = 46;
            this.chkFE_Cedente_Organiz_Presente.Text = "Organizzazione presente";
            this.chkFE_Cedente_Organiz_Presente.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkFE_Cedente_Presente_ToggleStateChanged);
            // 
            // radPageFE_Rappresent
            // 
            this.radPageFE_Rappresent.AutoScroll = true;
            this.radPageFE_Rappresent.Controls.Add(this.radGroupBox9);
            this.radPageFE_Rappresent.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageFE_Rappresent.Location = new System.Drawing.Point(206, 5);
            this.radPageFE_Rappresent.Name = "radPageFE_Rappresent";
            this.radPageFE_Rappresent.Size = new System.Drawing.Size(606, 527);
            this.radPageFE_Rappresent.Text = "FE Rappresentante";
            // 
            // radGroupBox9
            // 
            this.radGroupBox9.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox9.Controls.Add(this.radLabel85);
            this.radGroupBox9.Controls.Add(this.radLabel86);
            this.radGroupBox9.Controls.Add(this.txtFE_Rappresent_IdPaese);
            this.radGroupBox9.Controls.Add(this.radLabel95);
            this.radGroupBox9.Controls.Add(this.groupBox2);
            this.radGroupBox9.Controls.Add(this.txtFE_Rappresent_Titolo);
            this.radGroupBox9.Controls.Add(this.txtFE_Rappresent_IdCodice);
            this.radGroupBox9.Controls.Add(this.txtFE_Rappresent_CodiceFiscale);
            this.radGroupBox9.Controls.Add(this.txtFE_Rappresent_CodEori);
            this.radGroupBox9.Controls.Add(this.radLabel94);
            this.radGroupBox9.Controls.Add(this.radLabel87);
            this.radGroupBox9.Controls.Add(this.chkFE_Rappresent_Presente);
            this.radGroupBox9.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox9.HeaderText = "Parametri";
            this.radGroupBox9.Location = new System.Drawing.Point(3, 3);
            this.radGroupBox9.Name = "radGroupBox9";
            this.radGroupBox9.Size = new System.Drawing.Size(570, 384);
            this.radGroupBox9.TabIndex = 2;
            this.radGroupBox9.Text = "Parametri";
            // 
            // radLabel85
            // 
            this.radLabel85.Location = new System.Drawing.Point(14, 67);
            this.radLabel85.Name = "radLabel85";
            this.radLabel85.Size = new System.Drawing.Size(55, 19);
            this.radLabel85.TabIndex = 121;
            this.radLabel85.Text = "Id. Paese";
            // 
            // radLabel86
            // 
            this.radLabel86.Location = new System.Drawing.Point(14, 96);
            this.radLabel86.Name = "radLabel86";
            this.radLabel86.Size = new System.Drawing.Size(64, 19);
            this.radLabel86.TabIndex = 122;
            this.radLabel86.Text = "Partita IVA";
            // 
            // txtFE_Rappresent_IdPaese
            // 
            this.txtFE_Rappresent_IdPaese.Location = new System.Drawing.Point(100, 63);
            this.txtFE_Rappresent_IdPaese.MaxLength = 2;
            this.txtFE_Rappresent_IdPaese.Name = "txtFE_Rappresent_IdPaese";
            this.txtFE_Rappresent_IdPaese.Size = new System.Drawing.Size(55, 23);
            this.txtFE_Rappresent_IdPaese.TabIndex = 116;
            this.txtFE_Rappresent_IdPaese.TabStop = false;
            // 
            // radLabel95
            // 
            this.radLabel95.Location = new System.Drawing.Point(14, 319);
            this.radLabel95.Name = "radLabel95";
            this.radLabel95.Size = new System.Drawing.Size(38, 19);
            this.radLabel95.TabIndex = 125;
            this.radLabel95.Text = "Titolo";
            // 
            // groupBox2
            // 
            this.groupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.groupBox2.Controls.Add(this.optRapNomeCognome);
            this.groupBox2.Controls.Add(this.optRappDenominazione);
            this.groupBox2.Controls.Add(this.radLabel112);
            this.groupBox2.Controls.Add(this.radLabel113);
            this.groupBox2.Controls.Add(this.txtFE_Rappresent_Denominazione);
            this.groupBox2.Controls.Add(this.txtFE_Rappresent_Nome);
            this.groupBox2.Controls.Add(this.txtFE_Rappresent_Cognome);
            this.groupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.groupBox2.HeaderText = "";
            this.groupBox2.Location = new System.Drawing.Point(14, 163);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(537, 140);
            this.groupBox2.TabIndex = 124;
            this.groupBox2.TabStop = false;
            // 
            // optRapNomeCognome
            // 
            this.optRapNomeCognome.Location = new System.Drawing.Point(6, 50);
            this.optRapNomeCognome.Name = "optRapNomeCognome";
            this.optRapNomeCognome.Size = new System.Drawing.Size(120, 19);
            this.optRapNomeCognome.TabIndex = 70;
            this.optRapNomeCognome.Text = "Nome e cognome";
            this.optRapNomeCognome.CheckStateChanged += new System.EventHandler(this.optRapNomeCognome_CheckStateChanged);
            // 
            // optRappDenominazione
            // 
            this.optRappDenominazione.CheckState = System.Windows.Forms.CheckState.Checked;
            this.optRappDenominazione.Location = new System.Drawing.Point(6, 19);
            this.optRappDenominazione.Name = "optRappDenominazione";
            this.optRappDenominazione.Size = new System.Drawing.Size(107, 19);
            this.optRappDenominazione.TabIndex = 68;
            this.optRappDenominazione.Text = "Denominazione";
            this.optRappDenominazione.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.optRappDenominazione.CheckStateChanged += new System.EventHandler(this.optRappDenominazione_CheckStateChanged);
            // 
            // radLabel112
            // 
            this.radLabel112.Location = new System.Drawing.Point(62, 75);
            this.radLabel112.Name = "radLabel112";
            this.radLabel112.Size = new System.Drawing.Size(40, 19);
            this.radLabel112.TabIndex = 29;
            this.radLabel112.Text = "Nome";
            // 
            // radLabel113
            // 
            this.radLabel113.Location = new System.Drawing.Point(62, 101);
            this.radLabel113.Name = "radLabel113";
            this.radLabel113.Size = new System.Drawing.Size(60, 19);
            this.radLabel113.TabIndex = 51;
            this.radLabel113.Text = "Cognome";
            // 
            // txtFE_Rappresent_Denominazione
            // 
            this.txtFE_Rappresent_Denominazione.Location = new System.Drawing.Point(128, 15);
            this.txtFE_Rappresent_Denominazione.MaxLength = 80;
            this.txtFE_Rappresent_Denominazione.Name = "txtFE_Rappresent_Denominazione";
            this.txtFE_Rappresent_Denominazione.Size = new System.Drawing.Size(396, 23);
            this.txtFE_Rappresent_Denominazione.TabIndex = 69;
            this.txtFE_Rappresent_Denominazione.TabStop = false;
            // 
            // txtFE_Rappresent_Nome
            // 
            this.txtFE_Rappresent_Nome.Enabled = false;
            this.txtFE_Rappresent_Nome.Location = new System.Drawing.Point(128, 71);
            this.txtFE_Rappresent_Nome.MaxLength = 60;
            this.txtFE_Rappresent_Nome.Name = "txtFE_Rappresent_Nome";
            this.txtFE_Rappresent_Nome.Size = new System.Drawing.Size(396, 23);
            this.txtFE_Rappresent_Nome.TabIndex = 71;
            this.txtFE_Rappresent_Nome.TabStop = false;
            // 
            // txtFE_Rappresent_Cognome
            // 
            this.txtFE_Rappresent_Cognome.Enabled = false;
            this.txtFE_Rappresent_Cognome.Location = new System.Drawing.Point(128, 97);
            this.txtFE_Rappresent_Cognome.MaxLength = 60;
            this.txtFE_Rappresent_Cognome.Name = "txtFE_Rappresent_Cognome";
            this.txtFE_Rappresent_Cognome.Size = new System.Drawing.Size(396, 23);
            this.txtFE_Rappresent_Cognome.TabIndex = 72;
            this.txtFE_Rappresent_Cognome.TabStop = false;
            // 
            // txtFE_Rappresent_Titolo
            // 
            this.txtFE_Rappresent_Titolo.Location = new System.Drawing.Point(81, 315);
            this.txtFE_Rappresent_Titolo.MaxLength = 10;
            this.txtFE_Rappresent_Titolo.Name = "txtFE_Rappresent_Titolo";
            this.txtFE_Rappresent_Titolo.Size = new System.Drawing.Size(94, 23);
            this.txtFE_Rappresent_Titolo.TabIndex = 119;
            this.txtFE_Rappresent_Titolo.TabStop = false;
            // 
            // txtFE_Rappresent_IdCodice
            // 
            this.txtFE_Rappresent_IdCodice.Location = new System.Drawing.Point(100, 92);
            this.txtFE_Rappresent_IdCodice.MaxLength = 11;
            this.txtFE_Rappresent_IdCodice.Name = "txtFE_Rappresent_IdCodice";
            this.txtFE_Rappresent_IdCodice.Size = new System.Drawing.Size(200, 23);
            this.txtFE_Rappresent_IdCodice.TabIndex = 117;
            this.txtFE_Rappresent_IdCodice.TabStop = false;
            // 
            // txtFE_Rappresent_CodiceFiscale
            // 
            this.txtFE_Rappresent_CodiceFiscale.Location = new System.Drawing.Point(100, 121);
            this.txtFE_Rappresent_CodiceFiscale.MaxLength = 16;
            this.txtFE_Rappresent_CodiceFiscale.Name = "txtFE_Rappresent_CodiceFiscale";
            this.txtFE_Rappresent_CodiceFiscale.Size = new System.Drawing.Size(200, 23);
            this.txtFE_Rappresent_CodiceFiscale.TabIndex = 118;
            this.txtFE_Rappresent_CodiceFiscale.TabStop = false;
            // 
            // txtFE_Rappresent_CodEori
            // 
            this.txtFE_Rappresent_CodEori.Location = new System.Drawing.Point(81, 344);
            this.txtFE_Rappresent_CodEori.MaxLength = 17;
            this.txtFE_Rappresent_CodEori.Name = "txtFE_Rappresent_CodEori";
            this.txtFE_Rappresent_CodEori.Size = new System.Drawing.Size(94, 23);
            this.txtFE_Rappresent_CodEori.TabIndex = 120;
            this.txtFE_Rappresent_CodEori.TabStop = false;
            // 
            // radLabel94
            // 
            this.radLabel94.Location = new System.Drawing.Point(14, 348);
            this.radLabel94.Name = "radLabel94";
            this.radLabel94.Size = new System.Drawing.Size(61, 19);
            this.radLabel94.TabIndex = 126;
            this.radLabel94.Text = "Cod. EORI";
            // 
            // radLabel87
            // 
            this.radLabel87.Location = new System.Drawing.Point(14, 125);
            this.radLabel87.Name = "radLabel87";
            this.radLabel87.Size = new System.Drawing.Size(81, 19);
            this.radLabel87.TabIndex = 123;
            this.radLabel87.Text = "Codice fiscale";
            // 
            // chkFE_Rappresent_Presente
            // 
            this.chkFE_Rappresent_Presente.Location = new System.Drawing.Point(14, 32);
            this.chkFE_Rappresent_Presente.Name = "chkFE_Rappresent_Presente";
            this.chkFE_Rappresent_Presente.RootElement.StretchHorizontally = true;
            this.chkFE_Rappresent_Presente.RootElement.StretchVertically = true;
            this.chkFE_Rappresent_Presente.Size = new System.Drawing.Size(175, 16);
            this.chkFE_Rappresent_Presente.TabIndex = 64;
            this.chkFE_Rappresent_Presente.Text = "Rappresentante presente";
            this.chkFE_Rappresent_Presente.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkFE_Rappresent_Presente_ToggleStateChanged);
            // 
            // radPageFE_Terzo
            // 
            this.radPageFE_Terzo.AutoScroll = true;
            this.radPageFE_Terzo.Controls.Add(this.radGroupBox10);
            this.radPageFE_Terzo.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageFE_Terzo.Location = new System.Drawing.Point(206, 5);
            this.radPageFE_Terzo.Name = "radPageFE_Terzo";
            this.radPageFE_Terzo.Size = new System.Drawing.Size(606, 527);
            this.radPageFE_Terzo.Text = "FE Terzo intermediario";
            // 
            // radGroupBox10
            // 
            this.radGroupBox10.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox10.Controls.Add(this.groupBox6);
            this.radGroupBox10.Controls.Add(this.groupBox3);
            this.radGroupBox10.Controls.Add(this.txtFE_Terzo_CodEori);
            this.radGroupBox10.Controls.Add(this.chkFE_Terzo_Presente);
            this.radGroupBox10.Controls.Add(this.radLabel83);
            this.radGroupBox10.Controls.Add(this.radLabel84);
            this.radGroupBox10.Controls.Add(this.txtFE_Terzo_Titolo);
            this.radGroupBox10.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox10.HeaderText = "Parametri";
            this.radGroupBox10.Location = new System.Drawing.Point(3, 3);
            this.radGroupBox10.Name = "radGroupBox10";
            this.radGroupBox10.Size = new System.Drawing.Size(570, 377);
            this.radGroupBox10.TabIndex = 3;
            this.radGroupBox10.Text = "Parametri";
            // 
            // groupBox6
            // 
            this.groupBox6.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.groupBox6.Controls.Add(this.optTerzoCodFisc);
            this.groupBox6.Controls.Add(this.optTerzoPartitaIva);
            this.groupBox6.Controls.Add(this.radLabel99);
            this.groupBox6.Controls.Add(this.radLabel100);
            this.groupBox6.Controls.Add(this.txtFE_Terzo_IdPaese);
            this.groupBox6.Controls.Add(this.txtFE_Terzo_IdCodice);
            this.groupBox6.Controls.Add(this.txtFE_Terzo_CodiceFiscale);
            this.groupBox6.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.groupBox6.HeaderText = "";
            this.groupBox6.Location = new System.Drawing.Point(10, 61);
            this.groupBox6.Name = "groupBox6";
            this.groupBox6.Size = new System.Drawing.Size(549, 91);
            this.groupBox6.TabIndex = 22;
            this.groupBox6.TabStop = false;
            // 
            // optTerzoCodFisc
            // 
            this.optTerzoCodFisc.Location = new System.Drawing.Point(11, 51);
            this.optTerzoCodFisc.Name = "optTerzoCodFisc";
            this.optTerzoCodFisc.Size = new System.Drawing.Size(96, 19);
            this.optTerzoCodFisc.TabIndex = 79;
            this.optTerzoCodFisc.Text = "Codice fiscale";
            this.optTerzoCodFisc.CheckStateChanged += new System.EventHandler(this.optTerzoCodFisc_CheckStateChanged);
            // 
            // optTerzoPartitaIva
            // 
            this.optTerzoPartitaIva.CheckState = System.Windows.Forms.CheckState.Checked;
            this.optTerzoPartitaIva.Location = new System.Drawing.Point(11, 17);
            this.optTerzoPartitaIva.Name = "optTerzoPartitaIva";
            this.optTerzoPartitaIva.Size = new System.Drawing.Size(79, 19);
            this.optTerzoPartitaIva.TabIndex = 76;
            this.optTerzoPartitaIva.Text = "Partita IVA";
            this.optTerzoPartitaIva.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.optTerzoPartitaIva.CheckStateChanged += new System.EventHandler(this.optTerzoPartitaIva_CheckStateChanged);
            // 
            // radLabel99
            // 
            this.radLabel99.Location = new System.Drawing.Point(110, 17);
            this.radLabel99.Name = "radLabel99";
            this.radLabel99.Size = new System.Drawing.Size(55, 19);
            this.radLabel99.TabIndex = 21;
            this.radLabel99.Text = "Id. Paese";
            // 
            // radLabel100
            // 
            this.radLabel100.Location = new System.Drawing.Point(224, 17);
            this.radLabel100.Name = "radLabel100";
            this.radLabel100.Size = new System.Drawing.Size(64, 19);
            this.radLabel100.TabIndex = 23;
            this.radLabel100.Text = "Partita IVA";
            // 
            // txtFE_Terzo_IdPaese
            // 
            this.txtFE_Terzo_IdPaese.Location = new System.Drawing.Point(176, 13);
            this.txtFE_Terzo_IdPaese.MaxLength = 2;
            this.txtFE_Terzo_IdPaese.Name = "txtFE_Terzo_IdPaese";
            this.txtFE_Terzo_IdPaese.Size = new System.Drawing.Size(42, 23);
            this.txtFE_Terzo_IdPaese.TabIndex = 77;
            this.txtFE_Terzo_IdPaese.TabStop = false;
            // 
            // txtFE_Terzo_IdCodice
            // 
            this.txtFE_Terzo_IdCodice.Location = new System.Drawing.Point(290, 13);
            this.txtFE_Terzo_IdCodice.MaxLength = 11;
            this.txtFE_Terzo_IdCodice.Name = "txtFE_Terzo_IdCodice";
            this.txtFE_Terzo_IdCodice.Size = new System.Drawing.Size(200, 23);
            this.txtFE_Terzo_IdCodice.TabIndex = 78;
            this.txtFE_Terzo_IdCodice.TabStop = false;
            // 
            // txtFE_Terzo_CodiceFiscale
            // 
            this.txtFE_Terzo_CodiceFiscale.Enabled = false;
            this.txtFE_Terzo_CodiceFiscale.Location = new System.Drawing.Point(113, 47);
            this.txtFE_Terzo_CodiceFiscale.MaxLength = 16;
            this.txtFE_Terzo_CodiceFiscale.Name = "txtFE_Terzo_CodiceFiscale";
            this.txtFE_Terzo_CodiceFiscale.Size = new System.Drawing.Size(200, 23);
            this.txtFE_Terzo_CodiceFiscale.TabIndex = 80;
            this.txtFE_Terzo_CodiceFiscale.TabStop = false;
            // 
            // groupBox3
            // 
            this.groupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.groupBox3.Controls.Add(this.optTerzoNomeCognome);
            this.groupBox3.Controls.Add(this.optTerzoDenominazione);
            this.groupBox3.Controls.Add(this.radLabel97);
            this.groupBox3.Controls.Add(this.radLabel98);
            this.groupBox3.Controls.Add(this.txtFE_Terzo_Denominazione);
            this.groupBox3.Controls.Add(this.txtFE_Terzo_Nome);
            this.groupBox3.Controls.Add(this.txtFE_Terzo_Cognome);
            this.groupBox3.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.groupBox3.HeaderText = "";
            this.groupBox3.Location = new System.Drawing.Point(10, 158);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(549, 136);
            this.groupBox3.TabIndex = 30;
            this.groupBox3.TabStop = false;
            // 
            // optTerzoNomeCognome
            // 
            this.optTerzoNomeCognome.Location = new System.Drawing.Point(11, 48);
            this.optTerzoNomeCognome.Name = "optTerzoNomeCognome";
            this.optTerzoNomeCognome.Size = new System.Drawing.Size(120, 19);
            this.optTerzoNomeCognome.TabIndex = 83;
            this.optTerzoNomeCognome.Text = "Nome e cognome";
            // 
            // optTerzoDenominazione
            // 
            this.optTerzoDenominazione.CheckState = System.Windows.Forms.CheckState.Checked;
            this.optTerzoDenominazione.Location = new System.Drawing.Point(11, 19);
            this.optTerzoDenominazione.Name = "optTerzoDenominazione";
            this.optTerzoDenominazione.Size = new System.Drawing.Size(107, 19);
            this.optTerzoDenominazione.TabIndex = 81;
            this.optTerzoDenominazione.Text = "Denominazione";
            this.optTerzoDenominazione.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.optTerzoDenominazione.CheckStateChanged += new System.EventHandler(this.optTerzoDenominazione_CheckStateChanged);
            // 
            // radLabel97
            // 
            this.radLabel97.Location = new System.Drawing.Point(67, 73);
            this.radLabel97.Name = "radLabel97";
            this.radLabel97.Size = new System.Drawing.Size(40, 19);
            this.radLabel97.TabIndex = 29;
            this.radLabel97.Text = "Nome";
            // 
            // radLabel98
            // 
            this.radLabel98.Location = new System.Drawing.Point(67, 99);
            this.radLabel98.Name = "radLabel98";
            this.radLabel98.Size = new System.Drawing.Size(60, 19);
            this.radLabel98.TabIndex = 51;
            this.radLabel98.Text = "Cognome";
            // 
            // txtFE_Terzo_Denominazione
            // 
            this.txtFE_Terzo_Denominazione.Location = new System.Drawing.Point(128, 15);
            this.txtFE_Terzo_Denominazione.MaxLength = 80;
            this.txtFE_Terzo_Denominazione.Name = "txtFE_Terzo_Denominazione";
            this.txtFE_Terzo_Denominazione.Size = new System.Drawing.Size(411, 23);
            this.txtFE_Terzo_Denominazione.TabIndex = 82;
            this.txtFE_Terzo_Denominazione.TabStop = false;
            // 
            // txtFE_Terzo_Nome
            // 
            this.txtFE_Terzo_Nome.Enabled = false;
            this.txtFE_Terzo_Nome.Location = new System.Drawing.Point(128, 69);
            this.txtFE_Terzo_Nome.MaxLength = 60;
            this.txtFE_Terzo_Nome.Name = "txtFE_Terzo_Nome";
            this.txtFE_Terzo_Nome.Size = new System.Drawing.Size(411, 23);
            this.txtFE_Terzo_Nome.TabIndex = 84;
            this.txtFE_Terzo_Nome.TabStop = false;
            // 
            // txtFE_Terzo_Cognome
            // 
            this.txtFE_Terzo_Cognome.Enabled = false;
            this.txtFE_Terzo_Cognome.Location = new System.Drawing.Point(128, 95);
            this.txtFE_Terzo_Cognome.MaxLength = 60;
            this.txtFE_Terzo_Cognome.Name = "txtFE_Terzo_Cognome";
            this.txtFE_Terzo_Cognome.Size = new System.Drawing.Size(411, 23);
            this.txtFE_Terzo_Cognome.TabIndex = 85;
            this.txtFE_Terzo_Cognome.TabStop = false;
            // 
            // txtFE_Terzo_CodEori
            // 
            this.txtFE_Terzo_CodEori.Location = new System.Drawing.Point(77, 334);
            this.txtFE_Terzo_CodEori.MaxLength = 17;
            this.txtFE_Terzo_CodEori.Name = "txtFE_Terzo_CodEori";
            this.txtFE_Terzo_CodEori.Size = new System.Drawing.Size(94, 23);
            this.txtFE_Terzo_CodEori.TabIndex = 87;
            this.txtFE_Terzo_CodEori.TabStop = false;
            // 
            // chkFE_Terzo_Presente
            // 
            this.chkFE_Terzo_Presente.Location = new System.Drawing.Point(10, 30);
            this.chkFE_Terzo_Presente.Name = "chkFE_Terzo_Presente";
            this.chkFE_Terzo_Presente.RootElement.StretchHorizontally = true;
            this.chkFE_Terzo_Presente.RootElement.StretchVertically = true;
            this.chkFE_Terzo_Presente.Size = new System.Drawing.Size(286, 16);
            this.chkFE_Terzo_Presente.TabIndex = 75;
            this.chkFE_Terzo_Presente.Text = "Terzo intermediario presente";
            this.chkFE_Terzo_Presente.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkFE_Terzo_Presente_ToggleStateChanged);
            // 
            // radLabel83
            // 
            this.radLabel83.Location = new System.Drawing.Point(10, 338);
            this.radLabel83.Name = "radLabel83";
            this.radLabel83.Size = new System.Drawing.Size(61, 19);
            this.radLabel83.TabIndex = 93;
            this.radLabel83.Text = "Cod. EORI";
            // 
            // radLabel84
            // 
            this.radLabel84.Location = new System.Drawing.Point(10, 309);
            this.radLabel84.Name = "radLabel84";
            this.radLabel84.Size = new System.Drawing.Size(38, 19);
            this.radLabel84.TabIndex = 91;
            this.radLabel84.Text = "Titolo";
            // 
            // txtFE_Terzo_Titolo
            // 
            this.txtFE_Terzo_Titolo.Location = new System.Drawing.Point(77, 305);
            this.txtFE_Terzo_Titolo.MaxLength = 10;
            this.txtFE_Terzo_Titolo.Name = "txtFE_Terzo_Titolo";
            this.txtFE_Terzo_Titolo.Size = new System.Drawing.Size(94, 23);
            this.txtFE_Terzo_Titolo.TabIndex = 86;
            this.txtFE_Terzo_Titolo.TabStop = false;
            // 
            // radPageFE_RespFormPdV
            // 
            this.radPageFE_RespFormPdV.AutoScroll = true;
            this.radPageFE_RespFormPdV.Controls.Add(this.radGroupBox15_Arancia);
            this.radPageFE_RespFormPdV.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageFE_RespFormPdV.Location = new System.Drawing.Point(206, 5);
            this.radPageFE_RespFormPdV.Name = "radPageFE_RespFormPdV";
            this.radPageFE_RespFormPdV.Size = new System.Drawing.Size(606, 527);
            this.radPageFE_RespFormPdV.Text = "FE Responsabile formazione PdV";
            // 
            // radGroupBox15_Arancia
            // 
            this.radGroupBox15_Arancia.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox15_Arancia.Controls.Add(this.radTxtRespFormPdV_Cognome);
            this.radGroupBox15_Arancia.Controls.Add(this.radLabel114_Arancia);
            this.radGroupBox15_Arancia.Controls.Add(this.radLabel43_Arancia);
            this.radGroupBox15_Arancia.Controls.Add(this.radTxtRespFormPdV_CodFiscale);
            this.radGroupBox15_Arancia.Controls.Add(this.radTxtRespFormPdV_Nome);
            this.radGroupBox15_Arancia.Controls.Add(this.radLabel101_Arancia);
            this.radGroupBox15_Arancia.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox15_Arancia.HeaderText = "Persona fisica";
            this.radGroupBox15_Arancia.Location = new System.Drawing.Point(3, 3);
            this.radGroupBox15_Arancia.Name = "radGroupBox15_Arancia";
            this.radGroupBox15_Arancia.Size = new System.Drawing.Size(570, 134);
            this.radGroupBox15_Arancia.TabIndex = 22;
            this.radGroupBox15_Arancia.Text = "Persona fisica";
            // 
            // radTxtRespFormPdV_Cognome
            // 
            this.radTxtRespFormPdV_Cognome.Location = new System.Drawing.Point(102, 59);
            this.radTxtRespFormPdV_Cognome.MaxLength = 60;
            this.radTxtRespFormPdV_Cognome.Name = "radTxtRespFormPdV_Cognome";
            this.radTxtRespFormPdV_Cognome.Size = new System.Drawing.Size(449, 23);
            this.radTxtRespFormPdV_Cognome.TabIndex = 26;
            this.radTxtRespFormPdV_Cognome.TabStop = false;
            // 
            // radLabel114_Arancia
            // 
            this.radLabel114_Arancia.Location = new System.Drawing.Point(15, 34);
            this.radLabel114_Arancia.Name = "radLabel114_Arancia";
            this.radLabel114_Arancia.Size = new System.Drawing.Size(83, 19);
            this.radLabel114_Arancia.TabIndex = 23;
            this.radLabel114_Arancia.Text = "Codice Fiscale";
            // 
            // radLabel43_Arancia
            // 
            this.radLabel43_Arancia.Location = new System.Drawing.Point(15, 63);
            this.radLabel43_Arancia.Name = "radLabel43_Arancia";
            this.radLabel43_Arancia.Size = new System.Drawing.Size(60, 19);
            this.radLabel43_Arancia.TabIndex = 25;
            this.radLabel43_Arancia.Text = "Cognome";
            // 
            // radTxtRespFormPdV_CodFiscale
            // 
            this.radTxtRespFormPdV_CodFiscale.Location = new System.Drawing.Point(102, 30);
            this.radTxtRespFormPdV_CodFiscale.MaxLength = 40;
            this.radTxtRespFormPdV_CodFiscale.Name = "radTxtRespFormPdV_CodFiscale";
            this.radTxtRespFormPdV_CodFiscale.Size = new System.Drawing.Size(186, 23);
            this.radTxtRespFormPdV_CodFiscale.TabIndex = 24;
            this.radTxtRespFormPdV_CodFiscale.TabStop = false;
            // 
            // radTxtRespFormPdV_Nome
            // 
            this.radTxtRespFormPdV_Nome.Location = new System.Drawing.Point(102, 88);
            this.radTxtRespFormPdV_Nome.MaxLength = 60;
            this.radTxtRespFormPdV_Nome.Name = "radTxtRespFormPdV_Nome";
            this.radTxtRespFormPdV_Nome.Size = new System.Drawing.Size(449, 23);
            this.radTxtRespFormPdV_Nome.TabIndex = 28;
            this.radTxtRespFormPdV_Nome.TabStop = false;
            // 
            // radLabel101_Arancia
            // 
            this.radLabel101_Arancia.Location = new System.Drawing.Point(15, 92);
            this.radLabel101_Arancia.Name = "radLabel101_Arancia";
            this.radLabel101_Arancia.Size = new System.Drawing.Size(40, 19);
            this.radLabel101_Arancia.TabIndex = 27;
            this.radLabel101_Arancia.Text = "Nome";
            // 
            // radPageFE_Pec
            // 
            this.radPageFE_Pec.AutoScroll = true;
            this.radPageFE_Pec.Controls.Add(this.radGroupBox15);
            this.radPageFE_Pec.Controls.Add(this.radGroupBox11);
            this.radPageFE_Pec.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageFE_Pec.Location = new System.Drawing.Point(206, 5);
            this.radPageFE_Pec.Name = "radPageFE_Pec";
            this.radPageFE_Pec.Size = new System.Drawing.Size(606, 527);
            this.radPageFE_Pec.Text = "FE configurazione PEC";
            // 
            // radGroupBox15
            // 
            this.radGroupBox15.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox15.Controls.Add(this.txtPassive_MailboxArchivio);
            this.radGroupBox15.Controls.Add(this.radLabel122);
            this.radGroupBox15.Controls.Add(this.radLabel120);
            this.radGroupBox15.Controls.Add(this.txtPassive_ImapPort);
            this.radGroupBox15.Controls.Add(this.radLabel119);
            this.radGroupBox15.Controls.Add(this.txtPassive_PasswordPec);
            this.radGroupBox15.Controls.Add(this.txtPassive_UsernamePec);
            this.radGroupBox15.Controls.Add(this.radLabel118);
            this.radGroupBox15.Controls.Add(this.cmbPassive_ProtocolloSmtp);
            this.radGroupBox15.Controls.Add(this.radLabel31);
            this.radGroupBox15.Controls.Add(this.txtPassive_NomeAllegatoCert);
            this.radGroupBox15.Controls.Add(this.radLabel40);
            this.radGroupBox15.Controls.Add(this.txtPassive_Mailbox);
            this.radGroupBox15.Controls.Add(this.radLabel43);
            this.radGroupBox15.Controls.Add(this.txtPassive_ImapAddress);
            this.radGroupBox15.Controls.Add(this.radLabel46);
            this.radGroupBox15.Controls.Add(this.txtPassive_MaxDimFattInBytes);
            this.radGroupBox15.Controls.Add(this.radLabel96);
            this.radGroupBox15.Controls.Add(this.radLabel101);
            this.radGroupBox15.Controls.Add(this.txtPassive_PreavvisoIsNonConsegna);
            this.radGroupBox15.Controls.Add(this.txtPassive_IndirizzoPec);
            this.radGroupBox15.Controls.Add(this.radLabel111);
            this.radGroupBox15.Controls.Add(this.txtPassive_SmtpPec);
            this.radGroupBox15.Controls.Add(this.radLabel114);
            this.radGroupBox15.Controls.Add(this.txtPassive_PortaPec);
            this.radGroupBox15.Controls.Add(this.radLabel115);
            this.radGroupBox15.Controls.Add(this.radLabel116);
            this.radGroupBox15.Controls.Add(this.txtPassive_IndirizzoPecSdi);
            this.radGroupBox15.Controls.Add(this.radLabel117);
            this.radGroupBox15.Controls.Add(this.txtPassive_CodDest);
            this.radGroupBox15.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox15.HeaderText = "Parametri ricezione PEC";
            this.radGroupBox15.Location = new System.Drawing.Point(3, 457);
            this.radGroupBox15.Name = "radGroupBox15";
            this.radGroupBox15.Size = new System.Drawing.Size(570, 480);
            this.radGroupBox15.TabIndex = 6;
            this.radGroupBox15.Text = "Parametri ricezione PEC";
            // 
            // txtPassive_MailboxArchivio
            // 
            this.txtPassive_MailboxArchivio.Location = new System.Drawing.Point(230, 288);
            this.txtPassive_MailboxArchivio.MaxLength = 256;
            this.txtPassive_MailboxArchivio.Name = "txtPassive_MailboxArchivio";
            this.txtPassive_MailboxArchivio.Size = new System.Drawing.Size(299, 23);
            this.txtPassive_MailboxArchivio.TabIndex = 111;
            this.txtPassive_MailboxArchivio.TabStop = false;
            // 
            // radLabel122
            // 
            this.radLabel122.Location = new System.Drawing.Point(16, 292);
            this.radLabel122.Name = "radLabel122";
            this.radLabel122.Size = new System.Drawing.Size(146, 19);
            this.radLabel122.TabIndex = 114;
            this.radLabel122.Text = "Mailbox Archivio (es. Old)";
            // 
            // radLabel120
            // 
            this.radLabel120.Location = new System.Drawing.Point(16, 350);
            this.radLabel120.Name = "radLabel120";
            this.radLabel120.Size = new System.Drawing.Size(67, 19);
            this.radLabel120.TabIndex = 109;
            this.radLabel120.Text = "Imap porta";
            // 
            // txtPassive_ImapPort
            // 
            this.txtPassive_ImapPort.Location = new System.Drawing.Point(230, 346);
            this.txtPassive_ImapPort.MaxLength = 256;
            this.txtPassive_ImapPort.Name = "txtPassive_ImapPort";
            this.txtPassive_ImapPort.Size = new System.Drawing.Size(60, 23);
            this.txtPassive_ImapPort.TabIndex = 113;
            this.txtPassive_ImapPort.TabStop = false;
            // 
            // radLabel119
            // 
            this.radLabel119.Location = new System.Drawing.Point(16, 147);
            this.radLabel119.Name = "radLabel119";
            this.radLabel119.Size = new System.Drawing.Size(103, 19);
            this.radLabel119.TabIndex = 107;
            this.radLabel119.Text = "Password azienda";
            // 
            // txtPassive_PasswordPec
            // 
            this.txtPassive_PasswordPec.Location = new System.Drawing.Point(230, 143);
            this.txtPassive_PasswordPec.MaxLength = 50;
            this.txtPassive_PasswordPec.Name = "txtPassive_PasswordPec";
            this.txtPassive_PasswordPec.PasswordChar = '*';
            this.txtPassive_PasswordPec.Size = new System.Drawing.Size(299, 23);
            this.txtPassive_PasswordPec.TabIndex = 106;
            this.txtPassive_PasswordPec.TabStop = false;
            // 
            // txtPassive_UsernamePec
            // 
            this.txtPassive_UsernamePec.Location = new System.Drawing.Point(230, 114);
            this.txtPassive_UsernamePec.MaxLength = 50;
            this.txtPassive_UsernamePec.Name = "txtPassive_UsernamePec";
            this.txtPassive_UsernamePec.Size = new System.Drawing.Size(299, 23);
            this.txtPassive_UsernamePec.TabIndex = 105;
            this.txtPassive_UsernamePec.TabStop = false;
            // 
            // radLabel118
            // 
            this.radLabel118.Location = new System.Drawing.Point(16, 118);
            this.radLabel118.Name = "radLabel118";
            this.radLabel118.Size = new System.Drawing.Size(107, 19);
            this.radLabel118.TabIndex = 105;
            this.radLabel118.Text = "Username azienda";
            // 
            // cmbPassive_ProtocolloSmtp
            // 
            this.cmbPassive_ProtocolloSmtp.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbPassive_ProtocolloSmtp.Location = new System.Drawing.Point(230, 230);
            this.cmbPassive_ProtocolloSmtp.Name = "cmbPassive_ProtocolloSmtp";
            this.cmbPassive_ProtocolloSmtp.Size = new System.Drawing.Size(149, 23);
            this.cmbPassive_ProtocolloSmtp.TabIndex = 109;
            this.cmbPassive_ProtocolloSmtp.SelectedValueChanged += new System.EventHandler(this.cmbPassive_ProtocolloSmtp_SelectedValueChanged);
            // 
            // radLabel31
            // 
            this.radLabel31.Location = new System.Drawing.Point(16, 234);
            this.radLabel31.Name = "radLabel31";
            this.radLabel31.Size = new System.Drawing.Size(95, 19);
            this.radLabel31.TabIndex = 101;
            this.radLabel31.Text = "Smtp protocollo";
            // 
            // txtPassive_NomeAllegatoCert
            // 
            this.txtPassive_NomeAllegatoCert.Location = new System.Drawing.Point(230, 404);
            this.txtPassive_NomeAllegatoCert.MaxLength = 256;
            this.txtPassive_NomeAllegatoCert.Name = "txtPassive_NomeAllegatoCert";
            this.txtPassive_NomeAllegatoCert.Size = new System.Drawing.Size(299, 23);
            this.txtPassive_NomeAllegatoCert.TabIndex = 115;
            this.txtPassive_NomeAllegatoCert.TabStop = false;
            this.txtPassive_NomeAllegatoCert.Text = "daticert.xml";
            // 
            // radLabel40
            // 
            this.radLabel40.Location = new System.Drawing.Point(16, 408);
            this.radLabel40.Name = "radLabel40";
            this.radLabel40.Size = new System.Drawing.Size(183, 19);
            this.radLabel40.TabIndex = 99;
            this.radLabel40.Text = "Nome file XML certificazioni PEC";
            // 
            // txtPassive_Mailbox
            // 
            this.txtPassive_Mailbox.Location = new System.Drawing.Point(230, 259);
            this.txtPassive_Mailbox.MaxLength = 256;
            this.txtPassive_Mailbox.Name = "txtPassive_Mailbox";
            this.txtPassive_Mailbox.Size = new System.Drawing.Size(299, 23);
            this.txtPassive_Mailbox.TabIndex = 110;
            this.txtPassive_Mailbox.TabStop = false;
            // 
            // radLabel43
            // 
            this.radLabel43.Location = new System.Drawing.Point(16, 263);
            this.radLabel43.Name = "radLabel43";
            this.radLabel43.Size = new System.Drawing.Size(109, 19);
            this.radLabel43.TabIndex = 97;
            this.radLabel43.Text = "Mailbox (es. Inbox)";
            // 
            // txtPassive_ImapAddress
            // 
            this.txtPassive_ImapAddress.Location = new System.Drawing.Point(230, 317);
            this.txtPassive_ImapAddress.MaxLength = 256;
            this.txtPassive_ImapAddress.Name = "txtPassive_ImapAddress";
            this.txtPassive_ImapAddress.Size = new System.Drawing.Size(299, 23);
            this.txtPassive_ImapAddress.TabIndex = 112;
            this.txtPassive_ImapAddress.TabStop = false;
            // 
            // radLabel46
            // 
            this.radLabel46.Location = new System.Drawing.Point(16, 321);
            this.radLabel46.Name = "radLabel46";
            this.radLabel46.Size = new System.Drawing.Size(70, 19);
            this.radLabel46.TabIndex = 95;
            this.radLabel46.Text = "Imap server";
            // 
            // txtPassive_MaxDimFattInBytes
            // 
            this.txtPassive_MaxDimFattInBytes.Location = new System.Drawing.Point(230, 375);
            this.txtPassive_MaxDimFattInBytes.MaxLength = 0;
            this.txtPassive_MaxDimFattInBytes.Name = "txtPassive_MaxDimFattInBytes";
            this.txtPassive_MaxDimFattInBytes.Size = new System.Drawing.Size(94, 23);
            this.txtPassive_MaxDimFattInBytes.TabIndex = 114;
            this.txtPassive_MaxDimFattInBytes.TabStop = false;
            this.txtPassive_MaxDimFattInBytes.Text = "30000000";
            this.txtPassive_MaxDimFattInBytes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtPassive_MaxDimFattInBytes.TextChanged += new System.EventHandler(this.txtPassive_MaxDimFattInBytes_TextChanged);
            // 
            // radLabel96
            // 
            this.radLabel96.Location = new System.Drawing.Point(16, 379);
            this.radLabel96.Name = "radLabel96";
            this.radLabel96.Size = new System.Drawing.Size(177, 19);
            this.radLabel96.TabIndex = 91;
            this.radLabel96.Text = "Dimensione max fattura (bytes)";
            // 
            // radLabel101
            // 
            this.radLabel101.Location = new System.Drawing.Point(16, 437);
            this.radLabel101.Name = "radLabel101";
            this.radLabel101.Size = new System.Drawing.Size(205, 19);
            this.radLabel101.TabIndex = 90;
            this.radLabel101.Text = "Stringa specifica per \'Non consegna\'";
            // 
            // txtPassive_PreavvisoIsNonConsegna
            // 
            this.txtPassive_PreavvisoIsNonConsegna.Location = new System.Drawing.Point(230, 433);
            this.txtPassive_PreavvisoIsNonConsegna.MaxLength = 256;
            this.txtPassive_PreavvisoIsNonConsegna.Name = "txtPassive_PreavvisoIsNonConsegna";
            this.txtPassive_PreavvisoIsNonConsegna.Size = new System.Drawing.Size(299, 23);
            this.txtPassive_PreavvisoIsNonConsegna.TabIndex = 116;
            this.txtPassive_PreavvisoIsNonConsegna.TabStop = false;
            this.txtPassive_PreavvisoIsNonConsegna.Text = "ventiquattro ore";
            // 
            // txtPassive_IndirizzoPec
            // 
            this.txtPassive_IndirizzoPec.Location = new System.Drawing.Point(230, 85);
            this.txtPassive_IndirizzoPec.MaxLength = 50;
            this.txtPassive_IndirizzoPec.Name = "txtPassive_IndirizzoPec";
        }
    }
}
