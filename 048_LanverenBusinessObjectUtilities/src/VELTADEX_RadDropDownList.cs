/*
 * Drop-down list themed as the stock control; on load it sets autocomplete to suggest-and-append,
 * replacing any mode set before loading.
 */
using System.Windows.Forms;
using System.Drawing;
using Telerik.WinControls.UI;


namespace Lanveren.BusinessObject.Utilities
{
    public class VELTADEX_RadDropDownList : RadDropDownList
    {
        /// <summary>
        /// The getter reports the base type's name so theming matches the stock list; assignments
        /// are ignored.
        /// </summary>
        public override string ThemeClassName
        {
            get
            {
                return typeof(RadDropDownList).FullName;
            }
            set
            {
            }
        }

        public VELTADEX_RadDropDownList()
        {
            InitControl();
        }

        private void InitControl()
        {

        }

        protected override void OnLoad(Size desiredSize)
        {
            base.OnLoad(desiredSize);
            AutoCompleteMode = AutoCompleteMode.SuggestAppend;

        }

    }
}
