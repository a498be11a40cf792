/*
 * Grid with fixed defaults applied at construction: no row delete or cut, single selection, fill
 * column sizing, filtering through header buttons and the new-row line at the bottom. Its
 * context-menu handler empties menus opened on data cells, hides the column-chooser and hide
 * entries on headers, and appends Excel and CSV export items plus, when the grid's Tag is set, a
 * column-reset item. Each added item carries the grid in its Tag; the click handlers read it back,
 * confirm through a yes/no dialog, then pass the grid to the layout utility for export or mark its
 * Tag as RESET.
 */
using System;
using System.Linq;
using System.Windows.Forms;

using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.Localization;
using Telerik.WinControls.UI.Localization;


namespace Lanveren.BusinessObject.Utilities
{
  public class VELTADEX_RadGridView : RadGridView
  {
    protected string GetMsg(string codMsg)
    {
      return ClsSecurity.GetMsg(codMsg);
    }

    public override string ThemeClassName
    {
      get
      {
        return typeof(RadGridView).FullName;
      }
      set
      {
      }
    }

    /// <summary>
    /// Inizializzazione della griglia
    /// </summary>
    public VELTADEX_RadGridView()
    {
      InitControl();
    }

    private void InitControl()
    {
      ((System.ComponentModel.ISupportInitialize)this).BeginInit();
      ((System.ComponentModel.ISupportInitialize)this.MasterTemplate).BeginInit();
      // Each option is set on both the master template and the grid; filtering is on but the
      // filter row is hidden, so the header cell buttons carry the filter UI.
      this.MasterTemplate.EnableAlternatingRowColor = false;
      this.MasterTemplate.AllowRowHeaderContextMenu = false;
      this.MasterTemplate.AllowCellContextMenu = true;
      this.MasterTemplate.AllowColumnHeaderContextMenu = true;
      this.AllowColumnHeaderContextMenu = true;
      this.MasterTemplate.AllowDeleteRow = false;
      this.AllowDeleteRow = false;
      this.EnableAlternatingRowColor = false;
      this.MasterTemplate.EnableFiltering = true;
      this.MasterTemplate.EnableGrouping = false;
      this.EnableGrouping = false;
      this.EnableFiltering = true;
      this.ShowGroupPanel = true;
      this.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
      this.MultiSelect = false;
      this.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
      this.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
      this.ShowFilteringRow = false;
      this.ShowHeaderCellButtons = true;
      this.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
      this.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
      // Runs before any columns exist, so it sizes nothing here; later columns follow the Fill
      // mode.
      this.MasterTemplate.BestFitColumns();
      this.ContextMenuOpening += new Telerik.WinControls.UI.ContextMenuOpeningEventHandler(VELTADEX_RadGridView_ContextMenuOpening);
      ((System.ComponentModel.ISupportInitialize)this.MasterTemplate).EndInit();
      ((System.ComponentModel.ISupportInitialize)this).EndInit();
    }

    void VELTADEX_RadGridView_ContextMenuOpening(object sender, Telerik.WinControls.UI.ContextMenuOpeningEventArgs e)
    {
      VELTADEX_RadGridView radGridView = sender as VELTADEX_RadGridView;
      if (radGridView != null)
      {
        // Data-cell menus are emptied and the method returns, so cells show no entries even though
        // cell context menus are allowed.
        Telerik.WinControls.UI.GridDataCellElement currentCell = e.ContextMenuProvider as Telerik.WinControls.UI.GridDataCellElement;
        if (currentCell != null)
        {
          //ellimina tutti le voci di rightclick nelle celle
          e.ContextMenu.Items.Clear();
          return;
        }

        // Header menus keep every native entry except those whose text contains the localized
        // column-chooser or hide string, matched as substrings against the current grid
        // localization provider.
        Telerik.WinControls.UI.GridHeaderCellElement currentHeader = e.ContextMenuProvider as Telerik.WinControls.UI.GridHeaderCellElement;
        if (currentHeader != null)
        {
          //Nasconde la voce nativa in particolare la lingua italiano
          foreach (RadItem radItem in e.ContextMenu.Items)
          {
            string columnChooserMenuItem = LocalizationProvider<RadGridLocalizationProvider>.CurrentProvider.GetLocalizedString(RadGridStringId.ColumnChooserMenuItem);
            string hideMenuItem = LocalizationProvider<RadGridLocalizationProvider>.CurrentProvider.GetLocalizedString(RadGridStringId.HideMenuItem);

            if (radItem.Text.Contains(columnChooserMenuItem) || radItem.Text.Contains(hideMenuItem))
              radItem.Visibility = ElementVisibility.Collapsed;
            else
              radItem.Visibility = ElementVisibility.Visible;
          }
        }

        RadMenuItem rmiResetColonne;


        // Header menus and menus from any provider other than a data cell reach this point; each
        // item's Tag is the grid, so the click handler can find it.
        RadMenuItem rmiExportExcel = new RadMenuItem()
        {
          Text = this.GetMsg("6BEDF300-346D-421E-BAC0-2D3D1A2DE6BA")
        };
        rmiExportExcel.Click += new EventHandler(OnContextMenuExportToExcel);
        rmiExportExcel.Tag = sender;
        // Matching is by text, so an entry whose text is already in the menu is not added again.
        MenuItemAddSeparator(rmiExportExcel, e);

        RadMenuItem rmiExportCSV = new RadMenuItem()
        {
          Text = this.GetMsg("0F3E9316-7302-485C-98E6-7D1071E12C21")
        };
        rmiExportCSV.Click += new EventHandler(OnContextMenuExportToCsv);
        rmiExportCSV.Tag = sender;
        MenuItemAddSeparator(rmiExportCSV, e);

        // A null Tag leaves only the export items; a non-null Tag that prints as empty cancels the
        // whole menu, even though the exports were added; any other Tag appends a reset item.
        if (radGridView.Tag != null)
        {
          if (String.IsNullOrEmpty(radGridView.Tag.ToString()))
          {
            e.Cancel = true;
            return;
          }

          rmiResetColonne = new RadMenuItem()
            {
              Text = this.GetMsg("3C3C1E79-3610-4631-B2F5-121C2BF40A82")
            };
          rmiResetColonne.Click += new EventHandler(OnContextMenuResetItems);
          rmiResetColonne.Tag = sender;
          MenuItemAddSeparator(rmiResetColonne, e);
        }
      }
    }

