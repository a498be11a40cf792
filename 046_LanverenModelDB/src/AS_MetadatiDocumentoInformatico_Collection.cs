/*
 * Holds AS_MetadatiDocumentoInformatico objects as a list;
 * AS_MetadatiDocumentoInformatico.GetByDataReader sets TotaleRighePerPaginazione from the first
 * row's totaleRigheQuery column, leaving 0 when that column is absent.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace Lanveren.Model.DB{
	/// <summary>
    /// Classe di collezioni della tabella   AS_MetadatiDocumentoInformatico
    /// </summary>
	[Serializable()]
	public class AS_MetadatiDocumentoInformatico_Collection : List<AS_MetadatiDocumentoInformatico> {
			
		private int _totaleRighePerPaginazione;
		
		public int TotaleRighePerPaginazione {
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
			
	}
}
