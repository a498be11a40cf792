namespace Lanveren.Model.DB
{
	/// <summary>
	/// A field value of a document read from an import file: field name, type letter, whether it
	/// is a key field (used to find the document) and the value.
	/// </summary>
	public class Attributo
	{
		public string nomeCampo { get; set; }

		public int? numeroCampo { get; set; }

		public string TipoCampo { get; set; }

		public bool KeyCampo { get; set; }

		public string valoreCampo { get; set; }
	}
}
