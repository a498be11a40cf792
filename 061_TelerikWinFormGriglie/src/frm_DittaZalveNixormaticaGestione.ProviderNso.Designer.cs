using System;
using System.ComponentModel;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class frm_DittaZalveNixormaticaGestione : VELTADEX_RadForm
    {
        private void InitializeComponentPart6()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_DittaZalveNixormaticaGestione));
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition9 = new Telerik.WinControls.UI.TableViewDefinition();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition10 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radLabel1_providerRicezione.TabIndex = 80;
            this.radLabel1_providerRicezione.Text = "radLabel1_providerRicezione";
            this.radLabel1_providerRicezione.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            this.radLabel1_providerRicezione.Visible = false;
            // 
            // txt1_providerRicezione
            // 
            this.txt1_providerRicezione.Location = new System.Drawing.Point(228, 46);
            this.txt1_providerRicezione.MaxLength = 500;
            this.txt1_providerRicezione.Name = "txt1_providerRicezione";
            this.txt1_providerRicezione.Size = new System.Drawing.Size(300, 23);
            this.txt1_providerRicezione.TabIndex = 88;
            this.txt1_providerRicezione.TabStop = false;
            this.txt1_providerRicezione.Visible = false;
            // 
            // gbParametriInvio
            // 
            this.gbParametriInvio.AccessibleRole = AccessibleRole.Grouping;
            this.gbParametriInvio.Controls.Add(this.ddl2_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl1_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl8_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl9_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl10_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl11_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl12_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl15_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl14_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl13_providerInvio);
            this.gbParametriInvio.Controls.Add(this.chkProviderInvio);
            this.gbParametriInvio.Controls.Add(this.ddlProviderInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel125);
            this.gbParametriInvio.Controls.Add(this.txt7_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt15_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt14_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel15_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel14_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt9_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel9_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel7_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt13_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel13_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt8_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel8_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt11_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel11_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt10_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel10_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt12_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel12_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel2_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt2_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt4_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel5_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt5_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel6_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt6_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel4_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel3_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt3_providerInvio);
            this.gbParametriInvio.Controls.Add(this.radLabel1_providerInvio);
            this.gbParametriInvio.Controls.Add(this.txt1_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl7_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl4_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl5_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl6_providerInvio);
            this.gbParametriInvio.Controls.Add(this.ddl3_providerInvio);
            this.gbParametriInvio.HeaderMargin = new Padding(1);
            this.gbParametriInvio.HeaderText = "Parametri invio provider";
            this.gbParametriInvio.Location = new System.Drawing.Point(3, 3);
            this.gbParametriInvio.Name = "gbParametriInvio";
            this.gbParametriInvio.Size = new System.Drawing.Size(570, 450);
            this.gbParametriInvio.TabIndex = 5;
            this.gbParametriInvio.Text = "Parametri invio provider";
            // 
            // ddl2_providerInvio
            // 
            this.ddl2_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl2_providerInvio.Location = new System.Drawing.Point(228, 72);
            this.ddl2_providerInvio.Name = "ddl2_providerInvio";
            this.ddl2_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl2_providerInvio.TabIndex = 96;
            // 
            // ddl1_providerInvio
            // 
            this.ddl1_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl1_providerInvio.Location = new System.Drawing.Point(228, 47);
            this.ddl1_providerInvio.Name = "ddl1_providerInvio";
            this.ddl1_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl1_providerInvio.TabIndex = 95;
            // 
            // ddl8_providerInvio
            // 
            this.ddl8_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl8_providerInvio.Location = new System.Drawing.Point(228, 232);
            this.ddl8_providerInvio.Name = "ddl8_providerInvio";
            this.ddl8_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl8_providerInvio.TabIndex = 96;
            // 
            // ddl9_providerInvio
            // 
            this.ddl9_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl9_providerInvio.Location = new System.Drawing.Point(228, 257);
            this.ddl9_providerInvio.Name = "ddl9_providerInvio";
            this.ddl9_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl9_providerInvio.TabIndex = 96;
            // 
            // ddl10_providerInvio
            // 
            this.ddl10_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl10_providerInvio.Location = new System.Drawing.Point(228, 282);
            this.ddl10_providerInvio.Name = "ddl10_providerInvio";
            this.ddl10_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl10_providerInvio.TabIndex = 96;
            // 
            // ddl11_providerInvio
            // 
            this.ddl11_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl11_providerInvio.Location = new System.Drawing.Point(228, 307);
            this.ddl11_providerInvio.Name = "ddl11_providerInvio";
            this.ddl11_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl11_providerInvio.TabIndex = 96;
            // 
            // ddl12_providerInvio
            // 
            this.ddl12_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl12_providerInvio.Location = new System.Drawing.Point(228, 333);
            this.ddl12_providerInvio.Name = "ddl12_providerInvio";
            this.ddl12_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl12_providerInvio.TabIndex = 96;
            // 
            // ddl15_providerInvio
            // 
            this.ddl15_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl15_providerInvio.Location = new System.Drawing.Point(228, 411);
            this.ddl15_providerInvio.Name = "ddl15_providerInvio";
            this.ddl15_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl15_providerInvio.TabIndex = 96;
            // 
            // ddl14_providerInvio
            // 
            this.ddl14_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl14_providerInvio.Location = new System.Drawing.Point(228, 385);
            this.ddl14_providerInvio.Name = "ddl14_providerInvio";
            this.ddl14_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl14_providerInvio.TabIndex = 96;
            // 
            // ddl13_providerInvio
            // 
            this.ddl13_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl13_providerInvio.Location = new System.Drawing.Point(228, 359);
            this.ddl13_providerInvio.Name = "ddl13_providerInvio";
            this.ddl13_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl13_providerInvio.TabIndex = 96;
            // 
            // chkProviderInvio
            // 
            this.chkProviderInvio.Location = new System.Drawing.Point(399, 22);
            this.chkProviderInvio.Name = "chkProviderInvio";
            this.chkProviderInvio.Size = new System.Drawing.Size(106, 18);
            this.chkProviderInvio.TabIndex = 108;
            this.chkProviderInvio.Text = "Provider attivo ";
            // 
            // ddlProviderInvio
            // 
            this.ddlProviderInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddlProviderInvio.Location = new System.Drawing.Point(228, 22);
            this.ddlProviderInvio.Name = "ddlProviderInvio";
            this.ddlProviderInvio.Size = new System.Drawing.Size(165, 23);
            this.ddlProviderInvio.TabIndex = 106;
            this.ddlProviderInvio.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlProviderInvio_SelectedIndexChanged);
            // 
            // radLabel125
            // 
            this.radLabel125.Location = new System.Drawing.Point(18, 24);
            this.radLabel125.Name = "radLabel125";
            this.radLabel125.Size = new System.Drawing.Size(52, 19);
            this.radLabel125.TabIndex = 107;
            this.radLabel125.Text = "Provider";
            // 
            // txt7_providerInvio
            // 
            this.txt7_providerInvio.Location = new System.Drawing.Point(228, 205);
            this.txt7_providerInvio.MaxLength = 256;
            this.txt7_providerInvio.Name = "txt7_providerInvio";
            this.txt7_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt7_providerInvio.TabIndex = 94;
            this.txt7_providerInvio.TabStop = false;
            this.txt7_providerInvio.Visible = false;
            // 
            // txt15_providerInvio
            // 
            this.txt15_providerInvio.Location = new System.Drawing.Point(228, 409);
            this.txt15_providerInvio.MaxLength = 256;
            this.txt15_providerInvio.Name = "txt15_providerInvio";
            this.txt15_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt15_providerInvio.TabIndex = 104;
            this.txt15_providerInvio.TabStop = false;
            this.txt15_providerInvio.Visible = false;
            // 
            // txt14_providerInvio
            // 
            this.txt14_providerInvio.Location = new System.Drawing.Point(228, 383);
            this.txt14_providerInvio.MaxLength = 256;
            this.txt14_providerInvio.Name = "txt14_providerInvio";
            this.txt14_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt14_providerInvio.TabIndex = 101;
            this.txt14_providerInvio.TabStop = false;
            this.txt14_providerInvio.Visible = false;
            // 
            // radLabel15_providerInvio
            // 
            this.radLabel15_providerInvio.Location = new System.Drawing.Point(18, 411);
            this.radLabel15_providerInvio.Name = "radLabel15_providerInvio";
            this.radLabel15_providerInvio.Size = new System.Drawing.Size(144, 19);
            this.radLabel15_providerInvio.TabIndex = 105;
            this.radLabel15_providerInvio.Text = "radLabel15_providerInvio";
            this.radLabel15_providerInvio.Visible = false;
            // 
            // radLabel14_providerInvio
            // 
            this.radLabel14_providerInvio.Location = new System.Drawing.Point(18, 385);
            this.radLabel14_providerInvio.Name = "radLabel14_providerInvio";
            this.radLabel14_providerInvio.Size = new System.Drawing.Size(144, 19);
            this.radLabel14_providerInvio.TabIndex = 103;
            this.radLabel14_providerInvio.Text = "radLabel14_providerInvio";
            this.radLabel14_providerInvio.Visible = false;
            // 
            // txt9_providerInvio
            // 
            this.txt9_providerInvio.Location = new System.Drawing.Point(228, 255);
            this.txt9_providerInvio.MaxLength = 256;
            this.txt9_providerInvio.Name = "txt9_providerInvio";
            this.txt9_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt9_providerInvio.TabIndex = 96;
            this.txt9_providerInvio.TabStop = false;
            this.txt9_providerInvio.Visible = false;
            // 
            // radLabel9_providerInvio
            // 
            this.radLabel9_providerInvio.Location = new System.Drawing.Point(18, 257);
            this.radLabel9_providerInvio.Name = "radLabel9_providerInvio";
            this.radLabel9_providerInvio.Size = new System.Drawing.Size(137, 19);
            this.radLabel9_providerInvio.TabIndex = 102;
            this.radLabel9_providerInvio.Text = "radLabel9_providerInvio";
            this.radLabel9_providerInvio.Visible = false;
            // 
            // radLabel7_providerInvio
            // 
            this.radLabel7_providerInvio.Location = new System.Drawing.Point(18, 206);
            this.radLabel7_providerInvio.Name = "radLabel7_providerInvio";
            this.radLabel7_providerInvio.Size = new System.Drawing.Size(137, 19);
            this.radLabel7_providerInvio.TabIndex = 101;
            this.radLabel7_providerInvio.Text = "radLabel7_providerInvio";
            this.radLabel7_providerInvio.Visible = false;
            // 
            // txt13_providerInvio
            // 
            this.txt13_providerInvio.Location = new System.Drawing.Point(228, 357);
            this.txt13_providerInvio.MaxLength = 256;
            this.txt13_providerInvio.Name = "txt13_providerInvio";
            this.txt13_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt13_providerInvio.TabIndex = 100;
            this.txt13_providerInvio.TabStop = false;
            this.txt13_providerInvio.Visible = false;
            // 
            // radLabel13_providerInvio
            // 
            this.radLabel13_providerInvio.Location = new System.Drawing.Point(18, 359);
            this.radLabel13_providerInvio.Name = "radLabel13_providerInvio";
            this.radLabel13_providerInvio.Size = new System.Drawing.Size(144, 19);
            this.radLabel13_providerInvio.TabIndex = 99;
            this.radLabel13_providerInvio.Text = "radLabel13_providerInvio";
            this.radLabel13_providerInvio.Visible = false;
            // 
            // txt8_providerInvio
            // 
            this.txt8_providerInvio.Location = new System.Drawing.Point(228, 230);
            this.txt8_providerInvio.MaxLength = 256;
            this.txt8_providerInvio.Name = "txt8_providerInvio";
            this.txt8_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt8_providerInvio.TabIndex = 95;
            this.txt8_providerInvio.TabStop = false;
            this.txt8_providerInvio.Visible = false;
            // 
            // radLabel8_providerInvio
            // 
            this.radLabel8_providerInvio.Location = new System.Drawing.Point(18, 232);
            this.radLabel8_providerInvio.Name = "radLabel8_providerInvio";
            this.radLabel8_providerInvio.Size = new System.Drawing.Size(137, 19);
            this.radLabel8_providerInvio.TabIndex = 97;
            this.radLabel8_providerInvio.Text = "radLabel8_providerInvio";
            this.radLabel8_providerInvio.Visible = false;
            // 
            // txt11_providerInvio
            // 
            this.txt11_providerInvio.Location = new System.Drawing.Point(228, 305);
            this.txt11_providerInvio.MaxLength = 256;
            this.txt11_providerInvio.Name = "txt11_providerInvio";
            this.txt11_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt11_providerInvio.TabIndex = 98;
            this.txt11_providerInvio.TabStop = false;
            this.txt11_providerInvio.Visible = false;
            // 
            // radLabel11_providerInvio
            // 
            this.radLabel11_providerInvio.Location = new System.Drawing.Point(18, 307);
            this.radLabel11_providerInvio.Name = "radLabel11_providerInvio";
            this.radLabel11_providerInvio.Size = new System.Drawing.Size(144, 19);
            this.radLabel11_providerInvio.TabIndex = 95;
            this.radLabel11_providerInvio.Text = "radLabel11_providerInvio";
            this.radLabel11_providerInvio.Visible = false;
            // 
            // txt10_providerInvio
            // 
            this.txt10_providerInvio.Location = new System.Drawing.Point(228, 280);
            this.txt10_providerInvio.MaxLength = 256;
            this.txt10_providerInvio.Name = "txt10_providerInvio";
            this.txt10_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt10_providerInvio.TabIndex = 97;
            this.txt10_providerInvio.TabStop = false;
            this.txt10_providerInvio.Visible = false;
            // 
            // radLabel10_providerInvio
            // 
            this.radLabel10_providerInvio.Location = new System.Drawing.Point(18, 282);
            this.radLabel10_providerInvio.Name = "radLabel10_providerInvio";
            this.radLabel10_providerInvio.Size = new System.Drawing.Size(144, 19);
            this.radLabel10_providerInvio.TabIndex = 93;
            this.radLabel10_providerInvio.Text = "radLabel10_providerInvio";
            this.radLabel10_providerInvio.Visible = false;
            // 
            // txt12_providerInvio
            // 
            this.txt12_providerInvio.Location = new System.Drawing.Point(228, 331);
            this.txt12_providerInvio.MaxLength = 0;
            this.txt12_providerInvio.Name = "txt12_providerInvio";
            this.txt12_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt12_providerInvio.TabIndex = 99;
            this.txt12_providerInvio.TabStop = false;
            this.txt12_providerInvio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txt12_providerInvio.Visible = false;
            // 
            // radLabel12_providerInvio
            // 
            this.radLabel12_providerInvio.Location = new System.Drawing.Point(18, 333);
            this.radLabel12_providerInvio.Name = "radLabel12_providerInvio";
            this.radLabel12_providerInvio.Size = new System.Drawing.Size(144, 19);
            this.radLabel12_providerInvio.TabIndex = 91;
            this.radLabel12_providerInvio.Text = "radLabel12_providerInvio";
            this.radLabel12_providerInvio.Visible = false;
            // 
            // radLabel2_providerInvio
            // 
            this.radLabel2_providerInvio.Location = new System.Drawing.Point(18, 72);
            this.radLabel2_providerInvio.Name = "radLabel2_providerInvio";
            this.radLabel2_providerInvio.Size = new System.Drawing.Size(137, 19);
            this.radLabel2_providerInvio.TabIndex = 90;
            this.radLabel2_providerInvio.Text = "radLabel2_providerInvio";
            this.radLabel2_providerInvio.Visible = false;
            // 
            // txt2_providerInvio
            // 
            this.txt2_providerInvio.Location = new System.Drawing.Point(228, 70);
            this.txt2_providerInvio.MaxLength = 256;
            this.txt2_providerInvio.Name = "txt2_providerInvio";
            this.txt2_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt2_providerInvio.TabIndex = 89;
            this.txt2_providerInvio.TabStop = false;
            this.txt2_providerInvio.Visible = false;
            // 
            // txt4_providerInvio
            // 
            this.txt4_providerInvio.Location = new System.Drawing.Point(228, 124);
            this.txt4_providerInvio.MaxLength = 50;
            this.txt4_providerInvio.Name = "txt4_providerInvio";
            this.txt4_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt4_providerInvio.TabIndex = 91;
            this.txt4_providerInvio.TabStop = false;
            this.txt4_providerInvio.Visible = false;
            // 
            // radLabel5_providerInvio
            // 
            this.radLabel5_providerInvio.Location = new System.Drawing.Point(18, 154);
            this.radLabel5_providerInvio.Name = "radLabel5_providerInvio";
            this.radLabel5_providerInvio.Size = new System.Drawing.Size(137, 19);
            this.radLabel5_providerInvio.TabIndex = 87;
            this.radLabel5_providerInvio.Text = "radLabel5_providerInvio";
            this.radLabel5_providerInvio.Visible = false;
            // 
            // txt5_providerInvio
            // 
            this.txt5_providerInvio.Location = new System.Drawing.Point(228, 151);
            this.txt5_providerInvio.MaxLength = 256;
            this.txt5_providerInvio.Name = "txt5_providerInvio";
            this.txt5_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt5_providerInvio.TabIndex = 92;
            this.txt5_providerInvio.TabStop = false;
            this.txt5_providerInvio.Visible = false;
            // 
            // radLabel6_providerInvio
            // 
            this.radLabel6_providerInvio.Location = new System.Drawing.Point(18, 180);
            this.radLabel6_providerInvio.Name = "radLabel6_providerInvio";
            this.radLabel6_providerInvio.Size = new System.Drawing.Size(137, 19);
            this.radLabel6_providerInvio.TabIndex = 85;
            this.radLabel6_providerInvio.Text = "radLabel6_providerInvio";
            this.radLabel6_providerInvio.Visible = false;
            // 
            // txt6_providerInvio
            // 
            this.txt6_providerInvio.Location = new System.Drawing.Point(228, 178);
            this.txt6_providerInvio.MaxLength = 256;
            this.txt6_providerInvio.Name = "txt6_providerInvio";
            this.txt6_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt6_providerInvio.TabIndex = 93;
            this.txt6_providerInvio.TabStop = false;
            this.txt6_providerInvio.Visible = false;
            // 
            // radLabel4_providerInvio
            // 
            this.radLabel4_providerInvio.Location = new System.Drawing.Point(18, 128);
            this.radLabel4_providerInvio.Name = "radLabel4_providerInvio";
            this.radLabel4_providerInvio.Size = new System.Drawing.Size(137, 19);
            this.radLabel4_providerInvio.TabIndex = 83;
            this.radLabel4_providerInvio.Text = "radLabel4_providerInvio";
            this.radLabel4_providerInvio.Visible = false;
            // 
            // radLabel3_providerInvio
            // 
            this.radLabel3_providerInvio.Location = new System.Drawing.Point(18, 101);
            this.radLabel3_providerInvio.Name = "radLabel3_providerInvio";
            this.radLabel3_providerInvio.Size = new System.Drawing.Size(137, 19);
            this.radLabel3_providerInvio.TabIndex = 82;
            this.radLabel3_providerInvio.Text = "radLabel3_providerInvio";
            this.radLabel3_providerInvio.Visible = false;
            // 
            // txt3_providerInvio
            // 
            this.txt3_providerInvio.Location = new System.Drawing.Point(228, 97);
            this.txt3_providerInvio.MaxLength = 256;
            this.txt3_providerInvio.Name = "txt3_providerInvio";
            this.txt3_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt3_providerInvio.TabIndex = 90;
            this.txt3_providerInvio.TabStop = false;
            this.txt3_providerInvio.Visible = false;
            // 
            // radLabel1_providerInvio
            // 
            this.radLabel1_providerInvio.Location = new System.Drawing.Point(18, 47);
            this.radLabel1_providerInvio.Name = "radLabel1_providerInvio";
            this.radLabel1_providerInvio.Size = new System.Drawing.Size(137, 19);
            this.radLabel1_providerInvio.TabIndex = 80;
            this.radLabel1_providerInvio.Text = "radLabel1_providerInvio";
            this.radLabel1_providerInvio.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            this.radLabel1_providerInvio.Visible = false;
            // 
            // txt1_providerInvio
            // 
            this.txt1_providerInvio.Location = new System.Drawing.Point(228, 45);
            this.txt1_providerInvio.MaxLength = 256;
            this.txt1_providerInvio.Name = "txt1_providerInvio";
            this.txt1_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.txt1_providerInvio.TabIndex = 88;
            this.txt1_providerInvio.TabStop = false;
            this.txt1_providerInvio.Visible = false;
            // 
            // ddl7_providerInvio
            // 
            this.ddl7_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl7_providerInvio.Location = new System.Drawing.Point(228, 205);
            this.ddl7_providerInvio.Name = "ddl7_providerInvio";
            this.ddl7_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl7_providerInvio.TabIndex = 96;
            // 
            // ddl4_providerInvio
            // 
            this.ddl4_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl4_providerInvio.Location = new System.Drawing.Point(228, 124);
            this.ddl4_providerInvio.Name = "ddl4_providerInvio";
            this.ddl4_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl4_providerInvio.TabIndex = 96;
            // 
            // ddl5_providerInvio
            // 
            this.ddl5_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl5_providerInvio.Location = new System.Drawing.Point(228, 151);
            this.ddl5_providerInvio.Name = "ddl5_providerInvio";
            this.ddl5_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl5_providerInvio.TabIndex = 96;
            // 
            // ddl6_providerInvio
            // 
            this.ddl6_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl6_providerInvio.Location = new System.Drawing.Point(228, 178);
            this.ddl6_providerInvio.Name = "ddl6_providerInvio";
            this.ddl6_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl6_providerInvio.TabIndex = 96;
            // 
            // ddl3_providerInvio
            // 
            this.ddl3_providerInvio.DropDownStyle = RadDropDownStyle.DropDownList;
            this.ddl3_providerInvio.Location = new System.Drawing.Point(228, 97);
            this.ddl3_providerInvio.Name = "ddl3_providerInvio";
            this.ddl3_providerInvio.Size = new System.Drawing.Size(300, 23);
            this.ddl3_providerInvio.TabIndex = 96;
            // 
            // radPageFE_Arancia
            // 
            this.radPageFE_Arancia.AutoScroll = true;
            this.radPageFE_Arancia.Controls.Add(this.radGroupBox13);
            this.radPageFE_Arancia.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageFE_Arancia.Location = new System.Drawing.Point(206, 5);
            this.radPageFE_Arancia.Name = "radPageFE_Arancia";
            this.radPageFE_Arancia.Size = new System.Drawing.Size(606, 527);
            this.radPageFE_Arancia.Text = "FE configurazione Arancia";
            // 
            // radGroupBox13
            // 
            this.radGroupBox13.AccessibleRole = AccessibleRole.Grouping;
            this.radGroupBox13.Controls.Add(this.radLabel40_Arancia);
            this.radGroupBox13.Controls.Add(this.radtxtIdentificativoArancia);
            this.radGroupBox13.Controls.Add(this.radLabel31_Arancia);
            this.radGroupBox13.Controls.Add(this.radtxtDescrizioneIdentificativoArancia);
            this.radGroupBox13.HeaderMargin = new Padding(1);
            this.radGroupBox13.HeaderText = "Parametri configurazione";
            this.radGroupBox13.Location = new System.Drawing.Point(3, 3);
            this.radGroupBox13.Name = "radGroupBox13";
            this.radGroupBox13.Size = new System.Drawing.Size(570, 105);
            this.radGroupBox13.TabIndex = 92;
            this.radGroupBox13.Text = "Parametri configurazione";
            // 
            // radLabel40_Arancia
            // 
            this.radLabel40_Arancia.Location = new System.Drawing.Point(15, 33);
            this.radLabel40_Arancia.Name = "radLabel40_Arancia";
            this.radLabel40_Arancia.Size = new System.Drawing.Size(122, 19);
            this.radLabel40_Arancia.TabIndex = 93;
            this.radLabel40_Arancia.Text = "Identificativo azienda";
            // 
            // radtxtIdentificativoArancia
            // 
            this.radtxtIdentificativoArancia.Location = new System.Drawing.Point(143, 29);
            this.radtxtIdentificativoArancia.MaxLength = 256;
            this.radtxtIdentificativoArancia.Name = "radtxtIdentificativoArancia";
            this.radtxtIdentificativoArancia.Size = new System.Drawing.Size(410, 23);
            this.radtxtIdentificativoArancia.TabIndex = 94;
            this.radtxtIdentificativoArancia.TabStop = false;
            // 
            // radLabel31_Arancia
            // 
            this.radLabel31_Arancia.Location = new System.Drawing.Point(15, 62);
            this.radLabel31_Arancia.Name = "radLabel31_Arancia";
            this.radLabel31_Arancia.Size = new System.Drawing.Size(114, 19);
            this.radLabel31_Arancia.TabIndex = 95;
            this.radLabel31_Arancia.Text = "Descrizione azienda";
            // 
            // radtxtDescrizioneIdentificativoArancia
            // 
            this.radtxtDescrizioneIdentificativoArancia.Location = new System.Drawing.Point(143, 58);
            this.radtxtDescrizioneIdentificativoArancia.MaxLength = 150;
            this.radtxtDescrizioneIdentificativoArancia.Name = "radtxtDescrizioneIdentificativoArancia";
            this.radtxtDescrizioneIdentificativoArancia.Size = new System.Drawing.Size(410, 23);
            this.radtxtDescrizioneIdentificativoArancia.TabIndex = 96;
            this.radtxtDescrizioneIdentificativoArancia.TabStop = false;
            // 
            // radPageNSO_PEC
            // 
            this.radPageNSO_PEC.AutoScroll = true;
            this.radPageNSO_PEC.Controls.Add(this.grdNsoPec);
            this.radPageNSO_PEC.Controls.Add(this.mnuNsoPec);
            this.radPageNSO_PEC.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageNSO_PEC.Location = new System.Drawing.Point(206, 5);
            this.radPageNSO_PEC.Name = "radPageNSO_PEC";
            this.radPageNSO_PEC.Size = new System.Drawing.Size(606, 527);
            this.radPageNSO_PEC.Text = "NSO configurazione PEC";
            // 
            // grdNsoPec
            // 
            this.grdNsoPec.AutoScroll = true;
            this.grdNsoPec.Dock = DockStyle.Fill;
            this.grdNsoPec.Location = new System.Drawing.Point(0, 0);
            this.grdNsoPec.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdNsoPec.MasterTemplate.AllowAddNewRow = false;
            this.grdNsoPec.MasterTemplate.AllowDeleteRow = false;
            this.grdNsoPec.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdNsoPec.MasterTemplate.AutoGenerateColumns = false;
            this.grdNsoPec.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdNsoPec.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            gridViewCheckBoxColumn1.AllowFiltering = false;
            gridViewCheckBoxColumn1.AllowSort = false;
            gridViewCheckBoxColumn1.EnableHeaderCheckBox = true;
            gridViewCheckBoxColumn1.HeaderCheckBoxAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            gridViewCheckBoxColumn1.HeaderText = "";
            gridViewCheckBoxColumn1.Name = "IsSelected";
            gridViewCheckBoxColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            gridViewCheckBoxColumn1.Width = 39;
            gridViewTextBoxColumn5.FieldName = "IndirizzoPec";
            gridViewTextBoxColumn5.HeaderText = "Indirizzo e-mail";
            gridViewTextBoxColumn5.Name = "IndirizzoPec";
            gridViewTextBoxColumn5.Width = 207;
            gridViewTextBoxColumn1.FieldName = "Mailbox";
            gridViewTextBoxColumn1.HeaderText = "Mailbox";
            gridViewTextBoxColumn1.Name = "Mailbox";
            gridViewTextBoxColumn1.Width = 220;
            gridViewTextBoxColumn3.FieldName = "NumGiorniRecMail";
            gridViewTextBoxColumn3.HeaderText = "GG recupero";
            gridViewTextBoxColumn3.MaxWidth = 110;
            gridViewTextBoxColumn3.Name = "NumGiorniRecMail";
            gridViewTextBoxColumn3.Width = 110;
            this.grdNsoPec.MasterTemplate.Columns.Add(gridViewCheckBoxColumn1);
            this.grdNsoPec.MasterTemplate.Columns.Add(gridViewTextBoxColumn5);
            this.grdNsoPec.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
            this.grdNsoPec.MasterTemplate.Columns.Add(gridViewTextBoxColumn3);
            this.grdNsoPec.MasterTemplate.EnableFiltering = true;
            this.grdNsoPec.MasterTemplate.EnableGrouping = false;
            this.grdNsoPec.MasterTemplate.ShowFilteringRow = false;
            this.grdNsoPec.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdNsoPec.MasterTemplate.ViewDefinition = tableViewDefinition9;
            this.grdNsoPec.Name = "grdNsoPec";
            this.grdNsoPec.ShowHeaderCellButtons = true;
            this.grdNsoPec.Size = new System.Drawing.Size(606, 527);
            this.grdNsoPec.TabIndex = 0;
            this.grdNsoPec.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdNsoPec_CellBeginEdit);
            // 
            // mnuNsoPec
            // 
            this.mnuNsoPec.Items.AddRange(new RadItem[] {
            this.tlbNuovaPec,
            this.tlbModificaPec,
            this.tlbStrumenti});
            this.mnuNsoPec.Location = new System.Drawing.Point(0, 0);
            this.mnuNsoPec.Name = "mnuNsoPec";
            this.mnuNsoPec.Size = new System.Drawing.Size(606, 0);
            this.mnuNsoPec.TabIndex = 1;
            // 
            // tlbNuovaPec
            // 
            this.tlbNuovaPec.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbNuovaPec.Image = ((System.Drawing.Image)(resources.GetObject("tlbNuovaPec.Image")));
            this.tlbNuovaPec.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbNuovaPec.Name = "tlbNuovaPec";
            this.tlbNuovaPec.Text = "Nuovo";
            this.tlbNuovaPec.TextImageRelation = TextImageRelation.ImageAboveText;
            this.tlbNuovaPec.ToolTipText = "Nuovo";
            this.tlbNuovaPec.UseCompatibleTextRendering = true;
            this.tlbNuovaPec.Click += new System.EventHandler(this.tlbNuovaPec_Click);
            // 
            // tlbModificaPec
            // 
            this.tlbModificaPec.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbModificaPec.Image = ((System.Drawing.Image)(resources.GetObject("tlbModificaPec.Image")));
            this.tlbModificaPec.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbModificaPec.Name = "tlbModificaPec";
            this.tlbModificaPec.Text = "Modifica";
            this.tlbModificaPec.TextImageRelation = TextImageRelation.ImageAboveText;
            this.tlbModificaPec.ToolTipText = "Modifica";
            this.tlbModificaPec.UseCompatibleTextRendering = true;
            this.tlbModificaPec.Click += new System.EventHandler(this.tlbModificaPec_Click);
            // 
            // tlbStrumenti
            // 
            this.tlbStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("tlbStrumenti.Image")));
            this.tlbStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbStrumenti.Items.AddRange(new RadItem[] {
            this.tlbStrumenti_Elimina});
            this.tlbStrumenti.Name = "tlbStrumenti";
            this.tlbStrumenti.Text = "Strumenti";
            this.tlbStrumenti.TextImageRelation = TextImageRelation.ImageAboveText;
            this.tlbStrumenti.ToolTipText = "Strumenti";
            this.tlbStrumenti.UseCompatibleTextRendering = true;
            // 
            // tlbStrumenti_Elimina
            // 
            this.tlbStrumenti_Elimina.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbStrumenti_Elimina.Image = ((System.Drawing.Image)(resources.GetObject("tlbStrumenti_Elimina.Image")));
            this.tlbStrumenti_Elimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbStrumenti_Elimina.Name = "tlbStrumenti_Elimina";
            this.tlbStrumenti_Elimina.Text = "Elimina";
            this.tlbStrumenti_Elimina.TextImageRelation = TextImageRelation.ImageBeforeText;
            this.tlbStrumenti_Elimina.ToolTipText = "Elimina";
            this.tlbStrumenti_Elimina.UseCompatibleTextRendering = true;
            this.tlbStrumenti_Elimina.Click += new System.EventHandler(this.tlbStrumenti_Elimina_Click);
            // 
            // radPageNSO_Cartelle
            // 
            this.radPageNSO_Cartelle.AutoScroll = true;
            this.radPageNSO_Cartelle.Controls.Add(this.grdNsoCartelle);
            this.radPageNSO_Cartelle.Controls.Add(this.mnuNsoCartelle);
            this.radPageNSO_Cartelle.ItemSize = new System.Drawing.SizeF(190F, 25F);
            this.radPageNSO_Cartelle.Location = new System.Drawing.Point(206, 5);
            this.radPageNSO_Cartelle.Name = "radPageNSO_Cartelle";
            this.radPageNSO_Cartelle.Size = new System.Drawing.Size(606, 527);
            this.radPageNSO_Cartelle.Text = "NSO configurazione Cartelle";
            // 
            // grdNsoCartelle
            // 
            this.grdNsoCartelle.AutoScroll = true;
            this.grdNsoCartelle.Dock = DockStyle.Fill;
            this.grdNsoCartelle.Location = new System.Drawing.Point(0, 0);
            this.grdNsoCartelle.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdNsoCartelle.MasterTemplate.AllowAddNewRow = false;
            this.grdNsoCartelle.MasterTemplate.AllowDeleteRow = false;
            this.grdNsoCartelle.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdNsoCartelle.MasterTemplate.AutoGenerateColumns = false;
            this.grdNsoCartelle.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdNsoCartelle.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            gridViewCheckBoxColumn2.AllowFiltering = false;
            gridViewCheckBoxColumn2.AllowSort = false;
            gridViewCheckBoxColumn2.EnableHeaderCheckBox = true;
            gridViewCheckBoxColumn2.HeaderCheckBoxAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            gridViewCheckBoxColumn2.HeaderText = "";
            gridViewCheckBoxColumn2.Name = "IsSelected";
            gridViewCheckBoxColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            gridViewCheckBoxColumn2.Width = 23;
            gridViewTextBoxColumn6.FieldName = "DescrizionePathCartella";
            gridViewTextBoxColumn6.HeaderText = "Descrizione";
            gridViewTextBoxColumn6.Name = "colDescrizionePathCartella";
            gridViewTextBoxColumn6.Width = 96;
            gridViewTextBoxColumn2.FieldName = "PathCartella_In";
            gridViewTextBoxColumn2.HeaderText = "Cartelle sorgente";
            gridViewTextBoxColumn2.Name = "colPathCartella_In";
            gridViewTextBoxColumn2.Width = 128;
            gridViewTextBoxColumn4.FieldName = "PathCartella_Out";
            gridViewTextBoxColumn4.HeaderText = "Cartella destinazione";
            gridViewTextBoxColumn4.Name = "colPathCartella_Out";
            gridViewTextBoxColumn4.Width = 329;
            this.grdNsoCartelle.MasterTemplate.Columns.Add(gridViewCheckBoxColumn2);
            this.grdNsoCartelle.MasterTemplate.Columns.Add(gridViewTextBoxColumn6);
            this.grdNsoCartelle.MasterTemplate.Columns.Add(gridViewTextBoxColumn2);
            this.grdNsoCartelle.MasterTemplate.Columns.Add(gridViewTextBoxColumn4);
            this.grdNsoCartelle.MasterTemplate.EnableFiltering = true;
            this.grdNsoCartelle.MasterTemplate.EnableGrouping = false;
            this.grdNsoCartelle.MasterTemplate.ShowFilteringRow = false;
            this.grdNsoCartelle.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdNsoCartelle.MasterTemplate.ViewDefinition = tableViewDefinition10;
            this.grdNsoCartelle.Name = "grdNsoCartelle";
            this.grdNsoCartelle.ShowHeaderCellButtons = true;
            this.grdNsoCartelle.Size = new System.Drawing.Size(606, 527);
            this.grdNsoCartelle.TabIndex = 3;
            this.grdNsoCartelle.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdNsoCartelle_CellBeginEdit);
            // 
            // mnuNsoCartelle
            // 
            this.mnuNsoCartelle.Items.AddRange(new RadItem[] {
            this.tlbNuoveCartelle,
            this.tlbModificaCartelle,
            this.tlbNsoStrumenti});
            this.mnuNsoCartelle.Location = new System.Drawing.Point(0, 0);
            this.mnuNsoCartelle.Name = "mnuNsoCartelle";
            this.mnuNsoCartelle.Size = new System.Drawing.Size(606, 0);
            this.mnuNsoCartelle.TabIndex = 2;
            // 
            // tlbNuoveCartelle
            // 
            this.tlbNuoveCartelle.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbNuoveCartelle.DescriptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.tlbNuoveCartelle.Image = ((System.Drawing.Image)(resources.GetObject("tlbNuoveCartelle.Image")));
            this.tlbNuoveCartelle.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbNuoveCartelle.Name = "tlbNuoveCartelle";
            this.tlbNuoveCartelle.Text = "Nuovo";
            this.tlbNuoveCartelle.TextImageRelation = TextImageRelation.ImageAboveText;
            this.tlbNuoveCartelle.ToolTipText = "Nuovo";
            this.tlbNuoveCartelle.UseCompatibleTextRendering = true;
            this.tlbNuoveCartelle.Click += new System.EventHandler(this.tlbNuoveCartelle_Click);
            // 
            // tlbModificaCartelle
            // 
            this.tlbModificaCartelle.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbModificaCartelle.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.tlbModificaCartelle.Image = ((System.Drawing.Image)(resources.GetObject("tlbModificaCartelle.Image")));
            this.tlbModificaCartelle.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbModificaCartelle.Name = "tlbModificaCartelle";
            this.tlbModificaCartelle.Text = "Modifica";
            this.tlbModificaCartelle.TextImageRelation = TextImageRelation.ImageAboveText;
            this.tlbModificaCartelle.ToolTipText = "Modifica";
            this.tlbModificaCartelle.UseCompatibleTextRendering = true;
            this.tlbModificaCartelle.Click += new System.EventHandler(this.tlbModificaCartelle_Click);
            // 
            // tlbNsoStrumenti
            // 
            this.tlbNsoStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbNsoStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("tlbNsoStrumenti.Image")));
            this.tlbNsoStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbNsoStrumenti.Items.AddRange(new RadItem[] {
            this.tlbNsoStrumenti_Elimina});
            this.tlbNsoStrumenti.Name = "tlbNsoStrumenti";
            this.tlbNsoStrumenti.Text = "Strumenti";
            this.tlbNsoStrumenti.TextImageRelation = TextImageRelation.ImageAboveText;
            this.tlbNsoStrumenti.ToolTipText = "Strumenti";
            this.tlbNsoStrumenti.UseCompatibleTextRendering = true;
            // 
            // tlbNsoStrumenti_Elimina
            // 
            this.tlbNsoStrumenti_Elimina.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbNsoStrumenti_Elimina.Image = ((System.Drawing.Image)(resources.GetObject("tlbNsoStrumenti_Elimina.Image")));
            this.tlbNsoStrumenti_Elimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbNsoStrumenti_Elimina.Name = "tlbNsoStrumenti_Elimina";
            this.tlbNsoStrumenti_Elimina.Text = "Elimina";
        }
    }
}
