using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;

using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.Localization;
using Telerik.WinControls.UI.Localization;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

using Lanveren.Resources;


namespace Lanveren.BusinessObject.Utilities
{
  /// <summary>
  /// Base window for the application: on load it forces Italian culture and the grid/dock
  /// localization, turns messages on, and loads saved grid layouts; on closing it restores the
  /// message mode, saves the layouts and optionally releases the module lock.
  /// </summary>
  public class VELTADEX_RadForm : RadForm
  {
    #region "Proprietà"
    public bool CC_Elimina;
    public string CC_PK_NomeForm;
    /// <summary>
    /// When true, the derived form handles grid layouts itself, so the automatic load in OnLoad and
    /// save in OnClosing are both skipped.
    /// </summary>
    public bool InizializzaLayoutGrigliePers = false;
    #endregion

    #region "Metodi privati"

    private void InitializeComponent()
    {
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(VELTADEX_RadForm));
      ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
      this.SuspendLayout();
      // 
      // VELTADEX_RadForm
      // 
      this.ClientSize = new System.Drawing.Size(292, 267);
      this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
      this.Name = "VELTADEX_RadForm";
      this.RootElement.ApplyShapeToControl = true;
      ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
      this.ResumeLayout(false);

    }

    /// <summary>
    /// Nasconde i separatori adiacenti risalendo i suoi parent
    /// </summary>
    /// <param name="radMenuItemRoot">Elemento da disattivare</param>
    private void MenuItemDeactiveParent(RadMenuItem radMenuItemRoot)
    {
      // Walks up the menu hierarchy recursively, collapsing the separators on either side of each
      // level; the recursion stops at the first parent that is not a RadMenuItem.
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        if (radMenuItemRoot != null && radMenuItemRoot.HierarchyParent != null && radMenuItemRoot.HierarchyParent is RadMenuItem)
        {
          RadMenuItem radMenuItemParent = radMenuItemRoot.HierarchyParent as RadMenuItem;
          
          if (radMenuItemRoot.Previous is RadMenuSeparatorItem)
            (radMenuItemRoot.Previous as RadMenuSeparatorItem).Visibility = ElementVisibility.Collapsed;

          if (radMenuItemRoot.Next is RadMenuSeparatorItem)
            (radMenuItemRoot.Next as RadMenuSeparatorItem).Visibility = ElementVisibility.Collapsed;

          MenuItemDeactiveParent(radMenuItemParent);
        }
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "MenuItemDeactiveParent");
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
    }

    /// <summary>
    /// Attiva e rende visibili i suoi parent
    /// </summary>
    /// <param name="radMenuItemRoot">Elemento da attivare</param>
    private void MenuItemActiveParent(RadMenuItem radMenuItemRoot)
    {
      // Unlike the deactivate path, this shows every parent and only the separator before each
      // item, so a trailing separator stays as it was.
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        if (radMenuItemRoot != null && radMenuItemRoot.HierarchyParent != null && radMenuItemRoot.HierarchyParent is RadMenuItem)
        {
          RadMenuItem radMenuItemParent = radMenuItemRoot.HierarchyParent as RadMenuItem;
          radMenuItemParent.Visibility = ElementVisibility.Visible;
          if (radMenuItemRoot.Previous is RadMenuSeparatorItem)
            (radMenuItemRoot.Previous as RadMenuSeparatorItem).Visibility = ElementVisibility.Visible;

          MenuItemActiveParent(radMenuItemParent);
        }
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "MenuItemActiveParent");
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
    }
    #endregion

    #region "Event Form"
    /// <summary>
    /// Eventi di Form
    /// </summary>
    /// <param name="e"></param>
    protected override void OnLoad(EventArgs e)
    {
      base.OnLoad(e);
      Application.CurrentCulture = new System.Globalization.CultureInfo("it-IT");
      // The provider is replaced only when its type name differs, so opening many forms does not
      // create a new localization object each time.
      if (LocalizationProvider<RadGridLocalizationProvider>.CurrentProvider.GetType().Name != "RadGridLocalization")
        LocalizationProvider<RadGridLocalizationProvider>.CurrentProvider = new RadGridLocalization();

      if (LocalizationProvider<RadDockLocalizationProvider>.CurrentProvider.GetType().Name != "RadDockLocalization")
        LocalizationProvider<RadDockLocalizationProvider>.CurrentProvider = new RadDockLocalization();

      // Assigning Text to itself makes the title be set again once the Italian culture and
      // localization are in place.
      if (this.Text != null)
        this.Text = this.Text;
      //Messaggio attivo
      ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Visibile;
      ClsException.VisualizzaMessaggio = true;
      if (!InizializzaLayoutGrigliePers)
      {
        ClsUtilityLayoutGrid.InizializzaLayoutGriglie(this);
      }
    }

    protected override void OnFormClosing(FormClosingEventArgs e)
    {
      // The base raises FormClosing first (Closing has already run), and the steps below are
      // skipped if a Closing or FormClosing handler set e.Cancel, so layouts are saved and the lock
      // is released only when the form really closes.
      base.OnFormClosing(e);
      if (e.Cancel)
        return;
      //Ripristino il tipo di messaggio iniziale se non sono stati disabilitate
      ClsException.TipoMessaggio = ClsException.TipoMessaggioAttuale;

      // VisualizzaMessaggio is kept consistent with the restored TipoMessaggio, because OnLoad may
      // have forced it to Visibile.
      if (ClsException.TipoMessaggio == ClsStrutture.enumMessaggeType.Visibile)
        ClsException.VisualizzaMessaggio = true;
      else
        ClsException.VisualizzaMessaggio = false;

      //Salvataggio delle configurazioni griglia
      if (!InizializzaLayoutGrigliePers)
      {
        ClsUtilityLayoutGrid.SaveLayoutGriglie(this);
      }

      //Elimina le impegnative
      if (CC_Elimina)
      {
        // The form key must be set before the call, since EliminaImpegnoModuliUtente reads it from
        // the static ClsSecurity field.
        ClsSecurity.cc_PK_NomeForm = CC_PK_NomeForm;
        ClsSecurity.EliminaImpegnoModuliUtente();
      }
    }

    protected override void OnClosed(EventArgs e)
    {
      base.OnClosed(e);

      // Full blocking collection after every close, to release what the form held; it runs on the
      // UI thread, so closing waits for it.
      GC.Collect();
      // Without RegisterForFullGCNotification these two return NotApplicable at once; Mono has
      // them unimplemented (NotImplementedException), which is the same no-op.
      try { GC.WaitForFullGCApproach(); GC.WaitForFullGCComplete(); } catch (NotImplementedException) { }
      GC.WaitForPendingFinalizers();
      GC.Collect();
    }

    protected override void OnResizeBegin(EventArgs e)
    {
      base.OnResizeBegin(e);

      //Ripristino il tipo di messaggio iniziale 
      ClsException.TipoMessaggio = ClsException.TipoMessaggioAttuale;
    }

    protected override void OnResizeEnd(EventArgs e)
    {
      base.OnResizeEnd(e);

      //Ripristino il tipo di messaggio iniziale 
      if (ClsException.TipoMessaggio == ClsStrutture.enumMessaggeType.Visibile)
        ClsException.VisualizzaMessaggio = true;
    }
    #endregion

    #region "Metodi pubblici"

    protected VELTADEX_RadForm()
      : base()
    {
      //Inizializzo i controlli
      InitControl();
      // Design mode is passed so that the theme set-up can behave differently inside the designer.
      ClsUtilityTelerik.InizializzaApplicationTheme(this.IsDesignMode);
    }

    protected void InitControl()
    {
      ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
      this.SuspendLayout();
      // 
      // VELTADEX_RadForm
      // 
      this.Icon = GlobalResources.favicon;
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.ClientSize = new System.Drawing.Size(292, 267);
      this.Name = "VELTADEX_RadForm";
      this.RootElement.ApplyShapeToControl = true;
      ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
      this.ResumeLayout(false);
    }

    /// <summary>
    /// Reports the plain RadForm theme class so that the subclass picks up the theme styles of
    /// RadForm; the setter ignores any value it is given.
    /// </summary>
    public override string ThemeClassName
    {
      get
      {
        return typeof(RadForm).FullName;
      }
      set
      {
      }
    }

    /// <summary>
    /// Prefixes the title with the parent's title, e.g. "Anagrafica" under "Clienti" becomes
    /// "Clienti : Anagrafica"; any other parent type leaves the title unchanged.
    /// </summary>
    public void SetText(object parentForm)
    {
      if (parentForm != null && parentForm is VELTADEX_RadForm)
      {
        this.Text = (parentForm as VELTADEX_RadForm).Text + " : " + this.Text;
      }
    }

    public string GetMsg(string codMsg)
    {
      return ClsSecurity.GetMsg(codMsg);
    }

    public bool IsConnessioneAttiva
    {
      get
      {
        return ClsFramework.TestConnessione();
      }
    }

    /// <summary>
    /// Imposta Visibility = ElementVisibility.Collapsed nei sottomenu
    /// </summary>
    /// <param name="radMenuItemRoot">Oggetto radmenu da reimpostare</param>
    public void MenuItemReset(RadMenuItem radMenuItemRoot)
    {
      Cursor.Current = Cursors.WaitCursor;
      RadItemOwnerCollection child = new RadItemOwnerCollection();
      try
      {
        if (radMenuItemRoot != null)
        {
          child = radMenuItemRoot.Items;
          // Only exact RadMenuItem and separator types are collapsed; subclasses such as
          // VELTADEX_RadMenuItem fail the GetType equality test and are left as they are.
          foreach(RadItem item in child)
          {
            if (item.GetType() == typeof(RadMenuItem))
            {
              item.Visibility = ElementVisibility.Collapsed;
              MenuItemReset(item as RadMenuItem);
            }
            else if (item.GetType() == typeof(RadMenuSeparatorItem))
            {
              item.Visibility = ElementVisibility.Collapsed;
            }
          }
        }
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "MenuItemReset");
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
    }

    /// <summary>
    /// Rende visibile e attiva l'elemento ripristinando i parent
    /// </summary>
    /// <param name="radMenuItemRoot">Elemento da attivare</param>
    public void MenuItemActivate(RadMenuItem radMenuItemRoot)
    {
      //Attiva l'elemento chiamante
      radMenuItemRoot.Visibility = ElementVisibility.Visible;
      //Ricerca gli elementi dello stesso livello e attiva il chiamente verificando anche se è attivo
      MenuItemActiveParent(radMenuItemRoot);
    }
    
    /// <summary>
    /// Rende invisibile l'elemento nascondendo i separatori risalendo i parent
    /// </summary>
    /// <param name="radMenuItemRoot">Elemento da disattivare</param>
    public void MenuItemDeactivate(RadMenuItem radMenuItemRoot)
    {
      //Disattiva l'elemento chiamante
      radMenuItemRoot.Visibility = ElementVisibility.Collapsed;
      //Nasconde i separatori adiacenti risalendo i parent
      MenuItemDeactiveParent(radMenuItemRoot);
    }

    #endregion
  }
}
