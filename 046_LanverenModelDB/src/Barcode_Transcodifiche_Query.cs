/*
 * Configures the generic EntityQuery for Barcode_Transcodifiche. The constructor sets the base
 * select texts and each column's SqlDbType in ColumnCollectionSqldbtype. The getters hand the base
 * class's command, plain or paged, to Barcode_Transcodifiche.GetByDataReader.
 */
using System;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Data;

namespace Lanveren.Model.DB
{
	public class Barcode_Transcodifiche_Query : EntityQuery
	{
		public Barcode_Transcodifiche_Query() : base()
        {
			this.select = "SELECT * FROM (SELECT * FROM Barcode_Transcodifiche) AS Barcode_Transcodifiche";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Barcode_Transcodifiche) AS Barcode_Transcodifiche";
			
			EntityQuery_ColumnSqlDbType ColSqldbType = new EntityQuery_ColumnSqlDbType();

			// These are the same SqlDbTypes that Barcode_Transcodifiche.AddParameters gives the
			// matching parameters.
			ColSqldbType.Add("Id", SqlDbType.Int);
			ColSqldbType.Add("Tipo", SqlDbType.VarChar);
			ColSqldbType.Add("StringaDaSostituire", SqlDbType.VarChar);
			ColSqldbType.Add("StringaSostitutiva", SqlDbType.VarChar);

            this.ColumnCollectionSqldbtype = ColSqldbType;

            
        }
        

        public Barcode_Transcodifiche_Collection GetCollection()
        {
            return Barcode_Transcodifiche.GetByDataReader(GetSqlCommand());
        }

        public Barcode_Transcodifiche_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
        {
            return Barcode_Transcodifiche.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

	}
}
