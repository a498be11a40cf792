/*
 * Holds DIFF_Link_CampiOggetto_CampiCategoria items as a serializable list, plus a
 * TotaleRighePerPaginazione count that this class never sets itself.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a collection of DIFF_Link_CampiOggetto_CampiCategoria objects.
	/// </summary>
	[Serializable()]
	public class DIFF_Link_CampiOggetto_CampiCategoria_Collection : List<DIFF_Link_CampiOggetto_CampiCategoria>
	{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
