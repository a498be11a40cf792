/*
 * Check box element created by VELTADEX_RadCheckBox; it reports RadCheckBoxElement as its theme
 * type, so it gets standard check box styling.
 */
using System;
using System.Windows.Forms;

using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.BusinessObject.Utilities
{
    /// <summary>
    /// Element used by VELTADEX_RadCheckBox.
    /// </summary>
    public class VELTADEX_RadCheckBoxElement : RadCheckBoxElement
    {
        protected override Type ThemeEffectiveType
        {
            get
            {
                return typeof(RadCheckBoxElement);
            }
        }
    }
}
