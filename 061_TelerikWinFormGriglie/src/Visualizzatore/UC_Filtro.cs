using System;
using BusinessObject = Lanveren.BusinessObject;

namespace TelerikWinFormGriglie.Visualizzatore
{
	public partial class UC_Filtro : BusinessObject.Utilities.VELTADEX_UserControl
	{
		/// <summary>
		/// Shared mute switch: while it is false the text, check-box and date handlers return early
		/// and no currentFilterChanged is raised. The fill, reset and read methods set it false on
		/// entry and true at their end; being public, callers can also mute the control while they
		/// change values themselves.
		/// </summary>
		public bool bAttivaTextChange = false;
		/// <summary>
		/// Last field list passed to VisualizzaFiltri; ResetCampi,
		/// AbilitaDisbilitaControlliTabBase, SetFiltriImpostati and GetFiltriImpostati recompute
		/// control names from it, so it must describe the controls currently in panel.
		/// </summary>
		private System.Collections.Generic.List<BusinessObject.GestoreFramework.ValoriCorpoDocumento> listaCampi = null;
		/// <summary>
		/// Last field list passed to VisualizzaFiltriTabellaBase; ResetCampi and
		/// GetFiltriImpostatiTabellaBase rebuild control names from it.
		/// </summary>
		private System.Collections.Generic.List<BusinessObject.GestoreFramework.CorpoTabellaBase> listaCampiTabellaBase = null;
		/// <summary>
		/// Horizontal shift added to every template X position so the input columns start just past
		/// the longest label; computed by each layout method and reused by cmb_SelectedIndexChanged
		/// when it repositions the second-value controls.
		/// </summary>
		private int iInizioX = 0;
		/// <summary>
		/// Category code given to VisualizzaFiltri; it stays -1 until then, and the linked-table
		/// parts of ResetCampi and GetFiltriImpostati run only when it is greater than zero.
		/// </summary>
		private int CodCategoria = -1;
		/// <summary>
		/// Replaced by a new list from GetFiltriImpostatiTabellaBase on each read of the property.
		/// </summary>
		private System.Collections.Generic.List<BusinessObject.Utilities.Utility.ClsFiltroGenerico> filtriImpostatiTabellaBase = new System.Collections.Generic.List<BusinessObject.Utilities.Utility.ClsFiltroGenerico>();
		/// <summary>
		/// Holds either the list last built by GetFiltriImpostati or the one last assigned through
		/// the setter; btn_Click passes this field as it stands, not a fresh read, to the
		/// value-selection form.
		/// </summary>
		private System.Collections.Generic.List<BusinessObject.Utilities.Utility.ClsFiltroGenerico> filtriImpostati = new System.Collections.Generic.List<BusinessObject.Utilities.Utility.ClsFiltroGenerico>();
		/// <summary>
		/// Column expressions for the visible fields, rebuilt by each layout method: body fields
		/// give "[Nome] as [Descrizione]" with both parts trimmed, base-table fields give "[Nome] "
		/// with a trailing space.
		/// </summary>
		public System.Collections.Generic.List<string> ElencoCampi { get; private set; }
		/// <summary>Generato quando cambia un valore per la ricerca</summary>
		[System.ComponentModel.Category("Action")]
		[System.ComponentModel.Description("Generato quando cambia un valore per la ricerca")]
		public event EventHandler currentFilterChanged;

		/// <summary>
		/// No setter: these filters can only be filled through the controls.
		/// </summary>
		public System.Collections.Generic.List<BusinessObject.Utilities.Utility.ClsFiltroGenerico> FiltriImpostatiTabellaBase
		{
			get
			{
				// Each read builds a new list from the current control values, so a list obtained
				// earlier does not follow later edits. VisualizzaFiltriTabellaBase must have run
				// first, because the rebuild walks listaCampiTabellaBase.
				GetFiltriImpostatiTabellaBase();

				return filtriImpostatiTabellaBase;
			}
		}

		public System.Collections.Generic.List<BusinessObject.Utilities.Utility.ClsFiltroGenerico> FiltriImpostati
		{
			get
			{
				// Each get discards the stored list and builds a new one from the controls, so a
				// list assigned through the setter comes back re-read from what the controls now
				// show.
				GetFiltriImpostati();
				return filtriImpostati;
			}
			set
			{
				filtriImpostati = value;
				// A null value is stored but not applied; any other list is written into the
				// matching controls by SetFiltriImpostati, which needs listaCampi from an earlier
				// VisualizzaFiltri call.
				if (filtriImpostati != null)
					SetFiltriImpostati();
			}
		}

		public UC_Filtro()
		{
			// Muted during InitializeComponent so that handlers wired by the designer, such as
			// dtMaster.ValueChanged, cannot raise currentFilterChanged while template values are
			// assigned.
			bAttivaTextChange = false;

			InitializeComponent();

			bAttivaTextChange = true;

			filtriImpostati = new System.Collections.Generic.List<BusinessObject.Utilities.Utility.ClsFiltroGenerico>();
			filtriImpostatiTabellaBase = new System.Collections.Generic.List<BusinessObject.Utilities.Utility.ClsFiltroGenerico>();
		}

