using System;
using System.Collections.Generic;
using System.Data.SqlClient;
namespace Lanveren.Model.DB
{
	/// <summary>
	/// A list of messages plus a pagination total that the loader sets.
	/// </summary>
	[Serializable]
	public class FW_Messaggi_Collection : List<FW_Messaggi>
	{
		#region TotaleRighePerPaginazione

		private int _totaleRighePerPaginazione;

		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}

		#endregion TotaleRighePerPaginazione


		/// <summary>
		/// Restituisce una Collection CLONE con l'elemento in oggetto per primo seguito dagli elementi della collection
		/// </summary>

		public FW_Messaggi_Collection AggiungiElementoZero( FW_Messaggi elemento )
		{
			// Builds a new collection and leaves this one unchanged. For example, [A, B] with X
			// gives [X, A, B]. The items are the same references.
			var ris = new FW_Messaggi_Collection() { elemento };

			ris.AddRange( this);

			return ris;
		}

	}
}
