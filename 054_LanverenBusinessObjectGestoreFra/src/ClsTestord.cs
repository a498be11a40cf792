/*
 * Checks the management database for documents identified by barcode data and reads single keys
 * from them: order headers by type, year, series and number, serial-number records and contracts.
 * Every method first requires ClsFramework.AziendaBusiness to be non-empty and passes that shared
 * static value to the data layer, so the caller must set the business company beforehand. Each
 * returns true on success, or false with a message in msgErrore. Out values start at a sentinel
 * (-1, or 0 for the destination) and keep it whenever the method fails.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
namespace Lanveren.BusinessObject.GestoreFramework
{
   public class ClsTestord : Cls_Base
   {
      #region Private Fields
      private const string NomeClasse = "ClsTestord";
      #endregion Private Fields

      #region Constructors
      public ClsTestord() : base() { }

      public ClsTestord(object sender) : base(sender) { }
      #endregion Constructors

      #region Public Methods

         #region Ordini


      /// <summary>
      /// Only tests that the order header exists; the loaded entity is thrown away. The lookup uses
      /// the codditt argument, while the error message names ClsFramework.CodiceDitta, so the two
      /// can differ.
      /// </summary>
      public bool Ordini_ChekEsistenza(string codditt, string tipork, int anno, string serie, int numero,
          ref string msgErrore)
      {
          msgErrore = string.Empty;

          string aziendaBusiness = ClsFramework.AziendaBusiness;
          if (aziendaBusiness == string.Empty)
          {
              msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
              return false;
          }
          Lanveren.Model.DB.testord entity =
              Lanveren.Model.DB.testord.GetByPk(codditt, tipork, anno, serie, numero, ClsFramework.AziendaBusiness);
          if (entity == null)
          {
              msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
              return false;
          }
          return true;
      }



      /// <summary>
      /// Looks up by company, article and serial code and reads only the first returned row; any
      /// further rows are ignored.
      /// </summary>
      public bool GetByPK_FOR_CS_Matricole(string codditt, string codart, string codmat, out int conto,
          ref string msgErrore)
      {
          msgErrore = string.Empty;
          conto = -1;

          string aziendaBusiness = ClsFramework.AziendaBusiness;
          if (aziendaBusiness == string.Empty)
          {
              msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
              return false;
          }
          DataTable dtbl =
              Lanveren.Model.DB.testord.GetByPK_FOR_CS_Matricole(codditt, codart, codmat, ClsFramework.AziendaBusiness);
          if (dtbl == null || dtbl.Rows.Count == 0)
          {
              msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
              return false;
          }
          // Both null and DBNull count as not found, so true means conto was really set. The value
          // goes through ToString before Convert.ToInt32, so the stored number must print as a
          // plain integer for the parse to succeed.
          if (dtbl.Rows[0]["rl_conto"] != null && dtbl.Rows[0]["rl_conto"] != DBNull.Value)
              conto = Convert.ToInt32(dtbl.Rows[0]["rl_conto"].ToString());
          else
          {
              msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
              return false;
          }
          return true;
      }


      /// <summary>
      /// Reads account and job from the first contract row found by company and number.
      /// </summary>
      public bool CS_Contratti_ClienteFornitoreCommessa(string codditt, int numero, out int conto, out int commessa,
          ref string msgErrore)
      {
          msgErrore = string.Empty;
          conto = -1;
          commessa = -1;

          string aziendaBusiness = ClsFramework.AziendaBusiness;
          if (aziendaBusiness == string.Empty)
          {
              msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
              return false;
          }
          DataTable dtbl =
              Lanveren.Model.DB.testord.GetByPK_FOR_CS_Contratti(codditt, numero, ClsFramework.AziendaBusiness);
          if (dtbl == null || dtbl.Rows.Count == 0)
          {
              msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
              return false;
          }
          // Conto is assigned before the job column is checked. A false result can therefore leave
          // conto holding a real account while commessa stays -1.
          if (dtbl.Rows[0]["nnc_conto"] != null && dtbl.Rows[0]["nnc_conto"] != DBNull.Value)
              conto = Convert.ToInt32(dtbl.Rows[0]["nnc_conto"].ToString());
          else
          {
              msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
              return false;
          }
          if (dtbl.Rows[0]["nnc_commeca"] != null && dtbl.Rows[0]["nnc_commeca"] != DBNull.Value)
              commessa = Convert.ToInt32(dtbl.Rows[0]["nnc_commeca"].ToString());
          else
          {
              msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
              return false;
          }
          return true;
      }

      /// <summary>
      /// Returns the td_conto of the order header. A header with a null account gets a not-found
      /// message just like a missing header, so the text alone cannot tell the two cases apart.
      /// </summary>
      public bool Ordini_ClienteFornitore(string codditt, string tipork, int anno, string serie, int numero,
          out int conto, ref string msgErrore)
      {
          msgErrore = string.Empty;
          conto = -1;

          string aziendaBusiness = ClsFramework.AziendaBusiness;
          if (aziendaBusiness == string.Empty)
          {
              msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
              return false;
          }
          Lanveren.Model.DB.testord entity = Lanveren.Model.DB.testord.GetByPk(codditt, tipork, anno, serie, numero, ClsFramework.AziendaBusiness);
          if (entity == null)
          {
              msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
              return false;
          }

          // The nullable account is cast only after this check, so the cast cannot see null.
          if (entity.td_conto != null)
          {
              conto = (int)entity.td_conto;
              return true;
          }
          else
          {
              msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
              return false;
          }
      }

      public bool Ordini_Destinazione(string codditt, string tipork, int anno, string serie, int numero,
          out int codDest, ref string msgErrore)
      {
          msgErrore = string.Empty;
          codDest = 0;

          string aziendaBusiness = ClsFramework.AziendaBusiness;
          if (aziendaBusiness == string.Empty)
          {
              msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
              return false;
          }
          Lanveren.Model.DB.testord entity = Lanveren.Model.DB.testord.GetByPk(codditt, tipork, anno, serie, numero, ClsFramework.AziendaBusiness);
          if (entity == null)
          {
              msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
              return false;
          }

          // Unlike the other lookups, a missing destination is not an error: codDest stays 0 and
          // true is returned, so callers must read 0 as no destination.
          if (entity.td_coddest != null)
             codDest = (int)entity.td_coddest;

          return true;
      }

      #endregion Ordini

      #endregion Public Methods

        /// <summary>
        /// This class is nested inside ClsTestord, so outside code names it
        /// ClsTestord.ClsTestord_Collection.
        /// </summary>
        [Serializable]
      public class ClsTestord_Collection : List<ClsTestord>
      {
         #region Fields (1) 

         /// <summary>
         /// Stored separately from Count and never updated by the list itself.
         /// </summary>
         private int _totaleRighePerPaginazione;

         #endregion Fields 

         #region Constructors (1) 

         public ClsTestord_Collection() : base() { }


         #endregion Constructors 
         #region Properties (1) 

         public int TotaleRighePerPaginazione
         {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
         }

         #endregion Properties 

      }

   }
}
