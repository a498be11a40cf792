/*
 * Wraps the lot, package and digital-signature checks used by substitute archiving in static
 * helpers that mostly forward to Lanveren.Model.DB.QueryCustom. Errors are reported through
 * ClsException.GestException or an out string, and each helper returns a fallback value instead of
 * rethrowing. The signature helpers and the permission check build their ClsDigitalSign or
 * ClsSecurity objects from the shared static senderStatico, so that field should be assigned
 * before those helpers are called.
 */
using System;

using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsArchiviazSostitutiva : Cls_Base
    {
        private const string NomeClasse = "ClsArchiviazSostitutitva";
        /// <summary>
        /// Static and shared by every caller of the static methods. It is passed to each
        /// ClsDigitalSign and ClsSecurity they create, so it holds whatever value was assigned
        /// last.
        /// </summary>
        public static object senderStatico;
        public ClsArchiviazSostitutiva(object senderPerGestore) : base(senderPerGestore)
        {
            this.senderPerGestore = senderPerGestore;
        }
        /// <summary>
        /// Initializes and instantiates the signing object, then logs in only when instantiation
        /// succeeded and no session is active. It returns true whenever no exception escapes, even
        /// if instantiation returned false. Any exception yields false, with its full text in
        /// errore.
        /// </summary>
        public static bool EseguiFirmaDigitale(string pathFileDaFirmare, string pathFileFirmato, out string errore)
        {

            errore = "";

            try
            {
                ClsDigitalSign oDigitalSign = new ClsDigitalSign(senderStatico);

                oDigitalSign.InizializzaOggettoFirmaDigitale();

                if (oDigitalSign.IstanziaOggettoFirmaDigitale())
                {
                    if (!oDigitalSign.IsLogon())
                    {
                        oDigitalSign.EffettuaLogin(oDigitalSign);
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Returns true when the record must not be edited. Example: a record in a closed lot
        /// returns true at the state check. A record in an open lot that was reopened by a
        /// rejection, but is not among the rejected records, returns true at the second check. A
        /// record in no lot returns false.
        /// </summary>
        public static bool IsFileCollegatoALottiNonAperti(int idCategoria, int idDocumento)
        {
            try
            {
                int codLotto = 0;
                string msg = string.Empty;
                if (Lanveren.Model.DB.QueryCustom.IsRecordAssociatoALotto(idCategoria, idDocumento, out codLotto, out msg))
                {
                    //se l'ho trovato faccio la verifica 
                    string stato = string.Empty;
                    // The state is checked first, so the reopen check below is reached only for
                    // lots that are still open.
                    if (Lanveren.Model.DB.QueryCustom.GetStatoLotto(codLotto, out stato) != ClsStrutture.enumStatoLotto.Aperto)
                    {
                        ClsException.GestException("Il file appartiene a un lotto chiuso o firmato; pertanto il record non può essere modificato", enumErrorType.ERRORE, "IsFileCollegatoALottiNonAperti");
                        return true;
                    }
                    // Reopened lots allow edits only to the rejected records. For every other
                    // record in such a lot, editing is blocked.
                    if (Lanveren.Model.DB.QueryCustom.IsLottoRiapertoDaRespintaPostel(codLotto)) //se è riaperto controllo che il record che non deve essere modificato è quello oppure non è legato a nessun lotto riaperto
                    {
                        if (!Lanveren.Model.DB.QueryCustom.IsRecordLottoRiapertoDaRespintaPostel(codLotto, idCategoria, idDocumento))
                        {
                            ClsException.GestException("Il file appartiene a un lotto riaperto causa respinta Postel ma il file attuale non è tra quelli respinti; pertanto il record non può essere modificato", enumErrorType.ERRORE, "IsFileCollegatoALottiNonAperti");
                            return true;
                        }

                    }
                }
                
                return false;
            }
            catch (Exception ex)
            {
                // After an exception the method returns false, so callers treat the record as not
                // blocked.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsFileCollegatoALottiNonAperti");
                return false;
            }
        }
        /// <summary>
        /// Access depends only on the user's permission for the ARCHIVIAZIONE_SOSTITUTIVA module.
        /// Any exception, including one from building ClsSecurity, denies access.
        /// </summary>
        public static bool ArchiviazioneSostitutivaFirmaDigitaleConsentita()
        {
            try
            {
                ClsSecurity nmSecurity = new ClsSecurity(senderStatico);
                if (nmSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ARCHIVIAZIONE_SOSTITUTIVA, false))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch
            {
                return false;
            }
        }
        public static bool IsRecordAssociatoALotto(int codCategoria, int codRecord, out int codLotto)
        {
            // Preset so the out value is -1 on the exception path, unless the query assigned it
            // before throwing. The query's message output is discarded.
            codLotto = -1;
            string msg=string.Empty;
            try
            {
                return Lanveren.Model.DB.QueryCustom.IsRecordAssociatoALotto(codCategoria, codRecord, out codLotto, out msg);
                
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsRecordAssociatoALotto");
                return false;
            }
        }
        /// <summary>
        /// This overload also filters by the CodDitta code and calls the query overload that has no
        /// message output. Otherwise it behaves like the overload above, including the -1 preset
        /// and false on error.
        /// </summary>
        public static bool IsRecordAssociatoALotto( string CodDitta, int codCategoria, int codRecord, out int codLotto)
        {
            codLotto = -1;
            string strMsg=string.Empty;
            try
            {
                return Lanveren.Model.DB.QueryCustom.IsRecordAssociatoALotto(CodDitta, codCategoria, codRecord, out codLotto );

            }
            catch (Exception ex)
            {                

                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsRecordAssociatoALotto");
                return false;
            }
        }
        /// <summary>
        /// Returns the query result directly. A failing query is reported and reads as false, the
        /// same as "not associated".
        /// </summary>
        public static bool IsRecordAssociatoASindiciPacchetti(string ditta, int idCategoria, int idDocumento)

        {
            try
            {
                return Lanveren.Model.DB.QueryCustom.IsRecordAssociatoASindiciPacchetti( ditta,  idCategoria,  idDocumento);
                

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsRecordAssociatoASindiciPacchetti");
                return false;
            }
        }
        /// <summary>
        /// Same pattern as the check above, but for the receipt-packet association.
        /// </summary>
        public static bool IsRecordAssociatoASricevutePacchetti(string ditta, int idCategoria, int idDocumento)

        {
            try
            {
                return Lanveren.Model.DB.QueryCustom.IsRecordAssociatoASricevutePacchetti(ditta, idCategoria, idDocumento);


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsRecordAssociatoASricevutePacchetti");
                return false;
            }
        }
        /// <summary>
        /// NR is treated as an invalid lot and is reported together with the text the query
        /// returned in stato. An exception also returns NR, so callers can test for NR to catch
        /// both failures.
        /// </summary>
        public static ClsStrutture.enumStatoLotto GetStatoLotto(int CodLotto)
        {
            string stato = string.Empty;
            string msg=string.Empty;
            try
            {
                ClsStrutture.enumStatoLotto _enumStatoLotto = Lanveren.Model.DB.QueryCustom.GetStatoLotto(CodLotto, out stato );
                if (_enumStatoLotto == ClsStrutture.enumStatoLotto.NR)
                {
                    ClsException.GestException("Lotto non valido, " + stato , enumErrorType.ERRORE, "GetStatoLotto");
                    return _enumStatoLotto;
                }
                return _enumStatoLotto;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetStatoLotto");
                return ClsStrutture.enumStatoLotto.NR;
            }
        }
        /// <summary>
        /// Tells whether this record is one of the rejected records of a reopened lot. An error
        /// reads as false, which IsFileCollegatoALottiNonAperti-style callers would treat as "not
        /// allowed".
        /// </summary>
        public static bool IsRecordLottoRiapertoDaRespintaPostel(int CodLotto, int idCategoria, int idDocumento)
        {
            try
            {
                return Lanveren.Model.DB.QueryCustom.IsRecordLottoRiapertoDaRespintaPostel(CodLotto, idCategoria, idDocumento);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsRecordLottoRiapertoDaRespintaPostel");
                return false;
            }
        }
        /// <summary>
        /// An error reads as false, the same as "not reopened".
        /// </summary>
        public static bool IsLottoRiapertoDaRespintaPostel(int codLotto)
        {
            try
            {
                return Lanveren.Model.DB.QueryCustom.IsLottoRiapertoDaRespintaPostel(codLotto); 
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsLottoRiapertoDaRespintaPostel");
                return false;
            }
        }
        /// <summary>
        /// Returns the object produced by ImprontaFile for the file, or null with errore set when
        /// the signing object cannot be instantiated or an exception occurs. Callers should check
        /// for null before using the result.
        /// </summary>
        public static object TrovaImprontaFile(string pathFile, out string errore)
        {
            errore = "";
            try
            {
                ClsDigitalSign oDigitalSign = new ClsDigitalSign(senderStatico);
                // senderPerGestore is set explicitly in addition to being passed to the
                // constructor, before initialization.
                oDigitalSign.senderPerGestore = senderStatico;
                oDigitalSign.InizializzaOggettoFirmaDigitale();

                if (oDigitalSign.IstanziaOggettoFirmaDigitale())
                {
                    object impronta = null;
                    // The third argument is passed as true to ImprontaFile. The result comes back
                    // through the out parameter, which starts as null.
                    oDigitalSign.ImprontaFile(pathFile, out impronta, true);
                    return impronta;
                }
                else
                {
                    errore = "errore nell'inizializzazione del digital sign.";
                    return null;
                }

            }
            catch (Exception ex)
            {
                errore = "Errore nella copia dei file. Err: " + ex.ToString();
                return null;
            }

        }
    }
}
