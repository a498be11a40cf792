/*
 * Plain data holders: a category code with its filters, each filter made of three string
 * properties.
 */
using System.Collections.Generic;

namespace PelvoVia
{
	public class infoCategoria
	{
		#region "Properties"
		public int codCategoria{get; set;}
		
		/// <summary>
		/// Null until a caller assigns a list.
		/// </summary>
		public List<infoFiltro> ListainfoFiltri{get; set;}

		#endregion
	}

	public class infoFiltro
	{
		#region "Properties"
		public string campoFiltro { get; set; }
		public string valoreFiltro { get; set; }
		public string operatyoreFiltro { get; set; }
		#endregion
	}
}
