using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a collection of AS_Lotti_Corpo objects.
	/// </summary>
	[Serializable()]
	public class AS_Lotti_Corpo_Collection : List<AS_Lotti_Corpo>
	{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
