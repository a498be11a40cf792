/*
 * Maps BUS_LinkOggettiCategorie records into editable objects and writes them back. Each record
 * links a company, an object code, a category, a series and a register to a management-system
 * table. Query methods fetch records through the model layer and pass each one through
 * GetLinkCategoriaTabGestionaleGestitiByDB, which turns the "S"/"N" flag columns into booleans.
 * ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB does the reverse before each write.
 * ValidaDati runs the content checks of MessaggioValida, while Insert and Update run only the
 * length checks of Valida. The creation and duplication helpers assign a progressive number, apply
 * per-object flag permissions and clear competing flags on other categories.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.GestoreFramework;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// One instance holds one header record in its fields, plus optional body rows in ListaCorpo.
    /// Only the header fields are written by Insert and Update; the body rows are validated by
    /// MessaggioValida but never saved here.
    /// </summary>
    public class ClsTestaAssociazioneCategoriaGestionale : Cls_Base
    {
        const string NomeClasse = "TestaAssociazioneCategoriaGestionale";
        /// <summary>
        /// Shared by every instance and every thread. The static factories pass it to the
        /// constructor, so objects built by the static query and creation methods receive whatever
        /// this holds at that moment, or null if it was never set.
        /// </summary>
        public static object senderStatico;

        private String _AziendaBusiness;
        private String _CodOggetto;
        /// <summary>
        /// Part of the record key, together with company, object, category, series and register.
        /// For new associations it comes from TrovaNextProgressivo.
        /// DuplicaAssociazioneCategorieOggetto uses the old value to read field links and the new
        /// one to write them.
        /// </summary>
        private Nullable<Int32> _ProgressivoTipo;
        private Nullable<Int32> _CodCategoria;
        private String _TipologiaOggetto;
        /// <summary>
        /// Stored as "S" or "N" in the record. After
        /// CreazioneAssociazioneCategorie_OggettiGestionale sets it,
        /// GestioneUnivocitaArchiviazioneAutomatica clears it on the other categories that share
        /// the same company, object, type, series and register.
        /// </summary>
        private Boolean _ArchiviazioneAutomatica;
        private String _Serie;
        private Boolean _FascicoloAutomatico;
        private String _TabellaGestionale;
        private Boolean _ArchiviazioneConBarcode;
        private String _Registro;
        /// <summary>
        /// MessaggioValida skips the filter check when the trimmed value is empty, so this default
        /// space means no filter. Objects loaded from the database replace it with the stored
        /// value.
        /// </summary>
        private String _FiltroWhere = " ";//settato ad uno spazio: con 1=1 non si poteva individuare se il filtro era valido o no
        /// <summary>
        /// Filled only by the GetAllCollection overloads and GetAllCollectionByAzienda, through
        /// ClsCategoria.TrovaNomeCategoria. It is never written to the database, and objects from
        /// the static GetBy methods keep the empty default.
        /// </summary>
        private String _DescrizioneCategoria = "";
        private Nullable<Int32> _wmt_Codice;
        private Boolean _FascicoliAutomaticiContabilizzazione;
        private Boolean _ArchiviazioneAutomaticaMassiva;
        /// <summary>
        /// Copied both ways between the object and the record. In MessaggioValida it decides how
        /// many existing matches count as a duplicate: one when true, more than one when false.
        /// </summary>
        private bool _IsNew;

        /// <summary>
        /// Body rows of the association. MessaggioValida appends each row's ValidaDatiMessaggio
        /// text to its result. Delete does not use this list; it reloads the body rows from the
        /// database by the header key.
        /// </summary>
        private List<ClsCorpoAssociazioneCategoriaGestionale> _listaCorpo;




        /// <summary>
        /// Keeps the sender in the inherited senderPerGestore field.
        /// ValidazioneCampiTabellaAssociazioneOggettiCategorie passes that field to every ClsFiltro
        /// it creates.
        /// </summary>
        public ClsTestaAssociazioneCategoriaGestionale(object sender) : base(sender)
        {
            senderPerGestore = sender;
        }


        /// <summary>
        /// Leaves senderPerGestore at whatever the base class default gives. Instances built here
        /// therefore pass that default to ClsFiltro during field validation.
        /// </summary>
        public ClsTestaAssociazioneCategoriaGestionale() { }

        #region getter setter


        public String AziendaBusiness
        {
            get { return _AziendaBusiness; }
            set { _AziendaBusiness = value; }
        }

        public String CodOggetto
        {
            get { return _CodOggetto; }
            set { _CodOggetto = value; }
        }

        public Nullable<Int32> ProgressivoTipo
        {
            get { return _ProgressivoTipo; }
            set { _ProgressivoTipo = value; }
        }

        public Nullable<Int32> CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }

        public String TipologiaOggetto
        {
            get { return _TipologiaOggetto; }
            set { _TipologiaOggetto = value; }
        }

        public Boolean ArchiviazioneAutomatica
        {
            get { return _ArchiviazioneAutomatica; }
            set { _ArchiviazioneAutomatica = value; }
        }

        public String Serie
        {
            get { return _Serie; }
            set { _Serie = value; }
        }

        public Boolean FascicoloAutomatico
        {
            get { return _FascicoloAutomatico; }
            set { _FascicoloAutomatico = value; }
        }

        public String TabellaGestionale
        {
            get { return _TabellaGestionale; }
            set { _TabellaGestionale = value; }
        }

        public Boolean ArchiviazioneConBarcode
        {
            get { return _ArchiviazioneConBarcode; }
            set { _ArchiviazioneConBarcode = value; }
        }

        public String Registro
        {
            get { return _Registro; }
            set { _Registro = value; }
        }

        public String DescrizioneCategoria
        {
            get { return _DescrizioneCategoria; }
            set { _DescrizioneCategoria = value; }
        }

        public String FiltroWhere
        {
            get { return _FiltroWhere; }
            set { _FiltroWhere = value; }
        }

        public Nullable<Int32> wmt_Codice
        {
            get { return _wmt_Codice; }
            set { _wmt_Codice = value; }
        }

        public Boolean IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        public Boolean FascicoliAutomaticiContabilizzazione  
        {
            get { return _FascicoliAutomaticiContabilizzazione; }
            set { _FascicoliAutomaticiContabilizzazione = value; }
        }

        public Boolean ArchiviazioneAutomaticaMassiva
        {
            get { return _ArchiviazioneAutomaticaMassiva; }
            set { _ArchiviazioneAutomaticaMassiva = value; }
        }


        public List<ClsCorpoAssociazioneCategoriaGestionale> ListaCorpo
        {
            get { return _listaCorpo; }
            set { _listaCorpo = value; }
        }

        #endregion











        #region Metodi statici


        /// <summary>
        /// Returns a display label for an object code and type code. A few codes are fixed strings,
        /// and others come from a lookup table. For example, ("RDA", "H") gives "RDA Lavorazione".
        /// Any unknown object code, or an unmatched type, returns an empty string, and so does any
        /// exception.
        /// </summary>
        public static String TrovaDescrizioneTipologiaOggetto(string aziendaBus, string oggetto, string tipoOggetto)
        {
            String descrizione = string.Empty;
            try
            {
                switch (oggetto)
                {
                    case "ANAGRAFE_CLIENTI":
                        // The first test uses ==, which tolerates null. When tipoOggetto is null,
                        // the Equals call on the else branch throws; the catch then reports the
                        // error and the method returns an empty string.
                        if (tipoOggetto == "C")
                        {
                            descrizione = "Clienti";
                        }
                        else
                            if (tipoOggetto.Equals("F"))
                        {
                            descrizione = "Fornitori";
                        }
                        break;
                    case "DOC_MAG":
                        // DOC_MAG and ORDINI resolve the label identically: they look up
                        // BUS_CodificaInternaOggetti by the pair (object code, type code) and use
                        // DescrizioneEstesa. A missing row gives an empty label.
                        BUS_CodificaInternaOggetti codificaInterna = Lanveren.Model.DB.BUS_CodificaInternaOggetti.GetByPk(oggetto, tipoOggetto);
                        if (codificaInterna != null)
                        {
                            descrizione = codificaInterna.DescrizioneEstesa;
                        }
                        else
                        {
                            descrizione = string.Empty;
                        }
                        break;
                    case "ORDINI":

                        BUS_CodificaInternaOggetti codificaInternaOrdini = Lanveren.Model.DB.BUS_CodificaInternaOggetti.GetByPk(oggetto, tipoOggetto);
                        if (codificaInternaOrdini != null)
                        {
                            descrizione = codificaInternaOrdini.DescrizioneEstesa;
                        }
                        else
                        {
                            descrizione = string.Empty;
                        }
                        break;
                    case "PRIMA_NOTA":
                        // The lookup key for prima nota causals is (type code, company), in that
                        // order; the label is the causal's tb_descauc field.
                        tabcauc tabCauc = Lanveren.Model.DB.tabcauc.GetByPk(tipoOggetto, aziendaBus);
                        if (tabCauc != null)
                        {
                            descrizione = tabCauc.tb_descauc;
                        }
                        else
                        {
                            descrizione = string.Empty;
                        }
                        break;
                    // RDA and RDO use the same two type codes: "O" for purchase and "H" for
                    // processing. Any other code leaves the label empty.
                    case "RDA":
                        if (tipoOggetto == "O")
                        {
                            descrizione = "RDA Acquisto";
                        }
                        else
                            if (tipoOggetto == "H")
                        {
                            descrizione = "RDA Lavorazione";
                        }
                        break;
                    case "RDO":
                        if (tipoOggetto == "O")
                        {
                            descrizione = "RDO Acquisto";

                        }
                        else
                            if (tipoOggetto == "H")
                        {
                            descrizione = "RDO Lavorazione";
                        }
                        break;
                    // Only "!" is mapped for CRM offers; every other type code returns an empty
                    // string.
                    case "CRM_OFFERTE":
                        if (tipoOggetto == "!")
                        {
                            descrizione = "Offerte";
                        }
                        break;

                    default:
                        break;
                }
                return descrizione;
            }
            catch (Exception ex)
            {
                // Errors are reported under this method's name and turned into an empty label.
                // Callers cannot tell a failure from an unmapped code.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "TrovaDescrizioneTipologiaOggetto");
                return String.Empty;
            }
        }










        /// <summary>
        /// Wraps every BUS_LinkOggettiCategorie record with no filter. Unlike the filtered
        /// overloads, it does not fill DescrizioneCategoria. It returns null only on an exception;
        /// with no records it returns an empty collection.
        /// </summary>
        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollection()
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionToReturn = new TestaAssociazioneCategoriaGestionale_Collection();

                BUS_LinkOggettiCategorie_Collection collectionRecord = Lanveren.Model.DB.BUS_LinkOggettiCategorie.GetAllCollection();

                foreach (BUS_LinkOggettiCategorie item in collectionRecord)
                {
                    collectionToReturn.Add(GetLinkCategoriaTabGestionaleGestitiByDB(item));
                }


                return collectionToReturn;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }



        /// <summary>
        /// Searches with all seven key parts, including the filter text. It returns null both when
        /// nothing matches and on an exception. MessaggioValida relies on this: a non-null result
        /// means at least one existing record matches.
        /// </summary>
        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollection(object azienda, object codOggetto, object CodCategoria, object TipologiaOggetto, object Serie, object Registro, object FiltroWhere)
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionToReturn = new TestaAssociazioneCategoriaGestionale_Collection();



                BUS_LinkOggettiCategorie_Collection collRecord = BUS_LinkOggettiCategorie.GetAllCollection(azienda, codOggetto, CodCategoria, TipologiaOggetto, Serie, Registro, FiltroWhere);
                if (collRecord != null) if (collRecord.Count > 0)
                    {
                        foreach (BUS_LinkOggettiCategorie item in collRecord)
                        {
                            collectionToReturn.Add(GetLinkCategoriaTabGestionaleGestitiByDB(item));
                        }


                        // This second pass adds category names after all records are wrapped. Rows
                        // without a category keep the empty default description.
                        foreach (ClsTestaAssociazioneCategoriaGestionale item in collectionToReturn)
                        {
                            if (item.CodCategoria.HasValue)
                                item.DescrizioneCategoria = ClsCategoria.TrovaNomeCategoria(item.CodCategoria.Value);
                        }





                        return collectionToReturn;
                    }
                // Reached when the model layer returns null or an empty collection, so "no match"
                // is null rather than an empty collection in this overload.
                return null;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }



        /// <summary>
        /// Same flow as the seven-argument overload, filtered by company only. It also returns null
        /// when no record exists.
        /// </summary>
        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollectionByAzienda(object azienda)
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionToReturn = new TestaAssociazioneCategoriaGestionale_Collection();

                BUS_LinkOggettiCategorie_Collection collRecord = BUS_LinkOggettiCategorie.GetAllCollection(azienda);
                if (collRecord != null) if (collRecord.Count > 0)
                    {
                        foreach (BUS_LinkOggettiCategorie item in collRecord)
                        {
                            collectionToReturn.Add(GetLinkCategoriaTabGestionaleGestitiByDB(item));
                        }


                        foreach (ClsTestaAssociazioneCategoriaGestionale item in collectionToReturn)
                        {
                            if (item.CodCategoria.HasValue)
                                item.DescrizioneCategoria = ClsCategoria.TrovaNomeCategoria(item.CodCategoria.Value);
                        }



                        return collectionToReturn;
                    }
                return null;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollectionByAzienda");
                return null;
            }
        }

        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollection(object azienda, object codOggetto)
        {
            return GetAllCollection(azienda, codOggetto, false);
        }

        /// <summary>
        /// Unlike the overloads above, this returns an empty collection when nothing matches. With
        /// bToLower true, each wrapped record has its table name and object type lower-cased; a
        /// null value there makes the wrapper return null, and that null entry then throws in the
        /// description loop, so the method returns null.
        /// </summary>
        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollection(object azienda, object codOggetto, Boolean bToLower)
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionToReturn = new TestaAssociazioneCategoriaGestionale_Collection();

                BUS_LinkOggettiCategorie_Collection collRecord = BUS_LinkOggettiCategorie.GetAllCollection(azienda, codOggetto);
                if (collRecord != null) if (collRecord.Count > 0)
                    {
                        foreach (BUS_LinkOggettiCategorie item in collRecord)
                        {
                            collectionToReturn.Add(GetLinkCategoriaTabGestionaleGestitiByDB(item, bToLower));
                        }


                        foreach (ClsTestaAssociazioneCategoriaGestionale item in collectionToReturn)
                        {
                            if (item.CodCategoria.HasValue)
                                item.DescrizioneCategoria = ClsCategoria.TrovaNomeCategoria(item.CodCategoria.Value);
                        }
                    }

                return collectionToReturn;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Filters by object code across all companies. It returns an empty collection when nothing
        /// matches and null only on an exception.
        /// </summary>
        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollection(object codOggetto)
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionToReturn = new TestaAssociazioneCategoriaGestionale_Collection();

                BUS_LinkOggettiCategorie_Collection collRecord = BUS_LinkOggettiCategorie.GetAllCollectionByCodOggetto(codOggetto);
                if (collRecord != null) if (collRecord.Count > 0)
                    {
                        foreach (BUS_LinkOggettiCategorie item in collRecord)
                        {
                            collectionToReturn.Add(GetLinkCategoriaTabGestionaleGestitiByDB(item));
                        }


                        foreach (ClsTestaAssociazioneCategoriaGestionale item in collectionToReturn)
                        {
                            if (item.CodCategoria.HasValue)
                                item.DescrizioneCategoria = ClsCategoria.TrovaNomeCategoria(item.CodCategoria.Value);
                        }
                    }

                return collectionToReturn;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Returns the single record the model layer finds for company, object and category,
        /// wrapped as an object. It returns null both when no record is found and on an exception.
        /// </summary>
        public static ClsTestaAssociazioneCategoriaGestionale GetTipoOggetto(object par_AziendaBusiness, object par_CodOggetto, object par_CodCategoria)
        {
            try
            {
                BUS_LinkOggettiCategorie itemDB = BUS_LinkOggettiCategorie.GetTipoOggetto(par_AziendaBusiness, par_CodOggetto, par_CodCategoria);
                if (itemDB != null)
                {
                    return GetLinkCategoriaTabGestionaleGestitiByDB(itemDB);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTipoOggetto");
                return null;
            }
        }

        /// <summary>
        /// The out value starts at -1 and is then filled by the model-layer call. If that call
        /// throws, the caller gets whatever value it had reached, and the method returns null.
        /// </summary>
        public static ClsTestaAssociazioneCategoriaGestionale GetTipoOggettoBF(object par_AziendaBusiness, object par_CodOggetto, object par_CodCategoria, int IdDocumento, out int idKeyBusDocSalvataggio)
        {
            idKeyBusDocSalvataggio = -1;

            try
            {
                BUS_LinkOggettiCategorie itemDB = BUS_LinkOggettiCategorie.GetTipoOggettoBF(par_AziendaBusiness, par_CodOggetto, par_CodCategoria, IdDocumento, out idKeyBusDocSalvataggio);
                if (itemDB != null)
                {
                    return GetLinkCategoriaTabGestionaleGestitiByDB(itemDB);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTipoOggettoBF");
                return null;
            }
        }

        /// <summary>
        /// Looks up one record by the full key, with progressive number and filter. It gives null
        /// for a missing record or an error.
        /// </summary>
        public static ClsTestaAssociazioneCategoriaGestionale GetByPK(object par_AziendaBusiness, object par_CodOggetto, object par_ProgressivoTipo, object par_CodCategoria, object par_Serie, object par_Registro, object par_FltroWhere)
        {
            try
            {
                BUS_LinkOggettiCategorie itemDB = BUS_LinkOggettiCategorie.GetByPk(par_AziendaBusiness, par_CodOggetto, par_ProgressivoTipo, par_CodCategoria, par_Serie, par_Registro, par_FltroWhere);
                if (itemDB != null)
                {
                    return GetLinkCategoriaTabGestionaleGestitiByDB(itemDB);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }







        /// <summary>
        /// Like the other static GetBy variants, this returns an empty collection when nothing
        /// matches and null only on an exception. It does not fill category descriptions.
        /// GestioneFlagFascicoloAutomatico calls this overload.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetBy(object par_AziendaBusiness, object par_CodOggetto, object par_tipologiaOggetto, object par_Serie, object par_Registro)
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionToReturn = new TestaAssociazioneCategoriaGestionale_Collection();
                BUS_LinkOggettiCategorie_Collection collItemDB = BUS_LinkOggettiCategorie.GetBy(par_AziendaBusiness, par_CodOggetto, par_tipologiaOggetto, par_Serie, par_Registro);
                if (collItemDB != null)
                    if (collItemDB.Count > 0)
                    {
                        foreach (BUS_LinkOggettiCategorie itemDB in collItemDB)
                        {
                            collectionToReturn.Add(GetLinkCategoriaTabGestionaleGestitiByDB(itemDB));
                        }
                    }
                return collectionToReturn;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetBy");
                return null;
            }
        }




        /// <summary>
        /// Same as the five-argument GetBy without the object-type filter.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetBy(object par_AziendaBusiness, object par_CodOggetto, object par_Serie, object par_Registro)
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionToReturn = new TestaAssociazioneCategoriaGestionale_Collection();
                BUS_LinkOggettiCategorie_Collection collItemDB = BUS_LinkOggettiCategorie.GetBy(par_AziendaBusiness, par_CodOggetto, par_Serie, par_Registro);
                if (collItemDB != null)
                    if (collItemDB.Count > 0)
                    {
                        foreach (BUS_LinkOggettiCategorie itemDB in collItemDB)
                        {
                            collectionToReturn.Add(GetLinkCategoriaTabGestionaleGestitiByDB(itemDB));
                        }
                    }
                return collectionToReturn;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetBy");
                return null;
            }
        }


        /// <summary>
        /// Used by ValidateAssociazioneCategorie_OggettiGestionaleTipo to detect an existing
        /// association before a new one is created.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetByTipo(object par_AziendaBusiness, object par_CodOggetto, object par_tipologiaOggetto, object par_CodCategoria, object par_Serie, object par_Registro, object par_FiltroWhere)
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionToReturn = new TestaAssociazioneCategoriaGestionale_Collection();

                BUS_LinkOggettiCategorie_Collection collItemDB = BUS_LinkOggettiCategorie.GetByTipo(par_AziendaBusiness, par_CodOggetto, par_tipologiaOggetto, par_CodCategoria, par_Serie, par_Registro, par_FiltroWhere);
                if (collItemDB != null)
                    if (collItemDB.Count > 0)
                    {
                        foreach (BUS_LinkOggettiCategorie itemDB in collItemDB)
                        {
                            collectionToReturn.Add(GetLinkCategoriaTabGestionaleGestitiByDB(itemDB));
                        }
                    }
                return collectionToReturn;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByTipo");
                return null;
            }
        }

        /// <summary>
        /// Same shape as GetByTipo but backed by the model's GetByProg query.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetByProgressivo(object par_AziendaBusiness, object par_CodOggetto, object par_tipologiaOggetto, object par_CodCategoria, object par_Serie, object par_Registro, object par_FiltroWhere)
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionToReturn = new TestaAssociazioneCategoriaGestionale_Collection();

                BUS_LinkOggettiCategorie_Collection collItemDB = BUS_LinkOggettiCategorie.GetByProg(par_AziendaBusiness, par_CodOggetto, par_tipologiaOggetto, par_CodCategoria, par_Serie, par_Registro, par_FiltroWhere);
                if (collItemDB != null)
                    if (collItemDB.Count > 0)
                    {
                        foreach (BUS_LinkOggettiCategorie itemDB in collItemDB)
                        {
                            collectionToReturn.Add(GetLinkCategoriaTabGestionaleGestitiByDB(itemDB));
                        }
                    }
                return collectionToReturn;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByProgressivo");
                return null;
            }
        }



        /// <summary>
        /// Returns the records for the same company, object, type, series and register whose
        /// category differs from the given one. The two univocity helpers use it to clear flags on
        /// the competing categories.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetByDiversoDaCategoria(object par_AziendaBusiness, object par_CodOggetto, object par_tipologiaOggetto, object par_Serie, object par_Registro, object par_CodCategoria)
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionToReturn = new TestaAssociazioneCategoriaGestionale_Collection();

                BUS_LinkOggettiCategorie_Collection collItemDB = BUS_LinkOggettiCategorie.GetByDiversoDaCategoria(par_AziendaBusiness, par_CodOggetto, par_tipologiaOggetto, par_Serie, par_Registro, par_CodCategoria);
                if (collItemDB != null)
                    if (collItemDB.Count > 0)
                    {
                        foreach (BUS_LinkOggettiCategorie itemDB in collItemDB)
                        {
                            collectionToReturn.Add(GetLinkCategoriaTabGestionaleGestitiByDB(itemDB));
                        }
                    }
                return collectionToReturn;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByDiversoDaCategoria");
                return null;
            }
        }



        /// <summary>
        /// This variant skips the Count test because an empty source simply adds nothing; the
        /// result is an empty collection.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetByAziendaCodOggetto(object codAzienda, object codOggetto)
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionToReturn = new TestaAssociazioneCategoriaGestionale_Collection();

                BUS_LinkOggettiCategorie_Collection collItemDB = BUS_LinkOggettiCategorie.GetByAziendaOggetto(codAzienda, codOggetto);
                if (collItemDB != null)
                {
                    foreach (BUS_LinkOggettiCategorie itemDB in collItemDB)
                    {
                        collectionToReturn.Add(GetLinkCategoriaTabGestionaleGestitiByDB(itemDB));
                    }
                }
                return collectionToReturn;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByAziendaCodOggetto");
                return null;
            }
        }





        #endregion Metodi statici




        #region metodi pubblici








        /// <summary>
        /// Verifica che i dati siano corretti.
        /// </summary>
        /// <returns>Restituisce il messaggio che contiene gli errori presenti nei dati della testata dell'associazione</returns>
        public String MessaggioValida()
        {
            // The field values are written to the custom log before any check runs, so the log
            // shows the input even when validation later throws.
            ClsGestoreFiles.CustomLog("Tabella Gestionale:" + TabellaGestionale,false);
            ClsGestoreFiles.CustomLog("Archiviazione Automatica:" + _ArchiviazioneAutomatica.ToString(),false);
            ClsGestoreFiles.CustomLog("Archiviazione con barcode:" + _ArchiviazioneConBarcode.ToString(),false);
            ClsGestoreFiles.CustomLog("Fascicolo automatico:" + _FascicoloAutomatico.ToString(),false);
            ClsGestoreFiles.CustomLog("Codice Oggetto:" + CodOggetto,false);
            if (_listaCorpo != null)
            {
                ClsGestoreFiles.CustomLog("Numero Oggetti campo associati:" + _listaCorpo.Count.ToString(),false);
            }
            ClsGestoreFiles.CustomLog("Serie:" + _Serie,false);
            ClsGestoreFiles.CustomLog("TabellaGestionale:" + _TabellaGestionale,false);
            ClsGestoreFiles.CustomLog("Registro:" + _Registro,false);
            ClsGestoreFiles.CustomLog("TipologiaOggetto:" + _TipologiaOggetto,false);

            String strErrorLogger = "";
            try
            {
                // The checks append their messages without separators. An empty string at the end
                // is the only sign of success, and ValidaDati depends on that.
                if (AziendaBusiness == null | AziendaBusiness == string.Empty)
                {
                    strErrorLogger = strErrorLogger + "Il nome azienda non può essere nullo." ;
                }

                // A null category and a category of 0 are both rejected here.
                if (!(CodCategoria.HasValue) || CodCategoria == 0)
                    strErrorLogger = strErrorLogger + "La categoria non può essere nulla.";

                if (CodOggetto == null || CodOggetto.Equals(string.Empty))
                {
                    strErrorLogger = strErrorLogger + "Il codice oggetto non può essere nullo.";
                }
                if (CodCategoria == null || CodCategoria.Equals(string.Empty))
                {
                    strErrorLogger = strErrorLogger + "La categoria  non può essere nulla.";
                }
                if (TabellaGestionale == null || TabellaGestionale == string.Empty)
                {
                    strErrorLogger = strErrorLogger + "Inserire la tabella del gestionale da cui prelevare i dati";
                }


                // This runs even when TabellaGestionale is empty, in which case a second,
                // table-specific message is appended. The existence test lives in
                // VerificaEsistenzaTabellaInDbBusiness and counts the table's columns.
                if (!VerificaEsistenzaTabellaInDbBusiness(AziendaBusiness, TabellaGestionale))
                {
                    strErrorLogger = strErrorLogger + "La tabella " + TabellaGestionale + " non esiste nel database del gestionale";
                }

                // The duplicate search runs only when all earlier checks passed. Example: editing
                // an existing record (IsNew false) whose key is stored once returns a count of 1,
                // which is the record itself, so no error. A second stored copy makes the count 2
                // and adds the message. For a new record, any match is a duplicate.
                if (strErrorLogger == "")
                {
                    TestaAssociazioneCategoriaGestionale_Collection collectionTesta = GetAllCollection(AziendaBusiness, CodOggetto, CodCategoria, TipologiaOggetto, Serie, Registro, FiltroWhere);
                    if (collectionTesta != null)
                    {
                        if (IsNew)
                        {
                            strErrorLogger = strErrorLogger + "Associazione già esistente esiste nel database del gestionale";
                        }
                        else
                        {
                            if (collectionTesta.Count > 1)
                            {
                                strErrorLogger = strErrorLogger + "Associazione già esistente esiste nel database del gestionale";
                            }  
                        }
                    }
                }


                // Only a non-blank filter is checked, against the company database and the chosen
                // table. A null FiltroWhere throws here, and the catch returns the exception text.
                if (!FiltroWhere.Trim().Equals(string.Empty))
                {
                    if (!Lanveren.Model.DB.filtro.chekFiltro(AziendaBusiness, FiltroWhere, TabellaGestionale))
                    {
                        strErrorLogger = strErrorLogger + "Attenzione errore nella creazione del filtro.";
                    }
                }

                string listaCampiOggetto = string.Empty;
                string errSpecialeNonBloccante = string.Empty;
                // Convert.ToInt32 turns a null category into 0. Only the error text from the field
                // check is appended; the list of object fields it returns is not used here.
                if (!ValidazioneCampiTabellaAssociazioneOggettiCategorie(Convert.ToInt32(CodCategoria), AziendaBusiness, CodOggetto, TabellaGestionale, out listaCampiOggetto, out errSpecialeNonBloccante))
                {
                    strErrorLogger = strErrorLogger + errSpecialeNonBloccante;
                }

                if (_listaCorpo == null)
                {
                    _listaCorpo = ListaCorpo;
                }
                // Each body row adds its own validation text, so one invalid row is enough to make
                // the result non-empty.
                if (_listaCorpo != null)
                {
                    foreach (ClsCorpoAssociazioneCategoriaGestionale itemCorpo in _listaCorpo)
                    {
                        strErrorLogger = strErrorLogger + itemCorpo.ValidaDatiMessaggio();
                    }
                }



                ClsGestoreFiles.CustomLog(strErrorLogger,false);
                return strErrorLogger;
            }
            catch (Exception ex)
            {
                // The exception text becomes the validation result. ValidaDati therefore reports
                // it as a failure, the same as any ordinary message.
                return ex.ToString();
            }



        }




        /// <summary>
        /// Metodo che vaqlida i campi necessari del gestionale per l'oggetto e la tabella.
        /// </summary>
        /// <param name="CodCategoria"></param>
        /// <param name="AziendaBusiness"></param>
        /// <param name="codOggetto"></param>
        /// <param name="tabellaBus"></param>
        /// <param name="listaCampiOggetto"></param>
        /// <returns>Ritorna true se la validazione è andata a buon fine, false in caso contrario</returns>
        public Boolean ValidazioneCampiTabellaAssociazioneOggettiCategorie(int CodCategoria, String AziendaBusiness, string codOggetto, string tabellaBus, out string listaCampiOggetto,out string err)
        {
            // Checks that the object exists, that each key field listed for it exists in
            // BUS_SalvataggioDoc, and, when the management table can be read, that each field
            // exists there with a compatible type. It stops at the first failure, puts the message
            // in err and returns false.
            string msg = string.Empty;
            err = string.Empty;
            try
            {
                // A missing object ends validation immediately, with an empty field list.
                BUS_Oggetti itemOggetto = BUS_Oggetti.GetByPk(codOggetto);
                if (itemOggetto == null)
                {
                    msg = "Nel database degli oggetti di Business File non è stato trovato l'oggetto " ;
                    ClsException.GestException(msg, enumErrorType.ERRORE, "ValidazioneCampiTabellaAssociazioneOggettiCategorie");
                    listaCampiOggetto = string.Empty;
                    err = msg;
                    return false;
                }


                //Verifica che esistano nella tabella di associazine documenti di Business File, per ogni campo chiave assocato all'oggetto corrente presente in BUS_Oggetti, un campo con lo stesso nome
                listaCampiOggetto = itemOggetto.CampiSalvataggioDoc;
                String[] arrListaCampiOggetti;
                // The list is split on commas without trimming. For example, "NumDoc,DataDoc"
                // gives two names, but "NumDoc, DataDoc" gives " DataDoc" with a leading space,
                // which is checked as written. A null list throws and ends in the catch.
                arrListaCampiOggetti = listaCampiOggetto.Split(',');
                foreach (string campoOggetto in arrListaCampiOggetti)
                {
                    // Each listed field must exist as a column of BUS_SalvataggioDoc; the first
                    // missing one stops the loop.
                    if (!VerificaEsistenzaCampoChiaveInDbBF(campoOggetto))
                    {
                        msg = "Il campo " + campoOggetto + " è un campo associato all'oggetto con codice " + codOggetto + " ma non è presente nella tabella delle associazioni (BUS_SalvataggioDoc)";
                        ClsException.GestException(msg, enumErrorType.ERRORE, "ValidazioneCampiTabellaAssociazioneOggettiCategorie");
                        err = msg;
                        return false;
                    }

                }






                //Se la tabella del gestionale dovesse avere un unsa colonna diversa da * non bisogna fare i controlli che seguono coin i campi chiave.
                ClsFiltro filtro = new ClsFiltro(senderPerGestore);
                // The column checks run only when selecting all columns of the management table
                // succeeds. If it fails, the method returns true without comparing any column.
                if (filtro.chekSelect(AziendaBusiness, tabellaBus, "*") == true)
                {
                    //Verifica che nella tabella del gestionale esistano tutti i campi chiave associati all'oggetto corrente.
                    foreach (string campoOggetto in arrListaCampiOggetti)
                    {
                        ClsFiltro filtroGestionale = new ClsFiltro(senderPerGestore);
                        if (!filtroGestionale.chekSelect(AziendaBusiness, tabellaBus, campoOggetto))
                        {
                            msg = "La tabella del gestionale " + tabellaBus + " non possiede il campo obbligatorio " + campoOggetto;
                            ClsException.GestException(msg, enumErrorType.ERRORE, "ValidazioneCampiTabellaAssociazioneOggettiCategorie");
                            err = msg;
                            return false;
                        }
                        else
                        {
                            // Reads each field's type from the management table and from
                            // Bus_SalvataggioDoc, then compares them with ClsUtilityCompareCampi.
                            // A mismatch gets a message naming both columns.
                            Lanveren.Model.DB.filtro colonnaBED = ClsFiltro.GetTipoColonna(AziendaBusiness, tabellaBus, campoOggetto);
                            Lanveren.Model.DB.filtro colonnaDinamica = ClsFiltro.GetTipoColonna("Bus_SalvataggioDoc", campoOggetto);


                            int tipoBED = 0;
                            // The type codes are parsed with TryParse, so an unparsable code
                            // leaves 0 rather than throwing. The comparer then receives 0 as the
                            // type.
                            Int32.TryParse(colonnaBED.tipo, out tipoBED);
                            short tipoBF = 0;
                            Int16.TryParse(colonnaDinamica.tipo, out tipoBF);
                            if (!ClsUtilityCompareCampi.ConfrontaCampiConTipoDB(colonnaDinamica.descrizione, (short?)tipoBF, colonnaBED.descrizione, (int?)tipoBED, out msg))
                            {
                                String nomeCategoria = ClsCategoria.TrovaNomeCategoria(CodCategoria);
                                msg = " Il confronto tra  il campo " + colonnaDinamica.codice + " (" + colonnaDinamica.descrizione + ") della tabella Bus_SalvataggioDoc di Business File  e il campo  " + colonnaBED.codice + " (" + colonnaBED.descrizione + ") della tabella " + tabellaBus + " del gestionale : " + msg;
                                ClsException.GestException("Il campo " + campoOggetto + " della tabella del gestionale " + tabellaBus + " non è coerente con il campo relativo nella tabella di associazione documenti di Business File; motivazione:" + msg, enumErrorType.ERRORE, "ValidazioneCampiTabellaAssociazioneOggettiCategorie");
                                err = msg;
                                return false;
                            }
                        }

                    }
                }

                // Reached when every field passed. It is also reached when the select-all check
                // skipped the column comparison.
                return true;
            }
            catch (Exception ex)
            {
                msg = "Si è verificata la seguente eccezione nella routine di validazione campi tabella associazione oggetti categorie:" + ex.ToString();
                ClsException.GestException(msg, enumErrorType.ERRORE, "ValidazioneCampiTabellaAssociazioneOggettiCategorie");
                listaCampiOggetto = string.Empty;
                err = msg;
                return false;
            }
        }





        /// <summary>
        /// Returns whether BUS_SalvataggioDoc has a column with this name; an exception counts as
        /// absent after being reported.
        /// </summary>
        private Boolean VerificaEsistenzaCampoChiaveInDbBF(String campo)
        {
            try
            {
                if (Model.DB.BUS_SalvataggioDoc.ControllaEsistenzaCampo(campo))
                {
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "VerificaEsistenzaCampoChiaveInDbBF");
                return false;
            }
        }

        /// <summary>
        /// Turns MessaggioValida into a boolean. An empty message is logged as valid; any other
        /// text, including exception text, is reported under ValidaDati and gives false.
        /// </summary>
        public Boolean ValidaDati()
        {

            String messaggio = "";

            messaggio = this.MessaggioValida();
            if (messaggio == string.Empty)
            {
                ClsGestoreFiles.CustomLog("Validazione associazione  formalmente corretta.",false);
                return true;
            }
            ClsException.GestException(messaggio, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValidaDati");
            return false;
        }



        /// <summary>
        /// The record is built before the length checks. If Valida fails, nothing is written and 0
        /// comes back, the same value as on an exception. The content checks of ValidaDati are not
        /// run here, so callers that need them must call ValidaDati first.
        /// </summary>
        public int Insert()
        {
            try
            {
                //aggiorna le proprietà della classe es. test
                BUS_LinkOggettiCategorie itemDB = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();
                if (Valida())
                    return itemDB.Insert();
                return 0;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }



        /// <summary>
        /// Enforces the maximum lengths of the text columns: company 100, object 16, series 3,
        /// table 50, register 10. It stops at the first field over its limit; for example, Serie
        /// "ABCD" has 4 characters and fails. Null or empty values always pass.
        /// </summary>
        public Boolean Valida()
        {
            if (((!(String.IsNullOrEmpty(AziendaBusiness))) && AziendaBusiness.Length > 100))
            {
                ClsException.GestException("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti", enumErrorType.ERRORE, "Valida"); return false;
            }
            if (((!(String.IsNullOrEmpty(CodOggetto))) && CodOggetto.Length > 16))
            {
                ClsException.GestException("Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti", enumErrorType.ERRORE, "Valida"); return false;
            }

            if (((!(String.IsNullOrEmpty(Serie))) && Serie.Length > 3))
            {
                ClsException.GestException("Campo Serie: la lunghezza eccede i 3 caratteri consentiti", enumErrorType.ERRORE, "Valida"); return false;
            }
            if (((!(String.IsNullOrEmpty(TabellaGestionale))) && TabellaGestionale.Length > 50))
            {
                ClsException.GestException("Campo TabellaGestionale: la lunghezza eccede i 50 caratteri consentiti", enumErrorType.ERRORE, "Valida"); return false;
            }
            if (((!(String.IsNullOrEmpty(Registro))) && Registro.Length > 10))
            {
                ClsException.GestException("Campo Registro: la lunghezza eccede i 10 caratteri consentiti", enumErrorType.ERRORE, "Valida"); return false;
            }
            return true;
        }


        /// <summary>
        /// Passes no original record, so the model layer works from the current key values.
        /// </summary>
        public int Update()
        {
            return Update(null);
        }


        /// <summary>
        /// Metodo qeull'update della testa dell'associazione
        /// </summary>
        /// <param name="associazioneOriginale">Contiene la testata prima della modifica, viene usata per risalire il vecchio codice utilizzato nel Db per la Primary key</param>
        /// <returns>Ritorna il numero di record affetti dall'operazione</returns>
        public int Update(ClsTestaAssociazioneCategoriaGestionale associazioneOriginale)
        {
            try
            {
                int result;
                //aggiorna le proprietà della classe es. test
                BUS_LinkOggettiCategorie itemDB = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();
                // A failed length check returns 0 without touching the database. With an original
                // record, both versions are mapped the same way and the model's Update receives
                // the old one as well.
                if (Valida())
                {
                    if (associazioneOriginale == null)
                    {
                        result = itemDB.Update();
                    }
                    else
                    {
                        BUS_LinkOggettiCategorie itemDBOriginale = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB(associazioneOriginale);
                        result = itemDB.Update(itemDBOriginale);
                    }
                }
                else
                {
                    result = 0;
                }
                return result;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// Writes the current record with serieOld passed to the model layer. No length check runs,
        /// unlike Update.
        /// </summary>
        public int UpdateSerie(string serieOld)
        {
            try
            {
                //aggiorna le proprietà della classe es. test
                BUS_LinkOggettiCategorie itemDB = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();
                return itemDB.UpdateSerie(serieOld);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "UpdateSerie");
                return 0;
            }
        }

        public int UpdateRegistro(string registroOld)
        {
            try
            {
                //aggiorna le proprietà della classe es. test
                BUS_LinkOggettiCategorie itemDB = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();
                return itemDB.UpdateRegistro(registroOld);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "UpdateRegistro");
                return 0;
            }
        }


        /// <summary>
        /// The model method takes the company first and the category second, in the opposite order
        /// from this method. On an exception the caller receives an empty list, never null.
        /// </summary>
        public static List<string> GetOggettiByCodCategoria(int codcategoria, String aziendaBusidaBusiness)
        {
            try
            {
                return BUS_LinkOggettiCategorie.GetOggettiByCodCategoria(aziendaBusidaBusiness, codcategoria);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetOggettiByCodCategoria");
                return new List<string>();
            }
        }

        /// <summary>
        /// Same pattern as UpdateSerie, with the previous category code passed to the model layer.
        /// </summary>
        public int UpdateCategoria(int categoriaOld)
        {
            try
            {
                //aggiorna le proprietà della classe es. test
                BUS_LinkOggettiCategorie itemDB = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();
                return itemDB.UpdateCategoria(categoriaOld);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "UpdateCategoria");
                return 0;
            }
        }



        /// <summary>
        /// Deletes the body rows first and then the header, so no body row is left under a removed
        /// header. The return values of the body deletes are ignored. An exception part-way through
        /// returns 0 and leaves the rows already deleted gone.
        /// </summary>
        public int Delete()
        {
            try
            {
                BUS_LinkOggettiCategorie itemDB = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();


                // The body rows are reloaded from the database by the full header key, including
                // the filter text, instead of using ListaCorpo.
                List<ClsCorpoAssociazioneCategoriaGestionale> lista = ClsCorpoAssociazioneCategoriaGestionale.GetByTestata(AziendaBusiness, CodOggetto, CodCategoria,ProgressivoTipo, Serie, Registro, FiltroWhere);

                if (lista != null)
                {
                    foreach (ClsCorpoAssociazioneCategoriaGestionale item in lista)
                    {
                        item.Delete();
                    }
                }

                return itemDB.Delete();

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }


        #endregion Metodi pubblici



        #region metodi privati



        /// <summary>
        /// Convenience overload that keeps the stored letter case.
        /// </summary>
        private static ClsTestaAssociazioneCategoriaGestionale GetLinkCategoriaTabGestionaleGestitiByDB(BUS_LinkOggettiCategorie tipoDB)
        {
            return GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB, false);
        }


        /// <summary>
        /// Builds a new object, using senderStatico as its sender, from one database record. Any
        /// exception returns null, which the query methods add to their collections as it is.
        /// </summary>
        private static ClsTestaAssociazioneCategoriaGestionale GetLinkCategoriaTabGestionaleGestitiByDB(BUS_LinkOggettiCategorie tipoDB, Boolean bToLower)
        {
            try
            {


                ClsTestaAssociazioneCategoriaGestionale valueToReturn = new ClsTestaAssociazioneCategoriaGestionale(senderStatico);

                // Only an exact "S" becomes true. "N", null, a lower-case "s" or any other value
                // become false.
                valueToReturn.ArchiviazioneAutomatica = tipoDB.ArchiviazioneAutomatica == "S" ? true : false;
                valueToReturn.ArchiviazioneConBarcode = tipoDB.ArchiviazioneConBarcode == "S" ? true : false;
                valueToReturn.AziendaBusiness = tipoDB.AziendaBusiness;
                valueToReturn.CodCategoria = tipoDB.CodCategoria;
                valueToReturn.CodOggetto = tipoDB.CodOggetto;
                valueToReturn.FascicoloAutomatico = tipoDB.FascicoloAutomatico == "S" ? true : false;
                valueToReturn.IsNew = tipoDB.IsNew;
                valueToReturn.ProgressivoTipo = tipoDB.ProgressivoTipo;
                valueToReturn.Serie = tipoDB.Serie;
                valueToReturn.TipologiaOggetto = tipoDB.TipologiaOggetto;
                valueToReturn.TabellaGestionale = tipoDB.TabellaGestionale;

                // Lower-casing happens after both fields are copied, so only the in-memory object
                // changes; a null in either field throws and leads to the null return.
                if (bToLower)
                {
                    valueToReturn.TabellaGestionale = valueToReturn.TabellaGestionale.ToLower();
                    valueToReturn.TipologiaOggetto = valueToReturn.TipologiaOggetto.ToLower();
                }
                valueToReturn.Registro = tipoDB.Registro;

                valueToReturn.FiltroWhere = tipoDB.FiltroWhere;

                valueToReturn.wmt_Codice = tipoDB.wmt_Codice;


                valueToReturn.FascicoliAutomaticiContabilizzazione = tipoDB.FascicoliAutomaticiContabilizzazione == "S" ? true : false;
                valueToReturn.ArchiviazioneAutomaticaMassiva = tipoDB.ArchiviazioneAutomaticaMassiva == "S" ? true : false;


                return valueToReturn;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetLinkCategoriaTabGestionaleGestitiByDB");
                return null;
            }
        }


        private BUS_LinkOggettiCategorie ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB()
        {
            return ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB(this);
        }



        /// <summary>
        /// Reads objCls's private fields directly. This lets Update build the key record of the
        /// original object the same way it builds the current one. The description and body rows
        /// are not copied.
        /// </summary>
        private BUS_LinkOggettiCategorie ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB(ClsTestaAssociazioneCategoriaGestionale objCls)
        {
            try
            {


                BUS_LinkOggettiCategorie valueReturned = new BUS_LinkOggettiCategorie();

                // The inverse of the read mapping: true becomes "S" and false becomes "N". A
                // stored value other than "S" therefore reads back as false and is saved as "N".
                valueReturned.ArchiviazioneAutomatica = objCls._ArchiviazioneAutomatica == true ? "S" : "N";
                valueReturned.ArchiviazioneConBarcode = objCls._ArchiviazioneConBarcode == true ? "S" : "N";
                valueReturned.FascicoloAutomatico = objCls._FascicoloAutomatico == true ? "S" : "N";
                valueReturned.AziendaBusiness = objCls._AziendaBusiness;
                valueReturned.CodCategoria = objCls._CodCategoria;
                valueReturned.CodOggetto = objCls._CodOggetto;
                valueReturned.IsNew = objCls._IsNew;
                valueReturned.ProgressivoTipo = objCls._ProgressivoTipo;
                valueReturned.Serie = objCls._Serie;
                valueReturned.TabellaGestionale = objCls._TabellaGestionale;
                valueReturned.TipologiaOggetto = objCls._TipologiaOggetto;
                valueReturned.AziendaBusiness = objCls.AziendaBusiness;

                valueReturned.Registro = objCls.Registro;
                valueReturned.FiltroWhere = objCls.FiltroWhere;
                valueReturned.wmt_Codice = objCls.wmt_Codice;
                valueReturned.FascicoliAutomaticiContabilizzazione = objCls.FascicoliAutomaticiContabilizzazione == true ? "S" : "N";
                valueReturned.ArchiviazioneAutomaticaMassiva = objCls.ArchiviazioneAutomaticaMassiva == true ? "S" : "N";

                return valueReturned;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB");
                return null;
            }
        }



        #endregion metodi privati




        #region Duplicazione associazioni


        /// <summary>
        /// Copies one object's associations from one company database to another after checking
        /// that the two differ. It returns true once the model call completes, since that call
        /// returns no status here.
        /// </summary>
        public static Boolean DuplicaAssociazioniOggettoAziende(string dbBusinessOrigine, string dbBusinessDestinazione, string codOggetto)
        {
            try
            {

                if (ValidaDuplicazione(dbBusinessOrigine, dbBusinessDestinazione))
                {

                    BUS_LinkOggettiCategorie.DuplicaAssociazioniOggettoAziende(dbBusinessOrigine, dbBusinessDestinazione, codOggetto);
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di inserimento duplicato Associazione Categorie-Oggetti x Ditte:" + ex.ToString(), enumErrorType.ERRORE, "DuplicaAssociazioniOggettoAziende");
                return false;
            }
        }







        /// <summary>
        /// Success needs both a true result and an empty message from the model layer. A true
        /// result with a message is reported as an error about linked categories not inserted, and
        /// returns false.
        /// </summary>
        public static Boolean DuplicaAssociazioneTraAziende(string dbBusinessOrigine, string dbBusinessDestinazione)
        {
            try
            {

                string msg = string.Empty;
                if (BUS_LinkOggettiCategorie.DuplicaAssociazioneTraAziende(dbBusinessOrigine, dbBusinessDestinazione, out msg))
                {
                    if (msg.Equals(String.Empty))
                    {
                        return true;
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.ERR_CATEGORIE_FICHECOLLEGATE_ALLE_OPERAZIONI_NON_INSERITE, enumErrorType.ERRORE);
                        return false;
                    }

                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di elaborazione duplicazione impostazioni associazione con gestionale tra aziende:" + ex.ToString(), enumErrorType.ERRORE, "DuplicaAssociazioneTraAziende");
                return false;
            }
        }






        /// <summary>
        /// The comparison is case-sensitive, so "DB1" and "db1" count as different. A null origin
        /// throws, is reported, and returns false.
        /// </summary>
        private static Boolean ValidaDuplicazione(string dbBusinessOrigine, string dbBusinessDestinazione)
        {
            try
            {
                if (dbBusinessOrigine.Equals(dbBusinessDestinazione))
                {
                    ClsException.GestException(enumErrore.NON_E_POSSIBILE_DUPLICARE_STESSA_DITTA, enumErrorType.ERRORE);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di validazione duplicazione associazione categorie-oggetti tra aziende:" + ex.ToString(), enumErrorType.ERRORE, "ValidaDuplicazione");
                return false;
            }
        }


        /// <summary>
        /// Copies one association to a new series and register. It checks that the target key is
        /// free, creates a new header with all three automatic flags off, and copies the field
        /// links. A failure part-way leaves the header and any links already written in place.
        /// </summary>
        public static Boolean DuplicaAssociazioneCategorieOggetto(int iCategoriaSel, string aziendaBus, string codiceOggetto, string serie, string registro, string strTipologiaOggetto, int iProgressivo, string tabellaGestionale, string serieSel, string registroSel, string sfiltroWhere, Nullable<int> wmt_Codice)
        {
            Boolean valueReturned = true;

            try
            {
                // Only the existence check is active for this call. Note that the target series
                // and register are checked, not the source ones.
                if (ValidateAssociazioneCategorie_OggettiGestionaleTipo(iCategoriaSel, aziendaBus, codiceOggetto, strTipologiaOggetto, serieSel, registroSel, sfiltroWhere, true, true, false))
                {
                    int progressivoReturned = iProgressivo;
                    // The new header gets a fresh progressive number, returned through
                    // progressivoReturned and used for the copied links below.
                    if (CreazioneAssociazioneCategorie_OggettiGestionale(aziendaBus, codiceOggetto, iCategoriaSel, strTipologiaOggetto, serieSel, registroSel,
                                                                                false                   //bArchiviazioneAutomatica, controllo univocità
                                                                                , false                 //bFascicolazioneAutomatica
                                                                                , false                 //bArchiviazioneTramiteBarcode
                                                                                , out progressivoReturned, tabellaGestionale, sfiltroWhere, wmt_Codice) == false)
                    {
                        return false;
                    }

                    //copia delle righe (associazione di campi)
                    BUS_Link_CampiOggetto_CampiCategoria_Collection collAssCampiOggCampiCat = BUS_Link_CampiOggetto_CampiCategoria.GetByTestata(aziendaBus, codiceOggetto, iCategoriaSel, iProgressivo, registro, serie);
                    if (collAssCampiOggCampiCat != null)
                    {
                        foreach (BUS_Link_CampiOggetto_CampiCategoria itemLink in collAssCampiOggCampiCat)
                        {
                            if (!CreazioneAssociazioneCampiCategorie_CampiGestionale(aziendaBus, codiceOggetto, progressivoReturned, iCategoriaSel, serieSel, registroSel, itemLink.NomeCampoBus, Convert.ToInt32(itemLink.CodiceCampoBed)))
                            {
                                return false;
                            }
                        }
                    }
                }
                else
                {
                    return false;
                }
                valueReturned = true;
            }
            catch
            {
                // Any exception becomes false here without being reported.
                valueReturned = false;
            }
            return valueReturned;
        }







        /// <summary>
        /// Inserts one field link between a category field and a management-system field. It
        /// returns true once Insert returns; the value Insert returns is not checked. Exceptions
        /// are reported and give false.
        /// </summary>
        public static Boolean CreazioneAssociazioneCampiCategorie_CampiGestionale(string codAzienda, string codOggetto, int progressivo, int codCategoria, string serie, string registro, string nomeCampoBusiness, int codCampoBusinessFile)
        {
            try
            {
                BUS_Link_CampiOggetto_CampiCategoria linkEDT = new BUS_Link_CampiOggetto_CampiCategoria();


                linkEDT.AziendaBusiness = codAzienda;
                linkEDT.CodOggetto = codOggetto;
                linkEDT.ProgressivoTipo = progressivo;
                linkEDT.CodCategoria = codCategoria;
                linkEDT.Serie = serie;
                linkEDT.Registro = registro;
                linkEDT.NomeCampoBus = nomeCampoBusiness;
                linkEDT.CodiceCampoBed = codCampoBusinessFile;
                linkEDT.Insert();
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di creazione associazione campi del gestionale - campi " + ClsFramework.TipoProgramma + ":" + ex.ToString(), enumErrorType.ERRORE, "CreazioneAssociazioneCampiCategorie_CampiGestionale");
                return false;
            }
        }









        /// <summary>
        /// Returns false when an association already exists for the given key; otherwise it returns
        /// true.
        /// </summary>
        public static Boolean ValidateAssociazioneCategorie_OggettiGestionaleTipo(int codCategoria, string codAziendaBusiness, string codOggetto, string tipologiaOggetto, string serie, string registro, String FiltroWhere, Boolean bControllaTipoOggettoNonPresente, Boolean bValidaSingoleColonne, Boolean bChiamatoInternamenteAForm)
        {
            try
            {
                // Only when this flag is set does the existence check run; with it off, the method
                // always returns true unless an exception occurs.
                if (bControllaTipoOggettoNonPresente)
                {
                    BUS_LinkOggettiCategorie_Collection collAssCatGest = BUS_LinkOggettiCategorie.GetByTipo(codAziendaBusiness, codOggetto, tipologiaOggetto, codCategoria, serie, registro, FiltroWhere);
                    if (collAssCatGest != null && collAssCatGest.Count > 0)
                    {

                        ClsException.GestException(enumErrore.ERR_ASSOCIAZIONE_IN_UPDATE, enumErrorType.ERRORE);
                        return false;
                    }
                }


                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di validazione salvataggio associazione categorie " + ex.ToString(), enumErrorType.ERRORE, "ValidateAssociazioneCategorie_OggettiGestionaleTipo");
                return false;
            }
        }







        /// <summary>
        /// The progressive number is whatever BUS_Oggetti.GetMax returns for the company and
        /// object. A result of -1 is treated as "not found" and reported, and the out value is then
        /// -1.
        /// </summary>
        public static Boolean TrovaNextProgressivo(string codAzienda, string codOggetto, out int progressivoRestituito)
        {
            int progressivoReturned = -1;

            try
            {
                int valoreMax = BUS_Oggetti.GetMax(codAzienda, codOggetto);
                if (valoreMax != -1)
                {
                    progressivoReturned = valoreMax;
                }
                else
                {
                    ClsException.GestException(enumErrore.ERR_VALORE_TROVATO_NULLO, enumErrorType.ERRORE);
                    progressivoRestituito = progressivoReturned;
                    return false;
                }
                progressivoRestituito = progressivoReturned;
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ricerca progressivo oggetto:" + ex.ToString(), enumErrorType.ERRORE, "TrovaNextProgressivo");
                progressivoRestituito = progressivoReturned;
                return false;
            }
        }



        /// <summary>
        /// Builds and inserts a new association header. It resolves the management table, gets a
        /// progressive number, derives the effective flags, inserts the header, then clears
        /// competing flags. Each failure path sets progressivoReturned before returning false; the
        /// catch sets it to -1.
        /// </summary>
        public static Boolean CreazioneAssociazioneCategorie_OggettiGestionale(string codAzienda, string codOggetto, int codCategoria, string tipologiaOggetto, string serie, string registro, Boolean bArchiviazioneAutomatica, Boolean bFascicolazioneAutomatica, Boolean bArchiviazioneTramiteBarcode, out int progressivoReturned, string tabellaGestionale, string sfiltroWhere, Nullable<int> wmt_Codice)
        {
            int progressivo = -1;
            try
            {


                ClsBusOggetti objClsOggetti = ClsBusOggetti.GetByPK(codOggetto);
                // A blank table name falls back to the object's own table, which requires the
                // object record. A null table name throws and ends in the catch.
                if (tabellaGestionale.Trim().Equals(string.Empty))
                {
                    if (objClsOggetti != null)
                    {
                        tabellaGestionale = objClsOggetti.TabellaGestionale;
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.ERR_TROVATA_TABELLA_GESTIONALE_NULLA, enumErrorType.ERRORE);
                        progressivoReturned = progressivo;
                        return false;
                    }
                }


                // On failure, the out value is whatever TrovaNextProgressivo returned, -1.
                if (TrovaNextProgressivo(codAzienda, codOggetto, out progressivo) == false)
                {
                    ClsException.GestException(enumErrore.ERR_TROVATO_NEXTPROG_NULLO, enumErrorType.ERRORE);
                    progressivoReturned = progressivo;
                    return false;
                }


                Boolean bArchiviaAutomaticaEffettivo;
                Boolean bFascAutomaticaEffettivo;


                // A requested flag is kept only when the object allows it. For example, a request
                // for automatic archiving on an object whose AmmetteArchAuto is false stores
                // false. When the object record is missing and a flag is requested, the property
                // access throws and the catch returns false.
                if (bArchiviazioneAutomatica)
                {
                    if (objClsOggetti.AmmetteArchAuto == true)
                    {
                        bArchiviaAutomaticaEffettivo = true;
                    }
                    else
                    {
                        bArchiviaAutomaticaEffettivo = false;
                    }
                }
                else
                {
                    bArchiviaAutomaticaEffettivo = false;
                }



                //settaggio flag Fascicolo Automatico
                Boolean bImpostabile;
                Boolean valoreFlagFascicolo_Riga;
                // When this reports bImpostabile, the value read from an existing row replaces the
                // requested setting.
                if (GestioneFlagFascicoloAutomatico(codAzienda, codOggetto, tipologiaOggetto, serie, registro, out bImpostabile, out valoreFlagFascicolo_Riga) == false)
                {
                    progressivoReturned = progressivo;
                    return false;
                }

                // Otherwise the requested setting is subject to the object's AmmetteFascAuto
                // permission, like the other two flags.
                if (bImpostabile)
                {
                    bFascAutomaticaEffettivo = valoreFlagFascicolo_Riga;
                }
                else
                {
                    if (bFascicolazioneAutomatica)
                    {
                        if (objClsOggetti.AmmetteFascAuto == true)
                        {
                            bFascAutomaticaEffettivo = true;
                        }
                        else
                        {
                            bFascAutomaticaEffettivo = false;
                        }
                    }
                    else
                    {
                        bFascAutomaticaEffettivo = false;
                    }
                }

                // Barcode archiving follows the same rule: requested and allowed by
                // AmmetteArchConBarcode.
                Boolean BArchiviazioneTramiteBarcode_EFFETTIVO;
                if (bArchiviazioneTramiteBarcode)
                {
                    if (objClsOggetti.AmmetteArchConBarcode)
                    {
                        BArchiviazioneTramiteBarcode_EFFETTIVO = true;
                    }
                    else
                    {
                        BArchiviazioneTramiteBarcode_EFFETTIVO = false;
                    }
                }
                else
                {
                    BArchiviazioneTramiteBarcode_EFFETTIVO = false;
                }

                // The new header is built with senderStatico, and its key fields come straight
                // from the arguments.
                ClsTestaAssociazioneCategoriaGestionale linkCategoriaTabGestionaleGestiti = new ClsTestaAssociazioneCategoriaGestionale(senderStatico);
                linkCategoriaTabGestionaleGestiti._AziendaBusiness = codAzienda;
                linkCategoriaTabGestionaleGestiti.CodOggetto = codOggetto;
                linkCategoriaTabGestionaleGestiti.ProgressivoTipo = progressivo;
                linkCategoriaTabGestionaleGestiti.CodCategoria = codCategoria;
                linkCategoriaTabGestionaleGestiti.TipologiaOggetto = tipologiaOggetto;
                linkCategoriaTabGestionaleGestiti.Serie = serie;
                linkCategoriaTabGestionaleGestiti.ArchiviazioneAutomatica = bArchiviaAutomaticaEffettivo;
                linkCategoriaTabGestionaleGestiti.FascicoloAutomatico = bFascAutomaticaEffettivo;
                linkCategoriaTabGestionaleGestiti.ArchiviazioneConBarcode = BArchiviazioneTramiteBarcode_EFFETTIVO;
                linkCategoriaTabGestionaleGestiti.TabellaGestionale = tabellaGestionale;
                linkCategoriaTabGestionaleGestiti.Registro = registro;
                linkCategoriaTabGestionaleGestiti.FiltroWhere = sfiltroWhere;
                linkCategoriaTabGestionaleGestiti.wmt_Codice = wmt_Codice;


                // Any failure of Insert is reported as "association already present for this
                // category", whatever the real cause. Insert also returns 0 without throwing when
                // Valida fails, and that case is treated as a failure too.
                try
                {
                    if (linkCategoriaTabGestionaleGestiti.Insert() == 0)
                    {
                        ClsException.GestException(enumErrore.ERR_ASSOCIANAZIONE_PRESENTE_X_QUESTA_CATEGORIA, enumErrorType.ERRORE);
                        progressivoReturned = progressivo;
                        return false;
                    }
                }
                catch
                {
                    ClsException.GestException(enumErrore.ERR_ASSOCIANAZIONE_PRESENTE_X_QUESTA_CATEGORIA, enumErrorType.ERRORE);
                    progressivoReturned = progressivo;
                    return false;
                }

                // After a successful insert, at most one category per company, object, type,
                // series and register keeps each exclusive flag. The other categories lose it. The
                // helpers' results are not checked.
                if (bArchiviaAutomaticaEffettivo)
                {
                    GestioneUnivocitaArchiviazioneAutomatica(codAzienda, codOggetto, tipologiaOggetto, codCategoria, serie, registro);
                }
                if (BArchiviazioneTramiteBarcode_EFFETTIVO)
                {
                    GestioneUnivocitaArchiviazioneTramiteBarcode(codAzienda, codOggetto, tipologiaOggetto, codCategoria, serie, registro);
                }

                progressivoReturned = progressivo;
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di creazione associazione oggetti del gestionale - categorie " + ClsFramework.TitoloProgramma + ":" + ex.ToString(), enumErrorType.ERRORE, "CreazioneAssociazioneCategorie_OggettiGestionale");
                progressivoReturned = -1;
                return false;
            }
        }



        /// <summary>
        /// Clears barcode archiving on every other category with the same key and saves each one
        /// with Update. If the query returns null, the foreach throws, the error is reported and
        /// the method returns false.
        /// </summary>
        public static Boolean GestioneUnivocitaArchiviazioneTramiteBarcode(string codAzienda, string codOggetto, string tipologiaOggetto, int codCategoria, string serie, string registro)
        {
            try
            {

                // Each Update locates the row by its current values, and a failed length check
                // there is ignored.
                foreach (ClsTestaAssociazioneCategoriaGestionale itemLink in ClsTestaAssociazioneCategoriaGestionale.GetByDiversoDaCategoria(codAzienda, codOggetto, tipologiaOggetto, serie, registro, codCategoria))
                {
                    itemLink.ArchiviazioneConBarcode = false;
                    itemLink.Update();
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di Gestione Univocita Archiviazione Tramite Barcode:" + ex.ToString(), enumErrorType.ERRORE, "GestioneUnivocitaArchiviazioneTramiteBarcode");
                return false;
            }
        }




        /// <summary>
        /// Same as the barcode helper but for automatic archiving; it checks for a null or empty
        /// result before looping.
        /// </summary>
        public static Boolean GestioneUnivocitaArchiviazioneAutomatica(string codAzienda, string codOggetto, string tipologiaOggetto, int codCategoria, string serie, string registro)
        {
            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collectionTesta = GetByDiversoDaCategoria(codAzienda, codOggetto, tipologiaOggetto, serie, registro, codCategoria);
                if (collectionTesta != null && collectionTesta.Count > 0)
                {
                    foreach (ClsTestaAssociazioneCategoriaGestionale itemLink in collectionTesta)
                    {
                        itemLink.ArchiviazioneAutomatica = false;
                        itemLink.Update();
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di gestione univocità archiviazione automatica in update del record:" + ex.ToString(), enumErrorType.ERRORE, "GestioneUnivocitaArchiviazioneAutomatica");
                return false;
            }
        }






        /// <summary>
        /// Both out values are set to false before any work, so callers get defined values on every
        /// path.
        /// </summary>
        public static Boolean GestioneFlagFascicoloAutomatico(string azienda, string oggetto, string tipologiaOggetto, string serie, string registro, out Boolean bImpostabile, out Boolean valoreFlagFascicolo_Riga)
        {
            try
            {
                valoreFlagFascicolo_Riga = false;
                bImpostabile = false;

                // GetBy returns an empty collection when there is no match. A null result means it
                // failed, and Count then throws into the catch.
                TestaAssociazioneCategoriaGestionale_Collection coll = GetBy(azienda, oggetto, tipologiaOggetto, serie, registro);
                if (coll.Count == 0)
                {
                    bImpostabile = false;
                }
                else
                {
                    bImpostabile = true;
                    // Only the first matching row is read, whatever the number of matches.
                    valoreFlagFascicolo_Riga = coll[0].FascicoloAutomatico;
                }




                bImpostabile = false;
                valoreFlagFascicolo_Riga = false;



                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di gestione flag fascicolo automatico:" + ex.ToString(), enumErrorType.ERRORE, "GestioneFlagFascicoloAutomatico");
                valoreFlagFascicolo_Riga = false;
                bImpostabile = false;
                return false;
            }

        }


        public static Boolean GetTabellaGestionalePerRecuperoDatiTipo(string azienda, string oggetto, int progressivoTipo, int codCategoria, string serie, string registro, string FiltroWhere, Boolean bVisMsgTabNonTrovata, out Boolean bTabellaTrovata, string tabellaGestionale)
        {
            tabellaGestionale = string.Empty;
            bTabellaTrovata = false;
            try
            {


                TestaAssociazioneCategoriaGestionale_Collection collectionAssocGestTipi = GetByTipo(azienda, oggetto, progressivoTipo, codCategoria, serie, registro, FiltroWhere);
                // With no matching association, the error names the company, category, series and
                // register, but only when the caller asked for messages.
                if (collectionAssocGestTipi.Count == 0)
                {
                    if (bVisMsgTabNonTrovata)
                    {
                        ClsException.GestException(enumErrore.ERR_ASSOCIAZIONE_DOCUMENTO_NON_PRESENTE, enumErrorType.ERRORE, azienda, codCategoria.ToString(), serie, registro);
                    }

                    return false;
                }


                // Only the first matching association's table is checked.
                tabellaGestionale = collectionAssocGestTipi[0].TabellaGestionale;

                // A table is accepted only if at least one of its columns can be read in the
                // company database; bTabellaTrovata becomes true only after this passes.
                if (!VerificaEsistenzaTabellaInDbBusiness(azienda, tabellaGestionale))
                {
                    if (bVisMsgTabNonTrovata)
                    {
                        ClsException.GestException(enumErrore.ERR_GESTIONALE_NON_COERENTE_ASSOCIAZIONE_CON_OGGETTO_CATEGORIA_SERIE_REGISTRO_FIF, enumErrorType.ERRORE, oggetto, azienda, codCategoria.ToString(), serie, registro);
                    }
                    tabellaGestionale = string.Empty;
                    return false;
                }


                bTabellaTrovata = true;
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ricerca tabella gestionale per recupero dati:" + ex.ToString(), enumErrorType.ERRORE, "GetTabellaGestionalePerRecuperoDatiTipo");
                return false;
            }
        }

        /// <summary>
        /// Returns true only when GetAllCololumns finds at least one column. There is no catch
        /// here, so any exception goes to the caller's handler.
        /// </summary>
        private static Boolean VerificaEsistenzaTabellaInDbBusiness(string aziendaBus, string tabellaGestionale)
        {
            ClsFiltro clsFiltro = new ClsFiltro();
            if (clsFiltro.GetAllCololumns(aziendaBus, tabellaGestionale).Count == 0)
            {
                return false;
            }
            return true;
        }


        /// <summary>
        /// Reads the object's AmmetteArchAuto value; only an exact "S" returns true. A missing
        /// object is reported and returns false, and a null value throws into the catch.
        /// </summary>
        public static Boolean IsGestioneArchiviazioneAutomaticaAmmessa(string codOggetto)
        {
            try
            {
                BUS_Oggetti itemOggetto = BUS_Oggetti.GetByPk(codOggetto);
                if (itemOggetto != null)
                {
                    if (itemOggetto.AmmetteArchAuto.Equals("S"))
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                ClsException.GestException(enumErrore.ERR_LETTURA_LINK_OGGETTI_CATEGORIE_NELLA_ROUTINE_DI_VALIDAZIONE_ARCH_AUTO, enumErrorType.ERRORE);
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di verifica gestione archiviazione automatica ammessa: " + ex.ToString(), enumErrorType.ERRORE, "IsGestioneArchiviazioneAutomaticaAmmessa");
                return false;
            }
        }

        /// <summary>
        /// Same pattern for barcode archiving. A missing object reports the same error code as the
        /// automatic-archiving check.
        /// </summary>
        public static Boolean IsGestioneArchiviazioneTramiteBarcodeAmmessa(string codOggetto)
        {
            try
            {
                BUS_Oggetti itemOggetto = BUS_Oggetti.GetByPk(codOggetto);
                if (itemOggetto != null)
                {
                    if (itemOggetto.AmmetteArchConBarcode.Equals("S"))
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                ClsException.GestException(enumErrore.ERR_LETTURA_LINK_OGGETTI_CATEGORIE_NELLA_ROUTINE_DI_VALIDAZIONE_ARCH_AUTO, enumErrorType.ERRORE);
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di verifica gestione archiviazione tramite barcode ammessa: " + ex.ToString(), enumErrorType.ERRORE, "IsGestioneArchiviazioneTramiteBarcodeAmmessa");
                return false;
            }

        }



        /// <summary>
        /// Same pattern for the automatic-folder permission. It uses the same error code for a
        /// missing object.
        /// </summary>
        public static Boolean IsGestioneFascicoloAutomaticoAmmesso(string codOggetto)
        {
            try
            {
                BUS_Oggetti itemOggetto = BUS_Oggetti.GetByPk(codOggetto);
                if (itemOggetto != null)
                {
                    if (itemOggetto.AmmetteFascAuto.Equals("S"))
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                ClsException.GestException(enumErrore.ERR_LETTURA_LINK_OGGETTI_CATEGORIE_NELLA_ROUTINE_DI_VALIDAZIONE_ARCH_AUTO, enumErrorType.ERRORE);
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di verifica gestione fascicolo automatico ammessa: " + ex.ToString(), enumErrorType.ERRORE, "IsGestioneFascicoloAutomaticoAmmesso");

                return false;
            }

        }


        #endregion


        #region collection


        /// <summary>
        /// The collection type returned by the queries above: a serializable list of wrappers with
        /// an extra row-count property for paging.
        /// </summary>
        [Serializable]
        public class TestaAssociazioneCategoriaGestionale_Collection : List<ClsTestaAssociazioneCategoriaGestionale>
        {
            private Int32 _totaleRighePerPaginazione;

            public TestaAssociazioneCategoriaGestionale_Collection()
            {
            }

            public Int32 TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
        #endregion


    }
}
