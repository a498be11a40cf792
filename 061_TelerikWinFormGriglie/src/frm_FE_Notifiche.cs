/*
 * Shows in a grid the notifications belonging to one console record, and lets the user tick rows,
 * open their documents in a viewer, delete them, or include obsolete ones. The constructor stores
 * the console, Load fills the grid and restores the saved window size, and FormClosed saves it
 * again. LoadGriglia is the one place that queries data; it replaces notificheColl, which the
 * selection, viewer and delete code then read through each row's Selezionata flag. Deleting and
 * switching the obsolete filter both end by calling LoadGriglia again, and bViewOld carries the
 * filter state between reloads.
 */
namespace TelerikWinFormGriglie
{
	using System;
	using System.Collections.Generic;
	using System.Drawing;
	using System.Linq;
	using System.Windows.Forms;
	using ZalvoLia;
	using Lanveren.BusinessObject.GestoreFramework;
	using Lanveren.BusinessObject.Utilities.Utility;
	using Lanveren.BusinessObject.Utilities;
	using Telerik.WinControls.UI;

	public partial class frm_FE_Notifiche : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
	{
		private const string NomeClasse = "frm_FE_Notifiche";
		/// <summary>
		/// Set by the constructor. LoadGriglia does nothing while this is null or has no ID_Record,
		/// and in that case notificheColl stays null.
		/// </summary>
		private ClsFE_Consolle ConsolleCorrente;
		/// <summary>
		/// Keeps the window size per login under the key "FORM_FE_CONSOLLE_NOTIFICHE". Load reads
		/// it and FormClosed writes it.
		/// </summary>
		public ClsRecent rec = new ClsRecent();
		/// <summary>
		/// The collection bound as the grid's DataSource. The helpers loop over it directly, so the
		/// Selezionata values they test are the ones the grid's checkbox column writes.
		/// </summary>
		private ClsFE_Consolle_Notifiche_Collection notificheColl;
		/// <summary>
		/// Passed as the second argument of GetByIdRecord on every reload. It starts false and is
		/// flipped by btnCheckVisualizzaObsolete_Click.
		/// </summary>
		private bool bViewOld = false;

		public frm_FE_Notifiche(ClsFE_Consolle _ConsolleCorrente)
		{
			try
			{
				// InitializeComponent must run first, because InitializeDesignComponent then
				// overwrites the designer's title.
				InitializeComponent();
				this.InitializeDesignComponent();
				this.ConsolleCorrente = _ConsolleCorrente;
			}
			catch (Exception ex)
			{
				// The exception is only logged and the form is still built. If the failure happens
				// before the assignment, ConsolleCorrente stays null and the grid stays empty.
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
			}
		}

		private void Ch_ToggleStateChanged(object sender, StateChangedEventArgs args) {
			this.LoadGriglia();
		}

		public void InitializeDesignComponent()
		{
			// The wait cursor is put back in the finally block, so it is reset even when the title
			// lookup throws.
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
			try
			{
				this.Text = GetMsg("F0D9C623-B152-477A-81D7-02B6F50EA93E");
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
			}
			finally
			{
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
			}
		}

