/*
 * Converts document-category body rows between the database model type As_CategorieDocumentiCorpo
 * and this business object, and checks a category's mapping to a document type before saving.
 * GetAllCollection and GetByCodiceCategoria fetch model rows and turn each into an instance
 * through GetDB; Salva goes the other way through ValorizzaRecordByDB and hands the model
 * collection to its own Save. Between the two sides, the model's "S"/"N" strings become bool
 * properties and the model's Expr10 becomes TipiDocumento_CodCampo. Salva runs Valida first, and
 * Valida ends with ValidaEsistenzaMappatura. Failures are reported through
 * ClsException.GestException and surface as a null or false return rather than an exception.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// One row of a category's field list, joined with the document-type column it is linked to;
    /// also the entry point for loading, validating and saving those rows.
    /// </summary>
    public class ClsAsCategorieDocumentiCorpo : Cls_Base
	{
		#region Dichiarazione Variabili
		public static object senderStatico;
		const string NomeClasse = "ClsAsCategorieDocumentiCorpo";
		#endregion

		#region Costruttore
		/// <summary>
		/// Used by GetDB to build each loaded item without a caller reference.
		/// </summary>
		public ClsAsCategorieDocumentiCorpo()
		{
		}

		/// <summary>
		/// Costruttore per l'accesso ai metodi non statici.
		/// </summary>
		/// <param name="sender">This del form chiamante.</param>
		public ClsAsCategorieDocumentiCorpo(object sender)
			: base(sender)
		{
		}

		#endregion

		#region Proprietà della Classe

		/// <summary>
		/// CategoriaDescrizione, CategoriaTipo and CategoriaLunghezza are passed to
		/// ConfrontaCampiTipo in Valida as the first group, compared against Tipo and Lunghezza.
		/// </summary>
		private string _CategoriaDescrizione;
		public string CategoriaDescrizione
		{
			get { return _CategoriaDescrizione; }
			set { _CategoriaDescrizione = value; }
		}

		private string _CategoriaTipo;
		public string CategoriaTipo
		{
			get { return _CategoriaTipo; }
			set { _CategoriaTipo = value; }
		}

		/// <summary>
		/// Summed through .Value in ValidaEsistenzaMappatura when several fields share one
		/// alphanumeric column, so a null here throws there; Valida's catch turns that into a false
		/// result.
		/// </summary>
		private short? _CategoriaLunghezza;
		public short? CategoriaLunghezza
		{
			get { return _CategoriaLunghezza; }
			set { _CategoriaLunghezza = value; }
		}

		private string _Descrizione;
		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}

		private string _Tipo;
		public string Tipo
		{
			get { return _Tipo; }
			set { _Tipo = value; }
		}

		private short? _Lunghezza;
		public short? Lunghezza
		{
			get { return _Lunghezza; }
			set { _Lunghezza = value; }
		}

        /// <summary>
        /// Like every bool property in this class, stored in the model as "S" for true and "N" for
        /// false. GetDB maps only an exact "S" to true, so "N", null, "s" or any other text all
        /// load as false.
        /// </summary>
        private bool _ProgressivoNumerico;
		public bool ProgressivoNumerico
		{
			get { return _ProgressivoNumerico; }
			set { _ProgressivoNumerico = value; }
		}

        private bool _ProgressivoDataDa;
        public bool ProgressivoDataDa
		{
			get { return _ProgressivoDataDa; }
			set { _ProgressivoDataDa = value; }
		}

        private bool _ProgressivoDataA;
        public bool ProgressivoDataA
		{
			get { return _ProgressivoDataA; }
			set { _ProgressivoDataA = value; }
		}

		/// <summary>
		/// GetDB appends the group suffix to this text when CodGruppo is set, and
		/// ValorizzaRecordByDB copies the value as it stands, suffix included.
		/// </summary>
		private string _DescrizioneTabellaBase;
		public string DescrizioneTabellaBase
		{
			get { return _DescrizioneTabellaBase; }
			set { _DescrizioneTabellaBase = value; }
		}

		private int? _CodScheda;
		public int? CodScheda
		{
			get { return _CodScheda; }
			set { _CodScheda = value; }
		}

		private int? _NumCampo;
		public int? NumCampo
		{
			get { return _NumCampo; }
			set { _NumCampo = value; }
		}

		private int? _CodGruppo;
		public int? CodGruppo
		{
			get { return _CodGruppo; }
			set { _CodGruppo = value; }
		}

		private int? _CodCategoria;
		public int? CodCategoria
		{
			get { return _CodCategoria; }
			set { _CodCategoria = value; }
		}

		private int? _CodCampoCategoria;
		public int? CodCampoCategoria
		{
			get { return _CodCampoCategoria; }
			set { _CodCampoCategoria = value; }
		}

		private int? _CodCampoTipoDocumento;
		public int? CodCampoTipoDocumento
		{
			get { return _CodCampoTipoDocumento; }
			set { _CodCampoTipoDocumento = value; }
		}

		/// <summary>
		/// Carried in the model as Expr10. A non-null value links this field to a document-type
		/// column; Valida and ValidaEsistenzaMappatura read only this property to decide linkage.
		/// </summary>
		private int? _TipiDocumento_CodCampo;
		public int? TipiDocumento_CodCampo
		{
			get { return _TipiDocumento_CodCampo; }
			set { _TipiDocumento_CodCampo = value; }
		}

		private int? _CodTipoDocumento;
		public int? CodTipoDocumento
		{
			get { return _CodTipoDocumento; }
			set { _CodTipoDocumento = value; }
		}

        private bool _CampoDiSistema;
        public bool CampoDiSistema
		{
			get { return _CampoDiSistema; }
			set { _CampoDiSistema = value; }
		}

        private bool _Visibile;
        public bool Visibile
		{
			get { return _Visibile; }
			set { _Visibile = value; }
		}

        private bool _CampoRottura;
        public bool CampoRottura
		{
			get { return _CampoRottura; }
			set { _CampoRottura = value; }
		}

        private bool _Obbligatorio;
        public bool Obbligatorio
		{
			get { return _Obbligatorio; }
			set { _Obbligatorio = value; }
		}

        private bool _CampoControlloProgrLottoPrecedenti;
        public bool CampoControlloProgrLottoPrecedenti
		{
			get { return _CampoControlloProgrLottoPrecedenti; }
			set { _CampoControlloProgrLottoPrecedenti = value; }
		}

		private string _CodiceMetadatoPostel;
		public string CodiceMetadatoPostel
		{
			get { return _CodiceMetadatoPostel; }
			set { _CodiceMetadatoPostel = value; }
		}

        private bool _DataInizioValiditaDocumenti;
        public bool DataInizioValiditaDocumenti
		{
			get { return _DataInizioValiditaDocumenti; }
			set { _DataInizioValiditaDocumenti = value; }
		}

        private bool _DataFineValiditaDocumenti;
        public bool DataFineValiditaDocumenti
		{
			get { return _DataFineValiditaDocumenti; }
			set { _DataFineValiditaDocumenti = value; }
		}

		private int? _CodCampo;
		public int? CodCampo
		{
			get { return _CodCampo; }
			set { _CodCampo = value; }
		}

		private string _Nome;
		public string Nome
		{
			get { return _Nome; }
			set { _Nome = value; }
		}

		private string _ValDefault;
		public string ValDefault
		{
			get { return _ValDefault; }
			set { _ValDefault = value; }
		}

        private bool _CampoAggiuntivo;
        public bool CampoAggiuntivo
		{
			get { return _CampoAggiuntivo; }
			set { _CampoAggiuntivo = value; }
		}

        private bool _Univoco;
        public bool Univoco
		{
			get { return _Univoco; }
			set { _Univoco = value; }
		}

        private bool _CampoCategoriaObbligatorio;
        public bool CampoCategoriaObbligatorio
		{
			get { return _CampoCategoriaObbligatorio; }
			set { _CampoCategoriaObbligatorio = value; }
		}

		private string _Metadato;
		public string Metadato
		{
			get { return _Metadato; }
			set { _Metadato = value; }
		}

        private bool _NascondiAdUtente;
        public bool NascondiAdUtente
		{
			get { return _NascondiAdUtente; }
			set { _NascondiAdUtente = value; }
		}

		private int? _CodTabella;
		public int? CodTabella
		{
			get { return _CodTabella; }
			set { _CodTabella = value; }
		}

		private int? _Posizione;
		public int? Posizione
		{
			get { return _Posizione; }
			set { _Posizione = value; }
		}

        private bool _ChiavePrimaria;
        public bool ChiavePrimaria
		{
			get { return _ChiavePrimaria; }
			set { _ChiavePrimaria = value; }
		}

        private bool _ammettiSpazio;
        public bool ammettiSpazio
		{
			get { return _ammettiSpazio; }
			set { _ammettiSpazio = value; }
        }

    #endregion

		/// <summary>
		/// Builds the model record from the current property values, the reverse of GetDB: each
		/// bool becomes "S" or "N" and TipiDocumento_CodCampo goes to Expr10. On an exception it
		/// logs under "ValorizzaRecordByDB" and returns null.
		/// </summary>
		public Lanveren.Model.DB.As_CategorieDocumentiCorpo ValorizzaRecordByDB()
		{
			try
			{
				return new Lanveren.Model.DB.As_CategorieDocumentiCorpo
				{
					CategoriaDescrizione = this.CategoriaDescrizione,
					CategoriaTipo = this.CategoriaTipo,
					CategoriaLunghezza = this.CategoriaLunghezza,
					Descrizione = this.Descrizione,
					Tipo = this.Tipo,
					Lunghezza = this.Lunghezza,
					//se è true la stringa sarà 'S' altrimenti 'N'
					ProgressivoNumerico = this.ProgressivoNumerico == true ? "S" : "N",
					ProgressivoDataDa = this.ProgressivoDataDa == true ? "S" : "N",
					ProgressivoDataA = this.ProgressivoDataA == true ? "S" : "N",
					CodScheda = this.CodScheda,
					DescrizioneTabellaBase = this.DescrizioneTabellaBase,
					NumCampo = this.NumCampo,
					CodGruppo = this.CodGruppo,
					CodCategoria = this.CodCategoria,
					CodCampoCategoria = this.CodCampoCategoria,
					CodCampoTipoDocumento = this.CodCampoTipoDocumento,
					Expr10 = this.TipiDocumento_CodCampo,
					CodTipoDocumento = this.CodTipoDocumento,
					CampoDiSistema = this.CampoDiSistema == true ? "S" : "N",
					Visibile = this.Visibile == true ? "S" : "N",
					CampoRottura = this.CampoRottura == true ? "S" : "N",
					Obbligatorio = this.Obbligatorio == true ? "S" : "N",
					CampoControlloProgrLottoPrecedenti = this.CampoControlloProgrLottoPrecedenti == true ? "S" : "N",
					CodiceMetadatoPostel = this.CodiceMetadatoPostel,
					DataInizioValiditaDocumenti = this.DataInizioValiditaDocumenti == true ? "S" : "N",
					DataFineValiditaDocumenti = this.DataFineValiditaDocumenti == true ? "S" : "N",
					CodCampo = this.CodCampo,
					Nome = this.Nome,
					ValDefault = this.ValDefault,
					CampoAggiuntivo = this.CampoAggiuntivo == true ? "S" : "N",
					Univoco = this.Univoco == true ? "S" : "N",
					CampoCategoriaObbligatorio = this.CampoCategoriaObbligatorio == true ? "S" : "N",
					Metadato = this.Metadato,
					NascondiAdUtente = this.NascondiAdUtente == true ? "S" : "N",
					CodTabella = this.CodTabella,
					Posizione = this.Posizione,
					ChiavePrimaria = this.ChiavePrimaria == true ? "S" : "N",
					ammettiSpazio = this.ammettiSpazio == true ? "S" : "N"
				};
			}
			catch (Exception ex)
			{ BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB"); return null; }
		}

		/// <summary>
		/// Returns an empty collection when the model returns null and returns null only when an
		/// exception is caught, so callers must tell the two apart.
		/// </summary>
		public static ClsAsCategorieDocumentiCorpo_Collection GetAllCollection()
		{
			try
			{
				Lanveren.Model.DB.As_CategorieDocumentiCorpo_Collection coll = Lanveren.Model.DB.As_CategorieDocumentiCorpo.GetAllCollection();
				ClsAsCategorieDocumentiCorpo_Collection retColl = new ClsAsCategorieDocumentiCorpo_Collection();

				if (coll != null)
				{
					// Each model row is converted through GetDB, keeping the model's order.
					foreach (Lanveren.Model.DB.As_CategorieDocumentiCorpo item in coll)
					{
						retColl.Add(GetDB(item));
					}
				}

				return retColl;
			}
			catch (Exception ex)
			{ BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection"); return null; }
		}

		/// <summary>
		/// Copies one model row into a new instance field by field, turning "S"/"N" strings into
		/// bools. An exception is logged under "GetDB" and yields null.
		/// </summary>
		private static ClsAsCategorieDocumentiCorpo GetDB(Lanveren.Model.DB.As_CategorieDocumentiCorpo t)
		{
			try
			{
				ClsAsCategorieDocumentiCorpo item = new ClsAsCategorieDocumentiCorpo();

				item.CategoriaDescrizione = t.CategoriaDescrizione;
				item.CategoriaTipo = t.CategoriaTipo;
				item.CategoriaLunghezza = t.CategoriaLunghezza;
				item.Descrizione = t.Descrizione;
				item.Tipo = t.Tipo;
				item.Lunghezza = t.Lunghezza;
				item.ProgressivoNumerico = t.ProgressivoNumerico == "S" ? true : false;
				item.ProgressivoDataDa = t.ProgressivoDataDa == "S" ? true : false;
				item.ProgressivoDataA = t.ProgressivoDataA == "S" ? true : false;
				item.CodScheda = t.CodScheda;
				// Example: "Fatture" with CodGruppo 3 becomes "Fatture ( gruppo 3 )"; a null
				// description with group 3 becomes " ( gruppo 3 )", because string concatenation
				// treats null as empty.
				item.DescrizioneTabellaBase = t.DescrizioneTabellaBase;

				//attacco il codice gruppo alla label tipo raccolta per non confonderlo con quello principale al form
				if (t.CodGruppo != null)
					item.DescrizioneTabellaBase = item.DescrizioneTabellaBase + " ( gruppo " + t.CodGruppo.Value.ToString() + " )";

				item.NumCampo = t.NumCampo;
				item.CodGruppo = t.CodGruppo;
				item.CodCategoria = t.CodCategoria;
				item.CodCampoCategoria = t.CodCampoCategoria;
				item.CodCampoTipoDocumento = t.CodCampoTipoDocumento;
				// Expr10 is the model's name for the linked document-type column.
				item.TipiDocumento_CodCampo = t.Expr10;
				item.CodTipoDocumento = t.CodTipoDocumento;
				item.CampoDiSistema = t.CampoDiSistema == "S" ? true : false;
				item.Visibile = t.Visibile == "S" ? true : false;
				item.CampoRottura = t.CampoRottura == "S" ? true : false;
				item.Obbligatorio = t.Obbligatorio == "S" ? true : false;
				item.CampoControlloProgrLottoPrecedenti = t.CampoControlloProgrLottoPrecedenti == "S" ? true : false;
				item.CodiceMetadatoPostel = t.CodiceMetadatoPostel;
				item.DataInizioValiditaDocumenti = t.DataInizioValiditaDocumenti == "S" ? true : false;
				item.DataFineValiditaDocumenti = t.DataFineValiditaDocumenti == "S" ? true : false;
				item.CodCampo = t.CodCampo;
				item.Nome = t.Nome;
				item.ValDefault = t.ValDefault;
				item.CampoAggiuntivo = t.CampoAggiuntivo == "S" ? true : false;
				item.Univoco = t.Univoco == "S" ? true : false;
				item.CampoCategoriaObbligatorio = t.CampoCategoriaObbligatorio == "S" ? true : false;
				item.Metadato = t.Metadato;
				item.NascondiAdUtente = t.NascondiAdUtente == "S" ? true : false;
				item.CodTabella = t.CodTabella;
				item.Posizione = t.Posizione;
				item.ChiavePrimaria = t.ChiavePrimaria == "S" ? true : false;
				item.ammettiSpazio = t.ammettiSpazio == "S" ? true : false;

				return item;
			}
			catch (Exception ex)
			{ BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetDB"); return null; }
		}

		/// <summary>
		/// Same conversion as GetAllCollection, but passes both arguments unchanged to the model
		/// query; an empty collection means no rows were found, null means an exception was caught.
		/// </summary>
		public static ClsAsCategorieDocumentiCorpo_Collection GetByCodiceCategoria(int codiceCategoria, bool bVisualizzaCampoSistema)
		{
			try
			{
				Lanveren.Model.DB.As_CategorieDocumentiCorpo_Collection coll = Lanveren.Model.DB.As_CategorieDocumentiCorpo.GetByCodiceCategoria(codiceCategoria, bVisualizzaCampoSistema);
				ClsAsCategorieDocumentiCorpo_Collection retColl = new ClsAsCategorieDocumentiCorpo_Collection();

				if (coll != null)
				{
					foreach (Lanveren.Model.DB.As_CategorieDocumentiCorpo item in coll)
					{
						retColl.Add(GetDB(item));
					}
				}

				return retColl;
			}
			catch (Exception ex)
			{ BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByCodiceCategoria"); return null; }
		}

        /// <summary>
        /// Converts the given fields to model records, builds or loads the category association,
        /// validates it, and only then saves the fields. Returns false without saving when
        /// validation fails.
        /// </summary>
        public bool Salva( ClsAsCategorieDocumentiCorpo_Collection collCampiAss, int codiceCategoria, int codTipoDocumento, string codClasseRaggruppamento, bool bRendiCampiObbligatoriIncategoria, out string Err)
        {
            Err = "";
            Lanveren.Model.DB.As_CategorieDocumentiCorpo_Collection collAsCampiCorpoDoc = new Lanveren.Model.DB.As_CategorieDocumentiCorpo_Collection();
            // Conversion happens before validation, so every item is converted even when Salva
            // ends up returning false.
            foreach (ClsAsCategorieDocumentiCorpo item in collCampiAss)
            {
                collAsCampiCorpoDoc.Add(item.ValorizzaRecordByDB());
            }

            // A category with no stored association gets a new one marked IsNew, so Valida always
            // receives a non-null object.
            var categAss = ClsCategorieAs.GetByCodCategoria(codiceCategoria);
            if (categAss == null)
            {
                categAss = new ClsCategorieAs();

                categAss.IsNew = true;

                categAss.CodCategoria = codiceCategoria;
            }

            // These are overwritten on both new and loaded associations so Valida checks the
            // values about to be saved, not the stored ones.
            categAss.CodClasseRaggruppamento = codClasseRaggruppamento;
            categAss.CodTipoDocumento = codTipoDocumento;
            
            // The validation message stays in this local; on failure Err is returned as "", and
            // the message reaches the user only through GestException, because bstampaErrore is
            // passed as true.
            string erroreRet = "";

            //Validazione per evitare che si salvi categoria associata non completa.
            if(this.Valida(categAss, collCampiAss, codClasseRaggruppamento,out erroreRet, true) == false)
                return false;

            // The outcome and any error text come from the model collection's Save, which receives
            // Err by reference.
            return collAsCampiCorpoDoc.Save(codiceCategoria, codTipoDocumento, codClasseRaggruppamento, bRendiCampiObbligatoriIncategoria, ref Err);
        }


        /// <summary>
        /// Runs the checks in a fixed order and stops at the first failure, putting its message in
        /// erroreRet and, when bstampaErrore is true, also reporting it through GestException. A
        /// category whose CodTipoDocumento is 0 passes without any check.
        /// </summary>
        public bool Valida(ClsCategorieAs categoriaAssociata, ClsAsCategorieDocumentiCorpo_Collection collCampiAss, string codClasseRaggruppamento, out string erroreRet, bool bstampaErrore)
        {
            try
            {
                // Set first so every successful path returns an empty message.
                erroreRet = "";

                //Se la categoria non ha associato alcun tipo documento.
                if (categoriaAssociata.CodTipoDocumento == 0)
                    return true;

                // A null CodTipoDocumento does not equal 0, so it gets past the early exit above
                // and is rejected by the null check further down, unless an earlier check fails
                // first.
                bool bCollegato = false;

                foreach (ClsAsCategorieDocumentiCorpo item in collCampiAss)
                {
                    //Almeno un campo della categoria che deve essere mappato con una colonna di tipo documento della tabella AS_CorpoTipoDocumento è collegato.
                    if (item.TipiDocumento_CodCampo != null)
                    {
                        bCollegato = true;

                        // One linked field is enough for this check, so the loop stops at the
                        // first.
                        break;
                    }
                }

                //Nessun campo della categoria collegato ad una colonna del tipo documento.
                if (bCollegato == false)
                {
                    erroreRet = "Attenzione non sono stati collegati tutti i campi previsti per il tipo documento associato alla categoria";
                    if (bstampaErrore)
                        BusinessObject.Utilities.Utility.ClsException.GestException(erroreRet, Utility.enumErrorType.ERRORE, "Valida");

                    return false;
                }

                //Se codidice classe raggruppamento è vuoto, codice tipo documento NON NULL.
                if (string.IsNullOrEmpty(codClasseRaggruppamento) && categoriaAssociata.CodTipoDocumento != 0)
                {
                    erroreRet = "Inserire la classe raggruppamento.";

                    if (bstampaErrore)
                        BusinessObject.Utilities.Utility.ClsException.GestException(erroreRet, Utility.enumErrorType.ERRORE, "Valida");

                    return false;
                }
                
                if (categoriaAssociata.CodTipoDocumento == null)
                {
                    erroreRet = "Codice tipo Documento obbligatorio.";
                    
                    if (bstampaErrore)
                        BusinessObject.Utilities.Utility.ClsException.GestException(erroreRet, Utility.enumErrorType.ERRORE, "Valida");

                    return false;
                }
                
                // A code that does not match any document type gets the same message as a missing
                // code.
                var tipoDocumento = TestaTipoDocumento.GetByPk(categoriaAssociata.CodTipoDocumento.Value);
                
                if(tipoDocumento == null)
                {
                    erroreRet = "Codice tipo Documento obbligatorio.";

                    if (bstampaErrore)
                        BusinessObject.Utilities.Utility.ClsException.GestException(erroreRet, Utility.enumErrorType.ERRORE, "Valida");

                    return false;
                }
               
                //Se CodClasseRaggruppamento è vuoto e il campo progressivo è S.
                if(tipoDocumento.AmmetteControlloProgressivi && string.IsNullOrEmpty(categoriaAssociata.CodClasseRaggruppamento))
                {
                    erroreRet = "Codice Classe Raggruppamento obbligatorio.";

                    if (bstampaErrore)
                        BusinessObject.Utilities.Utility.ClsException.GestException(erroreRet, Utility.enumErrorType.ERRORE, "Valida");

                    return false;
                }

                // Unlike the checks above, this one collects every type mismatch before failing.
                // Example: two mismatched linked fields give the header line followed by two
                // message lines, each ending in a newline.
                string erroreConfronto = string.Empty;

                foreach (ClsAsCategorieDocumentiCorpo item in collCampiAss)
                {
                    // Unlinked fields have no column to compare against and are skipped.
                    if (item.TipiDocumento_CodCampo != null)
                    {
                        string strErrore = "";
                        if (!BusinessObject.Utilities.Utility.ClsUtilityCompareCampi.ConfrontaCampiTipo(item.CategoriaDescrizione, item.CategoriaTipo, item.CategoriaLunghezza, item.Tipo, item.Lunghezza, ref strErrore))
                            erroreConfronto = erroreConfronto + strErrore + System.Environment.NewLine;
                    }
                }

                if (erroreConfronto != string.Empty)
                {
                    erroreRet = "Attenzione associazioni non coerenti:" + System.Environment.NewLine + erroreConfronto;
                    if (bstampaErrore)
                        BusinessObject.Utilities.Utility.ClsException.GestException(erroreRet, Utility.enumErrorType.ERRORE, "Valida");

                    return false;
                }

                erroreConfronto = string.Empty;
                // The bool result is not used; failure is detected from the text, since every path
                // in ValidaEsistenzaMappatura that sets the result false also appends to errore.
                ValidaEsistenzaMappatura(categoriaAssociata, collCampiAss, out erroreConfronto);

                if (erroreConfronto != string.Empty)
                {
                    erroreRet = "Attenzione associazioni non coerenti:" + System.Environment.NewLine + erroreConfronto;
                    if (bstampaErrore)
                        BusinessObject.Utilities.Utility.ClsException.GestException(erroreRet, Utility.enumErrorType.ERRORE, "Valida");

                    return false;
                }

                return true;
            }
            catch(Exception ex)
            {
                // Any exception, including a null CategoriaLunghezza reached in
                // ValidaEsistenzaMappatura, becomes a false result with the exception text as the
                // message.
                erroreRet = ex.ToString();
                if (bstampaErrore)
                    BusinessObject.Utilities.Utility.ClsException.GestException(erroreRet, Utility.enumErrorType.ERRORE, "Valida");

                return false;
            }
        }

        /// <summary>
        /// For each column of the document type, counts the category fields linked to it. None
        /// gives a "non associato" message. More than one is allowed only for an alphanumeric
        /// column whose length covers the sum of the linked field lengths. All problems are
        /// collected, one line each.
        /// </summary>
        public static bool ValidaEsistenzaMappatura(ClsCategorieAs categoriaAssociata, ClsAsCategorieDocumentiCorpo_Collection collCampiAss, out string errore)
        {
            bool esito = true;
            CorpoTipoDocumento_Collection CollFromDB = new CorpoTipoDocumento_Collection();
            errore = string.Empty;

            // CodTipoDocumento.Value throws when it is null; Valida calls this only after
            // rejecting null. If the query returns null, no column is checked and the method
            // returns true with an empty message.
            CollFromDB = CorpoTipoDocumento.GetByCodTipoDocumento(categoriaAssociata.CodTipoDocumento.Value);
            if (CollFromDB != null)
            {
                foreach (CorpoTipoDocumento item in CollFromDB)
                { 
                    // Fields linked to a code that matches no column of this document type are not
                    // reported by this loop.
                    var colColl = collCampiAss.FindAll(x => x.TipiDocumento_CodCampo == item.CodCampo); 
                    if (colColl != null) 
                    {
                        if (colColl.Count == 0)
                        {
                            errore = errore + "Campo Tipo documento " + item.Descrizione + " non associato" + System.Environment.NewLine;
                            esito = false;
                        }

                        // Several fields into one column are allowed only when the column is
                        // alphanumeric, with the combined lengths checked below.
                        if (colColl.Count > 1)
                        {
                            if (item.Tipo == Utility.Tipo.GetAlfanumerico())
                            {
                                int totLunghezza = 0;

                                foreach (var itemColl in colColl)
                                {
                                    // Example: fields of length 10 and 15 sum to 25; into a column
                                    // of length 20 this fails, into a column of length 30 it
                                    // passes. A null CategoriaLunghezza throws here.
                                    totLunghezza = totLunghezza + Convert.ToInt32(itemColl.CategoriaLunghezza.Value);
                                }

                                //Se la somma delle lunghezze delle colonne supera la lunghezza della colonna
                                if (totLunghezza > item.Lunghezza)
                                {
                                    errore = errore + "Campo Tipo documento " + item.Descrizione + "  associato a più campi. La lunghezza del campo: '" + item.Descrizione + "' (  " + item.Lunghezza.ToString() + " ) è inferiore alla somma delle lunghezze dei campi a cui è associata." + System.Environment.NewLine; 
                                    esito = false;
                                }
                            }
                            else
                            {
                                // Non-alphanumeric columns accept exactly one linked field.
                                errore = errore + "Campo Tipo documento " + item.Descrizione + "  associato a più campi" + System.Environment.NewLine;
                                esito = false;
                            }
                        } 
                    }  
                    else
                    {
                        errore = errore + "Campo Tipo documento " + item.Descrizione + " non associato" + System.Environment.NewLine;
                        esito = false;
                    }
                }
            }

            return esito;
        }
    }

    /// <summary>
    /// A plain list of rows as returned by the loaders and passed to Salva, Valida and
    /// ValidaEsistenzaMappatura.
    /// </summary>
    [Serializable]
	public class ClsAsCategorieDocumentiCorpo_Collection : System.Collections.Generic.List<ClsAsCategorieDocumentiCorpo>
	{
		/// <summary>
		/// Meant to hold the total row count for paging; no method in this file sets or reads it.
		/// </summary>
		private int _totaleRighePerPaginazione;

		public ClsAsCategorieDocumentiCorpo_Collection()
		{
		}

		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}

	}
}
