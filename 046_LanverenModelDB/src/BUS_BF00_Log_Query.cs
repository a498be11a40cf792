/*
 * Configures the generic EntityQuery for BUS_BF00_Log. The constructor sets the base select texts
 * over the table and registers each column's SqlDbType in ColumnCollectionSqldbtype. The two
 * getters pass the command the base class builds, plain or paged, to BUS_BF00_Log.GetByDataReader.
 */
using System;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Data;

namespace Lanveren.Model.DB
{
	public class BUS_BF00_Log_Query : EntityQuery
	{
		public BUS_BF00_Log_Query() : base()
        {
			this.select = "SELECT * FROM (SELECT * FROM BUS_BF00_Log) AS BUS_BF00_Log";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_BF00_Log) AS BUS_BF00_Log";
			
			EntityQuery_ColumnSqlDbType ColSqldbType = new EntityQuery_ColumnSqlDbType();

			// These are the same SqlDbTypes that BUS_BF00_Log.AddParameters uses for the matching
			// parameters.
			ColSqldbType.Add("id", SqlDbType.Int);
			ColSqldbType.Add("AziendaBusiness", SqlDbType.NVarChar);
			ColSqldbType.Add("DittaBusiness", SqlDbType.NVarChar);
			ColSqldbType.Add("UtenteBusiness", SqlDbType.NVarChar);
			ColSqldbType.Add("OperazOggetto", SqlDbType.NVarChar);
			ColSqldbType.Add("Operaz", SqlDbType.NVarChar);
			ColSqldbType.Add("DtInserimento", SqlDbType.DateTime);
			ColSqldbType.Add("Note", SqlDbType.NVarChar);

            this.ColumnCollectionSqldbtype = ColSqldbType;

            
        }
        

        public BUS_BF00_Log_Collection GetCollection()
        {
            return BUS_BF00_Log.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// The collection carries a total row count only if the paged command returns a
        /// totaleRigheQuery column.
        /// </summary>
        public BUS_BF00_Log_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
        {
            return BUS_BF00_Log.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

	}
}