		private void frm_FE_Notifiche_Load(object sender, EventArgs e)
		{
			try 
			{ 
				// Users who are not administrators can still see the rows, but the Elimina menu
				// item is disabled for them.
				LoadGriglia();
				if (!ClsFramework.IsAmministratore)
					btnDelete.Enabled = false;

				int width, heigth;
				// The size is applied only when GetRecent reports a stored value. The form is then
				// recentred for its new dimensions.
				if(rec.GetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE_NOTIFICHE", out width, out heigth))
                {
					this.Width = width;
					this.Height = heigth;
					CenterToScreen();
                }
				
			}
			catch (Exception ex) 
			{ 
				ClsException.GestException(ex.ToString(),enumErrorType.ERRORE,"frm_FE_Notifiche_Load");
			}
		}

		private void SetColorRighe(RadGridView grid) 
		{
		}

		/// <summary>
		/// Each call rebuilds both combo data sources and queries the notifications again. Each
		/// dictionary maps an enum member's numeric value to its name. With ValueMember "Key" and
		/// DisplayMember "Value", a row whose TipoSDI equals the numeric value of a TipoNotifica
		/// member shows that member's name. If two members shared one value, ToDictionary would
		/// throw.
		/// </summary>
		private void LoadGriglia() { 
			// These early returns leave any earlier DataSource and notificheColl in place.
			if(ConsolleCorrente == null)
				return;

			if(!ConsolleCorrente.ID_Record.HasValue)
				return;

            var tiposdi = Enum.GetValues(typeof(DatiNotificheSdi.TipoNotifica)).Cast<DatiNotificheSdi.TipoNotifica>().
                ToDictionary(t => (int)t, t => t.ToString());

			var tipopec = Enum.GetValues(typeof(DatiNotificaPec.TipoAvviso)).Cast<DatiNotificaPec.TipoAvviso>().
                ToDictionary(t => (int)t, t => t.ToString());

			var ddlspedizioneresi = ((GridViewComboBoxColumn)this.grdConsolle_Notifiche.Columns["ddlTipoPec"]);
			// Widens the column from the designer's 77 pixels to 200 and wraps the text, so long
			// enum names fit.
			ddlspedizioneresi.Width = 200;
			ddlspedizioneresi.WrapText = true;
			ddlspedizioneresi.DataSource = tipopec;


			var ddlClassificazioneCarteggio1 = ((GridViewComboBoxColumn)grdConsolle_Notifiche.Columns["ddlTipoSDI"]);
			ddlClassificazioneCarteggio1.Width = 200;
			ddlClassificazioneCarteggio1.WrapText = true;
			ddlClassificazioneCarteggio1.DataSource = tiposdi;

			

			// ID_Record was checked for a value above, so this cast does not throw.
			notificheColl = ClsFE_Consolle_Notifiche.GetByIdRecord((int)ConsolleCorrente.ID_Record, bViewOld);
			this.grdConsolle_Notifiche.DataSource = notificheColl;
		}
		private void frm_FE_Notifiche_FormClosed(object sender, FormClosedEventArgs e)
		{
            try
            {
				// Runs on every close, so the next Load of this form by the same login reuses the
				// current size.
				rec.SetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE_NOTIFICHE", this.Width, this.Height);
			}
			catch (Exception ex)
            {
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE,"frm_FE_Notifiche_FormClosed");
			}
		}

