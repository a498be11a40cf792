namespace Lanveren.Model.DB
{
	/// <summary>
	/// Who made a LOG_ATTIVITA_BUSINESSFILE row (the name is stored as its origin).
	/// </summary>
	public enum LOG_CLIENTE
	{
		/// <summary>
		/// The desktop program.
		/// </summary>
		CLIENTE = 0,
	}
}
