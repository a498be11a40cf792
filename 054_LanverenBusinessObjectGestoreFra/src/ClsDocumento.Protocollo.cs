/*
 * Assigns a protocol type, series and number to the document, then saves the private save
 * overloads, which only forward to a four-argument SalvaDocumento. AggiornaProtocollo runs a chain
 * of guards: category permission, user enablement, required type and year, licensed module,
 * protocol lookup, and uniqueness. It writes the protocol through EntityDinamica and then mirrors
 * the values into the document's body fields. Every failure, including any thrown exception,
 * reports through Errore and a false return.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        /// <summary>
        /// Returns true only after every guard passes and the write completes; the first failing
        /// guard fills Errore with that guard's message.
        /// </summary>
        public bool AggiornaProtocollo(string _TipoProtocollo, string _serieProtocollo, int _AnnoProtocollo, int numeroProtocollo, ref string Errore)
        {
            try
            {
                bool flag2 = false;
                // Access passes with TOTALE permission, or when the call sets flag2 to true
                // through its ref argument.
                if ((GetPermessoDocumento(Convert.ToInt32(IdCategoria), this, ref flag2) != enumPermessi.TOTALE) && (!flag2))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.ERR1444, new string[] { ClsFramework.Login, ClsCategoria.TrovaNomeCategoria(idCategoria.Value) });
                    return false;
                }
                if (!ClsUtenti.IsUtenteAbilitatoProtocollo())
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.ERR1555, new string[0]);
                    return false;
                }
                if ((_TipoProtocollo == null) || (_TipoProtocollo.Length == 0))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.ERR2812, new string[0]);
                    return false;
                }
                if (_AnnoProtocollo == 0)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.ERR751, new string[0]);
                    return false;
                }

                if (!new ClsSecurity(this).IsModuloPresenteSuLic(enumModuli.Protocollo))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.ERR560, new string[0]);
                    return false;
                }
                int iDValueVisualProtocollo = 0;
                // The protocol id comes back through the ref argument; a false result and an id
                // left at zero both end in ERR2730.
                if (!ClsProtocollo.ChekEsistenzaInsertNew(_TipoProtocollo, _serieProtocollo, _AnnoProtocollo, ref iDValueVisualProtocollo))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.ERR2730, new string[0]);
                    return false;
                }
                if (iDValueVisualProtocollo == 0)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.ERR2730, new string[0]);
                    return false;
                }
                bool stopProtocollo = false;
                // When this check fails it may already have filled Errore itself, so that message
                // is returned unchanged.
                if (!EntityDinamica.ControlloUnivocitaProtocollo(iDValueVisualProtocollo, ClsFramework.CodiceDitta, idCategoria.Value, idDocumento.Value, true, ref stopProtocollo, numeroProtocollo, ref Errore))
                {
                    return false;
                }
                // The check can succeed and still flag the protocol as blocked, which gives its
                // own error.
                if (stopProtocollo)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.ERR2174, new string[0]);

                    return false;
                }
                // A nonzero document id updates that document's protocol; id zero takes the assign
                // path, which receives no document id.
                if (idDocumento.Value != 0)
                {
                    EntityDinamica.UpdateProtocollo(idDocumento.Value, idCategoria.Value, iDValueVisualProtocollo, numeroProtocollo, _TipoProtocollo, _serieProtocollo, ClsFramework.CodiceDitta, ClsFramework.Login);
                }
                else
                {
                    EntityDinamica.AssegnaProtocolloProtocollo(iDValueVisualProtocollo, numeroProtocollo, _TipoProtocollo, _serieProtocollo, ClsFramework.CodiceDitta, ClsFramework.Login);
                }
                // Body fields are matched by exact, case-sensitive display name.
                this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Tipo Protocollo")).Valore = _TipoProtocollo;
                this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Serie Protocollo")).Valore = _serieProtocollo;
                this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Protocollo")).Valore = numeroProtocollo.ToString();
                return true;
            }
            catch (Exception exception)
            {
                // Stores the full exception text, stack trace included, instead of a catalogued
                // error message.
                Errore = exception.ToString();
                return false;
            }
        }
      
        /// <summary>
        /// Salva un documento
        /// </summary>
        private bool SalvaDocumento(bool bAssociazioneDifferita, bool FromFE)
        {
            // The message produced by the save is discarded.
            string strMsg = "";
            return SalvaDocumento(bAssociazioneDifferita, FromFE, out strMsg);
        }

        private bool SalvaDocumento(bool bAssociazioneDifferita, bool FromFE, out string strMsg)
        {
            // Forwards with true as the fourth argument; SalvaDocumentoVuoto below passes false
            // instead.
            return SalvaDocumento(bAssociazioneDifferita, FromFE, out strMsg, true);
        }
       
        public bool SalvaDocumentoVuoto(out string strMsg)
        {
            // Saves with deferred association off, the FromFE flag off and the fourth argument
            // false.
            return SalvaDocumento(false, false, out strMsg, false);
        }
    }
}