		/// <summary>
		/// Visualizza i filtri disponibili
		/// </summary>
		/// <param name="_listaCampi">contiene la lista dei campi che devono essere visualizzati come filtro</param>
		public void VisualizzaFiltri(System.Collections.Generic.List<BusinessObject.GestoreFramework.ValoriCorpoDocumento> _listaCampi, int idCodCategoria)
		{
			// Stored before any layout so ResetCampi and GetFiltriImpostati can later query the
			// same linked tables again.
			CodCategoria = idCodCategoria;
			// disabilito le textChange
			bAttivaTextChange = false;

			listaCampi = _listaCampi;

			int iMaxLenght = 0;
			// Rows start at Y = 10 and each row adds 29, linked tables first and then fields; with
			// two linked tables the first field row sits at Y = 68.
			int iInizioY = 10;

			const string strAsterisco = "*";

			// Any exception, including one from reading the grandparent's font when the control is
			// not yet hosted two levels deep, is swallowed by the catch below; controls added so
			// far stay in panel and bAttivaTextChange stays false, because it is set back to true
			// only at the end of the try block.
			try
			{
				// ricalcolo il centro in base alla lunghezza label
				System.Drawing.Font fnt = Parent.Parent.Font;

				// First pass only measures: the widest label text, with " *" appended for required
				// fields exactly as the label will later show it, sets iMaxLenght. Fields with
				// NascondiAdUtente set or Visibile false are skipped here and in every later loop
				// over listaCampi, so they never get controls.
				foreach (BusinessObject.GestoreFramework.ValoriCorpoDocumento item in listaCampi)
				{
					if ((!item.CorpoCat.NascondiAdUtente) && (item.CorpoCat.Visibile))
					{
						// cerco la lunghezza per mettermi in fondo a tutti
						string strText = item.CorpoCat.Descrizione.Trim();
						if (item.CorpoCat.Obbligatorio)
							strText += " " + strAsterisco;

						int iLengh = BusinessObject.Utilities.ClsUtilityTelerik.GetLunghezzaLabel(strText, fnt);
						if (iLengh > iMaxLenght)
							iMaxLenght = iLengh;
					}
				}

				// Worked example with the designer template: cmbMaster is at X = 139, so a widest
				// label of 200 gives iInizioX = 200 - 139 + 9 = 70, placing operator combos at
				// 209, value boxes at 315 (245 + 70), first browse buttons at 464 and second value
				// boxes at 546. The label column stays at the template X of 3.
				iInizioX = iMaxLenght - cmbMaster.Location.X + 9;
				// Created after the measuring pass, so if measuring throws, the previous list is
				// kept.
				ElencoCampi = new System.Collections.Generic.List<string>();

				// verifico se ci sono dei campi di ricerca collegati alla tabella base
				BusinessObject.GestoreFramework.clsTabelle_Collection TabelleCollegate = BusinessObject.GestoreFramework.ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(idCodCategoria);
				// A null collection means no linked-table rows; otherwise each linked table gets
				// one row above the field rows. Names in this row follow
				// prefix_MF_Descrizione_Codice, which CheckTxtMultifile, btnTab_Click, ResetCampi
				// and GetFiltriImpostati rebuild on their own, so the pattern must stay identical
				// in all of them.
				if (TabelleCollegate != null)
				{
					foreach (BusinessObject.GestoreFramework.clsTabelle item in TabelleCollegate)
					{
						Telerik.WinControls.UI.RadLabel lbl5 = new Telerik.WinControls.UI.RadLabel();
						lbl5.AutoSize = false;
						lbl5.Text = item.Descrizione;
						lbl5.Name = "lbl_MF_" + item.Descrizione + "_" + item.Codice.ToString();
						lbl5.Location = new System.Drawing.Point(lblMaster.Location.X, iInizioY);
						lbl5.Size = new System.Drawing.Size(lblMaster.Size.Width, lblMaster.Size.Height);
						// Duplicate guard used for every control here: the string indexer of
						// Controls looks up by Name, so if a control with this name is already in
						// panel the new one is dropped and the old one, with its old handlers,
						// stays. Only RimuoviCampi lets a second layout call create fresh
						// controls.
						if (panel.Controls[lbl5.Name] == null)
							panel.Controls.Add(lbl5);

						Telerik.WinControls.UI.RadLabel lbl8 = new Telerik.WinControls.UI.RadLabel();
						lbl8.AutoSize = false;
						lbl8.Text = "=";
						// A fixed "=" label sits in the operator column, sized like the template
						// combo, because the linked-table filter offers no operator choice.
						lbl8.Name = "lbl_MF_Ug" + item.Descrizione + "_" + item.Codice.ToString();
						lbl8.Location = new System.Drawing.Point(iInizioX + cmbMaster.Location.X, iInizioY);
						lbl8.Size = new System.Drawing.Size(cmbMaster.Size.Width, cmbMaster.Size.Height);
						if (panel.Controls[lbl8.Name] == null)
							panel.Controls.Add(lbl8);

						Telerik.WinControls.UI.RadTextBox txt = new Telerik.WinControls.UI.RadTextBox();
						txt.Name = "txt_MF_" + item.Descrizione + "_" + item.Codice.ToString();
						txt.AutoSize = false;
						txt.Location = new System.Drawing.Point(iInizioX + txtMaster.Location.X, iInizioY);
						txt.Size = new System.Drawing.Size(txtMaster.Size.Width, txtMaster.Size.Height);
						// Type "A" is passed so the box gets the text handlers but no numeric Tag;
						// its TextChanged runs CheckTxtMultifile, which can disable the field rows
						// of this table.
						AddradTxt_TextChanging(txt, "A");
						if (panel.Controls[txt.Name] == null)
							panel.Controls.Add(txt);

						Telerik.WinControls.UI.RadButton btn = new Telerik.WinControls.UI.RadButton();
						btn.Name = "btn_MF_" + item.Descrizione + "_" + item.Codice.ToString();
						btn.Location = new System.Drawing.Point(iInizioX + btnMaster.Location.X, iInizioY);
						btn.Size = new System.Drawing.Size(btnMaster.Size.Width, btnMaster.Size.Height);
						btn.Text = "...";
						// The table code in Tag is what btnTab_Click passes to the lookup form.
						btn.Tag = item.Codice;
						btn.Click += btnTab_Click;
						if (panel.Controls[btn.Name] == null)
							panel.Controls.Add(btn);

						Telerik.WinControls.UI.RadCheckBox chk = new Telerik.WinControls.UI.RadCheckBox();
						chk.Name = "chk_MF_" + item.Descrizione + "_" + item.Codice.ToString();
						// Placed 10 pixels right of the browse button: with iInizioX = 70 that is
						// 70 + 394 + 23 + 10 = 497.
						chk.Location = new System.Drawing.Point(iInizioX + btnMaster.Location.X + btnMaster.Width + 10, iInizioY);
						chk.AutoSize = true;
						chk.Text = "Visualizza " + item.Descrizione;
						chk.Tag = item.Codice;
						// Toggling only notifies listeners; GetFiltriImpostati turns a checked box
						// into a filter carrying just the category and table code.
						chk.ToggleStateChanged += chkChek_ToggleStateChanged;
						if (panel.Controls[chk.Name] == null)
							panel.Controls.Add(chk);

						iInizioY += 29;
					}
				}

				// ciclo tutti i filtri da inserire
				foreach (BusinessObject.GestoreFramework.ValoriCorpoDocumento item in listaCampi)
				{
					if ((!item.CorpoCat.NascondiAdUtente) && (item.CorpoCat.Visibile))
					{
						// Same visibility rule as the measuring pass, so ElencoCampi and the
						// control rows list exactly the same fields in the same order.
						ElencoCampi.Add(@"[" + item.CorpoCat.Nome.Trim() + "] as [" + item.CorpoCat.Descrizione.Trim() + "]");

						Telerik.WinControls.UI.RadLabel lbl = new Telerik.WinControls.UI.RadLabel();
						lbl.AutoSize = true;
						lbl.Text = item.CorpoCat.Descrizione.Trim();
						lbl.Name = GetNome("lbl", item.CorpoCat);
						lbl.Location = new System.Drawing.Point(lblMaster.Location.X, iInizioY);
						if (item.CorpoCat.Obbligatorio)
							lbl.Text += " " + strAsterisco;

						if (panel.Controls[lbl.Name] == null)
							panel.Controls.Add(lbl);

						Telerik.WinControls.UI.RadDropDownList cmb = new Telerik.WinControls.UI.RadDropDownList();
						cmb.AutoSize = false;
						cmb.Name = GetNome("cmb", item.CorpoCat);
						// CaricaCombo fills and preselects the operators before
						// SelectedIndexChanged is attached a few lines below, so the initial
						// selection does not run the visibility handler; for a date field the
						// preselected empty operator leaves the text box showing and both pickers
						// hidden.
						cmb = CaricaCombo(cmb, item.CorpoCat.Tipo);
						cmb.Location = new System.Drawing.Point(iInizioX + cmbMaster.Location.X, iInizioY);
						cmb.Size = new System.Drawing.Size(cmbMaster.Size.Width, cmbMaster.Size.Height);
						cmb.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
						cmb.SelectedIndexChanged += cmb_SelectedIndexChanged;
						if (panel.Controls[cmb.Name] == null)
							panel.Controls.Add(cmb);

						Telerik.WinControls.UI.RadDropDownList cmbA = new Telerik.WinControls.UI.RadDropDownList();
						cmbA.AutoSize = false;
						cmbA.Name = GetNome("cmbA", item.CorpoCat);
						cmbA.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
						// cmbA shows the single fixed entry from GetListComboA and stays hidden
						// until the operator "da" is chosen.
						cmbA.DataSource = GetListComboA();
						cmbA.Location = new System.Drawing.Point(iInizioX + cmbMaster2.Location.X, iInizioY);
						cmbA.Size = new System.Drawing.Size(cmbMaster2.Size.Width, cmbMaster2.Size.Height);
						cmbA.Visible = false;
						if (panel.Controls[cmbA.Name] == null)
							panel.Controls.Add(cmbA);

						Telerik.WinControls.UI.RadButton btn = new Telerik.WinControls.UI.RadButton();
						btn.Name = GetNome("btn", item.CorpoCat);
						btn.Location = new System.Drawing.Point(iInizioX + btnMaster.Location.X, iInizioY);
						btn.Size = new System.Drawing.Size(btnMaster.Size.Width, btnMaster.Size.Height);
						btn.Text = "...";
						// Both buttons carry the whole field object in Tag; btn_Click tells them
						// apart only by comparing the sender's Name with the "btn" name.
						btn.Tag = item;
						btn.Click += btn_Click;
						if (panel.Controls[btn.Name] == null)
							panel.Controls.Add(btn);

						Telerik.WinControls.UI.RadButton btn2 = new Telerik.WinControls.UI.RadButton();
						btn2.Name = GetNome("btn2", item.CorpoCat);
						btn2.Location = new System.Drawing.Point(iInizioX + btnMaster2.Location.X, iInizioY);
						btn2.Size = new System.Drawing.Size(btnMaster2.Size.Width, btnMaster2.Size.Height);
						btn2.Text = "...";
						btn2.Tag = item;
						btn2.Click += btn_Click;
						btn2.Visible = false;
						if (panel.Controls[btn2.Name] == null)
							panel.Controls.Add(btn2);

						Telerik.WinControls.UI.RadTextBox txt = new Telerik.WinControls.UI.RadTextBox();
						txt.Name = GetNome("txt", item.CorpoCat);
						txt.AutoSize = false;
						// Date fields size their text box from the date template, so the box and
						// the picker that later replaces it occupy the same rectangle.
						if (item.CorpoCat.Tipo.Equals("D"))
							txt.Size = new System.Drawing.Size(dtMaster.Size.Width, dtMaster.Size.Height);
						else
							txt.Size = new System.Drawing.Size(txtMaster.Size.Width, txtMaster.Size.Height);

						txt.Location = new System.Drawing.Point(iInizioX + txtMaster.Location.X, iInizioY);
						// Types other than "A" and "D" get Tag "N", which makes txt_TextChanging
						// reject non-numeric input.
						AddradTxt_TextChanging(txt, item.CorpoCat.Tipo);
						if (panel.Controls[txt.Name] == null)
							panel.Controls.Add(txt);


						Telerik.WinControls.UI.RadTextBox txtA = new Telerik.WinControls.UI.RadTextBox();
						txtA.Name = GetNome("txtA", item.CorpoCat);
						txtA.Visible = false;
						txtA.AutoSize = false;
						txtA.Location = new System.Drawing.Point(iInizioX + txtMaster2.Location.X, iInizioY);
						txtA.Size = new System.Drawing.Size(txtMaster2.Size.Width, txtMaster2.Size.Height);
						AddradTxt_TextChanging(txtA, item.CorpoCat.Tipo);
						if (panel.Controls[txtA.Name] == null)
							panel.Controls.Add(txtA);

						// Only date fields get pickers; both start hidden,
						// cmb_SelectedIndexChanged shows dt as soon as a non-empty operator is
						// chosen and dtA for "da", and their ValueChanged shares the handler that
						// raises currentFilterChanged.
						if (item.CorpoCat.Tipo.Equals("D"))
						{
							BusinessObject.Utilities.VELTADEX_RadDateTimePicker dt = new BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
							dt.AutoSize = false;
							dt.Name = GetNome("dt", item.CorpoCat);
							dt.Visible = false;
							dt.Location = new System.Drawing.Point(iInizioX + dtMaster.Location.X, iInizioY);
							dt.Size = new System.Drawing.Size(dtMaster.Size.Width, dtMaster.Size.Height);
							dt.Format = System.Windows.Forms.DateTimePickerFormat.Short;
							dt.ValueChanged += dtMaster_ValueChanged;
							if (panel.Controls[dt.Name] == null)
								panel.Controls.Add(dt);

							BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtA = new BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
							dtA.AutoSize = false;
							dtA.Name = GetNome("dtA", item.CorpoCat);
							dtA.Visible = false;
							dtA.Location = new System.Drawing.Point(iInizioX + dtMaster2.Location.X, iInizioY);
							dtA.Size = new System.Drawing.Size(dtMaster2.Size.Width, dtMaster2.Size.Height);
							dtA.Format = System.Windows.Forms.DateTimePickerFormat.Short;
							dtA.ValueChanged += dtMaster_ValueChanged;
							if (panel.Controls[dtA.Name] == null)
								panel.Controls.Add(dtA);
						}
						iInizioY += 29;
					}
				}

				bAttivaTextChange = true;
			}
			catch
			{
				//tento caricamento altrimenti va in errore
			}
		}

