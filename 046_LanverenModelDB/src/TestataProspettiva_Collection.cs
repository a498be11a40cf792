/*
 * A serializable list of TestataProspettiva rows that also carries TotaleRighePerPaginazione, an
 * integer set and read by callers that starts at zero.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a collection of TestataProspettiva objects.
	/// </summary>
	[Serializable()]
	public class TestataProspettiva_Collection : List<TestataProspettiva>
	{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
