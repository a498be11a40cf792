/*
 * Plain data holder pairing a ClsASLottiTestata record with its list of category entries.
 */
using System.Collections.Generic;
using Lanveren.BusinessObject.GestoreFramework;

namespace PelvoVia
{
	public class infoLotto
	{
		#region "Properties"
		public ClsASLottiTestata Lotto{get; set;}
		public List<infoCategoria> ListainfoCategoria{get; set;}

		#endregion
	}
}
