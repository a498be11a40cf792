/*
 * List of Barcode_Transcodifiche rows from the loaders, with a TotaleRighePerPaginazione count
 * that GetByDataReader leaves at 0.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
namespace Lanveren.Model.DB
{
	[Serializable()]
	public class Barcode_Transcodifiche_Collection : List<Barcode_Transcodifiche>
	{

		private Int32 _totaleRighePerPaginazione;

	    public Barcode_Transcodifiche_Collection()
		{

		}
		
		public Int32 TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
		

	}
}
