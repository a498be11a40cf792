/*
 * Aligns base tables with the management system in bulk. Each requested code is loaded through
 * ClsTabellaBase and realigned, and every failure adds one line to Errore. A null or empty list
 * means every visible base table. Tables are handled one at a time, so a failure neither stops the
 * loop nor undoes tables already aligned.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;
using Utility = Lanveren.BusinessObject.Utilities.Utility;


namespace Lanveren.BusinessObject.GestoreFramework
{
   public static class ClsAlimentaTabelleBaseMassiva
   {


      public const string C_NomeFileLog = "Log Elaborazione Archiviazione Tabella di base.log";

      public static bool AlimentaMassiva(List<int> elencoTabelleBase, out string Errore)
      {
         Errore = "";

         try
         {
            // Null and empty lists are treated alike: both fall back to the visible table headers
            // ordered by Descrizione, keeping only their codes.
            if (elencoTabelleBase == null || elencoTabelleBase.Count == 0)
            {
               TestaTabellaBase_Collection lista = ClsTabellaBase.GetTestateTabellaBaseVisibilityOrderBy(true, "Descrizione");
               if (lista != null && lista.Count > 0)
                  elencoTabelleBase = lista.Select(x => x.Codice.Value).ToList();
            }

            // If the list is still empty after the fallback, no visible headers exist, and that is
            // reported as a failure.
            if (elencoTabelleBase == null || elencoTabelleBase.Count == 0)
            {
               Errore = "Tabelle di base non trovate";
               return false;
            }


            bool bErrTabella = false;
            foreach (var item in elencoTabelleBase)
            {
               var BLTabBase = new ClsTabellaBase(null);

               string err = "";
               // A code that cannot be loaded is skipped without touching Errore or the failure
               // flag.
               if (BLTabBase.ValorizzaClasseTabellaByCodice(item) == true)
               {
                  if (BLTabBase.AllineaGestionale(String.Empty, true, out err) == false)
                  {
                     // For example, a table described Clienti with code 7 adds a new line "
                     // Tabella Clienti ( 7 ) " followed by the text from AllineaGestionale.
                     Errore += Environment.NewLine + " Tabella " + BLTabBase.TestataTB.Descrizione + " ( " + BLTabBase.TestataTB.Codice.ToString() + " ) " + err;

                     bErrTabella = true;
                  }
               }

            }

            if (bErrTabella)
               return false;
            else
               return true;
         }
         catch (Exception ex)
         {

            // This replaces Errore rather than appending to it, so lines gathered for earlier
            // tables are lost when an exception escapes.
            Errore = ex.Message;
            return false;
         }
      }

   }
}
