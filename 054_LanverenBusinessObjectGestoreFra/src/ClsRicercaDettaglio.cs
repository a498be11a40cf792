/*
 * Represents one filter condition of a saved search and converts it to and from a
 * Model.DB.RicercaDettaglio record. GetByTestata loads all rows for a search header and maps each
 * one through GetDB. Insert and Update first run Valida(false), then copy the properties into a
 * new record with ValorizzaRecordByDB and let that record do the write; Delete copies the
 * properties without validating. Valida chooses its checks by Tipo, and for M and S it calls
 * VerificaFiltroValori, which uses CoerenzaValoriTipo to type-check values. Every method catches
 * its exceptions, reports them through ClsException.GestException and returns null, -1 or false
 * instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;


namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsRicercaDettaglio : Cls_Base
    {
        private const string NomeClasse = "ClsRicercaDettaglio";

        /// <summary>
        /// Codes held in Tipo; Valida compares Tipo against the same literals "M", "S" and "C"
        /// rather than these constants.
        /// </summary>
        public const string TIPO_FILTRO_METADATO = "M";
        public const string TIPO_FILTRO_SISTEMA = "S";
        public const string TIPO_FILTRO_CATEGORIA = "C";
        public static object senderStatico;



        public ClsRicercaDettaglio() { }

        public ClsRicercaDettaglio(object sender) : base(sender) 
        { 
        }


        public Nullable<int> IdProgressivo { get; set; }
        public Nullable<int> IdTestataRicerca { get; set; }
        public string Tipo { get; set; }
        public string NomeMetadato { get; set; }
        public string ElencoCategorie { get; set; }
        public string NomeCampoSistema { get; set; }
        public string Operatore { get; set; }
        public string ValoreRicerca1 { get; set; }
        public string ValoreRicerca2 { get; set; }

        /// <summary>
        /// In-memory flags only: ValorizzaRecordByDB does not write them to the record, GetDB sets
        /// deleted to false, and selected decides whether VerificaFiltroValori checks operator and
        /// values at all.
        /// </summary>
        public bool deleted { get; set; }
        public bool selected { get; set; }

        /// <summary>
        /// Copies every persisted column into a new object with deleted false and selected left at
        /// its default false; on exception it returns null, and GetByTestata would then add that
        /// null to its collection.
        /// </summary>
        private static ClsRicercaDettaglio GetDB(Model.DB.RicercaDettaglio db)
        {
            try
            {
                ClsRicercaDettaglio oClsClsRicercaDettaglio = new ClsRicercaDettaglio()
                {
                    
                    IdProgressivo = db.IdProgressivo,
                    IdTestataRicerca = db.IdTestataRicerca,
                    Tipo = db.Tipo,
                    NomeMetadato = db.NomeMetadato,
                    ElencoCategorie = db.ElencoCategorie,
                    NomeCampoSistema = db.NomeCampoSistema,
                    Operatore = db.Operatore,
                    ValoreRicerca1 = db.ValoreRicerca1,
                    ValoreRicerca2 = db.ValoreRicerca2,
                    deleted = false
                    
                };
                return oClsClsRicercaDettaglio;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Reverse of GetDB: builds a fresh record from the current property values, leaving out
        /// deleted and selected.
        /// </summary>
        private Model.DB.RicercaDettaglio ValorizzaRecordByDB()
        {
            try
            {
                Model.DB.RicercaDettaglio oRicercaDettaglio = new Model.DB.RicercaDettaglio()
                { IdProgressivo = this.IdProgressivo,
                  IdTestataRicerca = this.IdTestataRicerca,
                  Tipo = this.Tipo,
                  NomeMetadato = this.NomeMetadato,
                  ElencoCategorie = this.ElencoCategorie,
                  NomeCampoSistema = this.NomeCampoSistema,
                  Operatore = this.Operatore,
                  ValoreRicerca1 = this.ValoreRicerca1,
                  ValoreRicerca2 = this.ValoreRicerca2
                };
                return oRicercaDettaglio;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Validates with bElaborazione false, so the category list and the operator and value
        /// checks are skipped and only the M and S name checks apply; returns -1 on failed
        /// validation or exception, otherwise the record's own Insert result.
        /// </summary>
        public int Insert()
        {
            try
            {
                if (this.Valida(false) == false) { return -1; }

                Model.DB.RicercaDettaglio oRicercaDettaglio = this.ValorizzaRecordByDB();
                return oRicercaDettaglio.Insert();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }
        /// <summary>
        /// Same validation and mapping as Insert, followed by the record's Update.
        /// </summary>
        public int Update()
        {
            try
            {
                if (this.Valida(false) == false) { return -1; }

                Model.DB.RicercaDettaglio oRicercaDettaglio = this.ValorizzaRecordByDB();
                return oRicercaDettaglio.Update();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }
        /// <summary>
        /// No call to Valida here, so a row with an empty name can still be deleted; -1 comes only
        /// from an exception.
        /// </summary>
        public int Delete()
        {
            try
            {

                Model.DB.RicercaDettaglio oRicercaDettaglio = this.ValorizzaRecordByDB();
                return oRicercaDettaglio.Delete();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        /// <summary>
        /// bElaborazione switches on the strict checks: type C then needs a non-blank
        /// ElencoCategorie, and selected M or S rows get operator and value checks. Any other Tipo,
        /// null included, passes as true. Example: Tipo "M", NomeMetadato "X", bElaborazione false
        /// gives true without reading Operatore.
        /// </summary>
        public bool Valida(bool bElaborazione)
        {
            try
            {
                if (this.Tipo == "C")
                {
                    if (bElaborazione == true)
                    {
                        if (string.IsNullOrEmpty(this.ElencoCategorie))
                        {
                            Utility.ClsException.GestException("Attenzione si è scelto un filtro di tipo categoria ma non si sono valorizzate le categorie.", Utility.enumErrorType.ERRORE, "Valida");
                            return false;
                        }
                        else
                        {
                            // IsNullOrEmpty lets a whitespace-only list such as "   " through, so
                            // the trimmed comparison rejects it as well.
                            if (this.ElencoCategorie.Trim() == string.Empty)
                            {
                                Utility.ClsException.GestException("Attenzione si è scelto un filtro di tipo categoria ma non si sono valorizzate le categorie.", Utility.enumErrorType.ERRORE, "Valida");
                                return false;
                            }
                        }
                    }
                }
                if (this.Tipo == "M")
                {
                    if (string.IsNullOrEmpty(this.NomeMetadato))
                    {
                        Utility.ClsException.GestException("Attenzione si è scelto un filtro di tipo metadato  ma non si è selezionato il metadato.", Utility.enumErrorType.ERRORE, "Valida");
                        return false;
                    }
                    else
                    {
                        // For M and S the name check runs in both modes; the value checks run only
                        // in the strict mode, inside VerificaFiltroValori.
                        if (VerificaFiltroValori(bElaborazione) == false)
                        {
                            return false;
                        }
                    }

                }
                if (this.Tipo == "S")
                {
                    if (string.IsNullOrEmpty(this.NomeCampoSistema))
                    {
                        Utility.ClsException.GestException("Attenzione si è scelto un filtro di tipo campo sistema  ma non si è selezionato il campo di sistema.", Utility.enumErrorType.ERRORE, "Valida");
                        return false;
                    }
                    else
                    {
                        if (VerificaFiltroValori(bElaborazione) == false)
                        {
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Valida");
                return false;
            }
        }

        /// <summary>
        /// Returns true at once unless bElaborazione and selected are both true. TipoDato comes
        /// from the metadata record for M or from the system field name for S, and stays "" for any
        /// other Tipo; an empty type lets CoerenzaValoriTipo accept any value.
        /// </summary>
        private bool VerificaFiltroValori(bool bElaborazione)
        {
            try
            {
                if ((bElaborazione == true) && (this.selected == true))
                {
                    string TipoDato = "";
                    if (this.Tipo == "M")
                    {
                        
                        // A metadata name with no matching record fails here, before the operator
                        // is examined.
                        ClsMetadato oMetadato = ClsMetadato.GetByPK(this.NomeMetadato);
                        if (oMetadato == null)
                        {
                            Utility.ClsException.GestException("Attenzione si è scelto un filtro di tipo metadato  ma il metadato non è esistene.", Utility.enumErrorType.ERRORE, "VerificaFiltroValori");
                            return false;
                        }
                        TipoDato = oMetadato.Tipo;
                    }
                    if (this.Tipo == "S")
                    {
                       
                        TipoDato = Utility.Tipo.GetTipoCampoSistema(this.NomeCampoSistema);
                    }
                    // Passing this check means Operatore is non-null with visible characters,
                    // which the Trim on the "da" comparison below depends on.
                    if (string.IsNullOrEmpty(this.Operatore) || string.IsNullOrEmpty(this.Operatore.Trim()))
                    {
                        Utility.ClsException.GestException("Attenzione si è scelto un filtro di tipo metadato  ma non si è selezionato l'operatore del filtro.", Utility.enumErrorType.ERRORE, "VerificaFiltroValori");
                        return false;
                    }
                    // Only the presence of ValoreRicerca1 is required on every path; a
                    // whitespace-only value passes this test and is left to the type check.
                    if (string.IsNullOrEmpty(this.ValoreRicerca1))
                    {
                        Utility.ClsException.GestException("Attenzione si è scelto un filtro di tipo metadato  ma non si è valorizzato il valore del filtro.", Utility.enumErrorType.ERRORE, "VerificaFiltroValori");
                        return false;
                    }
                    else
                    {
                        if (CoerenzaValoriTipo(TipoDato, this.ValoreRicerca1) == false)
                        {
                            return false;
                        }
                    }

                    // "da", compared after trimming, is the only operator that needs
                    // ValoreRicerca2, which must then fit the same type. Example: Operatore " da
                    // ", ValoreRicerca1 "1" and ValoreRicerca2 empty give false.
                    if (this.Operatore.Trim() == "da")
                    {
                        if (string.IsNullOrEmpty(this.ValoreRicerca2))
                        {
                            Utility.ClsException.GestException("Attenzione si è scelto un filtro di tipo metadato  ma non si è valorizzato il secondo valore  del filtro.", Utility.enumErrorType.ERRORE, "VerificaFiltroValori");
                            return false;
                        }
                        if (CoerenzaValoriTipo(TipoDato, this.ValoreRicerca2) == false)
                        {
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "VerificaFiltroValori");
                return false;
            }
        }

        /// <summary>
        /// Empty and alphanumeric types accept any value; the date, integer and floating-point
        /// types need valore to pass DateTime, int or decimal TryParse, which follow the current
        /// culture; any other type string is accepted. Example: integer type with "12.5" fails
        /// int.TryParse and returns false.
        /// </summary>
        private bool CoerenzaValoriTipo(string TipoDato, string valore)
        {
            try
            {
                if (TipoDato != string.Empty)
                {
                    if (TipoDato != Utility.Tipo.GetAlfanumerico())
                    {
                        if (TipoDato == Utility.Tipo.GetData())
                        {
                            // The parsed value is thrown away; only whether valore parses matters.
                            DateTime tmp = new DateTime();
                            if (DateTime.TryParse(valore, out tmp) == false)
                            {
                                Utility.ClsException.GestException("Attenzione si è scelto un filtro di tipo data ma non si è valorizzato il  valore  del filtro in modo non corretto.", Utility.enumErrorType.ERRORE, "CoerenzaValoriTipo");
                                return false;
                            }
                        }
                        if (TipoDato == Utility.Tipo.GetIntero())
                        {
                            int tmp = 0;
                            if (int.TryParse(valore, out tmp) == false)
                            {
                                Utility.ClsException.GestException("Attenzione si è scelto un filtro di tipo intero ma non si è valorizzato il  valore  del filtro in modo non corretto.", Utility.enumErrorType.ERRORE, "CoerenzaValoriTipo");
                                return false;
                            }

                        }
                        if (TipoDato == Utility.Tipo.GetVirgolaMobile())
                        {
                            decimal tmp = 0;
                            if (decimal.TryParse(valore, out tmp) == false)
                            {
                                Utility.ClsException.GestException("Attenzione si è scelto un filtro di tipo decimal ma non si è valorizzato il  valore  del filtro in modo non corretto.", Utility.enumErrorType.ERRORE, "CoerenzaValoriTipo");
                                return false;
                            }

                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "CoerenzaValoriTipo");
                return false;
            }
        }


        /// <summary>
        /// Returns an empty collection when the data layer gives null and returns null on
        /// exception; each loaded row has deleted and selected false, so callers set selected
        /// before a strict Valida(true).
        /// </summary>
        public static ClsRicercaDettaglio_Collection GetByTestata(int IdTestataRicerca)
        {
            try
            {
                Model.DB.RicercaDettaglio_Collection db_Aoos = Model.DB.RicercaDettaglio.GetByIdTestataRicerca(IdTestataRicerca);
                ClsRicercaDettaglio_Collection nts_Aoos = new ClsRicercaDettaglio_Collection();

                if (db_Aoos != null && db_Aoos != null)
                    foreach (Model.DB.RicercaDettaglio aDB in db_Aoos)
                        nts_Aoos.Add(ClsRicercaDettaglio.GetDB(aDB));

                return nts_Aoos;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByTestata");
                return null;
            }
        }
    }

    /// <summary>
    /// A list of details with an extra total row count for paging; GetByTestata does not set the
    /// total, so it stays 0 there.
    /// </summary>
    [Serializable]
    public class ClsRicercaDettaglio_Collection :
       List<ClsRicercaDettaglio>
    {
        private int _totaleRighePerPaginazione;
        public ClsRicercaDettaglio_Collection() : base() { }
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
