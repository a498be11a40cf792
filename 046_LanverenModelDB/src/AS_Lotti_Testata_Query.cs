/*
 * Describes how AS_Lotti_Testata is queried through the EntityQuery base. The constructor sets the
 * base SELECT texts and a column-to-SqlDbType map. The two getters hand the command the base class
 * builds to AS_Lotti_Testata.GetByDataReader, which turns the rows into a collection. A caller
 * creates the query, adds its conditions through the inherited members, then calls GetCollection
 * or GetCollectionPaged. The constructor must run first, because it is what fills select,
 * selectTop1 and ColumnCollectionSqldbtype.
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace Lanveren.Model.DB
{
	/// <summary>
    /// Classe per utilizzo query della tabella   AS_Lotti_Testata
    /// </summary>
	public class AS_Lotti_Testata_Query : EntityQuery {

		public AS_Lotti_Testata_Query() {
			// The table is wrapped in a derived table aliased with its own name, so anything
			// appended after this text sees the same column names as the table itself; selectTop1
			// does the same after cutting the source to a single row.
			select = "SELECT * FROM (SELECT * FROM AS_Lotti_Testata) AS AS_Lotti_Testata";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_Lotti_Testata) AS AS_Lotti_Testata";
			// Pairs each column name with its SqlDbType; the map is handed to the base class only
			// at the end of the constructor, after all entries are added.
			EntityQuery_ColumnSqlDbType ColumnsType = new EntityQuery_ColumnSqlDbType();
			ColumnsType.Add("Codice",SqlDbType.Int);
			ColumnsType.Add("CodiceDitta",SqlDbType.NVarChar);
			ColumnsType.Add("CodDescrittivo",SqlDbType.NVarChar);
			ColumnsType.Add("TipoDocumento",SqlDbType.Int);
			ColumnsType.Add("ClasseRaggruppamento",SqlDbType.NVarChar);
			ColumnsType.Add("Stato",SqlDbType.NVarChar);
			ColumnsType.Add("DataCreazione",SqlDbType.DateTime);
			ColumnsType.Add("DataChiusura",SqlDbType.DateTime);
			ColumnsType.Add("DataFirma",SqlDbType.DateTime);
			ColumnsType.Add("InizioProgressivo",SqlDbType.Int);
			ColumnsType.Add("FineProgressivo",SqlDbType.Int);
			ColumnsType.Add("InizioProgressivoData",SqlDbType.DateTime);
			ColumnsType.Add("FineProgressivoData",SqlDbType.DateTime);
			ColumnsType.Add("ValoreCampoRottura",SqlDbType.NVarChar);
			ColumnsType.Add("CodSupportoArchiviazioneMassa",SqlDbType.NVarChar);
			ColumnsType.Add("Note",SqlDbType.NVarChar);
			ColumnsType.Add("ValoreCampoRottura2",SqlDbType.NVarChar);
			ColumnsType.Add("SaltaControlliProgrConAltriLotti",SqlDbType.NVarChar);
			ColumnsType.Add("NomeXmlPerInvioAPostel",SqlDbType.NVarChar);
			ColumnsType.Add("RespintoDaPostel",SqlDbType.NVarChar);
			ColumnsType.Add("AnnoImpostaZalveNix",SqlDbType.SmallInt);
			ColumnsType.Add("CodiceAnagraficaDittaZalveNix",SqlDbType.NVarChar);
			ColumnsType.Add("StatoDocEasy",SqlDbType.NVarChar);
			ColumnsType.Add("ScartiDocEasy",SqlDbType.NVarChar);
			ColumnsType.Add("SaltaControlliProgrInLotto",SqlDbType.NVarChar);
			ColumnsType.Add("Storicizzato",SqlDbType.NVarChar);
			ColumnsType.Add("CodiceBackup",SqlDbType.NVarChar);
			ColumnsType.Add("PDV_Codice",SqlDbType.NVarChar);
			ColumnsType.Add("PDV_VersioneSoftware",SqlDbType.NVarChar);
			ColumnsType.Add("PDV_ProduttoreSoftware",SqlDbType.NVarChar);
			ColumnsType.Add("PDV_DataCreazione",SqlDbType.DateTime);
			ColumnsType.Add("PDV_Stato",SqlDbType.NVarChar);
			ColumnsType.Add("PDV_utente",SqlDbType.NVarChar);
			ColumnsType.Add("PDV_Produttore_Nome",SqlDbType.NVarChar);
			ColumnsType.Add("PDV_Produttore_CodFiscale",SqlDbType.NVarChar);
			ColumnsType.Add("PDV_Destinatario_Nome",SqlDbType.NVarChar);
			ColumnsType.Add("PDV_Destinatario_CodFiscale",SqlDbType.NVarChar);
			ColumnsType.Add("PDA_Codice",SqlDbType.NVarChar);
			ColumnsType.Add("PDA_VersioneSoftware",SqlDbType.NVarChar);
			ColumnsType.Add("PDA_ProduttoreSoftware",SqlDbType.NVarChar);
			ColumnsType.Add("PDA_DataCreazione",SqlDbType.DateTime);
			ColumnsType.Add("PDA_Stato",SqlDbType.NVarChar);
			ColumnsType.Add("PDA_utente",SqlDbType.NVarChar);
			ColumnsType.Add("PDA_ResponsabileConservazione_Nome",SqlDbType.NVarChar);
			ColumnsType.Add("PDA_PDA_ResponsabileConservazione_CodFiscale",SqlDbType.NVarChar);
			ColumnsType.Add("SaltaControlliFirmaValida",SqlDbType.NVarChar);
			ColumnsType.Add("DataUltimaVerificaIntegrita",SqlDbType.DateTime);
			ColumnsType.Add("DataUltimaModifica",SqlDbType.DateTime);
			ColumnsType.Add("ID_LavorazioneFenberia",SqlDbType.Int);
			ColumnsType.Add("StatoFenberia",SqlDbType.NVarChar);
			// Text columns cannot be compared with equality in SQL Server, so filtering on
			// RdVFenberia or RdVArancia by equality would fail on the server.
			ColumnsType.Add("RdVFenberia",SqlDbType.Text);
			ColumnsType.Add("NomePacchettoVersamentoArancia",SqlDbType.NVarChar);
			ColumnsType.Add("NomeRapportoVersamentoArancia",SqlDbType.NVarChar);
			ColumnsType.Add("StatoArancia",SqlDbType.NVarChar);
			ColumnsType.Add("RdVArancia",SqlDbType.Text);
			ColumnsType.Add("PDA_Versione",SqlDbType.NVarChar);
			ColumnsType.Add("PDA_ID",SqlDbType.NVarChar);
			ColumnsType.Add("PDA_NomeFilePIndex",SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = ColumnsType;
		}

	    /// <summary>
	    /// Executes the command the base class builds from the conditions added so far; reading and
	    /// mapping the rows is left to AS_Lotti_Testata.GetByDataReader.
	    /// </summary>
	    public AS_Lotti_Testata_Collection GetCollection() {
			return AS_Lotti_Testata.GetByDataReader(GetSqlCommand());
		}
		
		/// <summary>
		/// numPagina may be null and, together with dimPagina and ordineGriglia, is passed
		/// unchanged to the base class's paged command builder; the result goes through the same
		/// row reader as GetCollection.
		/// </summary>
		public AS_Lotti_Testata_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia) {
			return AS_Lotti_Testata.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));			
		}			
	}
}
