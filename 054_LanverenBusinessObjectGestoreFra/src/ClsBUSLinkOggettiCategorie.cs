/*
 * Works with the rows that link business objects to categories and answers two questions: whether
 * a category is linked to FE_ATTIVE_BUS or FE_PASSIVE_BUS, and whether an object qualifies for
 * automatic filing. FascicolazioneAutomaticaPossibile queries link rows from the most to the least
 * specific match on series and register. For each candidate row it calls SetValue, which checks
 * the row's optional where filter through FascicolazioneAutomaticaPossibileVerificaWhere and
 * copies the row's settings into the caller's out parameters. The first row that passes ends the
 * search. The instance properties only hold a link's fields and are not read by these static
 * methods.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsBUSLinkOggettiCategorie : Cls_Base
    {
        private const String NomeClasse = "ClsBUSLinkOggettiCategorie";
        public static object senderStatico;
        #region Constructors e Overload

        public ClsBUSLinkOggettiCategorie()
        {

        }
        public ClsBUSLinkOggettiCategorie(object sender)
            : base(sender)
        {

        }

        #endregion
        #region Property

        private String _AziendaBusiness;
        public String AziendaBusiness
        {
            get { return _AziendaBusiness; }
            set { _AziendaBusiness = value; }
        }
        private String _CodOggetto;
        public String CodOggetto
        {
            get { return _CodOggetto; }
            set { _CodOggetto = value; }
        }
        private Int32? _ProgressivoTipo;
        public Int32? ProgressivoTipo
        {
            get { return _ProgressivoTipo; }
            set { _ProgressivoTipo = value; }
        }
        private Int32? _CodCategoria;
        public Int32? CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }
        private String _TipologiaOggetto;
        public String TipologiaOggetto
        {
            get { return _TipologiaOggetto; }
            set { _TipologiaOggetto = value; }
        }
        private Boolean _ArchiviazioneAutomatica;
        public Boolean ArchiviazioneAutomatica
        {
            get { return _ArchiviazioneAutomatica; }
            set { _ArchiviazioneAutomatica = value; }
        }
        private String _Serie;
        public String Serie
        {
            get { return _Serie; }
            set { _Serie = value; }
        }
        private Boolean _FascicoloAutomatico;
        public Boolean FascicoloAutomatico
        {
            get { return _FascicoloAutomatico; }
            set { _FascicoloAutomatico = value; }
        }
        private String _TabellaGestionale;
        public String TabellaGestionale
        {
            get { return _TabellaGestionale; }
            set { _TabellaGestionale = value; }
        }
        private Boolean _ArchiviazioneConBarcode;
        public Boolean ArchiviazioneConBarcode
        {
            get { return _ArchiviazioneConBarcode; }
            set { _ArchiviazioneConBarcode = value; }
        }
        private String _Registro;
        public String Registro
        {
            get { return _Registro; }
            set { _Registro = value; }
        }
        private String _FiltroWhere;
        public String FiltroWhere
        {
            get { return _FiltroWhere; }
            set { _FiltroWhere = value; }
        }
        private int? _wmt_Codice;
        public int? wmt_Codice
        {
            get { return _wmt_Codice; }
            set { _wmt_Codice = value; }
        }
       
        private Boolean _IsNew;
        public Boolean IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion

        #region Metodi
        public static bool getIsFEBus(int codiceCategoria)
        {
            try
            {
                // Resolves the company from ClsFramework.CodiceDitta to get its AziendaBusiness.
                // Returns true if the category is linked to FE_ATTIVE_BUS, otherwise whatever the
                // FE_PASSIVE_BUS lookup returns; the second lookup is skipped once the first
                // succeeds.
                BUS_Ditte ditta = BUS_Ditte.GetByDittaBed(ClsFramework.CodiceDitta);
                if (ditta != null)
                {
                    if (BUS_LinkOggettiCategorie.GetByAziendaOggettoCategoria(ditta.AziendaBusiness, "FE_ATTIVE_BUS", codiceCategoria))
                        return true;
                    return BUS_LinkOggettiCategorie.GetByAziendaOggettoCategoria(ditta.AziendaBusiness, "FE_PASSIVE_BUS", codiceCategoria);
                }
                else
                    return false;
            }
            catch (Exception)
            {
                // A missing company and any exception both give false, so the caller cannot tell
                // these cases apart from "not linked".
                return false;
            }
        }
        public static bool FascicolazioneAutomaticaPossibileVerificaWhere(string AziendaBusiness, Dictionary<string,string> ListCampiValoreChiave, string TabellaGestionale, string FiltroWhere, out string sErrore)
        {
            // sErrore starts empty, so a false result with an empty message means the filter
            // rejected the key values, while a non-empty message means the check threw.
            sErrore = "";
            try
            {
                return BUS_LinkOggettiCategorie.GetChekVerificaWhereFascicoloAutomatico(ListCampiValoreChiave, TabellaGestionale, FiltroWhere, AziendaBusiness);
            }
            catch (Exception ex)
            {
                // Takes the inner exception's ToString text when there is one, otherwise the outer
                // exception's, stack trace included.
                sErrore = ex.InnerException != null ? ex.InnerException.ToString() : ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// verifico se l'oggeto è abilitato alla fascicolazione elle tre dizioni AziendaBusiness, TipologiaOggetto, Serie
        /// </summary>
        public static bool FascicolazioneAutomaticaPossibile(string par_aziendaBusiness, string par_CodOggetto, string par_tipologiaOggetto, string par_serie, string par_registro, Dictionary<string, string> ListCampiValoreChiave, out int idwmt_Codice, out string TabellaGestionale, out string FiltroWhere, out Boolean bFascicoliAutomaticiContabilizzazione)
        {
            // Outputs are reset first, so when no link qualifies or an exception is caught the
            // caller gets 0, empty strings and false.
            idwmt_Codice = 0;
            TabellaGestionale = string.Empty;
            FiltroWhere = string.Empty;
            bFascicoliAutomaticiContabilizzazione = false;

            try
            {
                String sErrore = String.Empty;
                BUS_LinkOggettiCategorie_Collection listLink = new BUS_LinkOggettiCategorie_Collection();
                string errore = "";

                // First pass: exact series and exact register. A false return from
                // GetFascicoloAutomatico skips the pass, and an empty list adds nothing.
                if (BUS_LinkOggettiCategorie.GetFascicoloAutomatico(par_aziendaBusiness, par_CodOggetto, par_tipologiaOggetto, par_serie, par_registro, out listLink))
                {
                    foreach (BUS_LinkOggettiCategorie item in listLink)
                    {
                        // A row is a candidate only if FascicoloAutomatico or
                        // FascicoliAutomaticiContabilizzazione is exactly "S"; any other value,
                        // lowercase "s" included, is passed over.
                        if (item.FascicoloAutomatico == "S" || item.FascicoliAutomaticiContabilizzazione == "S")
                        {                            
                            // Within a pass, rows are tried in list order. A row whose filter
                            // fails is skipped and the next one is tried; only a true from
                            // SetValue ends the whole search.
                            if (SetValue(par_aziendaBusiness, ListCampiValoreChiave, ref idwmt_Codice, ref TabellaGestionale, ref FiltroWhere, ref bFascicoliAutomaticiContabilizzazione, ref errore, item))
                                return true;
                        }
                    }
                }
                                
                // Second pass: exact series, any register.
                listLink = new BUS_LinkOggettiCategorie_Collection();
                if (BUS_LinkOggettiCategorie.GetFascicoloAutomatico(par_aziendaBusiness, par_CodOggetto, par_tipologiaOggetto, par_serie, "*", out listLink))
                {
                    foreach (BUS_LinkOggettiCategorie item in listLink)
                    {
                        if (item.FascicoloAutomatico == "S" || item.FascicoliAutomaticiContabilizzazione == "S")
                        {                            
                            if (SetValue(par_aziendaBusiness, ListCampiValoreChiave, ref idwmt_Codice, ref TabellaGestionale, ref FiltroWhere, ref bFascicoliAutomaticiContabilizzazione, ref errore, item))
                                return true;
                        }
                    }
                }

                // Third pass: any series, exact register.
                listLink = new BUS_LinkOggettiCategorie_Collection();
                if (BUS_LinkOggettiCategorie.GetFascicoloAutomatico(par_aziendaBusiness, par_CodOggetto, par_tipologiaOggetto, "*", par_registro, out listLink))
                {
                    foreach (BUS_LinkOggettiCategorie item in listLink)
                    {
                        if (item.FascicoloAutomatico == "S" || item.FascicoliAutomaticiContabilizzazione == "S")
                        {                            
                            if (SetValue(par_aziendaBusiness, ListCampiValoreChiave, ref idwmt_Codice, ref TabellaGestionale, ref FiltroWhere, ref bFascicoliAutomaticiContabilizzazione, ref errore, item))
                                return true;
                        }
                    }
                }

                // Fourth pass: both series and register wildcarded with "*", so a partial link
                // beats the full wildcard one.
                listLink = new BUS_LinkOggettiCategorie_Collection();
                if (BUS_LinkOggettiCategorie.GetFascicoloAutomatico(par_aziendaBusiness, par_CodOggetto, par_tipologiaOggetto, "*", "*", out listLink))
                {
                    foreach (BUS_LinkOggettiCategorie item in listLink)
                    {
                        if (item.FascicoloAutomatico == "S" || item.FascicoliAutomaticiContabilizzazione == "S")
                        {                            
                            if (SetValue(par_aziendaBusiness, ListCampiValoreChiave, ref idwmt_Codice, ref TabellaGestionale, ref FiltroWhere, ref bFascicoliAutomaticiContabilizzazione, ref errore, item))
                                return true;
                        }
                    }
                }
                
                // Reached when no pass yields a row whose filter passes; the outputs keep their
                // reset values.
                return false;
            }
            catch (Exception ex)
            {
                // An exception in any pass is logged through ClsException and reported as false;
                // it is not rethrown.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FascicolazioneAutomaticaPossibile");
                return false;
            }
        }
        private static bool SetValue(string AziendaBus, Dictionary<string,string> ListCampiValoreChiave, ref int idwmt_Codice, ref string TabellaGestionale, ref string FiltroWhere, ref Boolean bFascicoliAutomaticiContabilizzazione, ref string errore, BUS_LinkOggettiCategorie item)
        {
            // res becomes true when the row's FiltroWhere is blank (whitespace only counts as
            // blank) or when the filter accepts ListCampiValoreChiave against the row's
            // TabellaGestionale. Outputs are written only in that case, so a rejected row leaves
            // them untouched.
            Boolean res = false;
            if (item.FiltroWhere.Trim() != string.Empty)
            {
                if (FascicolazioneAutomaticaPossibileVerificaWhere(AziendaBus, ListCampiValoreChiave, item.TabellaGestionale, item.FiltroWhere, out errore))
                {
                    res = true;
                }
            }
            else
            {
                res = true;
            }
            if (res)
            {
                // Built with a null sender to ask whether the current user has the
                // ArchiviazioneMultifile module.
                ClsSecurity secBus = new ClsSecurity(null);

                if (secBus.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ArchiviazioneMultifile, false))
                {
                    // idwmt_Codice is copied only when the user has that module and the row has a
                    // value; otherwise it keeps the caller's value, 0 from
                    // FascicolazioneAutomaticaPossibile. The other three outputs are always
                    // overwritten once res is true.
                    if (item.wmt_Codice.HasValue)
                        idwmt_Codice = item.wmt_Codice.Value;
                }
                // Stored trimmed, so a row without a filter gives the caller an empty FiltroWhere.
                FiltroWhere = item.FiltroWhere.Trim();
                // Taken from this flag alone, so a row that qualified only through
                // FascicoloAutomatico reports false here.
                bFascicoliAutomaticiContabilizzazione = item.FascicoliAutomaticiContabilizzazione == "S";
                TabellaGestionale = item.TabellaGestionale;
            }
            return res;
        }
        #endregion

        #region ClsBUSLinkOggettiCategorie_Collection
        /// <summary>
        /// TotaleRighePerPaginazione is a caller-set value and is not tied to the number of items
        /// in the list.
        /// </summary>
        [Serializable()]
        public class ClsBUSLinkOggettiCategorie_Collection : System.Collections.Generic.List<ClsBUSLinkOggettiCategorie>
        {
            private int _totaleRighePerPaginazione;

            #region Property
            public int TotaleRighePerPaginazione
            {
                get { return this._totaleRighePerPaginazione; }
                set { this._totaleRighePerPaginazione = value; }
            }
            #endregion
        }
        #endregion
    }
}
