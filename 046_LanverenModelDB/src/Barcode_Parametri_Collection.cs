using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a collection of Barcode_Parametri objects. 
	/// This class is essentially a List&lt;Barcode_Parametri&gt;.
	/// </summary>
	[Serializable()]
	public class Barcode_Parametri_Collection : List<Barcode_Parametri>
	{
        public Barcode_Parametri_Collection()
        {
        }

        private int _totaleRighePerPaginazione;
        /// <summary>
        /// Filled only by paged queries; otherwise it stays 0 instead of holding the collection
        /// count.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    
	}
}
