/*
 * A list of TestaCategoria that the lookups fill, plus a settable total row count for paging that
 * those lookups never set.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
	[Serializable]
	public class TestaCategoria_Collection : List<TestaCategoria>
	{
		private int _totaleRighePerPaginazione;

		public int TotaleRighePerPaginazione
		{
			get
			{
				return _totaleRighePerPaginazione;
			}
			set
			{
				_totaleRighePerPaginazione = value;
			}
		}

		public TestaCategoria_Collection()
		{
		}
	}
}
