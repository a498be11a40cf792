/*
 * ClsTabcena wraps one tabcena model record in nineteen typed properties and converts between the
 * two. GetDB copies a model record into a new ClsTabcena, ValorizzaRecordByDB builds a new model
 * record from the current instance, and GetByPk fetches a record by company code and numeric key,
 * then passes it through GetDB. On the way in, the model's nullable numeric columns become
 * non-nullable properties, so null becomes the type's default value; on the way out, those
 * defaults are written back as real values. ClsTabcena_Collection is a separate list type with a
 * paging count.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsTabcena : Cls_Base
    {
        
        /// <summary>
        /// Static, so a single value is shared by all ClsTabcena instances rather than held per
        /// object.
        /// </summary>
        public static object senderStatico;
        #region Variabili Private

        private const string NomeClasse = "ClsTabcena";
        private string _codditt;
        /// <summary>
        /// The numeric backing fields are non-nullable, so an instance cannot record that a column
        /// was empty; 0 means either a stored zero or a null column.
        /// </summary>
        private Int16 _tb_codcena;
        private string _tb_descena;
        private string _tb_nomresp;
        private string _tb_tipcena;
        private Int16 _tb_codsett;
        private string _tb_tipripa;
        private int _tb_contoripa;
        private string _tb_origripa;
        private string _tb_artfam;
        private int _tb_mastroripa;
        private Int16 _tb_coddivi;
        /// <summary>
        /// These three decimal quantities come from nullable model columns, so a null column
        /// arrives as 0m.
        /// </summary>
        private decimal _tb_nteste;
        private decimal _tb_nmq;
        private decimal _tb_naltro;
        private int _tb_codstab;
        private string _tb_coddica;
        private string _tb_coddicv;
        private Int16 _tb_codtcdc;

        #endregion
        #region Properties
        public string codditt
        {
            get
            {
                return _codditt;
            }

            set
            {
                _codditt = value;
            }
        }
        public Int16 tb_codcena
        {
            get
            {
                return _tb_codcena;
            }

            set
            {
                _tb_codcena = value;
            }
        }
        public string tb_descena
        {
            get
            {
                return _tb_descena;
            }

            set
            {
                _tb_descena = value;
            }
        }
        public string tb_nomresp
        {
            get
            {
                return _tb_nomresp;
            }

            set
            {
                _tb_nomresp = value;
            }
        }
        public string tb_tipcena
        {
            get
            {
                return _tb_tipcena;
            }

            set
            {
                _tb_tipcena = value;
            }
        }
        public Int16 tb_codsett
        {
            get
            {
                return _tb_codsett;
            }

            set
            {
                _tb_codsett = value;
            }
        }
        public string tb_tipripa
        {
            get
            {
                return _tb_tipripa;
            }

            set
            {
                _tb_tipripa = value;
            }
        }
        public int tb_contoripa
        {
            get
            {
                return _tb_contoripa;
            }

            set
            {
                _tb_contoripa = value;
            }
        }
        public string tb_origripa
        {
            get
            {
                return _tb_origripa;
            }

            set
            {
                _tb_origripa = value;
            }
        }
        public string tb_artfam
        {
            get
            {
                return _tb_artfam;
            }

            set
            {
                _tb_artfam = value;
            }
        }
        public int tb_mastroripa
        {
            get
            {
                return _tb_mastroripa;
            }

            set
            {
                _tb_mastroripa = value;
            }
        }
        public Int16 tb_coddivi
        {
            get
            {
                return _tb_coddivi;
            }

            set
            {
                _tb_coddivi = value;
            }
        }
        public decimal tb_nteste
        {
            get
            {
                return _tb_nteste;
            }

            set
            {
                _tb_nteste = value;
            }
        }
        public decimal tb_nmq
        {
            get
            {
                return _tb_nmq;
            }

            set
            {
                _tb_nmq = value;
            }
        }
        public decimal tb_naltro
        {
            get
            {
                return _tb_naltro;
            }

            set
            {
                _tb_naltro = value;
            }
        }
        public int tb_codstab
        {
            get
            {
                return _tb_codstab;
            }

            set
            {
                _tb_codstab = value;
            }
        }
        public string tb_coddica
        {
            get
            {
                return _tb_coddica;
            }

            set
            {
                _tb_coddica = value;
            }
        }
        public string tb_coddicv
        {
            get
            {
                return _tb_coddicv;
            }

            set
            {
                _tb_coddicv = value;
            }
        }
        public Int16 tb_codtcdc
        {
            get
            {
                return _tb_codtcdc;
            }

            set
            {
                _tb_codtcdc = value;
            }
        }
        #endregion
        #region Costruttori
        public ClsTabcena() { }

        public ClsTabcena(object sender)
            : base(sender)
        {

        }
        #endregion

        #region Metodi Static

        #region Gestione Entita tabcena generata da T4

        /// <summary>
        /// Each nullable column that is null maps to the default value of its property, so an empty
        /// numeric column does not lose the row.
        /// </summary>
        public static ClsTabcena GetDB(Model.DB.tabcena db)
        {
            try
            {
                ClsTabcena ris = new ClsTabcena();
                ris.codditt = db.codditt;
                // Example: a row with tb_codsett null and tb_nteste 2.5 gives tb_codsett 0 and
                // tb_nteste 2.5.
                ris.tb_codcena = db.tb_codcena.GetValueOrDefault();
                // String columns are copied as they are, so a null description stays null.
                ris.tb_descena = db.tb_descena;
                ris.tb_nomresp = db.tb_nomresp;
                ris.tb_tipcena = db.tb_tipcena;
                ris.tb_codsett = db.tb_codsett.GetValueOrDefault();
                ris.tb_tipripa = db.tb_tipripa;
                ris.tb_contoripa = db.tb_contoripa.GetValueOrDefault();
                ris.tb_origripa = db.tb_origripa;
                ris.tb_artfam = db.tb_artfam;
                ris.tb_mastroripa = db.tb_mastroripa.GetValueOrDefault();
                ris.tb_coddivi = db.tb_coddivi.GetValueOrDefault();
                ris.tb_nteste = db.tb_nteste.GetValueOrDefault();
                ris.tb_nmq = db.tb_nmq.GetValueOrDefault();
                ris.tb_naltro = db.tb_naltro.GetValueOrDefault();
                ris.tb_codstab = db.tb_codstab.GetValueOrDefault();
                ris.tb_coddica = db.tb_coddica;
                ris.tb_coddicv = db.tb_coddicv;
                ris.tb_codtcdc = db.tb_codtcdc.GetValueOrDefault();
                return ris;
            }
            catch (Exception ex)
            {
                // Any exception, including one caused by db itself being null, is logged with its
                // full text, and null is returned.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        public Model.DB.tabcena ValorizzaRecordByDB()
        {
            // Every property is written, so the new record has no null numeric columns; a
            // tb_codsett that was null when read through GetDB is written back as 0.
            try
            {
                // A fresh model object is created on each call; the record this instance was read
                // from is not touched.
                Model.DB.tabcena tabcena = new Model.DB.tabcena();
                tabcena.codditt = codditt;
                tabcena.tb_codcena = tb_codcena;
                tabcena.tb_descena = tb_descena;
                tabcena.tb_nomresp = tb_nomresp;
                tabcena.tb_tipcena = tb_tipcena;
                tabcena.tb_codsett = tb_codsett;
                tabcena.tb_tipripa = tb_tipripa;
                tabcena.tb_contoripa = tb_contoripa;
                tabcena.tb_origripa = tb_origripa;
                tabcena.tb_artfam = tb_artfam;
                tabcena.tb_mastroripa = tb_mastroripa;
                tabcena.tb_coddivi = tb_coddivi;
                tabcena.tb_nteste = tb_nteste;
                tabcena.tb_nmq = tb_nmq;
                tabcena.tb_naltro = tb_naltro;
                tabcena.tb_codstab = tb_codstab;
                tabcena.tb_coddica = tb_coddica;
                tabcena.tb_coddicv = tb_coddicv;
                tabcena.tb_codtcdc = tb_codtcdc;
                return tabcena;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }


        #endregion
        #endregion
        #region Application Methods
        #region Read Methods

        /// <summary>
        /// Ritorna la Class populata
        /// </summary>
        public ClsTabcena GetByPk( string _codditt,  Int16 tb_codcena, string idDb)
        {
            try
            {
                // The key parts are boxed to object for the model lookup, which also takes idDb as
                // the database id. If the lookup returns null, GetDB's first access to db throws
                // inside GetDB's own try, so the caller gets null and a logged error rather than
                // an exception.
                return  ClsTabcena.GetDB(tabcena.GetByPk((object)_codditt, (object)tb_codcena, idDb));
            }
            catch (Exception)
            {
                // Exceptions from the model lookup itself reach the caller unchanged; only errors
                // inside GetDB are turned into null.
                throw;
            }
        }

       

        #endregion
        #endregion
    }

    #region Collection
    /// <summary>
    /// Collection di ClsTabcena
    /// </summary>
    [Serializable()]
    public class ClsTabcena_Collection : List<ClsTabcena>
    {
        #region Variabili Private
        private int _totaleRighePerPaginazione;
        #endregion
        #region Properties

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
        #region Costruttori
        public ClsTabcena_Collection() { }
        #endregion
    }

    #endregion
}
