/*
 * A list of Gruppi_AssociazioneUtenti with a settable total row count for paging.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a collection of Gruppi_AssociazioneUtenti objects.
	/// </summary>
	[Serializable()]
	public class Gruppi_AssociazioneUtenti_Collection : List<Gruppi_AssociazioneUtenti>
	{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
