using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a collection of TipiFileGestiti objects.
	/// </summary>
	[Serializable()]
	public class TipiFileGestiti_Collection : List<TipiFileGestiti>
	{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
