/*
 * Reads rows of the Ditte table into a list that also carries a total row count for paging. The
 * query sets its SELECT texts and the SQL types of Codice and Descrizione, gets a command from the
 * base class and passes it to Ditte.GetByDataReader to fill the collection.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Data.SqlClient;

namespace Lanveren.Model.DB {
	[Serializable]
	public class Ditte_Collection : List<Ditte> {
		private int _totaleRighePerPaginazione = 0;
		public Ditte_Collection() : base() { }
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}

	public class Ditte_Query : EntityQuery {

		public Ditte_Query() : base() {
			this.select = "SELECT * FROM (SELECT * FROM Ditte) AS Ditte";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Ditte) AS Ditte";
			EntityQuery_ColumnSqlDbType col = new EntityQuery_ColumnSqlDbType();
			col.Add("Codice", SqlDbType.VarChar);
			col.Add("Descrizione", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = col;
		}

		public Ditte_Collection GetCollection() {
			return Ditte.GetByDataReader(this.GetSqlCommand());
		}
		/// <summary>
		/// The page number may be null; how that case is handled is left to GetSqlCommandPaged,
		/// which builds the paged command.
		/// </summary>
		public Ditte_Collection GetCollectionPaged(int? numPagina, int dimPagina, String ordineGriglia) {
			return Ditte.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
