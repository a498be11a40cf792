/*
 * List of BUS_BF00_Log rows from the loaders, plus TotaleRighePerPaginazione, which
 * GetByDataReader fills from the first row's totaleRigheQuery column and otherwise leaves at 0.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
namespace Lanveren.Model.DB
{
	[Serializable()]
	public class BUS_BF00_Log_Collection : List<BUS_BF00_Log>
	{

		private Int32 _totaleRighePerPaginazione;

	    public BUS_BF00_Log_Collection()
		{

		}
		
		public Int32 TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
		

	}
}
