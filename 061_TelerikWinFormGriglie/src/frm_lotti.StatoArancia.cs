/*
 * Refreshes a closed lot's "Arancia" archive status from two remote lookups and saves the result
 * on the lot. The method first runs a chain of checks on the lot, its document type, its documents
 * and its parameters. Each failed check reports a warning through ClsException.GestException and
 * returns false. When all checks pass, it fetches the report named by the lot's package, uses that
 * report's name to ask for the package state, then writes the report and a derived status back and
 * calls Update. A wait cursor is shown for the whole run and restored in the finally block.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;
using Telerik.WinControls.Data;
using Lanveren.BusinessObject.GestoreFramework;








using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Returns true only when the lot passed every check and its status was fetched and saved.
        /// It returns false on any failed check, on an unsuccessful remote answer or on an
        /// exception. bAspettaTimeOut is not read in this body.
        /// </summary>
        private bool AggiornaStatoArancia(ClsASLottiTestata oLottoCorrente, bool bAspettaTimeOut)
        {
            // The finally block resets this cursor on every exit, including the early returns
            // below.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                #region lettura record corrente

                if (oLottoCorrente == null)
                {
                    ClsException.GestException(enumErrore.ERR_GENERICO_GENERALE, enumErrorType.ATTENZIONE);
                    return false;
                }
                if (oLottoCorrente.Codice == null)
                {
                    ClsException.GestException(enumErrore.ERR_GENERICO_GENERALE_Lotto_non_trovato, enumErrorType.ATTENZIONE);
                    return false;
                }
                // This form is attached to the lot before any of the lookups and before Update.
                oLottoCorrente.senderPerGestore = this;

                #endregion lettura record corrente

                #region controllo parametri del lotto

                #region controllo che il tipo documento sia archiviabile in arancia
                var tipodocumento = TestaTipoDocumento.GetByPk(oLottoCorrente.TipoDocumento.Value);
                // A lot whose document type does not have flgArancia set stops here with a
                // warning.
                if (!tipodocumento.flgArancia)
                {
                    ClsException.GestException(enumErrore.ERR_GENERICO_GENERALE_TipoDocumento_non_archiviabile_In_Arancia, enumErrorType.ATTENZIONE);
                    return false;
                }
                #endregion

                #region controllo che il lotto sia chiuso
                // Only lots whose Stato is exactly "C" may continue, and the comparison is
                // case-sensitive.
                if (oLottoCorrente.Stato != "C")
                {
                    ClsException.GestException(enumErrore.ERR_GENERICO_GENERALE_Invio_Possibile_Solo_A_Lotti_Chiusi, enumErrorType.ATTENZIONE);
                    return false;
                }
                #endregion controllo che il lotto sia chiuso

                #region controllo che i documenti ci siano

                List<Documento> dtDocs = new List<Documento>();
                dtDocs = ClsASLottiTestata.GetDocumentiPerLotto(oLottoCorrente.Codice.Value);
                // A null list and an empty list give the same warning.
                if (dtDocs == null)
                {
                    ClsException.GestException(enumErrore.ERR_GENERICO_GENERALE_Attenzione_Nessun_Documento_Caricato_Nel_Lotto, enumErrorType.ATTENZIONE);
                    return false;
                }
                if (dtDocs.Count == 0)
                {
                    ClsException.GestException(enumErrore.ERR_GENERICO_GENERALE_Attenzione_Nessun_Documento_Caricato_Nel_Lotto, enumErrorType.ATTENZIONE);
                    return false;
                }
                #endregion controllo che i documenti ci siano

                #region controllo che i parametri del lotto siano sufficienti x archiviare
                if (string.IsNullOrEmpty(oLottoCorrente.CodiceAnagraficaDittaZalveNix))
                {
                    ClsException.GestException(enumErrore.ERR_GENERICO_GENERALE_Non_Presente_Codice_Anagraf_Ditta_Arancia, enumErrorType.ATTENZIONE);
                    return false;
                }
                if (string.IsNullOrEmpty(oLottoCorrente.NomePacchettoVersamentoArancia))
                {
                    ClsException.GestException(enumErrore.ERR_GENERICO_GENERALE_Lotto_Senza_Nome_PDV, enumErrorType.ATTENZIONE);
                    return false;
                }
                // The parameters record is looked up by the same company code that is later passed
                // to both remote calls.
                if (ClsFE_Parametri.GetByPk(oLottoCorrente.CodiceAnagraficaDittaZalveNix) == null)
                {
                    ClsException.GestException(enumErrore.ERR_GENERICO_GENERALE_Parametri_Arancia_Non_Presenti, enumErrorType.ATTENZIONE);
                    return false;
                }
                #endregion
                #endregion controllo parametri del lotto


                Cursor.Current = Cursors.WaitCursor;

                #region upload flussi

                if (!string.IsNullOrEmpty(oLottoCorrente.NomePacchettoVersamentoArancia))
                {
                    RootobjectWrapperArancia oRetInfoLotto = null;
                    var iCodicePackage = oLottoCorrente.NomePacchettoVersamentoArancia;
                    var iCodiceAnagraficaDitta = oLottoCorrente.CodiceAnagraficaDittaZalveNix;
                    var Stato = string.Empty;
                    var NomeRdV = string.Empty;
                    var stringa = string.Empty;
                    bool flgArchiviato = false;



                    // The first call returns the report for the package. The method continues only
                    // if data is present and status equals "success" ignoring case; any other
                    // answer returns false without a message. A null status with data present
                    // throws inside ToLower and is handled by the catch block.
                    oRetInfoLotto = Cls_Pers_HH_Parametri_Arancia.Arancia_GetRdV(iCodicePackage, iCodiceAnagraficaDitta, oLottoCorrente.CodDescrittivo);

                    if (oRetInfoLotto != null && oRetInfoLotto.data != null && oRetInfoLotto.status.ToLower().Equals("success"))
                    {
                        NomeRdV = oRetInfoLotto.data.reportFilename;
                        stringa = oRetInfoLotto.data.reportFileData;
                        // The file name is cut before ".xml", so "report_1.xml" becomes
                        // "report_1". A name without ".xml" makes IndexOf return -1, and Substring
                        // then throws, which the catch block reports.
                        NomeRdV = NomeRdV.Substring(0, NomeRdV.IndexOf(".xml"));

                        // Null-conditional reads mean a null answer leaves Stato empty and
                        // flgArchiviato false. That null answer is then rejected by the check
                        // below.
                        oRetInfoLotto = Cls_Pers_HH_Parametri_Arancia.Arancia_GetStatoPdV(NomeRdV, iCodiceAnagraficaDitta);
                        Stato = oRetInfoLotto?.status?.ToLower() ?? string.Empty;
                        var idPDV = oRetInfoLotto?.data?.archiveUid;
                        flgArchiviato = oRetInfoLotto?.data?.archived ?? false;

                        // Only a null answer or the status "error" is rejected here; any other
                        // status continues.
                        if (oRetInfoLotto == null || Stato.Equals("error"))
                        {
                            ClsException.GestException("Errore", enumErrorType.ERRORE, "AggiornaStatoArancia");
                            return false;
                        }

                        oLottoCorrente.NomeRapportoVersamentoArancia = NomeRdV;
                        oLottoCorrente.RdVArancia = Cls_Pers_HH_Parametri_Arancia.GetContentFileFromBase64(stringa);
                        // Example: archived true gives "ARCHIVIATO". archived false gives
                        // "ATTESA", which becomes "ATTESA_ERRORE" if the decoded report is flagged
                        // as having errors.
                        oLottoCorrente.StatoArancia = flgArchiviato ? "ARCHIVIATO" : "ATTESA";
                        if (oLottoCorrente.StatoArancia == "ATTESA")
                        {
                            if (Cls_Pers_HH_Parametri_Arancia.GetContentRdvHasErrore(oLottoCorrente.RdVArancia))
                            {
                                oLottoCorrente.StatoArancia = "ATTESA_ERRORE";
                            }
                        }
                        // The lot is saved only on this path, so a failed lookup leaves the stored
                        // fields unchanged.
                        oLottoCorrente.Update();
                    }
                    else
                    {
                        return false;
                    }

                }
                else
                {
                    Cursor.Current = Cursors.Default;
                    return true;
                }

                #endregion upload flussi

                Cursor.Current = Cursors.Default;
                return true;
            }
            catch (Exception ex)
            {
                // Any exception is reported with its full text, including the stack trace, and the
                // method returns false.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaStatoArancia");
                Cursor.Current = Cursors.Default;
                return false;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

        }

        /// <summary>
        /// When disposing, releases the form's components container, if one exists, and then lets
        /// the base form dispose.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
