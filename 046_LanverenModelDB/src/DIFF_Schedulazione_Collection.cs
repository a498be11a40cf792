/*
 * Holds DIFF_Schedulazione items as a serializable list, plus a TotaleRighePerPaginazione count
 * this class never sets itself.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a collection of DIFF_Schedulazione objects.
	/// </summary>
	[Serializable()]
	public class DIFF_Schedulazione_Collection : List<DIFF_Schedulazione>
	{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