        private void btnVisualizza_Click(object sender, System.EventArgs e)
        {
            try
            {
                /*Ottengo il dizionario con keys: Codice categoria e value: Lista di chiavi record*/
                var dictVisual = GetListaSelezionati();

                // An empty result covers three cases: no qualifying tick, no permitted current
                // row, or an error inside GetListaSelezionati. In each case only the row-selection
                // error is shown.
                if (dictVisual.Count > 0)
                {
                    frm_Visualizzatore frm = new frm_Visualizzatore(dictVisual, true);
                    frm.WindowState = FormWindowState.Normal;
                    // ShowDialog blocks until the viewer closes. A form shown modally is not
                    // disposed when it closes, hence the explicit Dispose.
                    frm.ShowDialog();
                    frm.Dispose();
                }
                else
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.errSelezioneRiga), enumErrorType.ERRORE, nameof(btnVisualizza_Click));
                }



            }
            catch (Exception ex)
            {
                ClsException.GestException(enumErrore.UnhandleException, enumErrorType.ERRORE, new string[] { ex.ToString() });
            }
        }

        private void btnSelectAll_Click(object sender, System.EventArgs e)
        {
            cambiaSeleziona(true);
        }
        private void btnDeselezionaTutti_Click(object sender, System.EventArgs e)
        {
            cambiaSeleziona(false);
        }
        /// <summary>
        /// Writes the checkbox cell of each row in Rows. Any exception is swallowed, so a partial
        /// update fails silently.
        /// </summary>
        private void cambiaSeleziona(bool bSelezione)
        {
            try
            {
                for (int i = 0; i < this.grdConsolle_Notifiche.Rows.Count; i++)
                {
                    this.grdConsolle_Notifiche.Rows[i].Cells["Selezionata"].Value = bSelezione;
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Groups the ticked rows by category code, keeping only rows that have both a code and a
        /// record key and some permission other than Nessuno. For example, ticked rows (5,10),
        /// (5,11) and (7,3) give {5:[10,11], 7:[3]}. Two ticked rows with (5,10) give [10,10],
        /// because duplicates are not filtered.
        /// </summary>
        private Dictionary<int, List<int>> GetListaSelezionati()
        {
            try
            {
                Dictionary<int, List<int>> ret = new Dictionary<int, List<int>>();

                foreach (ClsFE_Consolle_Notifiche consolle in notificheColl)
                {
                    if (consolle.Selezionata)
                    {
                        if (consolle.CodiceCategoria.HasValue)
                        {
                            if (consolle.ChiaveRecordCategoria.HasValue)
                            {
                                if (ClsDocumento.GetPermessoDocumento(consolle.CodiceCategoria.Value, consolle.ChiaveRecordCategoria.Value) != ClsStrutture.enumPermessi.Nessuno)
                                {
                                    /*Se la lista di chiavi non contiene già la chiave corrente*/
                                    var bfound = false;
                                    // Dictionary keys are unique, so at most one entry matches.
                                    // Its list receives the key, and bfound stops a second Add,
                                    // which would throw.
                                    foreach (var item in ret)
                                    {
                                        if (item.Key == consolle.CodiceCategoria)
                                        {
                                            bfound = true;
                                            item.Value.Add(consolle.ChiaveRecordCategoria.Value);
                                        }
                                    }

                                    if (!bfound)
                                    {
                                        var Lst = new List<int>();
                                        Lst.Add(consolle.ChiaveRecordCategoria.Value);
                                        ret.Add(consolle.CodiceCategoria.Value, Lst);
                                    }
                                }
                            }
                        }
                    }
                }
                if (ret.Count == 0)
                {
                    // Fallback when nothing ticked qualifies: open the current row's document if the
                    // user has a permission on it. If CurrentRow is null the dereference throws, and the
                    // catch logs errGetDoc and returns an empty dictionary.
                    var consolle = (ClsFE_Consolle_Notifiche)this.grdConsolle_Notifiche.CurrentRow.DataBoundItem;
                    if (consolle.CodiceCategoria.HasValue)
                    {
                        if (consolle.ChiaveRecordCategoria.HasValue && ClsDocumento.GetPermessoDocumento(consolle.CodiceCategoria.Value, consolle.ChiaveRecordCategoria.Value) != ClsStrutture.enumPermessi.Nessuno)
                        {
                            List<int> Lst = new List<int>();
                            Lst.Add(consolle.ChiaveRecordCategoria.Value);
                            ret.Add(consolle.CodiceCategoria.Value, Lst);
                        }
                    }
                }
                return ret;
            }
            catch (Exception ex)
            {
                // Logs errGetDoc and returns an empty dictionary. The caller then also reports the
                // row-selection error.
                ClsException.GestException(enumErrore.errGetDoc, enumErrorType.ERRORE, new string[] { ex.ToString() });
                return new Dictionary<int, List<int>>();
            }
        }




        private void grdConsolle_Notifiche_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // Only the Selezionata checkbox can be edited; an edit started on any other column is
            // cancelled.
            if (e.Column.Name != "Selezionata")
                e.Cancel = true;
        }

        private void btnChiudi_Click(object sender, System.EventArgs e)
        {
            this.Close();
        }

        #region "Delete documento"


        /// <summary>
        /// Requires exactly Modifica permission. As a side effect, it unticks rows with any other
        /// permission. It returns null, after showing errDocNonEliminabile, when nothing qualifies,
        /// and an empty list on an exception. The caller returns silently on null and reports a
        /// selection error on an empty list. The list itself is used only for its count.
        /// </summary>
        private List<Documento> GetListaSelezionatiForDelete()
        {
            try
            {
                var lst = new List<Documento>();
                foreach (ClsFE_Consolle_Notifiche consolle in notificheColl)
                {
                    if (consolle.Selezionata)
                    {
                        if (consolle.CodiceCategoria.HasValue)
                        {
                            if (consolle.ChiaveRecordCategoria.HasValue)
                            {
                                if (ClsDocumento.GetPermessoDocumento(consolle.CodiceCategoria.Value, consolle.ChiaveRecordCategoria.Value) == ClsStrutture.enumPermessi.Modifica)
                                    lst.Add(new Documento(consolle.CodiceCategoria.Value, consolle.ChiaveRecordCategoria.Value));
                                else
                                    consolle.Selezionata = false; /*se non ho il permesso di Modifica deseleziona la spunta*/
                            }
                        }
                    }
                }
                if (lst.Count == 0)
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.errDocNonEliminabile), enumErrorType.ERRORE, nameof(GetListaSelezionatiForDelete));
                    return null;
                }
                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(enumErrore.UnhandleException, enumErrorType.ERRORE, new string[] { ex.ToString() });
                return new List<Documento>();
            }
        }


        private void btnDelete_Click(object sender, System.EventArgs e)
        {
            try
            {
                var listaDocumenti = GetListaSelezionatiForDelete();

                if (listaDocumenti == null)
                    return;

                if (listaDocumenti.Count > 0)
                {
                    // The confirmation shows the number of documents. Any answer other than Yes
                    // returns before anything is deleted.
                    if (ClsMessaggioCustom.showOptionSiNo(enumErrore.errConfermaDocDelete, new[] { listaDocumenti.Count.ToString() }) != DialogResultBF.Yes)
                        return;

                    var err = "";
                    bool bEsito = true;
                    // Relies on GetListaSelezionatiForDelete having just unticked the rows without
                    // Modifica permission; every row still ticked goes to Delete, which itself refuses
                    // a row without category code and record key, or without Proprietario permission.
                    foreach (var documento in notificheColl)
                    {
                        if (documento.Selezionata)
                        {
                            string str = "";
                            if (!documento.Delete(ref str))
                            {
                                err += str;
                                bEsito = false;
                            }
                        }
                    }
                    // A single generic error is shown however many deletes failed. The successful
                    // deletes are not rolled back.
                    if (!bEsito)
                        ClsException.GestException(enumErrore.errEliminazioneDoc, enumErrorType.ERRORE);

                    // Reloads even after partial failure, so deleted rows disappear and the
                    // remaining ticks follow the newly loaded objects.
                    LoadGriglia();
                }
                else
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.errSelezioneRiga), enumErrorType.ERRORE, nameof(btnDelete_Click));
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(enumErrore.UnhandleException, enumErrorType.ERRORE, new string[] { ex.ToString() });
            }
        }
        #endregion

        private void btnCheckVisualizzaObsolete_Click(object sender, EventArgs e)
        {
			// The image is cleared first and set again only when the flag turns on, so the icon
			// marks the "include obsolete" state. The layout properties are set on each switch-on.
			this.btnCheckVisualizzaObsolete.Image = null;
			bViewOld = !bViewOld;
			if (bViewOld)
			{ 
				btnCheckVisualizzaObsolete.Image = ClsUtilityTelerik.GetResourceIcon("icon_salva");
				this.btnCheckVisualizzaObsolete.TextImageRelation = TextImageRelation.ImageBeforeText;
				this.btnCheckVisualizzaObsolete.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
				this.btnCheckVisualizzaObsolete.ImageAlignment = ContentAlignment.MiddleLeft;
			}
			// Reloads with the new flag, which replaces notificheColl.
			this.LoadGriglia();
		}
	}
}
