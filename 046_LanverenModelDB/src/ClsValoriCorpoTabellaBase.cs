namespace Lanveren.Model.DB
{
	/// <summary>
	/// A value of a base-table field, with the field it belongs to, as the data layer writes it into
	/// the base table's data table.
	/// </summary>
	public class ClsValoriCorpoTabellaBase
	{
		public string Valore { get; set; }

		public CampiTabella RecordCampiTabella { get; set; }
	}
}
