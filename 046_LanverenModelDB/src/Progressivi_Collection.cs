using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a collection of Progressivi objects.
	/// </summary>
	[Serializable()]
	public class Progressivi_Collection : List<Progressivi>
	{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
