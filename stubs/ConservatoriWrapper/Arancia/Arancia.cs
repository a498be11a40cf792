// Stands in for VELTADEX_AranciaWrapper.Arancia: the deposit of documents with the Arancia conservator and
// the reading of the deposit outcome, over the local archive folder of ConservatoreArchivio.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using VELTADEX_ConservatoreLocale;

namespace VELTADEX_AranciaWrapper
{
    public class Arancia
    {
        private const string CONSERVATORE = "Arancia";

        public bool Arancia_InvioDocumentiZP(List<Documento> lstDocumentiLotto, TestaTipoDocumento tipoDocumentoAssociato, bool esportaPdvToZip, string pathNewFile,
            short annoImposta, string codiceAnagraficaDitta, string codDescrittivo, out int inumDocInviate, out string errore, out string reportFileName)
        {
            inumDocInviate = 0;
            errore = "";
            reportFileName = "";
            try
            {
                string idPacchetto = (codDescrittivo ?? "PdV") + "_" + annoImposta + "_" + codiceAnagraficaDitta + "_" + DateTime.Now.ToString("yyyyMMddHHmmssfff");
                string pathZip;
                inumDocInviate = ConservatoreArchivio.Versa(CONSERVATORE, idPacchetto, lstDocumentiLotto, tipoDocumentoAssociato == null ? "" : Convert.ToString(tipoDocumentoAssociato.Descrizione), out pathZip, out errore);
                if (esportaPdvToZip && !string.IsNullOrEmpty(pathNewFile))
                    File.Copy(pathZip, pathNewFile, true);
                reportFileName = idPacchetto;
                return errore == "";
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }

        public bool Arancia_InvioDocumenti(List<Documento> lstDocumentiLotto, TestaTipoDocumento tipoDocumentoAssociato, short annoImposta, string codiceAnagraficaDitta,
            string codDescrittivo, out int inumDocInviate, out string errore, out string reportFileName)
        {
            return Arancia_InvioDocumentiZP(lstDocumentiLotto, tipoDocumentoAssociato, false, null, annoImposta, codiceAnagraficaDitta, codDescrittivo, out inumDocInviate, out errore, out reportFileName);
        }

        public RootobjectWrapperArancia Arancia_GetStatoPdV(string nomeRapportoVersamento, string codiceDittaImpInformatica)
        {
            return Esito(nomeRapportoVersamento);
        }

        public RootobjectWrapperArancia Arancia_GetRdV(string nomePacchettoVersamento, string codiceDittaImpInformatica, string codDescrittivo)
        {
            return Esito(nomePacchettoVersamento);
        }

        /// <summary>The report text, sent base64-encoded by the service, as plain text.</summary>
        public string GetContentFileFromBase64(string fileRapportoVersamento)
        {
            return Encoding.UTF8.GetString(Convert.FromBase64String(fileRapportoVersamento));
        }

        public bool GetContentRdvHasErrore(string rdv)
        {
            return ConservatoreArchivio.RapportoHaErrori(rdv);
        }

        private static RootobjectWrapperArancia Esito(string idPacchetto)
        {
            string rapporto = ConservatoreArchivio.Rapporto(CONSERVATORE, idPacchetto);
            if (rapporto == null)
                return new RootobjectWrapperArancia { status = "error", message = "Pacchetto di versamento non trovato: " + idPacchetto };
            return new RootobjectWrapperArancia
            {
                status = "success",
                message = "",
                data = new DataWrapperArancia
                {
                    reportFilename = idPacchetto + ".rdv.xml",
                    reportFileData = Convert.ToBase64String(Encoding.UTF8.GetBytes(rapporto)),
                    archiveUid = idPacchetto,
                    archived = !ConservatoreArchivio.RapportoHaErrori(rapporto)
                }
            };
        }
    }
}