		/// <summary>
		/// Lays out base-table fields like VisualizzaFiltri but without linked-table rows, browse
		/// buttons or required markers, and leaves CodCategoria unchanged. A field is hidden when
		/// Visibile, upper-cased and trimmed, equals "N"; any other value, including empty, shows
		/// it.
		/// </summary>
		public void VisualizzaFiltriTabellaBase(System.Collections.Generic.List<BusinessObject.GestoreFramework.CorpoTabellaBase> _listaCampi)
		{

			listaCampiTabellaBase = _listaCampi;
			bAttivaTextChange = false;

			int iMaxLenght = 0;
			int iInizioY = 10;

			try
			{
				// Created before the measuring pass, unlike VisualizzaFiltri, so a failure while
				// reading the font still leaves an empty list.
				ElencoCampi = new System.Collections.Generic.List<string>();

				// ricalcolo il centro in base alla lunghezza label
				System.Drawing.Font fnt = Parent.Parent.Font;

				// Only Nome is measured, and it is also the label text, so the widest label sets
				// iInizioX with the same formula as VisualizzaFiltri.
				foreach (BusinessObject.GestoreFramework.CorpoTabellaBase item in listaCampiTabellaBase)
				{
					if (item.Visibile.ToUpper().Trim() != "N")
					{
						// cerco la lunghezza per mettermi in fondo a tutti
						int iLengh = BusinessObject.Utilities.ClsUtilityTelerik.GetLunghezzaLabel(item.Nome.Trim(), fnt);
						if (iLengh > iMaxLenght)
							iMaxLenght = iLengh;
					}
				}

				iInizioX = iMaxLenght - cmbMaster.Location.X + 9;

				// ciclo tutti i filtri da inserire
				foreach (BusinessObject.GestoreFramework.CorpoTabellaBase item in listaCampiTabellaBase)
				{
					if (item.Visibile.ToUpper().Trim() != "N")
					{

						ElencoCampi.Add(@"[" + item.Nome.Trim() + "] ");

						Telerik.WinControls.UI.RadLabel lbl = new Telerik.WinControls.UI.RadLabel();
						lbl.AutoSize = true;
						lbl.Text = item.Nome.Trim();
						// This GetNome overload uses DescrizioneCategoria where the body-field
						// overload uses CodCategoria, so the two layouts never share control names
						// for the same key parts.
						lbl.Name = GetNome("lbl", item);
						lbl.Location = new System.Drawing.Point(lblMaster.Location.X, iInizioY);

						if (panel.Controls[lbl.Name] == null)
							panel.Controls.Add(lbl);

						Telerik.WinControls.UI.RadDropDownList cmb = new Telerik.WinControls.UI.RadDropDownList();
						cmb.AutoSize = false;
						cmb.Name = GetNome("cmb", item);
						cmb = CaricaCombo(cmb, item.Tipo);
						cmb.Location = new System.Drawing.Point(iInizioX + cmbMaster.Location.X, iInizioY);
						cmb.Size = new System.Drawing.Size(cmbMaster.Size.Width, cmbMaster.Size.Height);
						cmb.SelectedIndexChanged += cmb_SelectedIndexChanged;
						if (panel.Controls[cmb.Name] == null)
							panel.Controls.Add(cmb);

						Telerik.WinControls.UI.RadDropDownList cmbA = new Telerik.WinControls.UI.RadDropDownList();
						cmbA.AutoSize = false;
						cmbA.Name = GetNome("cmbA", item);
						cmbA.DataSource = GetListComboA();
						cmbA.Location = new System.Drawing.Point(iInizioX + cmbMaster2.Location.X, iInizioY);
						cmbA.Size = new System.Drawing.Size(cmbMaster2.Size.Width, cmbMaster2.Size.Height);
						cmbA.Visible = false;

						if (panel.Controls[cmbA.Name] == null)
							panel.Controls.Add(cmbA);

						Telerik.WinControls.UI.RadTextBox txt = new Telerik.WinControls.UI.RadTextBox();
						txt.Name = GetNome("txt", item);
						txt.AutoSize = false;
						txt.Location = new System.Drawing.Point(iInizioX + txtMaster.Location.X, iInizioY);
						txt.Size = new System.Drawing.Size(txtMaster.Size.Width, txtMaster.Size.Height);
						AddradTxt_TextChanging(txt, item.Tipo);
						if (panel.Controls[txt.Name] == null)
							panel.Controls.Add(txt);

						Telerik.WinControls.UI.RadTextBox txtA = new Telerik.WinControls.UI.RadTextBox();
						txtA.Name = GetNome("txtA", item);
						txtA.Visible = false;
						txtA.AutoSize = false;
						txtA.Location = new System.Drawing.Point(iInizioX + txtMaster2.Location.X, iInizioY);
						txtA.Size = new System.Drawing.Size(txtMaster2.Size.Width, txtMaster2.Size.Height);
						txtA.Text = "";
						AddradTxt_TextChanging(txtA, item.Tipo);
						if (panel.Controls[txtA.Name] == null)
							panel.Controls.Add(txtA);

						// As in the body layout a date field gets both pickers hidden, but its
						// text box keeps the txtMaster size.
						if (item.Tipo.Equals("D"))
						{
							BusinessObject.Utilities.VELTADEX_RadDateTimePicker dt = new BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
							dt.AutoSize = false;
							dt.Name = GetNome("dt", item);
							dt.Visible = false;
							dt.Location = new System.Drawing.Point(iInizioX + dtMaster.Location.X, iInizioY);
							dt.Size = new System.Drawing.Size(dtMaster.Size.Width, dtMaster.Size.Height);
							dt.Format = System.Windows.Forms.DateTimePickerFormat.Short;
							if (panel.Controls[dt.Name] == null)
								panel.Controls.Add(dt);

							dt.ValueChanged += dtMaster_ValueChanged;

							BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtA = new BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
							dtA.AutoSize = false;
							dtA.Name = GetNome("dtA", item);
							dtA.Visible = false;
							dtA.Location = new System.Drawing.Point(iInizioX + dtMaster2.Location.X, iInizioY);
							dtA.Size = new System.Drawing.Size(dtMaster2.Size.Width, dtMaster2.Size.Height);
							if (panel.Controls[dtA.Name] == null)
								panel.Controls.Add(dtA);
						}
						iInizioY += 29;
					}
				}

				// Reached only when no exception occurs; otherwise the catch below leaves the flag
				// false.
				bAttivaTextChange = true;
			}
			catch
			{
				//faccio comunque il caricamento
			}
		}

