namespace Lanveren.Model.DB
{
	/// <summary>
	/// A value of a category field, with the field it belongs to, as the data layer writes it into
	/// the category's data table.
	/// </summary>
	public class ClsValoriCorpoCategoria
	{
		public string Valore { get; set; }

		public StrutturaProspettive RecordStutturaProspettive { get; set; }
	}
}
