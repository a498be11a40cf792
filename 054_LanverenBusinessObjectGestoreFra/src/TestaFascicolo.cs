/*
 * Maps a case-file header between the database row type Fascicoli_Testa and an in-memory object
 * with typed properties, and wraps the data-layer queries, inserts, updates and deletes for it.
 * Reads go through GetTestataByDB, which turns "S"/"N" flags into booleans. Writes go through
 * GetTestataByBF, which turns them back and fills in the company code and creator from
 * ClsFramework when they are missing. Insert also creates the access rights for the new header's
 * code and can start a workflow's first activity, so the code must be assigned before those steps
 * run. Static helpers build a default header name from a configured function or from an internal
 * object coding plus field values.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Business object for one case-file header; each backing field maps to one column of
    /// Fascicoli_Testa through the two mapping methods below.
    /// </summary>
    public class TestaFascicolo : Cls_Base
    {
        private const string NomeClasse = "TestaFascicoli";
        /// <summary>
        /// Static, so one value is shared by every instance and by the static methods; it is the
        /// sender given to ClsSecurity in IsModificabile, Insert and Update.
        /// </summary>
        public static object senderStatico = null;
        /// <summary>
        /// Nullable key; Insert reads a null value here as "allocate a new code".
        /// </summary>
        private int? _Codice;
        private string _CodiceDitta;
        private string _Descrizione;
        private string _UtenteCreatore;
        private bool _Automatico;
        private bool _Temporaneo;
        private DateTime? _DataApertura;
        private DateTime? _DataChiusura;
        private string _Note;
        private string _Riferimento1;
        private string _Riferimento2;
        private string _Riferimento3;
        private int? _idWorkFlow;
        private bool _Blocco;
        private bool _Completo;
        private bool _Associato;
        /// <summary>
        /// Alfa, Int, Decimal and DateTime fields are numbered spare slots copied one-to-one to the
        /// matching columns, with the decimals stored in the Float columns.
        /// </summary>
        private string _Alfa1;
        private string _Alfa2;
        private string _Alfa3;
        private string _Alfa4;
        private string _Alfa5;
        private string _Alfa6;
        private string _Alfa7;
        private int _Int1;
        private int _Int2;
        private int _Int3;
        private int _Int4;
        private int _Int5;
        private int _Int6;
        private int _Int7;
        private decimal _Decimal1;
        private decimal _Decimal2;
        private decimal _Decimal3;
        private decimal _Decimal4;
        private decimal _Decimal5;
        private decimal _Decimal6;
        private decimal _Decimal7;
        private DateTime? _DateTime1;
        private DateTime? _DateTime2;
        private DateTime? _DateTime3;
        private DateTime? _DateTime4;
        private DateTime? _DateTime5;

        //Costruttori
        public TestaFascicolo(object sender)
            : base(sender)
        {
            // Keeps the sender in the inherited senderPerGestore as well as passing it to the base
            // constructor.
            senderPerGestore = sender;
        }
        //Properties
        public bool Associato
        {
            get { return _Associato; }
            set { _Associato = value; }

        }
        public int? Codice
        {
            get { return _Codice; }
            set { _Codice = value; }

        }
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }

        }
        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }

        }
        public string UtenteCreatore
        {
            get { return _UtenteCreatore; }
            set { _UtenteCreatore = value; }

        }
        public bool Automatico
        {
            get { return _Automatico; }
            set { _Automatico = value; }

        }
        public bool Temporaneo
        {
            get { return _Temporaneo; }
            set { _Temporaneo = value; }

        }
        public DateTime? DataApertura
        {
            get { return _DataApertura; }
            set { _DataApertura = value; }

        }
        public DateTime? DataChiusura
        {
            get { return _DataChiusura; }
            set { _DataChiusura = value; }

        }
        public string Note
        {
            get { return _Note; }
            set { _Note = value; }

        }
        public string Riferimento1
        {
            get { return _Riferimento1; }
            set { _Riferimento1 = value; }

        }
        public string Riferimento2
        {
            get { return _Riferimento2; }
            set { _Riferimento2 = value; }

        }
        public string Riferimento3
        {
            get { return _Riferimento3; }
            set { _Riferimento3 = value; }

        }
        public int? idWorkFlow
        {
            get { return _idWorkFlow; }
            set { _idWorkFlow = value; }

        }
        public bool Blocco
        {
            get { return _Blocco; }
            set { _Blocco = value; }

        }
        public bool Completo
        {
            get { return _Completo; }
            set { _Completo = value; }

        }

        public string Alfa1
        {
            get { return _Alfa1; }
            set { _Alfa1 = value; }

        }
        public string Alfa2
        {
            get { return _Alfa2; }
            set { _Alfa2 = value; }

        }
        public string Alfa3
        {
            get { return _Alfa3; }
            set { _Alfa3 = value; }

        }
        public string Alfa4
        {
            get { return _Alfa4; }
            set { _Alfa4 = value; }

        }
        public string Alfa5
        {
            get { return _Alfa5; }
            set { _Alfa5 = value; }

        }
        public string Alfa6
        {
            get { return _Alfa6; }
            set { _Alfa6 = value; }

        }
        public string Alfa7
        {
            get { return _Alfa7; }
            set { _Alfa7 = value; }

        }
        public int Int1
        {
            get { return _Int1; }
            set { _Int1 = value; }

        }
        public int Int2
        {
            get { return _Int2; }
            set { _Int2 = value; }

        }
        public int Int3
        {
            get { return _Int3; }
            set { _Int3 = value; }

        }
        public int Int4
        {
            get { return _Int4; }
            set { _Int4 = value; }

        }
        public int Int5
        {
            get { return _Int5; }
            set { _Int5 = value; }

        }
        public int Int6
        {
            get { return _Int6; }
            set { _Int6 = value; }

        }
        public int Int7
        {
            get { return _Int7; }
            set { _Int7 = value; }

        }
        public decimal Decimal1
        {
            get { return _Decimal1; }
            set { _Decimal1 = value; }

        }
        public decimal Decimal2
        {
            get { return _Decimal2; }
            set { _Decimal2 = value; }

        }
        public decimal Decimal3
        {
            get { return _Decimal3; }
            set { _Decimal3 = value; }

        }
        public decimal Decimal4
        {
            get { return _Decimal4; }
            set { _Decimal4 = value; }

        }
        public decimal Decimal5
        {
            get { return _Decimal5; }
            set { _Decimal5 = value; }

        }
        public decimal Decimal6
        {
            get { return _Decimal6; }
            set { _Decimal6 = value; }

        }
        public decimal Decimal7
        {
            get { return _Decimal7; }
            set { _Decimal7 = value; }

        }
        public DateTime? DateTime1
        {
            get { return _DateTime1; }
            set { _DateTime1 = value; }

        }
        public DateTime? DateTime2
        {
            get { return _DateTime2; }
            set { _DateTime2 = value; }

        }
        public DateTime? DateTime3
        {
            get { return _DateTime3; }
            set { _DateTime3 = value; }

        }
        public DateTime? DateTime4
        {
            get { return _DateTime4; }
            set { _DateTime4 = value; }

        }
        public DateTime? DateTime5
        {
            get { return _DateTime5; }
            set { _DateTime5 = value; }

        }



        /// <summary>
        /// Always replaces the caller's dictionary first, so an empty code, no matches or an
        /// exception leave no stale entries from an earlier call.
        /// </summary>
        public static bool GetFascicoliAssociabiliAFascicolo(int? codFascicolo, ref Dictionary<int, string> ElencoFascicoliAssociabili)
        {
            ElencoFascicoliAssociabili = new Dictionary<int, string>();
            try
            {
                if (codFascicolo.HasValue == true)
                {
                    // The query is scoped to the current company, the login and the administrator
                    // flag from ClsFramework, so two users can get different lists for the same
                    // code.
                    ElencoFascicoliAssociabili = Lanveren.Model.DB.BUS_FascicoliAutomatici.GetFascicoliAssociabiliAFascicolo(ClsFramework.CodiceDitta, codFascicolo.Value, ClsFramework.IsAmministratore, ClsFramework.Login);
                    // Returns true only for a non-null, non-empty result; the dictionary returned
                    // by the query is left in the ref argument either way.
                    if(ElencoFascicoliAssociabili != null && ElencoFascicoliAssociabili.Count() > 0)
                    {
                        return true;
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                // Exceptions are logged and reported as false, the same as "nothing to associate".
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetFascicoliAssociabiliAFascicolo");
                return false;
            }
        }

        /// <summary>
        /// Asks BUS_Oggetti.GetNomeFascicolo to run the name function configured for the object and
        /// turns its failure flags into one error message.
        /// </summary>
        private static bool GetNomeFascicoloByFunzione(string codOggettoGestionale, Dictionary<string, string> ElencoCampi, out string Error, out string NomeFascicolo)
        {
            NomeFascicolo = "";
            Error = "";
            try
            {
                Lanveren.Model.DB.BUS_Oggetti recordOggetto;
                string idModello;
                string idMod;
                string CampiCondizione;
                bool BCampiCondizioneMancanti, BCampiCondizioneNoValore, BFunzioneNomeFascicoloNoValore, BFunzioneNomeFascicoloNonTrovata, BErroreFunzioneNomeFascicolo,
                BErrorePassaggioCampi, BErroreValoreLookupNomeFas;
                // On success NomeFascicolo may still be empty; getDescrizioneDefaultSDK treats
                // that as "no function value" and falls back to the internal coding.
                if (Lanveren.Model.DB.BUS_Oggetti.GetNomeFascicolo(ClsFramework.AziendaBusiness, codOggettoGestionale, ElencoCampi, out Error, out NomeFascicolo, out BCampiCondizioneMancanti, out BCampiCondizioneNoValore, out BFunzioneNomeFascicoloNoValore, out BFunzioneNomeFascicoloNonTrovata, out BErroreFunzioneNomeFascicolo, out BErrorePassaggioCampi, out BErroreValoreLookupNomeFas, out recordOggetto, out CampiCondizione, out idModello, out idMod) == false)
                {
                    string azienda = ClsFramework.AziendaBusiness;
                    // The flags are checked in sequence and each match overwrites Error, so when
                    // several are set the message of the last one checked wins.
                    if (BCampiCondizioneMancanti)
                    {
                        Error = clsErrori.GetErrorDescription(enumErrore.PL_CAMPI_CONDIZIONE_MANCANTI_SU_VAL_SQL, new string[] { recordOggetto.FunzioneNomeFascicolo.Trim(), azienda });
                    }
                    if (BCampiCondizioneNoValore)
                    {
                        Error = clsErrori.GetErrorDescription(enumErrore.PL_CAMPI_CONDIZIONE_NO_VAL_SU_VAL_SQL, new string[] { recordOggetto.FunzioneNomeFascicolo.Trim(), azienda });
                    }
                    if (BFunzioneNomeFascicoloNoValore)
                    {
                        Error = clsErrori.GetErrorDescription(enumErrore.PL_FUNZIONE_NUMERAZIONE_FASCICOLO_NON_RESTITUISCE_VALORE, new string[] { recordOggetto.FunzioneNomeFascicolo.Trim(), azienda });
                    }
                    if (BFunzioneNomeFascicoloNonTrovata)
                    {
                        Error = clsErrori.GetErrorDescription(enumErrore.PL_FUNZIONE_ORIGINE_DATO_NUM_FAS_NON_TROVATA, new string[] { recordOggetto.FunzioneNomeFascicolo.Trim(), azienda });
                    }
                    if (BErroreFunzioneNomeFascicolo)
                    {
                        // Besides the function name and company, this message also receives the
                        // object code (twice), the object's document save fields and the condition
                        // fields returned by the call.
                        Error = clsErrori.GetErrorDescription(enumErrore.PL_ERRORE_ESEC_FUNZIONE_ORIGINE_DATO_NUM_FAS, new string[] { recordOggetto.FunzioneNomeFascicolo.Trim(), codOggettoGestionale, azienda, codOggettoGestionale, recordOggetto.CampiSalvataggioDoc, recordOggetto.FunzioneNomeFascicolo.Trim(), CampiCondizione });
                    }
                    if (BErrorePassaggioCampi)
                    {
                        // Wraps the Error text already built, either by the data call or by an
                        // earlier flag in this chain, together with the function name and the
                        // partial name.
                        Error = clsErrori.GetErrorDescription(enumErrore.PL_NOME_FASCICOLO_NO_CAMPI_WB, new string[] { Error, recordOggetto.FunzioneNomeFascicolo.Trim(), NomeFascicolo });
                    }
                    if (BErroreValoreLookupNomeFas)
                    {
                        Error = clsErrori.GetErrorDescription(enumErrore.PL_NOME_FASCICOLO_NO_VAL_LOOKUP, new string[] { recordOggetto.FunzioneNomeFascicolo.Trim() });
                    }
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                // Appends to any Error already set; when the exception has no inner exception the
                // ?. yields null, which concatenates as an empty string, so only the prefix and
                // object code remain.
                Error += "Errore in fase di valorizzazione del nome fascicolo. Verificare la funzione per l'oggetto: '" + codOggettoGestionale + "' Err:" + ex.InnerException?.ToString();
                return false;
            }
        }

        /// <summary>
        /// Produces a header name: the configured function's value when it gives one, otherwise the
        /// object's internal coding plus the field values, otherwise the literal "AUTO".
        /// </summary>
        public static bool getDescrizioneDefaultSDK(string codOggettoGestionale, string tipoOggettoGestionale, Dictionary<string, string> ElencoCampi, out string Error, out string NomeFascicolo)
        {
            // Fallback kept when neither lookup finds a coding row; in that case no field values
            // are appended.
            string tmpCodificaInterna = "AUTO";

            // A failing name function stops here with its Error, and the coding fallback is not
            // tried.
            if (GetNomeFascicoloByFunzione(codOggettoGestionale, ElencoCampi, out Error, out NomeFascicolo) == false)
            {
                return false;
            }
            //esegue la funzione per il nome del fascicolo
            if (string.IsNullOrEmpty(NomeFascicolo) == false)
            {
                // Names are cut to 100 characters, the same limit ValidaDati enforces on
                // Descrizione, and slashes become underscores; truncation happens before the
                // replacement, which keeps the length unchanged.
                if (NomeFascicolo.Length > 100)
                    NomeFascicolo = NomeFascicolo.Substring(0, 100);
                NomeFascicolo = NomeFascicolo.Replace("/", "_");
                return true;
            }
            // Removes the company code key from the caller's own dictionary so its value does not
            // appear in the generated name; the caller sees the dictionary without it afterwards.
            ElencoCampi.Remove("codditt");
            ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection Oggetti = ClsBus_CodificaInternaOggetti.GetByPk(codOggettoGestionale, tipoOggettoGestionale);
            if (Oggetti != null)
            {
                // No coding row for this object type: retries with an empty type to pick up a row
                // that is not tied to a type.
                if (Oggetti.Count == 0)
                {
                    Oggetti = ClsBus_CodificaInternaOggetti.GetByPk(codOggettoGestionale, "");
                }
                if (Oggetti.Count > 0)
                {
                    tmpCodificaInterna = Oggetti[0].CodificaInterna;
                    // Values are joined in the dictionary's enumeration order with single quotes
                    // stripped. Example: coding "ORD" with values "A1" and "O'B" gives
                    // "ORD_A1_OB".
                    tmpCodificaInterna = tmpCodificaInterna + "_" + string.Join("_", ElencoCampi.Select(x => x.Value.ToString().Replace("'", "")).ToArray());

                    if (tmpCodificaInterna.Length > 100)
                        tmpCodificaInterna = tmpCodificaInterna.Substring(0, 100);

                    tmpCodificaInterna = tmpCodificaInterna.Replace("/", "_");
                }
            }
            NomeFascicolo = tmpCodificaInterna;
            return true;
        }


        //Dati
        private static TestaFascicolo GetTestataByDB(Lanveren.Model.DB.Fascicoli_Testa t)
        {
            try
            {
                TestaFascicolo testa = new TestaFascicolo(null);
                {
                    // Only the exact value "S" maps to true; "N", null or any other text give
                    // false. Blocco, Completo and idWorkFlow below go through their properties,
                    // which do the same plain assignment.
                    testa._Automatico = t.Automatico == "S" ? true : false;
                    testa._Codice = t.Codice;
                    testa._CodiceDitta = t.CodiceDitta;
                    testa._DataApertura = t.DataApertura;
                    testa._DataChiusura = t.DataChiusura;
                    testa._Descrizione = t.Descrizione;
                    testa._Note = t.Note;
                    testa._Riferimento1 = t.Riferimento1;
                    testa._Riferimento2 = t.Riferimento2;
                    testa._Riferimento3 = t.Riferimento3;
                    testa._Temporaneo = t.Temporaneo == "S" ? true : false;
                    testa._UtenteCreatore = t.UtenteCreatore;
                    testa.idWorkFlow = t.idWorkFlow;
                    testa.Blocco = t.Blocco == "S" ? true : false;
                    testa.Completo = t.Completo == "S" ? true : false;

                    testa._Alfa1 = t.Alfa1;
                    testa._Alfa2 = t.Alfa2;
                    testa._Alfa3 = t.Alfa3;
                    testa._Alfa4 = t.Alfa4;
                    testa._Alfa5 = t.Alfa5;
                    testa._Alfa6 = t.Alfa6;
                    testa._Alfa7 = t.Alfa7;

                    // Reads come from the NN_ columns, while GetTestataByBF writes the Int and
                    // Float columns.
                    testa._Int1 = t.NN_Int1;
                    testa._Int2 = t.NN_Int2;
                    testa._Int3 = t.NN_Int3;
                    testa._Int4 = t.NN_Int4;
                    testa._Int5 = t.NN_Int5;
                    testa._Int6 = t.NN_Int6;
                    testa._Int7 = t.NN_Int7;

                    testa._Decimal1 = t.NN_Float1;
                    testa._Decimal2 = t.NN_Float2;
                    testa._Decimal3 = t.NN_Float3;
                    testa._Decimal4 = t.NN_Float4;
                    testa._Decimal5 = t.NN_Float5;
                    testa._Decimal6 = t.NN_Float6;
                    testa._Decimal7 = t.NN_Float7;

                    testa._DateTime1 = t.DateTime1;
                    testa._DateTime2 = t.DateTime2;
                    testa._DateTime3 = t.DateTime3;
                    testa._DateTime4 = t.DateTime4;
                    testa._DateTime5 = t.DateTime5;

                    return testa;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTestataByDB");
            }
            return null;
        }

        /// <summary>
        /// Inverse of GetTestataByDB: copies the current properties into a new row object ready for
        /// Insert, Update or DeleteCascate, and gives null if anything throws.
        /// </summary>
        private Lanveren.Model.DB.Fascicoli_Testa GetTestataByBF()
        {
            try
            {
                Lanveren.Model.DB.Fascicoli_Testa testa = new Lanveren.Model.DB.Fascicoli_Testa();
                testa.Automatico = Automatico == true ? "S" : "N";
                testa.Codice = Codice;

                // A null or empty company code is replaced with the current ClsFramework company,
                // so a new header always carries one.
                if (CodiceDitta != string.Empty && CodiceDitta != null)
                    testa.CodiceDitta = CodiceDitta;
                else
                    testa.CodiceDitta = ClsFramework.CodiceDitta;

                testa.DataApertura = DataApertura;
                testa.DataChiusura = DataChiusura;
                testa.Descrizione = Descrizione;

                // These checks only compare with string.Empty, so an empty string becomes "" and a
                // non-empty string or null is copied through as it is.
                if (Note != string.Empty)
                    testa.Note = Note;
                else
                    testa.Note = "";

                if (Riferimento1 != string.Empty)
                    testa.Riferimento1 = Riferimento1;
                else
                    testa.Riferimento1 = "";

                if (Riferimento2 != string.Empty)
                    testa.Riferimento2 = Riferimento2;
                else
                    testa.Riferimento2 = "";

                if (Riferimento3 != string.Empty)
                    testa.Riferimento3 = Riferimento3;
                else
                    testa.Riferimento3 = "";

                testa.Temporaneo = Temporaneo == true ? "S" : "N";

                // Only null falls back to the current login; an empty creator string is stored as
                // it is.
                if (UtenteCreatore != null)
                {
                    testa.UtenteCreatore = UtenteCreatore;
                }
                else
                {
                    testa.UtenteCreatore = ClsFramework.Login;
                }

                testa.Blocco = Blocco == true ? "S" : "N";
                testa.Completo = Completo == true ? "S" : "N";
                // Copied here for Update; Insert then overrides it on the row when a workflow id
                // is passed for a non-temporary header.
                testa.idWorkFlow = idWorkFlow;

                testa.Alfa1 = Alfa1;
                testa.Alfa2 = Alfa2;
                testa.Alfa3 = Alfa3;
                testa.Alfa4 = Alfa4;
                testa.Alfa5 = Alfa5;
                testa.Alfa6 = Alfa6;
                testa.Alfa7 = Alfa7;
                testa.Int1 = Int1;
                testa.Int2 = Int2;
                testa.Int3 = Int3;
                testa.Int4 = Int4;
                testa.Int5 = Int5;
                testa.Int6 = Int6;
                testa.Int7 = Int7;
                testa.Float1 = Decimal1;
                testa.Float2 = Decimal2;
                testa.Float3 = Decimal3;
                testa.Float4 = Decimal4;
                testa.Float5 = Decimal5;
                testa.Float6 = Decimal6;
                testa.Float7 = Decimal7;
                testa.DateTime1 = DateTime1;
                testa.DateTime2 = DateTime2;
                testa.DateTime3 = DateTime3;
                testa.DateTime4 = DateTime4;
                testa.DateTime5 = DateTime5;
                return testa;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTestataByBF");
                return null;
            }
        }
        /// <summary>
        /// Returns null both when no row has this code and when the lookup throws (after logging).
        /// </summary>
        public static TestaFascicolo GetByPk(int codice)
        {
            try
            {
                Lanveren.Model.DB.Fascicoli_Testa t = Lanveren.Model.DB.Fascicoli_Testa.GetByPk(codice);
                if (t != null)
                    return GetTestataByDB(t);
                else
                    return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
        /// <summary>
        /// Convenience overload that discards the blocked flag.
        /// </summary>
        public static bool IsModificabile(int idCodiceFascicolo)
        {
            bool bFascicoloBloccato = false;
            return IsModificabile(idCodiceFascicolo, out bFascicoloBloccato);
        }

        /// <summary>
        /// Looks the header up through the same filtered search used for lists, passing the login
        /// and administrator flag, then applies the Fascicoli module check.
        /// </summary>
        public static bool IsModificabile(int idCodiceFascicolo, out bool BfascicoloBloccato)
        {

            List<ClsFiltroGenerico> filtri = new List<ClsFiltroGenerico>();
            ClsFiltroGenerico fil = new ClsFiltroGenerico();
            // A single numeric equality filter on Codice; the code is also passed as the list of
            // case-file codes to RicercaFiltro.
            fil.NomeFiltro = "Codice";
            fil.Tipo = Tipo.GetTipoGenericByLettera("N");
            fil.Operatore = "=";
            fil.Valore = idCodiceFascicolo.ToString();
            filtri.Add(fil);
            Lanveren.Model.DB.Fascicoli_Testa_Collection FC = Lanveren.Model.DB.Fascicoli_Testa.RicercaFiltro(filtri, "AND", idCodiceFascicolo.ToString(), "", ClsFramework.Login, false, ClsFramework.IsAmministratore);
            // Stays false when no row is found; otherwise it mirrors the row's Blocco flag, which
            // is set before the module check and does not change the return value.
            BfascicoloBloccato = false;
            if (FC != null && FC.Count > 0)
            {
                BfascicoloBloccato = (FC[0].Blocco == "S");
                // When the module check returns true the result is false, otherwise true; a header
                // that is not found also gives false.
                if (new ClsSecurity(senderStatico).IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Fascicoli, false))
                {
                    //Utente senza permesso di gestione dei fascicoli
                    return false;
                }
                else
                {
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// Runs the filtered search for the current login and maps each row; a null search result,
        /// or an exception after logging, gives null rather than an empty collection.
        /// </summary>
        public static TestaFascicolo_Collection GetCollectionFilter(List<ClsFiltroGenerico> filtri, string elencoFascicoli, string Operatore)
        {
            try
            {
                Lanveren.Model.DB.Fascicoli_Testa_Collection Fascicoli_Collection = Lanveren.Model.DB.Fascicoli_Testa.RicercaFiltro(filtri, "AND", elencoFascicoli, Operatore, ClsFramework.Login, false, ClsFramework.IsAmministratore);
                if (Fascicoli_Collection != null)
                {
                    TestaFascicolo_Collection TF = new TestaFascicolo_Collection();
                    foreach (Lanveren.Model.DB.Fascicoli_Testa t in Fascicoli_Collection)
                    {
                        // GetTestataByDB returns null when a row fails to map, and that null is
                        // added as an item.
                        TF.Add(GetTestataByDB(t));
                    }
                    return TF;
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCollectionFilter");
            }
            return null;
        }
        /// <summary>
        /// Same as the overload above, with top passed on to RicercaFiltro as an extra argument.
        /// </summary>
        public static TestaFascicolo_Collection GetCollectionFilter(List<ClsFiltroGenerico> filtri, string elencoFascicoli, string Operatore, int top)
        {
            try
            {
                Lanveren.Model.DB.Fascicoli_Testa_Collection Fascicoli_Collection = Lanveren.Model.DB.Fascicoli_Testa.RicercaFiltro(filtri, "AND", elencoFascicoli, Operatore, ClsFramework.Login, false, ClsFramework.IsAmministratore, top);
                if (Fascicoli_Collection != null)
                {
                    TestaFascicolo_Collection TF = new TestaFascicolo_Collection();
                    foreach (Lanveren.Model.DB.Fascicoli_Testa t in Fascicoli_Collection)
                    {
                        TF.Add(GetTestataByDB(t));
                    }
                    return TF;
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCollectionFilter");
                return null;
            }
        }
        /// <summary>
        /// Maps every row returned by Fascicoli_Testa.GetAllCollection, with no login or filter
        /// passed; null on a null result or an exception.
        /// </summary>
        public static TestaFascicolo_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.Fascicoli_Testa_Collection Fascicoli_Collection = Lanveren.Model.DB.Fascicoli_Testa.GetAllCollection();
                if (Fascicoli_Collection != null)
                {
                    TestaFascicolo_Collection TF = new TestaFascicolo_Collection();
                    foreach (Lanveren.Model.DB.Fascicoli_Testa t in Fascicoli_Collection)
                    {
                        TF.Add(GetTestataByDB(t));
                    }
                    return TF;
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }


        //Funzioni
        public bool ValidaDati(out string msgError)
        {
            //Controllo descrizione
            bool result = true;
            msgError = "";
            if (string.IsNullOrEmpty(Descrizione))
            {
                msgError += clsErrori.GetErrorDescription(enumErrore.TESTA_DESCRIZIONE_VUOTA);
                result = false;
            }
            else
            {
                // Exactly 100 characters passes; 101 fails.
                if (Descrizione.Length > 100)
                {
                    msgError += clsErrori.GetErrorDescription(enumErrore.TESTA_DESCR_NO_MAX_100);
                    result = false;
                }
            }
            //Controllo data apertura
            if (DataApertura.HasValue == false)
            {
                msgError += clsErrori.GetErrorDescription(enumErrore.TESTA_DATA_APERTURA_VUOTA);
                result = false;
            }
            //Controllo data chiusura
            if (DataChiusura.HasValue == false)
            {
                msgError += clsErrori.GetErrorDescription(enumErrore.TESTA_DATA_CHIUSURA_VUOTA);
                result = false;
            }

            return result;
        }
        public int Insert()
        {
            // Same as Insert(null): no workflow, and GetGruppiByWF is still called with null in
            // InsertDiritti.
            return Insert(null);
        }
        public int Insert(int? idWorkFlow)
        {
            // Runs the full insert with eseguiStoreWmc set to true and discards the workflow
            // activity id and procedure name outputs.
            bool eseguiStoreWmc = true;
            Int32 idAttivitaWf;
            string nomeStoreWmc;
            return Insert(idWorkFlow, eseguiStoreWmc, out idAttivitaWf, out nomeStoreWmc);
        }
        /// <summary>
        /// Inserts the header, creates group rights for it, and for a non-temporary header with a
        /// workflow id starts the workflow's first activity. Returns the row insert result, or 0
        /// when the module check blocks it or anything throws.
        /// </summary>
        public int Insert(int? idWorkFlow, bool eseguiStoreWmc, out Int32 idAttivitaWf, out string nomeStoreWmc)
        {
            // Outputs are set before any early return so callers always get 0 and "" when no
            // activity is generated.
            idAttivitaWf = 0;
            nomeStoreWmc = "";
            try
            {
                if (new ClsSecurity(senderStatico).IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Fascicoli, false))
                {
                    //Utente senza permesso di gestione dei fascicoli
                    return 0;
                }
                // The row object is built before a temporary description is generated, so the
                // description is copied separately below.
                Lanveren.Model.DB.Fascicoli_Testa testata = GetTestataByBF();
                if (Temporaneo == true)
                {
                    //nel caso di fascicoli temporanei la descrizione viene
                    //gestita in maniera automatica
                    int tmp = Lanveren.Model.DB.Fascicoli_Testa.GetMaxCodice() + 1;
                    // Example: with a current highest code of 41 the description becomes "FT_42";
                    // the property is changed too, so the caller sees the generated text.
                    Descrizione = "FT_" + tmp.ToString();
                }
                // Description passes through ValidaDescrizioNew before being stored, so the saved
                // text may differ from the property.
                testata.Descrizione = Lanveren.Model.DB.Fascicoli_Testa.ValidaDescrizioNew(Descrizione);
                // A new code is allocated only when none was set; an existing Codice is inserted
                // as given. The company and creator filled in by GetTestataByBF are copied back so
                // the object matches the stored row.
                if ((testata.Codice.HasValue == false))
                {
                    //aggiornamento codice
                    testata.Codice = Lanveren.Model.DB.Fascicoli_Testa.GetMaxCodice() + 1;
                    Codice = testata.Codice;
                    CodiceDitta = testata.CodiceDitta;
                    UtenteCreatore = testata.UtenteCreatore;
                }
                if (Temporaneo == false)
                {
                    if (idWorkFlow.HasValue)
                    {
                        // The parameter shadows the property, so this.idWorkFlow is needed to
                        // update the object; temporary headers never get a workflow id even when
                        // one is passed.
                        this.idWorkFlow = idWorkFlow.Value;
                        testata.idWorkFlow = idWorkFlow.Value;
                    }
                }
                int result = testata.Insert();
                // Runs after the row insert and uses this.Codice, so it needs the code assigned
                // above; its return value is not checked.
                InsertDiritti(idWorkFlow);
                if (Temporaneo == false)
                {
                    if (idWorkFlow.HasValue)
                    {
                        string error = "";
                        // A failure to start the first activity is only logged; the header and its
                        // rights stay inserted and the insert result is still returned.
                        if (!ClsWF_Attivita_Funzionalita.GeneraPrimaAttivita(idWorkFlow.Value, testata.Codice.Value, out idAttivitaWf, out nomeStoreWmc, out error))
                        {
                            ClsException.GestException(error, enumErrorType.ERRORE, "Insert");
                        }
                    }
                }
                return result;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
            }
            return 0;
        }
        /// <summary>
        /// Gives rights on this header in three passes: full rights for the user's groups, full
        /// rights for the workflow's other groups, then defaults for every remaining group.
        /// </summary>
        private bool InsertDiritti(int? idWorkF)
        {
            List<string> CodGruppiTmp = Lanveren.Model.DB.Gruppi_AssociazioneUtenti.GetListaGruppiAppartenenzaUtente(ClsFramework.Login);
            for (int xx = 0; xx < CodGruppiTmp.Count; xx++)
            {
                // A group code that GetByPk does not find gets no row here, and since it is still
                // in CodGruppiTmp the later passes skip it too.
                ClsGruppi gr = ClsGruppi.GetByPk(CodGruppiTmp[xx]);
                if (gr != null)
                {
                    InsertDiritto(gr.CodGruppo, true, true, true);
                }
            }
            List<string> CodGruppiWF = clsWF_MCorpo.GetGruppiByWF(idWorkF);
            for (int xx = 0; xx < CodGruppiWF.Count; xx++)
            {
                // Skips groups already handled in the first pass so no group gets two rows from
                // these two passes.
                if (!CodGruppiTmp.Contains(CodGruppiWF[xx]))
                {
                    InsertDiritto(CodGruppiWF[xx], true, true, true);
                }
            }
            ClsParametri p = new ClsParametri(this);
            // The object built on the line above is replaced by the stored parameter record, which
            // supplies the default visibility used for ordinary groups.
            p = ClsParametri.GetRecordParametri();
            //popola i parametri di default progetto per dire quali gruppi hanno gli accessi
            ClsGruppi g_temp = new ClsGruppi();
            List<ClsGruppi> lista = new List<ClsGruppi>();
            if (g_temp.GetGruppi(out lista))
            {
                for (int i = 0; i < lista.Count; i++)
                {
                    if (!CodGruppiTmp.Contains(lista[i].CodGruppo) && !CodGruppiWF.Contains(lista[i].CodGruppo))
                    {
                        // Administrator groups get full rights; other groups get read access set
                        // by Fascicoli_VisibilitaDefault and never write or file-copy rights.
                        if (lista[i].IsAmministratore)
                        {
                            InsertDiritto(lista[i].CodGruppo, true, true, true);
                        }
                        else
                        {
                            InsertDiritto(lista[i].CodGruppo, p.Fascicoli_VisibilitaDefault, false, false);
                        }
                    }
                }
            }
            return true;
        }
        /// <summary>
        /// Writes one rights row of type "F" for this header's current Codice, which must already
        /// be set.
        /// </summary>
        private void InsertDiritto(string gruppo, bool bLettura, bool bScrittura, bool bCopiaFile)
        {
            ClsDirittiGruppi d = new ClsDirittiGruppi();
            d.CodGruppo = gruppo;
            d.Tipo = "F";
            d.Codice = this.Codice;
            d.Lettura = bLettura;
            d.Scrittura = bScrittura;
            d.CopiaFile = bCopiaFile;
            d.Insert();
        }
        /// <summary>
        /// Saves the current properties over the stored row. Returns 0 when the module check blocks
        /// it, when the user is neither administrator nor has write permission on the header, or on
        /// any error.
        /// </summary>
        public int Update()
        {
            try
            {
                if (new ClsSecurity(senderStatico).IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Fascicoli, false))
                {
                    //Utente senza permesso di gestione dei fascicoli
                    return 0;
                }
                else
                {
                    // A null Codice makes .Value throw, which lands in the catch, is logged and
                    // gives 0.
                    if (ClsFramework.IsAmministratore == true || Lanveren.Model.DB.Fascicoli_Testa.IsPermessoUtenteScrittura(this.Codice.Value, ClsFramework.Login) == true)
                    {
                        return GetTestataByBF().Update();
                    }
                    else
                    {
                        ClsException.GestException("Utente non abilitato alla modifica", enumErrorType.ERRORE, "Update");
                        return 0;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// Returns 1 or 0 only, not a row count; a null Codice throws on .Value and is logged by
        /// the catch.
        /// </summary>
        public int Delete()
        {
            try
            {
                // Uses the same module and existence check as IsModificabile, so a code with no
                // visible header is not deleted.
                if (IsModificabile(this.Codice.Value) == false)
                {
                    return 0;
                }
                //Procedura che cancella tutti i tipi documento e i documenti legati
                //alla testata
                if (GetTestataByBF().DeleteCascate() == false)
                {
                    return 0;
                }
                return 1;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }
    }

    /// <summary>
    /// List of headers returned by the collection queries.
    /// </summary>
    [Serializable]
    public class TestaFascicolo_Collection : System.Collections.Generic.List<TestaFascicolo>
    {
        /// <summary>
        /// A total row count carried next to the items, kept apart from the list's own Count.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        public TestaFascicolo_Collection() { }
    }

}
