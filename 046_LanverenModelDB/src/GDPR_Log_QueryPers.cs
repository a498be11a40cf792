namespace Lanveren.Model.DB
{
	/// <summary>
	/// GDPR_Log query on a select of the caller's own (for instance joined with the category
	/// descriptions); filters use the column types of GDPR_Log_Query.
	/// </summary>
	public class GDPR_Log_QueryPers : GDPR_Log_Query
	{
		public GDPR_Log_QueryPers(string sqlSelect)
		{
			this.select = sqlSelect;
			this.selectTop1 = sqlSelect;
		}
	}
}
