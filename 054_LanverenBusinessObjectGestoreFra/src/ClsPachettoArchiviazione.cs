/*
 * Builds an archival package (PdA) from a lot's deposit package (PdV), and checks the integrity of
 * a PdA that has already been deposited. Crea runs a fixed sequence of steps. It runs the initial
 * checks and creates the package folder. It then extracts, deserializes and schema-validates the
 * signed index, in either the older sincro model or the sincro2022 model as
 * bAttivaNuovaConservazione decides. Next it checks every indexed file's presence and hash,
 * rejects extra files, validates metadata and queues search-index inserts. Finally it copies the
 * files, writes the package index and signs it. ControllaIntegrita re-reads a deposited index,
 * re-hashes a random sample of files and stores a signed report. Both methods return bool and
 * gather messages in a ref error string.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.Model.DB;
using System;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using System.Collections.Generic;
using System.Linq;
using System.Diagnostics;
using System.Security.Cryptography.X509Certificates;
using System.Xml.Linq;
using System.Security.Cryptography;
using System.Text;
using Lanveren.Model;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
/// <summary>
/// Adds archival-package creation and integrity checking on top of the shared conservation helpers
/// of ClsPacchettoConservazione. All members are static and keep no state of their own between
/// calls, apart from the lstArray property. Progress is reported through SaveElaborazioneStato, and
/// failures are written to ClsAS_LogConservazione.
/// </summary>
public class ClsPachettoArchiviazione : ClsPacchettoConservazione
	{
        /// <summary>
        /// Effettua i controlli iniziali
        /// </summary>
        /// <param name="CodLotto">Codice del lotto</param>
        /// <returns>Ritorna il bool che indica se sono andati a buon fine i controli inziali</returns>
        private static bool ControlliInizialiPDA(int CodLotto, ref string Errore)
        {

            // The shared base-class checks run first and can already fill Errore. The
            // deposit-package folder is only checked once they pass.
            if (!ControlliIniziali(CodLotto, ref Errore))
            {
                return false;
            }

            try
            {
                // The PdA is built from the deposit package, so the deposit folder of this lot
                // must already exist. If it is missing, the failure is logged with the path and
                // the method returns false without throwing.
                string sPath = GetCartellaPacchetto(CodLotto, TipoPacchetto.PacchettoVersamento);
                if (!ClsGestoreFiles.EsistenzaCartella(sPath))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_NonCreato, new string[] { sPath });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore, "");
                    return false;
                }

                return true;
            }
            catch (Exception Exp)
            {
                // Any exception is logged with this method's name and the lot code. It replaces
                // Errore instead of being appended to it.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ControlliIniziali. Lotto: " + CodLotto.ToString(), Exp.ToString(), "");

                Errore = Exp.ToString();
                return false;
            }
        }


        /// <summary>
        /// Samples PercentualeControllo percent of the files listed in a lot's deposited index and
        /// recomputes each file's SHA-256. It also checks that each sampled file can be read. The
        /// result is an XML report (RapportoVerificaIntegrita), which is signed with the given
        /// certificate and stored as an IPdCHECK index for the lot. On success the lot's
        /// last-verification date is updated. Configuration, index, extraction or signing failures
        /// return false with a message in Errore. Per-file failures are recorded in the report
        /// instead.
        /// </summary>
        public static bool ControllaIntegrita(int CodLotto, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, bool bApplicaMarcheTemporali, int PercentualeControllo, ref string Errore)
        {
            try
            {
                // The request is logged before any check runs, so a log entry exists even when the
                // parameters turn out to be unusable.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.CONTROLLO_INTEGRITA_Richiesta, RisultatoOperazione.Richiesta, CodLotto.ToString(), Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_RichiestaControllaIntegrita, new string[] { CodLotto.ToString() }), "");
                // The instance built here is replaced straight away by the record read from the
                // parameter table, which supplies the deposit root folder.
                ClsASFDParametri objParametri = new ClsASFDParametri(null);
                objParametri = ClsASFDParametri.GetRecordParametri();
                if (string.IsNullOrEmpty(objParametri.PathPacchettiVersamento))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_CartellaPacchettiVersamentoNonImpostata);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.CONTROLLO_INTEGRITA_Non_Effettuato, RisultatoOperazione.NonEffettuato, "", Errore, "");
                    return false;
                }

                if (!ClsGestoreFiles.EsistenzaCartella(objParametri.PathPacchettiVersamento))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_CartellaPacchettiVersamentoNonEsistente, new string[] { objParametri.PathPacchettiVersamento });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.CONTROLLO_INTEGRITA_Non_Effettuato, RisultatoOperazione.NonEffettuato, "", Errore, "");
                    return false;
                }

                // The App folder under the application path is the working area for temporary
                // copies, the extracted index and the report. If it is missing, only a message is
                // placed in Errore, and the method carries on.
                string sPathPagamento = ClsFramework.PATH_APPLICAZIONE + @"\App";
                if (!ClsGestoreFiles.EsistenzaCartella(sPathPagamento, false))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_PathPagamentoNonSettato, new string[] { sPathPagamento });
                }

                ////Percorso cartella versamento
                string sPathVersamento = objParametri.PathPacchettiVersamento;
                ClsASLottiTestata lotto = ClsASLottiTestata.GetByPk(CodLotto);
                // The index location is derived from the lot. For example, tax year 2023 and lot
                // code 42 give <root>\2023_PDA\2023_PDA_000000042\ plus the index name with a .tsd
                // extension. The format string pads the code to nine digits.
                string sZipPath = Path.Combine(sPathVersamento, lotto.AnnoImpostaZalveNix + "_PDA");
                sZipPath = Path.Combine(sZipPath, lotto.AnnoImpostaZalveNix + "_PDA" + "_" + string.Format("{0:000000000}", lotto.Codice));
                string sPathVersamentoIndice = Path.Combine(sZipPath, GetNomeIndicePdA(lotto.Codice.Value) + ".tsd");
                // For "v2" lots the index name is not derived. The first file in the package
                // folder that matches Pindex*.* is used instead. If none exists, the .tsd path
                // built above is kept.
                if (lotto.PDA_Versione.Trim().ToLower() == "v2")
                {
                    string[] fps = ClsGestoreFiles.GetFilesDirectories(sZipPath, "Pindex*.*", SearchOption.TopDirectoryOnly);
                    if (fps != null && fps.Length > 0)
                    {
                        sPathVersamentoIndice = fps[0];
                    }
                }

                if (!ClsGestoreFiles.EsistenzaFile(sPathVersamentoIndice))
                {
                    Errore = "File indice di versamento non trovato. File : '" + sPathVersamentoIndice + "'";
                    return false;
                }
                // The index is copied into the working folder before it is parsed, so the
                // deposited original is never opened for extraction.
                string pathXsdInCopia = Path.Combine(sPathPagamento, Path.GetFileName(sPathVersamentoIndice));
                ClsGestoreFiles.CopiaFile(sPathVersamentoIndice, pathXsdInCopia, TipoImpersonator.Tutto);

                string ImprontaFileIndice = null;
                string Identifier = "";
                string Hash = "";
                string sNomeSoggettoProduttore = "";
                string codiceFiscaleSoggettoProduttore = "";
                DateTime dataChiusura = new DateTime();
                // EstraiInfoFile fills the producer's fiscal code and name, the identifier, the
                // hash, the closing date and the index fingerprint through its ref arguments.
                // These values feed the report header further down.
                if (!ClsPacchettoConservazione.EstraiInfoFile(pathXsdInCopia, false, ref codiceFiscaleSoggettoProduttore, ref sNomeSoggettoProduttore, ref Identifier, ref Hash, ref dataChiusura, ref ImprontaFileIndice, ref Errore))
                {
                    return false;
                }
                string estensioneFile = Path.GetExtension(sPathVersamentoIndice);
                string sPathVersamentoIndicePdF = "";
                // This produces the plain XML inside the signed index, using the original file's
                // extension. The working copy is deleted only after a successful extraction, so it
                // stays in place if extraction fails.
                if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(pathXsdInCopia, out sPathVersamentoIndicePdF, estensioneFile, true, false))
                {
                    Errore = Errore + "Errore in fase di estrazione file in chiaro da file firmato.";
                    return false;
                }
                ClsGestoreFiles.DeleteFile(pathXsdInCopia, false);

                sincro.IdC obj_Idc = null;
                sincro2022.PIndex obj_Idc2022 = null;
                // The lot's PDA_Versione decides which model reads the index. Only one of obj_Idc
                // and obj_Idc2022 ends up non-null, and the branch below relies on that.
                if (lotto.PDA_Versione.Trim().ToLower() == "v2")
                {
                    DeserirializerSincro2022(ref obj_Idc2022, sPathVersamentoIndicePdF);
                }
                else
                {
                    DeserirializerSincro(ref obj_Idc, sPathVersamentoIndicePdF);
                }
                ClsGestoreFiles.DeleteFile(sPathVersamentoIndicePdF, false);

                // All FileGroup entries are flattened into one list, so that a single random
                // position selects a file across groups. ContaFile is the total number of files.
                // For example, groups of 3 and 4 files give seven entries with positions 0 to 6.
                int ContaFile = 0;
                List<sincro.File> lstSinc = null;
                List<sincro2022.File> lstsincro2022 = null;
                if (obj_Idc != null)
                {
                    foreach (sincro.FileGroup scFileGroup in obj_Idc.FileGroup)
                    {
                        ContaFile += scFileGroup.File.Count<sincro.File>();
                        if (lstSinc == null)
                        {
                            lstSinc = scFileGroup.File.ToList<sincro.File>();
                        }
                        else
                        {
                            foreach (sincro.File scFile in scFileGroup.File)
                            {
                                lstSinc.Add(scFile);
                            }
                        }
                    }
                }
                else
                {
                    foreach (sincro2022.FileGroup scFileGroup in obj_Idc2022.FileGroup)
                    {
                        ContaFile += scFileGroup.File.Count<sincro2022.File>();
                        if (lstsincro2022 == null)
                        {
                            lstsincro2022 = scFileGroup.File.ToList<sincro2022.File>();
                        }
                        else
                        {
                            foreach (sincro2022.File scFile in scFileGroup.File)
                            {
                                lstsincro2022.Add(scFile);
                            }
                        }
                    }
                }
                // The sample size is the given percentage of ContaFile, rounded with decimal
                // Math.Round, which rounds halves to even. For example, 10% of 25 is 2.5, which
                // becomes 2, and 35% of 10 is 3.5, which becomes 4. The rounded decimal prints
                // with no fraction, so TryParse turns it into an int.
                decimal dPer = Math.Round(((decimal.Divide((decimal)PercentualeControllo, new decimal(100)) * ContaFile)));
                int nFilePerPercentuale = 0;
                int.TryParse(dPer.ToString(), out nFilePerPercentuale);
                // These are distinct positions into the flattened list, drawn from 0 to ContaFile
                // minus 1. The report states this count as NumeroTotaleFileControllati.
                List<int> lstRandNum = GetRandomNumbers(nFilePerPercentuale, ContaFile);
                RapportoVerificaIntegrita xmlRapporto = new RapportoVerificaIntegrita();
                xmlRapporto.CodicePdA = CodLotto.ToString();
                // For "v2" lots the report's CodicePdA is replaced by the PIndex identifier built
                // from the company record and the lot. For other lots it stays the lot code.
                if (lotto.PDA_Versione.Trim().ToLower() == "v2")
                {
                    string PathPIndex= "";
                    ClsASZalveNixAnagrafiDitte objAnaf = ClsASZalveNixAnagrafiDitte.GetByPk(lotto.CodiceAnagraficaDittaZalveNix);
                    xmlRapporto.CodicePdA = ClsPacchettoConservazione.GetID_PIndex(objAnaf, lotto, PathPIndex);
                }
                xmlRapporto.DataVerifica = DateTime.Now;
                xmlRapporto.Ditta = lotto.CodiceDitta;
                xmlRapporto.FileIPdA = new RapportoVerificaIntegritaFileIPdA();
                xmlRapporto.FileIPdA.PathFile = Path.GetFileName(sPathVersamentoIndice);
                xmlRapporto.FileIPdA.Hash = new RapportoVerificaIntegritaFileIPdAHash();
                xmlRapporto.FileIPdA.Hash.Value = ImprontaFileIndice;
                xmlRapporto.FileIPdA.SoggettoProduttore = new RapportoVerificaIntegritaFileIPdASoggettoProduttore();
                // The fiscal code from the index is made upper-case, loses any "CF:" or "IT:"
                // prefix and gets "TINIT-" in front. For example, "cf:X1" becomes "TINIT-X1".
                xmlRapporto.FileIPdA.SoggettoProduttore.CodiceFiscale = "TINIT-" + codiceFiscaleSoggettoProduttore.ToUpper().Replace("CF:", "").Replace("IT:", "");
                xmlRapporto.FileIPdA.SoggettoProduttore.NomeCognome = sNomeSoggettoProduttore;
                xmlRapporto.FileIPdA.DataChiusura = dataChiusura;
                xmlRapporto.FileIPdA.Hash.function = "SHA-256";
                xmlRapporto.NumeroTotaleFileInPDA = ContaFile;
                xmlRapporto.NumeroTotaleFileControllati = nFilePerPercentuale;
                List<RapportoVerificaIntegritaFileControllato> lstRapporto = new List<RapportoVerificaIntegritaFileControllato>();
                // Each sampled position yields one report row. A failure inside the loop marks
                // only that row and does not stop the check.
                foreach (int rn in lstRandNum)
                {
                    RapportoVerificaIntegritaFileControllato objFile = new RapportoVerificaIntegritaFileControllato();
                    string sPathFileVersato = "";
                    string sPathFileCopiatoTemp = "";
                    string Hashfile="";

                    if (lstSinc != null)
                    {
                        sPathFileVersato = Path.Combine(sZipPath, lstSinc[rn].Path);
                        objFile.PathFile = lstSinc[rn].Path;
                        Hashfile = lstSinc[rn].Hash.Value;
                    }
                    else
                    {
                        string sPathRelDOcc = lstsincro2022[rn].Path;
                        if (sPathRelDOcc.Length > 7 && sPathRelDOcc.Substring(0,7).ToLower()== "file://")
                        {
                            sPathRelDOcc=sPathRelDOcc.Substring(7);
                        }
                        sPathFileVersato = Path.Combine(sZipPath, sPathRelDOcc);
                        objFile.PathFile = sPathRelDOcc;
                        Hashfile = lstsincro2022[rn].Hash.Value;
                    }

                    // The temporary copy is named only after the file's name, so two sampled files
                    // with the same name in different subfolders would use the same working path
                    // one after the other.
                    sPathFileCopiatoTemp = Path.Combine(sPathPagamento, Path.GetFileName(sPathFileVersato));

                    objFile.Esito = new RapportoVerificaIntegritaFileControllatoEsito();
                    try
                    {
                        // A path that resolves outside the package folder is turned into an
                        // exception. The catch below then records it as a failed integrity and
                        // readability check for that row.
                        if (!IsPathInsideBase(sZipPath, sPathFileVersato))
                        {
                            throw new IOException("Percorso file esterno al pacchetto: '" + objFile.PathFile + "'");
                        }
                        // Any leftover file with the same name is removed first, so the hash is
                        // computed on a fresh copy.
                        if (ClsGestoreFiles.EsistenzaFile(sPathFileCopiatoTemp, false))
                        {
                            ClsGestoreFiles.DeleteFile(sPathFileCopiatoTemp, false);
                        }
                        ClsGestoreFiles.CopiaFile(sPathFileVersato, sPathFileCopiatoTemp, TipoImpersonator.Tutto);
                        ClsDocumento objDoc = new ClsDocumento(null);
                        // TrovaImprontaFile writes its message into the method's own Errore. A
                        // non-empty value marks both checks as failed and skips the hash
                        // comparison.
                        object app = objDoc.TrovaImprontaFile(sPathFileCopiatoTemp, out Errore, false);
                        if (Errore != string.Empty)
                        {
                            objFile.Esito.Integrita = "CONTROLLO_NON_SUPERATO " + Errore;
                            objFile.Esito.Leggibilita = "CONTROLLO_NON_SUPERATO " + Errore;
                        }
                        else
                        {
                            // BitConverter gives hex pairs such as "AB-CD-01". Removing the dashes
                            // gives "ABCD01". The comparison with the index hash is an ordinal,
                            // case-sensitive string comparison.
                            string hash_LetturaRecord = System.BitConverter.ToString((byte[])app).Replace("-", "").Replace(" ", "");
                            objFile.Hash = new RapportoVerificaIntegritaFileControllatoHash();
                            objFile.Hash.function = "SHA-256";
                            objFile.Hash.Value = hash_LetturaRecord;

                            if (hash_LetturaRecord != Hashfile)
                            {
                                objFile.Esito.Integrita = "CONTROLLO_NON_SUPERATO hash ricalcolato: '" + hash_LetturaRecord + "' non coincidente con hash presente nel file indice: '" + Hashfile + "'";
                            }
                            else
                            {
                                objFile.Esito.Integrita = C_ESITO_CONTROLLO_OK;
                            }

                            try
                            {
                                // Readability means only that the whole file can be read back into
                                // memory as a non-null byte array. Its content is not parsed.
                                byte[] bytesFile = ClsGestoreFiles.FileReadAllBytes(sPathFileCopiatoTemp, false);
                                if (bytesFile != null)
                                {
                                    objFile.Esito.Leggibilita = C_ESITO_CONTROLLO_OK;
                                }
                                else
                                {
                                    objFile.Esito.Leggibilita = "CONTROLLO_NON_SUPERATO File vuoto o non leggibile.";
                                }
                            }
                            catch (System.Exception ex)
                            {
                                objFile.Esito.Leggibilita = "CONTROLLO_NON_SUPERATO " + ex.ToString();
                            }
                        }
                        // The temporary copy is deleted on the success path. The check after the
                        // catch deletes it again if an exception left it behind.
                        ClsGestoreFiles.DeleteFile(sPathFileCopiatoTemp, false);
                    }
                    catch (System.Exception ex)
                    {
                        objFile.Esito.Integrita = "CONTROLLO_NON_SUPERATO " + ex.ToString();
                        objFile.Esito.Leggibilita = "CONTROLLO_NON_SUPERATO " + ex.ToString();
                    }
                    lstRapporto.Add(objFile);
                    if (ClsGestoreFiles.EsistenzaFile(sPathFileCopiatoTemp, false))
                    {
                        ClsGestoreFiles.DeleteFile(sPathFileCopiatoTemp, false);
                    }
                }
                // The report is written unsigned into the working folder and then signed to a .p7m
                // file next to it. A signing failure returns false and leaves both files in place.
                xmlRapporto.ElencoFileControllati = lstRapporto.ToArray();
                string fileXmlConserservazioneDaFirm = Path.Combine(sPathPagamento, "RapportoDiIntegrita.xml");
                XmlSerializer ser2 = new System.Xml.Serialization.XmlSerializer(typeof(RapportoVerificaIntegrita));
                ClsGestoreFiles.SerializeStreamWrite(fileXmlConserservazioneDaFirm, xmlRapporto, ser2, false);

                string sPathFirmato = fileXmlConserservazioneDaFirm + "." + "p7m";
                if (!_objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, fileXmlConserservazioneDaFirm, sPathFirmato, false, false))
                {
                    Errore = "Inizializza Firma File  non effettuata";
                    return false;
                }
                ClsAS_IndiciPacchetti obj_Indici = new ClsAS_IndiciPacchetti();
                // The signed report is recorded against the lot as an IPdCHECK index. The
                // verification date is only updated after this insert succeeds.
                if (!ClsAS_IndiciPacchetti.InsertIndice(sPathFirmato, lotto, ClsAS_IndiciPacchetti.TipoDoc.IPdCHECK, ref obj_Indici, ref Errore))
                {
                    return false;
                }

                // The lot update comes before the temporary report files are removed, so a failed
                // delete can no longer undo the recorded verification date.
                lotto.DataUltimaVerificaIntegrita = DateTime.Now;
                lotto.Update();
                ClsGestoreFiles.DeleteFile(sPathFirmato, false);
                ClsGestoreFiles.DeleteFile(fileXmlConserservazioneDaFirm, false);
                return true;
            }
            catch (System.Exception Exp)
            {
                // The exception text is appended to Errore, so it follows any message written
                // earlier, such as the App-folder warning.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "Controllo integrita  ", Exp.ToString(), "");
                Errore = Errore + Exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// Returns count distinct integers from 0 to MaxArray minus 1, in the order they were
        /// drawn. A draw that repeats an earlier value is thrown away without advancing i. For
        /// example, count 3 and MaxArray 5 could give [4, 0, 2]. A count of zero returns an empty
        /// list.
        /// </summary>
        public static List<int> GetRandomNumbers(int count, int MaxArray)
        {
            Random rng = new Random();
            List<int> G = new List<int>();
            int i = 0;
            while (i < count)
            {

                // Random.Next(MaxArray) never returns MaxArray itself, so every value can be used
                // directly as a list index.
                int Rand = rng.Next(MaxArray);
                if (G.Contains(Rand))
                    continue;
                G.Add(Rand);
                i++;
            }


            return G;
        }

        /// <summary>
        /// Builds the PdA for a lot in the folder returned through PathPacchetto, from the deposit
        /// folder sPathVersamento and its signed index sPathVersamentoIndice. For new-style
        /// conservation it also returns the package volume ID through ID_PIndix. Once the package
        /// folder exists, every failed step calls TerminaConErrore, which removes the folder and
        /// the extracted plain index before returning false.
        /// </summary>
        public static bool Crea(int CodLotto, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, string sPathVersamento, string sPathVersamentoIndice, ClsASLottiTestata lotto, List<string> ElencofileXsd, ref string PathPacchetto, ref string ID_PIndix, ref string Errore)
        {

            ClsPacchettoConservazione.SaveElaborazioneStato(0, 0, "Creazione pacchetto ");

            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_RichiestaCreazione, RisultatoOperazione.Richiesta, CodLotto.ToString(), Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_RichiestaCreazione, new string[] { CodLotto.ToString() }), "");
            ClsPacchettoConservazione.SaveElaborazioneStato(0, 0, "Controlli Iniziali PDA ");
            // These checks come before the package folder is created, so a failure here leaves
            // nothing on disk to clean up.
            if (!ControlliInizialiPDA(CodLotto, ref Errore))
            {
                return false;
            }
            ClsPacchettoConservazione.SaveElaborazioneStato(0, 0, "Crea Cartella Pacchetto ");
            // From this point on the package folder exists. That is why every failure path below
            // goes through TerminaConErrore.
            if (!ClsPacchettoConservazione.CreaCartellaPacchetto(CodLotto, TipoPacchetto.PacchettoArchiviazione, ref PathPacchetto, ref Errore))
            {
                return false;
            }

            try
            {
                ClsTipoDocumento objTipoDoc = new ClsTipoDocumento(null);
                // Loads the lot's document type. Its description is used later as the document
                // type in the old-style index.
                objTipoDoc.ValorizzaClasseTipoDocumentoByCodice(lotto.TipoDocumento);
                //Dati su cui andremo a generare il tra di versamento di Archiviazione
                List<RapportoDiVersamentoFile> lstVersamentoFile = new List<RapportoDiVersamentoFile>();

                sincro.IdC obj_Idc = null;
                sincro2022.PIndex obj_Idc2022 = null;
                string sPathVersamentoIndiceChiaro = "";
                ClsPacchettoConservazione.SaveElaborazioneStato(0, 0, "Controllo indice conforme standard sincro ");
                List<string> Elencofile = new List<string>();
                // These lists are filled by the index checks. Elencofile and ElencofileXsd hold
                // trimmed, lower-cased full paths, and ElencofileRelevantDocument holds
                // lower-cased names. ChekFileInPDV then uses them to decide which files in the
                // deposit folder are expected.
                ElencofileXsd = new List<string>();
                List<string> ElencofileRelevantDocument = new List<string>();

                // The global bAttivaNuovaConservazione flag picks the model for every
                // model-specific step that follows: index check, file check, metadata check and
                // index generation. A lot is therefore handled by one model from start to finish.
                if (!ClsPacchettoConservazione.bAttivaNuovaConservazione)
                {
                    if (!ChekIndiceConformeSincro(_objDigitalSign, ref Errore, PathPacchetto, sPathVersamentoIndice, ref obj_Idc, out sPathVersamentoIndiceChiaro))
                    {
                        Errore = TerminaConErrore(Errore, PathPacchetto, null, sPathVersamentoIndiceChiaro);
                        return false;
                    }

                    if (!ChekFileInFileIndice(sPathVersamento, obj_Idc, CodLotto, ref ElencofileXsd, ref Elencofile, ref lstVersamentoFile, ref Errore))
                    {
                        Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                        return false;
                    }
                }
                else
                {
                    if (!ChekIndiceConformeSincro2022(_objDigitalSign, ref Errore, PathPacchetto, sPathVersamentoIndice, ref obj_Idc2022, out sPathVersamentoIndiceChiaro))
                    {
                        Errore = TerminaConErrore(Errore, PathPacchetto, null, sPathVersamentoIndiceChiaro);
                        return false;
                    }

                    if (!ChekFileInFileIndice2022(sPathVersamento, obj_Idc2022, CodLotto, ref ElencofileXsd, ref Elencofile, ref lstVersamentoFile, ref Errore))
                    {
                        Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                        return false;
                    }
                    // The volume ID of the 2022 index is returned to the caller through ID_PIndix.
                    // It is only set on this branch.
                    ID_PIndix = obj_Idc2022.PVolume.ID.Value;
                    // ricerca documenti rilevanti solo per nuova conservazione
                    foreach (sincro2022.RelevantDocument rd in obj_Idc2022.Process.Submitter.RelevantDocument)
                    {
                        ElencofileRelevantDocument.Add(rd.Value.ToLower());
                    }
                    foreach (sincro2022.ProcessHolder ph in obj_Idc2022.Process.Holder)
                    {
                        foreach (sincro2022.RelevantDocument rd in ph.RelevantDocument)
                        {
                            ElencofileRelevantDocument.Add(rd.Value.ToLower());
                        }
                    }
                    foreach (sincro2022.ProcessAuthorizedSigner pa in obj_Idc2022.Process.AuthorizedSigner)
                    {
                        foreach (sincro2022.RelevantDocument rd in pa.RelevantDocument)
                        {
                            ElencofileRelevantDocument.Add(rd.Value.ToLower());
                        }
                    }
                }
                ClsPacchettoConservazione.SaveElaborazioneStato(0, 0, " Controllo presenza file nel PdV ");
                //Controllo di tutti i file presenti nella cartella versamento che ci siano nel file Indice. Eventuali file in più vengono segnalati
                if (!ChekFileInPDV(sPathVersamento, sPathVersamentoIndice, ElencofileXsd, Elencofile, ElencofileRelevantDocument, ref lstVersamentoFile, ref Errore))
                {
                    Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                    return false;
                }

                ClsPacchettoConservazione.SaveElaborazioneStato(0, 0, " Check Metadati in PdV ");
                // This must run after the file checks, because it replaces the per-file report
                // rows those checks created with rows that carry the metadata outcome.
                if (!ClsPacchettoConservazione.bAttivaNuovaConservazione)
                {
                    if (!ChekMetadati(sPathVersamento, sPathVersamentoIndiceChiaro, CodLotto, obj_Idc, ref lstVersamentoFile, ref Errore))
                    {
                        Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                        return false;
                    }
                }
                else
                {
                    if (!ChekMetadati2022(sPathVersamento, sPathVersamentoIndiceChiaro, CodLotto, obj_Idc2022, ref lstVersamentoFile, ref Errore))
                    {
                        Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                        return false;
                    }
                }
                // Files are copied only after every check has passed, and the deposit index itself
                // is excluded from the copy.
                if (!CopiaFileInPDA(sPathVersamento, PathPacchetto, sPathVersamentoIndice, ref Errore))
                {
                    Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                    return false;
                }

                string percorsoOutputFirmaPdV = "";
                string percorsoOutputFirmaPdV2 = "";
                // The company record supplies the preservation manager's data for the old index
                // and the file names for the new one.
                ClsASZalveNixAnagrafiDitte objAnaf = ClsASZalveNixAnagrafiDitte.GetByPk(lotto.CodiceAnagraficaDittaZalveNix);
                ClsPacchettoConservazione.SaveElaborazioneStato(0, 0, " Genera File Indice PDA  ");
                if (!ClsPacchettoConservazione.bAttivaNuovaConservazione)
                {

                    // Old-style index: the file is named after the package ID with the suffix
                    // _IPdA.xml. The manager is a legal entity unless the subject type is "F", in
                    // which case the surname field is used as the name instead of the company
                    // name.
                    percorsoOutputFirmaPdV = Path.Combine(PathPacchetto, ClsPacchettoConservazione.GetIdPacchetto(CodLotto) + "_IPdA.xml");
                    string sCognome = objAnaf.RespConserv_Cognome;
                    if (objAnaf.RespConserv_TipoSoggetto != "F")
                    {
                        sCognome = objAnaf.RespConserv_Denominazione;
                    }
                    if (!GeneraFileIndicePDA(sPathVersamentoIndiceChiaro, objTipoDoc.TestaTipoDocumento.Descrizione, sPathVersamentoIndice, PathPacchetto, lotto, objAnaf.RespConserv_CodFiscale, sCognome, objAnaf.RespConserv_Nome, percorsoOutputFirmaPdV, ref Errore))
                    {
                        Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                        return false;
                    }

                    percorsoOutputFirmaPdV2 = Path.Combine(PathPacchetto, ClsPacchettoConservazione.GetNomeIndicePdA(CodLotto));
                }
                else
                {
                    // New-style index: the file names for the unsigned and the signed index both
                    // come from GetNomefilePIndex. The boolean argument tells the two apart.
                    percorsoOutputFirmaPdV = Path.Combine(PathPacchetto, ClsPacchettoConservazione.GetNomefilePIndex(objAnaf,lotto, false));
                    if (!GeneraFileIndicePDA2022(sPathVersamentoIndiceChiaro, percorsoOutputFirmaPdV,ref Errore))
                    {
                        Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                        return false;
                    }
                    percorsoOutputFirmaPdV2 = Path.Combine(PathPacchetto, ClsPacchettoConservazione.GetNomefilePIndex(objAnaf, lotto, true));
                }
                ClsPacchettoConservazione.SaveElaborazioneStato(0, 0, "Firma File Indice PDA  ");
                // Signs the generated index and writes it to the second path. A failure here still
                // removes the whole package folder.
                if (!ClsPacchettoConservazione.FirmaFileIndice(PathPacchetto, _objDigitalSign, idCertificatoFirma, true, CodLotto, percorsoOutputFirmaPdV, percorsoOutputFirmaPdV2, ref Errore))
                {
                    Errore = TerminaConErrore(Errore,PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                    return false;
                }

                // On success only the extracted plain index is deleted, and the package folder
                // stays in place.
                ClsGestoreFiles.DeleteFile(sPathVersamentoIndiceChiaro, false);
                return true;
            }
            catch (System.Exception Exp)
            {
                // An exception logs the error and appends its text to Errore. Cleanup through
                // TerminaConErrore happens only on the explicit failure paths above.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "Crea PDA  ", Exp.ToString(), "");
                Errore = Errore + Exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// Tells whether fullPath, once fully resolved, lies under basePath. An empty base falls
        /// back to the current directory. The base gets exactly one trailing separator, so "C:\V"
        /// matches "C:\V\a.pdf" but not "C:\V2\a.pdf". "C:\V\..\W\a.pdf" resolves to "C:\W\a.pdf"
        /// and is rejected. Case is ignored.
        /// </summary>
        private static bool IsPathInsideBase(string basePath, string fullPath)
        {
            string baseFull = Path.GetFullPath(string.IsNullOrEmpty(basePath) ? Directory.GetCurrentDirectory() : basePath)
                .TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
            string targetFull = Path.GetFullPath(fullPath);
            return targetFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Cleanup for a failed Crea: deletes the partly built package folder and the extracted
        /// plain index, then hands back the error text unchanged so callers can assign it in one
        /// line.
        /// </summary>
        private static string TerminaConErrore(string Errore, string PathPacchetto, List<RapportoDiVersamentoFile> lstVersamentoFile, string sPathVersamentoIndiceChiaro)
        {

            ClsGestoreFiles.DeleteDirectory(PathPacchetto);
            ClsGestoreFiles.DeleteFile(sPathVersamentoIndiceChiaro, false);
            return Errore;
        }

        /// <summary>
        /// Loads the plain deposit index and saves it to PathXmlGenerato without changing its
        /// content. Its behaviour is the same as the three-argument overload below.
        /// </summary>
        private static bool GeneraFileIndicePDA2022(string sPathVersamentoIndiceChiaro, string tipoDocumento, string sPathVersamentoIndiceFirmato, string sPathArchiviazione, ClsASLottiTestata lotto, string PathXmlGenerato, ref string error)
        {
            try
            {
                bool bRet = true;

                XNamespace xNs;
                XElement objRoot;

                LoadIndiceChiaroPDV(sPathVersamentoIndiceChiaro, out xNs, out objRoot);

                // When security is enabled, the save runs under an Impersonator. If the
                // impersonated user is not valid, nothing is written and the method still returns
                // true.
                if (!ClsFramework.SicurezzaAbilitata)
                {
                    objRoot.Save(PathXmlGenerato);
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            objRoot.Save(PathXmlGenerato);
                        }
                    }
                }
                return bRet;
            }
            catch (System.Exception Exp)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekFileInPDV.  ", Exp.ToString(), "");
                error = error + Exp.ToString();
                return false;
            }



        }

        /// <summary>
        /// New-style package index: the plain sincro2022 index is copied into the package through
        /// an XML load and save, without changes. Any exception is logged and appended to the
        /// error, and the method returns false.
        /// </summary>
        private static bool GeneraFileIndicePDA2022(string sPathVersamentoIndiceChiaro, string PathXmlGenerato, ref string error)
        {
            try
            {
                bool bRet = true;

                XNamespace xNs;
                XElement objRoot;

                LoadIndiceChiaroPDV(sPathVersamentoIndiceChiaro, out xNs, out objRoot);

                if (!ClsFramework.SicurezzaAbilitata)
                {
                    objRoot.Save(PathXmlGenerato);
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            objRoot.Save(PathXmlGenerato);
                        }
                    }
                }
                return bRet;
            }
            catch (System.Exception Exp)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekFileInPDV.  ", Exp.ToString(), "");
                error = error + Exp.ToString();
                return false;
            }
        }


        /// <summary>
        /// Builds the old-style package index from the plain deposit index. It rewrites the Process
        /// agent as the preservation manager. When the lot's Stato is "F", it also adds a FileGroup
        /// for the lot's signed fingerprint file together with its metadata schema. The result is
        /// saved to PathXmlGenerato.
        /// </summary>
        private static bool GeneraFileIndicePDA(string sPathVersamentoIndiceChiaro, string tipoDocumento, string sPathVersamentoIndiceFirmato, string sPathArchiviazione, ClsASLottiTestata lotto, string RespConserv_CodFiscale, string RespConserv_Cognome, string RespConserv_Nome, string PathXmlGenerato, ref string error)
        {
            try
            {
                bool bRet = true;

                XNamespace xNs;
                XElement objRoot;

                LoadIndiceChiaroPDV(sPathVersamentoIndiceChiaro, out xNs, out objRoot);
                ////Aggiorna il process
                XElement nodeProcess = objRoot.Element(xNs + "Process");
                //agent
                XElement nodeAgent = nodeProcess.Element(xNs + "Agent");
                // The Process agent becomes a person acting as PreservationManager. The attributes
                // are looked up in the index namespace, so they must already exist there, or
                // SetValue throws and the catch returns false.
                nodeAgent.Attribute(xNs + "type").SetValue(sincro.AgentType.person);
                nodeAgent.Attribute(xNs + "role").SetValue(sincro.AgentRole.PreservationManager);

                //AgentID
                XElement nodeAgenId = nodeAgent.Element(xNs + "Agent_ID");
                // The agent ID gets an "IT:" prefix unless it already starts with "IT" in any
                // case. For example, "X1" becomes "IT:X1", while "IT:X1" stays the same. A code
                // shorter than two characters makes Substring throw, and that ends in the catch.
                nodeAgenId.Attribute(xNs + "scheme").SetValue(sincro.Agent_IDScheme.NationalHealthCareAuthority);
                if ((RespConserv_CodFiscale.Substring(0, 2)).ToUpper() != "IT")
                {
                    RespConserv_CodFiscale = "IT:" + RespConserv_CodFiscale;
                }
                nodeAgenId.SetValue(RespConserv_CodFiscale);

                //AgentName
                XElement nodeAgentName = nodeAgent.Element(xNs + "AgentName");
                // RemoveAll clears the node's existing children and attributes, so only the new
                // name and surname element remains.
                nodeAgentName.RemoveAll();
                sincro.NameAndSurname objNS = new sincro.NameAndSurname();
                objNS.FirstName = RespConserv_Nome;
                objNS.LastName = RespConserv_Cognome;
                string strNameAndSurname = "";
                // The name object is serialized to a string and parsed back. Its attributes, such
                // as namespace declarations, are then stripped, and the element is renamed into
                // the index namespace, so it fits in the index without stray xmlns attributes.
                bRet = SerializizerObjectToString(objNS, typeof(sincro.NameAndSurname), ref strNameAndSurname, ref error);
                if (!bRet)
                {
                    return false;
                }

                XElement xmlNameAndSurname = XElement.Parse(strNameAndSurname, LoadOptions.SetBaseUri);
                foreach (XAttribute att in xmlNameAndSurname.Attributes().ToList())
                {
                    att.Remove();
                }
                xmlNameAndSurname.Name = xNs + xmlNameAndSurname.Name.LocalName;
                nodeAgentName.Add(xmlNameAndSurname);

                //////Aggiorna Lista File Group
                if (lotto.Stato == "F")
                {
                    // The extra group is built only for lots whose Stato is "F". Its schema is the
                    // base MoreInfo XSD from the application's Xsd folder, copied into the package
                    // under a name prefixed with the package ID.
                    sincro.FileGroup objFileGroup = new sincro.FileGroup();
                    List<sincro.File> lstFileBase = new List<sincro.File>();
                    string nomeFile = ClsPacchettoConservazione.GetIdPacchetto(lotto.Codice.Value) + "_" + "baseMoreInfoMetadati.xsd";
                    string pfirma = Path.Combine(ClsFramework.PathApplicazione, Path.Combine("Xsd" , NOME_FILE_SCHEMA_BASE));
                    string pPath = Path.Combine(sPathArchiviazione, nomeFile);
                    ClsGestoreFiles.CopiaFile(pfirma, pPath, TipoImpersonator.Tutto);

                    sincro.File objFileBase = null;
                    // A non-empty error from the parameter lookup stops index generation before
                    // any signed file is copied.
                    string sPathCartellaFirmato = ClsASFDParametri.getCartellaBaseLottiFirmati(out error);
                    if (error != string.Empty)
                    {
                        return false;
                    }
                    string NomeDir = "Lotto_" + lotto.CodDescrittivo;

                    string sPercFile = Path.Combine(sPathCartellaFirmato, NomeDir);
                    // The lot's signed fingerprint file lives in a Lotto_<descriptive code> folder
                    // under the signed-lots root. It is copied into the package with the
                    // nine-digit lot code and an underscore in front of its name.
                    string pFile = sPercFile + "\\" + "FileImpronte.xml.p7m.tsd";
                    string pArch = Path.Combine(sPathArchiviazione, string.Format("{0:000000000}", lotto.Codice) + "_" + Path.GetFileName(pFile));
                    ClsGestoreFiles.CopiaFile(pFile, pArch, TipoImpersonator.Tutto);
                    // GetInfoFile hashes the copied file and fills a sincro File entry, metadata
                    // included. The entry becomes the only file of the new group.
                    if (!GetInfoFile(pArch, lotto.Codice.Value, tipoDocumento, RespConserv_CodFiscale, RespConserv_Cognome, nomeFile, false, ref error, ref bRet, ref objFileBase))
                    {
                        return false;
                    }
                    lstFileBase.Add(objFileBase);
                    objFileGroup.File = lstFileBase.ToArray();

                    //serialize e aggiorna
                    string strObjFileGroup = "";
                    bRet = SerializizerObjectToString(objFileGroup, typeof(sincro.FileGroup), ref strObjFileGroup, ref error);
                    if (!bRet)
                    {
                        return false;
                    }


                    XElement xmlObjFileGroup = XElement.Parse(strObjFileGroup, LoadOptions.SetBaseUri);
                    foreach (XAttribute att in xmlObjFileGroup.Attributes().ToList())
                    {
                        att.Remove();
                    }
                    xmlObjFileGroup.Name = xNs + xmlObjFileGroup.Name.LocalName;
                    // The new FileGroup element is inserted directly before Process, so the added
                    // group sits ahead of the Process section.
                    nodeProcess.AddBeforeSelf(xmlObjFileGroup);
                }

                if (!ClsFramework.SicurezzaAbilitata)
                {
                    objRoot.Save(PathXmlGenerato);
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            objRoot.Save(PathXmlGenerato);
                        }
                    }
                }
                return bRet;
            }
            catch (System.Exception Exp)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekFileInPDV.  ", Exp.ToString(), "");
                error = error + Exp.ToString();
                return false;
            }
        }


        /// <summary>
        /// Fills a sincro.File for the given file. It sets the format to xml, the ID to "PDA_" plus
        /// the lot code, the bare file name, the SHA-256 fingerprint and a MoreInfo pointing at
        /// nomeXsd with essential metadata. A hash error is appended to error and returns false. A
        /// metadata failure is reported through both bret and the return value.
        /// </summary>
        private static bool GetInfoFile(string sPathVersamentoIndiceFirmato, int codLotto, string tipoDocumento, string RespConserv_CodFiscale, string RespConserv_Cognome, string nomeXsd, bool bNotifica, ref string error, ref bool bret, ref sincro.File objFile)
        {
            string ErroreImpronta = "";
            ClsDocumento objDoc = new ClsDocumento(null);
            object app = objDoc.TrovaImprontaFile(sPathVersamentoIndiceFirmato, out ErroreImpronta);
            if (ErroreImpronta != string.Empty)
            {
                error = error + ErroreImpronta + Environment.NewLine;
                return false;
            }

            // The fingerprint bytes become upper-case hex without separators, the same format the
            // hash checks in this class compare against.
            string hashFile = System.BitConverter.ToString((byte[])app).Replace("-", "").Replace(" ", "");
            objFile = new sincro.File();
            objFile.format = "xml";
            objFile.ID = new sincro.Identifier();
            objFile.ID.Value = "PDA_" + codLotto.ToString(); ;
            objFile.Path = Path.GetFileName(sPathVersamentoIndiceFirmato);
            objFile.Hash = new sincro.Hash();
            objFile.Hash.Value = hashFile;
            objFile.Hash.function = "SHA-256";
            objFile.MoreInfo = new sincro.MoreInfo();
            objFile.MoreInfo.XMLScheme = nomeXsd;
            MoreInfoBase obj_MoreInfo = new MoreInfoBase();
            bret = ClsPacchettoConservazione.CreaMetadatiEssenziali(objDoc, tipoDocumento, sPathVersamentoIndiceFirmato, RespConserv_CodFiscale, RespConserv_Cognome, obj_MoreInfo, bNotifica, ref error);
            if (!bret)
            {
                return false;
            }
            objFile.MoreInfo.Item = obj_MoreInfo;
            return true;
        }

        /// <summary>
        /// Copies the deposit folder's files and its direct subfolders into the archive folder,
        /// skipping the deposit index. Progress is reported per file. Any exception is logged and
        /// the method returns false, so an interrupted copy can leave part of the files in the
        /// archive folder.
        /// </summary>
        private static bool CopiaFileInPDA(string sPathVersamento, string sPathArchiviazione, string sPathVersamentoIndice, ref string error)
        {
            try
            {
                bool bRet = true;
                string[] files = ClsGestoreFiles.GetFilesDirectories(sPathVersamento, true);

                int Massimo = files.Count();
                int Minimo = 0;
                ClsPacchettoConservazione.SaveElaborazioneStato(Massimo, Minimo, " Copia File  ");

                foreach (string strFile in files)
                {
                    Minimo = Minimo + 1;
                    ClsPacchettoConservazione.SaveElaborazioneStato(Massimo, Minimo, " Copia File  ");
                    string sPathFileTemp = "";
                    // The index is told apart from the other files by a trimmed, case-insensitive
                    // path comparison.
                    if (strFile.Trim().ToLower() != sPathVersamentoIndice.Trim().ToLower())
                    {
                        ClsGestoreFiles.CopiaFile(strFile, sPathArchiviazione, out sPathFileTemp, TipoImpersonator.Tutto);
                    }
                }
                // Each direct subfolder is created under the archive folder if it is missing, and
                // its files are copied there under the same relative name.
                string[] dirs = ClsGestoreFiles.GetSubDirectories(sPathVersamento);
                foreach (string subDir in dirs)
                {
                    string name = ClsGestoreFiles.GetNomeDirectory(subDir);
                    //Create the subfirectory.
                    string sPath = Path.Combine(sPathArchiviazione, name);
                    ClsGestoreFiles.CreaCartellaSeInesistente(sPathArchiviazione, name, true);
                    string[] filesDir = ClsGestoreFiles.GetFilesDirectories(subDir, true);
                    foreach (string file in filesDir)
                    {
                        Minimo = Minimo + 1;
                        ClsPacchettoConservazione.SaveElaborazioneStato(Massimo, Minimo, " Copia File  ");
                        string sPathFileTemp = "";
                        ClsGestoreFiles.CopiaFile(file, sPath, out sPathFileTemp, TipoImpersonator.Tutto);
                    }
                }

                return bRet;
            }
            catch (System.Exception Exp)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekFileInPDV.  ", Exp.ToString(), "");
                error = error + Exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// For every file in the old-style index, finds its element in the plain index and
        /// validates the embedded MetadatiIndici against the schema named in XMLScheme. It then
        /// queues an insert of its search indexes for the lot. Each file gets a report row marked
        /// OK or KO. Processing goes on after a failure, so every error is gathered before false is
        /// returned.
        /// </summary>
        private static bool ChekMetadati(string sPathVersamento, string sPathVersamentoIndiceChiaro, int CodLotto, sincro.IdC obj_Idc, ref List<RapportoDiVersamentoFile> lstVersamentoFile, ref string error)
        {
            try
            {
                XNamespace xNs;
                XElement objRoot;

                LoadIndiceChiaroPDV(sPathVersamentoIndiceChiaro, out xNs, out objRoot);

                bool bRet = true;
                // Clears inserts queued for this lot by an earlier run before new ones are queued
                // through AddCmdInsert.
                AS_IndiciConser.ResetInsert(CodLotto);
                foreach (sincro.FileGroup fg in obj_Idc.FileGroup)
                {
                    int Massimo = obj_Idc.FileGroup.Count();
                    int Minimo = 0;
                    ClsPacchettoConservazione.SaveElaborazioneStato(Massimo, Minimo, " Check Metadati in PdV ");
                    foreach (sincro.File _file in fg.File)
                    {
                        Minimo = Minimo + 1;
                        ClsPacchettoConservazione.SaveElaborazioneStato(Massimo, Minimo, " Check Metadati in PdV ");
                        bool bEsitoErrore = false;
                        XElement xmlFile;
                        string strErrore = "";
                        string categoria = "";
                        string ditta = "";
                        string idCampo = "";
                        if (!GetElementFile(objRoot, _file.ID.Value, xNs, out xmlFile, ref strErrore))
                        {
                            error = error + strErrore + Environment.NewLine;
                            bEsitoErrore = true;
                            bRet = false;
                        }
                        else
                        {
                            // The schema name is read from the MoreInfo XMLScheme attribute. The
                            // metadata sit in EmbeddedMetadata/MetadatiIndici, and that element is
                            // looked up without a namespace.
                            XElement xmlMoreInfo = xmlFile.Element(xNs + "MoreInfo");
                            string xmlFileSchema = xmlMoreInfo.Attribute(xNs + "XMLScheme").Value.ToString();
                            XElement xmlMeta = xmlMoreInfo.Element(xNs + "EmbeddedMetadata").Element("MetadatiIndici");

                            // The schema file is taken from the deposit folder, the same file that
                            // ChekFileInFileIndice has already checked for existence.
                            if (!ClsPacchettoConservazione.IsValid(xmlMeta, true, ref error, Path.Combine(sPathVersamento, xmlFileSchema)))
                            {
                                strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_NonCreato_ErroriValidazioneMeta, new string[] { _file.ID.Value, xmlFileSchema }) + Environment.NewLine;
                                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", strErrore, "");
                                error = error + strErrore + Environment.NewLine;
                                bEsitoErrore = true;
                                bRet = false;
                            }
                            else
                            {
                                XElement xmlObjOptions = xmlMeta.Element("IndiciRicerca");
                                Dictionary<string, string> listIndici = new Dictionary<string, string>();
                                // Each child of IndiciRicerca becomes a name to value pair. If the
                                // same element name appears twice, Dictionary.Add throws and the
                                // whole method ends in the catch.
                                foreach (XElement xml in xmlObjOptions.Nodes())
                                {
                                    listIndici.Add(xml.Name.ToString(), xml.Value.ToString());
                                }
                                string codiceCampo = _file.ID.Value;
                                // File IDs have the form <company>_<category>_<field>, and the
                                // company part may itself contain underscores. For example,
                                // "DIT_TA_CAT_5" gives idCampo "5", categoria "CAT" and ditta
                                // "DIT_TA". Fewer than three parts is reported as a missing
                                // category.
                                string[] atrCodiceCampo = codiceCampo.Split('_');
                                if (atrCodiceCampo.Length < 3)
                                {
                                    strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_NonCreato_ErroreMancanzaCategoria, new string[] { codiceCampo }) + Environment.NewLine;
                                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", strErrore, "");
                                    error = error + strErrore + Environment.NewLine;
                                    bEsitoErrore = true;
                                    bRet = false;
                                }
                                else
                                {
                                    idCampo = atrCodiceCampo[atrCodiceCampo.Length - 1];//l'id del campo è per forza l'ultimo anche se la ditta contiene _
                                    categoria = atrCodiceCampo[atrCodiceCampo.Length - 2];
                                    ditta = "";
                                    for (int i = 0; i < atrCodiceCampo.Length - 2; i++)
                                    {
                                        if (i > 0)
                                        {
                                            ditta += "_";
                                        }
                                        ditta += atrCodiceCampo[i];
                                    }
                                    if (!AS_IndiciConser.AddCmdInsert(CodLotto, listIndici, _file.Path, categoria, idCampo, ditta, ref error))
                                    {
                                        strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_NonCreato_ErroreInserimentoIndici, new string[] { error }) + Environment.NewLine;
                                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", strErrore, "");
                                        error = error + strErrore + Environment.NewLine;
                                        bEsitoErrore = true;
                                        bRet = false;
                                    }
                                }
                            }
                        }
                        // The row always carries the file's ID and path. ditta, categoria and
                        // idCampo stay empty when the file failed before the ID was split.
                        RapportoDiVersamentoFile objVFTemp = new RapportoDiVersamentoFile();
                        objVFTemp.ID = _file.ID.Value;
                        objVFTemp.ditta = ditta;
                        objVFTemp.Categoria = categoria;
                        objVFTemp.idCampo = idCampo;
                        objVFTemp.NomeFile = _file.Path;
                        if (bEsitoErrore)
                        {
                            objVFTemp.EsitoVersamento = C_ESITO_ARCHIVIATO_KO;
                            objVFTemp.NoteVersamento = strErrore;
                        }
                        else
                        {
                            objVFTemp.EsitoVersamento = C_ESITO_ARCHIVIATO_OK;
                        }
                        // The row made earlier by the file checks for this path is replaced. The
                        // lookup compares the trimmed, lower-cased stored name with the raw index
                        // path.
                        int index = lstVersamentoFile.FindIndex(x => x.NomeFile.Trim().ToLower() == _file.Path);
                        if (index >= 0)
                        {
                            lstVersamentoFile.RemoveAt(index);
                        }
                        lstVersamentoFile.Add(objVFTemp);
                    }
                }
                return bRet;
            }
            catch (System.Exception Exp)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekMetadati.  ", Exp.ToString(), "");
                error = error + Exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// Metadata check for sincro2022 indexes. It differs from ChekMetadati in three ways: the
        /// schema comes from the xmlSchema attribute, the whole EmbeddedMetadata element is
        /// validated, and the search-index values come from EntityDinamica for the lot's document
        /// type, the company, the category and the field, not from the file's own metadata.
        /// </summary>
        private static bool ChekMetadati2022(string sPathVersamento, string sPathVersamentoIndiceChiaro, int CodLotto, sincro2022.PIndex obj_Idc, ref List<RapportoDiVersamentoFile> lstVersamentoFile, ref string error)
        {
            try
            {
                XNamespace xNs;
                XElement objRoot;

                LoadIndiceChiaroPDV2022(sPathVersamentoIndiceChiaro, out xNs, out objRoot);

                bool bRet = true;
                AS_IndiciConser.ResetInsert(CodLotto);
                foreach (sincro2022.FileGroup fg in obj_Idc.FileGroup)
                {
                    int Massimo = obj_Idc.FileGroup.Count();
                    int Minimo = 0;
                    ClsPacchettoConservazione.SaveElaborazioneStato(Massimo, Minimo, " Check Metadati in PdV ");
                    foreach (sincro2022.File _file in fg.File)
                    {                        
                        Minimo = Minimo + 1;
                        ClsPacchettoConservazione.SaveElaborazioneStato(Massimo, Minimo, " Check Metadati in PdV ");
                        bool bEsitoErrore = false;
                        XElement xmlFile;
                        string strErrore = "";
                        string categoria="";
                        string ditta = "";
                        string idCampo="";
                        if (!GetElementFile(objRoot, _file.ID.Value, xNs, out xmlFile, ref strErrore))
                        {
                            error = error + strErrore + Environment.NewLine;
                            bEsitoErrore = true;
                            bRet = false;
                        }
                        else
                        {
                            XElement xmlMoreInfo = xmlFile.Element(xNs + "MoreInfo");
                            string xmlFileSchema = xmlMoreInfo.Attribute(xNs + "xmlSchema").Value.ToString();
                            XElement xmlMeta = xmlMoreInfo.Element(xNs + "EmbeddedMetadata");

                            if (!ClsPacchettoConservazione.IsValid(xmlMeta, true, ref error, Path.Combine(sPathVersamento, xmlFileSchema)))
                            {
                                strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_NonCreato_ErroriValidazioneMeta, new string[] { _file.ID.Value, xmlFileSchema }) + Environment.NewLine;
                                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", strErrore, "");
                                error = error + strErrore + Environment.NewLine;
                                bEsitoErrore = true;
                                bRet = false;
                            }
                            else
                            {
                                string codiceCampo = _file.ID.Value;
                                string[] atrCodiceCampo = codiceCampo.Split('_');
                                if (atrCodiceCampo.Length < 3)
                                {
                                    strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_NonCreato_ErroreMancanzaCategoria, new string[] { codiceCampo }) + Environment.NewLine;
                                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", strErrore, "");
                                    error = error + strErrore + Environment.NewLine;
                                    bEsitoErrore = true;
                                    bRet = false;
                                }
                                else
                                {
                                    idCampo = atrCodiceCampo[atrCodiceCampo.Length - 1];//l'id del campo è per forza l'ultimo anche se la ditta contiene _
                                    categoria = atrCodiceCampo[atrCodiceCampo.Length - 2];
                                    ditta = "";
                                    for (int i = 0; i < atrCodiceCampo.Length - 2; i++)
                                    {
                                        if (i > 0)
                                        {
                                            ditta += "_";
                                        }
                                        ditta += atrCodiceCampo[i];
                                    }


                                    // The lot header is read again for every file, to get the
                                    // document type passed to EntityDinamica.
                                    AS_Lotti_Testata lotto = AS_Lotti_Testata.GetByPk(CodLotto);
                                    string struttura = "";
                                    string strRelazioni = "";
                                    EntityDinamica.GetXmlIndiciRicera(lotto.TipoDocumento.ToString(), ClsFramework.CodiceDitta, categoria, idCampo, ref struttura, ref strRelazioni);
                                    // The returned structure is a sequence of elements with no
                                    // root. Wrapping it in IndiciRicerca turns it into one
                                    // parseable element whose children become the index values.
                                    XElement xmlObjOptions = XElement.Parse("<IndiciRicerca>" + struttura + " </IndiciRicerca>");
                                    Dictionary<string, string> listIndici = new Dictionary<string, string>();
                                    foreach (XElement xml in xmlObjOptions.Nodes())
                                    {
                                        listIndici.Add(xml.Name.ToString(), xml.Value.ToString());
                                    }

                                    if (!AS_IndiciConser.AddCmdInsert(CodLotto, listIndici, _file.Path, categoria, idCampo, ditta, ref error))
                                    {
                                        strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_NonCreato_ErroreInserimentoIndici, new string[] { error }) + Environment.NewLine;
                                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", strErrore, "");
                                        error = error + strErrore + Environment.NewLine;
                                        bEsitoErrore = true;
                                        bRet = false;
                                    }
                                }
                            }
                        }
                        RapportoDiVersamentoFile objVFTemp = new RapportoDiVersamentoFile();
                        objVFTemp.ID = _file.ID.Value;
                        objVFTemp.ditta = ditta;
                        objVFTemp.Categoria = categoria;
                        objVFTemp.idCampo = idCampo;
                        objVFTemp.NomeFile = _file.Path;
                        if (bEsitoErrore)
                        {
                            objVFTemp.EsitoVersamento = C_ESITO_ARCHIVIATO_KO;
                            objVFTemp.NoteVersamento = strErrore;
                        }
                        else
                        {
                            objVFTemp.EsitoVersamento = C_ESITO_ARCHIVIATO_OK;
                        }
                        int index = lstVersamentoFile.FindIndex(x => x.NomeFile.Trim().ToLower() == _file.Path);
                        if (index >= 0)
                        {
                            lstVersamentoFile.RemoveAt(index);
                        }
                        lstVersamentoFile.Add(objVFTemp);
                    }
                }
                return bRet;
            }
            catch (System.Exception Exp)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekMetadati.  ", Exp.ToString(), "");
                error = error + Exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// Scans the deposit folder and flags each file that is neither the index, an indexed file,
        /// a referenced schema nor a named relevant document. Paths are compared trimmed and
        /// lower-cased, and relevant documents by file name only. Each extra file is logged,
        /// appended to error and makes the result false. No exception is thrown for it.
        /// </summary>
        private static bool ChekFileInPDV(string sPathVersamento, string sPathVersamentoIndice, List<string> ElencofileXsd, List<string> Elencofile, List<string> ElencofileRelevantDocument, ref List<RapportoDiVersamentoFile> lstVersamentoFile, ref string error)
        {
            try
            {
                bool bRet = true;
                string[] files = ClsGestoreFiles.GetFilesDirectories(sPathVersamento, true);
                int Massimo = files.Count();
                int Minimo = 0;
                ClsPacchettoConservazione.SaveElaborazioneStato(Massimo, Minimo, " Check file in PdV ");
                foreach (string strFile in files)
                {
                    Minimo = Minimo + 1;
                    ClsPacchettoConservazione.SaveElaborazioneStato(Massimo, Minimo, " Check file in PdV ");
                    string fileTemp = strFile.Trim().ToLower();
                    if (((fileTemp != sPathVersamentoIndice.Trim().ToLower()) && (!Elencofile.Contains(fileTemp)) && (!ElencofileXsd.Contains(fileTemp)) && (!ElencofileRelevantDocument.Contains(Path.GetFileName(fileTemp).ToLower()))))
                    {
                        string erro = (Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_FileDaEliminare, new string[] { strFile })) + Environment.NewLine;
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", erro, "");
                        error = error + erro;
                        bRet = false;
                        RapportoDiVersamentoFile objVFTemp = new RapportoDiVersamentoFile();
                        objVFTemp.NomeFile = Path.GetFileName(fileTemp);
                        objVFTemp.EsitoVersamento = C_ESITO_ARCHIVIATO_KO;
                        objVFTemp.NoteVersamento = erro;
                        // The KO row for an extra file replaces an existing row with the same
                        // lower-cased name. When no such row exists, none is added.
                        int index = lstVersamentoFile.FindIndex(x => x.NomeFile.Trim().ToLower() == objVFTemp.NomeFile);
                        if (index >= 0)
                        {
                            lstVersamentoFile.RemoveAt(index);
                            lstVersamentoFile.Add(objVFTemp);
                        }
                    }
                }
                return bRet;
            }
            catch (System.Exception Exp)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekFileInPDV.  ", Exp.ToString(), "");
                error = error + Exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// For every file in the old-style index, checks that it exists inside the deposit folder
        /// and that its SHA-256 matches the index. It also checks, once per distinct schema path,
        /// that the file's XMLScheme schema exists. Found files and schemas are added to Elencofile
        /// and ElencofileXsd for ChekFileInPDV. Each file gets an OK or KO report row, and errors
        /// are gathered before the method returns.
        /// </summary>
        private static bool ChekFileInFileIndice(string sPathVersamento, sincro.IdC obj_Idc, int CodLotto, ref List<string> ElencofileXsd, ref List<string> Elencofile, ref List<RapportoDiVersamentoFile> lstVersamentoFile, ref string error)
        {
            try
            {
                bool bRet = true;
                string pathXsdAllegato = "";

                int TotGroup = obj_Idc.FileGroup.Count();
                int ProgGroup = 0;
                foreach (sincro.FileGroup fg in obj_Idc.FileGroup)
                {
                    ProgGroup = ProgGroup + 1;
                    ClsPacchettoConservazione.SaveElaborazioneStato(TotGroup, ProgGroup, "Estrazione info dei  file( esistenza, calcolo impronta...)  ");
                    // A group without files is skipped after its progress step, so an empty
                    // FileGroup does not count as an error.
                    if (fg.File == null) continue;
                    int TotFile = fg.File.Count();
                    int ProgFile = 0;
                    foreach (sincro.File _file in fg.File)
                    {
                        ProgFile = ProgFile + 1;
                        ClsPacchettoConservazione.SaveElaborazioneStato(TotFile, ProgFile, "Gruppo " + ProgGroup.ToString() + " Estrazione info dei  file( esistenza, calcolo impronta...) ");
                        RapportoDiVersamentoFile objVFTemp = new RapportoDiVersamentoFile();
                        objVFTemp.NomeFile = _file.Path;
                        bool bErr = false;
                        string sErroreFile = "";
                        //controllo se il file fisicamente esiste nel pacchetto di versamento

                        string name = Path.Combine(sPathVersamento, _file.Path);
                        string nameDoc = name;
                        // An index path that resolves outside the deposit folder is reported in
                        // the same way as a missing file.
                        if (!IsPathInsideBase(sPathVersamento, name) || !ClsGestoreFiles.EsistenzaFile(name, true))
                        {
                            sErroreFile = sErroreFile + Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_FileMancanteInPDA, new string[] { name }) + Environment.NewLine;
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), sErroreFile, "");
                            bErr = true;
                            error = error + sErroreFile;
                            bRet = false;
                        }
                        else
                        {
                            // Only files that exist are recorded as expected. A missing file is
                            // reported here, not again as an extra file later.
                            Elencofile.Add(nameDoc.Trim().ToLower());
                            //controllo se l'impronta del file coincide con quella  dell'indice
                            string sError = "";
                            ClsDocumento objDoc = new ClsDocumento(null);
                            object app = objDoc.TrovaImprontaFile(name, out sError);
                            if (!string.IsNullOrEmpty(sError))
                            {
                                sErroreFile = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_ErroreCalcoloImpronta, new string[] { name, sError }) + Environment.NewLine;
                                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), sErroreFile, "");
                                bErr = true;
                                error = error + sErroreFile;
                                bRet = false;
                            }
                            else
                            {
                                string impronta = System.BitConverter.ToString((byte[])app).Replace("-", "").Replace(" ", "");
                                // The computed hex is compared with the index hash by ordinal
                                // string comparison, so the index value must be upper-case hex
                                // without separators for a match.
                                if (impronta != _file.Hash.Value)
                                {
                                    sErroreFile = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_ImprontaNonCoincidente, new string[] { name }) + Environment.NewLine;
                                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), sErroreFile, "");
                                    bErr = true;
                                    error = error + sErroreFile;
                                    bRet = false;
                                }
                            }
                            //Controllo che non ci siano più file xsd per xsd, nel caso ce ne siano segnalo errore.
                            pathXsdAllegato = Path.Combine(sPathVersamento, _file.MoreInfo.XMLScheme).Trim().ToLower();
                            if (!ElencofileXsd.Contains(pathXsdAllegato))
                            {
                                if (!IsPathInsideBase(sPathVersamento, pathXsdAllegato) || !ClsGestoreFiles.EsistenzaFile(pathXsdAllegato, true))
                                {
                                    sErroreFile = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_XsdMancanteInPDA, new string[] { pathXsdAllegato }) + Environment.NewLine;
                                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), sErroreFile, "");
                                    bErr = true;
                                    error = error + sErroreFile;
                                    bRet = false;
                                }
                                else
                                {
                                    ElencofileXsd.Add(pathXsdAllegato);
                                }
                            }
                        }
                        if (bErr)
                        {
                            objVFTemp.EsitoVersamento = C_ESITO_ARCHIVIATO_KO;
                            objVFTemp.NoteVersamento = sErroreFile;
                        }
                        else
                        {
                            objVFTemp.EsitoVersamento = C_ESITO_ARCHIVIATO_OK;
                        }
                        int index = lstVersamentoFile.FindIndex(x => x.NomeFile.Trim().ToLower() == _file.Path);
                        if (index >= 0)
                        {
                            lstVersamentoFile.RemoveAt(index);
                        }
                        lstVersamentoFile.Add(objVFTemp);
                    }

                }

                return bRet;
            }

            catch (System.Exception Exp)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekFileInPDV.  ", Exp.ToString(), "");
                error = error + Exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// Extracts the plain XML from the signed deposit index, deserializes it into the sincro
        /// model, then validates it against the sincro XSD. The extracted path is returned through
        /// pathXml even when validation fails, so the caller can delete it. An exception replaces
        /// Errore with its text.
        /// </summary>
        private static bool ChekIndiceConformeSincro(ClsDigitalSign _objDigitalSign, ref string Errore, string PathPacchetto, string sPathVersamento, ref sincro.IdC obj_Idc, out string pathXml)
        {
            pathXml = "";
            try
            {
                ////Leggi file indice
                string estensioneFile = Path.GetExtension(sPathVersamento);
                if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(sPathVersamento, out pathXml, estensioneFile, true, true))
                {
                    Errore = Errore + "Errore in fase di estrazione file in chiaro da file firmato.";
                    return false;
                }

                // Deserialization runs before XSD validation, so a document that cannot be
                // deserialized ends in the catch, not in the validation message.
                DeserirializerSincro(ref obj_Idc, pathXml);



                List<ClsXml.XsdValidazione> lstValidazione = XsdConservazione(sPathVersamento);
                ClsXml obj_Xml = new ClsXml();
                if (!obj_Xml.ValidazioneXml(pathXml, lstValidazione, ref Errore))
                {
                    Errore = "Attenzione file xml non validato. " + Environment.NewLine + Errore; ;
                    return false;
                }
                return true;
            }
            catch (System.Exception Exp)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekIndiceConformeSincro.  ", Exp.ToString(), "");
                Errore = Exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// Same steps as ChekIndiceConformeSincro, using the sincro2022 PIndex model and the
        /// sincro-v2 schema.
        /// </summary>
        private static bool ChekIndiceConformeSincro2022(ClsDigitalSign _objDigitalSign, ref string Errore, string PathPacchetto, string sPathVersamento, ref sincro2022.PIndex obj_Idc, out string pathXml)
        {
            pathXml = "";
            try
            {
                ////Leggi file indice
                string estensioneFile = Path.GetExtension(sPathVersamento);
                if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(sPathVersamento, out pathXml, estensioneFile, true, true))
                {
                    Errore = Errore + "Errore in fase di estrazione file in chiaro da file firmato.";
                    return false;
                }

                DeserirializerSincro2022(ref obj_Idc, pathXml);

                List<ClsXml.XsdValidazione> lstValidazione = XsdConservazione2022(sPathVersamento);
                ClsXml obj_Xml = new ClsXml();
                if (!obj_Xml.ValidazioneXml(pathXml, lstValidazione, ref Errore))
                {
                    Errore = "Attenzione file xml non validato. " + Environment.NewLine + Errore; ;
                    return false;
                }
                return true;
            }
            catch (System.Exception Exp)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekIndiceConformeSincro.  ", Exp.ToString(), "");
                Errore = Exp.ToString();
                return false;
            }
        }

        private static bool ChekFileInFileIndice2022(string sPathVersamento, sincro2022.PIndex obj_Idc, int CodLotto, ref List<string> ElencofileXsd, ref List<string> Elencofile, ref List<RapportoDiVersamentoFile> lstVersamentoFile, ref string error)
        {
            try
            {
                bool bRet = true;
                string pathXsdAllegato = "";

                int TotGroup = obj_Idc.FileGroup.Count();
                int ProgGroup = 0;
                foreach (sincro2022.FileGroup fg in obj_Idc.FileGroup)
                {
                    ProgGroup = ProgGroup + 1;
                    ClsPacchettoConservazione.SaveElaborazioneStato(TotGroup, ProgGroup, "Estrazione info dei  file( esistenza, calcolo impronta...)  ");
                    if (fg.File == null) continue;
                    int TotFile = fg.File.Count();
                    int ProgFile = 0;
                    foreach (sincro2022.File _file in fg.File)
                    {
                        ProgFile = ProgFile + 1;
                        ClsPacchettoConservazione.SaveElaborazioneStato(TotFile, ProgFile, "Gruppo " + ProgGroup.ToString() + " Estrazione info dei  file( esistenza, calcolo impronta...) ");
                        RapportoDiVersamentoFile objVFTemp = new RapportoDiVersamentoFile();
                        objVFTemp.NomeFile = _file.Path;
                        bool bErr = false;
                        string sErroreFile = "";
                        //controllo se il file fisicamente esiste nel pacchetto di versamento
                        string pathFileDaoccorrenza = _file.Path;
                        if (pathFileDaoccorrenza.Length > 7 && pathFileDaoccorrenza.Substring(0, 7).ToLower() == "file://")
                        {
                            pathFileDaoccorrenza = pathFileDaoccorrenza.Substring(7).Replace("/", "\\");
                        }
                        string name = Path.Combine(sPathVersamento, pathFileDaoccorrenza);
                        if (!IsPathInsideBase(sPathVersamento, name) || !ClsGestoreFiles.EsistenzaFile(name, true))
                        {
                            sErroreFile = sErroreFile + Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_FileMancanteInPDA, new string[] { name }) + Environment.NewLine;
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), sErroreFile, "");
                            bErr = true;
                            error = error + sErroreFile;
                            bRet = false;
                        }
                        else
                        {
                            // The expected-file entry stores the resolved path, with the URI
                            // prefix already removed, so that ChekFileInPDV matches it against
                            // real folder contents.
                            Elencofile.Add(name.Trim().ToLower());
                            //controllo se l'impronta del file coincide con quella  dell'indice
                            string sError = "";
                            ClsDocumento objDoc = new ClsDocumento(null);
                            object app = objDoc.TrovaImprontaFile(name, out sError);
                            if (!string.IsNullOrEmpty(sError))
                            {
                                sErroreFile = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_ErroreCalcoloImpronta, new string[] { name, sError }) + Environment.NewLine;
                                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), sErroreFile, "");
                                bErr = true;
                                error = error + sErroreFile;
                                bRet = false;
                            }
                            else
                            {
                                string impronta = System.BitConverter.ToString((byte[])app).Replace("-", "").Replace(" ", "");
                                if (impronta != _file.Hash.Value)
                                {
                                    sErroreFile = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_ImprontaNonCoincidente, new string[] { name }) + Environment.NewLine;
                                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), sErroreFile, "");
                                    bErr = true;
                                    error = error + sErroreFile;
                                    bRet = false;
                                }
                            }
                            //Controllo che non ci siano più file xsd per xsd, nel caso ce ne siano segnalo errore.
                            pathXsdAllegato = Path.Combine(sPathVersamento, _file.MoreInfo.xmlSchema).Trim().ToLower();
                            if (!ElencofileXsd.Contains(pathXsdAllegato))
                            {
                                if (!IsPathInsideBase(sPathVersamento, pathXsdAllegato) || !ClsGestoreFiles.EsistenzaFile(pathXsdAllegato, true))
                                {
                                    sErroreFile = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PDA_XsdMancanteInPDA, new string[] { pathXsdAllegato }) + Environment.NewLine;
                                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), sErroreFile, "");
                                    bErr = true;
                                    error = error + sErroreFile;
                                    bRet = false;
                                }
                                else
                                {
                                    ElencofileXsd.Add(pathXsdAllegato);
                                }
                            }
                        }
                        if (bErr)
                        {
                            objVFTemp.EsitoVersamento = C_ESITO_ARCHIVIATO_KO;
                            objVFTemp.NoteVersamento = sErroreFile;
                        }
                        else
                        {
                            objVFTemp.EsitoVersamento = C_ESITO_ARCHIVIATO_OK;
                        }
                        // The lookup uses the raw index path, URI prefix included, because the
                        // report row's NomeFile was set from that raw value.
                        int index = lstVersamentoFile.FindIndex(x => x.NomeFile.Trim().ToLower() == _file.Path);
                        if (index >= 0)
                        {
                            lstVersamentoFile.RemoveAt(index);
                        }
                        lstVersamentoFile.Add(objVFTemp);
                    }

                }

                return bRet;
            }

            catch (System.Exception Exp)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekFileInPDV.  ", Exp.ToString(), "");
                error = error + Exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// Reads the file as UTF-8 text into an XmlDocument. No XmlResolver is set, so external
        /// resources are not fetched, and whitespace is preserved. The root element is then
        /// deserialized into sincro.IdC. Any failure propagates to the caller.
        /// </summary>
        private static void DeserirializerSincro(ref sincro.IdC obj_Idc, string pathXml)
        {
            XmlDocument xdoc = new XmlDocument();
            xdoc.XmlResolver = null;
            string readText = File.ReadAllText(pathXml, Encoding.UTF8);
            xdoc.PreserveWhitespace = true;
            xdoc.LoadXml(readText);
            XmlNodeReader xreader = new XmlNodeReader(xdoc.DocumentElement);
            XmlSerializer xser = new XmlSerializer(typeof(sincro.IdC));
            obj_Idc = (sincro.IdC)xser.Deserialize(xreader);
        }

        /// <summary>
        /// Same reading steps as DeserirializerSincro, deserializing into sincro2022.PIndex.
        /// </summary>
        private static void DeserirializerSincro2022(ref sincro2022.PIndex obj_Idc, string pathXml)
        {
            XmlDocument xdoc = new XmlDocument();
            xdoc.XmlResolver = null;
            string readText = File.ReadAllText(pathXml, Encoding.UTF8);
            xdoc.PreserveWhitespace = true;
            xdoc.LoadXml(readText);
            XmlNodeReader xreader = new XmlNodeReader(xdoc.DocumentElement);
            XmlSerializer xser = new XmlSerializer(typeof(sincro2022.PIndex));
            obj_Idc = (sincro2022.PIndex)xser.Deserialize(xreader);
        }

        /// <summary>
        /// Returns a one-entry validation list that maps the sincro namespace to the sincro XSD in
        /// the application's Xsd folder.
        /// </summary>
        private static List<ClsXml.XsdValidazione> XsdConservazione(string sPathVersamento)
        {
            List<ClsXml.XsdValidazione> lstValidazione = new List<ClsXml.XsdValidazione>();

            ClsXml.XsdValidazione objValidazione = new ClsXml.XsdValidazione();
            objValidazione.strNamespace = "http://www.uni.com/U3011/sincro/";
            objValidazione.pathXsd = Path.Combine(ClsFramework.PathApplicazione, Path.Combine("Xsd" , NOME_FILE_SCHEMA_XSD_SINCRO));

            lstValidazione.Add(objValidazione);

            return lstValidazione;
        }

        /// <summary>
        /// Returns a one-entry validation list that maps the sincro-v2 namespace to the 2022 XSD in
        /// the application's Xsd folder.
        /// </summary>
        private static List<ClsXml.XsdValidazione> XsdConservazione2022(string sPathVersamento)
        {
            List<ClsXml.XsdValidazione> lstValidazione = new List<ClsXml.XsdValidazione>();

            ClsXml.XsdValidazione objValidazione = new ClsXml.XsdValidazione();
            objValidazione.strNamespace = "http://www.uni.com/U3011/sincro-v2/";
            objValidazione.pathXsd = Path.Combine(ClsFramework.PathApplicazione, Path.Combine("Xsd", NOME_FILE_SCHEMA_XSD_SINCRO_2022));

            lstValidazione.Add(objValidazione);

            return lstValidazione;
        }
        /// <summary>
        /// Static auto-property, so its value is shared by every caller in the process.
        /// </summary>
        public static Array lstArray
        {
            get;
            set;
        }
    }
}
