using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a collection of Utenti objects.
	/// </summary>
	[Serializable()]
	public class Utenti_Collection : List<Utenti>
	{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
