/*
 * Declares an empty validation class with only a default constructor, and a list of
 * Gruppi_Anagrafe items that also carries one settable integer total.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
namespace Lanveren.Model.DB
{
	public class Gruppi_Anagrafe_Validation
	{

		public Gruppi_Anagrafe_Validation()
		{
		}
	
	}
	/// <summary>
	/// Collezione della classe mappata Gruppi_Anagrafe.
	/// </summary>
	[Serializable()]
	public class Gruppi_Anagrafe_Collection : List<Gruppi_Anagrafe>
	{
		/// <summary>
		/// Costruttore di default.
		/// </summary>
		public Gruppi_Anagrafe_Collection()
		{}

		/// <summary>
		/// Stays 0 until a caller sets it; adding or removing items does not change it, so it can
		/// differ from Count.
		/// </summary>
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione	{ 			get	{ return _totaleRighePerPaginazione; }			set	{ _totaleRighePerPaginazione = value; }		}
	}
}
