using System;

using Telerik.WinControls;
using Telerik.WinControls.UI;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// The account part of the main window's menu: a separator, the search command (raising
    /// OnRadMenuCercaAccountView) and the logged-in user, added at the right of ParentRadMenu.
    /// </summary>
    public class UC_MenuAccountView : VELTADEX_UserControl
    {
        public event EventHandler OnRadMenuCercaAccountView;

        public RadMenu ParentRadMenu { get; set; }

        private RadMenuSeparatorItem radmnuSeparator1;
        private VELTADEX_RadMenuItem radmnuCerca;
        private VELTADEX_RadMenuItem radmnuAccount;

        /// <summary>(Re)builds the items: run again after login or a company change, the items are replaced.</summary>
        public void InitParentRadMenu()
        {
            if (ParentRadMenu == null) return;
            if (radmnuSeparator1 != null)
            {
                ParentRadMenu.Items.Remove(radmnuSeparator1);
                ParentRadMenu.Items.Remove(radmnuCerca);
                ParentRadMenu.Items.Remove(radmnuAccount);
            }
            radmnuSeparator1 = new RadMenuSeparatorItem { Name = "radmnuSeparator1" };
            radmnuCerca = new VELTADEX_RadMenuItem { Name = "radmnuCerca", Text = "Cerca" };
            radmnuCerca.Image = ClsUtilityTelerik.GetResourceIcon("icon_cerca");
            radmnuCerca.Click += (s, e) => OnRadMenuCercaAccountView?.Invoke(this, EventArgs.Empty);
            radmnuAccount = new VELTADEX_RadMenuItem { Name = "radmnuAccount" };
            radmnuAccount.Text = ClsFramework.IsAuthenticated() ? ClsFramework.Login + " - " + ClsFramework.CodiceDitta : "";
            ParentRadMenu.Items.Add(radmnuSeparator1);
            ParentRadMenu.Items.Add(radmnuCerca);
            ParentRadMenu.Items.Add(radmnuAccount);
        }
    }
}
