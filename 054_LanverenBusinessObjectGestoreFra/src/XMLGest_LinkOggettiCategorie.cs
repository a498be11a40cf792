/*
 * Wraps the database records that link objects and document types to categories, and the records
 * that map XML tags to category fields, in business classes filled by static lookups. The GetCorpo
 * lookups ask the matching Lanveren.Model.DB record class for a row, copy its columns into a new
 * business object through a private converter, and return that object. A failure inside these
 * methods is logged through ClsException.GestException and becomes a null result. The only
 * exception is chkCategorieArchiviazione, which writes the failure into its error string instead.
 * The header class also checks each category against the current user's permission from
 * ClsUtenteVisibilita, so a category with Nothing rights is refused or dropped. Every business
 * class has a List-derived collection that adds only a row total for paging.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Body row of an object-category link. It ties an object code and a document type to a
    /// category, one field of that category and an XML tag.
    /// </summary>
    public class ClsXMLGestLinkOggettiCategorieCorpo : Cls_Base
    {
        public static Object senderStatico;
        private const string NomeClasse = "ClsXMLGestLinkOggettiCategorieCorpo";
        string _CodOggetto;        
        string _CodTipoDocumento;        
        /// <summary>
        /// Nullable, so a missing category code stays null and is not confused with a code of 0.
        /// </summary>
        int? _CodCategoria;        
        int? _CodCampoCategoria;        
        string _TagXml;
        public ClsXMLGestLinkOggettiCategorieCorpo() { }
        /// <summary>
        /// Passes sender to Cls_Base. The parameterless constructor, which the converters use,
        /// calls the base's parameterless constructor instead.
        /// </summary>
        public ClsXMLGestLinkOggettiCategorieCorpo(Object sender)
            : base(sender)
        {
        }
        #region l'aggiunta dei dati
        public String CodOggetto
        {
            get { return this._CodOggetto; }
            set { this._CodOggetto = value; }
        }
        public String CodTipoDocumento
        {
            get { return this._CodTipoDocumento; }
            set { this._CodTipoDocumento = value; }
        }
        public int? CodCategoria
        {
            get { return this._CodCategoria; }
            set { this._CodCategoria = value; }
        }
        public int? CodCampoCategoria
        {
            get { return this._CodCampoCategoria; }
            set { this._CodCampoCategoria = value; }
        }
        public String TagXml
        {
            get { return this._TagXml; }
            set { this._TagXml = value; }
        }
        #endregion
        #region funzioni intermedie
        /// <summary>
        /// Copies the five columns of a database row into a new business object. A null t throws
        /// inside the try, so the method logs the error through ClsException and returns null
        /// instead of letting the exception escape.
        /// </summary>
        private static ClsXMLGestLinkOggettiCategorieCorpo GetFromDB(Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Corpo t)
        {
            try
            {
                ClsXMLGestLinkOggettiCategorieCorpo c = new ClsXMLGestLinkOggettiCategorieCorpo();
                c.CodOggetto = t.CodOggetto;
                c.CodTipoDocumento = t.CodTipoDocumento;
                c.CodCategoria = t.CodCategoria;
                c.CodCampoCategoria = t.CodCampoCategoria;
                c.TagXml = t.TagXml;
                return c;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetFromDB");
                return null;
            }
        }

        private Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Corpo ValorizzaRecordByDB()
        {
            try
            {
                Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Corpo c = new Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Corpo();
                c.CodOggetto=this.CodOggetto;
                c.CodTipoDocumento=this.CodTipoDocumento;                
                c.CodTipoDocumento=this.CodTipoDocumento;                
                c.CodCampoCategoria=this.CodCampoCategoria;
                c.TagXml=this.TagXml;
                return c;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
        #endregion
        #region funzioni di interazione DB
        /// <summary>
        /// Looks up the row by object, document type, category and tag. When no row matches, the
        /// result is the fresh object created first, with every property null; null comes back only
        /// when the lookup or the copy throws. A caller can therefore tell "not found" from
        /// "failed" by testing for a null result and then for null properties.
        /// </summary>
        public static ClsXMLGestLinkOggettiCategorieCorpo GetCorpo(Object par_CodOggetto, Object par_CodTipoDocumento, Object par_CodCategoria, Object par_TagXml)
        {
            try
            {
                ClsXMLGestLinkOggettiCategorieCorpo t = new ClsXMLGestLinkOggettiCategorieCorpo();
                Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Corpo t1 = Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Corpo.GetByTag(par_CodOggetto, par_CodTipoDocumento, par_CodCategoria, par_TagXml);
                if (t1 != null)
                {
                    t = GetFromDB(t1);
                }
                return t;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCorpo");
                return null;
            }
        }
        /// <summary>
        /// Matches on category and tag alone through the two-argument GetByTag. It has the same
        /// not-found and failure results as the overload above.
        /// </summary>
        public static ClsXMLGestLinkOggettiCategorieCorpo GetCorpo(Object par_CodCategoria, Object par_TagXml)
        {
            try
            {
                ClsXMLGestLinkOggettiCategorieCorpo t = new ClsXMLGestLinkOggettiCategorieCorpo();
                Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Corpo t1 = Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Corpo.GetByTag(par_CodCategoria, par_TagXml);
                if (t1 != null)
                {
                    t = GetFromDB(t1);
                }
                return t;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCorpo");
                return null;
            }
        }
        #endregion
    }
    /// <summary>
    /// List of body rows plus a total for paging. The total is set separately and does not follow
    /// Count.
    /// </summary>
    [Serializable()]
    public class ClsXMLGestLinkOggettiCategorieCorpo_Collection : List<ClsXMLGestLinkOggettiCategorieCorpo>
    {
        int _totaleRighePerPaginazione;
        public ClsXMLGestLinkOggettiCategorieCorpo_Collection()
        { }
        #region get/set di variabili da tenere in collection
        public int TotaleRighePerPaginazione
        {
            set { this._totaleRighePerPaginazione = value; }
            get { return this._totaleRighePerPaginazione; }
        }
        #endregion
    }
    /// <summary>
    /// Header row of an object-category link. It carries the flag that marks the category for
    /// automatic archiving.
    /// </summary>
    public class ClsXMLGestLinkOggettiCategorieTesta : Cls_Base
    {
        public static Object senderStatico;
        private const string NomeClasse = "ClsXMLGestLinkOggettiCategorieTesta";
        string _CodOggetto;        
        string _CodTipoDocumento;        
        int? _CodCategoria;        
        /// <summary>
        /// Stored in the database as the text "S" or "N"; GetDB and ValorizzaRecordByDB convert
        /// between the two forms.
        /// </summary>
        Boolean _ArchiviazioneAutomatica;
        public ClsXMLGestLinkOggettiCategorieTesta() { }
        public ClsXMLGestLinkOggettiCategorieTesta(Object sender)
            : base(sender)
        {
        }
        #region l'aggiunta dei dati
        public String CodOggetto
        {
            get { return this._CodOggetto; }
            set { this._CodOggetto = value; }
        }
        public String CodTipoDocumento
        {
            get { return this._CodTipoDocumento; }
            set { this._CodTipoDocumento = value; }
        }
        public int? CodCategoria
        {
            get { return this._CodCategoria; }
            set { this._CodCategoria = value; }
        }
        public Boolean ArchiviazioneAutomatica
        {
            get { return this._ArchiviazioneAutomatica; }
            set { this._ArchiviazioneAutomatica = value; }
        }
        #endregion
        #region funzioni intermedie
        /// <summary>
        /// Only the exact string "S" gives true. "N", "s", null and any other value give false. A
        /// null t is caught, logged and turns into a null result.
        /// </summary>
        private static ClsXMLGestLinkOggettiCategorieTesta GetDB(Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Testa t)
        {
            try
            {
                ClsXMLGestLinkOggettiCategorieTesta c = new ClsXMLGestLinkOggettiCategorieTesta();
                c.ArchiviazioneAutomatica=t.ArchiviazioneAutomatica=="S" ? true : false;
                c.CodOggetto=t.CodOggetto;
                c.CodCategoria=t.CodCategoria;
                c.CodTipoDocumento=t.CodTipoDocumento;
                return c;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Reverse mapping of GetDB: true becomes "S" and false becomes "N". A stored "X" read
        /// through GetDB and written back here therefore comes out as "N".
        /// </summary>
        private Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Testa ValorizzaRecordByDB()
        {
            try
            {
                Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Testa c = new Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Testa();
                c.ArchiviazioneAutomatica=this.ArchiviazioneAutomatica ? "S" : "N";
                c.CodOggetto=this.CodOggetto;
                c.CodCategoria=this.CodCategoria;
                c.CodTipoDocumento=this.CodTipoDocumento;
                return c;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
        #endregion
        #region funzioni di interazione DB
        /// <summary>
        /// Returns true only when the header row for the object, document type and category exists
        /// and the current user's permission on that category is anything but Nothing. Each failure
        /// appends a message to strError and keeps what the caller already put there, so repeated
        /// checks collect their messages in one string. An exception appends its full text and also
        /// returns false; it is not logged.
        /// </summary>
        public static bool chkCategorieArchiviazione(Object par_CodOggetto, Object par_CodTipoDocumento, int codcategoria, ref String strError)
        {
            try
            {
                Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Testa t = Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Testa.GetByPk(par_CodOggetto, par_CodTipoDocumento, codcategoria);
                if(t != null )
                {
                    // Permission is asked only after the mapping row is found. A missing row
                    // therefore reports the mapping message even for a category the user cannot
                    // see.
                    ClsStrutture.enumPermessi perm=ClsUtenteVisibilita.GetPermessoUtenteCategoria(codcategoria);
                    if (perm == ClsStrutture.enumPermessi.Nothing)
                    {
                        strError = strError + " Categoria non visibile all'utente corrente";
                        return false;
                    }
                    else
                        return true;
                }
                else
                {
                    strError = strError + " Categoria inesistentein mappatura xml.";
                    return false;
                }
            }
            catch (Exception ex)
            {
                strError = strError + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Returns the categories mapped to the object and document type, keyed by category code,
        /// keeping only those on which the current user's permission is not Nothing. For example,
        /// if the database gives {3:"A", 7:"B"} and the user has Nothing on 7, the result is
        /// {3:"A"}. A null from the database gives an empty dictionary; only an exception, logged
        /// through ClsException, gives null.
        /// </summary>
        public static Dictionary<int, String> GetCategorieArchiviazione(Object par_CodOggetto, Object par_CodTipoDocumento)
        {
            try
            {
                Dictionary<int, String> dict = Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Testa.GetCategorieArchiviazione(par_CodOggetto, par_CodTipoDocumento);
                Dictionary<int, String> dictRet = new Dictionary<int, String>();
                if (dict != null )
                {
                    foreach (KeyValuePair<int,String> t in dict)
                    {
                        ClsStrutture.enumPermessi perm=ClsUtenteVisibilita.GetPermessoUtenteCategoria(t.Key);
                        if (perm != ClsStrutture.enumPermessi.Nothing)
                        {
                            // Keys come from a dictionary, so they are unique and Add cannot throw
                            // on a duplicate.
                            dictRet.Add(t.Key, t.Value);
                        }
                    }
                }
                return dictRet;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCategorieArchiviazione");
                return null;
            }
        }
        #endregion
    }
    /// <summary>
    /// List of header rows plus a paging total that is independent of Count.
    /// </summary>
    [Serializable()]
    public class ClsXMLGestLinkOggettiCategorieTesta_Collection : List<ClsXMLGestLinkOggettiCategorieTesta>
    {
        int _totaleRighePerPaginazione;
        public ClsXMLGestLinkOggettiCategorieTesta_Collection()
        { }
        #region get/set di variabili da tenere in collection
        public int TotaleRighePerPaginazione
        {
            set { this._totaleRighePerPaginazione = value; }
            get { return this._totaleRighePerPaginazione; }
        }
        #endregion
    }
    /// <summary>
    /// Maps an XML tag to a field of a category, with no object or document type involved. It
    /// follows the same lookup pattern as the body class.
    /// </summary>
    public class ClsXMLGestMappaturaTagFiltriCampiCategorie : Cls_Base
    {
        public static Object senderStatico;
        private const string NomeClasse = "ClsXMLGestMappaturaTagFiltriCampiCategorie";        
        int? _CodCategoria;        
        int? _CodCampoCategoria;        
        string _TagXml;
        #region l'aggiunta dei dati
        public int? CodCategoria
        {
            get { return this._CodCategoria; }
            set { this._CodCategoria = value; }
        }
        public int? CodCampoCategoria
        {
            get { return this._CodCampoCategoria; }
            set { this._CodCampoCategoria = value; }
        }
        public String TagXml
        {
            get { return this._TagXml; }
            set { this._TagXml = value; }
        }
        #endregion
        public ClsXMLGestMappaturaTagFiltriCampiCategorie() { }
        public ClsXMLGestMappaturaTagFiltriCampiCategorie(Object sender)
            : base(sender)
        {
        }
        #region funzioni intermedie
        /// <summary>
        /// Copies the three columns of a mapping row. A null row is caught, logged and gives null.
        /// </summary>
        private static ClsXMLGestMappaturaTagFiltriCampiCategorie GetFromDB(Lanveren.Model.DB.XMLGest_MappaturaTagFiltri_CampiCategorie t)
        {
            try
            {
                ClsXMLGestMappaturaTagFiltriCampiCategorie c = new ClsXMLGestMappaturaTagFiltriCampiCategorie();
                c.CodCampoCategoria = t.CodCampoCategoria;
                c.CodCategoria = t.CodCategoria;
                c.TagXml = t.TagXml;
                return c;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetFromDB");
                return null;
            }
        }

        /// <summary>
        /// Builds a new database record from this object's three properties, the reverse of
        /// GetFromDB.
        /// </summary>
        private Lanveren.Model.DB.XMLGest_MappaturaTagFiltri_CampiCategorie ValorizzaRecordByDB()
        {
            try
            {
                Lanveren.Model.DB.XMLGest_MappaturaTagFiltri_CampiCategorie c = new Lanveren.Model.DB.XMLGest_MappaturaTagFiltri_CampiCategorie();
                c.CodCampoCategoria=this.CodCampoCategoria;
                c.CodCategoria=this.CodCategoria;
                c.TagXml=this.TagXml;
                return c;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
        #endregion
        #region funzioni di interazione DB
        /// <summary>
        /// Finds the mapping by category code and tag through GetByCodCat_tag. If no row is found,
        /// the result is an empty object whose properties are all null; if an exception is thrown,
        /// the result is null.
        /// </summary>
        public static ClsXMLGestMappaturaTagFiltriCampiCategorie GetCorpo(Object par_CodCategoria, Object par_TagXml)
        {
            try
            {
                ClsXMLGestMappaturaTagFiltriCampiCategorie t = new ClsXMLGestMappaturaTagFiltriCampiCategorie();
                Lanveren.Model.DB.XMLGest_MappaturaTagFiltri_CampiCategorie t1 = Lanveren.Model.DB.XMLGest_MappaturaTagFiltri_CampiCategorie.GetByCodCat_tag(par_CodCategoria, par_TagXml);
                if (t1 != null)
                {
                    t = GetFromDB(t1);
                }
                return t;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCorpo");
                return null;
            }
        }
        #endregion
    }
    /// <summary>
    /// List of tag mappings plus a paging total that is set separately from Count.
    /// </summary>
    [Serializable()]
    public class ClsXMLGestMappaturaTagFiltriCampiCategorie_Collection : List<ClsXMLGestMappaturaTagFiltriCampiCategorie>
    {
        int _totaleRighePerPaginazione;
        public ClsXMLGestMappaturaTagFiltriCampiCategorie_Collection()
        { }
        #region get/set di variabili da tenere in collection
        public int TotaleRighePerPaginazione
        {
            set { this._totaleRighePerPaginazione = value; }
            get { return this._totaleRighePerPaginazione; }
        }
        #endregion
    }
}