		/// <summary>
		/// Rimuove tutti i controlli di ricerca
		/// </summary>
		public void RimuoviCampi()
		{
			// Clear removes every child, including the hidden template controls, without disposing
			// them; the template fields keep their references, so a later layout call can still
			// read their positions and sizes. With panel empty every name lookup returns null and
			// the next layout adds all controls again.
			panel.BeginInit();
			panel.Controls.Clear();
			panel.EndInit();
		}

		/// <summary>
		/// Azzera i valori di ricerca e riabilita i controlli
		/// </summary>
		public void ResetCampi()
		{
			// Restores every row to its initial state with the flag false, so none of the Text or
			// selection changes below raises currentFilterChanged or runs CheckTxtMultifile; the
			// method raises no event at its end either.
			bAttivaTextChange = false;

			string strName = "";

			// Either list may be null depending on which layout method ran; each block is skipped
			// when its list is null.
			if (listaCampi != null)
			{
				foreach (BusinessObject.GestoreFramework.ValoriCorpoDocumento item in listaCampi)
				{
					if ((!item.CorpoCat.NascondiAdUtente) && (item.CorpoCat.Visibile))
					{
						strName = GetNome("cmb", item.CorpoCat);
						if (panel.Controls[strName] != null)
						{
							Telerik.WinControls.UI.RadDropDownList cmb = (Telerik.WinControls.UI.RadDropDownList)panel.Controls[strName];
							// Reloading the items restores the default operator for the type:
							// "contiene" for strings, "=" for numbers, empty for dates.
							cmb = CaricaCombo(cmb, item.CorpoCat.Tipo);
							cmb.Enabled = true;
						}

						strName = GetNome("cmbA", item.CorpoCat);
						if (panel.Controls[strName] != null)
						{
							panel.Controls[strName].Visible = false;
							panel.Controls[strName].Enabled = true;
						}

						strName = GetNome("txt", item.CorpoCat);
						if (panel.Controls[strName] != null)
						{
							panel.Controls[strName].Text = "";
							panel.Controls[strName].Enabled = true;
						}

						strName = GetNome("txtA", item.CorpoCat);
						if (panel.Controls[strName] != null)
						{
							panel.Controls[strName].Text = "";
							panel.Controls[strName].Visible = false;
							panel.Controls[strName].Enabled = true;
						}

						// Date pickers are only hidden and re-enabled; their values are kept.
						if (item.CorpoCat.Tipo.Equals("D"))
						{
							strName = GetNome("dt", item.CorpoCat);
							if (panel.Controls[strName] != null)
							{
								panel.Controls[strName].Visible = false;
								panel.Controls[strName].Enabled = true;
							}

							strName = GetNome("dtA", item.CorpoCat);
							if (panel.Controls[strName] != null)
							{
								panel.Controls[strName].Visible = false;
								panel.Controls[strName].Enabled = true;
							}
						}

						strName = GetNome("btn", item.CorpoCat);
						if (panel.Controls[strName] != null)
							panel.Controls[strName].Enabled = true;
					}
				}
			}

			// azzero i filtri collegati alla tabella base
			if (CodCategoria > 0)
			{
				// The linked tables are fetched again rather than cached, so their Descrizione and
				// Codice must give the same names as when the rows were built.
				BusinessObject.GestoreFramework.clsTabelle_Collection TabelleCollegate = BusinessObject.GestoreFramework.ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(CodCategoria);
				if (TabelleCollegate != null)
				{
					foreach (BusinessObject.GestoreFramework.clsTabelle item in TabelleCollegate)
					{
						string strNomeCtrlTextbox = "txt_MF_" + item.Descrizione + "_" + item.Codice.ToString();
						// Clearing the linked box here does not re-enable field rows through
						// CheckTxtMultifile because the flag is false; the first loop has already
						// re-enabled them.
						if (panel.Controls[strNomeCtrlTextbox] != null)
							panel.Controls[strNomeCtrlTextbox].Text = "";

						string strNomeCtrlCheckbox = "chk_MF_" + item.Descrizione + "_" + item.Codice.ToString();
						if (panel.Controls[strNomeCtrlCheckbox] != null)
						{
							new Telerik.WinControls.UI.RadCheckBox();
							((Telerik.WinControls.UI.RadCheckBox)panel.Controls[strNomeCtrlCheckbox]).Checked = false;
						}
					}
				}
			}

			// Base-table rows get the same reset as body rows, minus the browse button.
			if (listaCampiTabellaBase != null)
			{
				foreach (BusinessObject.GestoreFramework.CorpoTabellaBase item in listaCampiTabellaBase)
				{
					if (item.Visibile.ToUpper().Trim() != "N")
					{
						strName = GetNome("cmb", item);
						if (panel.Controls[strName] != null)
						{
							Telerik.WinControls.UI.RadDropDownList cmb = (Telerik.WinControls.UI.RadDropDownList)panel.Controls[strName];
							cmb = CaricaCombo(cmb, item.Tipo);
							cmb.Enabled = true;
						}

						strName = GetNome("cmbA", item);
						if (panel.Controls[strName] != null)
						{
							panel.Controls[strName].Visible = false;
							panel.Controls[strName].Enabled = true;
						}

						strName = GetNome("txt", item);
						if (panel.Controls[strName] != null)
						{
							panel.Controls[strName].Text = "";
							panel.Controls[strName].Enabled = true;
						}

						strName = GetNome("txtA", item);
						if (panel.Controls[strName] != null)
						{
							panel.Controls[strName].Text = "";
							panel.Controls[strName].Visible = false;
							panel.Controls[strName].Enabled = true;
						}

						if (item.Tipo.Equals("D"))
						{
							strName = GetNome("dt", item);
							if (panel.Controls[strName] != null)
							{
								panel.Controls[strName].Visible = false;
								panel.Controls[strName].Enabled = true;
							}

							strName = GetNome("dtA", item);
							if (panel.Controls[strName] != null)
							{
								panel.Controls[strName].Visible = false;
								panel.Controls[strName].Enabled = true;
							}
						}
					}
				}
			}

			bAttivaTextChange = true;
		}

		/// <summary>
		/// Runs for every field text box and linked-table text box: first CheckTxtMultifile may
		/// enable or disable the field rows tied to a linked table, then listeners are notified.
		/// </summary>
		protected void txt_TextChanged(object sender, EventArgs e)
		{
			if (!bAttivaTextChange) return;
			//verifica se il txt contiene correlazioni con la tabella base
			Telerik.WinControls.UI.RadTextBox txt = (Telerik.WinControls.UI.RadTextBox)sender;
			CheckTxtMultifile(sender);
			if (currentFilterChanged != null)
				currentFilterChanged(this, new EventArgs());

		}

