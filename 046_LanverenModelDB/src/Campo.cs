namespace Lanveren.Model.DB
{
	/// <summary>
	/// A column of a table as information_schema describes it (name and SQL type).
	/// </summary>
	public class Campo
	{
		public string Nome { get; set; }

		public string Tipo { get; set; }
	}
}
