using System.Data;
using System.Data.SqlClient;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Classe di tipo query, per questo motivo ci sono diversi metodi che ne permetton un uso dinamico 
	/// sia nelle condizioni di filtro sia per quanto riguarda l'ordinamento delle tuple restituite
	/// </summary>
	public class HH_Parametri_Weltario_Query : EntityQuery
	{
		/// <summary>
		/// Costruttore di default
		/// </summary>
		public HH_Parametri_Weltario_Query()
		{
			// Each select is wrapped as a derived table aliased with the table name, so the outer
			// query sees the same name and columns.
			select = "SELECT * FROM (SELECT * FROM HH_Parametri_Weltario) AS HH_Parametri_Weltario";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM HH_Parametri_Weltario) AS HH_Parametri_Weltario";

			// Maps each column to its SqlDbType for the base query. Keep it in step with Columns
			// and AddParameters.
			EntityQuery_ColumnSqlDbType tmpListColumns = new EntityQuery_ColumnSqlDbType();
			tmpListColumns.Add("Id", SqlDbType.Int);
			tmpListColumns.Add("CodCategoriaSchedeMatricola", SqlDbType.Int);
			tmpListColumns.Add("NomeCampoBarcodeSchedeMatr", SqlDbType.VarChar);

			ColumnCollectionSqldbtype = tmpListColumns;
		}

		/// <summary>
		/// Restituisce una lista di oggetti del tipo raccolto in query
		/// </summary>
		public HH_Parametri_Weltario_Collection GetCollection()
		{
			// Rows are read through GetByDataReader, which opens its own connection for this
			// command.
			return HH_Parametri_Weltario.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// Restituisce la lista raccolta nella query corrente, usando la paginazione del database. 
		/// Restituisce un attribuyo nuovo della collection: TotaleRighePerPaginazione, da passare in input alla chiamata successiva.
		/// </summary>
		/// <param name="numPagina">Numero di pagina da visualizzare</param>
		/// <param name="dimPagina">Numero massimo di elementi visualizzabili in una singola pagina</param>
		/// <param name="ordineGriglia">Nome del campo e tipo di ordinamento</param>
		public HH_Parametri_Weltario_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// The paged command is read by GetByDataReader, which sets TotaleRighePerPaginazione
			// to 0 on the first row.
			return HH_Parametri_Weltario.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}

	}
}
