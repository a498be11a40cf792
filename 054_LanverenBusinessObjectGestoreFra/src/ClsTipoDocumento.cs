/*
 * Manages one document type, made of a header and a list of body rows, and moves it between the
 * business objects (TestaTipoDocumento, CorpoTipoDocumento) and the database entities
 * (AS_TipiDocumento_Testata, AS_TipiDocumento_Corpo). ValorizzaClasseTipoDocumentoByCodice loads
 * both parts by code into the instance's two fields. ValidaDati checks those fields, and
 * ValorizzaDB_ByClsTipoDocumento turns them into entities for an insert, update or delete, so the
 * fields must be filled before either is called. Boolean flags cross the boundary as "S"/"N"
 * strings. A second group of methods checks a single value meant for a CorpoTabellaBase column
 * against that column's stored length, type, mandatory and auto-increment rules. Most methods
 * catch their errors, report them through ClsException.GestException, and return false, null or -1
 * instead of throwing.
 */
using System;
using System.Collections.Generic;
using entityModel = Lanveren.Model;
using System.Linq;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Holds a document type's header and body as mutable state, so one instance serves one
    /// document type at a time.
    /// </summary>
    public class ClsTipoDocumento : Cls_Base
    {
        #region Definition
        private const string NomeClasse = "ClsTipoDocumento";
        /// <summary>
        /// Because this field is static, one value is shared by every ClsTipoDocumento instance.
        /// </summary>
        public static object senderStatico;

        /// <summary>
        /// The header and body that validation and entity building read. They are set through the
        /// properties or by ValorizzaClasseTipoDocumentoByCodice, and both are null until then.
        /// </summary>
        private TestaTipoDocumento _testaTipoDocumento;
        private List<CorpoTipoDocumento> _corpoTipoDocumento;

        #endregion

        #region Constructor

        /// <summary>
        /// The sender passed to Cls_Base is the senderPerGestore that later methods give to new
        /// header objects and stamp onto each body row before it is validated.
        /// </summary>
        public ClsTipoDocumento(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        #region Properties

        public TestaTipoDocumento TestaTipoDocumento
        {
            get
            {
                return _testaTipoDocumento;
            }

            set
            {
                _testaTipoDocumento = value;
            }
        }

        public List<CorpoTipoDocumento> CorpoTipoDocumento
        {
            get
            {
                return _corpoTipoDocumento;
            }

            set
            {
                _corpoTipoDocumento = value;
            }
        }

        #endregion

        #region Function Set ClsTabella


        /// <summary>
        /// Replaces the instance's header and body with the ones stored under iCodice. Returns true
        /// once both loads have run. Returns false, after reporting the error, when the code is
        /// missing or a load throws.
        /// </summary>
        public bool ValorizzaClasseTipoDocumentoByCodice(int? iCodice)
        {
            try
            {
                // A fresh header is assigned before the code is checked, so after a rejected code
                // the instance never keeps the header from a previous load.
                this.TestaTipoDocumento = new TestaTipoDocumento(senderPerGestore);
                // Both null and 0 count as "no code". For example, iCodice = 0 reports the error
                // and returns false without touching the database.
                if (iCodice == null || iCodice == 0)
                {
                    ClsException.GestException("Codice TipoDocumento nullo. ", enumErrorType.ERRORE, "ValorizzaClasseTipoDocumentoByCodice");
                    return false;
                }
                // The header comes from a primary-key lookup, so a code with no header row leaves
                // whatever GetByPk returns (possibly null) in the property, and the method still
                // returns true.
                this.TestaTipoDocumento = TestaTipoDocumento.GetByPk(iCodice);
                // The body comes from GetByCodice. Its CorpoTipoDocumento_Collection is assignable
                // to the List property, and it can be null when the database returns no
                // collection.
                this.CorpoTipoDocumento = this.GetByCodice(iCodice);
                return true;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaClasseTipoDocumentoByCodice");
                return false;
            }
        }

        #endregion        

        #region Funzioni Standard per gestione TipoDocumento

        /// <summary>
        /// La funzione imposta le proprietà editabili di un oggetto TipoDocumento riferito a testa, e crea una lista di corpi da riferire al tipoDocumento.
        /// </summary>
        /// <param name="operazione"></param>
        /// <param name="testaTipoDocumento"></param>
        /// <param name="lstCorpoTipoDocumento"></param>
        private bool ValorizzaDB_ByClsTipoDocumento(ClsStrutture.enumOperazione operazione, out AS_TipiDocumento_Testata testaTipoDocumento, out List<AS_TipiDocumento_Corpo> lstCorpoTipoDocumento)
        {
            // The out parameters must be definitely assigned on every path, which is why they are
            // set to null both here and again in the catch block.
            try
            {
                testaTipoDocumento = null;
                lstCorpoTipoDocumento = null;

                // True is returned whenever neither call throws. GetTestataDB signals a refused or
                // unknown operation by returning null, and GetListaCorpoByTipoDocumento returns
                // null on error, so the caller has to check both out values for null.
                testaTipoDocumento = GetTestataDB(operazione);
                lstCorpoTipoDocumento = GetListaCorpoByTipoDocumento();

                return true;
            }
            catch (Exception ex)
            {
                testaTipoDocumento = null;
                lstCorpoTipoDocumento = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaDB_ByClsTipoDocumento");
                return false;
            }
        }

        /// <summary>
        /// Crea un oggetto TipoDocumento da riferire a testa, a seconda dell'operazione da effettuare.
        /// </summary>
        /// <param name="operazione"></param>
        private AS_TipiDocumento_Testata GetTestataDB(ClsStrutture.enumOperazione operazione)
        {
            // Every branch reads _testaTipoDocumento, so the header must be set before this is
            // called. Any operation value other than the three cases falls through to the null at
            // the end.
            try
            {
                switch (operazione)
                {
                    case ClsStrutture.enumOperazione.Inserimento:
                        // An insert is refused when a header with the same description already
                        // exists. It reports the error and returns null, so no entity is built.
                        if (EsisteTipoDocumento(this._testaTipoDocumento.Descrizione))
                        {
                            ClsException.GestException("La tabella " + this._testaTipoDocumento.Descrizione + "esiste già nel db.", enumErrorType.ERRORE, "GetTestataDB");
                            return null;
                        }

                        // The new header gets its Codice from
                        // AS_TipiDocumento_Testata.GetProgressivo(), not from the business object,
                        // and each bool flag becomes "S" for true and "N" for false.
                        AS_TipiDocumento_Testata testaTD =
                            new AS_TipiDocumento_Testata()
                            {
                                Codice = AS_TipiDocumento_Testata.GetProgressivo(),
                                AmmetteControlloProgressivi = _testaTipoDocumento.AmmetteControlloProgressivi ? "S" : "N",
                                Descrizione = _testaTipoDocumento.Descrizione,
                                Obbligatorio = _testaTipoDocumento.Obbligatorio ? "S" : "N",
                                TipoDocZalveNix = _testaTipoDocumento.TipoDocZalveNix,
                                TipoProceduraPostel = _testaTipoDocumento.TipoProceduraPostel,
                                LUL = _testaTipoDocumento.LUL ? "S" : "N",
                                flgDocEasy = _testaTipoDocumento.flgDocEasy ? "S" : "N",
                                CartellaDocEasy = _testaTipoDocumento.CartellaDocEasy,
                                ClasseDocumentaleDocEasy = _testaTipoDocumento.ClasseDocumentaleDocEasy,
                                TipologiaDocumentale = _testaTipoDocumento.TipologiaDocumentale,
                                TipologiaFlusso = _testaTipoDocumento.TipologiaFlusso,
                                RuoloDitta = _testaTipoDocumento.RuoloDitta
                            };
                        return testaTD;

                    case ClsStrutture.enumOperazione.Eliminazione:
                        // A delete needs only the existing stored row, found by the business
                        // object's Codice. None of its field values are copied.
                        return AS_TipiDocumento_Testata.GetByPk(_testaTipoDocumento.Codice);

                    case ClsStrutture.enumOperazione.Modifica:
                        // An update loads the stored row and overwrites its editable fields with
                        // the business values. It returns that same tracked entity, not a new one.
                        AS_TipiDocumento_Testata tabellaBaseDirectory = AS_TipiDocumento_Testata.GetByPk(_testaTipoDocumento.Codice);

                        tabellaBaseDirectory.Descrizione = _testaTipoDocumento.Descrizione;
                        tabellaBaseDirectory.AmmetteControlloProgressivi = _testaTipoDocumento.AmmetteControlloProgressivi ? "S" : "N";
                        tabellaBaseDirectory.Codice = _testaTipoDocumento.Codice;
                        tabellaBaseDirectory.Obbligatorio = _testaTipoDocumento.Obbligatorio ? "S" : "N";
                        tabellaBaseDirectory.TipoDocZalveNix = _testaTipoDocumento.TipoDocZalveNix;
                        tabellaBaseDirectory.TipoProceduraPostel = _testaTipoDocumento.TipoProceduraPostel;
                        tabellaBaseDirectory.flgDocEasy = _testaTipoDocumento.flgDocEasy ? "S" : "N";
                        tabellaBaseDirectory.CartellaDocEasy = _testaTipoDocumento.CartellaDocEasy;
                        tabellaBaseDirectory.ClasseDocumentaleDocEasy = _testaTipoDocumento.ClasseDocumentaleDocEasy;
                        tabellaBaseDirectory.LUL = _testaTipoDocumento.LUL ? "S" : "N";
                        tabellaBaseDirectory.TipologiaDocumentale = _testaTipoDocumento.TipologiaDocumentale;
                        tabellaBaseDirectory.TipologiaFlusso = _testaTipoDocumento.TipologiaFlusso;
                        tabellaBaseDirectory.RuoloDitta = _testaTipoDocumento.RuoloDitta;
                        return tabellaBaseDirectory;

                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTestataDB");
                return null;
            }
        }

        /// <summary>
        /// Ritorna l'esistenza o meno di un determinato tipo documento in base alla descrizione passata in input.
        /// </summary>
        /// <param name="descrizione"></param>
        private bool EsisteTipoDocumento(string descrizione)
        {
            try
            {
                // A null, empty or whitespace-only description counts as "not existing", so the
                // duplicate check never blocks an insert with such a description.
                if (descrizione == null || descrizione.Trim().Equals(string.Empty))
                {
                    return false;
                }
                // Existence is decided only by whether GetByDescrizione returns a row. If the
                // lookup throws, the catch below also returns false, meaning "not existing".
                if (AS_TipiDocumento_Testata.GetByDescrizione(descrizione) == null)
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EsisteTipoDocumento");
                return false;
            }

        }

        /// <summary>
        /// Converts each body row of the instance into a database entity, keeping the original
        /// order. A null row becomes a null entry. A null CorpoTipoDocumento list makes the foreach
        /// throw, which the catch turns into a null result.
        /// </summary>
        private List<AS_TipiDocumento_Corpo> GetListaCorpoByTipoDocumento()
        {
            try
            {
                var lista = new List<AS_TipiDocumento_Corpo>();

                foreach (var item in this.CorpoTipoDocumento)
                {
                    // GetCorpoTipoDocumentoByBF has no try/catch of its own, so any exception it
                    // raises is caught and reported here.
                    AS_TipiDocumento_Corpo itemCorpo = GetCorpoTipoDocumentoByBF(item);
                    lista.Add(itemCorpo);
                }

                return lista;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaCorpoByTipoDocumento");
                return null;
            }
        }
    

        /// <summary>
        /// Reads the stored body rows for a document type code and converts each to a business row.
        /// A null collection from the database gives null, while an empty collection gives an empty
        /// list.
        /// </summary>
        public CorpoTipoDocumento_Collection GetByCodice(object oCodice)
        {
            try
            {
                AS_TipiDocumento_Corpo_Collection lista = AS_TipiDocumento_Corpo.GetByCodice(oCodice);
                var listCorpoTipoDoc = new CorpoTipoDocumento_Collection();
                if (lista != null)
                {
                    foreach (AS_TipiDocumento_Corpo corpoDocumento in lista)
                    {
                        // Rows are converted one at a time, so a null database row adds a null
                        // entry instead of stopping the loop.
                        listCorpoTipoDoc.Add(GetCorpoTipoDocumentoByDB(corpoDocumento));
                    }
                    return listCorpoTipoDoc;
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCodice");
                return null;
            }
        }




        /// <summary>
        /// Maps a database body row to a business row. A flag is true only when the stored string
        /// is exactly "S", so "N", null or a lowercase "s" all become false. A null input returns
        /// null.
        /// </summary>
        private static CorpoTipoDocumento GetCorpoTipoDocumentoByDB(AS_TipiDocumento_Corpo t)
        {
            try
            {
                if (t != null)
                {
                    return new CorpoTipoDocumento()
                    {
                        CampoControlloProgrLottoPrecedenti = t.CampoControlloProgrLottoPrecedenti == "S" ? true : false,
                        CampoRottura = t.CampoRottura == "S" ? true : false,
                        CodCampo = t.CodCampo,
                        CodiceMetadatoPostel = t.CodiceMetadatoPostel,
                        CodTipoDocumento = t.CodTipoDocumento,
                        DataFineValiditaDocumenti = t.DataFineValiditaDocumenti == "S" ? true : false,
                        DataInizioValiditaDocumenti = t.DataInizioValiditaDocumenti == "S" ? true : false,
                        Descrizione = t.Descrizione,
                        Lunghezza = t.Lunghezza,
                        Obbligatorio = t.Obbligatorio == "S" ? true : false,
                        ProgressivoDataA = t.ProgressivoDataA == "S" ? true : false,
                        ProgressivoDataDa = t.ProgressivoDataDa == "S" ? true : false,
                        ProgressivoNumerico = t.ProgressivoNumerico == "S" ? true : false,
                        CodCampoObbligatorietaAlternativa = t.CodCampoObbligatorietaAlternativa,
                        AttributoDocEasy = t.AttributoDocEasy,
                        AttributoConservazione = t.AttributoConservazione,
                        Tipo = t.Tipo,
                        MetadatoDocumentoInformatico = t.MetadatoDocumentoInformatico
                    };
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCorpoTipoDocumentoByDB");
                return null;
            }
        }

        /// <summary>
        /// Converte un oggetto corpo tipo documento business (BF) in un corpo tipo documento del modello (Model.cs)
        /// </summary>
        /// <param name="corpoBF"></param>
        private AS_TipiDocumento_Corpo GetCorpoTipoDocumentoByBF(CorpoTipoDocumento corpoBF)
        {
            // A null business row maps to null, which GetListaCorpoByTipoDocumento adds to its
            // list as is.
            if (corpoBF == null)
            {
                return null;
            }
            // The reverse of GetCorpoTipoDocumentoByDB: each bool becomes "S" or "N", and the
            // other fields are copied unchanged.
            AS_TipiDocumento_Corpo corpo = new AS_TipiDocumento_Corpo()
            {
                CampoControlloProgrLottoPrecedenti = corpoBF.CampoControlloProgrLottoPrecedenti ? "S" : "N",
                CodCampo = corpoBF.CodCampo,
                CampoRottura = corpoBF.CampoRottura ? "S" : "N",
                CodiceMetadatoPostel = corpoBF.CodiceMetadatoPostel,
                CodTipoDocumento = corpoBF.CodTipoDocumento,
                DataFineValiditaDocumenti = corpoBF.DataFineValiditaDocumenti ? "S" : "N",
                DataInizioValiditaDocumenti = corpoBF.DataInizioValiditaDocumenti ? "S" : "N",
                Descrizione = corpoBF.Descrizione,
                Lunghezza = corpoBF.Lunghezza,
                Obbligatorio = corpoBF.Obbligatorio ? "S" : "N",
                ProgressivoDataA = corpoBF.ProgressivoDataA ? "S" : "N",
                ProgressivoDataDa = corpoBF.ProgressivoDataDa ? "S" : "N",
                ProgressivoNumerico = corpoBF.ProgressivoNumerico ? "S" : "N",
                Tipo = corpoBF.Tipo,
                CodCampoObbligatorietaAlternativa = corpoBF.CodCampoObbligatorietaAlternativa,
                AttributoDocEasy = corpoBF.AttributoDocEasy
            };
            corpo.AttributoConservazione = corpoBF.AttributoConservazione;
            // AmmettiSpazio is written here with the same "S"/"N" rule as the flags above.
            corpo.AmmettiSpazio = corpoBF.AmmettiSpazio ? "S" : "N";
            corpo.MetadatoDocumentoInformatico = corpoBF.MetadatoDocumentoInformatico;

            return corpo;
        }

        /// <summary>
        /// The body must exist and hold at least one row, and every row must pass its own
        /// ValidaRigaCorpoTipoDocumento check.
        /// </summary>
        private bool ValidaListaCorpoTipoDocumento()
        {

            string msg = string.Empty;
            if (_corpoTipoDocumento == null)
            {
                ClsException.GestException("Il corpo tabella base non può essere nullo.", enumErrorType.ERRORE, "ValidaListaCorpoTipoDocumento");
                return false;
            }
            if (_corpoTipoDocumento.Count() < 1)
            {
                ClsException.GestException("Nel corpo tabella base deve esistere almeno un record.", enumErrorType.ERRORE, "ValidaListaCorpoTipoDocumento");
                return false;
            }
            foreach (CorpoTipoDocumento item in _corpoTipoDocumento)
            {
                // Each row gets this instance's sender before it validates itself, so the
                // validation runs with the same sender as the owning object.
                item.senderPerGestore = senderPerGestore;
                // Validation stops at the first invalid row. The message returned through msg is
                // not used here, so any reporting is left to the row's own method.
                if (item.ValidaRigaCorpoTipoDocumento(out msg) == false)
                {
                    return false;
                }
            }
            return true;
        }
        /// <summary>
        /// The header is checked first and the body only if the header passes, so a bad header
        /// hides any body errors. An exception is reported and returns false.
        /// </summary>
        public bool ValidaDati(ClsStrutture.enumOperazione operazione)
        {
            try
            {
                if (ValidaTestaTipoDocumento(operazione) == false) //Validazione Testa
                {
                    return false;
                }

                if (ValidaListaCorpoTipoDocumento() == false)      // Validazione Corpo
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaDati");
                return false;
            }
        }

        /// <summary>
        /// The same checks apply to every operation. The header must exist and have a non-empty
        /// description. A description made only of spaces passes this check.
        /// </summary>
        private bool ValidaTestaTipoDocumento(ClsStrutture.enumOperazione operazione)
        {
            if (_testaTipoDocumento == null)
            {
                ClsException.GestException("La testata non può essere nulla.", enumErrorType.ERRORE, "ValidaTestaTipoDocumento");
                return false;
            }

            if (_testaTipoDocumento.Descrizione == null || _testaTipoDocumento.Descrizione.Equals(string.Empty))
            {
                ClsException.GestException("Il nome della tabella è un dato obbligatorio.", enumErrorType.ERRORE, "ValidaTestaTipoDocumento");
                return false;
            }

            return true;
        }

        /// <summary>
        /// Runs four checks on one column value, in this order: auto-increment, mandatory, maximum
        /// length, type. The first failure returns false. Any exception is reported and returns
        /// false.
        /// </summary>
        public bool ValidaInserimentoRigaTabellaBase(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            try
            {
                if (ValidaAutoIncrement(colonnaCorrente, codiceTabellaBase) == false) //Verifica auto-incremento
                {
                    return false;
                }

                if (ValidaObbligatorio(colonnaCorrente) == false) //Verifica obbligatorietà
                {
                    return false;
                }

                // The length check is skipped for columns of type "V", for which GetLunghezza
                // returns 0. For example, with a stored Lunghezza of 5, the value "123456" has
                // length 6, which is more than 5, so the check fails. If GetLunghezza fails it
                // returns -1, and then any non-null value fails, since even length 0 is more than
                // -1.
                if (colonnaCorrente.ValorePerAlimenta != null && colonnaCorrente.Tipo != "V" &&
                    colonnaCorrente.ValorePerAlimenta.ToString().Length > GetLunghezza(colonnaCorrente, codiceTabellaBase))
                {
                    ClsException.GestException("La lunghezza massima consentita è errata.", enumErrorType.ERRORE, "ValidaInserimentoRigaTabellaBase");

                    return false;
                }

                if (ValidaTipo(colonnaCorrente) == false) //Controllo tipo
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaInserimentoRigaTabellaBase");
                return false;
            }


        }

        /// <summary>
        /// Checks a changed value. Unlike insertion, it has no auto-increment check. It returns
        /// false when the stored column definition cannot be read, signalled by GetLunghezza
        /// returning -1.
        /// </summary>
        public bool ValidaModificaRigaTabellaBase(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            try
            {
                if (ValidaObbligatorio(colonnaCorrente) == false) //Verifica obbligatorietà
                {
                    return false;
                }

                // GetLunghezza runs a database lookup on every call, so this branch reads the
                // column definition twice.
                if (GetLunghezza(colonnaCorrente, codiceTabellaBase) != -1)
                {
                    if (colonnaCorrente.ValorePerAlimenta != null &&
                        colonnaCorrente.ValorePerAlimenta.ToString().Length > GetLunghezza(colonnaCorrente, codiceTabellaBase))
                    {
                        ClsException.GestException("La lunghezza massima consentita è errata.", enumErrorType.ERRORE, "ValidaModificaRigaTabellaBase");

                    }
                }
                else
                {
                    return false;
                }
                if (ValidaTipo(colonnaCorrente) == false) //Controllo tipo
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaModificaRigaTabellaBase");
                return false;
            }
        }

        /// <summary>
        /// Only columns flagged Autoincrementante = "S" are checked. For them, the table's
        /// description and the column name are passed to EntityDinamica.GetProgressivoTabellaBase,
        /// and a result of 0 fails the check.
        /// </summary>
        private bool ValidaAutoIncrement(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            try
            {
                if (colonnaCorrente.Autoincrementante == "S")
                {
                    // If no table matches codiceTabellaBase, reading its description throws. The
                    // catch then reports the error and returns false.
                    Tabelle table = Tabelle.GetByPk(codiceTabellaBase);
                    if (EntityDinamica.GetProgressivoTabellaBase(colonnaCorrente.Nome, table.Descrizione) == 0)
                    {
                        return false;
                    }
                    return true;
                }
                else
                {
                    return true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaAutoIncrement");
                return false;
            }
        }

        /// <summary>
        /// Ritorna la lunghezza massima possibile per un determinato campo.
        /// Se il tipo del campo è Generico, viene settata a default la lunghezza massima uguale a 0, che vuol dire "non ci possono essere restrizioni".
        /// </summary>
        /// <param name="colonnaCorrente"></param>
        /// <param name="codiceTabellaBase"></param>
        private int GetLunghezza(CorpoTabellaBase colonnaCorrente, object codiceTabellaBase)
        {
            // The limit comes from the stored column definition, found by table code and column
            // name, not from the Lunghezza on colonnaCorrente. Type "V" returns 0. Any other type
            // returns the stored length as a short. A failed lookup, a null column or a value
            // outside the short range makes the method return -1.
            try
            {
                CorpoTabellaBase colonna = CorpoTabellaBase.GetByCodiceNomeCampo(Convert.ToInt32(codiceTabellaBase), colonnaCorrente.Nome);
                if (colonna.Tipo == "V")
                {
                    return 0;
                }
                return Convert.ToInt16(colonna.Lunghezza);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetLunghezza");
                return -1;
            }
        }

        /// <summary>
        /// A value is required only when the column is mandatory and not auto-incrementing. A null
        /// value or one whose text is empty fails, while a value of spaces passes.
        /// </summary>
        private bool ValidaObbligatorio(CorpoTabellaBase colonnaCorrente)
        {
            if (colonnaCorrente.Obbligatorio == "S" && colonnaCorrente.Autoincrementante != "S")
            {
                if (colonnaCorrente.ValorePerAlimenta == null || colonnaCorrente.ValorePerAlimenta.ToString().Equals(string.Empty))
                {
                    ClsException.GestException(colonnaCorrente.Nome + " - E' obbligatorio inserire un valore.", enumErrorType.ERRORE, "ValidaObbligatorio");

                    return false;
                }
            }
            return true;
        }

        private static bool ValidaTipo(CorpoTabellaBase colonnaCorrente)
        {
            try
            {
                // An empty value passes: the mandatory rule is left to ValidaObbligatorio, and the
                // message below only reports the type's default value.
                if (colonnaCorrente.ValorePerAlimenta != null && !colonnaCorrente.ValorePerAlimenta.ToString().Equals(string.Empty))
                {
                    // Tipo.ValidaDefaultTipo decides whether the text matches the column's type
                    // letter. On failure, the message names that type's description.
                    if (Tipo.ValidaDefaultTipo(colonnaCorrente.Tipo, colonnaCorrente.ValorePerAlimenta.ToString()) == false)
                    {
                        ClsException.GestException(colonnaCorrente.Nome + " - Tipo non valido. - " + Tipo.GetTipoGenericByLettera(colonnaCorrente.Tipo).Descrizione, enumErrorType.ERRORE, "ValidaTipo");

                        return false;

                    }
                }
                else
                {
                    // This is only an INFORMAZIONE message. The method still returns true for an
                    // empty value.
                    ClsException.GestException(colonnaCorrente.Nome + " - DEFAULT: '" + Tipo.GetValDefaultByTipo(colonnaCorrente.Tipo) + "'", enumErrorType.INFORMAZIONE, "ValidaTipo");
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaTipo");

                return false;
            }
        }

        /// <summary>
        /// Compares the string length with the limit. A null limit makes .Value throw, and a null
        /// string makes .Length throw. Both are caught and give false. A string longer than the
        /// limit reports ERR_844 and returns false.
        /// </summary>
        private static bool IsLunghezzaCorretta(string strValore, short? iLunghezza)
        {
            try
            {
                if (strValore.Length > iLunghezza.Value)
                {
                    ClsException.GestException(enumErrore.ERR_844, enumErrorType.ERRORE);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsLunghezzaCorretta");
                return false;
            }
        }

        /// <summary>
        /// Returns "OK" when p can be read as the type named by strTipo, and otherwise an error
        /// message. The type letter is uppercased first, so "n" behaves like "N". A null strTipo
        /// throws here, outside any try block.
        /// </summary>
        private static string IsTipoCorretto(string strTipo, string p)
        {
            string tipo = strTipo.ToUpper();
            string esito;
            switch (tipo)
            {
                // For "A", and for any unknown letter in the default case, p.ToString() can only
                // fail when p is null, which then gives the string message.
                case ("A"):
                    try
                    {
                        p.ToString();
                        esito = "OK";
                    }
                    catch
                    {
                        esito = "Il valore non è di tipo stringa.";

                    }
                    break;

                case ("N"):
                    try
                    {
                        // The numeric check uses Convert.ToDecimal with the current culture, so
                        // "12,5" may pass or fail depending on the culture. A null p converts to 0
                        // and counts as "OK".
                        Convert.ToDecimal(p);
                        esito = "OK";
                    }
                    catch
                    {
                        esito = "Il valore non è di tipo numerico.";
                    }
                    break;

                case ("D"):
                    try
                    {
                        // The date check uses Convert.ToDateTime with the current culture. A null
                        // p converts to DateTime.MinValue and counts as "OK".
                        Convert.ToDateTime(p);
                        esito = "OK";
                    }
                    catch
                    {
                        esito = "Il valore non è di tipo data.";

                    }
                    break;

                default:
                    try
                    {
                        p.ToString();
                        esito = "OK";
                    }
                    catch
                    {
                        esito = "Il valore non è di tipo stringa.";
                    }
                    break;
            }
            return esito;
        }

        #endregion

        #region Enumeratori

        /// <summary>
        /// The role numbers start at 1, so no member has the value 0.
        /// </summary>
        public enum RuoloDitta
        {
            Mittente = 1,
            Autore = 2,
            Destinatario = 3,
            Consegna = 4
        }

        #endregion

    }


}
