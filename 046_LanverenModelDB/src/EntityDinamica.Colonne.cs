using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
	public static partial class EntityDinamica
	{
		/// <summary>
		/// Command that drops a field's column from the data table of a category (prefix Fascicoli)
		/// or base table (prefix Tabelle), as GetDropCommand drops the whole table. When the table or
		/// the field is not found, CommandText stays empty.
		/// </summary>
		private static SqlCommand GetDropColonnaCommand(int? CodiceTabella, int? CodiceCampo, ClsStrutture.Prefisso prefisso)
		{
			SqlCommand comando = new SqlCommand();
			if (!CodiceTabella.HasValue || !CodiceCampo.HasValue)
				return comando;

			if (prefisso == ClsStrutture.Prefisso.Fascicoli)
			{
				TestataProspettiva testata = TestataProspettiva.GetByPk(CodiceTabella.Value);
				StrutturaProspettive campo = StrutturaProspettive.GetByPk(CodiceTabella.Value, CodiceCampo.Value);
				if (testata != null && campo != null)
					comando.CommandText = " ALTER TABLE " + DelimitaNome(prefisso.ToString() + testata.Descrizione) + " DROP COLUMN " + DelimitaNome(campo.Nome);
			}
			if (prefisso == ClsStrutture.Prefisso.Tabelle)
			{
				Tabelle tabella = Tabelle.GetByPk(CodiceTabella.Value);
				CampiTabella campo = CampiTabella.GetByPk(CodiceTabella.Value, CodiceCampo.Value);
				if (tabella != null && campo != null)
					comando.CommandText = " ALTER TABLE " + DelimitaNome(prefisso.ToString() + tabella.Descrizione) + " DROP COLUMN " + DelimitaNome(campo.Nome);
			}
			return comando;
		}
	}
}