    /// <summary>
    /// Event Click del menu contestuale per il reset delle colonne
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    void OnContextMenuResetItems(object sender, EventArgs e)
    {
      try
      {
        RadMenuItemBase radMenuItemBase = sender as RadMenuItemBase;
        // Any exception here, such as one from a null Tag, is swallowed without a message, unlike
        // in the export handlers.
        if (radMenuItemBase != null && !String.IsNullOrEmpty(radMenuItemBase.Tag.ToString()))
        {
          VELTADEX_RadGridView currentVELTADEX_RadGridView = (VELTADEX_RadGridView)radMenuItemBase.Tag;
          if (!String.IsNullOrEmpty(currentVELTADEX_RadGridView.Tag.ToString()))
          {
            // Anything but Yes leaves the grid untouched; on Yes the grid Tag becomes RESET and
            // the clicked item gets an empty Tag and is disabled, so a second click fails the
            // empty-tag test.
            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ATTENZIONE_RIPRISTINARE_IMPOSTAZIONI_DI_DEFAULT) != DialogResultBF.Yes)
              return;

            ///Reset del Tag
            currentVELTADEX_RadGridView.Tag = "RESET";
            ((RadMenuItemBase)sender).Tag = "";
            ((RadMenuItemBase)sender).Enabled = false;
          }
        }
      }
      catch
      {
        ///Errore non grave
      }
    }

    /// <summary>
    /// Event Click del menu contestuale per l'esportazione excel
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    void OnContextMenuExportToExcel(object sender, EventArgs e)
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        RadMenuItemBase radMenuItemBase = sender as RadMenuItemBase;
        if (radMenuItemBase != null)
        {
          // The opening handler set the Tag to the grid; a Tag of another type makes the cast
          // throw, which is reported through the exception handler.
          VELTADEX_RadGridView currentNCS_RadGridView = (VELTADEX_RadGridView)radMenuItemBase.Tag;
          if (currentNCS_RadGridView != null)
          {
            // Only an explicit No stops the export; any other result goes ahead, whereas the reset
            // needs an explicit Yes.
            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ESPORTAZIONE_DATI_EXCEL) == DialogResultBF.No)
              return;
            ClsUtilityLayoutGrid.ExportToExcel(currentNCS_RadGridView);
          }
        }
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "OnContextMenuExportToExcel");
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
    }

    /// <summary>
    /// Event Click del menu contestuale per l'esportazione csv
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    void OnContextMenuExportToCsv(object sender, EventArgs e)
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        RadMenuItemBase radMenuItemBase = sender as RadMenuItemBase;
        if (radMenuItemBase != null)
        {
          VELTADEX_RadGridView currentNCS_RadGridView = (VELTADEX_RadGridView)radMenuItemBase.Tag;
          if (currentNCS_RadGridView != null)
          {
            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ESPORTAZIONE_DATI_CSV) == DialogResultBF.No)
              return;
            ClsUtilityLayoutGrid.ExportToCsv(currentNCS_RadGridView);
          }
        }
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "OnContextMenuExportToCsv");
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
    }

    /// <summary>
    /// Aggiunge il MenuItem espoerta excel
    /// </summary>
    /// <param name="rmi">Menu da aggiungere</param>
    /// <param name="e">Evento form</param>
    private void MenuItemAddSeparator(RadMenuItem rmi, ContextMenuOpeningEventArgs e)
    {
      // Example: a menu holding two items gets a separator, then the new item; with one item or
      // none, the item is added without a separator.
      if (e.ContextMenu.Items.All(x => x.Text != rmi.Text))
      {
        if (e.ContextMenu.Items.Count > 1)
          e.ContextMenu.Items.Add(new RadMenuSeparatorItem());

        e.ContextMenu.Items.Add(rmi);
      }
    }

    /// <summary>
    /// Aggiunge dinamicamente una voce al menu del tasto destro del mouse
    /// </summary>
    /// <param name="context">Oggetto ContextMenuOpeningEventArgs</param>
    /// <param name="radItem">Nuovo item aggiunto</param>
    public void ContextMenuItemsAdd(ContextMenuOpeningEventArgs context, RadItem radItem)
    {
      // A disposed item is skipped; otherwise the item is appended to the menu that is opening.
      if (!radItem.IsDisposed)
      {
        foreach (RadItem item in context.ContextMenu.Items)
        {
          if (item == radItem)
          {
            break;
          }
        }
        context.ContextMenu.Items.Add(radItem);
      }
    }
  }
}
