/*
 * Query builder for AS_VisibilitaVerificatore. The constructor gives the inherited EntityQuery its
 * base SELECT texts and registers both key columns as Int. GetCollection and GetCollectionPaged
 * pass the built command to AS_VisibilitaVerificatore.GetByDataReader, which maps the rows but
 * always reports a total of 0.
 */
using System.Data;

namespace Lanveren.Model.DB {
    public class AS_VisibilitaVerificatore_Query : EntityQuery { 

        public AS_VisibilitaVerificatore_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM AS_VisibilitaVerificatore) AS AS_VisibilitaVerificatore";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_VisibilitaVerificatore) AS AS_VisibilitaVerificatore";
			EntityQuery_ColumnSqlDbType tmp = new EntityQuery_ColumnSqlDbType();
			tmp.Add("CodiceTipoDocumento", SqlDbType.Int);
			tmp.Add("Anno", SqlDbType.Int);


			this.ColumnCollectionSqldbtype = tmp;

		}

       public AS_VisibilitaVerificatore_Collection GetCollection() {

			return AS_VisibilitaVerificatore.GetByDataReader(this.GetSqlCommand());

		}



		public AS_VisibilitaVerificatore_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia) {

			return AS_VisibilitaVerificatore.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));

		}

    }
    }
