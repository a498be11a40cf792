using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a collection of Parametri objects.
	/// </summary>
	[Serializable()]
	public class Parametri_Collection : List<Parametri>
	{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
