/*
 * Serializable list of GDPR_ElencoPassword entities with a paging row count, which
 * GDPR_ElencoPassword.GetByDataReader sets to 0.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Lista per il GDPR_ElencoPassword_Collection
    /// </summary>
    [Serializable]
    public class GDPR_ElencoPassword_Collection : List<GDPR_ElencoPassword>
    {
		private int _totaleRighePerPaginazione;

		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
    }
}
