namespace Lanveren.Model.DB
{
	/// <summary>
	/// A barcode layout of a category as the data layer saves it: the header and its parts.
	/// </summary>
	public class ClsBarcodeMappatura
	{
		public Barcode_MappaturaTesta TestaDB { get; set; }

		public Barcode_MappaturaCorpo_Collection LstCorpoDB { get; set; }
	}
}
