using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
namespace Lanveren.Model.DB
{
	
	/// <summary>
	/// Has no members; it exists only under this name.
	/// </summary>
	public class Fascicoli_Testa_Validation
	{

		public Fascicoli_Testa_Validation()
		{
		}
	
	}
	/// <summary>
	/// Collezione della classe mappata Fascicoli_Testa.
	/// </summary>
	[Serializable()]
	public class Fascicoli_Testa_Collection : List<Fascicoli_Testa>
	{
		/// <summary>
		/// Costruttore di default.
		/// </summary>
		public Fascicoli_Testa_Collection()
		{}

		/// <summary>
		/// Holds a total row count for paging; the value depends on whoever sets it.
		/// </summary>
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione	{ 			get	{ return _totaleRighePerPaginazione; }			set	{ _totaleRighePerPaginazione = value; }		}
	}

	/// <summary>
	/// Gestisce le operazioni richiamabili sulla tabella Fascicoli_Testa.
	/// </summary>

	public class Fascicoli_Testa_Query : EntityQuery{
		/// <summary>
		/// Costruttore della classe Fascicoli_TestaQuery.
		/// </summary>
		public Fascicoli_Testa_Query()
		{
			// The table is wrapped in a derived table aliased with its own name, so added filters
			// and paging can refer to that alias.
			this.select = "SELECT * FROM (SELECT * FROM Fascicoli_Testa) AS Fascicoli_Testa";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Fascicoli_Testa) AS Fascicoli_Testa";
			EntityQuery_ColumnSqlDbType tipiCampi = new EntityQuery_ColumnSqlDbType();
			// Every column used in a filter must be listed here with its SqlDbType; the texts are
			// NVarChar and the numbered Int, DateTime and Float groups run from 1 to 7 or 5.
			tipiCampi.Add("Codice", SqlDbType.Int);
			tipiCampi.Add("CodiceDitta", SqlDbType.NVarChar);
			tipiCampi.Add("Descrizione", SqlDbType.NVarChar);
			tipiCampi.Add("UtenteCreatore", SqlDbType.NVarChar);
			tipiCampi.Add("Automatico", SqlDbType.NVarChar);
			tipiCampi.Add("Temporaneo", SqlDbType.NVarChar);
			tipiCampi.Add("DataApertura", SqlDbType.DateTime);
			tipiCampi.Add("DataChiusura", SqlDbType.DateTime);
			tipiCampi.Add("Note", SqlDbType.NVarChar);
			tipiCampi.Add("Riferimento1", SqlDbType.NVarChar);
			tipiCampi.Add("Riferimento2", SqlDbType.NVarChar);
			tipiCampi.Add("Riferimento3", SqlDbType.NVarChar);
			tipiCampi.Add("idWorkFlow", SqlDbType.Int);
			tipiCampi.Add("Blocco", SqlDbType.NVarChar);
			tipiCampi.Add("Completo", SqlDbType.NVarChar);
			tipiCampi.Add("Alfa1", SqlDbType.NVarChar);
			tipiCampi.Add("Alfa2", SqlDbType.NVarChar);
			tipiCampi.Add("Alfa3", SqlDbType.NVarChar);
			tipiCampi.Add("Alfa4", SqlDbType.NVarChar);
			tipiCampi.Add("Alfa5", SqlDbType.NVarChar);
			tipiCampi.Add("Alfa6", SqlDbType.NVarChar);
			tipiCampi.Add("Alfa7", SqlDbType.NVarChar);
			tipiCampi.Add("Int1", SqlDbType.Int);
			tipiCampi.Add("Int2", SqlDbType.Int);
			tipiCampi.Add("Int3", SqlDbType.Int);
			tipiCampi.Add("Int4", SqlDbType.Int);
			tipiCampi.Add("Int5", SqlDbType.Int);
			tipiCampi.Add("Int6", SqlDbType.Int);
			tipiCampi.Add("Int7", SqlDbType.Int);
			tipiCampi.Add("DateTime1", SqlDbType.DateTime);
			tipiCampi.Add("DateTime2", SqlDbType.DateTime);
			tipiCampi.Add("DateTime3", SqlDbType.DateTime);
			tipiCampi.Add("DateTime4", SqlDbType.DateTime);
			tipiCampi.Add("DateTime5", SqlDbType.DateTime);
			tipiCampi.Add("Float1", SqlDbType.Float);
			tipiCampi.Add("Float2", SqlDbType.Float);
			tipiCampi.Add("Float3", SqlDbType.Float);
			tipiCampi.Add("Float4", SqlDbType.Float);
			tipiCampi.Add("Float5", SqlDbType.Float);
			tipiCampi.Add("Float6", SqlDbType.Float);
			tipiCampi.Add("Float7", SqlDbType.Float);
			this.ColumnCollectionSqldbtype = tipiCampi;
		}
		
		/// <summary>
		/// Crea la collezione di Fascicoli_Testa ottenuta attraverso la corrente query.
		/// </summary>

		public Fascicoli_Testa_Collection GetCollection()
		{
			// The rows are mapped by Fascicoli_Testa.GetByDataReader, which is not in this file.
			return Fascicoli_Testa.GetByDataReader(GetSqlCommand());
		}
		
		/// <summary>
		/// Crea la collezione di Fascicoli_Testa ottenuta attraverso la corrente query.
		/// </summary>
		/// <param name="numPagina">Numero di pagina. Compreso fra 1 e n.</param>
		/// <param name="dimPagina">Numero di righe per ciascuna pagina.</param>
		/// <param name="ordineGriglia">Elenco di colonne per cui ordinare. Non inserire la clausola ORDER BY</param>


		public Fascicoli_Testa_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia){
			return Fascicoli_Testa.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
