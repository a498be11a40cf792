using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility=Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model;
using Lanveren.Model.DB;
using System.Data;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Definisce l'oggetto ClsProtocolloTipo come classe generata dal tool Gen
    /// </summary>
	public class ClsProtocolloTipo : Cls_Base
	{
		#region Const
		/// <summary>
		/// Name of this class, kept as a constant like the other business classes.
		/// </summary>
		private const string NomeClasse = "ClsProtocolloTipo";
		#endregion

		#region Variabili membro
		private string _Tipo;
		private string _Descrizione;
			#endregion

		#region Proprietà

		#region Proprietà pubbliche tipizzate
		/// <summary>
		/// Ritorna o imposta il valore di Tipo
		/// </summary>
		public string Tipo
		{
			get{ return _Tipo; }
			set{ _Tipo = value;}
		}
		
		/// <summary>
		/// Ritorna o imposta il valore di Descrizione
		/// </summary>
		public string Descrizione
		{
			get{ return _Descrizione; }
			set{ _Descrizione = value;}
		}
			#endregion
			#endregion

		#region Costruttori

		/// <summary>
        /// Costruttore di base senza parametri
        /// </summary>
		public ClsProtocolloTipo() : base()
		{ }
		
		/// <summary>
        /// Costruttore con valore del chiamante
        /// </summary>
        /// <param name="senderPerGestore">Il nome che assumerà questo sender per la classe di GestoreErrori</param>		
        public ClsProtocolloTipo(object senderPerGestore) : base(senderPerGestore)
		{ }
        #endregion

        #region Funzioni private
        /// <summary>
        /// Funzione che ritorna un oggetto di tipo ProtocolloTipo valorizzato coi campi della classe
        /// </summary>
        private ProtocolloTipo ValorizzaRecord()
        {
            ProtocolloTipo objDb= new ProtocolloTipo();
			objDb.Tipo = this.Tipo;
            objDb.Descrizione = this.Descrizione;

            return objDb;
        }
        /// <summary>
        /// Funzione che ritorna i campi della classe ClsProtocolloTipo sotto forma di classe di business valorizzandoli dai campi di un oggetto classe DB
        /// </summary>
        private static ClsProtocolloTipo ValorizzaClasseByDB(ProtocolloTipo objDb)
        {
            ClsProtocolloTipo objBusiness = new ClsProtocolloTipo();
			objBusiness.Tipo = objDb.Tipo;
            objBusiness.Descrizione = objDb.Descrizione;

            return objBusiness;
        }

        #endregion
        #region Metodi di Istanza

        
        #region Metodi di lettura
        /// <summary>
        /// Carica in base alla chiave primaria ClsProtocolloTipo
        /// </summary>
        public static ClsProtocolloTipo GetByPk(string Tipoprot)
		{
			try
			{
                ProtocolloTipo db = ProtocolloTipo.GetByPk(Tipoprot);
                if (db != null)
                   return ValorizzaClasseByDB(db);
                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,"GetByPk");
                return null;
            }
		}
		

        
        ///<summary>
        /// Carica ClsProtocolloTipo
        /// </summary>
        public static ClsProtocolloTipo_Collection GetAllCollection()
		{
			try
			{
                ProtocolloTipo_Collection db = ProtocolloTipo.GetAllCollection();
                ClsProtocolloTipo_Collection coll = new ClsProtocolloTipo_Collection();
                if (db != null)
                    foreach (ProtocolloTipo item in db)
                        coll.Add(ValorizzaClasseByDB(item));
                return coll;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,"GetAllCollection");
                return null;
            }
		}
        #endregion
        #endregion

        /// <summary>
        /// Carica ClsProtocolloTipo
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            try
            {
                DataTable dt= ProtocolloTipo.GetAllDatatable();
                // The column is removed only when rows exist; an empty table keeps Descrizione, so
                // callers cannot count on the column's absence.
                if (dt != null &&dt.Rows.Count>0)
                {
                    dt.Columns.Remove("Descrizione");
                }
                return dt;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,"GetAllDatatable");
                return null;
            }
        }

    }

    /// <summary>
    /// List of registry types; the page total is filled in only by paged queries.
    /// </summary>
    [Serializable()]
    public class ClsProtocolloTipo_Collection : List<ClsProtocolloTipo>
	{
        private int _totaleRighePerPaginazione;
        public ClsProtocolloTipo_Collection() { }
        //nei casi in cui la query che deve fornire la collection supporta la funzionalità di paginazione
        //e cioè usiamo quando si deve composte a mano (attraverso StoreProcedure) e non con gli oggest di 
        //parsing del modello contenitore, allora la proprietà TotaleRighePerPaginazione ci deve sempre
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }
}
