/*
 * Business object for metadata definitions, mirroring a data-layer Metadato record with a name, a
 * description, a type, a length and a flag stored as text. Reads fetch Metadato records and
 * convert each one through the static mapper GetMetadatoGestitiByDB, which turns the stored flag
 * into a bool. Writes build a new Metadato from the current instance with
 * ValorizzaRecordMetadatoByDB and call its Insert, Update or Delete. GetByPK and the mapper are
 * static, so a single lookup needs no instance, while GetLengthPerson passes through to the data
 * layer and IsUtilizzato asks ClsTabellaBase for entries tied to the name. Errors are caught,
 * reported to ClsException.GestException and turned into null, 0 or false.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsMetadato:Cls_Base
    {
        private const string NomeClasse = "ClsMetadato";

        #region Properties

        private string nome;

        public string Nome
        {
            get { return nome; }
            set { nome = value; }
        }

        private string descrizione;

        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

        private string tipo;

        public string Tipo
        {
            get { return tipo; }
            set { tipo = value; }
        }

        /// <summary>
        /// Nullable, so a record with no length keeps null through both mappers.
        /// </summary>
        private Nullable<int> lunghezza;

        public Nullable<int> Lunghezza
        {
            get { return lunghezza; }
            set { lunghezza = value; }
        }

        /// <summary>
        /// Held as a bool here while the database record holds it as a string. The conversion
        /// happens only in the two mappers.
        /// </summary>
        private bool _fInDocumentiVisione;
        public bool fInDocumentiVisione
        {
            get { return _fInDocumentiVisione; }
            set { _fInDocumentiVisione = value; }
        }

        #endregion

        /// <summary>
        /// Result list of GetAllCollection. The paging total is only a stored value and this class
        /// does not fill it in.
        /// </summary>
        [Serializable()]
        public class Metadato_Collection 
            : List<ClsMetadato>
       
        {
             private int _totaleRighePerPaginazione;
            public Metadato_Collection()
            {
            }

            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
            
        }

        #region Costruttori
        /// <summary>
        /// Costruttore
        /// </summary>
        public ClsMetadato()
        {
        }


        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="sender">stringa identificativa da chi viene instanziata la classe
        /// </param>
        public ClsMetadato(object sender)
            : base(sender)
        {
        }
        #endregion

        /// <summary>
        ///  Restituisce la collection dei metadati
        /// </summary>
        /// <returns>Metadato_Collection</returns>
        public Metadato_Collection GetAllCollection()
        {
            const string NomeMetodo = "GetAllCollection";
            try
            {
                // Passes "Descrizione" as the ordering argument to the data layer, and the loop
                // below adds the records in the order they come back.
                Lanveren.Model.DB.Metadato_Collection col = Metadato.GetAllCollection_Ord("Descrizione");

                Metadato_Collection retColl = new Metadato_Collection();

                foreach (Metadato item in col)
                {
                    // A row whose conversion fails becomes a null entry rather than stopping the
                    // loop, because the mapper catches its own errors.
                    retColl.Add(GetMetadatoGestitiByDB(item));
                }
                return retColl;
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return null;
            }

        }

        /// <summary>
        /// Restituisce un metdato partendo dal nome
        /// </summary>
        /// <param name="nome">Nme del metadato</param>
        /// <returns>ClsMetadato</returns>
        public static ClsMetadato GetByPK(object nome)
        {
            const string NomeMetodo = "GetByPK";
            try
            {
                // Static, so it can be called without an instance. A null from the data layer
                // means no row for that name and is returned as null.
                Metadato metadato = Metadato.GetByPk(nome);
                if (metadato != null)
                {
                    return GetMetadatoGestitiByDB(metadato);
                }
                return null;

            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return null;
            }

        }

        /// <summary>
        /// Inserisce il record su database
        /// </summary>
        /// <returns>Int</returns>
        public int Insert()
        {
            const string NomeMetodo = "Insert";
            try
            {
                // The record reflects the properties at call time, with the flag rewritten as "S"
                // or "N". 0 is returned if anything throws.
                Metadato metadato = ValorizzaRecordMetadatoByDB();
                return metadato.Insert();
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return 0;
            }

        }

        /// <summary>
        /// Aggiorna il record su database
        /// </summary>
        /// <returns>Int</returns>
        public int Update()
        {
            const string NomeMetodo = "Update";
            try
            {
                // Same build as Insert, followed by Update on the data-layer record.
                Metadato metadato = ValorizzaRecordMetadatoByDB();
                return metadato.Update();
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return 0;
            }

        }

        /// <summary>
        /// cancella il record su database
        /// </summary>
        /// <returns>Int</returns>
        public int Delete()
        {
            const string NomeMetodo = "Delete";
            try
            {
                // Delete is given the full record built from the current properties, not just
                // Nome.
                Metadato metadato = ValorizzaRecordMetadatoByDB();
                return metadato.Delete();
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return 0;
            }

        }

        /// <summary>
        /// Restituisce la classe con i valori presenti su db
        /// </summary>
        /// <param name="tipiMetadatoDB"></param>
        /// <returns></returns>
        private static ClsMetadato GetMetadatoGestitiByDB(Metadato tipiMetadatoDB)
        {
            const string NomeMetodo = "GetMetadatoGestitiByDB";
            try
            {
                // New instance with no sender. This mapper is static and is shared by GetByPK and
                // GetAllCollection.
                ClsMetadato clsMetadato = new ClsMetadato();
                clsMetadato.Nome = tipiMetadatoDB.Nome;
                clsMetadato.Descrizione = tipiMetadatoDB.Descrizione;
               
                clsMetadato.Tipo = tipiMetadatoDB.Tipo;
                clsMetadato.Lunghezza = tipiMetadatoDB.Lunghezza;
                
                // Only the exact string "S" gives true; "N", a lowercase "s", null and any other
                // value give false. So a stored "X" that is read and saved back becomes "N".
                clsMetadato.fInDocumentiVisione = tipiMetadatoDB.fInDocumentiVisione == "S" ? true : false;
                return clsMetadato;
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return null;
            }

        }

        /// <summary>
        /// Restituisce l'oggetto DB valorizzato
        /// </summary>
        /// <returns></returns>
        private Metadato ValorizzaRecordMetadatoByDB()
        {

            const string NomeMetodo = "ValorizzaRecordMetadatoByDB";
            try
            {
                Metadato tipiMetadato = new Metadato();
                tipiMetadato.Descrizione = Descrizione;
                tipiMetadato.Tipo = Tipo;
               
                tipiMetadato.Nome = Nome;
                tipiMetadato.Lunghezza = Lunghezza;
                // Reverse of the read mapping: true is written as "S" and false as "N", so after a
                // save the stored value is always one of those two.
                tipiMetadato.fInDocumentiVisione = fInDocumentiVisione ? "S" : "N";
                
               

                return tipiMetadato;
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return null;
            }
        }

        /// <summary>
        /// Restituisce la lunghezza della colonna idPerson
        /// </summary>
        /// <param name="campo"></param>
        /// <returns></returns>
        public int GetLengthPerson(string campo)
        {
            const string NomeMetodo = "GetLengthPerson";
            try
            {
                // Pure pass-through to the data layer with the given field name. 0 is also what a
                // caught failure returns.
                return Metadato.GetLengthPerson(campo);
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return 0;
            }

        }

        /// <summary>
        /// Stabilisce se esistono dei tipi documento associati al metadato
        /// </summary>
        /// <param name="metadato"></param>
        /// <returns></returns>
        public Boolean IsUtilizzato(ClsMetadato metadato)
        {
            const string NomeMetodo = "IsUtilizzato";
            try
            {
                // Count() here is the LINQ extension method, and any entry for this Nome means the
                // metadato is in use. A null metadato or a failing lookup ends in the catch and
                // yields false, the same answer as not in use.
                if (ClsTabellaBase.GetCollectionMetadato(metadato.Nome).Count() > 0)
                {
                    return true;
                }
                return false;
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return false;
            }
        }

    }
}
