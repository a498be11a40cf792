/*
 * Exposes rows of AS_ZalveNix_TipiDocumento as business objects that hold a code, a description
 * and an XML tag value. Both loaders fetch data-layer records, convert each one with GetByDB and
 * collect them in a list. Any exception while loading or converting is logged through
 * ClsException.GestException and turns the result into null, so callers never receive a partly
 * filled list.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Business object for a document type used in building the digital fingerprint, read from
    /// AS_ZalveNix_TipiDocumento.
    /// </summary>
    public class ClsASZalveNixTipiDocumento : Cls_Base
    {
        private const string NomeClasse = "ClsASZalveNixTipiDocumento";

        public static System.Object senderStatico;
        private System.Nullable<short> _codice;
        private string _descrizione;
        private string _valoreTagXml;

        public ClsASZalveNixTipiDocumento() { }
        public ClsASZalveNixTipiDocumento(object senderPerGestore): base(senderPerGestore) { }

        public System.Nullable<short> Codice
        {
            set { _codice = value; }

            get { return _codice; }

        }
        public string Descrizione
        {
            set { _descrizione = value; }

            get { return _descrizione; }

        }

        public string ValoreTagXml
        {
            set { _valoreTagXml = value; }

            get { return _valoreTagXml; }

        }

        /// <summary>
        /// GetByDB does not set this, so it stays 0 until a caller assigns a count.
        /// </summary>
        public int NumDocAssociati { get; set; }

        /// <summary>
        /// This is an instance method although it uses no instance state, so callers need an object
        /// to reach it. Any failure, including a null list from the data layer, ends in the catch
        /// and gives null.
        /// </summary>
        public ClsASZalveNixTipiDocumento_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.AS_ZalveNix_TipiDocumento_Collection Coll;
                Coll = Lanveren.Model.DB.AS_ZalveNix_TipiDocumento.GetAllCollection();

                ClsASZalveNixTipiDocumento_Collection TmpCollection = new ClsASZalveNixTipiDocumento_Collection();
                foreach (Lanveren.Model.DB.AS_ZalveNix_TipiDocumento BOTableElement in Coll)
                {
                    TmpCollection.Add(GetByDB(BOTableElement));
                }

                return TmpCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Writes the backing fields directly instead of going through the properties. It has no
        /// try/catch, so a null record throws into the calling loader's catch.
        /// </summary>
        private static ClsASZalveNixTipiDocumento GetByDB(Lanveren.Model.DB.AS_ZalveNix_TipiDocumento obj_db)
        {
            return new ClsASZalveNixTipiDocumento()
            {
                _codice = obj_db.Codice,
                _descrizione = obj_db.Descrizione,
                _valoreTagXml = obj_db.ValoreTagXml
                
            };
           
        }

        /// <summary>
        /// Funzione per recuperare tutti i record dei tipi documenti impronta informatica che possono essere associati
        /// ad un lotto o categoria in definizione. 
        /// </summary>
        /// <param name="annoFiscale">Anno fiscale</param>
        /// <param name="codiceDitta">Codice ditta</param>
        /// <param name="codAnagrafeDittaImprInf">Codice anagrafe ditta impronta informatica</param>
        /// <returns>Lista di tipologie di documenti</returns>

        public static ClsASZalveNixTipiDocumento_Collection GetListaTipiDocZalveNixPerGenerazZalveNixormatica
            (int annoFiscale,
            string codiceDitta,
            string codAnagrafeDittaImprInf)
        {
            try{
                Lanveren.Model.DB.AS_ZalveNix_TipiDocumento_Collection Coll =
                    Lanveren.Model.DB.AS_ZalveNix_TipiDocumento.GetListaTipiDocZalveNixPerGenerazZalveNixormatica(
                        annoFiscale, 
                        codiceDitta,
                        codAnagrafeDittaImprInf);

                ClsASZalveNixTipiDocumento_Collection TmpCollection = new ClsASZalveNixTipiDocumento_Collection();

                // A null list from the data layer is treated as no rows, giving an empty
                // collection rather than null; null is returned only after a logged exception.
                if (Coll != null)
                {
                    foreach (Lanveren.Model.DB.AS_ZalveNix_TipiDocumento BOTableElement in Coll)
                    {
                        TmpCollection.Add(GetByDB(BOTableElement));
                    }
                }

                return TmpCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaTipiDocZalveNixPerGenerazZalveNixormatica");
                return null;
            }
        }
    }

    /// <summary>
    /// A list of document types that also carries a paging total kept apart from Count; neither
    /// loader sets it, so it stays 0.
    /// </summary>
    [Serializable()]
    public class ClsASZalveNixTipiDocumento_Collection : System.Collections.Generic.List<ClsASZalveNixTipiDocumento>
    {
        private int _totaleRighePerPaginazione;

        public ClsASZalveNixTipiDocumento_Collection() { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        
    }
}