		/// <summary>
		/// Acts only when the personalization parameter FILTRO_DOCUMENTI_MULTIFILE_OR_TABELLE_BASE
		/// can be read and equals "S" after trimming and upper-casing; a missing parameter or any
		/// other value leaves the field rows untouched.
		/// </summary>
		private void CheckTxtMultifile(object sender)
		{
			string _Valore = "";
			if (!BusinessObject.GestoreFramework.ClsElencoParametriValori.GetValore(BusinessObject.Utilities.Utility.ClsParametriPersonalizzazioni.Paramtri.FILTRO_DOCUMENTI_MULTIFILE_OR_TABELLE_BASE, BusinessObject.GestoreFramework.ClsFramework.CodiceDitta, BusinessObject.GestoreFramework.ClsFramework.Login, out _Valore))
				return;

			if (_Valore.Trim().ToUpper() != "S")
				return;

			Telerik.WinControls.UI.RadTextBox txt = null;
			try
			{
				// Returns silently when the sender is not a RadTextBox.
				txt = (Telerik.WinControls.UI.RadTextBox)sender;
			}
			catch (Exception)
			{
				return;
			}

			/*
			* il nome è così txt_MF_Matricola_1
			* quindi lo splitto su _ e quello che mi interessa è l'ultimo
			*/
			string[] strSplit = txt.Name.Split(new char[] { '_' });
			if (strSplit == null) return;
			// Examples: "txt_MF_Matricola_1" splits into txt, MF, Matricola, 1 and yields table 1,
			// while a field box such as "txt_385_Titolo_2_10" fails the MF test. Taking the last
			// part keeps the code right even if Descrizione contains underscores; fewer than four
			// parts means not a linked-table box.
			if (strSplit.Length < 4) return;

			if (strSplit[0] == "txt" && strSplit[1] == "MF")
			{
				int i = 0;
				if (int.TryParse(strSplit[strSplit.Length - 1], out i))
				{
					// Rows are enabled exactly when the trimmed text is empty: typing into the
					// linked box disables that table's field rows, and emptying it enables them
					// again.
					bool bActive = string.IsNullOrEmpty(txt.Text.Trim());
					AbilitaDisbilitaControlliTabBase(i, bActive);
				}
			}


		}

		/// <summary>
		/// ABilita o disabilita i controlli di ricerca relativi alla tabella base
		/// passata come parametro
		/// </summary>
		private void AbilitaDisbilitaControlliTabBase(int codTabMultifile, bool Abilita)
		{
			// Codes of zero or less are ignored. The loop walks listaCampi, which is set whenever
			// linked-table boxes exist because VisualizzaFiltri creates both.
			if (codTabMultifile <= 0)
				return;

			// disabilito le textChange
			bAttivaTextChange = false;

			// The flag was cleared just above so that clearing these text boxes does not re-enter
			// txt_TextChanged; the calling handler notifies listeners once afterwards.
			string strName = "";

			foreach (BusinessObject.GestoreFramework.ValoriCorpoDocumento item in listaCampi)
			{
				if ((!item.CorpoCat.NascondiAdUtente) && (item.CorpoCat.Visibile))
				{
					// Only fields whose CodTabella matches the linked table are touched; their
					// values are cleared and second-value controls hidden whether enabling or
					// disabling.
					if (item.CorpoCat.CodTabella == codTabMultifile)
					{
						if (!item.CorpoCat.Tipo.Equals("D"))
						{

							strName = GetNome("txt", item.CorpoCat);
							if (panel.Controls[strName] != null)
							{
								panel.Controls[strName].Text = "";
								panel.Controls[strName].Enabled = Abilita;
							}

							strName = GetNome("txtA", item.CorpoCat);
							if (panel.Controls[strName] != null)
							{

								panel.Controls[strName].Text = "";
								panel.Controls[strName].Visible = false;
								panel.Controls[strName].Enabled = Abilita;
							}
						}

						// Date rows only hide their pickers and set their enabled state.
						if (item.CorpoCat.Tipo.Equals("D"))
						{
							strName = GetNome("dt", item.CorpoCat);
							if (panel.Controls[strName] != null)
							{
								panel.Controls[strName].Visible = false;
								panel.Controls[strName].Enabled = Abilita;
							}

							strName = GetNome("dtA", item.CorpoCat);
							if (panel.Controls[strName] != null)
							{

								panel.Controls[strName].Visible = false;
								panel.Controls[strName].Enabled = Abilita;
							}
						}


						strName = GetNome("cmb", item.CorpoCat);
						if (panel.Controls[strName] != null)
						{
							Telerik.WinControls.UI.RadDropDownList cmb = new Telerik.WinControls.UI.RadDropDownList();
							cmb = (Telerik.WinControls.UI.RadDropDownList)panel.Controls[strName];
							// reset cmb di ricerca
							cmb = CaricaCombo(cmb, item.CorpoCat.Tipo);

							panel.Controls[strName].Enabled = Abilita;
						}

						strName = GetNome("cmbA", item.CorpoCat);
						if (panel.Controls[strName] != null)
						{

							panel.Controls[strName].Enabled = Abilita;
							panel.Controls[strName].Visible = false;
						}
						strName = GetNome("btn", item.CorpoCat);
						if (panel.Controls[strName] != null)
							panel.Controls[strName].Enabled = Abilita;
					}
				}
			}

			bAttivaTextChange = true;
		}

		/// <summary>
		/// Numeric boxes (Tag "N") cancel any edit whose resulting text would not parse as a
		/// number, so the previous text stays; programmatic changes made while the flag is false
		/// skip this check.
		/// </summary>
		protected void txt_TextChanging(object sender, Telerik.WinControls.TextChangingEventArgs e)
		{
			if (!bAttivaTextChange) return;

			Telerik.WinControls.UI.RadTextBox txt = (Telerik.WinControls.UI.RadTextBox)sender;

			if (System.Convert.ToString(txt.Tag) == "N")
				if (!IsNumber(e.NewValue))
				{
					e.Cancel = true;
					return;
				}
		}

		/// <summary>
		/// Null or empty text and a lone "-" count as numbers so the user can clear the box or
		/// start a negative value; anything else must parse as decimal in the current culture, so
		/// "-3" passes and "12a" is rejected.
		/// </summary>
		private bool IsNumber(string text)
		{
			bool bRes = true;
			try
			{
				if (!string.IsNullOrEmpty(text))
				{
					// True for every text except exactly "-".
					if (text.Length != 1 || text != "-")
						decimal.Parse(text, System.Globalization.CultureInfo.CurrentCulture);
				}
			}
			catch
			{
				bRes = false;
			}
			return bRes;
		}

