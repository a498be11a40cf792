namespace Lanveren.BusinessObject.Utilities.Utility
{
	/// <summary>
	/// A named value that fills a {parameter} of the queries of a database update script (queryXml).
	/// </summary>
	public class parametriDb
	{
		public string Nome { get; set; }

		public object Valore { get; set; }
	}
}
