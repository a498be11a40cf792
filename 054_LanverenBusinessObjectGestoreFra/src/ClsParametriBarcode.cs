/*
 * Loads, saves and validates a single set of barcode settings kept in the Barcode_Parametri table.
 * GetRecordParametri and GetPercentualeTolleranzaPaginaBianca read only the first row returned by
 * Barcode_Parametri.GetAllCollection. Update rebuilds a full record from the instance's fields
 * through ValorizzaRecordByDB. The three boolean settings are stored as "S"/"N" strings and
 * converted in both directions. Update does no checking of its own; the checks live only in
 * ValidaDati. Every method catches its own exceptions, logs them through
 * ClsException.GestException and returns null, 0 or false instead of throwing.
 */
using System;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Linq;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsParametriBarcode: Cls_Base
    {
        /// <summary>
        /// Shared by every caller. GetRecordParametri passes it as the sender of the instance it
        /// builds, so it has to be assigned first for that instance to carry a sender. Until
        /// something assigns it, it is null.
        /// </summary>
        public static object senderStatico;

        private const string NomeClasse = "ClsParametriBarcode";

        private int? id;
        /// <summary>
        /// Both tolerance percentages have to fall within 0–100 after rounding to a whole number;
        /// ValidazionePercentualeTolleranza does this check.
        /// </summary>
        private decimal? percentualeTolleranza;
        private int? progressivoBarcodeGenerico;
        private int? codCategoriaArchiviazioneBarcodeGenerici;
        private bool gestisciBarcodeSpecifici;
        private bool gestisciBarcodeGenerici;
        private bool utilizzaSerieTreCaratteri;
        private short? _NumeroMassimoPagine;
        private decimal? percentualeTolleranzaPaginaBianca;
        private short? _NumeroBarcodePrevisti;
        private short? _IntervalloScansione;

        public ClsParametriBarcode()
        {
            // Starting at 0 rather than null means a new instance passes the blank-page tolerance
            // check unless the value is later cleared. PercentualeTolleranza gets no such default
            // and starts as null.
            this.percentualeTolleranzaPaginaBianca = 0;
        }

        /// <summary>
        /// Hands the sender on to Cls_Base. GetRecordParametri uses this overload with
        /// senderStatico.
        /// </summary>
        public ClsParametriBarcode(object senderPerGestore) : base(senderPerGestore)
        {
            this.percentualeTolleranzaPaginaBianca = 0;
        }

        #region Proprietà

        public int? Id { get => id; set => id = value; }
        public decimal? PercentualeTolleranza { get => percentualeTolleranza; set => percentualeTolleranza = value; }
        public int? ProgressivoBarcodeGenerico { get => progressivoBarcodeGenerico; set => progressivoBarcodeGenerico = value; }
        public int? CodCategoriaArchiviazioneBarcodeGenerici { get => codCategoriaArchiviazioneBarcodeGenerici; set => codCategoriaArchiviazioneBarcodeGenerici = value; }
        public bool GestisciBarcodeSpecifici { get => gestisciBarcodeSpecifici; set => gestisciBarcodeSpecifici = value; }
        public bool GestisciBarcodeGenerici { get => gestisciBarcodeGenerici; set => gestisciBarcodeGenerici = value; }
        public bool UtilizzaSerieTreCaratteri { get => utilizzaSerieTreCaratteri; set => utilizzaSerieTreCaratteri = value; }
        public short? NumeroMassimoPagine { get => _NumeroMassimoPagine; set => _NumeroMassimoPagine = value; }
        public Nullable<decimal> PercentualeTolleranzaPaginaBianca { get => percentualeTolleranzaPaginaBianca; set => percentualeTolleranzaPaginaBianca = value; }
        public Nullable<short> NumeroBarcodePrevisti { get => _NumeroBarcodePrevisti; set => _NumeroBarcodePrevisti = value; }
        public Nullable<short> IntervalloScansione { get => _IntervalloScansione; set => _IntervalloScansione = value; }



        #endregion

        #region Metodi
        
        /// <summary>
        /// Returns null both when the table is empty and when reading fails, so a caller cannot
        /// tell the two apart. Any rows after the first are ignored.
        /// </summary>
        public static ClsParametriBarcode GetRecordParametri()
        {
            try
            {
                Barcode_Parametri_Collection lstRecordParametri = Barcode_Parametri.GetAllCollection();

                // Each flag maps to true only for "S"; "N", null or any other text gives false.
                if (lstRecordParametri.Count() > 0)
                    return new ClsParametriBarcode(senderStatico)
                    {
                        Id = lstRecordParametri[0].id,
                        CodCategoriaArchiviazioneBarcodeGenerici = lstRecordParametri[0].CodCategoriaArchiviazioneBarcodeGenerici,
                        GestisciBarcodeGenerici = (lstRecordParametri[0].GestisciBarcodeGenerici == "S" ? true : false),
                        GestisciBarcodeSpecifici = (lstRecordParametri[0].GestisciBarcodeSpecifici == "S" ? true : false),
                        ProgressivoBarcodeGenerico = lstRecordParametri[0].ProgressivoBarcodeGenerico,
                        UtilizzaSerieTreCaratteri = (lstRecordParametri[0].UtilizzaSerieTreCaratteri == "S" ? true : false),
                        PercentualeTolleranza = lstRecordParametri[0].PercentualeTolleranza,
                        NumeroMassimoPagine = lstRecordParametri[0].NumeroMassimoPagine,
                        PercentualeTolleranzaPaginaBianca = lstRecordParametri[0].PercentualeTolleranzaPaginaBianca,
                        NumeroBarcodePrevisti = lstRecordParametri[0].NumeroBarcodePrevisti,
                        IntervalloScansione = lstRecordParametri[0].IntervalloScansione
                    }; //return value
                else
                    return null; //return value
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetRecordParametri");
                return null;
            }
        }

        /// <summary>
        /// Reads the table again on every call rather than using a loaded instance. It yields 0
        /// when there are no rows, when the first row's value is null, or when reading throws, so a
        /// 0 from here does not necessarily mean a stored 0.
        /// </summary>
        public static decimal GetPercentualeTolleranzaPaginaBianca()
        {
            try
            {
                Barcode_Parametri_Collection lstRecordParametri = Barcode_Parametri.GetAllCollection();

                if (lstRecordParametri.Count() > 0)
                    if (lstRecordParametri[0].PercentualeTolleranzaPaginaBianca.HasValue)
                        return lstRecordParametri[0].PercentualeTolleranzaPaginaBianca.Value; //return value
                    else
                        return 0; //return value
                else
                    return 0; //return value
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetPercentualeTolleranzaPaginaBianca");
                return 0;
            }
        }

        /// <summary>
        /// Returns whatever the built record's Update returns, or 0 when it throws. ValidaDati is a
        /// separate step and is not called here.
        /// </summary>
        public int Update()
        {
            try
            {
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// Reverses the mapping in GetRecordParametri. id is copied so the record carries the key
        /// that was read, and each flag becomes "S" or "N". Every field is copied, so a field left
        /// null on the object goes to the record as null.
        /// </summary>
        private Barcode_Parametri ValorizzaRecordByDB()
        {
            try
            {
                return new Barcode_Parametri
                {
                    id = this.id,
                    ProgressivoBarcodeGenerico = this.ProgressivoBarcodeGenerico,
                    CodCategoriaArchiviazioneBarcodeGenerici = this.CodCategoriaArchiviazioneBarcodeGenerici,
                    GestisciBarcodeGenerici = this.GestisciBarcodeGenerici ? "S" : "N",
                    GestisciBarcodeSpecifici = this.gestisciBarcodeSpecifici ? "S" : "N",
                    UtilizzaSerieTreCaratteri = this.UtilizzaSerieTreCaratteri ? "S" : "N",
                    PercentualeTolleranza = this.PercentualeTolleranza,
                    NumeroMassimoPagine = this.NumeroMassimoPagine,
                    PercentualeTolleranzaPaginaBianca = this.PercentualeTolleranzaPaginaBianca,
                    IntervalloScansione = this.IntervalloScansione,
                    NumeroBarcodePrevisti = this.NumeroBarcodePrevisti
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Each check logs its own message through ClsException; the result is false when any of
        /// them fails, with focus "NumeroCategoria" when the category is the one, and focus
        /// "errore" when something throws.
        /// </summary>
        public bool ValidaDati(ClsStrutture.enumOperazione operazione, out string focus)
        {
            try
            {
                bool bRet = ValidazionePercentualeTolleranza(this.PercentualeTolleranza);

                // The same range check is applied to the blank-page tolerance. &= does not
                // short-circuit, so the later checks still run after an earlier failure.
                bRet &= ValidazionePercentualeTolleranza(this.PercentualeTolleranzaPaginaBianca);

                // Failures of the percentage or progressive checks leave focus empty, so a false
                // result with an empty focus means one of those checks failed.
                focus = ValidaCategoria(this.CodCategoriaArchiviazioneBarcodeGenerici) ? string.Empty : "NumeroCategoria";

                bRet &= ValidaProgressivoBarcodeGenerico(this.ProgressivoBarcodeGenerico);

                return bRet && focus.Length == 0;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaDati");
                focus = "errore";
                return false;
            }
        }

        /// <summary>
        /// For a null progressive, the text handed to IsNumeric is empty; for any set value it is
        /// the number's digits.
        /// </summary>
        private bool ValidaProgressivoBarcodeGenerico(Nullable<int> progressivo)
        {
            try
            {
                if (!ClsFunzioni.IsNumeric(progressivo.ToString()))
                {
                    ClsException.GestException("Immettere un valore numerico nel campo progressivo.", enumErrorType.ERRORE, "ValidaProgressivoBarcodeGenerico");
                    return false;
                }
                else
                    return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di validazione campo progressivo:" + ex.ToString(), enumErrorType.ERRORE, "ValidaProgressivoBarcodeGenerico");
                return false;
            }
        }

        /// <summary>
        /// Follows the same pattern as ValidaProgressivoBarcodeGenerico, applied to the archive
        /// category code. Its result alone decides focus in ValidaDati.
        /// </summary>
        private bool ValidaCategoria(Nullable<int> categoria)
        {
            try
            {
                if (!ClsFunzioni.IsNumeric(categoria.ToString()))
                {
                    ClsException.GestException("Immettere un valore numerico nel campo categoria.", enumErrorType.ERRORE, "ValidaCategoria");
                    return false;
                }
                else
                    return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di validazione campo categoria:" + ex.ToString(), enumErrorType.ERRORE, "ValidaCategoria");
                return false;
            }
        }

        /// <summary>
        /// Checks that the percentage is numeric and within 0–100. When the value is out of range
        /// it logs a message and returns false.
        /// </summary>
        private bool ValidazionePercentualeTolleranza(Nullable<decimal> percentualeTolleranza)
        {
            try
            {
                // A null value counts as non-numeric, so a null PercentualeTolleranza always makes
                // ValidaDati fail.
                if (!percentualeTolleranza.HasValue)
                {
                    ClsException.GestException("Immettere un valore numerico nel campo percentuale tolleranza", enumErrorType.ERRORE, "ValidazionePercentualeTolleranza");
                    return false;
                }

                // Convert.ToInt32 rounds the decimal to the nearest whole number, with halves
                // going to even, before the range test. For example, 100.4 and 100.5 become 100
                // and pass, 100.6 becomes 101 and fails, and -0.5 becomes 0 and passes. Values
                // beyond the int range throw OverflowException, which the catch below logs and
                // turns into false.
                if (Convert.ToInt32(percentualeTolleranza) < 0 || Convert.ToInt32(percentualeTolleranza) > 100)
                {
                    ClsException.GestException("Immettere un valore compreso tra 0 e 100 nel campo percentuale tolleranza", enumErrorType.ERRORE, "ValidazionePercentualeTolleranza");
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di validazione soglia compressione file:" + ex.ToString(), enumErrorType.ERRORE, "ValidazionePercentualeTolleranza");
                return false;
            }
        }


        #endregion



    } //end ClsParametriBarcode

} //end namespace Lanveren.BusinessObject.GestoreFramework