		/// <summary>
		/// Operator handler: "da" shows the second-value controls, any other operator hides them, a
		/// non-empty operator on a date row swaps the text box for the picker, and the empty
		/// operator restores the cleared text box. This visibility logic runs even while
		/// bAttivaTextChange is false; only the final event is muted.
		/// </summary>
		private void cmb_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
		{
			this.SuspendLayout();

			string strPrefix = ((Telerik.WinControls.UI.RadDropDownList)sender).Name;
			// Every sender name starts with "cmb", so Substring(3) keeps the key with its leading
			// underscore: "cmb_385_Titolo_2_10" gives "cmbA_385_Titolo_2_10", and likewise the
			// "txtA", "dtA" and "btn2" names of the same row.
			string strPrefixA = "cmbA" + strPrefix.Substring(3);
			string strPrefixAtxt = "txtA" + strPrefix.Substring(3);
			string strPrefixAdt = "dtA" + strPrefix.Substring(3);
			string strPrefixAbtn = "btn2" + strPrefix.Substring(3);

			// Second controls move to the template X plus iInizioX and to the combo's own Y, so
			// they line up with the row.
			if (((Telerik.WinControls.UI.RadDropDownList)sender).SelectedValue != null && ((Telerik.WinControls.UI.RadDropDownList)sender).Text.Equals("da"))
			{
				if (panel.Controls[strPrefixA] != null)
				{
					panel.Controls[strPrefixA].Visible = true;
					panel.Controls[strPrefixA].Location = new System.Drawing.Point(iInizioX + cmbMaster2.Location.X, panel.Controls[strPrefix].Location.Y);
				}

				// A date row shows dtA instead of txtA; only rows without dtA fall back to the
				// text box.
				if (panel.Controls[strPrefixAdt] != null)
				{
					panel.Controls[strPrefixAdt].Visible = true;
					panel.Controls[strPrefixAdt].Location = new System.Drawing.Point(iInizioX + dtMaster2.Location.X, panel.Controls[strPrefix].Location.Y);
				}
				else if (panel.Controls[strPrefixAtxt] != null)
				{
					panel.Controls[strPrefixAtxt].Visible = true;
					panel.Controls[strPrefixAtxt].Location = new System.Drawing.Point(iInizioX + txtMaster2.Location.X, panel.Controls[strPrefix].Location.Y);
				}

				if (panel.Controls[strPrefixAbtn] != null)
				{
					panel.Controls[strPrefixAbtn].Visible = true;
					panel.Controls[strPrefixAbtn].Location = new System.Drawing.Point(iInizioX + btnMaster2.Location.X, panel.Controls[strPrefix].Location.Y);
				}
			}

			if (((Telerik.WinControls.UI.RadDropDownList)sender).SelectedValue != null && (!((Telerik.WinControls.UI.RadDropDownList)sender).Text.Equals("da")))
			{
				if (panel.Controls[strPrefixA] != null)
					panel.Controls[strPrefixA].Visible = false;

				if (panel.Controls[strPrefixAtxt] != null)
					panel.Controls[strPrefixAtxt].Visible = false;

				if (panel.Controls[strPrefixAdt] != null)
					panel.Controls[strPrefixAdt].Visible = false;

				if (panel.Controls[strPrefixAbtn] != null)
					panel.Controls[strPrefixAbtn].Visible = false;
			}

			// Any non-empty operator: on date rows the picker dt replaces the text box, while rows
			// without dt keep their text box.
			if ((((Telerik.WinControls.UI.RadDropDownList)sender).SelectedValue != null) && (!((Telerik.WinControls.UI.RadDropDownList)sender).Text.Equals("")))
			{
				string strPrefixdt = "dt" + strPrefix.Substring(3);
				if (panel.Controls[strPrefixdt] != null)
				{
					panel.Controls[strPrefixdt].Visible = true;
					panel.Controls[strPrefixdt].Location = new System.Drawing.Point(iInizioX + dtMaster.Location.X, panel.Controls[strPrefix].Location.Y);
					string strPrefixTx = "txt" + strPrefix.Substring(3);
					if (panel.Controls[strPrefixTx] != null)
					{
						panel.Controls[strPrefixTx].Visible = false;
					}
				}
			}

			// Empty operator means no filter on this field: the text box is cleared and shown, the
			// second box cleared and hidden, and both pickers hidden.
			if ((((Telerik.WinControls.UI.RadDropDownList)sender).SelectedValue != null) && (((Telerik.WinControls.UI.RadDropDownList)sender).Text.Equals("")))
			{
				string strPrefixTx = "txt" + strPrefix.Substring(3);
				if (panel.Controls[strPrefixTx] != null)
				{
					panel.Controls[strPrefixTx].Text = "";
					panel.Controls[strPrefixTx].Visible = true;
				}
				if (panel.Controls[strPrefixAtxt] != null)
				{
					panel.Controls[strPrefixAtxt].Visible = false;
					panel.Controls[strPrefixAtxt].Text = "";
				}
				string strPrefixdt = "dt" + strPrefix.Substring(3);
				if (panel.Controls[strPrefixdt] != null)
				{
					panel.Controls[strPrefixdt].Visible = false;
				}
				if (panel.Controls[strPrefixAdt] != null)
				{
					panel.Controls[strPrefixAdt].Visible = false;
				}
			}

			this.ResumeLayout(false);

			// Listeners are notified only after the layout is resumed.
			if (!bAttivaTextChange) return;
			if (currentFilterChanged != null)
				currentFilterChanged(this, new EventArgs());

		}

		#region EventiCheckBox

		/// <summary>
		/// Linked-table check boxes only notify listeners; their state is read later by
		/// GetFiltriImpostati.
		/// </summary>
		protected void chkChek_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
		{
			if (!bAttivaTextChange) return;
			if (currentFilterChanged != null)
				currentFilterChanged(this, new EventArgs());
		}

		#endregion

		protected void btnTab_Click(object sender, EventArgs e)
		{
			// Tag holds the linked table code set by VisualizzaFiltri.
			string _codTabella = ((Telerik.WinControls.UI.RadButton)sender).Tag.ToString();
			frmFiltroDinamico frm = new frmFiltroDinamico(BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaZoom.Griglia, Convert.ToInt32(_codTabella), true);

			frm.ShowDialog();
			// ItemTabellaBase is read before Dispose. A non-empty result goes into the row's
			// txt_MF_ box, found by swapping the name prefix, and that Text change runs
			// txt_TextChanged, so the field rows may be disabled and listeners notified.
			string tipoSelect = frm.ItemTabellaBase;
			frm.Dispose();

			if (tipoSelect != null && tipoSelect != string.Empty)
			{
				string strName = ((Telerik.WinControls.UI.RadButton)sender).Name;
				strName = strName.Replace("btn_MF_", "txt_MF_");
				if (panel.Controls[strName] != null)
				{
					panel.Controls[strName].Text = tipoSelect;
				}
			}
		}

