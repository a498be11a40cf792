/*
 * Holds the rows read from FW_UtenteFunzioneAccessoRapido as a serializable list, plus a row count
 * meant for paging that the entity's reader sets to 0.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Lista per il FW_UtenteFunzioneAccessoRapido_Collection
    /// </summary>
    [Serializable]
    public class FW_UtenteFunzioneAccessoRapido_Collection : List<FW_UtenteFunzioneAccessoRapido>
    {
		private int _totaleRighePerPaginazione;

		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
    }
}
