/*
 * Event data carrying a TestaFascicolo as the new value for change notifications; the value is
 * stored as given and can be reassigned later.
 */
using System;
using System.Windows.Forms;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie.Fascicoli
{
	public class ChangedEventArgs : EventArgs
	{
	   public Lanveren.BusinessObject.GestoreFramework.TestaFascicolo NewValue { get; set; }
	   public ChangedEventArgs(Lanveren.BusinessObject.GestoreFramework.TestaFascicolo newValue)
	   {
		   this.NewValue = newValue;;
		}
	}
}
