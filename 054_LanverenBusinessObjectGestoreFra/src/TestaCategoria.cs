/*
 * Holds one category header's settings (code, description, current folder, file counter, protocol,
 * encryption, validity months, notifications, watermark) and converts them to and from
 * Model.DB.TestataProspettiva records. The static lookups fetch model records and turn each into a
 * TestaCategoria through GetTestataDB. Update goes the other way through GetTestataDB_ByClass.
 * Versioning, protocol change and encryption are stored on the record as "S"/"N" strings, while
 * the watermark values are copied as they are. Most failures are passed to
 * ClsException.GestException and end as null or false rather than an exception reaching the
 * caller.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
	public class TestaCategoria : Cls_Base
	{
		private const string NomeClasse = "TestaCategoria";
		public static object senderStatico;

		private int? codice;

		private string descrizione = string.Empty;

		/// <summary>
		/// Starts at 1 for a new instance, unlike the other nullable numbers, which start at 0.
		/// </summary>
		private int? cartellaCorrente;

		private int? progressivoFile;

		private bool versioning;

		private bool selected;

		private string _TipoProtocollo;

		private string _SerieProtocollo;

		private bool ammettiCambioProtocollo;

		private bool documentiCriptati;

		/// <summary>
		/// Stays 0 when the loaded record has no value, because GetTestataDB copies it only when it
		/// is set; _NotificheUtenti behaves the same way.
		/// </summary>
		private int _NumeroMesiValiditaDocumenti;

		private int _NotificheUtenti;

		/// <summary>
		/// The watermark fields are internal, so other types in this assembly can read or set them
		/// without going through the properties.
		/// </summary>
		internal bool _AbilitaWatermark;

		internal string _TestoWatermark;

		internal string _FontWatermark;

		internal int _ArgbFontWatermark;

		internal bool _FlWatermarkPaginaEmptyPdf;

		public int? Codice
		{
			get
			{
				return codice;
			}
			set
			{
				codice = value;
			}
		}

		public string Descrizione
		{
			get
			{
				return descrizione;
			}
			set
			{
				descrizione = value;
			}
		}

		public int? CartellaCorrente
		{
			get
			{
				return cartellaCorrente;
			}
			set
			{
				cartellaCorrente = value;
			}
		}

		public int? ProgressivoFile
		{
			get
			{
				return progressivoFile;
			}
			set
			{
				progressivoFile = value;
			}
		}

		public bool Versioning
		{
			get
			{
				return versioning;
			}
			set
			{
				versioning = value;
			}
		}

		public bool Selected
		{
			get
			{
				return selected;
			}
			set
			{
				selected = value;
			}
		}

		public string TipoProtocollo
		{
			get
			{
				return _TipoProtocollo;
			}
			set
			{
				_TipoProtocollo = value;
			}
		}

		public string SerieProtocollo
		{
			get
			{
				return _SerieProtocollo;
			}
			set
			{
				_SerieProtocollo = value;
			}
		}

		public bool AmmettiCambioProtocollo
		{
			get
			{
				return ammettiCambioProtocollo;
			}
			set
			{
				ammettiCambioProtocollo = value;
			}
		}

		public bool DocumentiCriptati
		{
			get
			{
				return documentiCriptati;
			}
			set
			{
				documentiCriptati = value;
			}
		}

		public int NumeroMesiValiditaDocumenti
		{
			get
			{
				return _NumeroMesiValiditaDocumenti;
			}
			set
			{
				_NumeroMesiValiditaDocumenti = value;
			}
		}

		public int NotificheUtenti
		{
			get
			{
				return _NotificheUtenti;
			}
			set
			{
				_NotificheUtenti = value;
			}
		}

		public bool AbilitaWatermark
		{
			get
			{
				return _AbilitaWatermark;
			}
			set
			{
				_AbilitaWatermark = value;
			}
		}

		public string TestoWatermark
		{
			get
			{
				return _TestoWatermark;
			}
			set
			{
				_TestoWatermark = value;
			}
		}

		public string FontWatermark
		{
			get
			{
				return _FontWatermark;
			}
			set
			{
				_FontWatermark = value;
			}
		}

		public int ArgbFontWatermark
		{
			get
			{
				return _ArgbFontWatermark;
			}
			set
			{
				_ArgbFontWatermark = value;
			}
		}

		public bool FlWatermarkPaginaEmptyPdf
		{
			get
			{
				return _FlWatermarkPaginaEmptyPdf;
			}
			set
			{
				_FlWatermarkPaginaEmptyPdf = value;
			}
		}

		/// <summary>
		/// Sets the defaults a new category starts with: code 0, folder 1, file counter 0 and an
		/// empty description.
		/// </summary>
		public TestaCategoria(object sender = null)
			: base(sender)
		{
			codice = 0;
			cartellaCorrente = 1;
			progressivoFile = 0;
			descrizione = string.Empty;
			senderPerGestore = sender;
		}

		/// <summary>
		/// Builds a new model record from the current property values and calls Update on it. On
		/// any exception the full exception text goes into errore and the result is false; on
		/// success errore is left as the caller passed it.
		/// </summary>
		public bool Update(ref string errore)
		{
			try
			{
				Model.DB.TestataProspettiva testataDB_ByClass = GetTestataDB_ByClass();
				testataDB_ByClass.Update();
				return true;
			}
			catch (Exception ex)
			{
				errore = ex.ToString();
				return false;
			}
		}

		public static List<Lanveren.BusinessObject.Utilities.Utility.Categoria> GetListaCategorieByFascicolo(int idCodFascicolo)
		{
			// The framework's CodiceDitta is passed along with the given id, so the result also
			// depends on that global value.
			return Lanveren.Model.DB.filtro.GetListaCategorieByFascicolo(ClsFramework.CodiceDitta, idCodFascicolo);
		}

		/// <summary>
		/// Returns true even when no record matches, and then t is set to null. False means an
		/// exception occurred; in that case t keeps whatever the caller passed in.
		/// </summary>
		public static bool GetByDescrizione(string descCategoria, ref TestaCategoria t)
		{
			try
			{
				Model.DB.TestataProspettiva testataProspettiva = Model.DB.TestataProspettiva.GetByDescrizione(descCategoria);
				if (testataProspettiva != null)
				{
					t = GetTestataDB(testataProspettiva);
				}
				else
				{
					t = null;
				}
				return true;
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByDescrizione");
				return false;
			}
		}

		public static TestaCategoria_Collection GetCategorieTestataInLista(string[] codCategorie)
		{
			try
			{
				// Blank entries are dropped before querying. For example, {"3", "", null, "7"}
				// becomes {"3", "7"}. If every entry is blank, the method returns null without
				// calling the model. A null array throws inside the loop, and the catch turns that
				// into null.
				List<string> list = new List<string>();
				string[] array = codCategorie;
				foreach (string text in array)
				{
					if (!string.IsNullOrEmpty(text))
					{
						list.Add(text);
					}
				}
				if (list.Count == 0)
				{
					return null;
				}
				codCategorie = list.ToArray();
				// The restriction flag is true only when the VisualizzaTutteCategorieInRicerca
				// parameter is off and the user is not an administrator. It is passed to the query
				// together with the current login and CodiceDitta.
				bool flag = !ClsParametri.GetRecordParametri().VisualizzaTutteCategorieInRicerca;
				if (ClsFramework.IsAmministratore)
				{
					flag = false;
				}
				Model.DB.TestataProspettiva_Collection testataProspettiva_Collection = Model.DB.TestataProspettiva.GetCategorieTestataInLista(codCategorie, flag, ClsFramework.Login, ClsFramework.CodiceDitta);
				TestaCategoria_Collection testaCategoria_Collection = new TestaCategoria_Collection();
				if (testataProspettiva_Collection != null)
				{
					foreach (Model.DB.TestataProspettiva item in testataProspettiva_Collection)
					{
						testaCategoria_Collection.Add(GetTestataDB(item));
					}
					return testaCategoria_Collection;
				}
				// A null result from the model gives null here, not an empty collection, so
				// callers must check for both.
				return null;
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCategorieTestataInLista");
				return null;
			}
		}

		/// <summary>
		/// Copies every property onto a new model record. The three booleans become "S" for true
		/// and "N" for false, matching what GetTestataDB reads back.
		/// </summary>
		private Model.DB.TestataProspettiva GetTestataDB_ByClass()
		{
			try
			{
				Model.DB.TestataProspettiva testataProspettiva = new Model.DB.TestataProspettiva();
				testataProspettiva.CartellaCorrente = CartellaCorrente;
				testataProspettiva.Codice = Codice;
				testataProspettiva.Descrizione = Descrizione;
				testataProspettiva.ProgressivoFile = ProgressivoFile;
				testataProspettiva.Versioning = (Versioning ? "S" : "N");
				testataProspettiva.SerieProtocollo = SerieProtocollo;
				testataProspettiva.TipoProtocollo = TipoProtocollo;
				testataProspettiva.AmmettiCambioProtocollo = (AmmettiCambioProtocollo ? "S" : "N");
				testataProspettiva.NumeroMesiValiditaDocumenti = NumeroMesiValiditaDocumenti;
				testataProspettiva.DocumentiCriptati = (DocumentiCriptati ? "S" : "N");
				testataProspettiva.NotificheUtenti = NotificheUtenti;
				testataProspettiva.AbilitaWatermark = AbilitaWatermark;
				testataProspettiva.TestoWatermark = TestoWatermark;
				testataProspettiva.FontWatermark = FontWatermark;
				testataProspettiva.ArgbFontWatermark = ArgbFontWatermark;
				testataProspettiva.FlWatermarkPaginaEmptyPdf = FlWatermarkPaginaEmptyPdf;
				return testataProspettiva;
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTestataDB_ByClass");
				return null;
			}
		}

		/// <summary>
		/// Only the exact string "S" maps to true. "N", lowercase "s" and null all give false.
		/// Watermark values are read through the NN_ accessors of the record.
		/// </summary>
		private static TestaCategoria GetTestataDB(Model.DB.TestataProspettiva t)
		{
			try
			{
				TestaCategoria testaCategoria = new TestaCategoria(null);
				testaCategoria.CartellaCorrente = t.CartellaCorrente;
				testaCategoria.Codice = t.Codice;
				testaCategoria.Descrizione = t.Descrizione;
				testaCategoria.ProgressivoFile = t.ProgressivoFile;
				testaCategoria.Versioning = (t.Versioning == "S");
				testaCategoria.SerieProtocollo = t.SerieProtocollo;
				testaCategoria.TipoProtocollo = t.TipoProtocollo;
				testaCategoria.AmmettiCambioProtocollo = (t.AmmettiCambioProtocollo == "S");
				// A missing value leaves the constructor default of 0 rather than failing.
				if (t.NumeroMesiValiditaDocumenti.HasValue)
				{
					testaCategoria.NumeroMesiValiditaDocumenti = t.NumeroMesiValiditaDocumenti.Value;
				}
				testaCategoria.DocumentiCriptati = (t.DocumentiCriptati == "S");
				if (t.NotificheUtenti.HasValue)
				{
					testaCategoria.NotificheUtenti = t.NotificheUtenti.Value;
				}
				testaCategoria.AbilitaWatermark = t.NN_AbilitaWatermark;
				testaCategoria.TestoWatermark = t.TestoWatermark;
				testaCategoria.FontWatermark = t.FontWatermark;
				testaCategoria.ArgbFontWatermark = t.NN_ArgbFontWatermark;
				testaCategoria.FlWatermarkPaginaEmptyPdf = t.NN_FlWatermarkPaginaEmptyPdf;
				return testaCategoria;
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTestataDB");
				return null;
			}
		}

		/// <summary>
		/// Returns null both when no record has this key and when an exception occurs, so callers
		/// cannot tell the two cases apart from the result.
		/// </summary>
		public static TestaCategoria GetByPk(int codCategoria)
		{
			try
			{
				Model.DB.TestataProspettiva testataProspettiva = Model.DB.TestataProspettiva.GetByPk(codCategoria);
				if (testataProspettiva != null)
				{
					return GetTestataDB(testataProspettiva);
				}
				return null;
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
				return null;
			}
		}

		public static TestaCategoria_Collection GetAllCollection()
		{
			try
			{
				// The list is ordered by the Descrizione column; the same null-versus-empty rule
				// as GetCategorieTestataInLista applies.
				Model.DB.TestataProspettiva_Collection testataProspettiva_Collection = Model.DB.TestataProspettiva.GetAllCollection_Ord("Descrizione");
				TestaCategoria_Collection testaCategoria_Collection = new TestaCategoria_Collection();
				if (testataProspettiva_Collection != null)
				{
					foreach (Model.DB.TestataProspettiva item in testataProspettiva_Collection)
					{
						testaCategoria_Collection.Add(GetTestataDB(item));
					}
					return testaCategoria_Collection;
				}
				return null;
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
				return null;
			}
		}

		/// <summary>
		/// Checks the text first, then the font, and reports only the first one that is missing or
		/// empty. It checks them whatever AbilitaWatermark says. On success err stays null.
		/// </summary>
		public bool ValidaWatermark(out string err)
		{
			err = null;
			try
			{
				if (string.IsNullOrEmpty(TestoWatermark))
				{
					err = clsErrori.GetErrorDescription(enumErrore.ERR_3168);
					return false;
				}
				if (string.IsNullOrEmpty(FontWatermark))
				{
					err = clsErrori.GetErrorDescription(enumErrore.ERR_3169);
					return false;
				}
				return true;
			}
			catch (Exception ex)
			{
				err = ex.ToString();
			}
			// Reached only after the catch, with err holding the exception text.
			return false;
		}
	}
}
