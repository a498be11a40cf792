/*
 * Form for maintaining two linked grids: header rows that pair a category with a management table
 * for the company and object picked in two combos, and detail rows that map that category's fields
 * to the table's columns. Load fills both combos, then LoadGridCategoria binds the header grid and
 * LoadGrigliaCampi binds the detail grid for the current header row; changing a combo or the
 * current row reloads them. Cell edits raise the IsModified flags, and row validation or the Save
 * button turns grid rows into business objects through the two Valorizza methods, then inserts or
 * updates them. A Tools menu copies associations to other companies through a selection dialog and
 * runs a correctness check whose results go to a log file.
 */
namespace TelerikWinFormGriglie
{
	using System;
	using System.Collections.Generic;
	using System.ComponentModel;
	using System.Drawing;
	using System.Linq;
	using System.Windows.Forms;

	/// <summary>
	/// Form that holds the state shared by both grids: the loaded object list, the bound header
	/// collection, the pre-edit snapshot of a header row and two dirty flags, one per grid.
	/// </summary>
	public class frm_AssociaCategorieLink : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
	{
		/// <summary>
		/// Object list loaded by LoadComboOggetti; besides feeding the object combo, it is searched
		/// by Codice to read each object's flags that show or hide header columns and its default
		/// management table.
		/// </summary>
		private Lanveren.BusinessObject.GestoreFramework.ClsBusOggetti.BUS_Oggetti_Collection coll_BusOggetti;
		/// <summary>
		/// Helper that saves and restores the form size per login under the key
		/// "FORM_ASSOCIA_CATEGORIE_OGGETTI".
		/// </summary>
		private Lanveren.BusinessObject.GestoreFramework.ClsRecent rec = new Lanveren.BusinessObject.GestoreFramework.ClsRecent();
		/// <summary>
		/// Header rows bound to grdCategorieOggetti; replaced on every LoadGridCategoria for the
		/// selected company and object.
		/// </summary>
		private Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.TestaAssociazioneCategoriaGestionale_Collection collLinkCategoria = new Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.TestaAssociazioneCategoriaGestionale_Collection();
		/// <summary>
		/// Copy of a saved header row taken before its first edit and passed to Update, so the
		/// update still has the values the row had before editing; null means no copy has been
		/// taken yet.
		/// </summary>
		private Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale associazioneOriginale;
		/// <summary>
		/// Set by any finished cell edit in the header grid; makes RowValidating ask before leaving
		/// the row and makes Close ask for confirmation. Saving, reloading or cancelling clears it.
		/// </summary>
		private bool IsModified = false;
		/// <summary>
		/// Same as IsModified for the fields grid; it also gates ValidaRigaCampi, which skips all
		/// checks while it is false.
		/// </summary>
		private bool IsModifiedCampi = false;
		/// <summary>
		/// When false, the combos' SelectedIndexChanged handlers do nothing; Load sets it false
		/// while binding the combos so the grid is built once at the end instead of on every
		/// binding change.
		/// </summary>
		private bool bAttivaSelectIndexCombo = true;
		#region"*** COSTRUTTORI ***"

		//costruttore
		public frm_AssociaCategorieLink()
		{
			//
			// Required for Windows Form Designer support
			//
			this.InitializeComponent();
			// Runs after InitializeComponent because it writes captions onto controls created
			// there.
			this.InitializeDesignComponent();
		}

		/// <summary>
		/// Replaces control captions with texts fetched by GetMsg under a wait cursor; the finally
		/// block restores the cursor even when a lookup throws.
		/// </summary>
		public void InitializeDesignComponent()
		{
			Cursor.Current = Cursors.WaitCursor;
			// If one lookup throws, the error is reported and the captions after it keep the text
			// set at design time.
			try
			{
				this.Text = GetMsg("53CE65D6-E3BD-427F-98F3-1F2C4FD5C81C"); //Associazione categorie con tabelle del gestionale
				btnAggiornaDatiCategoriaConDatiGest.Text = GetMsg("B59D62D4-4072-43DC-8601-23D0EF75693E"); //Aggiorna dati categoria con dati gestionale
				lbl.Text = GetMsg("DEFA9281-B8BB-4F20-9FA3-87454872034D"); //Azienda Business
				radbtnDuplicaAssociazCategorieOggetti.Text = GetMsg("86B1334A-444D-4C6F-931F-652A5D4AC6AE"); //Duplica associazione categorie oggetti
				radbtnDuplicaImpostazTuttiOggettiTraAziende.Text = GetMsg("E5E5EF5D-BB5D-4B81-AE63-D982689E129A"); //Duplica impostazioni di tutti gli oggetti tra aziende
				radControllaCorrettezzaTutteLeAssociazioni.Text = GetMsg("E2F1DCB5-8F84-4E72-836A-DE0325B03217"); //Controllo correttezza tutte le associazioni
				radDuplicaAssociazioniOggettiTraAziende.Text = GetMsg("5B03CF36-9075-40E2-8560-59CE0F815D3D"); //Duplica impostazioni oggetto corrente tra aziende
				radLabel1.Text = GetMsg("2D167FD9-3756-45BC-B3E1-50A6E483C291"); //Associazione categorie - oggetti del gestionale
				radLabel2.Text = GetMsg("48C50D0E-3889-49AC-948F-B5D58FA00504"); //Associazione campi categoria -  campi del gestionale
				radLabel3.Text = GetMsg("BFE098CB-BDFC-47AD-9A55-8BEA912FA24B"); //Oggetto Business
				radControllaCorrettezzaRigaAssoc.Text = GetMsg("2398F931-923C-45F4-8587-EEFC68850EF0"); //Controllo correttezza riga associazione
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}
		#endregion"*** COSTRUTTORI ***"

		#region"*** EVENTS ***"

		/// <summary>
		/// Stores the current width and height under the same login and key that Load reads, so the
		/// next opening reuses them.
		/// </summary>
		private void frm_AssociaCategorieLink_FormClosed(object sender, FormClosedEventArgs e)
		{
			try
			{
				//salvo le dimensioni del form corrente
				this.rec.SetRecent(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, "FORM_ASSOCIA_CATEGORIE_OGGETTI", this.Width, this.Height);
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString());
			}
		}

		/// <summary>
		/// Restores the saved size, then fills the company combo, the object combo and the header
		/// grid in that order, since the grid needs a selected value in both combos.
		/// </summary>
		private void frm_AssociaCategorieLink_Load(object sender, EventArgs e)
		{
			try
			{
				int nLarghezza;
				int nAltezza;

				//recupero le dimensioni del form
				if (this.rec.GetRecent(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, "FORM_ASSOCIA_CATEGORIE_OGGETTI", out nLarghezza, out nAltezza))
				{
					//setto larghezza e altezza del form
					this.Width = nLarghezza;
					this.Height = nAltezza;
					//messo il form al centrodello schermo
					this.CenterToScreen();
				}
				// Binding the DataSource of a combo raises SelectedIndexChanged; with the flag off
				// those events do not reload the grid while only one combo is filled.
				this.bAttivaSelectIndexCombo = false;
				//carico la combo delle aziende business
				this.LoadComboAziende();
				//carico la combo degli oggetti
				this.LoadComboOggetti();
				//carico la griglia della categoria
				this.LoadGridCategoria(true);
				this.bAttivaSelectIndexCombo = true;
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString());
			}
		}

		/// <summary>
		/// Binds the company combo to the business connections and returns false when there are
		/// none or the query fails.
		/// </summary>
		private bool LoadComboAziende()
		{
			try
			{
				//carico la combo delle aziende business
				Lanveren.BusinessObject.GestoreFramework.ClsBusConnessioni objBus = new Lanveren.BusinessObject.GestoreFramework.ClsBusConnessioni();
				objBus.senderPerGestore = this;
				Lanveren.BusinessObject.GestoreFramework.ClsBusConnessioni.BUS_Connessioni_Collection collBusConn = objBus.GetAllCollection(false);
				// With no connections the combo is disabled and has no SelectedValue, so
				// LoadGridCategoria returns at its first check and both grids stay empty.
				if (collBusConn.Count == 0)
				{
					this.cmbAziendeBusiness.Enabled = false;
					//non esistono aziende business
					Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.NO_BUSINESS_LINK_EXIST, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
					return false;
				}

				this.cmbAziendeBusiness.DisplayMember = "AziendaBusiness";
				this.cmbAziendeBusiness.ValueMember = "AziendaBusiness";
				// Display and value members are set before the DataSource; the selected value is
				// the AziendaBusiness string that the rest of the form uses as the company code.
				this.cmbAziendeBusiness.DataSource = collBusConn;
				this.cmbAziendeBusiness.DropDownListElement.Focus();

				return true;
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
				return false;
			}
		}

