using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Accesso alle funzioni CRM del plug-in per il gestionale (classe SytaVan.CLEHHCRAR, parte 027).
    /// Il plug-in usa questa libreria, quindi non può esserne un riferimento: la sua classe si cerca
    /// tra gli assembly caricati dal gestionale e la chiamata le viene passata così com'è. Senza il
    /// plug-in caricato non si compongono chiavi e il risultato è false.
    /// </summary>
    public static class CLEHHCRAR
    {
        private const string NOME_CLASSE = "SytaVan.CLEHHCRAR";

        public static bool CRM_Offerte_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string tipork, int anno, string serie,
                                  int numero, int versione, int codLead, int contoCliForn, DataTable dtDistinctArticoli,
                                  bool bQualsiasiRevisione, bool bForzaViewDocLead, bool bForzaViewDocCliente, bool bForzaViewDocArticoli,
                                  ref List<ClsInfoSalvataggio> listaInformazioniSalvataggio)
        {
            Type tipo = AppDomain.CurrentDomain.GetAssemblies()
                .Select(a => a.GetType(NOME_CLASSE, false))
                .FirstOrDefault(t => t != null);
            MethodInfo metodo = tipo?.GetMethod("CRM_Offerte_CreazioneChiaviSalvataggio", BindingFlags.Public | BindingFlags.Static);
            if (metodo == null)
            {
                ClsException.AddErrore("Funzione CRM del gestionale non disponibile: plug-in " + NOME_CLASSE + " non caricato.");
                return false;
            }
            object[] argomenti = { codAzienda, codditt, tipork, anno, serie, numero, versione, codLead, contoCliForn, dtDistinctArticoli,
                                   bQualsiasiRevisione, bForzaViewDocLead, bForzaViewDocCliente, bForzaViewDocArticoli, listaInformazioniSalvataggio };
            bool esito = (bool)metodo.Invoke(null, argomenti);
            listaInformazioniSalvataggio = (List<ClsInfoSalvataggio>)argomenti[14];
            return esito;
        }
    }
}
