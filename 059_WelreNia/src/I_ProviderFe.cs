using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace WelreNia
{
    /// <summary>
    /// The e-invoice provider classes (clsArchiva, clsE_Glue). clsProvider_FE_Attive and
    /// clsProvider_FE_Passive invoke these members by name on this interface, passing the arguments
    /// in this order and reading ref/out values back by position.
    /// </summary>
    public interface I_ProviderFe
    {
        bool Provider_InvioFatture(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref int numeroFattureInviate, ref string err);

        bool Provider_LetturaStato(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref string err);

        bool Provider_ScaricoFatturePassive(string codiceDittaImprInf, string PathFEScaricate, string folderBackUp, string sDateRaggruppamentoLog, ref List<string> ElencoPathCreate, ref string err);

        bool Provider_LetturaElencoFile(string codiceDittaImprInf, string sDateRaggruppamento, out List<string> ElencoFile, ref string errors);

        bool Provider_LetturaParametri(string codiceDittaImprInf, string sDateRaggruppamento, out string urlWs, out string backupFolder, out string elaboratiFolder, out string scartoFolder, out string downloadFolder, ref string errors);

        bool Provider_EliminaFile(string codiceDittaImprInf, string sDateRaggruppamento, string nomeFile, ref string errors);
    }
}
