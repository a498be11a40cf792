/*
 * Keeps one static object reference that is shared across the whole process.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System.Windows.Forms;
using Telerik.WinControls;

namespace TelerikWinFormGriglie 
{
    public class Cls_BaseUtilityInterfaccia
    {
        /// <summary>
        /// Starts as null until some code assigns it.
        /// </summary>
        public static object senderUtilityInterfaccia;
    }
}