		/// <summary>
		/// Opens the value picker for a body field; only buttons created by VisualizzaFiltri reach
		/// here, since the cast expects a ValoriCorpoDocumento in Tag. Any exception is swallowed.
		/// </summary>
		protected void btn_Click(object sender, EventArgs e)
		{
			try
			{
				Telerik.WinControls.UI.RadButton btn = (Telerik.WinControls.UI.RadButton)sender;
				BusinessObject.GestoreFramework.ValoriCorpoDocumento item = ((BusinessObject.GestoreFramework.ValoriCorpoDocumento)((Telerik.WinControls.UI.RadButton)sender).Tag);
				string strCmb = GetNome("cmb", item.CorpoCat);
				string strText = GetNome("txt", item.CorpoCat);
				string strdt = GetNome("dt", item.CorpoCat);
				string strbtn = GetNome("btn", item.CorpoCat);

				// btn2 maps to the second-value controls, so its pick fills txtA or dtA and the
				// check below looks at cmbA.
				if (((Telerik.WinControls.UI.RadButton)sender).Name != strbtn)
				{
					strText = GetNome("txtA", item.CorpoCat);
					strdt = GetNome("dtA", item.CorpoCat);
					strCmb = GetNome("cmbA", item.CorpoCat);
				}

				if (panel.Controls[strCmb] != null)
				{
					// A combo with no selected value stops the lookup and shows the
					// ENUM_INSERIRE_ALMENO_UN_CRITERIO warning.
					if (((Telerik.WinControls.UI.RadDropDownList)panel.Controls[strCmb]).SelectedValue == null)
					{
						BusinessObject.Utilities.Utility.ClsException.GestException(BusinessObject.Utilities.Utility.enumErrore.ENUM_INSERIRE_ALMENO_UN_CRITERIO, BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
						return;
					}
				}

				// The form is placed at this control's Location plus the button's Location inside
				// panel, and receives filtriImpostati as last stored, not re-read from the
				// controls.
				frm_SelezionaValoreCampo frm = new frm_SelezionaValoreCampo(item, Location.X + btn.Location.X,
																		Location.Y + btn.Location.Y, filtriImpostati);

				// Modal with the parent form as owner; ValoreSelezionato is read only after it
				// closes.
				frm.ShowDialog(ParentForm);

				if (!string.IsNullOrEmpty(frm.ValoreSelezionato))
				{

					// Date fields receive the value as picker text, other types as text-box text;
					// the resulting change handlers notify listeners when the flag is true.
					if (item.CorpoCat.Tipo.Equals("D"))
					{
						if (panel.Controls[strdt] != null)
							((BusinessObject.Utilities.VELTADEX_RadDateTimePicker)panel.Controls[strdt]).Text = frm.ValoreSelezionato;
					}
					else
					{
						if (panel.Controls[strText] != null)
							((Telerik.WinControls.UI.RadTextBox)panel.Controls[strText]).Text = frm.ValoreSelezionato;
					}
				}
				frm.Dispose();
			}
			catch (Exception)
			{
				//faccio comunque il caricamento
			}
		}

		/// <summary>
		/// Carica Combo in base al tipo
		/// </summary>
		/// <param name="cmb"></param>
		/// <param name="Tipo"></param>
		/// <returns></returns>
		private Telerik.WinControls.UI.RadDropDownList CaricaCombo(Telerik.WinControls.UI.RadDropDownList cmb, string Tipo)
		{
			// Clears then refills the operator list for a type letter: "A" gets the string
			// operators with "contiene" preselected and an empty item last; "D" gets the empty
			// item preselected, then comparisons and "da"; any other letter gets the empty item,
			// comparisons with "=" preselected, and "da". A blank operator makes the read-back
			// skip the field, so date rows default to no filter. Returns the same instance.
			cmb.Items.Clear();

			if (Tipo.Equals("A"))  //stringa
			{
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("=", "="));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("<>", "<>"));
				Telerik.WinControls.UI.RadListDataItem item = new Telerik.WinControls.UI.RadListDataItem("contiene", "contiene");
				item.Selected = true;
				cmb.Items.Add(item);
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("non contiene", "non contiene"));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("inizia per", "inizia per"));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("finisce per", "finisce per"));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("", ""));
			}
			else if (Tipo.Equals("D")) // data
			{
				Telerik.WinControls.UI.RadListDataItem itemVuoto = new Telerik.WinControls.UI.RadListDataItem("", "");
				itemVuoto.Selected = true;
				cmb.Items.Add(itemVuoto);
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("=", "="));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("<", "<"));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("<=", "<="));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem(">=", ">="));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem(">", ">"));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("<>", "<>"));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("da", "da"));
			}
			else // numero
			{
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("", ""));
				Telerik.WinControls.UI.RadListDataItem item = new Telerik.WinControls.UI.RadListDataItem("=", "=");
				item.Selected = true;
				cmb.Items.Add(item);
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("<", "<"));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("<=", "<="));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem(">=", ">="));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem(">", ">"));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("<>", "<>"));
				cmb.Items.Add(new Telerik.WinControls.UI.RadListDataItem("da", "da"));
			}

			return cmb;
		}

		/// <summary>
		/// Items for the cmbA combo shown between the two range values; it holds only "a".
		/// </summary>
		private System.Collections.Generic.List<string> GetListComboA()
		{
			System.Collections.Generic.List<string> list = new System.Collections.Generic.List<string>();
			list.Add("a");

			return list;
		}


		/// <summary>
		/// Aggiunge gli eventi della textChange
		/// </summary>
		private void AddradTxt_TextChanging(Telerik.WinControls.UI.RadTextBox txt, string Tipo)
		{
			// Any type other than "A" or "D", including unknown letters, is treated as numeric.
			if (!Tipo.Equals("A") && !Tipo.Equals("D"))
				txt.Tag = "N";

			txt.TextChanging += new Telerik.WinControls.TextChangingEventHandler(txt_TextChanging);
			txt.TextChanged += new System.EventHandler(txt_TextChanged);
		}

		/// <summary>
		/// Key for body-field controls; two fields sharing all four parts would get the same names,
		/// and the duplicate guard in the layout methods would keep only the first field's
		/// controls.
		/// </summary>
		private string GetNome(string p, BusinessObject.GestoreFramework.CorpoCategoria corpoCategoria)
		{
			//btn_385_Titolo_2_10
			return p + "_" + corpoCategoria.CodTabella + "_" + corpoCategoria.Nome + "_" + corpoCategoria.CodCategoria + "_" + corpoCategoria.CodCampo;
		}

		/// <summary>
		/// Base-table variant: DescrizioneCategoria takes the place of the category code.
		/// </summary>
		private string GetNome(string p, BusinessObject.GestoreFramework.CorpoTabellaBase corpoTabella)
		{
			return p + "_" + corpoTabella.CodTabella + "_" + corpoTabella.Nome + "_" + corpoTabella.DescrizioneCategoria + "_" + corpoTabella.CodCampo;
		}

		#region Filtri
		/// <summary>
		/// Ottiene i filtri impostati dall'utente la lista riguardante i campi impostati
		/// </summary>
		private void GetFiltriImpostatiTabellaBase()
		{
			// VisualizzaFiltriTabellaBase must have run first, since this walks
			// listaCampiTabellaBase. A field yields a filter only when its operator text is
			// non-blank.
			bAttivaTextChange = false;
			filtriImpostatiTabellaBase = new System.Collections.Generic.List<BusinessObject.Utilities.Utility.ClsFiltroGenerico>();
			foreach (BusinessObject.GestoreFramework.CorpoTabellaBase item in listaCampiTabellaBase)
			{
				if (item.Visibile.ToUpper().Trim() != "N")
				{

					// This combo only carries the composed name for the lookup and is replaced by
					// the control found in panel; the text boxes and pickers below follow the same
					// pattern.
					Telerik.WinControls.UI.RadDropDownList cmb = new Telerik.WinControls.UI.RadDropDownList();
					cmb.Name = GetNome("cmb", item);
					if (panel.Controls[cmb.Name] != null)
					{
						cmb = (Telerik.WinControls.UI.RadDropDownList)panel.Controls[cmb.Name];

						if (cmb.Text.Trim() != string.Empty)
						{
							//CaricoDatiFiltro
							BusinessObject.Utilities.Utility.ClsFiltroGenerico filtroGen = new BusinessObject.Utilities.Utility.ClsFiltroGenerico();

							filtroGen.NomeFiltro = item.Nome;
							filtroGen.Operatore = cmb.Text.Trim();
							filtroGen.Tipo = BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(item.Tipo);

							if (!item.Tipo.Equals("D"))
							{
								Telerik.WinControls.UI.RadTextBox txt = new Telerik.WinControls.UI.RadTextBox();
								txt.Name = GetNome("txt", item);
								if (panel.Controls[txt.Name] != null)
								{
									txt = (Telerik.WinControls.UI.RadTextBox)panel.Controls[txt.Name];
									// Non-date rows are added only when the first box is
									// non-blank; the second value is taken whenever txtA is
									// visible, even if empty.
									if (txt.Text.Trim() != string.Empty)
									{
										filtroGen.Valore = txt.Text;

										Telerik.WinControls.UI.RadTextBox txtA = new Telerik.WinControls.UI.RadTextBox();
										txtA.Name = GetNome("txtA", item);
										if (panel.Controls[txtA.Name] != null)
										{
											txtA = (Telerik.WinControls.UI.RadTextBox)panel.Controls[txtA.Name];
											if (txtA.Visible)
											{
												filtroGen.Valore2 = txtA.Text;
											}
										}
										filtriImpostatiTabellaBase.Add(filtroGen);
									}
								}
							}
							else
							{
								BusinessObject.Utilities.VELTADEX_RadDateTimePicker dt = new BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
								dt.Name = GetNome("dt", item);
								if (panel.Controls[dt.Name] != null)
								{
									dt = (BusinessObject.Utilities.VELTADEX_RadDateTimePicker)panel.Controls[dt.Name];
									// Date rows take the picker text as the first value even while
									// the picker is hidden, and are added whenever the picker
									// exists.
									filtroGen.Valore = dt.Text;


									BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtA = new BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
									dtA.Name = GetNome("dtA", item);
									if (panel.Controls[dtA.Name] != null)
									{
										dtA = (BusinessObject.Utilities.VELTADEX_RadDateTimePicker)panel.Controls[dtA.Name];
										if (dtA.Visible)
										{
											filtroGen.Valore2 = dtA.Text;
										}
									}
									filtriImpostatiTabellaBase.Add(filtroGen);
								}
							}
						}
					}
				}

			}
			bAttivaTextChange = true;
		}

		/// <summary>
		/// Writes the stored filters back into body-field rows while muted, matching each filter to
		/// the first visible field with the same Nome; filters with no matching field are ignored.
		/// Needs listaCampi from VisualizzaFiltri.
		/// </summary>
		private void SetFiltriImpostati()
		{
			bAttivaTextChange = false;

			foreach (BusinessObject.Utilities.Utility.ClsFiltroGenerico itemFiltro in filtriImpostati)
			{
				foreach (BusinessObject.GestoreFramework.ValoriCorpoDocumento itemCorpo in listaCampi)
				{
					if ((!itemCorpo.CorpoCat.NascondiAdUtente) && (itemFiltro.NomeFiltro == itemCorpo.CorpoCat.Nome) && (itemCorpo.CorpoCat.Visibile))
					{
						Telerik.WinControls.UI.RadDropDownList cmb = new Telerik.WinControls.UI.RadDropDownList();
						cmb.Name = GetNome("cmb", itemCorpo.CorpoCat);
						if (panel.Controls[cmb.Name] != null)
						{
							cmb = (Telerik.WinControls.UI.RadDropDownList)panel.Controls[cmb.Name];
							// The operator is looked up by exact item text, ignoring case; text
							// not in the type's list finds no item.
							cmb.SelectedItem = cmb.FindItemExact(itemFiltro.Operatore.ToString(), false);
						}

						Telerik.WinControls.UI.RadTextBox txt = new Telerik.WinControls.UI.RadTextBox();
						txt.Name = GetNome("txt", itemCorpo.CorpoCat);
						// Each break ends the search for this filter: the text box is filled
						// first, and the second box only when it exists and Valore2 is set.
						if (panel.Controls[txt.Name] == null)
							break;

						txt = (Telerik.WinControls.UI.RadTextBox)panel.Controls[txt.Name];
						// Percent signs are stripped before display, so "%abc%" shows as "abc".
						txt.Text = itemFiltro.Valore == null ? "" : itemFiltro.Valore.Replace("%", "");

						Telerik.WinControls.UI.RadTextBox txtA = new Telerik.WinControls.UI.RadTextBox();
						txtA.Name = GetNome("txtA", itemCorpo.CorpoCat);
						if (panel.Controls[txtA.Name] == null)
							break;

						txtA = (Telerik.WinControls.UI.RadTextBox)panel.Controls[txtA.Name];
						if (itemFiltro.Valore2 == null)
							break;

						txtA.Text = itemFiltro.Valore2.Replace("%", "");
						break;
					}
				}
			}

			bAttivaTextChange = true;
		}



		/// <summary>
		/// Ottiene i filtri impostati dall'utente la lista riguardante i campi impostati
		/// </summary>
		private void GetFiltriImpostati()
		{
			bAttivaTextChange = false;
			// A new list replaces the stored one on every call.
			filtriImpostati = new System.Collections.Generic.List<BusinessObject.Utilities.Utility.ClsFiltroGenerico>();

			if (listaCampi != null)
			{
				foreach (BusinessObject.GestoreFramework.ValoriCorpoDocumento item in listaCampi)
				{
					if ((!item.CorpoCat.NascondiAdUtente) && (item.CorpoCat.Visibile))
					{
						Telerik.WinControls.UI.RadDropDownList cmb = new Telerik.WinControls.UI.RadDropDownList();
						cmb.Name = GetNome("cmb", item.CorpoCat);
						if (panel.Controls[cmb.Name] != null)
						{
							cmb = (Telerik.WinControls.UI.RadDropDownList)panel.Controls[cmb.Name];

							// A blank operator means the field is skipped.
							if (cmb.Text.Trim() != string.Empty)
							{
								//CaricoDatiFiltro
								BusinessObject.Utilities.Utility.ClsFiltroGenerico filtroGen = new BusinessObject.Utilities.Utility.ClsFiltroGenerico();

								filtroGen.NomeFiltro = item.CorpoCat.Nome;
								filtroGen.Operatore = cmb.Text.Trim();
								filtroGen.Tipo = BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(item.CorpoCat.Tipo);

								if (!item.CorpoCat.Tipo.Equals("D"))
								{
									Telerik.WinControls.UI.RadTextBox txt = new Telerik.WinControls.UI.RadTextBox();
									txt.Name = GetNome("txt", item.CorpoCat);
									if (panel.Controls[txt.Name] != null)
									{
										txt = (Telerik.WinControls.UI.RadTextBox)panel.Controls[txt.Name];
										// Unlike the base-table variant, Valore is set only for
										// non-empty text and Valore2 only for a visible non-blank
										// txtA, and the filter is kept when either is set, so a
										// range with only the second value still produces a
										// filter.
										if (txt.Text != string.Empty)
											filtroGen.Valore = txt.Text;

										Telerik.WinControls.UI.RadTextBox txtA = new Telerik.WinControls.UI.RadTextBox();
										txtA.Name = GetNome("txtA", item.CorpoCat);
										if (panel.Controls[txtA.Name] != null)
										{
											txtA = (Telerik.WinControls.UI.RadTextBox)panel.Controls[txtA.Name];
											if ((txtA.Visible) && (txtA.Text.Trim() != string.Empty))
											{
												filtroGen.Valore2 = txtA.Text;
											}
										}

										if ((filtroGen.Valore2 != null) || (filtroGen.Valore != null))
											filtriImpostati.Add(filtroGen);
									}
								}
								else
								{
									BusinessObject.Utilities.VELTADEX_RadDateTimePicker dt = new BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
									dt.Name = GetNome("dt", item.CorpoCat);
									if (panel.Controls[dt.Name] != null)
									{
										dt = (BusinessObject.Utilities.VELTADEX_RadDateTimePicker)panel.Controls[dt.Name];
										// Valore is taken from dt whether or not it is visible;
										// the filter is kept when either value is non-null.
										filtroGen.Valore = dt.Text;
									}

									BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtA = new BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
									dtA.Name = GetNome("dtA", item.CorpoCat);
									if (panel.Controls[dtA.Name] != null)
									{
										dtA = (BusinessObject.Utilities.VELTADEX_RadDateTimePicker)panel.Controls[dtA.Name];
										if (dtA.Visible)
										{
											filtroGen.Valore2 = dtA.Text;
										}
									}
									if ((filtroGen.Valore2 != null) || (filtroGen.Valore != null))
										filtriImpostati.Add(filtroGen);

								}
							}
						}
					}
				}
			}
			//verifico se ci sono dei filtro da prendere dalle tabelle base
			// MultiFile_Associazione.Visualizzazione e MultiFile_Associazione
			//verifico se imposto il valore del filtro sulla tabella base

			if (CodCategoria > 0)
			{
				// Linked tables are queried again; each non-empty txt_MF_ box becomes an IN filter
				// on MultiFile_Associazione.ValoreKeyTabBase tied to the category and table code.
				BusinessObject.GestoreFramework.clsTabelle_Collection TabelleCollegate = BusinessObject.GestoreFramework.ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(CodCategoria);
				if (TabelleCollegate != null)
				{
					foreach (BusinessObject.GestoreFramework.clsTabelle item in TabelleCollegate)
					{

						string strNomeCtrlTextbox = "txt_MF_" + item.Descrizione + "_" + item.Codice.ToString();
						if (panel.Controls[strNomeCtrlTextbox] != null)
						{
							if (((Telerik.WinControls.UI.RadTextBox)panel.Controls[strNomeCtrlTextbox]).Text != "")
							{
								BusinessObject.Utilities.Utility.ClsFiltroGenerico filtroGen = new BusinessObject.Utilities.Utility.ClsFiltroGenerico();

								filtroGen.NomeFiltro = "MultiFile_Associazione.ValoreKeyTabBase";
								filtroGen.Operatore = " IN ";
								filtroGen.Tipo = BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera("A");
								// Semicolons become commas, so "10;12;15" is stored as "10,12,15";
								// the operator keeps its surrounding spaces.
								filtroGen.Valore = (panel.Controls[strNomeCtrlTextbox].Text).Replace(';', ',');
								filtroGen.CodTabBase = item.Codice.Value;
								filtroGen.CodCategoria = CodCategoria;

								filtriImpostati.Add(filtroGen);
							}
						}


						string strNomeCtrlCheckbox = "chk_MF_" + item.Descrizione + "_" + item.Codice.ToString();
						if (panel.Controls[strNomeCtrlCheckbox] != null)
						{
							new Telerik.WinControls.UI.RadCheckBox();
							// A checked box adds a filter named
							// MultiFile_Associazione.Visualizzazione with only the category and
							// table code, no operator or value.
							if (((Telerik.WinControls.UI.RadCheckBox)panel.Controls[strNomeCtrlCheckbox]).Checked)
							{
								// imposto il filtro
								BusinessObject.Utilities.Utility.ClsFiltroGenerico filtroGen = new BusinessObject.Utilities.Utility.ClsFiltroGenerico();
								filtroGen.NomeFiltro = "MultiFile_Associazione.Visualizzazione";
								filtroGen.CodCategoria = CodCategoria;
								filtroGen.CodTabBase = item.Codice.Value;
								filtriImpostati.Add(filtroGen);
							}
						}
					}
				}
			}
			bAttivaTextChange = true;
		}
		#endregion

		#region evento changed
		/// <summary>
		/// Shared by the designer's dtMaster and the generated date pickers that hook it; it only
		/// notifies listeners.
		/// </summary>
		private void dtMaster_ValueChanged(object sender, EventArgs e)
		{
			if (!bAttivaTextChange) return;
			if (currentFilterChanged != null)
				currentFilterChanged(this, new EventArgs());
		}

		#endregion
	}
}
