/*
 * Holds one scheduling entry of the DIFF_Schedulazione table as a bindable object, and loads,
 * creates, saves and deletes such entries. Each property setter raises PropertyChanged only when
 * the value actually changes, and it also sets isChange; loading, saving and deleting clear
 * isChange on this instance. The boolean flags are bool in memory and "S"/"N" text in the
 * database, and they are converted on each load and save. The parameterless GetDIFF_Schedulazione
 * fills the internal list m_coll, which GetDIFF_SchedulazioneIndex reads, so the list must be
 * loaded before indexing means anything. Saving builds one insert or update command and runs it
 * through TnetSql.ExecuteTransaction.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Della collezione DIFF_Schedulazione
    /// </summary>
    public class clsDIFF_Schedulazione : Cls_Base,INotifyPropertyChanged
    {
        private const String NomeClasse = "ClsDIFF_Schedulazione";

        private int?        _id;
        private string      _login;
        private string      _password;        
        private DateTime?   _dataIni;
        private DateTime?   _dataFine;
        private string      _dittaBF;
        private string      _oggettoBusiness;
        private string      _elencoTipiDoc;
        private string      _codIni;
        private string      _codFine;
        private bool        _assMultipla;
        private bool        _Bus_To_BF;
        private bool        _BF_To_Bus;
        private int         _GiorniBefore;
        /// <summary>
        /// Replaced by each call to the parameterless GetDIFF_Schedulazione, and set to null when
        /// that call fails.
        /// </summary>
        private List<clsDIFF_Schedulazione> m_coll = new List<clsDIFF_Schedulazione>();
        public static object senderStatico; 

        public clsDIFF_Schedulazione() : base()
        { }
        public clsDIFF_Schedulazione(object sender) : base(sender)
        { }

        /// <summary>
        /// Each setter that changes a value sets isChange to true, as does
        /// setDIFF_Schedulazione_New; loads, successful saves and deletes clear it. isNew is only
        /// ever assigned directly.
        /// </summary>
        public bool isChange { get; set; }
        public bool isNew { get; set; }
        public new int? id
        {
            get { return _id; }
            // Each setter follows this pattern: compare with the stored value and, only when it
            // differs, store it and notify. For this nullable id, going from null to 0 counts as a
            // change.
            set { if (_id != value) { _id = value; this.NotifyPropertyChanged("id"); } }
        }

        public string Login
        {
            get { return _login; }
            set { if (_login != value) { _login = value; this.NotifyPropertyChanged("Login"); } }
        }

        public string Password
        {
            get { return _password; }
            set { if (_password != value) { _password = value; this.NotifyPropertyChanged("Password"); } }
        }

        public DateTime? DataIni
        {
            get { return _dataIni; }
            set { if (_dataIni != value) { _dataIni = value; this.NotifyPropertyChanged("DataIni"); } }
        }

        public DateTime? DataFine
        {
            get { return _dataFine; }
            set { if (_dataFine != value) { _dataFine = value; this.NotifyPropertyChanged("DataFine"); } }
        }

        public string DittaBF
        {
            get { return _dittaBF; }
            set { if (_dittaBF != value) { _dittaBF = value; this.NotifyPropertyChanged("dittaBF"); } }
        }

        public string OggettoBusiness
        {
            get { return _oggettoBusiness; }
            set { if (_oggettoBusiness != value) { _oggettoBusiness = value; this.NotifyPropertyChanged("OggettoBusiness"); } }
        }

        public string ElencoTipiDoc
        {
            get { return _elencoTipiDoc; }
            set { if (_elencoTipiDoc != value) { _elencoTipiDoc = value; this.NotifyPropertyChanged("ElencoTipiDoc"); } }
        }

        public string CodIni
        {
            get { return _codIni; }
            set { if (_codIni != value) { _codIni = value; this.NotifyPropertyChanged("codIni"); } }
        }

        public string CodFine
        {
            get { return _codFine; }
            set { if (_codFine != value) { _codFine = value; this.NotifyPropertyChanged("codFine"); } }
        }
        public bool  assMultipla
        {
            get { return _assMultipla; }
            set { if (_assMultipla != value) { _assMultipla = value; this.NotifyPropertyChanged("assMultipla"); } }
        }

        public bool Bus_To_BF
        {
            get { return _Bus_To_BF; }
            set { if (_Bus_To_BF != value) { _Bus_To_BF = value; this.NotifyPropertyChanged("Bus_To_BF"); } }
        }
        public bool BF_To_Bus
        {
            get { return _BF_To_Bus; }
            set { if (_BF_To_Bus != value) { _BF_To_Bus = value; this.NotifyPropertyChanged("BF_To_Bus"); } }
        }

        public int GiorniBefore
        {
            get { return _GiorniBefore; }
            set { if (_GiorniBefore != value) { _GiorniBefore = value; this.NotifyPropertyChanged("GiorniBefore"); } }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        private void NotifyPropertyChanged(String info)
        {
            // isChange is set before listeners run, so a handler already sees the object as
            // changed.
            isChange = true;
            OnPropertyChanged(new PropertyChangedEventArgs(info));
        }
        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            if (PropertyChanged != null)
            {
                // A new event-args object carrying the same property name is raised instead of e
                // itself, and the null check skips raising when nobody has subscribed.
                PropertyChanged(this, new PropertyChangedEventArgs(e.PropertyName));
            }
        }

        #region Metodi di gestione classi
        /// <summary>
        /// Ritorna il record della schedulazione in salvataggio
        /// </summary>
        /// <returns>true se tutto Ok, false se si sono verificati problemi nel salvataggio</returns>
        public bool setDIFF_Schedulazione_Save(clsDIFF_Schedulazione clsDiffSche)
        {            
            // A new entry is recognised only by an id equal to 0, which is what
            // setDIFF_Schedulazione_New assigns; a null id is not equal to 0 and goes down the
            // update path.
            bool boolNew = (clsDiffSche.id == 0);
            try
            {
                // isNew is cleared on this instance, not on clsDiffSche, and before validation, so
                // it is false even when the save is refused.
                this.isNew = false;

                TnetSqlCommandCollection cmd = new TnetSqlCommandCollection();
                Model.DB.DIFF_Schedulazione ln = new Model.DB.DIFF_Schedulazione();

                if (boolNew)
                {
                    // For a new entry the key is read from getMaxid before validation runs.
                    ln.Id = Lanveren.Model.DB.DIFF_Schedulazione.getMaxid();
                }
                else
                {
                    ln.Id = clsDiffSche.id;
                }

                if (validate(clsDiffSche))
                {
                    ln.Login = clsDiffSche.Login;
                    ln.Password = clsDiffSche.Password;
                    ln.DataIni = clsDiffSche.DataIni;
                    ln.DataFine = clsDiffSche.DataFine;
                    ln.DittaBF = clsDiffSche.DittaBF;
                    ln.OggettoBusiness = clsDiffSche.OggettoBusiness;
                    ln.ElencoTipiDoc = clsDiffSche.ElencoTipiDoc;
                    ln.codIni = clsDiffSche.CodIni;
                    ln.codFine = clsDiffSche.CodFine;
                    // Each flag becomes "S" for true and "N" for false, the text form that the
                    // loaders read back.
                    ln.assMultipla = clsDiffSche.assMultipla==true ? "S" : "N";
                    ln.BF_To_Bus = clsDiffSche.BF_To_Bus == true ? "S" : "N";
                    ln.Bus_To_BF = clsDiffSche.Bus_To_BF == true ? "S" : "N";
                    ln.GiorniBefore = clsDiffSche.GiorniBefore;

                    if (boolNew)
                    {
                        cmd.AddCommand(ln.GetInsertCommand());
                    }
                    else
                    {
                        cmd.AddCommand(ln.GetUpdateCommand());
                    }
                    // If ExecuteTransaction throws, the catch logs the error and returns false,
                    // and isChange keeps its previous value.
                    TnetSql.ExecuteTransaction(cmd);
                    this.isChange = false;
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "setDIFF_Schedulazione_Save");
                return false;
            }
        }
        private bool validate(clsDIFF_Schedulazione obj)
        {
            // DittaBF and Login fail only when they are exactly empty, so a null value passes both
            // checks. OggettoBusiness fails only when null, so an empty one passes. Each failure
            // is logged through GestException with its own error code.
            if (obj.DittaBF == String.Empty)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.DIFF_scheUsrPwNullo, Utility.enumErrorType.ERRORE);
                return false; 
            }
            if (obj.Login == String.Empty)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.DIFF_scheloginNoEsisteBF, Utility.enumErrorType.ERRORE);
                return false;
            }
            if (obj.OggettoBusiness == null)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.DIFF_scheOggBusNonPossibile, Utility.enumErrorType.ERRORE);
                return false;
            }
            return true;
        }
        /// <summary>
        /// Ritorna il nuovo record per le schedulazioni
        /// </summary>
        /// <returns></returns>
        public clsDIFF_Schedulazione setDIFF_Schedulazione_New()
        {
            try
            {
                clsDIFF_Schedulazione cln = new clsDIFF_Schedulazione();
                // Setting the defaults through the setters marks cln itself as changed, and the id
                // of 0 is what setDIFF_Schedulazione_Save later reads as a new entry.
                cln.id = 0;
                cln.Login = ClsFramework.UtenteBusiness;
                cln.Password = "";
                cln.DataIni = DateTime.Now;
                // The end date is parsed from text by Convert.ToDateTime, which uses the current
                // culture.
                cln.DataFine = Convert.ToDateTime("2099/12/31");
                // DittaBF comes from the business company matching the current framework company;
                // if this lookup throws, the method logs the error and returns null.
                cln.DittaBF = ClsBusDitte.GetByDittaBusiness(ClsFramework.DittaBusiness, ClsFramework.AziendaBusiness).DittaBed;
                cln.OggettoBusiness = "DOC_MAG";
                cln.ElencoTipiDoc = "";
                cln.CodIni = "0";
                cln.CodFine = "999999999";
                cln.Bus_To_BF = true;
                cln.BF_To_Bus = false;
                cln.GiorniBefore = 0;
                cln.isNew = true;
                cln.assMultipla = false;

                // This sets isChange on this instance, not on cln; the new entry is stored only
                // when it is passed to setDIFF_Schedulazione_Save.
                this.isChange = true;
                return cln;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "setDIFF_Schedulazione_New");
                return null;
            }
        }

        public clsDIFF_Schedulazione GetDIFF_SchedulazioneIndex(int index)
        {
            // An out-of-range index, or any index before the list has been loaded, returns null
            // instead of throwing.
            if (index < 0 || index >= m_coll.Count) return null;
            return m_coll[index];
        }
        /// <summary>
        /// Ritorna il record DIFF_Schedulazione
        /// </summary>
        /// <returns></returns>
        public clsDIFF_Schedulazione GetDIFF_Schedulazione(int id)
        {
            try
            {
                // This overload loads into the current instance and returns it, firing
                // PropertyChanged for each field that differs. If no row is found, the previous
                // values stay and the instance is still returned.
                Model.DB.DIFF_Schedulazione ln = Lanveren.Model.DB.DIFF_Schedulazione.GetByPk(id);
                if (ln != null)
                {
                    this.id             = ln.Id;
                    this.Login          = ln.Login;
                    this.Password       = ln.Password;
                    this.DataIni        = ln.DataIni;
                    this.DataFine       = ln.DataFine;
                    this.CodIni         = ln.codIni;
                    this.CodFine        = ln.codFine;
                    this.DittaBF        = ln.DittaBF;
                    this.OggettoBusiness = ln.OggettoBusiness;
                    this.ElencoTipiDoc  = ln.ElencoTipiDoc;
                    // assMultipla is true only for "S", while the two direction flags are true for
                    // anything but "N"; the list loader below instead treats assMultipla as true
                    // for anything but "N".
                    this.assMultipla    = ln.assMultipla.Equals("S") ? true : false;
                    this.Bus_To_BF      = ln.Bus_To_BF == "N" ? false : true;
                    this.BF_To_Bus      = ln.BF_To_Bus == "N" ? false : true;
                    if (ln.GiorniBefore.HasValue)
                    {
                        this.GiorniBefore = ln.GiorniBefore.Value;
                    }
                    else 
                        ln.GiorniBefore = 0;

                }
                // isChange is cleared after the setters have set it, so a freshly loaded entry
                // counts as unchanged.
                this.isChange = false;
                return this;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetDIFF_Schedulazione");
                return null;
            }
        }

        /// <summary>
        /// Rebuilds m_coll from all stored rows, each as a new instance. Those items keep isChange
        /// set to true by their own setters; only this instance's isChange is cleared.
        /// </summary>
        public List<clsDIFF_Schedulazione> GetDIFF_Schedulazione()
        {
            Lanveren.Model.DB.DIFF_Schedulazione_Collection coll = new Model.DB.DIFF_Schedulazione_Collection();
            m_coll = new List<clsDIFF_Schedulazione>();
            try
            {
                coll = Lanveren.Model.DB.DIFF_Schedulazione.GetAllCollection();
                
                if (m_coll != null)
                {
                    foreach (Model.DB.DIFF_Schedulazione item in coll)
                    {
                        clsDIFF_Schedulazione clsItem = new clsDIFF_Schedulazione();
                        clsItem.id = item.Id;
                        clsItem.Login = item.Login;
                        clsItem.Password = item.Password;
                        clsItem.DataIni = item.DataIni;
                        clsItem.DataFine = item.DataFine;
                        clsItem.DittaBF = item.DittaBF;
                        clsItem.OggettoBusiness = item.OggettoBusiness;
                        clsItem.ElencoTipiDoc = item.ElencoTipiDoc;
                        clsItem.CodIni = item.codIni;
                        clsItem.CodFine = item.codFine;
                        clsItem.assMultipla = item.assMultipla == "N" ? false : true;
                        clsItem.Bus_To_BF = item.Bus_To_BF == "N" ? false : true;
                        clsItem.BF_To_Bus = item.BF_To_Bus == "N" ? false: true;
                        if (item.GiorniBefore.HasValue)
                        {
                            clsItem.GiorniBefore = item.GiorniBefore.Value;
                        }
                        else
                            item.GiorniBefore = 0;
                        m_coll.Add(clsItem);
                    }
                }
                this.isChange = false;
                return m_coll;
            }
            catch (Exception ex)
            {
                // After a failure m_coll is null and that null is returned.
                m_coll = null;
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetDIFF_Schedulazione");
                return m_coll;
            }
        }
        public bool EliminaDIFF_Schedulazione(int id)
        {
            Boolean ret = true;
            try
            {
                // Any exception from the lookup or the delete is logged and gives false; success
                // also clears isChange on this instance.
                Lanveren.Model.DB.DIFF_Schedulazione ln = Lanveren.Model.DB.DIFF_Schedulazione.GetByPk(id);
                ln.Delete();
                this.isChange = false;
                return ret;
            }
            catch (Exception ex)
            {
                ret = false;
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "EliminaDIFF_Schedulazione");
                return ret;
            }
        }
        public string checkField(string TableName, string ColumnName)
        {
            // Passes the current ClsFramework.AziendaBusiness along with the table and column
            // names, and returns DB_InfoBus's answer unchanged.
            return  Lanveren.Model.DB.DB_InfoBus.ChekCampo(TableName, ColumnName,ClsFramework.AziendaBusiness);
        }

        public bool GetInfoCampo(string TableName, string ColumnName, out string ColType, out int ColMaxLength)
        {
            // ColType, ColMaxLength and the bool result all come straight from
            // DB_InfoBus.GetInfoCampo for the current framework company.
            return Lanveren.Model.DB.DB_InfoBus.GetInfoCampo(TableName, ColumnName,ClsFramework.AziendaBusiness,out ColType, out ColMaxLength);
        }

        #endregion
    }
}
