/*
 * Represents one document-type header row as an editable object and converts it to and from the
 * AS_TipiDocumento_Testata database model. The static readers GetByPk, GetByDescrizione and
 * GetAllCollection load model rows and pass each one through GetTestataDB, which turns "S"/"N"
 * text columns into booleans and marks the object as not new. Insert, Update and Delete work in
 * the other direction through ValorizzaRecordByClasse. Valida checks the header fields and, when
 * asked, the list of field rows, while chekSoggetti and chekCampiObbligatori check the subject
 * fields that the RuoloDitta value requires. Most errors are logged through
 * ClsException.GestException and come back as false, null, 0 or -1 instead of being rethrown, so
 * callers must test the return values.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class TestaTipoDocumento : Cls_Base
    {
        private const string NomeClasse = "TestaTipoDocumento";

        public static object senderStatico;

        private int? _Codice;
        private string _Descrizione;
        private bool _AmmetteControlloProgressivi;
        private bool _LUL;
        private bool _Obbligatorio;
        private string _TipoProceduraPostel;
        private short? _TipoDocZalveNix;
        private bool _flgDocEasy;
        private string _CartellaDocEasy;
        private string _ClasseDocumentaleDocEasy;
        private bool _flgArancia;
        private string _TipologiaDocumentale;
        private string _TipologiaFlusso;
        private string _RuoloDitta;
        /// <summary>
        /// _IsNew starts true, so a newly built object counts as new. Only GetTestataDB sets it to
        /// false, and ValorizzaRecordByClasse never copies it into the model row.
        /// </summary>
        private bool _IsNew = true;

        /// <summary>
        /// GetTestataDB uses this constructor with a null sender. Besides passing sender to the
        /// base constructor, it keeps it in senderPerGestore. TipoProceduraPostel starts as an
        /// empty string, which passes the null test in Valida.
        /// </summary>
        public TestaTipoDocumento(Object sender) : base(sender)
        {
            this._Codice = 0;
            this._TipoProceduraPostel = "";
            this.senderPerGestore = sender;
        }

        /// <summary>
        /// Unlike the other constructor, this one leaves senderPerGestore unset and calls the base
        /// parameterless constructor. Codice starts at 0, which Valida rejects until a real code is
        /// assigned.
        /// </summary>
        public TestaTipoDocumento()
        {
            this._TipoProceduraPostel = "";
            this._Codice = 0;
        }

        /// <summary>
        /// Nullable. Valida treats both null and 0 as missing.
        /// </summary>
        public int? Codice
        {
            set { this._Codice = value; }
            get { return _Codice; }
        }

        public string Descrizione
        {
            set { this._Descrizione = value; }
            get { return _Descrizione; }
        }

        /// <summary>
        /// Stored as "S"/"N" in the database. When true, Valida requires at least one field with a
        /// numeric or date progressive flag.
        /// </summary>
        public bool AmmetteControlloProgressivi
        {
            set { this._AmmetteControlloProgressivi = value; }
            get { return _AmmetteControlloProgressivi; }
        }

        public bool LUL
        {
            set { this._LUL = value; }
            get { return _LUL; }
        }
        public bool Obbligatorio
        {
            set { this._Obbligatorio = value; }
            get { return _Obbligatorio; }
        }
        public string TipoProceduraPostel
        {
            set { this._TipoProceduraPostel = value; }
            get { return _TipoProceduraPostel; }
        }

        public short? TipoDocZalveNix
        {
            set { this._TipoDocZalveNix = value; }
            get { return _TipoDocZalveNix; }
        }


        /// <summary>
        /// When true, Valida no longer requires TipologiaDocumentale, TipologiaFlusso and
        /// RuoloDitta.
        /// </summary>
        public bool flgDocEasy
        {
            set { this._flgDocEasy = value; }
            get { return _flgDocEasy; }
        }

        public string CartellaDocEasy
        {
            set { this._CartellaDocEasy = value; }
            get { return _CartellaDocEasy; }
        }

        public string ClasseDocumentaleDocEasy
        {
            set { this._ClasseDocumentaleDocEasy = value; }
            get { return _ClasseDocumentaleDocEasy; }
        }

        public bool flgArancia
        {
            set { this._flgArancia = value; }
            get { return _flgArancia; }
        }
        public string TipologiaDocumentale
        {
            set { this._TipologiaDocumentale = value; }
            get { return _TipologiaDocumentale; }
        }

        public string TipologiaFlusso
        {
            set { this._TipologiaFlusso = value; }
            get { return _TipologiaFlusso; }
        }

        /// <summary>
        /// chekSoggetti and chekCampiObbligatori trim and lower this value, then compare it with
        /// Autore, Mittente and Destinatario. Any other value gets no subject checks.
        /// </summary>
        public string RuoloDitta
        {
            set { this._RuoloDitta = value; }
            get { return _RuoloDitta; }
        }

        public bool IsNew
        {
            set { this._IsNew = value; }
            get { return _IsNew; }
        }

        /// <summary>
        /// Hands the whole check to CorpoTipoDocumento.ChekTipoDocumentoAndMetadatii for this
        /// Codice. Any message comes back through err.
        /// </summary>
        public bool chekMetadatiObbligatori(ref string err)
        {
            return CorpoTipoDocumento.ChekTipoDocumentoAndMetadatii(this.Codice, ref err);
        }

        /// <summary>
        /// Checks the subject field rows stored for this Codice against RuoloDitta and returns
        /// false with a message in err at the first rule that fails. A null RuoloDitta throws on
        /// Trim, so it ends in the catch block with the exception text in err.
        /// </summary>
        public bool chekSoggetti(ref string err)
        {
            try
            {
                // Because of the Trim, a value made only of spaces counts as empty here.
                if (RuoloDitta.Trim() == string.Empty)
                {
                    err = "Valorizzare il tipo ruolo ditta nel Tipo Documento.";
                    return false;
                }

                CorpoTipoDocumento_Collection collSoggetti = new CorpoTipoDocumento_Collection();

                // Loads the field rows of this document type that refer to subjects. The checks
                // below handle both a null and an empty result.
                collSoggetti = CorpoTipoDocumento.GetByCodTipoDocumentoAndSoggetti(this.Codice);

                // Both sides are lowered, so "AUTORE" or " autore " also match. An Autore document
                // type must have no subject rows, and one row found is enough to fail.
                if (RuoloDitta.Trim().ToLower() == "Autore".ToLower())
                {
                    if (collSoggetti != null && collSoggetti.Count > 0)
                    {
                        err = "Il tipo ruolo ditta Autore non accetta altri tipologie di riferimento nel dettaglio dei campi";
                        return false;
                    }
                }
                // For Mittente and Destinatario the rows must contain at least one
                // Soggetto.Codice, exactly one Soggetto.Nominativo, and at most one each of
                // Soggetto.Cognome and Soggetto.Nome.
                if (RuoloDitta.Trim().ToLower() == "Mittente".ToLower() || RuoloDitta.Trim().ToLower() == "Destinatario".ToLower())
                {
                    if (collSoggetti == null || collSoggetti.Count == 0)
                    {
                        err = "Il tipo ruolo ditta necessita di valorizzare i campi Soggetto.Codice, Soggetto.Nominativo";
                        return false;
                    }

                    // Only a missing Soggetto.Codice fails here, so two or more such rows pass
                    // this test. Matching trims and lowers each MetadatoDocumentoInformatico, so a
                    // null metadata name throws and is handled by the catch block.
                    if (collSoggetti.FindAll(x => x.MetadatoDocumentoInformatico.Trim().ToLower() == "Soggetto.Codice".ToLower()).Count() == 0)
                    {
                        err = "Il tipo ruolo ditta necessita di valorizzare il campi Soggetto.Codice una sola volta ";
                        return false;
                    }
                    // Example: zero or two Nominativo rows both fail, and exactly one passes.
                    if (collSoggetti.FindAll(x => x.MetadatoDocumentoInformatico.Trim().ToLower() == "Soggetto.Nominativo".ToLower()).Count() != 1)
                    {
                        err = "Il tipo ruolo ditta necessita di valorizzare il campi Soggetto.Nominativo  una sola volta";
                        return false;
                    }

                    // Cognome and Nome are optional. Zero or one row passes, and two rows fail.
                    if (collSoggetti.FindAll(x => x.MetadatoDocumentoInformatico.Trim().ToLower() == "Soggetto.Cognome".ToLower()).Count() > 1)
                    {
                        err = "Il tipo ruolo ditta necessita di valorizzare il campi Soggetto.Cognome  una sola volta";
                        return false;
                    }
                    if (collSoggetti.FindAll(x => x.MetadatoDocumentoInformatico.Trim().ToLower() == "Soggetto.Nome".ToLower()).Count() > 1)
                    {
                        err = "Il tipo ruolo ditta necessita di valorizzare il campi Soggetto.Nome  una sola volta";
                        return false;
                    }
                }
                // Also reached for roles other than the three named ones, with no check on the
                // rows.
                return true;
            }
            catch (Exception ex)
            {
                // err receives the full exception text, stack trace included, and the error is
                // also logged.
                err = ex.ToString();
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "chekSoggetti");
                return false;
            }
        }

        /// <summary>
        /// Applies the same role rules as chekSoggetti but skips the empty-role check. A blank
        /// RuoloDitta therefore matches no role and returns true, while a null one still throws on
        /// Trim and ends in the catch block.
        /// </summary>
        public bool chekCampiObbligatori(ref string err)
        {
            try
            {
                CorpoTipoDocumento_Collection collSoggetti = new CorpoTipoDocumento_Collection();

                collSoggetti = CorpoTipoDocumento.GetByCodTipoDocumentoAndSoggetti(this.Codice);

                if (RuoloDitta.Trim().ToLower() == "Autore".ToLower())
                {
                    if (collSoggetti != null && collSoggetti.Count > 0)
                    {
                        err = "Il tipo ruolo ditta Autore non accetta altri tipologie di riferimento nel dettaglio dei campi";
                        return false;
                    }
                }
                // Same limits as in chekSoggetti: Codice at least once, Nominativo exactly once,
                // Cognome and Nome at most once.
                if (RuoloDitta.Trim().ToLower() == "Mittente".ToLower() || RuoloDitta.Trim().ToLower() == "Destinatario".ToLower())
                {
                    if (collSoggetti == null || collSoggetti.Count == 0)
                    {
                        err = "Il tipo ruolo ditta necessita di valorizzare i campi Soggetto.Codice, Soggetto.Nominativo";
                        return false;
                    }

                    if (collSoggetti.FindAll(x => x.MetadatoDocumentoInformatico.Trim().ToLower() == "Soggetto.Codice".ToLower()).Count() == 0)
                    {
                        err = "Il tipo ruolo ditta necessita di valorizzare il campi Soggetto.Codice una sola volta ";
                        return false;
                    }
                    if (collSoggetti.FindAll(x => x.MetadatoDocumentoInformatico.Trim().ToLower() == "Soggetto.Nominativo".ToLower()).Count() != 1)
                    {
                        err = "Il tipo ruolo ditta necessita di valorizzare il campi Soggetto.Nominativo  una sola volta";
                        return false;
                    }

                    if (collSoggetti.FindAll(x => x.MetadatoDocumentoInformatico.Trim().ToLower() == "Soggetto.Cognome".ToLower()).Count() > 1)
                    {
                        err = "Il tipo ruolo ditta necessita di valorizzare il campi Soggetto.Cognome  una sola volta";
                        return false;
                    }
                    if (collSoggetti.FindAll(x => x.MetadatoDocumentoInformatico.Trim().ToLower() == "Soggetto.Nome".ToLower()).Count() > 1)
                    {
                        err = "Il tipo ruolo ditta necessita di valorizzare il campi Soggetto.Nome  una sola volta";
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "chekCampiObbligatori");
                return false;
            }
        }

        /// <summary>
        /// Returns true whenever the lookup ran, whether or not a row was found, so the caller must
        /// test t for null to tell a match from a miss. False means an exception was logged.
        /// </summary>
        public static bool GetByDescrizione(Object par_Descrizione, ref TestaTipoDocumento t)
        {
            try
            {
                Lanveren.Model.DB.AS_TipiDocumento_Testata rigaModel = Lanveren.Model.DB.AS_TipiDocumento_Testata.GetByDescrizione(par_Descrizione);
                // t is cleared only after the model query returns. If that query throws, t keeps
                // whatever value the caller passed in.
                t = null;
                if (rigaModel != null)
                {
                    t = GetTestataDB(rigaModel);
                }
                return true;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "GetByDescrizione");
                return false;
            }
        }

        /// <summary>
        /// Any exception is swallowed without logging and reads as false, so a failed read cannot
        /// be told apart from a flag that is off.
        /// </summary>
        public static bool GetflgFenberia(Object par_Codice)
        {
            try
            {
                return Lanveren.Model.DB.AS_TipiDocumento_Testata.GetflgFenberia(par_Codice);
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Il tipo documento EFD con il codice dato (null se non esiste).
        /// </summary>
        public static TestaTipoDocumento GetByPkCodTipoDocumentoEFD(int codice)
        {
            return GetByPk(codice);
        }

        /// <summary>
        /// Returns null both when no row has this key and when the read fails. Only the failure is
        /// logged.
        /// </summary>
        public static TestaTipoDocumento GetByPk(Object par_Codice)
        {
            try
            {
                Lanveren.Model.DB.AS_TipiDocumento_Testata rigaModel = Lanveren.Model.DB.AS_TipiDocumento_Testata.GetByPk(par_Codice);
                if (rigaModel == null)
                {
                    return null;
                }
                else
                {
                    return GetTestataDB(rigaModel);
                }
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Builds an object from one model row. A null row throws inside, is logged, and the method
        /// returns null.
        /// </summary>
        public static TestaTipoDocumento GetTestataDB(Lanveren.Model.DB.AS_TipiDocumento_Testata t)
        {
            try
            {
                TestaTipoDocumento rigaBO = new TestaTipoDocumento(null);

                rigaBO.Codice = t.Codice;
                rigaBO.Descrizione = t.Descrizione;
                // Only an exact uppercase "S" gives true; "N", "s", null or any other text gives
                // false. LUL, Obbligatorio, flgDocEasy and flgArancia follow the same rule.
                rigaBO.AmmetteControlloProgressivi = (t.AmmetteControlloProgressivi == "S" ? true : false);
                rigaBO.LUL = (t.LUL == "S" ? true : false);
                rigaBO.Obbligatorio = (t.Obbligatorio == "S" ? true : false);
                rigaBO.TipoDocZalveNix = t.TipoDocZalveNix;
                rigaBO.TipoProceduraPostel = t.TipoProceduraPostel;
                rigaBO.flgDocEasy = (t.flgDocEasy == "S" ? true : false);
                rigaBO.CartellaDocEasy = t.CartellaDocEasy;
                rigaBO.ClasseDocumentaleDocEasy = t.ClasseDocumentaleDocEasy;
                rigaBO.flgArancia = (t.flgArancia == "S" ? true : false);
                rigaBO.TipologiaDocumentale = t.TipologiaDocumentale;
                rigaBO.TipologiaFlusso = t.TipologiaFlusso;
                rigaBO.RuoloDitta = t.RuoloDitta;
                rigaBO.IsNew = false; //vuol dire che i dati sono stati prelevati da db

                return rigaBO;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "GetTestataDB");
                return null;
            }
        }

        /// <summary>
        /// Maps every model row through GetTestataDB in the order the model returns them. If the
        /// model read or the loop throws, the whole result is null instead of a partial list.
        /// </summary>
        public static TestaTipoDocumento_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.AS_TipiDocumento_Testata_Collection collModel = Lanveren.Model.DB.AS_TipiDocumento_Testata.GetAllCollection();

                TestaTipoDocumento_Collection collBO = new TestaTipoDocumento_Collection();

                foreach (Lanveren.Model.DB.AS_TipiDocumento_Testata riga in collModel)
                {
                    collBO.Add(TestaTipoDocumento.GetTestataDB(riga));
                }

                return collBO;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Returns the value from the model's Insert, or 0 after logging an exception. The change
        /// timestamp is set only after the insert returns without throwing.
        /// </summary>
        public int Insert()
        {
            try
            {
                int returValue;
                Lanveren.Model.DB.AS_TipiDocumento_Testata testata = this.ValorizzaRecordByClasse();
                returValue = testata.Insert();
                ClsASFDParametri.SetTimeStampModifiche();
                return returValue;

            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }
        /// <summary>
        /// Unlike Insert, the change timestamp is set before the row is written, so it changes even
        /// when the update then fails. The result is the model's Update value, or 0 on error.
        /// </summary>
        public int Update()
        {
            try
            {
                ClsASFDParametri.SetTimeStampModifiche();
                return this.ValorizzaRecordByClasse().Update();
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        //valorizzo un model della tabella con la classe business attuale
        private Lanveren.Model.DB.AS_TipiDocumento_Testata ValorizzaRecordByClasse()
        {
            try
            {
                // Copies every persisted property into a new model row and writes the booleans
                // back as "S" or "N", the reverse of GetTestataDB. On an exception it returns
                // null, so the Update or DeleteCascate call chained on it in the caller throws and
                // lands in that caller's catch block.
                Lanveren.Model.DB.AS_TipiDocumento_Testata rigaModel = new Lanveren.Model.DB.AS_TipiDocumento_Testata();

                rigaModel.Codice = Codice;
                rigaModel.Descrizione = Descrizione;
                rigaModel.AmmetteControlloProgressivi = (AmmetteControlloProgressivi ? "S" : "N");
                rigaModel.LUL = (LUL ? "S" : "N");
                rigaModel.Obbligatorio = (Obbligatorio ? "S" : "N");
                rigaModel.TipoDocZalveNix = TipoDocZalveNix;
                rigaModel.TipoProceduraPostel = TipoProceduraPostel;
                rigaModel.flgDocEasy = (flgDocEasy ? "S" : "N");
                rigaModel.CartellaDocEasy = CartellaDocEasy;
                rigaModel.ClasseDocumentaleDocEasy = ClasseDocumentaleDocEasy;
                rigaModel.flgArancia = (flgArancia ? "S" : "N");
                rigaModel.TipologiaDocumentale = TipologiaDocumentale;
                rigaModel.TipologiaFlusso = TipologiaFlusso;
                rigaModel.RuoloDitta = RuoloDitta;
                return rigaModel;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "ValorizzaRecordByClasse");
                return null;
            }
        }

        /// <summary>
        /// Deletes through the model's DeleteCascate on a row rebuilt from the current properties,
        /// and returns -1 after logging an exception. Unlike Insert and Update, it does not set the
        /// change timestamp.
        /// </summary>
        public int Delete()
        {
            try
            {
                return this.ValorizzaRecordByClasse().DeleteCascate();
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }
        /// <summary>
        /// Metodo che esegue la validazione della classe
        /// </summary>
        /// <param name="listaCampi">campi del tipo documento da validare</param>
        /// <param name="validaCampi">indica se devo eseguire la validazione della collection che riguarda i campi</param>
        public bool Valida(CorpoTipoDocumento_Collection listaCampi, bool validaCampi)
        {
            // Each failed rule is logged through GestException and ends the method at once, so
            // only the first problem is reported and the caller sees only false.
            bool RitornoServizio = false;
            try
            {

                // Null and 0 are both refused, but negative codes pass this check.
                if (this.Codice == null)
                {
                    Utilities.Utility.ClsException.GestException("Codice obbligatorio.",
                        Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }
                else if (this.Codice == 0)
                {
                    Utilities.Utility.ClsException.GestException("Codice obbligatorio maggiore di 0.",
                        Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }

                if (string.IsNullOrEmpty(this.Descrizione))
                {
                    Utilities.Utility.ClsException.GestException("Tipo documento: " + this.Codice + " - Descrizione obbligatoria.",
                        Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }
                else if (this.Descrizione.Length > 50)
                {
                    Utilities.Utility.ClsException.GestException("Tipo documento: " + this.Codice + " - La lunghezza eccede i 50 caratteri consentiti.",
                        Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }

                // An empty string passes, which is the value both constructors set. Only null or
                // more than 2 characters fails.
                if (this.TipoProceduraPostel == null)
                {
                    Utilities.Utility.ClsException.GestException("TipoProceduraPostel obbligatoria.",
                        Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }
                else if (this.TipoProceduraPostel.Length > 2)
                {
                    Utilities.Utility.ClsException.GestException("TipoProceduraPostel: la lunghezza eccede i 2 caratteri consentiti.",
                        Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }

                // TipoDocZalveNix is required whatever the value of flgDocEasy.
                if (this.TipoDocZalveNix == null)
                {
                    Utilities.Utility.ClsException.GestException("Tipo Documento obbligatorio.",
                        Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }

                // This column and the next two may stay empty only when flgDocEasy is true.
                if (string.IsNullOrEmpty(this.TipologiaDocumentale) && !this.flgDocEasy)
                {
                    Utilities.Utility.ClsException.GestException(string.Format("La colonna 'Tipologia documentale' è obbligatoria per il tipo documento: {0}", this.Codice),
                        Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }

                if (string.IsNullOrEmpty(this.TipologiaFlusso) && !this.flgDocEasy)
                {
                    Utilities.Utility.ClsException.GestException(string.Format("La colonna 'Tipologia flusso' è obbligatoria per il tipo documento: {0}", this.Codice),
                        Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }

                if (string.IsNullOrEmpty(this.RuoloDitta) && !this.flgDocEasy)
                {
                    Utilities.Utility.ClsException.GestException(string.Format("La colonna 'Ruolo ditta' è obbligatoria per il tipo documento: {0}", this.Codice),
                        Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }

                //controlli collection campi
                if (validaCampi)
                {
                    // A non-null empty list fails at once. A null list skips this test and the
                    // progressive checks, then reaches the FindAll call below, which throws, so
                    // the catch block logs the exception and returns false.
                    bool errore = false;
                    if (listaCampi != null)
                    {
                        if (listaCampi.Count == 0)
                        {
                            Utilities.Utility.ClsException.GestException(
                                "Il tipo documento " + this.Codice + " non ha campi impostati.",
                                Utilities.Utility.enumErrorType.ERRORE, "Valida");
                            return false;
                        }
                    }

                    //se il documento ammette controllo progressivi il documento non deve avere il controllo progressivi a false  per nessun campo
                    if (AmmetteControlloProgressivi)
                    {
                        // Passes when at least one field is a numeric progressive or at least one
                        // marks a progressive start or end date. It fails only when no field has
                        // any of these flags.
                        bool progNumerici = false;

                        if (listaCampi != null)
                        {
                            if (listaCampi.FindAll(x => x.ProgressivoNumerico == true).Count != 0)
                            {
                                progNumerici = true;
                            }
                        }

                        bool progDDA = false;

                        if (listaCampi != null)
                        {
                            if (listaCampi.FindAll(x => x.ProgressivoDataDa == true || x.ProgressivoDataA == true).Count != 0)
                            {
                                progDDA = true;
                            }
                        }

                        //se non ci sono valori reltativi ai progressivi numeri o date
                        if (progDDA == false && progNumerici == false)
                        {
                            Utilities.Utility.ClsException.GestException(
                                "Attenzione il tipo documento " + this.Codice + " ammette controllo progressivi, ma non sono stati impostati correttamente i campi che fungeranno da controllo progressivi.",
                                Utilities.Utility.enumErrorType.ERRORE, "Valida");
                            return false;
                        }
                    }


                    // At least one field must be flagged as the document validity start date, and
                    // below, at least one as the validity end date. The same field may carry both
                    // flags.
                    List<CorpoTipoDocumento> trovaCampoList = listaCampi.FindAll(x => x.DataInizioValiditaDocumenti == true);
                    if (trovaCampoList == null)
                    {
                        errore = true;
                    }
                    else if (trovaCampoList.Count == 0)
                    {
                        errore = true;
                    }

                    if (errore)
                    {
                        Utilities.Utility.ClsException.GestException(
                            "Attenzione la tipologia documento " + this.Codice + " non ha impostato nessun campo per il controllo data inizio validità documenti.",
                            Utilities.Utility.enumErrorType.ERRORE, "Valida");
                        return false;
                    }

                    // errore is still false at this point, because if it had been set to true the
                    // method would already have returned.
                    trovaCampoList = listaCampi.FindAll(x => x.DataFineValiditaDocumenti == true);
                    if (trovaCampoList == null)
                    {
                        errore = true;
                    }
                    else if (trovaCampoList.Count == 0)
                    {
                        errore = true;
                    }

                    if (errore)
                    {
                        Utilities.Utility.ClsException.GestException(
                            "Attenzione la tipologia documento " + this.Codice + " non ha impostato nessun campo per il controllo data fine validità documenti.",
                            Utilities.Utility.enumErrorType.ERRORE, "Valida");
                        return false;
                    }
                }

                // Reached only when no check above has failed.
                RitornoServizio = true;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(),
                    Utilities.Utility.enumErrorType.ERRORE, "Valida");
                RitornoServizio = false;
            }
            return RitornoServizio;
        }
    }
}
