/*
 * Serializable list of Recent rows, filled by Recent.GetByDataReader, plus a pagination row total.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
	[Serializable]
	public class Recent_Collection : List<Recent>
	{
		#region Members

		private int _totaleRighePerPaginazione;

		#endregion

		#region Costruttore

		#endregion

		#region Proprietà

		#endregion

		#region Eventi

		#endregion

		#region Metodi

		#endregion

		#region Properties	
		/// <summary>
		/// Recent.GetByDataReader sets 0 here on its first row; an empty result leaves the default
		/// 0.
		/// </summary>
		public int TotaleRighePerPaginazione
		{ get { return _totaleRighePerPaginazione; } set{ _totaleRighePerPaginazione = value; } }
		
		#endregion
		
	}
}
