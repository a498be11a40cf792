namespace PelvoVia
{
	/// <summary>
	/// One file to send in a batch, linked to its category through codCategoria and to its record
	/// through chiaveRecord.
	/// </summary>
	public class infoFile
	{
		#region "Properties"
		public int codCategoria{get; set;}
		public int chiaveRecord{get; set;}

		/// <summary>
		/// Path is stored relative, not absolute.
		/// </summary>
		public string nomeFile_Relativo{ get; set; }

		public bool bFirmato{get; set;}				// se file firmato o no
		public bool bConsideraRecord{get; set;}		// se considerare il record per la trasmissione file

		#endregion
	}
}
