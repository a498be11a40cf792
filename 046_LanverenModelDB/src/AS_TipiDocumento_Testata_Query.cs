/*
 * Builds queries over the AS_TipiDocumento_Testata table. The constructor gives the inherited
 * EntityQuery two base SELECT texts and the SQL Server type of each column listed here. The two
 * getters take the command the base class builds, plain or paged, and pass it to
 * AS_TipiDocumento_Testata.GetByDataReader, which turns the result into a typed collection.
 */
using System.Data;

namespace Lanveren.Model.DB {
public class AS_TipiDocumento_Testata_Query : EntityQuery { 

public AS_TipiDocumento_Testata_Query()
		{
			// The table sits inside a subquery aliased with the table's own name, so column
			// references qualified as AS_TipiDocumento_Testata.Codice still resolve against the
			// outer query.
			this.select = "SELECT * FROM (SELECT * FROM AS_TipiDocumento_Testata) AS AS_TipiDocumento_Testata";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_TipiDocumento_Testata) AS AS_TipiDocumento_Testata";
			// Maps each column name to its SqlDbType. Only the fourteen columns added here are
			// registered on ColumnCollectionSqldbtype.
			EntityQuery_ColumnSqlDbType tmp = new EntityQuery_ColumnSqlDbType();
			tmp.Add("Codice", SqlDbType.Int);
			tmp.Add("Descrizione", SqlDbType.NVarChar);
			tmp.Add("AmmetteControlloProgressivi", SqlDbType.NVarChar);
			tmp.Add("Obbligatorio", SqlDbType.NVarChar);
			tmp.Add("TipoProceduraPostel", SqlDbType.NVarChar);
			tmp.Add("TipoDocZalveNix", SqlDbType.SmallInt);
			tmp.Add("flgDocEasy", SqlDbType.NVarChar);
			tmp.Add("CartellaDocEasy", SqlDbType.NVarChar);
			tmp.Add("ClasseDocumentaleDocEasy", SqlDbType.NVarChar);
			tmp.Add("LUL", SqlDbType.NVarChar);
			tmp.Add("flgArancia", SqlDbType.NVarChar);
			tmp.Add("TipologiaDocumentale", SqlDbType.NVarChar);
			tmp.Add("TipologiaFlusso", SqlDbType.NVarChar);
			tmp.Add("RuoloDitta", SqlDbType.NVarChar);


			this.ColumnCollectionSqldbtype = tmp;

		}

       public AS_TipiDocumento_Testata_Collection GetCollection() {

			return AS_TipiDocumento_Testata.GetByDataReader(this.GetSqlCommand());

		}



		public AS_TipiDocumento_Testata_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia) {

			return AS_TipiDocumento_Testata.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));

		}

    }
    }
