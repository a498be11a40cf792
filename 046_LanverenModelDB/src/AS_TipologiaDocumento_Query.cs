/*
 * Query builder for AS_TipologiaDocumento. The constructor gives the inherited EntityQuery its
 * base SELECT texts and the NVarChar type of both columns. GetCollection and GetCollectionPaged
 * pass the built command to AS_TipologiaDocumento.GetByDataReader, which maps the rows and picks
 * up any totaleRigheQuery count.
 */
using System.Data;

namespace Lanveren.Model.DB {
    public class AS_TipologiaDocumento_Query : EntityQuery { 

        public AS_TipologiaDocumento_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM AS_TipologiaDocumento) AS AS_TipologiaDocumento";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_TipologiaDocumento) AS AS_TipologiaDocumento";
			EntityQuery_ColumnSqlDbType tmp = new EntityQuery_ColumnSqlDbType();
			tmp.Add("Tipologiadocumentale", SqlDbType.NVarChar);
			tmp.Add("Descrizione", SqlDbType.NVarChar);


			this.ColumnCollectionSqldbtype = tmp;

		}

       public AS_TipologiaDocumento_Collection GetCollection() {

			return AS_TipologiaDocumento.GetByDataReader(this.GetSqlCommand());

		}



		public AS_TipologiaDocumento_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia) {

			return AS_TipologiaDocumento.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));

		}

    }
    }
