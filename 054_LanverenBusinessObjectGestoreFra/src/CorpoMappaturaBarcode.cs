/*
 * Loads the body rows of a barcode mapping for a given category and mapping header, converts each
 * database row into a business object, and validates single rows. GetByCategoriaTestata first
 * checks that both the category and the header exist. It then reads the matching rows through
 * Barcode_MappaturaCorpo and builds a CorpoMappaturaBarcode from each one with
 * GetCorpoMappaturaBF. Valida applies field rules that depend on TipoDato being "A" or "C", and it
 * checks a grid list for duplicate category and field pairs. Errors are passed to
 * ClsException.GestException, and the methods return null or false instead of throwing.
 */
using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// One body row of a barcode mapping. TipoDato decides whether the row uses the field code with
    /// Inizio and Lunghezza, or a constant Valore.
    /// </summary>
    public class CorpoMappaturaBarcode : Cls_Base
    {
        private const string NomeClasse = "CorpoMappaturaBarcode";

        /// <summary>
        /// Static sender shared by every instance. GetCorpoMappaturaBF gives it to each object it
        /// builds, so whatever it holds at conversion time becomes the sender of those objects.
        /// </summary>
        public static object senderStatico = null;

        private Int32? _Lunghezza;
        private string _TipoDato;
        private Int32? _CodiceTestaMappatura;
        private Int32? _Progressivo;
        private Int32? _CodCategoria;
        private Int32? _CodCampo;
        private Int32? _Inizio;
        private string _Valore;
        private string _Note;

        /// <summary>
        /// Passes the sender to the base class and also stores it in senderPerGestore.
        /// </summary>
        public CorpoMappaturaBarcode(object sender)
            : base(sender)
        {
            this.senderPerGestore = sender;
        }

        /// <summary>
        /// Leaves senderPerGestore null, so an object built this way has no sender until one is
        /// assigned.
        /// </summary>
        public CorpoMappaturaBarcode()
        {
            this.senderPerGestore = null;
        }


        public Int32? CodiceTestaMappatura
        {
            get { return _CodiceTestaMappatura; }
            set { _CodiceTestaMappatura = value; }
        }


        public Int32? Progressivo
        {
            get { return _Progressivo; }
            set { _Progressivo = value; }
        }


        public Int32? CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }

        public Int32? CodCampo
        {
            get { return _CodCampo; }
            set { _CodCampo = value; }
        }

        /// <summary>
        /// Valida requires Inizio to be zero or more, but only when TipoDato is A.
        /// </summary>
        public Int32? Inizio
        {
            get { return _Inizio; }
            set { _Inizio = value; }
        }


        public string Valore
        {
            get { return _Valore; }
            set { _Valore = value; }
        }


        public string Note
        {
            get { return _Note; }
            set { _Note = value; }
        }

        /// <summary>
        /// Like Inizio, Lunghezza is required and must be zero or more only for rows whose TipoDato
        /// is A.
        /// </summary>
        public Int32? Lunghezza
        {
            get { return _Lunghezza; }
            set { _Lunghezza = value; }
        }

        public string TipoDato
        {
            get { return _TipoDato; }
            set { _TipoDato = value; }
        }

        /// <summary>
        /// Restituisce la mappatura Corpo collegata ad una categoria
        /// </summary>
        public static CorpoMappaturaBarcode_Collection GetByCategoriaTestata(int iCodiceCategoria, int CodiceTestataMappatura)
        {
            // Any exception in the lookups or the conversion is caught, reported with the method
            // name, and turned into null, the same result as a missing database collection.
            try
            {
                //Verifico che sia stata passata una categoria esistente
                if (TestaCategoria.GetByPk(iCodiceCategoria) == null)
                {
                    // A missing category is reported with the ErroreCategoria code and returns
                    // before the header is checked.
                    ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ErroreCategoria,
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                    return null;
                }

                //Verifico che sia stata passata una mappatura esistente
                if (TestaMappaturaBarcode.GetByPk(CodiceTestataMappatura) == null)
                {
                    // A missing header is reported with the ErroreMapBarcode code, and no rows are
                    // read.
                    ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ErroreMapBarcode,
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                    return null;
                }

                // The database call below takes the header code first and the category second, the
                // reverse of this method's parameter order.
                CorpoMappaturaBarcode_Collection corpoMappaturaBarcodeCollection = new CorpoMappaturaBarcode_Collection();
                //Prelevo i dati dal db
                Barcode_MappaturaCorpo_Collection corpoMappaturaBarcodeCollDB = Barcode_MappaturaCorpo.GetByCategoriaTestata(CodiceTestataMappatura, iCodiceCategoria);

                // A null database result gives null, while an empty one gives an empty collection,
                // because the loop then adds nothing.
                if (corpoMappaturaBarcodeCollDB != null)
                {
                    foreach (Barcode_MappaturaCorpo corpoMappaturaDB in corpoMappaturaBarcodeCollDB)
                    {
                        //Converto da DB a BF
                        CorpoMappaturaBarcode corpoMappaturaBarcode = GetCorpoMappaturaBF(corpoMappaturaDB);
                        //Aggiungo il corpo Mappatura alla collection da ritornare
                        corpoMappaturaBarcodeCollection.Add(corpoMappaturaBarcode);
                    }

                    return corpoMappaturaBarcodeCollection;
                }
                return null;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByCategoriaTestata");
                return null;
            }
        }

        /// <summary>
        /// Converto da Oggetto DB a BF
        /// </summary>
        private static CorpoMappaturaBarcode GetCorpoMappaturaBF(Barcode_MappaturaCorpo corpoDB)
        {
            // Copies the nine fields one to one with no conversion. If anything throws, the error
            // is reported and the method returns null.
            try
            {
                // Built with the shared senderStatico rather than with a sender passed in by the
                // caller.
                CorpoMappaturaBarcode corpoMappaturaBarcode = new CorpoMappaturaBarcode(CorpoMappaturaBarcode.senderStatico)
                {
                    _CodCampo = corpoDB.CodCampo,
                    _CodCategoria = corpoDB.CodCategoria,
                    _CodiceTestaMappatura = corpoDB.CodiceTestaMappatura,
                    _Lunghezza = corpoDB.Lunghezza,
                    _Inizio = corpoDB.Inizio,
                    _Note = corpoDB.Note,
                    _Progressivo = corpoDB.Progressivo,
                    _Valore = corpoDB.Valore,
                    _TipoDato = corpoDB.TipoDato
                };
                return corpoMappaturaBarcode;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                    Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetCorpoMappaturaBF");
                return null;
            }
        }

        /// <summary>
        /// Returns true only if every rule passes. The first rule that fails reports its message
        /// and returns false. lstMappaturaGriglia may be null, which skips the duplicate check.
        /// </summary>
        public bool Valida(List<CorpoMappaturaBarcode> lstMappaturaGriglia)
        {
            string messaggio = string.Empty;

            try
            {
                /*Verifiche da effettuare sui campi
               Da interfaccia -> se TipoDato = A -> CampoDestinazione obbligatorio, e valore vuoto
               Da interfaccia -> se TipoDato = C -> CampoDestinazione = 0 (Non serve fare alcun controllo) e valore obbligatorio
               Se inserimento -> CodCategoria, CodCampoMappatura presente anche in un altro record nella lista -> Segnalare errore
              */
                if (CodCategoria == null)
                {
                    // A null category fails before any other field is looked at.
                    ClsException.GestException("Il campo Categoria è obbligatorio",
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }

                // TipoDato must be non-null, non-empty and exactly A or C. The comparison is
                // case-sensitive, so a lowercase a is rejected.
                if (_TipoDato == null || _TipoDato.Equals(string.Empty))
                {
                    ClsException.GestException("Il campo Tipo dato è obbligatorio",
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }

                if (!_TipoDato.Equals("A") && !_TipoDato.Equals("C"))
                {
                    ClsException.GestException("Il campo Tipo dato può assumere i valori A = Attributo, C = Costante",
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Valida");
                    return false;
                }

                // For attribute rows the field code must be non-zero, the pair must not be
                // repeated in the grid, Inizio and Lunghezza must be zero or more, and Valore must
                // be empty.
                if (_TipoDato.Equals("A"))
                {
                    if (_CodCampo == null || _CodCampo == 0)
                    {
                        ClsException.GestException("Il campo Categoria è obbligatorio",
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Valida");
                        return false;
                    }

                    if (lstMappaturaGriglia != null)
                    {
                        // Matches on both CodCategoria and CodCampo using nullable equality, so
                        // two nulls count as equal.
                        List<CorpoMappaturaBarcode> lstValida = lstMappaturaGriglia.FindAll(delegate (CorpoMappaturaBarcode c)
                        { return c.CodCategoria == _CodCategoria && c.CodCampo == _CodCampo; });

                        // The limit is more than one because the grid is expected to hold this row
                        // too. With this row and one other both using category 3 and field 7, the
                        // count is 2 and validation fails. This row alone gives 1 and passes.
                        if (lstValida != null && lstValida.Count > 1)
                        {
                            ClsException.GestException("Esiste già l'associazione con il codice campo selezionato per la categoria corrente",
                                Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Valida");
                            return false;
                        }
                    }

                    // Zero is accepted for Inizio, and only null or negative values fail.
                    if (_Inizio == null || _Inizio < 0)
                    {
                        ClsException.GestException("Quando il tipo dati è un Attributo, il campo Inizio è obbligatorio e non può assumere valori negativi",
                            Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Valida");
                        return false;
                    }

                    if (_Lunghezza == null || _Lunghezza < 0)
                    {
                        ClsException.GestException("Quando il tipo dati è un Attributo, il campo Lunghezza è obbligatorio e non può assumere valori negativi.",
                            Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Valida");
                        return false;
                    }

                    // A Valore made only of spaces is not equal to the empty string, so it counts
                    // as filled and fails here.
                    if (Valore != null && !Valore.Equals(string.Empty))
                    {
                        ClsException.GestException("Il campo valore non può essere valorizzato quando il tipo è 'Attributo' .",
                            Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Valida");
                        return false;
                    }
                }

                // Constant rows need a non-empty Valore and a field code of null or 0. Inizio and
                // Lunghezza are not checked for them.
                if (_TipoDato.Equals("C"))
                {
                    if (Valore == null || Valore.Equals(string.Empty))
                    {
                        ClsException.GestException("Quando il tipo dati è una Costante, il campo Valore è obbligatorio.",
                            Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Valida");
                        return false;
                    }

                    if (_CodCampo != null && _CodCampo != 0)
                    {
                        ClsException.GestException("Quando il tipo dato è una costante il codice campo deve essere 0.",
                            Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Valida");
                        return false;
                    }
                }

                return true;
            }
            catch (Exception Ex)
            {
                // Any unexpected exception is reported and makes the row invalid.
                ClsException.GestException(Ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Valida");
                return false;
            }
        }

    }

    #region Collection
    /// <summary>
    /// Collection di CorpoMappaturaBarcode
    /// </summary>
    [Serializable]
    public class CorpoMappaturaBarcode_Collection : List<CorpoMappaturaBarcode>
    {
        /// <summary>
        /// Total row count for paging. Nothing in this file sets it, so it stays 0 unless a caller
        /// assigns it.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public CorpoMappaturaBarcode_Collection()
        {
        }
        public int TotaleRighePerPaginazione
        {
            get { return this._totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion
}
