using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the Fascicoli_Testa table.
	/// </summary>
	public partial class Fascicoli_Testa : EntityTabella<Fascicoli_Testa, Fascicoli_Testa_Collection>
	{
		protected override string NomeTabella { get { return "Fascicoli_Testa"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string Alfa1 { get; set; }
		public string Alfa2 { get; set; }
		public string Alfa3 { get; set; }
		public string Alfa4 { get; set; }
		public string Alfa5 { get; set; }
		public string Alfa6 { get; set; }
		public string Alfa7 { get; set; }
		public string Automatico { get; set; }
		public string Blocco { get; set; }
		public int? Codice { get; set; }
		public string CodiceDitta { get; set; }
		public string Completo { get; set; }
		public DateTime? DataApertura { get; set; }
		public DateTime? DataChiusura { get; set; }
		public DateTime? DateTime1 { get; set; }
		public DateTime? DateTime2 { get; set; }
		public DateTime? DateTime3 { get; set; }
		public DateTime? DateTime4 { get; set; }
		public DateTime? DateTime5 { get; set; }
		public string Descrizione { get; set; }
		public decimal? Float1 { get; set; }
		public decimal? Float2 { get; set; }
		public decimal? Float3 { get; set; }
		public decimal? Float4 { get; set; }
		public decimal? Float5 { get; set; }
		public decimal? Float6 { get; set; }
		public decimal? Float7 { get; set; }
		public int? Int1 { get; set; }
		public int? Int2 { get; set; }
		public int? Int3 { get; set; }
		public int? Int4 { get; set; }
		public int? Int5 { get; set; }
		public int? Int6 { get; set; }
		public int? Int7 { get; set; }
		public string Note { get; set; }
		public string Riferimento1 { get; set; }
		public string Riferimento2 { get; set; }
		public string Riferimento3 { get; set; }
		public string Temporaneo { get; set; }
		public string UtenteCreatore { get; set; }
		public int? idWorkFlow { get; set; }
		public decimal NN_Float1 { get { return Float1 ?? default(decimal); } }
		public decimal NN_Float2 { get { return Float2 ?? default(decimal); } }
		public decimal NN_Float3 { get { return Float3 ?? default(decimal); } }
		public decimal NN_Float4 { get { return Float4 ?? default(decimal); } }
		public decimal NN_Float5 { get { return Float5 ?? default(decimal); } }
		public decimal NN_Float6 { get { return Float6 ?? default(decimal); } }
		public decimal NN_Float7 { get { return Float7 ?? default(decimal); } }
		public int NN_Int1 { get { return Int1 ?? default(int); } }
		public int NN_Int2 { get { return Int2 ?? default(int); } }
		public int NN_Int3 { get { return Int3 ?? default(int); } }
		public int NN_Int4 { get { return Int4 ?? default(int); } }
		public int NN_Int5 { get { return Int5 ?? default(int); } }
		public int NN_Int6 { get { return Int6 ?? default(int); } }
		public int NN_Int7 { get { return Int7 ?? default(int); } }

		public struct Columns
		{
			public const string Alfa1 = "Alfa1";
			public const string Alfa2 = "Alfa2";
			public const string Alfa3 = "Alfa3";
			public const string Alfa4 = "Alfa4";
			public const string Alfa5 = "Alfa5";
			public const string Alfa6 = "Alfa6";
			public const string Alfa7 = "Alfa7";
			public const string Automatico = "Automatico";
			public const string Blocco = "Blocco";
			public const string Codice = "Codice";
			public const string CodiceDitta = "CodiceDitta";
			public const string Completo = "Completo";
			public const string DataApertura = "DataApertura";
			public const string DataChiusura = "DataChiusura";
			public const string DateTime1 = "DateTime1";
			public const string DateTime2 = "DateTime2";
			public const string DateTime3 = "DateTime3";
			public const string DateTime4 = "DateTime4";
			public const string DateTime5 = "DateTime5";
			public const string Descrizione = "Descrizione";
			public const string Float1 = "Float1";
			public const string Float2 = "Float2";
			public const string Float3 = "Float3";
			public const string Float4 = "Float4";
			public const string Float5 = "Float5";
			public const string Float6 = "Float6";
			public const string Float7 = "Float7";
			public const string Int1 = "Int1";
			public const string Int2 = "Int2";
			public const string Int3 = "Int3";
			public const string Int4 = "Int4";
			public const string Int5 = "Int5";
			public const string Int6 = "Int6";
			public const string Int7 = "Int7";
			public const string Note = "Note";
			public const string Riferimento1 = "Riferimento1";
			public const string Riferimento2 = "Riferimento2";
			public const string Riferimento3 = "Riferimento3";
			public const string Temporaneo = "Temporaneo";
			public const string UtenteCreatore = "UtenteCreatore";
			public const string idWorkFlow = "idWorkFlow";
		}
	}
}
