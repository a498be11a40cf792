/*
 * Lets the user link up to three base tables to the category in CodCategoria and set their order.
 * On Load the grid is filled with the current links and the drop-down with base tables not yet
 * linked, so CodCategoria must be set before the form is shown. Adding, deleting and moving a link
 * each write to storage at once and then reload the grid and drop-down from the data classes. Form
 * size is restored on Load and stored on close under the same key.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Windows.Forms;

namespace TelerikWinFormGriglie
{
	public partial class frmCategoriaTabBase : VELTADEX_RadForm
	{
		/// <summary>
		/// cmdAggiungi_Click refuses a new link once the grid already holds this many rows.
		/// </summary>
		private const int MAX_TABELLE_ASSOCIABILI = 3;

		private const string NomeClasse = "frmCategoriaTabBase";

		public int CodCategoria { get; set; }

		/// <summary>
		/// Reads and writes the stored form width and height for the logged-in user.
		/// </summary>
		public ClsRecent rec = new ClsRecent();
		private Telerik.WinControls.UI.RadPanel pnSuperiore;
		private VELTADEX_RadGridView grGrid;
		private Telerik.WinControls.UI.RadButton cmdAggiungi;
		private Telerik.WinControls.UI.RadDropDownList ddlTabBase;
		/// <summary>
		/// Replaced with a new BindingSource on every LoadGrid, so row objects taken from it before
		/// a reload no longer match the grid.
		/// </summary>
		private BindingSource dcGrid;

		public frmCategoriaTabBase()
		{
			// Exceptions during construction are logged and not rethrown, so the form can still be
			// created with a partly set up layout.
			try
			{
				InitializeComponent();
				InitializeDesignComponent();
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
			}
		}

		public void InitializeDesignComponent()
		{
			// The wait cursor is reset in finally, even when fetching a message text fails.
			Cursor.Current = Cursors.WaitCursor;
			try
			{
				this.Text = GetMsg("575BC77D-BC91-45C7-89A2-AA875CD85EAB");
				tlbCancella.Text = GetMsg("AB86AE9D-5C75-4D13-BE1A-6A5F1B255177");
				tlbViewCampi.Text = GetMsg("82DE9DE9-E775-4C3B-A824-6C1299FE8BD2");
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}

		private void frmCategoriaTabBase_Load(object sender, EventArgs e)
		{
			try
			{
				LoadGrid();
				LoadComboTabBase();
				string nomeRec = string.Empty;
				int iWidth;
				int iHeight;
				nomeRec = "FORM_LEGAME_CATEGORIE_TABBASE_PER_ASSOCIAZIONE_MULTIPLA";
				// The size is applied only when a stored entry is found; otherwise the designer
				// size stays.
				if (rec.GetRecent(ClsFramework.Login, nomeRec, out iWidth, out iHeight))
				{
					this.Width = iWidth;
					this.Height = iHeight;
					CenterToScreen();
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmCategoriaTabBase_Load");
			}
		}

		private void frmCategoriaTabBase_FormClosed(object sender, FormClosedEventArgs e)
		{
			try
			{
				string nomeRec = string.Empty;
				nomeRec = "FORM_LEGAME_CATEGORIE_TABBASE_PER_ASSOCIAZIONE_MULTIPLA";
				rec.SetRecent(ClsFramework.Login, nomeRec, this.Width, this.Height);
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "frmCategoriaTabBase_FormClosed");
			}
		}

		private void LoadGrid()
		{
			try
			{
				dcGrid = new BindingSource();
				// The grid rows come from the join for CodCategoria; the handlers below cast this
				// source to ClsMultiFile_CategoriaTabBase_Collection.
				dcGrid.DataSource = ClsMultiFile_CategoriaTabBase.GetDatatableJoinTabBase(CodCategoria);
				grGrid.DataSource = dcGrid;
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadGrid");
			}
		}

		private void LoadComboTabBase()
		{
			ddlTabBase.Text = "";
			System.Data.DataTable dt = null;
			// Only base tables not yet linked to the category are offered, so after an insert or
			// delete the reload keeps the list in step with the grid.
			dt = ClsTabellaBase.ListaTabelleBaseNonLegateACategoria(CodCategoria);
			ddlTabBase.DataSource = dt;
			ddlTabBase.ValueMember = "Codice";
			ddlTabBase.DisplayMember = "Descrizione";
		}

		private void cmdAggiungi_Click(object sender, EventArgs e)
		{
			try
			{
				// An empty drop-down means every base table is already linked, so there is nothing
				// to add.
				if (((System.Data.DataTable)ddlTabBase.DataSource).Rows.Count == 0)
				{
					return;
				}

				if (((ClsMultiFile_CategoriaTabBase_Collection)this.dcGrid.DataSource).Count >= MAX_TABELLE_ASSOCIABILI)
				{
					ClsMessaggioCustom.show(enumErrore.MAX_TABLETABBASE_PER_CATEGORIA, MessageBoxButtonsBF.OK);
					return;
				}

				if (ClsMessaggioCustom.showOptionSiNo((enumErrore.TABBASE_COLLEGA_A_CATEGORIA), new string[] { this.ddlTabBase.SelectedItem.ToString() }) == DialogResultBF.No)
				{
					//Operazione Annulata
					return;
				}

				int Cod = Convert.ToInt32(ddlTabBase.SelectedValue);
				ClsMultiFile_CategoriaTabBase current = new ClsMultiFile_CategoriaTabBase();
				current.CodiceCategoria = CodCategoria;
				current.CodiceTabBase = Cod;
				// The new link gets the order value from OrdineMax for this category.
				current.ordine = ClsMultiFile_CategoriaTabBase.OrdineMax(CodCategoria);
				current.Insert();

				// Both lists are reloaded before the field dialog opens, so the new table leaves
				// the drop-down and appears in the grid.
				LoadGrid();
				LoadComboTabBase();
				ViewCampiAssociati(Cod);
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "cmdAggiungi_Click");
			}
		}

		private void ViewCampiAssociati(int codTabBase)
		{
			try
			{
				frmViewCampiTabBase g = new frmViewCampiTabBase();
				g.CodCategoria=CodCategoria;
				g.CodTabellaBase = codTabBase;
				// Modal: the method returns only after the field dialog is closed, then frees it.
				g.ShowDialog();
				g.Dispose();
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ViewCampiAssociati");
			}
		}

		private void tlbEsci_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		/// <summary>
		/// Every change is already written when it is made, so this handler only closes the form.
		/// </summary>
		private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		private bool GetCurrentRowObject(ref ClsMultiFile_CategoriaTabBase current)
		{
			ClsMultiFile_CategoriaTabBase_Collection coll = (ClsMultiFile_CategoriaTabBase_Collection)this.dcGrid.DataSource;
			// False on a null or empty collection, so callers stop before touching a missing
			// current row.
			if (coll == null || coll.Count == 0)
				return false;
			current = (ClsMultiFile_CategoriaTabBase)this.dcGrid.Current;
			return true;
		}

		private void tlbCancella_Click(object sender, EventArgs e)
		{
			try
			{
				ClsMultiFile_CategoriaTabBase current = null;
				if (!GetCurrentRowObject(ref current))
					return;

				if (ClsMessaggioCustom.showOptionSiNo(enumErrore.OPERAZIONE_CONFERMA_CANCELLAZIONE) == DialogResultBF.No)
				{
					//Operazione Annulata
					return;
				}

				// The linked fields are removed first; if that reports failure the link itself is
				// kept.
				if (!ClsMultiFile_ViewCampiTabBase.CancellaCampiTabBase(this.CodCategoria, current.CodiceTabBase))
					return;

				current.Delete();
				LoadGrid();
				LoadComboTabBase();
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "tlbCancella_Click");
			}
		}

		private void tlbViewCampi_Click(object sender, EventArgs e)
		{
			try
			{
				ClsMultiFile_CategoriaTabBase current = null;
				if (!GetCurrentRowObject(ref current))
					return;

				ViewCampiAssociati(current.CodiceTabBase);
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "tlbViewCampi_Click");
			}
		}

		private void tlbMoveUp_Click(object sender, EventArgs e)
		{
			this.SpostaOrdinamento(true);
		}

		private void tlbMoveDown_Click(object sender, EventArgs e)
		{
			this.SpostaOrdinamento(false);
		}

		private void SpostaOrdinamento(bool bMoveUp)
		{
			ClsMultiFile_CategoriaTabBase current = null;
			if (!GetCurrentRowObject(ref current))
				return;

			// The code is kept because LoadGrid replaces the binding source and the current object
			// with it.
			Int32 savedID = current.CodiceTabBase;

			if (!ClsMultiFile_CategoriaTabBase.SwapPosition(CodCategoria, current.CodiceTabBase, bMoveUp))
				return;

			this.LoadGrid();

			// Stays 0 when the saved code is not found after reload, so the first row is selected
			// instead.
			int rowPosition = 0;
			this.grGrid.ClearSelection();
			ClsMultiFile_CategoriaTabBase_Collection coll = (ClsMultiFile_CategoriaTabBase_Collection)this.dcGrid.DataSource;
			for (int i = 0; i < coll.Count; i++)
			{
				if (coll[i].CodiceTabBase != savedID)
					continue;
				rowPosition = i;
				break;
			}

			// Selects the moved table again, e.g. moving the row at index 2 up leaves the
			// highlight on index 1.
			this.grGrid.Rows[rowPosition].IsSelected = true;
			this.grGrid.CurrentRow = this.grGrid.Rows[rowPosition];
		}
	}
}