		/// <summary>
		/// Refills coll_BusOggetti and binds it to the object combo; returns false on an empty list
		/// or on an exception.
		/// </summary>
		private bool LoadComboOggetti()
		{
			try
			{
				// Unbinding first keeps the combo from showing the old list while the new one is
				// fetched.
				this.cmbOggettiBusiness.DataSource = null;
				this.coll_BusOggetti = Lanveren.BusinessObject.GestoreFramework.ClsBusOggetti.GetAllVisible(true);
				//carico la combo degli oggetti gestionali
				if (this.coll_BusOggetti.Count == 0)
				{
					this.cmbAziendeBusiness.Enabled = false;
					this.grdCategorieOggetti.Enabled = false;
					//non esistono oggetti
					Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_BUSINESS_OGG_EXIST);
					return false;
				}

				this.cmbOggettiBusiness.DisplayMember = "Descrizione";
				// SelectedValue becomes the object Codice, which is later matched against
				// coll_BusOggetti and compared with "PRIMA_NOTA".
				this.cmbOggettiBusiness.ValueMember = "Codice";
				this.cmbOggettiBusiness.DataSource = this.coll_BusOggetti;

				return true;
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
				return false;
			}
		}

		/// <summary>
		/// Rebuilds both grids for the new company, unless Load is still binding the combos.
		/// </summary>
		private void cmbAziendeBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
		{
			if (bAttivaSelectIndexCombo)
				this.LoadGridCategoria(true);
		}

		/// <summary>
		/// Rebuilds both grids for the new object, unless Load is still binding the combos.
		/// </summary>
		private void cmbOggettiBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
		{
			if (bAttivaSelectIndexCombo)
				this.LoadGridCategoria(true);
		}

		/// <summary>
		/// Rebinds the header grid for the selected company and object; with ricaricaColonne true
		/// it first rebuilds every column, whose visibility and lookup lists depend on the object,
		/// otherwise it keeps the columns already present.
		/// </summary>
		private void LoadGridCategoria(bool ricaricaColonne)
		{
			//controllo che ci siano associazione definite
			if (this.cmbAziendeBusiness.SelectedValue == null)
				return;
			if (this.cmbOggettiBusiness.SelectedValue == null)
				return;

			string codAzienda = this.cmbAziendeBusiness.SelectedValue.ToString();
			string CodOggettoBus = this.cmbOggettiBusiness.SelectedValue.ToString();

			//reset vari
			this.associazioneOriginale = null;
			this.IsModified = false;
			this.IsModifiedCampi = false;
			this.grdCategorieOggetti.Rows.Clear();
			this.grdCategorieOggetti.DataSource = null;

			//recupero tutte le associazioni disponibili per l' azienda e l' oggetto del gestionale
			Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale classe = new Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale(this);
			this.collLinkCategoria = classe.GetAllCollection(codAzienda, CodOggettoBus, true);
			// Only the columns added by hand are shown; bound properties without a column stay
			// hidden.
			this.grdCategorieOggetti.MasterTemplate.AutoGenerateColumns = false;

			if (ricaricaColonne)
			{
				#region Colonne
				//carico le colonne della griglia
				this.grdCategorieOggetti.Columns.Clear();
				// Column names equal the bound field names because ValorizzaByRecordGriglia,
				// DefaultValuesNeeded and the other handlers read cells by these names.
				Telerik.WinControls.UI.GridViewComboBoxColumn colCategoria = new Telerik.WinControls.UI.GridViewComboBoxColumn("CodCategoria");
				colCategoria.HeaderText = "Categoria";
				colCategoria.Width = 150;
				colCategoria.FieldName = "CodCategoria";
				colCategoria.ValueMember = "codice";
				colCategoria.DisplayMember = "Descrizione";
				colCategoria.DataSource = Lanveren.BusinessObject.GestoreFramework.TestaCategoria.GetAllCollection();
				this.grdCategorieOggetti.Columns.Add(colCategoria);

				//oggetti
				Lanveren.BusinessObject.GestoreFramework.ClsFiltro objFiltro = new Lanveren.BusinessObject.GestoreFramework.ClsFiltro();
				Telerik.WinControls.UI.GridViewComboBoxColumn colTabelleGest = new Telerik.WinControls.UI.GridViewComboBoxColumn("TabellaGestionale");
				colTabelleGest.HeaderText = "Tab. Gestionale";
				colTabelleGest.FieldName = "TabellaGestionale";
				colTabelleGest.ValueMember = "Codice";
				colTabelleGest.DisplayMember = "Codice";
				colTabelleGest.AutoCompleteMode = AutoCompleteMode.Append;
				colTabelleGest.Width = 150;
				// The table list depends on the company, so a company change needs ricaricaColonne
				// true to refresh this lookup.
				colTabelleGest.DataSource = objFiltro.GetAllTables(codAzienda, true);
				this.grdCategorieOggetti.Columns.Add(colTabelleGest);

				// When the object is not found, rigaBus is null and every column below keeps its
				// default visibility.
				Lanveren.BusinessObject.GestoreFramework.ClsBusOggetti rigaBus = this.coll_BusOggetti.Find(x => x.Codice == CodOggettoBus);

				Telerik.WinControls.UI.GridViewComboBoxColumn colComboTipologiaOggetto = new Telerik.WinControls.UI.GridViewComboBoxColumn("TipologiaOggetto");
				colComboTipologiaOggetto.HeaderText = "Tipologia Oggetto";
				colComboTipologiaOggetto.FieldName = "TipologiaOggetto";
				colComboTipologiaOggetto.Width = 150;
				if (rigaBus != null)
					colComboTipologiaOggetto.IsVisible = rigaBus.AmmetteTipoDoc;

				// For "PRIMA_NOTA" the type column lists values fetched through ClsTabcauc for the
				// company; every other object lists its own internal codes.
				if (CodOggettoBus == "PRIMA_NOTA")
				{
					colComboTipologiaOggetto.ValueMember = "tb_codcauc";
					colComboTipologiaOggetto.DisplayMember = "tb_descauc";
					colComboTipologiaOggetto.DataSource = Lanveren.BusinessObject.GestoreFramework.ClsTabcauc.GetListTabCauc(codAzienda, true);
				}
				else
				{
					colComboTipologiaOggetto.ValueMember = "TipologiaOggetto";
					colComboTipologiaOggetto.DisplayMember = "DescrizioneEstesa";
					colComboTipologiaOggetto.DataSource = Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.GetByCodOggetto(CodOggettoBus, true);
				}

				this.grdCategorieOggetti.Columns.Add(colComboTipologiaOggetto);
				// nascosto di default. questi campi sono aggiornati in automatico dalle query
				Telerik.WinControls.UI.GridViewTextBoxColumn colAziendaBus = new Telerik.WinControls.UI.GridViewTextBoxColumn("AziendaBusiness");
				colAziendaBus.IsVisible = false;
				this.grdCategorieOggetti.Columns.Add(colAziendaBus);

				Telerik.WinControls.UI.GridViewTextBoxColumn colCodOggetto = new Telerik.WinControls.UI.GridViewTextBoxColumn("CodOggetto");
				colCodOggetto.IsVisible = false;
				this.grdCategorieOggetti.Columns.Add(colCodOggetto);

				Telerik.WinControls.UI.GridViewTextBoxColumn colProgressivoTipo = new Telerik.WinControls.UI.GridViewTextBoxColumn("ProgressivoTipo");
				colProgressivoTipo.IsVisible = false;
				this.grdCategorieOggetti.Columns.Add(colProgressivoTipo);

				Telerik.WinControls.UI.GridViewTextBoxColumn colSerie = new Telerik.WinControls.UI.GridViewTextBoxColumn("Serie");
				if (rigaBus != null)
					colSerie.IsVisible = rigaBus.AmmetteSerie;
				this.grdCategorieOggetti.Columns.Add(colSerie);

				Telerik.WinControls.UI.GridViewTextBoxColumn colRegistro = new Telerik.WinControls.UI.GridViewTextBoxColumn("Registro");
				if (rigaBus != null)
					colRegistro.IsVisible = rigaBus.AmmetteRegistro;
				this.grdCategorieOggetti.Columns.Add(colRegistro);

				Telerik.WinControls.UI.GridViewCheckBoxColumn colArchAutomatica = new Telerik.WinControls.UI.GridViewCheckBoxColumn("ArchiviazioneAutomatica");
				colArchAutomatica.HeaderText = "Arch. Autom.";
				colArchAutomatica.Width = 150;
				if (rigaBus != null)
					colArchAutomatica.IsVisible = rigaBus.AmmetteArchAuto;
				this.grdCategorieOggetti.Columns.Add(colArchAutomatica);

				// Archiviazione Massiva
				Telerik.WinControls.UI.GridViewCheckBoxColumn colArchAutomaticaMassiva = new Telerik.WinControls.UI.GridViewCheckBoxColumn("ArchiviazioneAutomaticaMassiva");
				colArchAutomaticaMassiva.HeaderText = "Arch. Autom. Massiva";
				colArchAutomaticaMassiva.Width = 150;
				if (rigaBus != null)
					colArchAutomaticaMassiva.IsVisible = rigaBus.AmmetteArchAuto;
				this.grdCategorieOggetti.Columns.Add(colArchAutomaticaMassiva);

				Telerik.WinControls.UI.GridViewCheckBoxColumn colFascAutomatico = new Telerik.WinControls.UI.GridViewCheckBoxColumn("FascicoloAutomatico");
				colFascAutomatico.Width = 150;
				colFascAutomatico.HeaderText = "Fasc. Autom.";
				if (rigaBus != null)
					colFascAutomatico.IsVisible = rigaBus.AmmetteFascAuto;
				this.grdCategorieOggetti.Columns.Add(colFascAutomatico);

				Telerik.WinControls.UI.GridViewCheckBoxColumn colFascAutomaticoContabiilizzazione = new Telerik.WinControls.UI.GridViewCheckBoxColumn("FascicoliAutomaticiContabilizzazione");
				colFascAutomaticoContabiilizzazione.Width = 150;
				colFascAutomaticoContabiilizzazione.HeaderText = "Fasc. Autom. Contabilizzazione";
				if (rigaBus != null)
					colFascAutomaticoContabiilizzazione.IsVisible = rigaBus.AmmetteFascAuto && rigaBus.Codice.Trim().ToUpper() == "PRIMA_NOTA";
				this.grdCategorieOggetti.Columns.Add(colFascAutomaticoContabiilizzazione);

				Telerik.WinControls.UI.GridViewTextBoxColumn colFascAutomaticoWhere = new Telerik.WinControls.UI.GridViewTextBoxColumn("FiltroWhere");
				colFascAutomaticoWhere.HeaderText = " Where";
				if (rigaBus != null)
					colFascAutomaticoWhere.IsVisible = rigaBus.AmmetteFascAuto;
				this.grdCategorieOggetti.Columns.Add(colFascAutomaticoWhere);

				Telerik.WinControls.UI.GridViewComboBoxColumn colWFComboWF = new Telerik.WinControls.UI.GridViewComboBoxColumn("wmt_Codice");
				colWFComboWF.HeaderText = "Work Flow";
				colWFComboWF.Width = 150;
				colWFComboWF.FieldName = "wmt_Codice";
				colWFComboWF.ValueMember = "Codice";
				colWFComboWF.DisplayMember = "Descrizione";
				// The workflow lookup stores Codice in wmt_Codice; ValorizzaByRecordGriglia parses
				// it back to an int.
				colWFComboWF.DataSource = Lanveren.BusinessObject.GestoreFramework.clsWF_MTesta.GetAllCollectionWithBullValue();
				if (rigaBus != null)
					colWFComboWF.IsVisible = rigaBus.AmmetteFascAuto;
				this.grdCategorieOggetti.Columns.Add(colWFComboWF);

				Telerik.WinControls.UI.GridViewCheckBoxColumn colArchBarcode = new Telerik.WinControls.UI.GridViewCheckBoxColumn("ArchiviazioneConBarcode");
				colArchBarcode.Width = 150;
				colArchBarcode.HeaderText = "Arch. Barcode";
				if (rigaBus != null)
					colArchBarcode.IsVisible = rigaBus.AmmetteArchConBarcode;
				this.grdCategorieOggetti.Columns.Add(colArchBarcode);
				#endregion
			}

			//ottengo il data source delle griglie
			this.grdCategorieOggetti.DataSource = this.collLinkCategoria;


			//Carico griglia dei campi
			this.grdCampi.DataSource = null;
			// The fields grid is filled only when there are header rows; otherwise it stays
			// unbound after the reset just above.
			if (this.collLinkCategoria != null && this.collLinkCategoria.Count > 0)
			{
				//defaultreiferimenti a Identificativo e valore dell' item impostato nella griglia.
				this.LoadGrigliaCampi(this.grdCategorieOggetti.CurrentRow);
			}

			// Column widths are recomputed after binding, when the data is present.
			Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.ImpostaLarghezza(this.grdCategorieOggetti);
		}

		/// <summary>
		/// Binds the fields grid to the detail rows of the given header row and refreshes its two
		/// lookup columns, so that the field list offers only category fields not yet mapped for
		/// that header.
		/// </summary>
		private void LoadGrigliaCampi(Telerik.WinControls.UI.GridViewRowInfo gridViewRowInfoTestata)
		{
			this.IsModifiedCampi = false;

			// Null when the row is null or has no cells; in that case the fields grid is left as
			// it was.
			Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale RecordFiglio = this.ValorizzaByRecordGriglia(gridViewRowInfoTestata);
			if (RecordFiglio != null)
			{
				// Missing key values become 0 so the GetByTestata query and the field lookup
				// receive a number.
				if (!RecordFiglio.ProgressivoTipo.HasValue) RecordFiglio.ProgressivoTipo = 0;
				if (!RecordFiglio.CodCategoria.HasValue) RecordFiglio.CodCategoria = 0;
				// Detail rows are fetched by the full header key, including Serie, Registro and
				// FiltroWhere, so two headers that differ only by series get separate field
				// mappings.
				Lanveren.BusinessObject.GestoreFramework.CorpoAssociazioneCategoriaGestionale_Collection classeFiglio = Lanveren.BusinessObject.GestoreFramework.ClsCorpoAssociazioneCategoriaGestionale.GetByTestata(RecordFiglio.AziendaBusiness, RecordFiglio.CodOggetto, RecordFiglio.CodCategoria, RecordFiglio.ProgressivoTipo, RecordFiglio.Serie, RecordFiglio.Registro, RecordFiglio.FiltroWhere, true);

				// Columns are built only on the first call; later calls take the else branch and
				// only swap the lookup sources.
				if (this.grdCampi.Columns.Count == 0)
				{
					// Colonna nascosta BUSINESS
					this.grdCampi.DataSource = null;
					Telerik.WinControls.UI.GridViewTextBoxColumn colAziendaBus = new Telerik.WinControls.UI.GridViewTextBoxColumn("AziendaBusiness");
					colAziendaBus.IsVisible = false;
					this.grdCampi.Columns.Add(colAziendaBus);

					Telerik.WinControls.UI.GridViewTextBoxColumn colCodOggetto = new Telerik.WinControls.UI.GridViewTextBoxColumn("CodOggetto");
					colCodOggetto.IsVisible = false;
					this.grdCampi.Columns.Add(colCodOggetto);

					Telerik.WinControls.UI.GridViewTextBoxColumn colCodCategoria = new Telerik.WinControls.UI.GridViewTextBoxColumn("CodCategoria");
					colCodCategoria.IsVisible = false;
					this.grdCampi.Columns.Add(colCodCategoria);

					Telerik.WinControls.UI.GridViewTextBoxColumn colProgressivoTipo = new Telerik.WinControls.UI.GridViewTextBoxColumn("ProgressivoTipo");
					colProgressivoTipo.IsVisible = false;
					this.grdCampi.Columns.Add(colProgressivoTipo);

					Telerik.WinControls.UI.GridViewTextBoxColumn colSerie = new Telerik.WinControls.UI.GridViewTextBoxColumn("Serie");
					colSerie.IsVisible = false;
					this.grdCampi.Columns.Add(colSerie);

					Telerik.WinControls.UI.GridViewTextBoxColumn colRegistro = new Telerik.WinControls.UI.GridViewTextBoxColumn("Registro");
					colRegistro.IsVisible = false;
					this.grdCampi.Columns.Add(colRegistro);

					// Colonna con combo dei campi CATEGORIA
					Telerik.WinControls.UI.GridViewComboBoxColumn colCodiceCampoBed = new Telerik.WinControls.UI.GridViewComboBoxColumn("CodiceCampoBed");
					colCodiceCampoBed.HeaderText = "Campo Categoria";
					colCodiceCampoBed.FieldName = "CodiceCampoBed";
					colCodiceCampoBed.ValueMember = "NumCampo";
					colCodiceCampoBed.DisplayMember = "Descrizione";
					colCodiceCampoBed.AutoCompleteMode = AutoCompleteMode.Suggest;
					colCodiceCampoBed.MinWidth = 200;

					// Filtra la griglia, in modo da far vedere solo i campi ancora utilizzabili
					List<int> valoriDaEscludere = classeFiglio.Select(x => x.CodiceCampoBed.Value).ToList();

					// The category fields already used by detail rows are passed as exclusions;
					// for example, if the rows map fields 3 and 7, the list is [3, 7] and those
					// two are left out of the lookup.
					Lanveren.BusinessObject.GestoreFramework.CorpoCategoria_Collection
					collCategorieCampi = Lanveren.BusinessObject.GestoreFramework.CorpoCategoria
											.GetByCodiceAllAssociabili(RecordFiglio.CodCategoria, "Descrizione", valoriDaEscludere, false);

					colCodiceCampoBed.DataSource = collCategorieCampi;
					this.grdCampi.Columns.Add(colCodiceCampoBed);

					// Campo BUSINESS
					Lanveren.BusinessObject.GestoreFramework.ClsFiltro objFiltro = new Lanveren.BusinessObject.GestoreFramework.ClsFiltro();
					Telerik.WinControls.UI.GridViewComboBoxColumn colNomeCampoBus = new Telerik.WinControls.UI.GridViewComboBoxColumn("NomeCampoBus");
					colNomeCampoBus.HeaderText = "Campo Business";
					colNomeCampoBus.FieldName = "NomeCampoBus";
					colNomeCampoBus.ValueMember = "Codice";
					colNomeCampoBus.DisplayMember = "Codice";
					colNomeCampoBus.AutoCompleteMode = AutoCompleteMode.Suggest;
					colNomeCampoBus.MinWidth = 200;
					// The column list comes from the header's management table, so each header row
					// can offer different columns.
					colNomeCampoBus.DataSource = objFiltro.GetAllCololumns(RecordFiglio.AziendaBusiness, RecordFiglio.TabellaGestionale, true);

					this.grdCampi.Columns.Add(colNomeCampoBus);
				}
				else
				{
					// Filtra la griglia, in modo da far vedere solo i campi ancora utilizzabili
					List<int> valoriDaEscludere = classeFiglio.Select(x => x.CodiceCampoBed.Value).ToList();

					// Columns already exist, so they are fetched by name and only their DataSource
					// is replaced with lists for the new header.
					Telerik.WinControls.UI.GridViewComboBoxColumn colCodiceCampoBed = (Telerik.WinControls.UI.GridViewComboBoxColumn)this.grdCampi.Columns["CodiceCampoBed"];
					Lanveren.BusinessObject.GestoreFramework.CorpoCategoria_Collection
					collCategorieCampi = Lanveren.BusinessObject.GestoreFramework.CorpoCategoria
											.GetByCodiceAllAssociabili(RecordFiglio.CodCategoria, "Descrizione", valoriDaEscludere, false);
					colCodiceCampoBed.DataSource = collCategorieCampi;

					// Campo BUSINESS
					Lanveren.BusinessObject.GestoreFramework.ClsFiltro objFiltro = new Lanveren.BusinessObject.GestoreFramework.ClsFiltro();
					Telerik.WinControls.UI.GridViewComboBoxColumn colNomeCampoBus = (Telerik.WinControls.UI.GridViewComboBoxColumn)this.grdCampi.Columns["NomeCampoBus"];
					colNomeCampoBus.DataSource = objFiltro.GetAllCololumns(RecordFiglio.AziendaBusiness, RecordFiglio.TabellaGestionale, true);
					colCodiceCampoBed.DataSource = collCategorieCampi;
				}

				// Setting null before the new collection makes the grid rebind even when the new
				// source is the same kind of collection.
				this.grdCampi.DataSource = null;
				this.grdCampi.DataSource = classeFiglio;

				Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.ImpostaLarghezza(this.grdCampi);
			}
		}

		/// <summary>
		/// Fills a new header row with the object's default table and "*" for Serie and Registro,
		/// the same value ValorizzaByRecordGriglia uses when those cells are empty.
		/// </summary>
		private void grdCategorieOggetti_DefaultValuesNeeded(object sender, Telerik.WinControls.UI.GridViewRowEventArgs e)
		{
			try
			{
				if (this.cmbOggettiBusiness.SelectedValue == null)
					return;

				//controllo che ci siano associazione definite
				string CodOggettoBus = this.cmbOggettiBusiness.SelectedValue.ToString();

				Lanveren.BusinessObject.GestoreFramework.ClsBusOggetti rigaBus = this.coll_BusOggetti.Find(x => x.Codice == CodOggettoBus);
				// Rows of objects without a default table keep an empty table cell for the user to
				// fill.
				if (rigaBus != null && rigaBus.TabellaGestionale != string.Empty)
					e.Row.Cells["TabellaGestionale"].Value = rigaBus.TabellaGestionale;

				e.Row.Cells["Serie"].Value = "*";
				e.Row.Cells["Registro"].Value = "*";
			}
			catch
			{
			}
		}

		/// <summary>
		/// When the user leaves a header row after editing it, asks whether to keep the change: one
		/// answer saves the row and keeps the user on it if saving fails, the other reloads the
		/// grid and drops the edit.
		/// </summary>
		private void grdCategorieOggetti_RowValidating(object sender, Telerik.WinControls.UI.RowValidatingEventArgs e)
		{
			if (this.IsModified)
			{
				if (Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.show(Lanveren.BusinessObject.Utilities
					.Utility.enumErrore.ATTENTION_YOU_WANT_TO_CANCEL_EDIT, Lanveren.BusinessObject.Utilities
					.Utility.MessageBoxButtonsBF.YesNo) == Lanveren.BusinessObject.Utilities
					.Utility.DialogResultBF.OK)
				{
					// Setting Cancel when SalvaTabella returns false stops the row change, so
					// invalid data cannot be left behind unsaved.
					e.Cancel = !this.SalvaTabella(e.Row);
				}
				else
				{
					// The whole grid is reloaded from the database, which discards the unsaved
					// values along with the snapshot.
					try
					{
						//ricarico tutta la griglia
						this.LoadGridCategoria(true);
						//forzo il refresh della griglia
						this.grdCategorieOggetti.Refresh();
						this.IsModified = false;
						this.associazioneOriginale = null;
						// After the reload the cursor moves back one row, but only when the grid
						// has rows.
						if (this.grdCategorieOggetti.Rows.Count > 0)
							ClsWinFormGriglie.MoveCursorToPrevRow(grdCategorieOggetti);
						this.grdCategorieOggetti.CancelEdit();
					}
					catch
					{
					}
				}
			}
		}

		/// <summary>
		/// Each new current header row reloads the fields grid with that row's mappings.
		/// </summary>
		private void grdCategorieOggetti_CurrentRowChanged(object sender, Telerik.WinControls.UI.CurrentRowChangedEventArgs e)
		{
			//defaultreiferimenti a Identificativo e valore dell' item impostato nella griglia.
			LoadGrigliaCampi(e.CurrentRow);
		}

		/// <summary>
		/// Any finished cell edit marks the header grid as dirty; the value itself is checked only
		/// when the row is saved.
		/// </summary>
		private void grdCategorieOggetti_CellEndEdit(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
		{
			this.IsModified = true;
		}

		/// <summary>
		/// For rows already saved, blocks edits on the key columns and keeps a copy of the row as
		/// it was before the first edit.
		/// </summary>
		private void grdCategorieOggetti_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
		{
			if (!this.ValorizzaByRecordGriglia(this.grdCategorieOggetti.CurrentRow).IsNew)
			{
				// CodCategoria, Registro and Serie are part of the stored key, so on existing rows
				// they can only be set when the row is created.
				if (e.Column.Name == "CodCategoria" | e.Column.Name == "Registro" | e.Column.Name == "Serie")
					e.Cancel = true;

				// Only the first edit takes the copy; later edits of the same row must not
				// overwrite the original values that Update needs.
				if (this.associazioneOriginale == null)
				{
					this.associazioneOriginale = this.ValorizzaByRecordGriglia(this.grdCategorieOggetti.CurrentRow);
				}
			}
		}

		/// <summary>
		/// Marks the fields grid as dirty, which also enables the checks in ValidaRigaCampi.
		/// </summary>
		private void grdCampi_CellEndEdit(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
		{
			this.IsModifiedCampi = true;
		}

		/// <summary>
		/// Validates and saves a detail row when the user leaves it; exceptions are swallowed, so
		/// the row change is not blocked by them.
		/// </summary>
		private void grdCampi_RowValidating(object sender, Telerik.WinControls.UI.RowValidatingEventArgs e)
		{
			try
			{
				Lanveren.BusinessObject.GestoreFramework.ClsCorpoAssociazioneCategoriaGestionale riga = this.ValorizzaCampiByRecordGriglia(e.Row);
				// A row without a category field is not checked or saved here.
				if (riga.CodiceCampoBed != null && riga.NomeCampoBus != string.Empty)
				{
					// The error text is cleared first so that a message from an earlier failed
					// attempt is not left on the row.
					e.Row.ErrorText = string.Empty;
					e.Cancel = !this.ValidaRigaCampi(e.Row);
					if (e.Cancel)
					{
						if (Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.show(Lanveren.BusinessObject.Utilities.Utility.enumErrore.FIELDS_BACK_TO_CHANGE, Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.RetryCancel) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.Retry)
							this.GridCampiViewCancelEdit();  // annullo tutte le modifiche
					}
					else
					{
						// IsModifiedCampi stays true when saving fails, so closing the form still
						// warns about unsaved changes.
						if (this.SalvaCampi(e.Row))
							this.IsModifiedCampi = false;
					}
				}
			}
			catch
			{ }
		}

		#endregion"*** EVENTS ***"

		#region"*** METODI ***"

		/// <summary>
		/// Cancels editing in the header grid, clears the row error and, when the current row is
		/// the new row, drops that row; it then clears the dirty flag.
		/// </summary>
		private void GridViewCancelEdit()
		{
			this.grdCategorieOggetti.CancelEdit();

			if (this.grdCategorieOggetti.CurrentRow != null)
				this.grdCategorieOggetti.CurrentRow.ErrorText = string.Empty;

			// se l'if seguente non c'era cancella la riga che stasi inserendo -- per la griglia delle categorie
			if (this.grdCategorieOggetti.MasterView.TableAddNewRow.IsCurrent)
			{
				this.grdCategorieOggetti.MasterView.TableAddNewRow.CancelAddNewRow();
			}
			this.IsModified = false;
		}

		/// <summary>
		/// Cancels editing in the fields grid the same way, dropping an unsaved new row and
		/// clearing IsModifiedCampi.
		/// </summary>
		private void GridCampiViewCancelEdit()
		{
			this.grdCampi.CancelEdit();
			if (this.grdCampi.CurrentRow != null)
				this.grdCampi.CurrentRow.ErrorText = string.Empty;

			// se l'if seguente non c'era cancella la riga che stasi inserendo -- per la griglia dei campi
			if (this.grdCampi.MasterView.TableAddNewRow.IsCurrent)
			{
				this.grdCampi.MasterView.TableAddNewRow.CancelAddNewRow();
			}
			this.IsModifiedCampi = false;
		}

		/// <summary>
		/// Returns true without any check when the fields grid has no pending edits; otherwise
		/// rejects a category field already used by another row and then applies the row's own
		/// ValidaDati.
		/// </summary>
		private bool ValidaRigaCampi(Telerik.WinControls.UI.GridViewRowInfo Row)
		{
			bool valido = true;
			try
			{
				if (this.IsModifiedCampi)
				{
					// Campo CODICECAMPO
					Lanveren.BusinessObject.GestoreFramework.ClsCorpoAssociazioneCategoriaGestionale riga = this.ValorizzaCampiByRecordGriglia(Row);
					// Compares by string with every other row; for example, if row 0 holds field 5
					// and the edited row 2 also picks 5, an error is shown and false returned.
					for (int i = 0; i <= this.grdCampi.Rows.Count - 1; i++)
					{
						// se non eiste codice o il codice esiste già 
						if (i != Row.Index)
						{
							if (riga.CodiceCampoBed.ToString() == this.grdCampi.MasterView.Rows[i].Cells["CodiceCampoBed"].Value.ToString())
							{
								Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERROR_FIELD_ALREADY_ASSOCIATED);
								return false;
							}
						}
					}

					string sMsg = "";
					riga.senderPerGestore = this;
					// ValidaDati receives the form as sender and a message buffer; its result is
					// the result of the whole check.
					valido = riga.ValidaDati(true, ref sMsg);
				}
			}
			catch (Exception)
			{
				// Any exception, such as a null cell value in another row, makes the row invalid.
				valido = false;
			}
			return valido;
		}

		/// <summary>
		/// Save button: commits pending validation, then saves the current row of whichever grid
		/// has focus.
		/// </summary>
		private void Salva()
		{
			try
			{
				//** fondamentale per far eseguire le query di validazione della griglia
				this.Validate();

				// The active control decides the target; any other focused control falls to the
				// header grid.
				if (this.ActiveControl.Name == this.grdCampi.Name)
				{
					this.grdCampi.EndEdit();
					this.SalvaCampi(this.grdCampi.CurrentRow);
				}
				else
				{
					this.grdCategorieOggetti.EndEdit();
					this.SalvaTabella(this.grdCategorieOggetti.CurrentRow);
				}
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
			}
		}

		/// <summary>
		/// Salvataggio delle modifiche effettuate sulla griglia
		/// </summary>
		/// <remarks></remarks>
		private bool SalvaTabella(Telerik.WinControls.UI.GridViewRowInfo riga)
		{
			try
			{
				//ricavo il valore della riga della griglia
				if (riga != null)
				{
					// The row is turned into a header object; IsNew was set by
					// ValorizzaByRecordGriglia when the row had no company value.
					Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale classe = this.ValorizzaByRecordGriglia(riga);
					//controllo se è nuova o meno
					if (classe.IsNew)
					{
						if (classe.ValidaDati())
						{
							int newIndice = -1;
							// A new header gets the next free ProgressivoTipo for its company and
							// object; if none can be computed, a database error is shown and
							// nothing is inserted.
							if (Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.TrovaNextProgressivo(classe.AziendaBusiness, classe.CodOggetto, out newIndice))
							{
								classe.ProgressivoTipo = newIndice;
							}
							else
							{
								Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.DB_ERROR);
								return false;
							}

							// Inserted only after the progressive is assigned, so the stored key
							// is complete.
							classe.Insert();
							this.IsModified = false;
							this.associazioneOriginale = null;
							//imposto subito la chiave della colonna, così si può creare la griglia figlio
							riga.Cells["AziendaBusiness"].Value = classe.AziendaBusiness;
							riga.Cells["ProgressivoTipo"].Value = classe.ProgressivoTipo;
						}
						else
						{
							return false;
						}
					}
					else
					{
						//controllo validità dati
						if (classe.ValidaDati())
						{
							// Update gets the copy taken in CellBeginEdit, then clears it; if no
							// cell began editing the copy is null.
							classe.Update(this.associazioneOriginale);
							this.associazioneOriginale = null;
							this.IsModified = false;
						}
						else
						{
							return false;
						}
					}
				}
				// A null row counts as saved.
				return true;
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_SAVING_SELECTED_LINKS_LIST, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ex.ToString());
			}

			return false;
		}

		/// <summary>
		/// Salvataggio delle modifiche effettuate sulla griglia
		/// </summary>
		/// <remarks></remarks>
		private bool SalvaCampi(Telerik.WinControls.UI.GridViewRowInfo riga)
		{
			string log = "";
			try
			{
				//ricavo il valore della riga della griglia
				if (riga != null)
				{
					// The detail object fills missing key parts from the current header row, so
					// saving needs that row to be current.
					Lanveren.BusinessObject.GestoreFramework.ClsCorpoAssociazioneCategoriaGestionale classeFiglio = this.ValorizzaCampiByRecordGriglia(riga);
					//controllo se è nuova o meno
					classeFiglio.senderPerGestore = this;
					if (classeFiglio.IsNew)
					{
						//controllo validità dati
						if (classeFiglio.ValidaDati(true, ref log))
						{
							classeFiglio.Insert();
						}
						else
						{
							return false;
						}
					}
					else
					{
						//controllo validità dati
						if (classeFiglio.ValidaDati(true, ref log))
						{
							classeFiglio.Update();
						}
						else
						{
							return false;
						}
					}
				}
				// A null row counts as saved, as in SalvaTabella.
				return true;
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
				return false;
			}
		}

		/// <summary>
		/// Cancellazione righe griglia tabelle
		/// </summary>
		/// <remarks></remarks>
		private void EliminaRigheTabella()
		{
			try
			{
				// Deletes every selected header row after one confirmation, then reloads the grid
				// while keeping the current columns.
				Telerik.WinControls.UI.GridViewSelectedRowsCollection righeSelezionate = this.grdCategorieOggetti.SelectedRows;

				int numRighe = righeSelezionate.Count;

				string sMessaggio = "Sei sicuro di voler eliminare le " + numRighe.ToString() + " righe selezionate? ";
				// With no rows selected the condition stops before the dialog, so nothing is asked
				// or deleted.
				if (numRighe > 0 && Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.showOptionOKCancel(Lanveren.BusinessObject.Utilities.Utility.enumErrore.QUERY_NO_REVERSE, sMessaggio) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.OK)
				{
					//ciclo su tutte le righe
					foreach (Telerik.WinControls.UI.GridViewRowInfo gridViewRowInfo in righeSelezionate)
					{
						// Each row is turned into an object and deleted on its own; rows for which
						// ValorizzaByRecordGriglia returns null are skipped.
						Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale classe = this.ValorizzaByRecordGriglia(gridViewRowInfo);
						if (classe != null)
							classe.Delete();
					}

					//ricarico tutta la griglia
					this.LoadGridCategoria(false);
				}
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString());
			}
		}

		/// <summary>
		/// Cancellazione righe griglia campi
		/// </summary>
		/// <remarks></remarks>
		private void EliminaRigheCampi()
		{
			try
			{
				// Deletes the selected detail rows after confirmation, then reloads the fields
				// grid for the current header row.
				Telerik.WinControls.UI.GridViewSelectedRowsCollection righeSelezionate = this.grdCampi.SelectedRows;

				int numRighe = righeSelezionate.Count;

				string sMessaggio = "Sei sicuro di voler eliminare le " + numRighe.ToString() + " righe campi selezionate? ";
				if (numRighe > 0 && Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.showOptionOKCancel(Lanveren.BusinessObject.Utilities.Utility.enumErrore.QUERY_NO_REVERSE, sMessaggio) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.OK)
				{
					//ciclo su tutte le righe
					foreach (Telerik.WinControls.UI.GridViewRowInfo gridViewRowInfo in righeSelezionate)
					{
						// ValorizzaCampiByRecordGriglia never returns null, so the null test here
						// does not filter any row.
						Lanveren.BusinessObject.GestoreFramework.ClsCorpoAssociazioneCategoriaGestionale classe = this.ValorizzaCampiByRecordGriglia(gridViewRowInfo);
						if (classe != null)
							classe.Delete();
					}

					//defaultreiferimenti a Identificativo e valore dell' item impostato nella griglia.
					this.LoadGrigliaCampi(this.grdCategorieOggetti.CurrentRow);
				}
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString());
			}
		}

		/// <summary>
		/// Valorizza la classe ClsTab con i riferimenti della riga passata
		/// </summary>
		private Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale ValorizzaByRecordGriglia(Telerik.WinControls.UI.GridViewRowInfo riga)
		{
			// Builds a header object from a grid row: every property starts from a default and is
			// overwritten only by non-null cells; a missing company marks the object as new.
			Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale classe = new Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale(this);
			try
			{
				// Both checks return null, which the callers treat as "no row".
				if (riga == null)
					return null;

				//impostazioni di default
				if (riga.Cells.Count == 0)
					return null;

				// Defaults apply to cells left null, e.g. Serie and Registro become "*" and
				// CodCategoria becomes 0.
				classe.AziendaBusiness = string.Empty;
				classe.CodOggetto = string.Empty;
				classe.ArchiviazioneAutomatica = false;
				classe.Registro = "*";
				classe.Serie = "*";
				classe.ArchiviazioneConBarcode = false;
				classe.CodCategoria = 0;
				classe.FascicoloAutomatico = false;
				classe.TabellaGestionale = string.Empty;
				classe.ProgressivoTipo = 0;
				classe.TipologiaOggetto = string.Empty;
				classe.wmt_Codice = null;
				classe.FiltroWhere = string.Empty;
				classe.FascicoliAutomaticiContabilizzazione = false;
				classe.ArchiviazioneAutomaticaMassiva = false;

				// Impostazioni divere se il record è new
				if (riga.Cells["AziendaBusiness"].Value != null)
					classe.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();
				else
				{
					// No company in the row means the row was never saved; the company comes from
					// the combo and IsNew is set.
					classe.AziendaBusiness = this.cmbAziendeBusiness.SelectedValue.ToString();
					classe.IsNew = true;
				}

				if (riga.Cells["CodOggetto"].Value != null)
					classe.CodOggetto = riga.Cells["CodOggetto"].Value.ToString();
				else
				{
					// The object code is also written back into the cell, so later reads of the
					// same row find it.
					classe.CodOggetto = this.cmbOggettiBusiness.SelectedValue.ToString();
					riga.Cells["CodOggetto"].Value = classe.CodOggetto;
				}

				if (riga.Cells["ArchiviazioneAutomatica"].Value != null)
					classe.ArchiviazioneAutomatica = Convert.ToBoolean(riga.Cells["ArchiviazioneAutomatica"].Value);

				if (riga.Cells["ArchiviazioneAutomaticaMassiva"].Value != null)
					classe.ArchiviazioneAutomaticaMassiva = Convert.ToBoolean(riga.Cells["ArchiviazioneAutomaticaMassiva"].Value);

				if (riga.Cells["Registro"].Value != null)
					classe.Registro = riga.Cells["Registro"].Value.ToString();

				if (riga.Cells["Serie"].Value != null)
					classe.Serie = riga.Cells["Serie"].Value.ToString();

				if (riga.Cells["ArchiviazioneConBarcode"].Value != null)
					classe.ArchiviazioneConBarcode = Convert.ToBoolean(riga.Cells["ArchiviazioneConBarcode"].Value);

				if (riga.Cells["CodCategoria"].Value != null)
					classe.CodCategoria = Convert.ToInt32(riga.Cells["CodCategoria"].Value);

				if (riga.Cells["FiltroWhere"].Value != null)
					classe.FiltroWhere = riga.Cells["FiltroWhere"].Value.ToString();


				if (riga.Cells["wmt_Codice"].Value != null)
				{
					int intRTrovato;
					// A non-numeric workflow value leaves wmt_Codice null.
					if (int.TryParse(riga.Cells["wmt_Codice"].Value.ToString(), out intRTrovato))
						classe.wmt_Codice = intRTrovato;
				}

				if (riga.Cells["FascicoloAutomatico"].Value != null)
					classe.FascicoloAutomatico = Convert.ToBoolean(riga.Cells["FascicoloAutomatico"].Value);

				if (riga.Cells["FascicoliAutomaticiContabilizzazione"].Value != null)
					classe.FascicoliAutomaticiContabilizzazione = Convert.ToBoolean(riga.Cells["FascicoliAutomaticiContabilizzazione"].Value);


				if (riga.Cells["TabellaGestionale"].Value != null)
					classe.TabellaGestionale = riga.Cells["TabellaGestionale"].Value.ToString();
				else
				{
					//ottengo la tabella gestionale di default dell eoggetto
					Lanveren.BusinessObject.GestoreFramework.ClsBusOggetti objBusOggetti = Lanveren.BusinessObject.GestoreFramework.ClsBusOggetti.GetByPK(classe.CodOggetto);
					// With no table in the row, the object's default table is read through
					// GetByPK.
					classe.TabellaGestionale = objBusOggetti.TabellaGestionale;
				}

				if (riga.Cells["ProgressivoTipo"].Value != null)
					classe.ProgressivoTipo = Convert.ToInt32(riga.Cells["ProgressivoTipo"].Value);

				if (riga.Cells["TipologiaOggetto"].Value != null)
					classe.TipologiaOggetto = riga.Cells["TipologiaOggetto"].Value.ToString();

				return classe;
			}
			catch
			{
				// On an exception the object is returned with whatever properties were set before
				// the failure.
				return classe;
			}
		}

		private Lanveren.BusinessObject.GestoreFramework.ClsCorpoAssociazioneCategoriaGestionale ValorizzaCampiByRecordGriglia(Telerik.WinControls.UI.GridViewRowInfo riga)
		{
			// Builds a detail object from a fields-grid row; key parts missing from the row are
			// taken from the combos or from the current header row.
			Lanveren.BusinessObject.GestoreFramework.ClsCorpoAssociazioneCategoriaGestionale classeFiglio = new Lanveren.BusinessObject.GestoreFramework.ClsCorpoAssociazioneCategoriaGestionale();
			try
			{
				// A null row yields an empty object instead of null.
				if (riga == null)
					return classeFiglio;

				//******* valorizzo i dati della riga di dettaglio
				// Campo AziendaBUS
				classeFiglio.AziendaBusiness = string.Empty;
				if (riga.Cells["AziendaBusiness"] != null && riga.Cells["AziendaBusiness"].Value != null)
					classeFiglio.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();
				else
				{
					// A missing company or object code marks the detail as new, taking the value
					// from the combo.
					classeFiglio.AziendaBusiness = this.cmbAziendeBusiness.SelectedValue.ToString();
					classeFiglio.IsNew = true;
				}
				// Campo CodOggetto
				classeFiglio.CodOggetto = string.Empty;
				if (riga.Cells["CodOggetto"] != null && riga.Cells["CodOggetto"].Value != null)
					classeFiglio.CodOggetto = riga.Cells["CodOggetto"].Value.ToString();
				else
				{
					classeFiglio.CodOggetto = this.cmbOggettiBusiness.SelectedValue.ToString();
					classeFiglio.IsNew = true;
				}

				// Campo CODICECAMPO
				classeFiglio.CodiceCampoBed = null;
				// The cell value is converted through its string form, so a non-numeric value
				// throws and the catch returns a partly filled object.
				if (riga.Cells["CodiceCampoBed"].Value != null)
					classeFiglio.CodiceCampoBed = Convert.ToInt32(riga.Cells["CodiceCampoBed"].Value.ToString());

				// Campo NOMECAMPO
				classeFiglio.NomeCampoBus = null;
				if (riga.Cells["NomeCampoBus"].Value != null)
					classeFiglio.NomeCampoBus = riga.Cells["NomeCampoBus"].Value.ToString();

				// Campo CodCategoria
				classeFiglio.CodCategoria = null;
				if (riga.Cells["CodCategoria"] != null && riga.Cells["CodCategoria"].Value != null)
					classeFiglio.CodCategoria = Convert.ToInt32(riga.Cells["CodCategoria"].Value.ToString());
				else
				{
					int intRTrovato;
					// The category falls back to the current header row when the detail row has
					// none.
					if (int.TryParse(this.grdCategorieOggetti.CurrentRow.Cells["CodCategoria"].Value.ToString(), out intRTrovato))
						classeFiglio.CodCategoria = intRTrovato;
				}

				// Campo ProgressivoTipo
				classeFiglio.ProgressivoTipo = null;
				if (riga.Cells["ProgressivoTipo"] != null && riga.Cells["ProgressivoTipo"].Value != null)
					classeFiglio.ProgressivoTipo = Convert.ToInt32(riga.Cells["ProgressivoTipo"].Value);
				else
					classeFiglio.ProgressivoTipo = Convert.ToInt32(this.grdCategorieOggetti.CurrentRow.Cells["ProgressivoTipo"].Value);

				// Campo Registro
				classeFiglio.Registro = "*";
				if (riga.Cells["Registro"] != null && riga.Cells["Registro"].Value != null)
					classeFiglio.Registro = riga.Cells["Registro"].Value.ToString();
				else
					classeFiglio.Registro = this.grdCategorieOggetti.CurrentRow.Cells["Registro"].Value.ToString();

				// Campo Serie
				classeFiglio.Serie = "*";
				if (riga.Cells["Serie"] != null && riga.Cells["Serie"].Value != null)
					classeFiglio.Serie = riga.Cells["Serie"].Value.ToString();
				else
					classeFiglio.Serie = this.grdCategorieOggetti.CurrentRow.Cells["Serie"].Value.ToString();

				// FiltroWhere starts as a single space, not an empty string, before the row or
				// header value overwrites it.
				classeFiglio.FiltroWhere = " ";
				if (riga.Cells["FiltroWhere"] != null && riga.Cells["FiltroWhere"].Value != null)
					classeFiglio.FiltroWhere = riga.Cells["FiltroWhere"].Value.ToString();
				else
					classeFiglio.FiltroWhere = this.grdCategorieOggetti.CurrentRow.Cells["FiltroWhere"].Value.ToString();

				return classeFiglio;
			}
			catch
			{
				return classeFiglio;
			}
		}

		#endregion"*** METODI ***"

		/// <summary>
		/// Copies the selected association of the current object to another company.
		/// </summary>
		private void radbtnDuplicaAssociazCategorieOggetti_Click(object sender, EventArgs e)
		{
			DuplicaAssocCategOgg();
		}

		/// <summary>
		/// Checks only the selected header row.
		/// </summary>
		private void radControllaCorrettezzaRigaAssoc_Click(object sender, EventArgs e)
		{
			CheckCorrettezzaManuale(false);
		}

		/// <summary>
		/// Checks all headers of the current company and object.
		/// </summary>
		private void radControllaCorrettezzaTutteLeAssociazioni_Click(object sender, EventArgs e)
		{
			CheckCorrettezzaManuale(true);
		}

		/// <summary>
		/// Copies all associations of the current object to another company.
		/// </summary>
		private void radDuplicaAssociazioniOggettiTraAziende_Click(object sender, EventArgs e)
		{
			DuplicaAssocOggettoAziende();
		}

		/// <summary>
		/// Copies the associations of all objects to another company.
		/// </summary>
		private void radbtnDuplicaImpostazTuttiOggettiTraAziende_Click(object sender, EventArgs e)
		{
			DuplicaTutteImpostazioniTraAziende();
		}

		private void btnEliminaRiga_Click(object sender, EventArgs e)
		{
			try
			{
				// Deletes from the fields grid when it has focus, otherwise from the header grid.
				if (this.ActiveControl.Name == this.grdCampi.Name)
					this.EliminaRigheCampi();
				else
					this.EliminaRigheTabella();
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
			}
		}

		private void btnSalva_Click(object sender, EventArgs e)
		{
			this.Salva();
		}

		/// <summary>
		/// New rows sit at the bottom of both grids, so moving to the last row and editing its
		/// first visible cell starts a new row in the focused grid.
		/// </summary>
		private void btnNuovaRiga_Click(object sender, EventArgs e)
		{
			try
			{
				if (this.ActiveControl.Name == this.grdCampi.Name)
				{
					ClsWinFormGriglie.MoveCursorToLastRow(this.grdCampi);
					// The named cell is used because the first columns of the fields grid are
					// hidden key columns.
					this.grdCampi.CurrentRow.Cells["CodiceCampoBed"].BeginEdit();
				}
				else
				{
					ClsWinFormGriglie.MoveCursorToLastRow(this.grdCategorieOggetti);
					// Index 0 is the category column, the first one added to the header grid.
					this.grdCategorieOggetti.CurrentRow.Cells[0].BeginEdit();
				}
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
			}
		}

		private void btnChiudi_Click(object sender, EventArgs e)
		{
			// Either dirty flag triggers the question; answering No keeps the form open with its
			// edits.
			if (this.IsModifiedCampi || this.IsModified)
			{
				//c'è una mascherina aperta. vuoi uscire.
				if (Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.show(Lanveren.BusinessObject.Utilities.Utility.enumErrore.FILE_READ_ONLY_YOU_STILL_HAVE_OPEN_SCREENS, Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.No)
					return;
			}
			this.Close();
		}

		// ================================================================================
		private bool DuplicaAssocCategOgg()
		{
			// Duplicates the selected header row and its key to a company chosen in a dialog;
			// returns true when the dialog is cancelled or the copy ran, false only on an
			// exception.
			try
			{
				// trasferisco le associazioni categorie-oggetti da un' azienda ad un' altra
				if (this.cmbAziendeBusiness.Text.Trim().Equals(string.Empty))
				{
					//non esiste l' azienda selezioanta
					Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERROR_NO_BUSINESS_LINK);
				}
				else
				{
					Frm_Seleziona Maschera = new Frm_Seleziona();
					Maschera.SetProvenienza(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaFormSeleziona.btn_NuovoPerConfigCateg);
					string AziendaDestinazione = string.Empty;
					// Defaults used when the grid is empty: category 0, progressive -1 and "*" for
					// series and register.
					int CodCatPartenza = 0;
					int ProgressivoTipoPartenza = -1;
					string TabGestPartenza = string.Empty;
					string SeriePartenza = "*";
					string RegistroPartenza = "*";
					int? CodOggettoPartenza = null;

					// With rows present, values come from the first selected row; the table cell
					// is converted directly.
					if (this.grdCategorieOggetti.Rows.Count > 0)
					{
						CodCatPartenza = Convert.ToInt32(this.grdCategorieOggetti.SelectedRows[0].Cells["CodCategoria"].Value);
						ProgressivoTipoPartenza = Convert.ToInt32(this.grdCategorieOggetti.SelectedRows[0].Cells["ProgressivoTipo"].Value);
						TabGestPartenza = this.grdCategorieOggetti.SelectedRows[0].Cells["TabellaGestionale"].Value.ToString();
						if (this.grdCategorieOggetti.SelectedRows[0].Cells["Registro"].Value != null)
							RegistroPartenza = this.grdCategorieOggetti.SelectedRows[0].Cells["Registro"].Value.ToString();
						if (this.grdCategorieOggetti.SelectedRows[0].Cells["Serie"].Value != null)
							SeriePartenza = this.grdCategorieOggetti.SelectedRows[0].Cells["Serie"].Value.ToString();
					}
					Maschera.codiceOggetto = this.cmbOggettiBusiness.SelectedValue.ToString();
					// The global company is saved so it can be restored on every path that
					// follows.
					string aziendaBusinessOriginale = Lanveren.BusinessObject.GestoreFramework.ClsFramework.AziendaBusiness;

					if (Maschera.codiceOggetto == "PRIMA_NOTA")
					{
						// For "PRIMA_NOTA" the global company is switched to the one in the combo
						// while the dialog is open.
						Lanveren.BusinessObject.GestoreFramework.ClsFramework.AziendaBusiness = this.cmbAziendeBusiness.SelectedValue.ToString();
					}

					Maschera.ShowDialog();

					AziendaDestinazione = Maschera.itemSelezionato;
					string PreparaSerieDest = Maschera.serie;
					string PreparaRegistroDest = Maschera.registro;

					// controllo sss qualcosa non e' andata o se è stata premuta l' opzione RETURN perche
					// non si voleva effettuare nessuna operazione
					if (PreparaSerieDest == string.Empty && PreparaRegistroDest == string.Empty && AziendaDestinazione == string.Empty)
					{
						// An empty series, register and destination together mean the dialog was
						// left without a choice, so the global company is restored and nothing is
						// copied.
						Lanveren.BusinessObject.GestoreFramework.ClsFramework.AziendaBusiness = aziendaBusinessOriginale;
						Maschera.Dispose();
						return true;
					}

					// controllo che ci sia almeno qualcosa da duplicare e procedo
					if (AziendaDestinazione != null)
					{
						// The copy runs only when the dialog set bProcedi.
						if (Maschera.bProcedi)
						{
							// The result message starts as the success text and gets an error
							// suffix when the copy fails; on success the grid is reloaded.
							string messaggioRisultato = "Duplicazione terminata.";
							//non aggiungo una particolare medatazione, quindi metto null
							if (!Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.DuplicaAssociazioneCategorieOggetto(CodCatPartenza, this.cmbAziendeBusiness.SelectedValue.ToString(), this.cmbOggettiBusiness.SelectedValue.ToString(), SeriePartenza, RegistroPartenza, AziendaDestinazione, ProgressivoTipoPartenza, TabGestPartenza, PreparaSerieDest, PreparaRegistroDest, " ", CodOggettoPartenza))
							{
								messaggioRisultato += " con errore. Duplicazione non effettuata";
							}
							else
							{
								this.LoadGridCategoria(false);
							}

							//faccio vedere il risultato
							Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(messaggioRisultato, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
						}
					}
					// Restores the global company changed for "PRIMA_NOTA" and releases the
					// dialog.
					Lanveren.BusinessObject.GestoreFramework.ClsFramework.AziendaBusiness = aziendaBusinessOriginale;
					Maschera.Dispose();
				}
				return true;
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
				return false;
			}
		}

		/// <summary>
		/// Copies every association of the current object from the selected company to a company
		/// picked in the dialog, after a confirmation that cannot be undone.
		/// </summary>
		private void DuplicaAssocOggettoAziende()
		{
			try
			{
				if (this.cmbAziendeBusiness.Text.Trim().Equals(string.Empty))
				{
					//non esiste l' azienda selezioanta
					Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERROR_NO_BUSINESS_LINK);
				}
				else
				{
					string aziendaBusinessOriginale = Lanveren.BusinessObject.GestoreFramework.ClsFramework.AziendaBusiness;

					// Unlike DuplicaAssocCategOgg, this always switches the global company to the
					// combo value while the dialog is open.
					Lanveren.BusinessObject.GestoreFramework.ClsFramework.AziendaBusiness = this.cmbAziendeBusiness.SelectedValue.ToString();

					Frm_Seleziona Maschera = new Frm_Seleziona();
					Maschera.SetProvenienza(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaFormSeleziona.btn_PropagaNuovaImpostOggett);
					string aziendaDaCopiare = this.cmbAziendeBusiness.SelectedValue.ToString();
					Maschera.itemPartenza = aziendaDaCopiare;
					string AziendaDestinazione = string.Empty;

					Maschera.ShowDialog();
					AziendaDestinazione = Maschera.itemSelezionato;

					// controllo sss qualcosa non e' andata o se è stata premuta l' opzione RETURN perche
					// non si voleva effettuare nessuna operazione
					if (AziendaDestinazione == null)
					{
						// A null destination means no choice: the global company is restored and
						// the method returns.
						Lanveren.BusinessObject.GestoreFramework.ClsFramework.AziendaBusiness = aziendaBusinessOriginale;
						Maschera.Dispose();
						return;
					}
					// An empty destination skips the copy but still restores the global company.
					if (AziendaDestinazione != string.Empty)
					{
						// The confirmation text is built from the object's display text in the
						// combo.
						string messaggioOperazioneOggetto = Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.TRANSFER_OF_ASSOCIATIONS_OBJECT, this.cmbOggettiBusiness.SelectedItem.Text);
						if (Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.showOptionOKCancel(Lanveren.BusinessObject.Utilities.Utility.enumErrore.QUERY_NO_REVERSE, messaggioOperazioneOggetto) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.OK)
						{
							//così faccio il reset del parametro cosa che nel metodo non viene fatta
							Maschera.itemPartenza = aziendaDaCopiare;
							// The result is shown either as an error or as an information message.
							if (!Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.DuplicaAssociazioniOggettoAziende(aziendaDaCopiare, AziendaDestinazione, this.cmbOggettiBusiness.SelectedValue.ToString()))
							{
								Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_TRANSFERRING_ASSOCIATIONS, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
							}
							else
							{
								Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.OK_TRANSFERRING_ASSOCIATIONS, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
							}
						}
					}
					Lanveren.BusinessObject.GestoreFramework.ClsFramework.AziendaBusiness = aziendaBusinessOriginale;
					Maschera.Dispose();
				}
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
			}
		}

		/// <summary>
		/// Copies the associations of all objects from the selected company to a company picked in
		/// the dialog; it leaves the global company unchanged.
		/// </summary>
		private bool DuplicaTutteImpostazioniTraAziende()
		{
			try
			{
				if (this.cmbAziendeBusiness.Text.Equals(string.Empty))
				{
					//non esiste l' azienda selezioanta
					Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERROR_NO_BUSINESS_LINK, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
				}
				else
				{
					Frm_Seleziona Maschera = new Frm_Seleziona();
					Maschera.SetProvenienza(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaFormSeleziona.btn_PropagaNuovaImpostOggett);
					// The source company is passed to the dialog as its starting item.
					string aziendaDaCopiare = this.cmbAziendeBusiness.SelectedValue.ToString();
					Maschera.itemPartenza = aziendaDaCopiare;
					string AziendaDestinazione = string.Empty;

					Maschera.ShowDialog();
					AziendaDestinazione = Maschera.itemSelezionato;

					// controllo sss qualcosa non e' andata o se è stata premuta l' opzione RETURN perche
					// non si voleva effettuare nessuna operazione
					if (AziendaDestinazione == null)
					{
						// A null destination counts as a cancel and returns true.
						Maschera.Dispose();
						return true;
					}
					if (AziendaDestinazione != string.Empty)
					{
						// The confirmation text names the object selected in the combo, although
						// the copy below is not limited to that object.
						string messaggioOperazioneOggetto = Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.TRANSFER_OF_ASSOCIATIONS_OBJECT, this.cmbOggettiBusiness.SelectedItem.Text);
						if (Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.showOptionOKCancel(Lanveren.BusinessObject.Utilities.Utility.enumErrore.QUERY_NO_REVERSE, messaggioOperazioneOggetto) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.OK)
						{
							// Only source and destination companies are passed, so the copy covers
							// every object.
							if (!Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.DuplicaAssociazioneTraAziende(aziendaDaCopiare, AziendaDestinazione))
							{
								Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_TRANSFERRING_ASSOCIATIONS, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
							}
							else
							{
								Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.OK_TRANSFERRING_ASSOCIATIONS, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
							}
						}
					}
					Maschera.Dispose();
					return true;
				}
				// Reached only when the company combo text is empty.
				return false;
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
				return false;
			}
		}

		/// <summary>
		/// Runs the check, then shows the result: a success message when it passed, or an offer to
		/// open the log when it flagged problems.
		/// </summary>
		private bool CheckCorrettezzaManuale(bool bControlloGenerale)
		{
			try
			{
				bool bEccezioniGenerali;
				bool bLogCreato = this.CheckCorrettezzaAssociazione(bControlloGenerale, out bEccezioniGenerali);
				// Errors are offered only when the check returned false with flagged exceptions;
				// a true result shows the success message. Choosing Retry opens the log file
				// in a viewer.
				if (!bLogCreato && bEccezioniGenerali)
				{
					Lanveren.BusinessObject.Utilities.Utility.DialogResultBF dr;
					// The single-row variant fills the message with the selected row's category
					// and object codes.
					if (bControlloGenerale)
						dr = Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.show(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_LOG_EXCEPTION, Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.RetryCancel);
					else
						dr = Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.showOptionSiNo(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_LOG_EXCEPTION_SO_HEADER, this.grdCategorieOggetti.SelectedRows[0].Cells["CodCategoria"].Value.ToString(), this.grdCategorieOggetti.SelectedRows[0].Cells["CodOggetto"].Value.ToString());
					if (dr == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.Retry)
					{
						// The log opens in a separate, non-modal viewer that receives this form.
						frm_VisualizzaFile VisLog = new frm_VisualizzaFile(Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GetLogFilePath());
						VisLog.SetText(this);
						VisLog.Show();
						VisLog.Select();
					}
				}
				else if (bLogCreato)
				{
					// The success message also names the row's category and object in the
					// single-row variant.
					if (bControlloGenerale)
						Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.CHECK_CORRECTNESS_ASSOCIATIONS_OK, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
					else
						Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.CHECK_CORRECTNESS_ASSOCIATIONS_OK_SO_HEADER, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, this.grdCategorieOggetti.SelectedRows[0].Cells["CodCategoria"].Value.ToString(), this.grdCategorieOggetti.SelectedRows[0].Cells["CodOggetto"].Value.ToString());

				}
				return true;
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
				return false;
			}
		}

		/// <summary>
		/// Writes a check report to the log file and returns true when no header or detail row
		/// failed validation; bEccezioniGenerali tells the caller whether a failure was found.
		/// </summary>
		private bool CheckCorrettezzaAssociazione(bool bControlloGenerale, out bool bEccezioniGenerali)
		{
			// strErr, strErrApp and Tabella first carry key values of the selected row, then
			// collect validation messages.
			string strErr = string.Empty, strErrApp = string.Empty, Tabella = string.Empty;
			int ProgressivoSelezionato = 0, CodCategoria = 0;
			try
			{
				// Set before any check so that every return leaves it defined.
				bEccezioniGenerali = false;

				// CONTROLLO CHE LA GIRLIGIA NON SIA IN EDIT
				if (this.grdCategorieOggetti.IsInEditMode)
				{
					//Attenzione, la riga è in fase di modifica. Completare l’operazione in corso.
					Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.
						ATTENTION_THE_LINE_IS_BEING_MODIFIED, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
					return false;
				}
				// Checking is refused while either grid is being edited, because unsaved cell
				// values would not match the stored rows.
				if (this.grdCampi.IsInEditMode)
				{
					//Attenzione, la riga è in fase di modifica. Completare l’operazione in corso.
					Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.
						ATTENTION_THE_LINE_IS_BEING_MODIFIED, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
					return false;
				}

				// creo suubito il file di LOG 
				string codAzienda = this.cmbAziendeBusiness.SelectedValue.ToString();
				string codOggetto = this.cmbOggettiBusiness.SelectedValue.ToString();

				// The header line names the company and object; it is written with the flag true,
				// every later line with false.
				string intestazioneLog = "CONTROLLO CORRETTEZZA ASSOCIAZIONE CATEGORIA - OGGETTI GESTIONALE PER AZIENDA " + codAzienda + "; OGGETTO " + codOggetto;
				if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog(" " + intestazioneLog + System.Environment.NewLine, true))
				{
					Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.TEXTFILE_ERROR_CREATION_NO_EXIT, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
					return false;
				}

				// Headers come either from the company and object or from the full key of the
				// first selected row.
				Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.TestaAssociazioneCategoriaGestionale_Collection collTestate = null;

				// aggiungo le informazioni al file:
				if (bControlloGenerale)
					collTestate = Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.GetByAziendaCodOggetto(codAzienda, codOggetto);
				else
				{
					// The selected row's Serie, Registro and FiltroWhere go into Tabella, strErr
					// and strErrApp, which are passed to GetByProgressivo.
					ProgressivoSelezionato = Convert.ToInt32(this.grdCategorieOggetti.SelectedRows[0].Cells["ProgressivoTipo"].Value);
					CodCategoria = Convert.ToInt32(this.grdCategorieOggetti.SelectedRows[0].Cells["CodCategoria"].Value);
					Tabella = this.grdCategorieOggetti.SelectedRows[0].Cells["Serie"].Value.ToString();
					strErr = this.grdCategorieOggetti.SelectedRows[0].Cells["Registro"].Value.ToString();
					strErrApp = this.grdCategorieOggetti.SelectedRows[0].Cells["FiltroWhere"].Value.ToString();
					collTestate = Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.GetByProgressivo(codAzienda, codOggetto, ProgressivoSelezionato, CodCategoria, Tabella, strErr, strErrApp);
				}

				// No headers means nothing to check: true is returned with no flagged failure,
				// which the caller shows as success.
				if (collTestate == null)
					return true;

				//ciclo tutte le testate per la validazione
				foreach (Lanveren.BusinessObject.GestoreFramework.ClsTestaAssociazioneCategoriaGestionale riga in collTestate)
				{
					// A header that fails its own ValidaDati is flagged and its detail rows are
					// not checked.
					if (riga.ValidaDati())
					{
						//recupero le corrispondenti righe della selezinata
						Lanveren.BusinessObject.GestoreFramework.CorpoAssociazioneCategoriaGestionale_Collection collCorpo =
							Lanveren.BusinessObject.GestoreFramework.ClsCorpoAssociazioneCategoriaGestionale
								.GetByTestata(riga.AziendaBusiness, riga.CodOggetto, riga.CodCategoria, riga.ProgressivoTipo, riga.Serie, riga.Registro, riga.FiltroWhere);

						if (collCorpo != null)
						{
							Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog(System.Environment.NewLine + "Controllo validazione campi:", false);
							strErr = "";

							//ciclo il record fisso
							foreach (Lanveren.BusinessObject.GestoreFramework.ClsCorpoAssociazioneCategoriaGestionale rigaCorpo in collCorpo)
							{
								// Each detail row's message buffer is reset, and failing rows
								// append their message on a new line.
								strErrApp = "";
								if (!rigaCorpo.ValidaDati(false, ref strErrApp))
								{
									strErr += System.Environment.NewLine + strErrApp;
									bEccezioniGenerali = true;
								}
							}

							// For example, two failing rows with messages A and B produce a
							// newline, A, a newline, B in the log, followed by a separator.
							if (strErr != "")
							{
								//scrivo anche le espressioni non risolte
								Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog(strErr, false);
								Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog(System.Environment.NewLine + "---------------------------------------" + System.Environment.NewLine, false);
							}
							else
							{
								Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog("Controllo validazione campi correttamente effettuata.", false);
								Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog(System.Environment.NewLine + "---------------------------------------" + System.Environment.NewLine, false);
							}
						}
					}
					else
					{
						bEccezioniGenerali = true;
					}
				}

				// The final success line and separator are written only when nothing was flagged.
				if (!bEccezioniGenerali)
				{
					if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog("Associazione correttamente effettuata", false))
						return true;
					Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog(System.Environment.NewLine + "---------------------------------------" + System.Environment.NewLine, false);
				}

				// True exactly when no header or detail row failed.
				return !bEccezioniGenerali;
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
				// On an exception the flag is cleared, so the caller shows neither the success
				// message nor the log prompt.
				bEccezioniGenerali = false;
				return false;
			}
		}

		#region Codice generato dalla finestra di progettazione: NON modificare

		/// <summary>
		/// Holds components created with the form, released in Dispose.
		/// </summary>
		private System.ComponentModel.IContainer components;
		private Telerik.WinControls.UI.RadSplitContainer splitContainerTesta;
		private Telerik.WinControls.UI.SplitPanel splitPanel2;
		private Telerik.WinControls.UI.SplitPanel splitPanel3;
		private Telerik.WinControls.UI.RadLabel radLabel1;
		/// <summary>
		/// Header grid of category and table associations; its current row drives the fields grid.
		/// </summary>
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdCategorieOggetti;
		private Telerik.WinControls.UI.RadLabel radLabel2;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaRiga;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDuplicaAssociazCategorieOggetti;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDuplicaAssociazioniOggettiTraAziende;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDuplicaImpostazTuttiOggettiTraAziende;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnControlloCorrettezzaRigaAssociata;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnControllaCorrettezzaTutteLeAssociazioni;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAggiornaDatiCategoriaConDatiGest;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRiga;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaRiga;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radbtnDuplicaAssociazCategorieOggetti;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radDuplicaAssociazioniOggettiTraAziende;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radbtnDuplicaImpostazTuttiOggettiTraAziende;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radControllaCorrettezzaRigaAssoc;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radControllaCorrettezzaTutteLeAssociazioni;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
		private Telerik.WinControls.UI.RadDropDownMenu radMenuItem5;
		private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
		private Telerik.WinControls.UI.RadPanel radPanel1;
		/// <summary>
		/// Object combo, bound in LoadComboOggetti; its value is the object Codice.
		/// </summary>
		private Telerik.WinControls.UI.RadDropDownList cmbOggettiBusiness;
		/// <summary>
		/// Company combo, bound in LoadComboAziende; its value is the AziendaBusiness code.
		/// </summary>
		private Telerik.WinControls.UI.RadDropDownList cmbAziendeBusiness;
		private Telerik.WinControls.UI.RadLabel radLabel3;
		private Telerik.WinControls.UI.RadLabel lbl;
		private Telerik.WinControls.UI.RadMenu radMenu1;
		/// <summary>
		/// Fields grid mapping category fields to table columns for the current header row.
		/// </summary>
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdCampi;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing"></param>
		protected override void Dispose(bool disposing)
		{
			// Components are released only on an explicit dispose, not from a finalizer.
			if (disposing)
			{
				if ((components != null))
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AssociaCategorieLink));
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition2 = new Telerik.WinControls.UI.TableViewDefinition();
            this.splitContainerTesta = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grdCategorieOggetti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radbtnDuplicaAssociazCategorieOggetti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radDuplicaAssociazioniOggettiTraAziende = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.radControllaCorrettezzaRigaAssoc = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radControllaCorrettezzaTutteLeAssociazioni = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSalvaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDuplicaAssociazCategorieOggetti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDuplicaAssociazioniOggettiTraAziende = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDuplicaImpostazTuttiOggettiTraAziende = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnControlloCorrettezzaRigaAssociata = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnControllaCorrettezzaTutteLeAssociazioni = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAggiornaDatiCategoriaConDatiGest = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem5 = new Telerik.WinControls.UI.RadDropDownMenu();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.cmbOggettiBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbAziendeBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.grdCampi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerTesta)).BeginInit();
            this.splitContainerTesta.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieOggetti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieOggetti.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuItem5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggettiBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendeBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // splitContainerTesta
            // 
            this.splitContainerTesta.Controls.Add(this.splitPanel2);
            this.splitContainerTesta.Controls.Add(this.splitPanel3);
            this.splitContainerTesta.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainerTesta.Location = new System.Drawing.Point(0, 130);
            this.splitContainerTesta.Name = "splitContainerTesta";
            this.splitContainerTesta.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.splitContainerTesta.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitContainerTesta.Size = new System.Drawing.Size(692, 237);
            this.splitContainerTesta.SplitterWidth = 8;
            this.splitContainerTesta.TabIndex = 4;
            this.splitContainerTesta.TabStop = false;
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.grdCategorieOggetti);
            this.splitPanel2.Controls.Add(this.radLabel1);
            this.splitPanel2.Location = new System.Drawing.Point(0, 0);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 105);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.04233871F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -205);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // grdCategorieOggetti
            // 
            this.grdCategorieOggetti.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdCategorieOggetti.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grdCategorieOggetti.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCategorieOggetti.Location = new System.Drawing.Point(0, 25);
            // 
            // grdCategorieOggetti
            // 
            this.grdCategorieOggetti.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCategorieOggetti.MasterTemplate.AllowCellContextMenu = false;
            this.grdCategorieOggetti.MasterTemplate.AllowDeleteRow = false;
            this.grdCategorieOggetti.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdCategorieOggetti.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdCategorieOggetti.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            this.grdCategorieOggetti.MasterTemplate.EnableFiltering = true;
            this.grdCategorieOggetti.MasterTemplate.EnableGrouping = false;
            this.grdCategorieOggetti.MasterTemplate.ShowFilteringRow = false;
            this.grdCategorieOggetti.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdCategorieOggetti.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdCategorieOggetti.Name = "grdCategorieOggetti";
            this.grdCategorieOggetti.ShowGroupPanel = false;
            this.grdCategorieOggetti.ShowHeaderCellButtons = true;
            this.grdCategorieOggetti.Size = new System.Drawing.Size(692, 80);
            this.grdCategorieOggetti.TabIndex = 2;
            this.grdCategorieOggetti.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdCategorieOggetti_CellBeginEdit);
            this.grdCategorieOggetti.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdCategorieOggetti_CellEndEdit);
            this.grdCategorieOggetti.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdCategorieOggetti_RowValidating);
            this.grdCategorieOggetti.CurrentRowChanged += new Telerik.WinControls.UI.CurrentRowChangedEventHandler(this.grdCategorieOggetti_CurrentRowChanged);
            this.grdCategorieOggetti.DefaultValuesNeeded += new Telerik.WinControls.UI.GridViewRowEventHandler(this.grdCategorieOggetti_DefaultValuesNeeded);
            // 
            // radLabel1
            // 
            this.radLabel1.AutoSize = false;
            this.radLabel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radLabel1.Location = new System.Drawing.Point(0, 0);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(692, 25);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Associazione categorie - oggetti del gestionale";
            this.radLabel1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.grdCampi);
            this.splitPanel3.Controls.Add(this.radLabel2);
            this.splitPanel3.Location = new System.Drawing.Point(0, 113);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(692, 124);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.04233871F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 267);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // radLabel2
            // 
            this.radLabel2.AutoSize = false;
            this.radLabel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.radLabel2.Location = new System.Drawing.Point(0, 0);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(692, 25);
            this.radLabel2.TabIndex = 1;
            this.radLabel2.Text = "Associazione campi categoria -  campi del gestionale";
            this.radLabel2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.AccessibleRole = System.Windows.Forms.AccessibleRole.Text;
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radbtnDuplicaAssociazCategorieOggetti,
            this.radDuplicaAssociazioniOggettiTraAziende,
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende,
            this.radMenuSeparatorItem1,
            this.radControllaCorrettezzaRigaAssoc,
            this.radControllaCorrettezzaTutteLeAssociazioni});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Tag = "Strumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // radbtnDuplicaAssociazCategorieOggetti
            // 
            this.radbtnDuplicaAssociazCategorieOggetti.BorderHighlightColor = System.Drawing.Color.White;
            this.radbtnDuplicaAssociazCategorieOggetti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radbtnDuplicaAssociazCategorieOggetti.Image = null;
            this.radbtnDuplicaAssociazCategorieOggetti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radbtnDuplicaAssociazCategorieOggetti.Name = "radbtnDuplicaAssociazCategorieOggetti";
            this.radbtnDuplicaAssociazCategorieOggetti.Tag = "Duplica associazione categorie oggetti";
            this.radbtnDuplicaAssociazCategorieOggetti.Text = "Duplica associazione categorie oggetti";
            this.radbtnDuplicaAssociazCategorieOggetti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.radbtnDuplicaAssociazCategorieOggetti.ToolTipText = "Duplica associazione categorie oggetti";
            this.radbtnDuplicaAssociazCategorieOggetti.Click += new System.EventHandler(this.radbtnDuplicaAssociazCategorieOggetti_Click);
            // 
            // radDuplicaAssociazioniOggettiTraAziende
            // 
            this.radDuplicaAssociazioniOggettiTraAziende.BorderHighlightColor = System.Drawing.Color.White;
            this.radDuplicaAssociazioniOggettiTraAziende.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radDuplicaAssociazioniOggettiTraAziende.Image = null;
            this.radDuplicaAssociazioniOggettiTraAziende.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radDuplicaAssociazioniOggettiTraAziende.Name = "radDuplicaAssociazioniOggettiTraAziende";
            this.radDuplicaAssociazioniOggettiTraAziende.Tag = "Duplica impostazioni oggetto corrente tra aziende";
            this.radDuplicaAssociazioniOggettiTraAziende.Text = "Duplica impostazioni oggetto corrente tra aziende";
            this.radDuplicaAssociazioniOggettiTraAziende.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.radDuplicaAssociazioniOggettiTraAziende.ToolTipText = "Duplica impostazioni oggetto corrente tra aziende";
            this.radDuplicaAssociazioniOggettiTraAziende.Click += new System.EventHandler(this.radDuplicaAssociazioniOggettiTraAziende_Click);
            // 
            // radbtnDuplicaImpostazTuttiOggettiTraAziende
            // 
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.BorderHighlightColor = System.Drawing.Color.White;
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.Image = null;
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.Name = "radbtnDuplicaImpostazTuttiOggettiTraAziende";
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.Tag = "Duplica impostazioni di tutti gli oggetti tra aziende";
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.Text = "Duplica impostazioni di tutti gli oggetti tra aziende";
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.ToolTipText = "Duplica impostazioni di tutti gli oggetti tra aziende";
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.Click += new System.EventHandler(this.radbtnDuplicaImpostazTuttiOggettiTraAziende_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // radControllaCorrettezzaRigaAssoc
            // 
            this.radControllaCorrettezzaRigaAssoc.BorderHighlightColor = System.Drawing.Color.White;
            this.radControllaCorrettezzaRigaAssoc.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radControllaCorrettezzaRigaAssoc.Image = null;
            this.radControllaCorrettezzaRigaAssoc.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radControllaCorrettezzaRigaAssoc.Name = "radControllaCorrettezzaRigaAssoc";
            this.radControllaCorrettezzaRigaAssoc.Tag = "Controllo correttezza riga associazione";
            this.radControllaCorrettezzaRigaAssoc.Text = "Controllo correttezza riga associazione";
            this.radControllaCorrettezzaRigaAssoc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.radControllaCorrettezzaRigaAssoc.ToolTipText = "Controllo correttezza riga associazione";
            this.radControllaCorrettezzaRigaAssoc.Click += new System.EventHandler(this.radControllaCorrettezzaRigaAssoc_Click);
            // 
            // radControllaCorrettezzaTutteLeAssociazioni
            // 
            this.radControllaCorrettezzaTutteLeAssociazioni.BorderHighlightColor = System.Drawing.Color.White;
            this.radControllaCorrettezzaTutteLeAssociazioni.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radControllaCorrettezzaTutteLeAssociazioni.Image = null;
            this.radControllaCorrettezzaTutteLeAssociazioni.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radControllaCorrettezzaTutteLeAssociazioni.Name = "radControllaCorrettezzaTutteLeAssociazioni";
            this.radControllaCorrettezzaTutteLeAssociazioni.Tag = "Controllo correttezza tutte le associazioni";
            this.radControllaCorrettezzaTutteLeAssociazioni.Text = "Controllo correttezza tutte le associazioni";
            this.radControllaCorrettezzaTutteLeAssociazioni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.radControllaCorrettezzaTutteLeAssociazioni.ToolTipText = "Controllo correttezza tutte le associazioni";
            this.radControllaCorrettezzaTutteLeAssociazioni.Click += new System.EventHandler(this.radControllaCorrettezzaTutteLeAssociazioni_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Text = "SALVA RIGA";
            this.btnSalvaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaRiga.ToolTipText = "SALVA RIGA";
            // 
            // btnDuplicaAssociazCategorieOggetti
            // 
            this.btnDuplicaAssociazCategorieOggetti.AccessibleDescription = "dupl. assoc. cat-oggetti";
            this.btnDuplicaAssociazCategorieOggetti.AccessibleName = "dupl. assoc. cat-oggetti";
            this.btnDuplicaAssociazCategorieOggetti.Image = ((System.Drawing.Image)(resources.GetObject("btnDuplicaAssociazCategorieOggetti.Image")));
            this.btnDuplicaAssociazCategorieOggetti.Name = "btnDuplicaAssociazCategorieOggetti";
            this.btnDuplicaAssociazCategorieOggetti.Text = "";
            this.btnDuplicaAssociazCategorieOggetti.ToolTipText = "Duplica associazione categorie oggetti";
            // 
            // btnDuplicaAssociazioniOggettiTraAziende
            // 
            this.btnDuplicaAssociazioniOggettiTraAziende.AccessibleDescription = "dupl assoc. ogg. tra aziende";
            this.btnDuplicaAssociazioniOggettiTraAziende.AccessibleName = "dupl assoc. ogg. tra aziende";
            this.btnDuplicaAssociazioniOggettiTraAziende.Image = ((System.Drawing.Image)(resources.GetObject("btnDuplicaAssociazioniOggettiTraAziende.Image")));
            this.btnDuplicaAssociazioniOggettiTraAziende.Name = "btnDuplicaAssociazioniOggettiTraAziende";
            this.btnDuplicaAssociazioniOggettiTraAziende.Text = "";
            this.btnDuplicaAssociazioniOggettiTraAziende.ToolTipText = "Duplica impostazioni oggetto corrente tra aziende";
            // 
            // btnDuplicaImpostazTuttiOggettiTraAziende
            // 
            this.btnDuplicaImpostazTuttiOggettiTraAziende.AccessibleDescription = "dupl. impost. tutti oggetti tra az.";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.AccessibleName = "dupl. impost. tutti oggetti tra az.";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Image = ((System.Drawing.Image)(resources.GetObject("btnDuplicaImpostazTuttiOggettiTraAziende.Image")));
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Name = "btnDuplicaImpostazTuttiOggettiTraAziende";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Text = "";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.ToolTipText = "Duplica impostazioni di tutti gli oggetti tra aziende";
            // 
            // btnControlloCorrettezzaRigaAssociata
            // 
            this.btnControlloCorrettezzaRigaAssociata.AccessibleDescription = "ctrl corrett. riga assoc";
            this.btnControlloCorrettezzaRigaAssociata.AccessibleName = "ctrl corrett. riga assoc";
            this.btnControlloCorrettezzaRigaAssociata.Image = ((System.Drawing.Image)(resources.GetObject("btnControlloCorrettezzaRigaAssociata.Image")));
            this.btnControlloCorrettezzaRigaAssociata.Name = "btnControlloCorrettezzaRigaAssociata";
            this.btnControlloCorrettezzaRigaAssociata.Text = "";
            this.btnControlloCorrettezzaRigaAssociata.ToolTipText = "Controllo correttezza riga associazione";
            // 
            // btnControllaCorrettezzaTutteLeAssociazioni
            // 
            this.btnControllaCorrettezzaTutteLeAssociazioni.AccessibleDescription = "ctrl corrett. tutte assoc.";
            this.btnControllaCorrettezzaTutteLeAssociazioni.AccessibleName = "ctrl corrett. tutte assoc.";
            this.btnControllaCorrettezzaTutteLeAssociazioni.Image = ((System.Drawing.Image)(resources.GetObject("btnControllaCorrettezzaTutteLeAssociazioni.Image")));
            this.btnControllaCorrettezzaTutteLeAssociazioni.Name = "btnControllaCorrettezzaTutteLeAssociazioni";
            this.btnControllaCorrettezzaTutteLeAssociazioni.Text = "";
            this.btnControllaCorrettezzaTutteLeAssociazioni.ToolTipText = "Controllo correttezza tutte le associazioni";
            // 
            // btnAggiornaDatiCategoriaConDatiGest
            // 
            this.btnAggiornaDatiCategoriaConDatiGest.AccessibleDescription = "agg. dati cat. con dati gest.";
            this.btnAggiornaDatiCategoriaConDatiGest.AccessibleName = "agg. dati cat. con dati gest.";
            this.btnAggiornaDatiCategoriaConDatiGest.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaDatiCategoriaConDatiGest.Image")));
            this.btnAggiornaDatiCategoriaConDatiGest.Name = "btnAggiornaDatiCategoriaConDatiGest";
            this.btnAggiornaDatiCategoriaConDatiGest.Text = "";
            this.btnAggiornaDatiCategoriaConDatiGest.ToolTipText = "Aggiorna dati categoria con dati gestionale";
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = null;
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "ESCI";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "ESCI";
            // 
            // radMenuItem5
            // 
            this.radMenuItem5.AnimationEnabled = true;
            this.radMenuItem5.AnimationFrames = 1;
            this.radMenuItem5.AnimationType = Telerik.WinControls.UI.PopupAnimationTypes.Fade;
            this.radMenuItem5.AutoSize = true;
            this.radMenuItem5.DropDownAnimationDirection = Telerik.WinControls.UI.RadDirection.Down;
            this.radMenuItem5.DropShadow = true;
            this.radMenuItem5.EasingType = Telerik.WinControls.RadEasingType.InQuad;
            this.radMenuItem5.EnableAeroEffects = false;
            this.radMenuItem5.FadeAnimationFrames = 10;
            this.radMenuItem5.FadeAnimationSpeed = 10;
            this.radMenuItem5.FadeAnimationType = Telerik.WinControls.UI.FadeAnimationType.FadeIn;
            this.radMenuItem5.FitToScreenMode = ((Telerik.WinControls.UI.FitToScreenModes)((Telerik.WinControls.UI.FitToScreenModes.FitWidth | Telerik.WinControls.UI.FitToScreenModes.FitHeight)));
            this.radMenuItem5.HorizontalAlignmentCorrectionMode = Telerik.WinControls.UI.AlignmentCorrectionMode.SnapToOuterEdges;
            this.radMenuItem5.LastShowDpiScaleFactor = new System.Drawing.SizeF(1F, 1F);
            this.radMenuItem5.Location = new System.Drawing.Point(0, 0);
            this.radMenuItem5.Maximum = new System.Drawing.Size(0, 0);
            this.radMenuItem5.Minimum = new System.Drawing.Size(0, 0);
            this.radMenuItem5.Name = "radMenuItem5";
            this.radMenuItem5.Opacity = 1F;
            this.radMenuItem5.ProcessKeyboard = false;
            this.radMenuItem5.RollOverItemSelection = true;
            this.radMenuItem5.Size = new System.Drawing.Size(0, 0);
            this.radMenuItem5.TabIndex = 0;
            this.radMenuItem5.VerticalAlignmentCorrectionMode = Telerik.WinControls.UI.AlignmentCorrectionMode.SnapToOuterEdges;
            this.radMenuItem5.Visible = false;
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.cmbOggettiBusiness);
            this.radPanel1.Controls.Add(this.cmbAziendeBusiness);
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Controls.Add(this.lbl);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 80);
            this.radPanel1.TabIndex = 24;
            // 
            // cmbOggettiBusiness
            // 
            this.cmbOggettiBusiness.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbOggettiBusiness.Location = new System.Drawing.Point(138, 43);
            this.cmbOggettiBusiness.Name = "cmbOggettiBusiness";
            this.cmbOggettiBusiness.Size = new System.Drawing.Size(542, 23);
            this.cmbOggettiBusiness.TabIndex = 27;
            this.cmbOggettiBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbOggettiBusiness_SelectedIndexChanged);
            // 
            // cmbAziendeBusiness
            // 
            this.cmbAziendeBusiness.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbAziendeBusiness.Location = new System.Drawing.Point(138, 14);
            this.cmbAziendeBusiness.Name = "cmbAziendeBusiness";
            this.cmbAziendeBusiness.Size = new System.Drawing.Size(542, 23);
            this.cmbAziendeBusiness.TabIndex = 26;
            this.cmbAziendeBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbAziendeBusiness_SelectedIndexChanged);
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 47);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(102, 19);
            this.radLabel3.TabIndex = 25;
            this.radLabel3.Text = "Oggetto Business";
            // 
            // lbl
            // 
            this.lbl.Location = new System.Drawing.Point(12, 18);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(100, 19);
            this.lbl.TabIndex = 24;
            this.lbl.Text = "Azienda Business";
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnNuovaRiga,
            this.btnEliminaRiga,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(692, 50);
            this.radMenu1.TabIndex = 6;
            // 
            // grdCampi
            // 
            this.grdCampi.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCampi.Location = new System.Drawing.Point(0, 25);
            // 
            // grdCampi
            // 
            this.grdCampi.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCampi.MasterTemplate.AllowDeleteRow = false;
            this.grdCampi.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdCampi.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdCampi.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            this.grdCampi.MasterTemplate.EnableFiltering = true;
            this.grdCampi.MasterTemplate.EnableGrouping = false;
            this.grdCampi.MasterTemplate.ShowFilteringRow = false;
            this.grdCampi.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdCampi.MasterTemplate.ViewDefinition = tableViewDefinition2;
            this.grdCampi.Name = "grdCampi";
            this.grdCampi.ShowHeaderCellButtons = true;
            this.grdCampi.Size = new System.Drawing.Size(692, 99);
            this.grdCampi.TabIndex = 2;
            this.grdCampi.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdCampi_CellEndEdit);
            this.grdCampi.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdCampi_RowValidating);
            // 
            // frm_AssociaCategorieLink
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.splitContainerTesta);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu1);
            this.MinimumSize = new System.Drawing.Size(700, 0);
            this.Name = "frm_AssociaCategorieLink";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Associazione categorie con tabelle del gestionale";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_AssociaCategorieLink_FormClosed);
            this.Load += new System.EventHandler(this.frm_AssociaCategorieLink_Load);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerTesta)).EndInit();
            this.splitContainerTesta.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieOggetti.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieOggetti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuItem5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggettiBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendeBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

		}
		#endregion
	}
}
