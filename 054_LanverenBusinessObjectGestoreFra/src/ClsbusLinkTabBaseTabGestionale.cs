/*
 * Holds the link between table CodTabBase of an AziendaBusiness and a TabellaGestionale, together
 * with FiltroWhere, CampoCodiceDittaGestionale and Attivo. It maps that link to and from
 * Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale. Its field links come from
 * ClsBUSLinkCampiTabBaseCampiGestionale through LinkCampi, which refreshes their descriptions and
 * reloads them on every read. MessaggioValida checks the table-level values, whether the table
 * exists and the filter, then appends the message of each field link, logging as it goes;
 * ValidaDati reduces that result to a boolean. Delete removes the field links before the table
 * link, while Insert and Update write only the table link.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Classe che gestisce gli oggetti ClsBUSLinkTabBaseTabGestionale .
    /// </summary>
    public class ClsBUSLinkTabBaseTabGestionale: Cls_Base
    {
        #region Variabili Private
        private const string NomeClasse = "ClsBUSLinkTabBaseTabGestionale";
        private string aziendaBusiness;
        private int? codTabBase;
        private string descrTabBase;
        private string tabellaGestionale;
        private string filtroWhere;
        private string campoCodiceDittaGestionale;
        private bool attivo;
        private bool isNew;
        /// <summary>
        /// MessaggioValida uses this as a cache and reuses it once it is filled, while the
        /// LinkCampi getter always replaces it with a fresh load.
        /// </summary>
        private ClsBUSLinkCampiTabBaseCampiGestionale.BUS_LinkCampiTabBaseCampiGestionale_Collection linkCampi;
        #endregion
        #region Costruttori
        public ClsBUSLinkTabBaseTabGestionale(): base()
        {       
        }
        public ClsBUSLinkTabBaseTabGestionale(Object sender):base(sender)
        {            
        }
        #endregion

        #region Proprietà
        /// <summary>
        /// Ottiene o imposta il valore della colonna AziendaBusiness.
        /// </summary>
        public string AziendaBusiness
        {
            get { return aziendaBusiness; }
            set { aziendaBusiness = value; }
            
        }

        /// <summary>
        /// Ottiene o imposta il valore della colonna CodTabBase.
        /// </summary>
        public int? CodTabBase
        {
            get { return codTabBase; }
            set { codTabBase = value; }
            
        }

        /// <summary>
        /// Ottiene o imposta il valore della colonna DescrTabBase.
        /// </summary>
        public string DescrTabBase
        {
            get { return descrTabBase; }
            set { descrTabBase = value; }      
          
        }

        /// <summary>
        /// Ottiene o imposta il valore della colonna TabellaGestionale.
        /// </summary>
        public string TabellaGestionale
        {
            get { return tabellaGestionale; }
            set { tabellaGestionale = value; }      
          
        }

        /// <summary>
        /// Ottiene o imposta il valore della colonna FiltroWhere.
        /// </summary>
        public string FiltroWhere
        {
            get { return filtroWhere; }
            set { filtroWhere = value; }
            
        }

        /// <summary>
        /// Ottiene o imposta il valore della colonna CampoCodiceDittaGestionale.
        /// </summary>
        public string CampoCodiceDittaGestionale
        {
            get { return campoCodiceDittaGestionale; }
            set { campoCodiceDittaGestionale = value; }
            
        }

        /// <summary>
        /// Ottiene o imposta il valore della colonna Attivo.
        /// </summary>
        public bool Attivo
        {
            get { return attivo; }
            set { attivo = value; }
            
        }

        /// <summary>
        /// Ottiene o imposta il valore della colonna IsNew.
        /// </summary>
        public bool IsNew
        {
            get { return isNew; }
            set { isNew = value; }

        }

        /// <summary>
        /// Each read first calls AggiornaDescrizione for this company and table, then reloads the
        /// field links into linkCampi, so a list assigned through the setter is replaced on the
        /// next read. CodTabBase.Value throws InvalidOperationException when CodTabBase is null.
        /// </summary>
        public ClsBUSLinkCampiTabBaseCampiGestionale.BUS_LinkCampiTabBaseCampiGestionale_Collection LinkCampi
        {
            get {
                ClsBUSLinkCampiTabBaseCampiGestionale.AggiornaDescrizione(AziendaBusiness, CodTabBase.Value);
                ClsBUSLinkCampiTabBaseCampiGestionale objCampi = new ClsBUSLinkCampiTabBaseCampiGestionale();
                linkCampi = objCampi.GetAllCollection(AziendaBusiness, CodTabBase.Value);
                return linkCampi;
            }
            set
            {
                linkCampi = value;
            }
        }
        #endregion

        /// <summary>
        /// The first log lines record which link is being validated, before any check runs.
        /// </summary>
        public string MessaggioValida()
        {
            Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog("------------------------------------", false);
            Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog("Tabella Business File:" + this.descrTabBase, false);
            Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog("Tabella Gestionale:" + this.TabellaGestionale, false);
            Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog("Campo Gestionale:" + this.CampoCodiceDittaGestionale, false);
            Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog("Filtro Gestionale:" + this.filtroWhere, false);
            // Unlike ClsBUSLinkCampiTabBaseCampiGestionale.ValidaDatiMessaggio, these checks do
            // not return early: each failing check adds its own message after Environment.NewLine.
            // Only the company message is assigned without a line break, so when the company is
            // set but the table code is missing, the result starts with a line break.
            string errore = string.Empty;
            try
            {
                if (aziendaBusiness == null | aziendaBusiness == string.Empty)
                {
                    errore = "Il nome azienda non può essere nullo.";
                }
                if (codTabBase == null | !codTabBase.HasValue)
                {
                    errore = errore + Environment.NewLine + "La tabella base non può essere nulla.";
                }
                if (descrTabBase == null | descrTabBase == string.Empty)
                {
                    errore = errore + Environment.NewLine + "La Descrizione tabella  essere nulla.";
                }
                if (tabellaGestionale == null | tabellaGestionale == string.Empty)
                {
                    errore = errore + Environment.NewLine + "In nome tabella gestionale  non può essere nullo.";
                }
                // The column list is requested even when the table name failed the check above. An
                // empty list is reported as a table that does not exist.
                ClsFiltro clsFiltro = new ClsFiltro();
                if (clsFiltro.GetAllCololumns(aziendaBusiness, TabellaGestionale).Count == 0)
                {
                    errore = errore + Environment.NewLine + "La tabella del gestionale " + TabellaGestionale + " non esiste";
                }
                // Only the empty string skips the filter check; a null FiltroWhere is still passed
                // to ChekFiltro.
                if (filtroWhere != string.Empty){
                    if (!clsFiltro.ChekFiltro(aziendaBusiness, filtroWhere, TabellaGestionale))
                    {
                        errore = errore + Environment.NewLine + "Il filtro non è corretto.";
                    }
                }
                // An already loaded list is reused. Otherwise the getter loads it, which also
                // updates descriptions and needs CodTabBase to be set.
                if (linkCampi == null)
                {
                    linkCampi = LinkCampi;
                }
                string messaggio;
                // Each field link runs its own ValidaDatiMessaggio, which may look up its
                // TabellaGestionale through GetByPK. Any non-empty message is added on a new line.
                foreach (var item in linkCampi)
                {   
                    messaggio = item.ValidaDatiMessaggio();
                    if (messaggio != "")
                    {
                        errore = errore + Environment.NewLine + messaggio;
                    }
                }
                // The whole result is logged, even when it is empty.
                Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog(errore, false);
                return errore;
            }
            catch (Exception ex)
            {
                // An exception in any step, such as a null CodTabBase reaching the LinkCampi
                // getter, is returned as its text instead of being thrown.
                return ex.ToString();
            }
        }
        /// <summary>
        /// Passes only when MessaggioValida returns exactly the empty string. A pass is logged
        /// through CustomLog and a failure through GestException.
        /// </summary>
        public bool ValidaDati()
        {    
            string errore = "";
            errore = MessaggioValida();
            if (errore == string.Empty)
            {
                Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog("Validazione corretta", false);
                return true;   // Valorizzati correttamente
            }
            else
            {            
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(errore,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValidaDati");                
                return false;    // Non Valorizzati correttamente
            }
        }

        /// <summary>
        /// Forwards both company names to the model's DuplicaAssociazioni and returns its result,
        /// with no exception handling here.
        /// </summary>
        public static bool DuplicaAssociazioni(string AziendaBusinessOrigine, string AziendaBusinessDestinazione)
        {
            return Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale.DuplicaAssociazioni(AziendaBusinessOrigine, AziendaBusinessDestinazione);

        }

        /// <summary>
        /// Forwards to the model's UpdateDescrizione for one company and returns its result, with
        /// no exception handling here.
        /// </summary>
        public static bool AggiornaDescrizione(string AziendaBusiness)
        {
            return Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale.UpdateDescrizione(AziendaBusiness);
        }

        /// <summary>
        /// Maps each link of one company, adding an entry whose mapping failed as null; a failed
        /// load is logged and returns null. The mapped objects have linkCampi null, so their field
        /// links load only when LinkCampi is read or MessaggioValida runs.
        /// </summary>
        public ClsBUSLinkTabBaseTabGestionale.BUS_LinkTabBaseTabGestionale_Collection GetAllCollection(string AziendaBusiness)
        {
            try
            {
                
                var tipoTabelle = Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale.GetAllCollection(AziendaBusiness);
                
                ClsBUSLinkTabBaseTabGestionale.BUS_LinkTabBaseTabGestionale_Collection lista = new ClsBUSLinkTabBaseTabGestionale.BUS_LinkTabBaseTabGestionale_Collection();
                foreach (var tipoDB in tipoTabelle)
                {
                    lista.Add(GetLinkTabBaseTabGestionaleGestitiByDB(tipoDB));
                }
                return lista;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Same mapping over all stored links, without a company filter.
        /// </summary>
        public ClsBUSLinkTabBaseTabGestionale.BUS_LinkTabBaseTabGestionale_Collection GetAllCollection()
        {
            try
            {

                var tipoTabelle = Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale.GetAllCollection();

                ClsBUSLinkTabBaseTabGestionale.BUS_LinkTabBaseTabGestionale_Collection lista = new ClsBUSLinkTabBaseTabGestionale.BUS_LinkTabBaseTabGestionale_Collection();
                foreach (var tipoDB in tipoTabelle)
                {
                    lista.Add(GetLinkTabBaseTabGestionaleGestitiByDB(tipoDB));
                }
                return lista;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Returns null both when no row matches the company and table code and when the lookup
        /// throws. ClsBUSLinkCampiTabBaseCampiGestionale.ValidaDatiMessaggio calls this to find the
        /// TabellaGestionale of a field link.
        /// </summary>
        public static ClsBUSLinkTabBaseTabGestionale GetByPK(Object par_AziendaBusiness, Object par_CodTabBase)
        {
            try
            {
                var tipoTabella = Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale.GetByPk(par_AziendaBusiness,par_CodTabBase);
                
                if (tipoTabella != null)
                {
                    return GetLinkTabBaseTabGestionaleGestitiByDB(tipoTabella);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }
        /// <summary>
        /// Writes only the table-level link; the field links in linkCampi are not inserted. Returns
        /// the record's result, or 0 after logging any exception.
        /// </summary>
        public Int32 Insert()
        {
            try
            {
                Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale tipoContenutoDB = ValorizzaRecordLinkTabBaseTabGestionaleGestitiByDB();
                
                return tipoContenutoDB.Insert();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }
        /// <summary>
        /// Always updates, whatever IsNew says, and leaves the field links untouched.
        /// </summary>
        public Int32 Update()
        {
            try
            {
                Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale tipoContenutoDB = ValorizzaRecordLinkTabBaseTabGestionaleGestitiByDB();
                
                return tipoContenutoDB.Update();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        public Int32 Delete()
        {
            try
            {
                // The field links are removed first, read through LinkCampi so the list is fresh,
                // and their Delete results are not checked. If loading them throws, the catch
                // returns 0 and the table link is not deleted.
                foreach (var itemCampo in LinkCampi)
                {
                    itemCampo.Delete();
                }
                Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale tipoContenutoDB = ValorizzaRecordLinkTabBaseTabGestionaleGestitiByDB();
                
                return tipoContenutoDB.Delete();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }

        #region CampiGestiti

        /// <summary>
        /// Attivo becomes true only for the exact string "S"; any other value, including null or
        /// "s", gives false. IsNew and the field links are not set.
        /// </summary>
        private static ClsBUSLinkTabBaseTabGestionale GetLinkTabBaseTabGestionaleGestitiByDB(Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale tipoDB)
        {
            try
            {


                ClsBUSLinkTabBaseTabGestionale _BUS_LinkTabBaseTabGestionale = new ClsBUSLinkTabBaseTabGestionale
                {

                     Attivo = tipoDB.Attivo =="S"? true : false,
                      AziendaBusiness = tipoDB.AziendaBusiness,
                      CampoCodiceDittaGestionale = tipoDB.CampoCodiceDittaGestionale,
                      CodTabBase = tipoDB.CodTabBase,
                  
                      DescrTabBase = tipoDB.DescrTabBase,
                      FiltroWhere = tipoDB.FiltroWhere,
                      TabellaGestionale = tipoDB.TabellaGestionale,
                };

                return _BUS_LinkTabBaseTabGestionale;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetLinkTabBaseTabGestionaleGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// Attivo is written back as "S" or "N", so a stored "s", read by the loader as false, is
        /// saved again as "N".
        /// </summary>
        private Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale ValorizzaRecordLinkTabBaseTabGestionaleGestitiByDB()
        {
            try
            {
                Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale _BUS_LinkTabBaseTabGestionale = new Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale
                {

                    Attivo = Attivo?"S":"N",
                    AziendaBusiness = AziendaBusiness,
                    CampoCodiceDittaGestionale = CampoCodiceDittaGestionale,
                    CodTabBase = CodTabBase,
                    DescrTabBase = DescrTabBase,
                    FiltroWhere = FiltroWhere,
                    TabellaGestionale= TabellaGestionale,
                };

                return _BUS_LinkTabBaseTabGestionale;

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValorizzaRecordLinkTabBaseTabGestionaleGestitiByDB");
                return null;
            }

        }
        #endregion
        #region Class List<ClsBUSLinkTabBaseTabGestionale>
        /// <summary>
        /// Classe Lista di Oggetti ClsBUSLinkTabBaseTabGestionale 
        /// </summary>
        [Serializable]
        public class BUS_LinkTabBaseTabGestionale_Collection : List<ClsBUSLinkTabBaseTabGestionale>
        {
            #region TotaleRighe
            /// <summary>
            /// This value is kept apart from Count: adding or removing items does not change it, so
            /// whatever code fills the list has to set it.
            /// </summary>
            private int _totaleRighePerPaginazione;
            /// <summary>
            /// Indica il totale delle righe da usare per la paginazione
            /// </summary>
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
            #endregion
        }
        #endregion
    }
}
