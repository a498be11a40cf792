// Stands in for VELTADEX_FenberiaWrapper.Fenberia: the deposit of documents with the Fenberia conservator
// (a numbered job, ID_Lavorazione) and the reading of its state and receipt (RdV) as the service's JSON,
// over the local archive folder of ConservatoreArchivio.
using System;
using System.Collections.Generic;
using System.IO;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Newtonsoft.Json;
using VELTADEX_ConservatoreLocale;

namespace VELTADEX_FenberiaWrapper
{
    public class Fenberia
    {
        private const string CONSERVATORE = "Fenberia";

        public bool Fenberia_InvioDocumenti(List<Documento> ltRet, TestaTipoDocumento tipoDocAssociatoLotto, bool soloPdVZip, string pathFileZip,
            string codDittImpInformatica, string codLotto, out int numDocElaborati, out string errore, out int ID_Lavorazione)
        {
            numDocElaborati = 0;
            errore = "";
            ID_Lavorazione = 0;
            try
            {
                string dir = ConservatoreArchivio.Cartella(CONSERVATORE);
                ID_Lavorazione = Directory.GetFiles(dir, "*.rdv.xml").Length + 1;
                string pathZip;
                numDocElaborati = ConservatoreArchivio.Versa(CONSERVATORE, ID_Lavorazione.ToString(), ltRet, tipoDocAssociatoLotto == null ? "" : tipoDocAssociatoLotto.Descrizione, out pathZip, out errore);
                if (soloPdVZip && !string.IsNullOrEmpty(pathFileZip))
                    File.Copy(pathZip, pathFileZip, true);
                return errore == "";
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }

        public bool Fenberia_GetStatoPdV(int ID_Lavorazione, string codiceDittaImpInformatica, out string risposta)
        {
            risposta = Risposta(ID_Lavorazione, false);
            return true;
        }

        public bool Fenberia_GetRdV(int ID_Lavorazione, string codiceDittaImpInformatica, out string risposta)
        {
            risposta = Risposta(ID_Lavorazione, true);
            return true;
        }

        /// <summary>The service's reply: Servizio (Esito, Dettaglio) and Risultato (ID_Lavorazione, EsitoStato, Stato, RdV).</summary>
        private static string Risposta(int idLavorazione, bool conRdV)
        {
            string rapporto = ConservatoreArchivio.Rapporto(CONSERVATORE, idLavorazione.ToString());
            if (rapporto == null)
                return JsonConvert.SerializeObject(new
                {
                    Servizio = new { Esito = "KO", Dettaglio = "Lavorazione " + idLavorazione + " non trovata" },
                    Risultato = new { ID_Lavorazione = idLavorazione, EsitoStato = "KO", Stato = "NON_TROVATA", RdV = (string)null }
                });
            bool errori = ConservatoreArchivio.RapportoHaErrori(rapporto);
            return JsonConvert.SerializeObject(new
            {
                Servizio = new { Esito = "OK", Dettaglio = "" },
                Risultato = new { ID_Lavorazione = idLavorazione, EsitoStato = errori ? "KO" : "OK", Stato = errori ? "RIFIUTATO" : "CONSERVATO", RdV = conRdV ? rapporto : null }
            });
        }
    }
}
