/*
 * Maps workflow-model body rows ("WF_Mod_Corpo" records) to and from the bindable clsWF_MCorpo
 * object, and adds validation, insert, update and delete around that mapping. Static loaders call
 * the data layer and pass each record through GetDB, which converts "S"/"N" flag strings to
 * booleans and nullable numbers to 0. Saving runs the other way: testPreSalva validates and tidies
 * the object, then ValorizzaRecordByDB builds a fresh record for the data layer. Errors are logged
 * through ClsException.GestException and turned into null, -1 or an empty or partial collection,
 * not thrown. Property setters raise PropertyChanged so bound views can refresh.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Lanveren.BusinessObject.Utilities.Utility;

using System.ComponentModel;
namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Each public property writes its backing field and raises PropertyChanged only when the new
    /// value differs; Clone gives a shallow copy plus copies of the category list.
    /// </summary>
    public class clsWF_MCorpo : Cls_Base, INotifyPropertyChanged, ICloneable
    {
        public static object senderStatico;

        private const string NomeClasse = "clsWF_MCorpo";

        #region Attributi

        /// <summary>
        /// Category links for this row; only the collection loader GetDB fills it, and testPreSalva
        /// checks it for a repeated codiceTp.
        /// </summary>
        public List<clsWF_MCorpo_Categorie> oCorpo_Cat;

        public int _codice;

        private int _nRiga;

        private int _CodiceWmt;

        private string _nome;

        private string _descrAtt;

        private string _email;

        private string _codGruppo;

        private bool _flgChiusura;

        private bool _flgDocuFull;

        private bool _flgDistattivo;

        private int _ggStima;

        private int _padreId;

        private bool _flgCancPrevTask;

        private bool _flgAbiliNote;

        private int _ggScosData1;

        private int _ggScosData2;

        private string _nomeStoreProcedure;

        private string _wmc_CodiceEmail;

        /// <summary>
        /// Target list that Clone fills with copies of the categories in oCorpo_Cat.
        /// </summary>
        public List<clsWF_MCorpo_Categorie> oCorpo_CatClone = new List<clsWF_MCorpo_Categorie>();

        #endregion Attributi

        #region Proprietà

        #endregion Proprietà

        #region Costruttore

        /// <summary>
        /// Strings start as "" so the Length and Trim checks in testPreSalva work on a new object;
        /// nomeStoreProcedure starts null and _wmc_CodiceEmail is left null, which testPreSalva
        /// rejects until it is set.
        /// </summary>
        public clsWF_MCorpo()
        {
            _codGruppo = "";
            _codice = 0;
            _CodiceWmt = 0;
            _nome = "";
            _descrAtt = "";
            _email = "";
            _flgAbiliNote = false;
            _flgCancPrevTask = false;
            _flgDistattivo = false;
            _flgChiusura = false;
            _flgDocuFull = false;
            _ggStima = 0;
            _ggScosData1 = 0;
            _ggScosData2 = 0;
            _nomeStoreProcedure = null;
            _padreId = 0;
            _nRiga = 0;

            oCorpo_Cat = new List<clsWF_MCorpo_Categorie>();
        }

        #endregion Costruttore

        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Called by every property setter after its backing field has changed; raises nothing when
        /// no handler is attached.
        /// </summary>
        protected void OnPropertyChanged(string PropertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(PropertyName));
            }
        }

        public event EventHandler OnAdd;
        /// <summary>
        /// Raises OnAdd with this object as sender and null event args; nothing happens when no
        /// handler is attached.
        /// </summary>
        public void Add(clsWF_MCorpo_Categorie item)
        {
            if (OnAdd != null)
            {
                OnAdd(this, null);
            }
        }

        /// <summary>
        /// Plain flags with no change notification.
        /// </summary>
        public bool created { get; set; }
        public bool deleted { get; set; }

        /// <summary>
        /// Setting the current value again raises nothing; the same check applies to each setter
        /// below.
        /// </summary>
        public int codice
        {
            get { return _codice; }
            set
            {
                if (value != codice)
                {
                    _codice = value;
                    OnPropertyChanged("codice");
                }
            }
        }

        public int nRiga
        {
            get { return _nRiga; }
            set
            {
                if (value != nRiga)
                {
                    _nRiga = value;
                    OnPropertyChanged("nRiga");
                }
            }
        }

        public int CodiceWmt
        {
            get { return _CodiceWmt; }
            set
            {
                if (value != CodiceWmt)
                {
                    _CodiceWmt = value;
                    OnPropertyChanged("CodiceWmt");
                }
            }
        }

        public string nome
        {
            get { return _nome; }
            set
            {
                if (value != nome)
                {
                    _nome = value;
                    OnPropertyChanged("wmc_nome");
                }
            }
        }

        public string descrAtt
        {
            get { return _descrAtt; }
            set
            {
                if (value != descrAtt)
                {
                    _descrAtt = value;
                    OnPropertyChanged("descrAtt");
                }
            }
        }

        public string email
        {
            get { return _email; }
            set
            {
                if (value != email)
                {
                    _email = value;
                    OnPropertyChanged("email");
                }
            }
        }

        public string codGruppo
        {
            get { return _codGruppo; }
            set
            {
                if (value != codGruppo)
                {
                    _codGruppo = value;
                    OnPropertyChanged("CodGruppo");
                }
            }
        }

        public bool flgChiusura
        {
            get { return _flgChiusura; }
            set
            {
                if (value != flgChiusura)
                {
                    _flgChiusura = value;
                    OnPropertyChanged("flgChiusura");
                }
            }
        }

        public bool flgDocuFull
        {
            get { return _flgDocuFull; }
            set
            {
                if (value != flgDocuFull)
                {
                    _flgDocuFull = value;
                    OnPropertyChanged("flgDocuFull");
                }
            }
        }

        public bool flgDistattivo
        {
            get { return _flgDistattivo; }
            set
            {
                if (value != _flgDistattivo)
                {
                    _flgDistattivo = value;
                    OnPropertyChanged("flgDistattivo");
                }
            }
        }

        public int ggStima
        {
            get { return _ggStima; }
            set
            {
                if (value != ggStima)
                {
                    _ggStima = value;
                    OnPropertyChanged("ggStima");
                }
            }
        }

        /// <summary>
        /// Setting padreId to 0 also resets nRiga to 0. The reset happens only when the value
        /// changes, so on a new object, whose padreId is already 0, assigning 0 keeps whatever
        /// nRiga was set before it.
        /// </summary>
        public int padreId
        {
            get { return _padreId; }
            set
            {
                if (value != padreId)
                {
                    _padreId = value;
                    if (value == 0)
                    {
                        this.nRiga = value;
                    }
                    OnPropertyChanged("padreId");
                }
            }
        }

        /// <summary>
        /// Absolute value of padreId for sorting, so a stored -5 and 5 both order as 5.
        /// </summary>
        public int padreidOrder
        {
            get
            {
              
                if (_padreId < 0)
                    return _padreId * -1;
                else return _padreId;
            }
        }

        public bool flgCancPrevTask
        {
            get { return _flgCancPrevTask; }
            set
            {
                if (value != flgCancPrevTask)
                {
                    _flgCancPrevTask = value;
                    OnPropertyChanged("flgCancPrevTask");
                }
            }
        }

        public bool flgAbiliNote
        {
            get { return _flgAbiliNote; }
            set
            {
                if (value != flgAbiliNote)
                {
                    _flgAbiliNote = value;
                    OnPropertyChanged("flgAbiliNote");
                }
            }
        }


        public int ggScosData1
        {
            get { return _ggScosData1; }
            set
            {
                if (value != ggScosData1)
                {
                    _ggScosData1 = value;
                    OnPropertyChanged("ggScosData1");
                }
            }
        }

        public int ggScosData2
        {
            get { return _ggScosData2; }
            set
            {
                if (value != ggScosData2)
                {
                    _ggScosData2 = value;
                    OnPropertyChanged("ggScosData2");
                }
            }
        }

        public string nomeStoreProcedure
        {
            get { return _nomeStoreProcedure; }
            set
            {
                if (value != nomeStoreProcedure)
                {
                    _nomeStoreProcedure = value;
                    OnPropertyChanged("nomeStoreProcedure");
                }
            }
        }

        public string wmc_CodiceEmail
        {
            get { return _wmc_CodiceEmail; }
            set
            {
                if (value != wmc_CodiceEmail)
                {
                    _wmc_CodiceEmail = value;
                    OnPropertyChanged("wmc_CodiceEmail");
                }
            }
        }

        #region Static Methods

        /// <summary>
        /// Loads one record by key via the Object overload of the data-layer GetByPk; returns null
        /// both when no record matches and when loading or mapping fails.
        /// </summary>
        public static clsWF_MCorpo GetByPk_cod(Object Codice)
        {
            try
            {
                Lanveren.Model.DB.WF_Mod_Corpo obj = Lanveren.Model.DB.WF_Mod_Corpo.GetByPk(Codice);
                if (obj != null)
                {
                    return GetDB(obj);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPk_cod");
                return null;
            }
        }

        /// <summary>
        /// The int overload of the data-layer GetByPk returns a collection, so this returns a list
        /// of objects with their categories loaded, or null if nothing was returned or an error
        /// occurred.
        /// </summary>
        public static List<clsWF_MCorpo> GetByPk(int Codice)
        {
            try
            {
                Lanveren.Model.DB.WF_Mod_Corpo_Collection obj = Lanveren.Model.DB.WF_Mod_Corpo.GetByPk(Codice);
                if (obj != null)
                {
                    return clsWF_MCorpo.GetDB(obj);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Both arguments are unboxed to Int32, so a null or a boxed value of another type throws;
        /// the catch logs it and returns null.
        /// </summary>
        public static clsWF_MCorpo GetByPk(Object par_wmc_nRiga, Object idTestata)
        {
            try
            {
                Lanveren.Model.DB.WF_Mod_Corpo obj = Lanveren.Model.DB.WF_Mod_Corpo.GetByPk(((Int32)(par_wmc_nRiga)), ((Int32)(idTestata)));
                if (obj != null)
                {
                    return GetDB(obj);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Single-record mapper; returns null if any step throws.
        /// </summary>
        public static clsWF_MCorpo GetDB(Lanveren.Model.DB.WF_Mod_Corpo db)
        {
            try
            {
                // Flags are read from their first character only, so any string starting with 'S'
                // maps to true; a null or empty flag string throws and the method returns null.
                // nRiga is assigned before padreId, so the padreId reset rule cannot undo a loaded
                // nRiga.
                return new clsWF_MCorpo
                {
                    codGruppo = db.wmc_CodGruppo == null ? "" : db.wmc_CodGruppo,
                    codice = db.wmc_codice.GetValueOrDefault(),
                    CodiceWmt = db.wmc_CodiceWmt.GetValueOrDefault(),
                    descrAtt = db.wmc_descrAtt,
                    email = db.wmc_email,
                    flgAbiliNote = db.wmc_flgAbiliNote[0] == 'S',
                    flgCancPrevTask = db.wmc_flgCancPrevTask[0] == 'S',
                    flgDistattivo = db.wmc_flgDistattivo[0] == 'S',
                    flgChiusura = db.wmc_flgChiusura[0] == 'S',
                    flgDocuFull = db.wmc_flgDocuFull[0] == 'S',
                    ggStima = db.wmc_ggStima.GetValueOrDefault(),
                    nRiga = db.wmc_nRiga.GetValueOrDefault(),
                    padreId = db.wmc_padreId.GetValueOrDefault(),
                    nome = db.wmc_nome,
                    wmc_CodiceEmail = db.wmc_CodiceEmail,
                    ggScosData1 = db.wmc_ggScosData1.GetValueOrDefault(),
                    ggScosData2 = db.wmc_ggScosData2.GetValueOrDefault(),
                    nomeStoreProcedure = db.wmc_NomeSP
                };
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Collection mapper that, unlike the single-record one, compares each whole flag string
        /// with "S" and also loads the category links for every row.
        /// </summary>
        private static List<clsWF_MCorpo> GetDB(Lanveren.Model.DB.WF_Mod_Corpo_Collection db)
        {
            try
            {
                List<clsWF_MCorpo> objList = new List<clsWF_MCorpo>();
                foreach (var csObj in db)
                {
                    clsWF_MCorpo obj = new clsWF_MCorpo();
                    obj.codGruppo = csObj.wmc_CodGruppo == null ? "" : csObj.wmc_CodGruppo;
                    obj.codice = csObj.wmc_codice.GetValueOrDefault();
                    obj.CodiceWmt = csObj.wmc_CodiceWmt.GetValueOrDefault();
                    obj.descrAtt = csObj.wmc_descrAtt;
                    obj.email = csObj.wmc_email;
                    obj.flgAbiliNote = (csObj.wmc_flgAbiliNote == "S" ? true : false);
                    obj.flgCancPrevTask = (csObj.wmc_flgCancPrevTask == "S" ? true : false);
                    obj.flgDistattivo = (csObj.wmc_flgDistattivo == "S" ? true : false);
                    obj.flgChiusura = (csObj.wmc_flgChiusura == "S" ? true : false);
                    obj.flgDocuFull = (csObj.wmc_flgDocuFull == "S" ? true : false);
                    obj.ggStima = csObj.wmc_ggStima.GetValueOrDefault();
                    // The stored row number, 0 when null. Keep this in step with the
                    // single-record mapper above.
                    obj.nRiga = csObj.wmc_nRiga.GetValueOrDefault();
                    obj.padreId = csObj.wmc_padreId.GetValueOrDefault();
                    obj.nome = csObj.wmc_nome;
                    obj.wmc_CodiceEmail = csObj.wmc_CodiceEmail;
                    obj.ggScosData1 = csObj.wmc_ggScosData1.GetValueOrDefault();
                    obj.ggScosData2 = csObj.wmc_ggScosData2.GetValueOrDefault();
                    obj.nomeStoreProcedure = csObj.wmc_NomeSP;
                    

                    // One extra query per row, keyed on the row's codice; rows with no result keep
                    // an empty oCorpo_Cat.
                    var d = Lanveren.Model.DB.WF_Mod_Corpo_Categorie.GetByPk(obj.codice);
                    if (d != null)
                    {
                        foreach (var item in d)
                        {
                            clsWF_MCorpo_Categorie corpoObj = new clsWF_MCorpo_Categorie();
                            corpoObj.codiceTp = item.wmg_codiceTp.GetValueOrDefault();
                            corpoObj.codiceWmc = item.wmg_codiceWmc.GetValueOrDefault();

                            // Only an exact "S" marks the category as required.
                            corpoObj.flgObblig = item.wmg_flgObblig == "S" ? true : false;

                            obj.oCorpo_Cat.Add(corpoObj);
                        }

                    }

                    objList.Add(obj);
                }
                return objList;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Returns the distinct group codes of the workflow's rows in first-seen order; a null id,
        /// no rows or an error all give an empty list, never null.
        /// </summary>
        public static List<string> GetGruppiByWF(int? CodiceWF)
        {
            if (CodiceWF == null)
                return new List<string>();

            try
            {
                List<string> objList = new List<string>();
                Lanveren.Model.DB.WF_Mod_Corpo_Collection dbCollection = Lanveren.Model.DB.WF_Mod_Corpo.GetByPk(CodiceWF.Value);
                if (dbCollection != null)
                {
                    foreach (var csObj in dbCollection)
                    {
                        // List.Contains makes this a linear scan per row; a null group code is
                        // kept once like any other value.
                        if (!objList.Contains(csObj.wmc_CodGruppo))
                        {
                            objList.Add(csObj.wmc_CodGruppo);
                        }
                    }
                }
                return objList;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetGruppiByWF");
                return new List<string>();
            }
        }

        #endregion Static Methods

        #region Instance Methods

        /// <summary>
        /// Validation runs before the new key is assigned, so on a new object with codice 0 the
        /// self-parent check in testPreSalva is skipped. Returns -1 on validation failure or error,
        /// otherwise the result of the data-layer Insert.
        /// </summary>
        public Int32 Insert()
        {
            try
            {
                if (!testPreSalva())
                {
                    return -1;
                }
                // The next key is the current maximum plus one: with a maximum of 41 the new row
                // gets 42.
                codice = Lanveren.Model.DB.WF_Mod_Corpo.GetMax() + 1;
             
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }

        /// <summary>
        /// Same validation as Insert but keeps the existing codice; returns -1 on failure or error.
        /// </summary>
        public Int32 Update()
        {
            try
            {
                if (!testPreSalva())
                {
                    return -1;
                }
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Gated by ValidaCancellazione, not testPreDelete; returns -1 if the gate refuses or the
        /// delete throws.
        /// </summary>
        public Int32 Delete()
        {
            try
            {
                if (ValidaCancellazione())
                {
                    return ValorizzaRecordByDB().Delete();
                }
                else
                {
                    return -1;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        /// <summary>
        /// Booleans are written back as "S" or "N". A null nome makes ToString throw, so this
        /// returns null and the following Insert, Update or Delete call throws inside its caller's
        /// try, which returns -1.
        /// </summary>
        public Lanveren.Model.DB.WF_Mod_Corpo ValorizzaRecordByDB()
        {
            try
            {
                return new Lanveren.Model.DB.WF_Mod_Corpo
                {
                    wmc_CodGruppo = this.codGruppo,
                    wmc_codice = this.codice,
                    wmc_CodiceWmt = this.CodiceWmt,
                    wmc_descrAtt = this.descrAtt,
                    wmc_email = this.email,
                    wmc_flgAbiliNote = this.flgAbiliNote ? "S" : "N",
                    wmc_flgCancPrevTask = this.flgCancPrevTask ? "S" : "N",
                    wmc_flgDistattivo = this.flgDistattivo ? "S" : "N",
                    wmc_flgChiusura = this.flgChiusura ? "S" : "N",
                    wmc_flgDocuFull = this.flgDocuFull ? "S" : "N",
                    wmc_ggStima = this.ggStima,
                    wmc_nRiga = this.nRiga,
                    wmc_padreId = this.padreId,
                    wmc_nome = this.nome.ToString(),
                    wmc_CodiceEmail = this.wmc_CodiceEmail,
                    wmc_ggScosData1 = this.ggScosData1,
                    wmc_ggScosData2 = this.ggScosData2,
                    wmc_NomeSP = this.nomeStoreProcedure,
                };
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Creates the category list only when it is null; an existing list and its items are kept.
        /// </summary>
        public void corpoCategoria_Nuovo()
        {
            if (oCorpo_Cat == null)
                oCorpo_Cat = new List<clsWF_MCorpo_Categorie>();
        }

        /// <summary>
        /// Refuses deletion when any activity references this codice, logging an information
        /// message that suggests disabling it instead.
        /// </summary>
        internal bool testPreDelete()
        {
            ClsWF_Attivita_Collection listaAtt = ClsWF_Attivita.GetBywmc_codice(_codice);
            if (listaAtt!=null && listaAtt.Count>0)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Attenzione l'attività è stata utilizzata all'interno dei workFlow. " + Environment.NewLine + "Non è cancellabile." + Environment.NewLine + "E' possibile disabilitare tale attività.", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, "testPreDelete");
                return false;
            }

            return true;
        }

        /// <summary>
        /// Checks run in order and stop at the first failure, each logging an information message:
        /// name, e-mail code, duplicate category, self-parent, group. A null name or group code
        /// throws here rather than failing cleanly, and Insert and Update turn that into -1.
        /// </summary>
        internal bool testPreSalva()
        {
            // Only Length is tested, so a name made of spaces passes, whereas the group code below
            // is trimmed first.
            if (_nome.Length == 0)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Nome attività obbligatorio!", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, "testPreSalva");
                return false;
            }
            if (wmc_CodiceEmail == null || wmc_CodiceEmail.Length == 0)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Tipo e-mail non specificato!", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, "testPreSalva");
                return false;
            }

            else
            {
                //test categoria duplicata
                if (oCorpo_Cat != null)
                {
                    foreach (clsWF_MCorpo_Categorie cC in oCorpo_Cat)
                    {
                        // Each category is compared with the whole list, so the cost grows with
                        // the square of its length; with codiceTp values 3, 5, 3 the first item
                        // already finds two matches and validation fails.
                        List<clsWF_MCorpo_Categorie> listaCat = oCorpo_Cat.FindAll(x => x.codiceTp == cC.codiceTp);
                        if (listaCat != null && listaCat.Count > 1)
                        {
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Attenzione categoria duplicata nell'elenco delle categorie associate al task!", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, "testPreSalva");
                            return false;
                        }
                    }
                }
            }
            // A row cannot be its own parent; codice 0 is exempt because a row not yet inserted
            // has no key.
            if (_codice == _padreId && _codice != 0)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Impossibile assegnare come padre l'elemento selezionato!", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, "testPreSalva");
                return false;
            }
            if (_codGruppo.Trim().Length==0)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Nessun gruppo utenti impostato!", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, "testPreSalva");
                return false;
            }
            // Validation also normalises the value: an empty stored-procedure name becomes null,
            // which raises PropertyChanged, while null stays null and whitespace is kept.
            if(nomeStoreProcedure?.ToLower()=="")
            {
                nomeStoreProcedure = null;
            }

            return true;
        }

        /// <summary>
        /// Always allows deletion.
        /// </summary>
        public bool ValidaCancellazione()
        {
            return true;
        }

        #endregion Instance Methods

        #region Query Methods

        /// <summary>
        /// Uses the single-record mapper, so the returned objects carry no categories. If mapping
        /// fails, a null entry is added; on a thrown error the items added so far are returned.
        /// </summary>
        public static clsWF_MCorpo_Collection GetAll()
        {
            clsWF_MCorpo_Collection objCollection = new clsWF_MCorpo_Collection();
            try
            {
                Lanveren.Model.DB.WF_Mod_Corpo_Collection dbCollection = Lanveren.Model.DB.WF_Mod_Corpo.GetAllCollection();
                if (dbCollection != null)
                {
                    foreach (var csObj in dbCollection)
                    {
                        objCollection.Add(GetDB(csObj));
                    }
                }
                return objCollection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAll");
                return objCollection;
            }
        }

        /// <summary>
        /// Rows returned by the data-layer active-task query for the given flow id, mapped one by
        /// one, with no categories loaded.
        /// </summary>
        public static clsWF_MCorpo_Collection GetAll(int idFlusso)
        {
            clsWF_MCorpo_Collection objCollection = new clsWF_MCorpo_Collection();
            try
            {
                Lanveren.Model.DB.WF_Mod_Corpo_Collection dbCollection = Lanveren.Model.DB.WF_Mod_Corpo.GetAllCollectionTaskAttivi(idFlusso);
                if (dbCollection != null)
                {
                    foreach (var csObj in dbCollection)
                    {
                        objCollection.Add(GetDB(csObj));
                    }
                }
                return objCollection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAll");
                return objCollection;
            }
        }

        /// <summary>
        /// Rows with the given e-mail code; same mapping and partial-result behaviour as GetAll.
        /// </summary>
        public static clsWF_MCorpo_Collection GetAllByCodiceEmail(string codEmail)
        {
            clsWF_MCorpo_Collection objCollection = new clsWF_MCorpo_Collection();
            try
            {
                Lanveren.Model.DB.WF_Mod_Corpo_Collection dbCollection = Lanveren.Model.DB.WF_Mod_Corpo.GetAllByCodiceEmail(codEmail);
                if (dbCollection != null)
                {
                    foreach (var csObj in dbCollection)
                    {
                        objCollection.Add(GetDB(csObj));
                    }
                }
                return objCollection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllByCodiceEmail");
                return objCollection;
            }
        }

        /// <summary>
        /// Filters by the current ClsFramework.Login, so the result depends on who is logged in.
        /// </summary>
        public static clsWF_MCorpo_Collection GetAll_Attivita_LibereAttive()
        {
            clsWF_MCorpo_Collection objCollection = new clsWF_MCorpo_Collection();
            try
            {
                Lanveren.Model.DB.WF_Mod_Corpo_Collection dbCollection = Lanveren.Model.DB.WF_Mod_Corpo.GetAllCollectionTaskAttiviVisibili(ClsFramework.Login);
                if (dbCollection != null)
                {
                    foreach (var csObj in dbCollection)
                    {
                        objCollection.Add(GetDB(csObj));
                    }
                }
                return objCollection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAll_Attivita_LibereAttive");
                return objCollection;
            }
        }

        /// <summary>
        /// idTestata is unboxed to Int32, so it must be a boxed int; returns null when nothing
        /// matches or on error.
        /// </summary>
        public static clsWF_MCorpo GetPrimaAttivitaByPk(Object idTestata)
        {
            try
            {
                Lanveren.Model.DB.WF_Mod_Corpo obj = Lanveren.Model.DB.WF_Mod_Corpo.GetPrimaAttivitaByPk(((Int32)(idTestata)));
                if (obj != null)
                {
                    return GetDB(obj);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetPrimaAttivitaByPk");
                return null;
            }
        }

        /// <summary>
        /// Both ids are passed on as Object without casting; the result is never null, and is empty
        /// or partial on error.
        /// </summary>
        public static clsWF_MCorpo_Collection GetAttivitaSuccessive(Object idTestata, Object idPadre)
        {
            clsWF_MCorpo_Collection objCollection = new clsWF_MCorpo_Collection();
            try
            {
                Lanveren.Model.DB.WF_Mod_Corpo_Collection dbCollection = Lanveren.Model.DB.WF_Mod_Corpo.GetAttivitaSuccessiva(idTestata, idPadre);
                if (dbCollection != null)
                {
                    foreach (var csObj in dbCollection)
                    {
                        objCollection.Add(GetDB(csObj));
                    }
                }
                return objCollection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAttivitaSuccessive");
                return objCollection;
            }
        }

        #endregion Query Methods

        /// <summary>
        /// Returns a shallow copy from MemberwiseClone, so oCorpo_Cat is the same list object on
        /// both instances; only oCorpo_CatClone receives per-item copies.
        /// </summary>
        public Object Clone()
        {
            // The clone becomes the returned object; the new clsWF_MCorpo assigned on the next
            // line is replaced by it.
            clsWF_MCorpo clone = (clsWF_MCorpo)this.MemberwiseClone();
            clsWF_MCorpo obj = new clsWF_MCorpo();
            obj = clone;
            

            obj.oCorpo_CatClone.Clear();
            if (obj.oCorpo_Cat != null && obj.oCorpo_Cat.Count > 0)
            {
                // Each category's own Clone makes the copies, which are then cast back to
                // clsWF_MCorpo_Categorie.
                var task_catClonati = obj.oCorpo_Cat.Select(c => c.Clone()).ToList();
                obj.oCorpo_CatClone.Clear();
                foreach (var item in task_catClonati)
                {
                    obj.oCorpo_CatClone.Add((clsWF_MCorpo_Categorie)item);
                }
            }

            return obj;
        }
    }

    /// <summary>
    /// Plain list of clsWF_MCorpo returned by the query methods, plus a row total that callers can
    /// store for paging.
    /// </summary>
    [Serializable()]
    public class clsWF_MCorpo_Collection : System.Collections.Generic.List<clsWF_MCorpo>
    {
        private int _totaleRighePerPaginazione;

        public clsWF_MCorpo_Collection()
        {

        }



        #region Proprietà

        /// <summary>
        /// Not computed here; it stays 0 unless a caller sets it.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }



        #endregion Proprietà

    }
}
