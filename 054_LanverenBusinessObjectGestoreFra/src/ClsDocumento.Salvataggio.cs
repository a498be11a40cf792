/*
 * Saves one ClsDocumento and returns success as a bool, with any message in strMsg. It first runs
 * a chain of guards: substitute-archiving packages and receipts, electronic-invoice state, the
 * historicised state, write permission, locked lots and revision locks. The first guard that fails
 * returns false at once. It then validates the ValoriCorpo values and fills their system fields. A
 * new document (IdDocumento 0) has its file stored, receives a progressive id and is inserted; an
 * existing one is updated in place or, for a versioned category, closed and saved again as a new
 * revision. Post-save steps run BusSalvataggio, folder links, notifications, multi-file
 * associations and visibility users, and any exception becomes a false result carrying the
 * exception message.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Xml.Serialization;
using System.IO;
using System.Linq;

//Class used to access a data.
//
//<remarks>
// Documento
//</remarks>
// 
using System.Data.SqlClient;
using System.Xml.Serialization;
using System.IO;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.Model.DB;
using System.Collections.Generic;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {

		#region Metodi Private

		/// Method for the management of the save operation.
		private bool SalvaDocumento(bool bAssociazioneDifferita, bool FromFE, out string strMsg, bool bControllaObbligatorieta)
		{
			// bRet stays false until every step has passed and is set true only at the very end,
			// so any early return or caught exception yields false.
			bool bRet = false;
            // Becomes true only when an existing revisioned document whose UltimaRev field is "N"
            // is saved while revision edits are not blocked; it later skips the new-revision
            // branch and forces the BusSalvataggio call.
            bool aggiornaDocumenti = false;
			strMsg = "";
            // Filled by InserimentoFileArchiviato through ref and deleted near the end, after the
            // record has been saved.
            string PathImpersonezioneTemp = "";

            try
            {
                // A record already tied to substitute-archiving index packages cannot be saved;
                // the error text goes to strMsg and the same error is raised through GestException
                // before returning false.
                if (ClsArchiviazSostitutiva.IsRecordAssociatoASindiciPacchetti(ClsFramework.CodiceDitta, Convert.ToInt32(IdCategoria), Convert.ToInt32(IdDocumento)))
                {
                    strMsg = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.CategoriaAssociataASindici);
                    Utility.ClsException.GestException(Utility.enumErrore.CategoriaAssociataASindici, Utility.enumErrorType.ERRORE);
                    return false;
                }

                // Same guard for records tied to package receipts, which are reported as not
                // modifiable.
                if (ClsArchiviazSostitutiva.IsRecordAssociatoASricevutePacchetti(ClsFramework.CodiceDitta, Convert.ToInt32(IdCategoria), Convert.ToInt32(IdDocumento)))
                {
                    strMsg = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.RecordAssociatoAdRicevutaNonModificabile);
                    Utility.ClsException.GestException(Utility.enumErrore.RecordAssociatoAdRicevutaNonModificabile, Utility.enumErrorType.ERRORE);
                    return false;
                }

                // An electronic-invoice document can be saved only when the call comes from that
                // flow (FromFE), or it is manually archived, or its state still allows edits; for
                // example isFE true, FromFE false, not manual and state not editable fails here.
                if (this.isFE && !FromFE
                         && !this.isFE_Arc_Manuale
                         && !this.IsFE_Stato_Modificabile)
                {
                    strMsg = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.FEArchiviazioneMancanzaCTRLs);
                    Utility.ClsException.GestException(Utility.enumErrore.FEArchiviazioneMancanzaCTRLs, Utility.enumErrorType.ERRORE);
                    return false;
                }


                //check documento non modificabile
                if (this.isStoricizzato)
                {
                    // A historicised document is read-only, so saving it is refused with the
                    // not-modifiable error.
                    strMsg = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.DocumentoNonModificabile);
                    Utility.ClsException.GestException(Utility.enumErrore.DocumentoNonModificabile, Utility.enumErrorType.ERRORE);
                    return false;
                }

                // The file manager's static sender is set before any file operation below uses it.
                Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.senderStatico = senderStatico;

                // Set by GetPermessoDocumento through ref and by the fallbacks below; later it
                // also decides whether the extended per-field insert permissions are checked.
                bool bRecordInAUtenzaCat = false;
                // The write-permission check runs only on a direct save (not a deferred
                // association), without the bypass flag, and only for a new document (idDocumento
                // 0) whose category permission is not Scrive; existing documents skip it entirely.
                if (!bAssociazioneDifferita)
					if (!ClsFramework.IsBypassControlliDocFascicoli)
						if (GetPermessoDocumento(Convert.ToInt32(IdCategoria), this, ref bRecordInAUtenzaCat) != Utility.ClsStrutture.enumPermessi.Scrive && idDocumento == 0)
						{
							//-----------> Aggiunta gestione



							DataTable dt = Model.DB.UtenteVisibilita.GetCategoriaByUtenteDitta(ClsFramework.Login, true, idCategoria);


							// First fallback: any row in the user's category visibility for this
							// category grants the save.
							if (dt != null && dt.Rows.Count > 0)
							{
								bRecordInAUtenzaCat = true;
							}


							// Second fallback, only for revisioned categories: the first
							// visibility entry must carry a positive IdCampo for this same
							// category, and the user must have Scrive on that assigned document.
							if (bRecordInAUtenzaCat == false)
							{
								if (objUtentiDocumentiVisione != null)
								{
									if (objUtentiDocumentiVisione.Count > 0)
									{
										if (gestisciRevisioni == true)
										{
											if (objUtentiDocumentiVisione[0].IdCampo > 0)
											{
												if (objUtentiDocumentiVisione[0].CodiceCategoria == idCategoria.Value)
												{
													if (Model.DB.DocumentiVisione.DocumentoAssegnatoPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, idCategoria.Value, objUtentiDocumentiVisione[0].IdCampo) == Utility.ClsStrutture.enumPermessi.Scrive)
													{
														bRecordInAUtenzaCat = true;
													}

												}
											}
										}

									}
								}

							}



							//<---- fine gestione

							if (!bRecordInAUtenzaCat)
							{
								// Both strMsg and the raised error carry the login and the
								// category name as message arguments.
								strMsg =
									Utility.clsErrori.GetErrorDescription(Utility.enumErrore.UtenteSenzaPermessiDiScritturaSuCategoria,
										new string[] { ClsFramework.Login, ClsCategoria.TrovaNomeCategoria((int)idCategoria) });

								Utility.ClsException.GestException(Utility.enumErrore.UtenteSenzaPermessiDiScritturaSuCategoria, Utility.enumErrorType.ERRORE,
									new string[] { ClsFramework.Login, ClsCategoria.TrovaNomeCategoria((int)idCategoria) });

								return false;

							}

						}

                //--------------->

                if (IdDocumento != 0)
                {
                    // For an existing document, a file linked to lots that are suspended or
                    // already sent blocks the save; this is raised at information level, not error
                    // level.
                    if (ClsArchiviazSostitutiva.IsFileCollegatoALottiNonAperti(Convert.ToInt32(idCategoria), Convert.ToInt32(idDocumento)))
                    {
                        strMsg = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.LottoSospesoOGiaSpedito);
                        Utility.ClsException.GestException(Utility.enumErrore.LottoSospesoOGiaSpedito, Utility.enumErrorType.INFORMAZIONE);
                        return false;
                    }

                    if (!bAssociazioneDifferita)
                    {
                        // With the global block on revision edits, saving a revisioned document
                        // whose UltimaRev field is "N" (an older revision) is refused. Find
                        // returns null when no value has that system name, so reading .Valore
                        // throws and the outer catch turns it into false.
                        if (ClsParametri.GetRecordParametri().BloccaModificheRevisioni)
                        {
                            if (this.gestisciRevisioni == true)
                            {
                                if (ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_UltimaRev)).Valore == "N")
                                {
                                    strMsg = Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ModificheSuRevisioni);
                                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ModificheSuRevisioni, Utility.enumErrorType.ERRORE);
                                    return false;
                                }
                            }
                        }
                        else
                        {
                            // Without the block, editing an older revision of a revisioned
                            // document is allowed but flagged in aggiornaDocumenti, which later
                            // sends it to the plain update instead of creating a new revision.
                            if (ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_UltimaRev)).Valore == "N")
                            {
                                if (gestisciRevisioni == true)
                                {
                                    aggiornaDocumenti = true;
                                }

                            }

                        }
                    }

                    // A known full creation timestamp is written back into the creation-date field
                    // so the update keeps it.
                    if (DataCreazioneCompleto != DateTime.MinValue)
                    {
                        ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_DataCreazione)).Valore = DataCreazioneCompleto.ToString();
                    }

                }
                //--------------->
                //Inserisco le informazioni del protocollo nei campi di sistema
                ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_TipoProtocollo)).Valore = this.TipoProtocollo;
                // Protocol type and series are copied into their system fields before validation,
                // so they are stored with the row.
                ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_SerieProtocollo)).Valore = this.SerieProtocollo;


                //Validazione dei tipi dati dei valori dei campi presenti nei valorcorpocategoria
                foreach (ValoriCorpoDocumento valoriCorpoDocumento in ValoriCorpo)
				{
					// Each value receives the current senderPerGestore before its own validation
					// runs.
					valoriCorpoDocumento.senderPerGestore = senderPerGestore;
					string outMessage = String.Empty;
                    // A value that fails type validation, or the obligation check when
                    // bControllaObbligatorieta is true, stops the save; outMessage is not copied,
                    // so strMsg is still empty when this returns.
                    if (!valoriCorpoDocumento.ValidaTipoDato(out outMessage, bControllaObbligatorieta))
						return false;
					//!!! non usare più "!" per separare le varie fiche in stringhe.
					if (valoriCorpoDocumento.Valore != null)
					{
						// Every pipe in a stored value becomes an exclamation mark, e.g. "a|b" is
						// stored as "a!b".
						valoriCorpoDocumento.Valore = valoriCorpoDocumento.Valore.Replace("|", "!");
					}
					// Uniqueness of fields marked Univoco is checked only when
					// bControllaObbligatorieta is true, and a duplicate value fails the save with
					// a dedicated error.
					if (valoriCorpoDocumento.CorpoCat.Univoco && bControllaObbligatorieta &&
						!Model.DB.EntityDinamica.CheckCampoUnivocoDuplicato((int)idCategoria, (int)idDocumento, ClsFramework.CodiceDitta, valoriCorpoDocumento.CorpoCat.Nome, valoriCorpoDocumento.CorpoCat.Tipo, valoriCorpoDocumento.Valore))
					{
						strMsg = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ValoreCampoUnivocoDuplicato);
						Utility.ClsException.GestException(Utility.enumErrore.ValoreCampoUnivocoDuplicato, Utility.enumErrorType.ERRORE);
						return false;
					}

				}

				//Valorizza i campi di sistema
				ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_DataUltimaModifica)).Valore = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
				// Last-modified time (year/month/day and 24-hour time, set just above), the
				// operator login and UltimaRev "S" are set on every save, new or existing, so the
				// saved row is always marked as the latest revision.
				ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_OperatoreUltimaModifica)).Valore = ClsFramework.Login;
                ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_UltimaRev)).Valore = "S";

                // Company code, creator and creation date are filled only for new records.
                if (idDocumento == 0)
				{
                    ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_CodiceDitta)).Valore = ClsFramework.CodiceDitta;
                    // The creator becomes the current login only when the field is blank after
                    // trimming, so a creator already present is kept.
                    if (String.IsNullOrEmpty(ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_OperatoreCreatore)).Valore.Trim()))
                        ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_OperatoreCreatore)).Valore = ClsFramework.Login;

					string DataOriginaleCreazione = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(
						ClsConfigSystemVariables.CorpoCategoria_DataCreazione)).Valore;

					//la variabile DefaultValueDataCreazione non supporta diversamente il caso di documenti duplicati che la legge
					//xke da documenti revisionati  y la allinea all'attuale data torna a salvare il documento duplicato
					string DefaultValueDataCreazione = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(
						ClsConfigSystemVariables.CorpoCategoria_DataCreazione)).CorpoCat.ValDefault;


					// Duplicated documents keep their creation date. Otherwise the condition is
					// true unless the stored value is exactly "01/01/1900" and differs from the
					// field default: an empty value or any other date is replaced by the current
					// time, while "01/01/1900" survives only when the default is something else.
					if (!IsFromDuplicazione)
					{
						if (String.IsNullOrEmpty(DataOriginaleCreazione) || DataOriginaleCreazione != "01/01/1900" || DataOriginaleCreazione == DefaultValueDataCreazione)
						{
							ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_DataCreazione)).Valore = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
						}
					}

				}

                // When the file was checked out for extraction, saving clears the extracting user
                // and path and resets the extraction date, which releases that lock.
                if (this.isLockFileEstratto)
                {
                    ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_UtenteFileEstratto)).Valore = String.Empty;
                    ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_DataFileEstratto)).Valore = new DateTime(1900, 1, 1, 0, 0, 0, 0).ToString();
                    ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_PathFileEstratto)).Valore = String.Empty;
                }

                string PathFileArchivioAssoluto = String.Empty;

				var NomeFileArchivio = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(
						ClsConfigSystemVariables.CorpoCategoria_NomeFileOriginale));
				// The original file name is required; an empty name stops the save before any path
				// or file work.
				if (NomeFileArchivio.Valore.Equals(String.Empty))
				{
					strMsg = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.InserimentoFileNomeAssente);
					Utility.ClsException.GestException(Utility.enumErrore.InserimentoFileNomeAssente, Utility.enumErrorType.ERRORE);
					return false;
				}

				string nomeFileArchivio = NomeFileArchivio.Valore;

				DateTime? scadFirma = null;

                // Only new documents are checked for a digital signature. When signed, and either
                // signed substitute archiving is enabled or the call comes from the FE flow, the
                // certificate expiry is read, and a failed read leaves scadFirma null.
                if (IdDocumento == 0 && IsFileFirmato(PathCompletoFile, false))
                {
                    IsFirmato = true;
                    if (ClsArchiviazSostitutiva.ArchiviazioneSostitutivaFirmaDigitaleConsentita() || FromFE)
                    {
                        string insiemeFirmatari = "";
                        if (!GetDataScadenzaCertificato(PathCompletoFile, false, out scadFirma, out insiemeFirmatari))
                        {
                            scadFirma = null;
                        }

                    }
                }


                var newPathRel = String.Empty;
                // Derives both the absolute archive path and the relative storage path from
                // category, file name and signature settings; both feed the file saves below.
                if (!ClsGestoreFiles.GetNewPathRelativo((int)idCategoria, nomeFileArchivio,
                    this.IsFirmato, ClsArchiviazSostitutiva.ArchiviazioneSostitutivaFirmaDigitaleConsentita(), out PathFileArchivioAssoluto, out newPathRel))
                {
                    strMsg = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.PathFileSostitutivaNuovoNonValido);
                    Utility.ClsException.GestException(Utility.enumErrore.PathFileSostitutivaNuovoNonValido, Utility.enumErrorType.ERRORE);
                    return false;
                }


                List<Notifiche> notificheAdaInviare = new List<Notifiche>();
                // Notifications are prepared here, before the record changes, and sent only after
                // every save step has succeeded.
                ClsNotifiche.chekInvioEmail(this, out notificheAdaInviare);

                Boolean isAbilitatoAssociazioneMultifile = false;
                // Extended per-field insert permissions are checked only on a direct save without
                // bypass and when bRecordInAUtenzaCat was set above; the controlled fields, joined
                // with ", ", go into the error arguments with the category name.
                if (!bAssociazioneDifferita && !ClsFramework.IsBypassControlliDocFascicoli)
					if (bRecordInAUtenzaCat)
					{
						if (!Model.DB.EntityDinamica.ChekPermessiInsert(ClsFramework.Login, idCategoria.Value, GetListValoriCorpoCategoria(ValoriCorpo)))
						{
							var campi =
                                Model.DB.EntityDinamica.GetCampiControllatiPermessiEstesi(ClsFramework.Login, idCategoria.Value);

							string campiAnomali = "";
							if (campi != null)
							{
								campiAnomali = string.Join(", ", campi.ToArray());
							}

							strMsg =
								Utility.clsErrori.GetErrorDescription(Utility.enumErrore.InserimentoCampiPermessi);
							Utility.ClsException.GestException(Utility.enumErrore.InserimentoCampiPermessi, Utility.enumErrorType.ERRORE,
							  new string[] { ClsCategoria.TrovaNomeCategoria((int)idCategoria), campiAnomali });


							return false;

						}

					}

                
                //Salvataggio del documento (sul db e su disco) e post codice
                if (IdDocumento == 0)
				{
					// Multi-file associations are written at the end only for a newly inserted
					// document.
					isAbilitatoAssociazioneMultifile = true;

					//Inserisco il file
					if (IsFirmato)
					{
						string fileOriginale = string.Empty;

                        // A signed file marks the signature field "S" and, when an expiry was
                        // read, stores it as a short date and registers the expiry check for the
                        // category.
                        ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_FirmaDigitale)).Valore = "S";

                        if(scadFirma != null)
                        {
                            ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_Scadenza)).Valore = scadFirma.Value.ToShortDateString();
                            ClsAS_CheckScadenzaCertificato.ChekScadenzaValorizzata((int)idCategoria, scadFirma);
                        }

                        Boolean isCriptato = false;
						int numeroPagine = 0;
						// The signed stream is saved at newPathRel, which can change through ref;
						// the call reports whether it was encrypted and its page count, both
						// copied into the document.
						if (ClsGestoreFiles.SalvaFileByPathRelativo(StreamFile, IsCategoriaCriptata, ref newPathRel, true, creaThumb, ref isCriptato, ref numeroPagine))
						{
							IsDocumentoCriptato = isCriptato;
							ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_NumeroPagine)).Valore = numeroPagine.ToString();

							// Absolute path of the signed file just saved, used as the source for
							// extracting its original content.
							var PathAssolutoNuovoPercFileEstrazione = ClsGestoreFiles.GetPathAssoluto(newPathRel, true);

							// For signed XML the archived file is inserted directly, and the
							// envelope extraction below is skipped.
							if (IsXmlFirmato)
							{
								if (!InserimentoFileArchiviato("SalvaDocumento", ref PathFileArchivioAssoluto, ref PathImpersonezioneTemp))
								{
									return false;
								}
							}



							//prova per estrazione originale
							string estensioneNew = string.Empty;

							if (ClsGestoreFiles.TrovaEstensione(newPathRel, out estensioneNew))
							{
								if (!IsXmlFirmato)
								{
									// For .p7m or .tsd envelopes the original content is extracted
									// and saved at the archive path; other extensions keep only
									// the signed file.
									if (estensioneNew.Equals(".p7m") || estensioneNew.Equals(".tsd"))
									{

										string estensioneArch = string.Empty;
										if (ClsGestoreFiles.TrovaEstensione(PathFileArchivioAssoluto, out estensioneArch))
										{
											if (ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(PathAssolutoNuovoPercFileEstrazione, out fileOriginale, estensioneArch, FromFE, true))
											{
												string impersonatePath = ClsFramework.PATH_APPLICAZIONE + @"\App";


												// Stream over the extracted original, which becomes
												// the content stored at the archive path.
												Stream sarch = ClsGestoreFiles.GetStreamDaPathAbs(fileOriginale, false, false);


												// Reset so that encryption and page count describe
												// the extracted file, replacing the values of the
												// signed one.
												isCriptato = false;
												numeroPagine = 0;

												// When the archive path ends with the envelope
												// extension, that extension is cut off, e.g.
												// "x\doc.p7m" with ".p7m" gives length 9 − 4 = 5 and
												// "x\doc".
												if (System.IO.Path.GetExtension(PathFileArchivioAssoluto).Trim().ToLower() == estensioneNew.Trim().ToLower())
												{
													var lenstNew = PathFileArchivioAssoluto.Length - estensioneNew.Length;
													PathFileArchivioAssoluto = PathFileArchivioAssoluto.Substring(0, lenstNew);
												}


												// The extracted content is saved at the archive
												// path, whose final value comes back through ref; a
												// failure sets a fixed message and stops the save.
												if (!ClsGestoreFiles.SalvaFileByPathRelativo(sarch, IsCategoriaCriptata, ref PathFileArchivioAssoluto, false, creaThumb, ref isCriptato, ref numeroPagine))
												{
													strMsg = "Errore in fase di salvataggio dello stream del file archivio. ";
													ClsException.GestException(strMsg, Utility.enumErrorType.ERRORE, "SalvaDocumento");
													return false;
												}

												ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_NumeroPagine)).Valore = numeroPagine.ToString();
												IsDocumentoCriptato = isCriptato;

												Boolean isCompresso = false;
												string PathComprimere = String.Empty;
												// A failed compression is logged but does not stop
												// the save; any compressed temp file and the
												// extracted temp file are deleted either way.
												if (!CompressioneFile(fileOriginale, estensioneArch, out PathComprimere, out isCompresso))
												{
													strMsg = "Compressione non riuscita";
													ClsException.GestException(strMsg, Utility.enumErrorType.ERRORE, "SalvaDocumento");
												}
												if (isCompresso)
													ClsGestoreFiles.DeleteFile(PathComprimere);

												ClsGestoreFiles.DeleteFile(fileOriginale);

                                                // Unless MantieniFileOriginale is set, the uploaded
                                                // source file at PathCompletoFile is deleted, with
                                                // impersonation when that path needs it.
                                                if (!this.MantieniFileOriginale)
                                                {

                                                    bool useImpersonate = ClsGestoreFiles.UseImpersonate(PathCompletoFile);
                                                    ClsGestoreFiles.DeleteFile(PathCompletoFile, useImpersonate);
                                                }

                                            }
											else
											{
												// When extraction fails, the envelope extension is
												// put back on the archive path and the file is
												// inserted through InserimentoFileArchiviato
												// instead.
												PathFileArchivioAssoluto = PathFileArchivioAssoluto + estensioneNew;
												if (!InserimentoFileArchiviato("SalvaDocumento", ref PathFileArchivioAssoluto, ref PathImpersonezioneTemp))
												{
													return false;
												}
											}

										}
									}
								}
							}

                        }

					}
					else
					{
						// Unsigned new files go straight through InserimentoFileArchiviato, which
						// can change the archive path and sets the temp path deleted at the end.
						if (!InserimentoFileArchiviato("SalvaDocumento", ref PathFileArchivioAssoluto, ref PathImpersonezioneTemp))
							return false;
					}


					// Leading backslashes are removed before the path is stored, e.g. "\\a\b.pdf"
					// becomes "a\b.pdf".
					PathFileArchivioAssoluto = PathFileArchivioAssoluto.TrimStart('\\');
					ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_PathFile)).Valore = PathFileArchivioAssoluto;
					var progressivoIdCampo = 0;
					var messaggioErrore = String.Empty;
					// The new id comes from the category's IDCampo progressive and is taken only
					// after the file is stored; on failure the database message becomes strMsg.
					if (!Model.DB.Progressivi.TrovaProgressivo(Utility.ClsStrutture.enumTipologiaProgressivo.IDCampo, IdCategoria, out progressivoIdCampo, out messaggioErrore))
					{
						strMsg = messaggioErrore;
						Utility.ClsException.GestException(messaggioErrore, Utility.enumErrorType.ERRORE, "SalvaDocumento");
						return false;
					}
					IdDocumento = progressivoIdCampo;
					ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_IdCampo)).Valore = progressivoIdCampo.ToString();

					// Without revisions the document is revision 0 and its own parent. With
					// revisions, an empty or "0" parent becomes the new id and an empty revision
					// number becomes "0", so values already set for a new revision are kept.
					if (!gestisciRevisioni)
					{
						ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_NumeroRevisione)).Valore = "0";
						ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_PadreRevisione)).Valore = progressivoIdCampo.ToString();
					}
					else
					{
						if (ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_PadreRevisione)).Valore == string.Empty ||
							ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_PadreRevisione)).Valore.ToString().Trim() == "0"
							)
						{
							ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_PadreRevisione)).Valore = progressivoIdCampo.ToString();
						}

						if (ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_NumeroRevisione)).Valore == string.Empty)
						{
							ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_NumeroRevisione)).Valore = "0";
						}

						// When a working copy was downloaded, its original name replaces the
						// stored file name, unless the parameters keep the original name across
						// revisions.
						if (pathCompletoFileDowload != String.Empty && !String.IsNullOrEmpty(NomeOrigineFile) && !ClsParametri.GetMantieniNomeFileOriginaleInRevisione())
						{
							ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_NomeFileOriginale)).Valore = NomeOrigineFile;
						}
					}

					List<ClsValoriCorpoCategoria> listValoriCorpoCategoria = GetListValoriCorpoCategoria(ValoriCorpo);

					int progressivoIdProtocollo = 0;
					// A protocol number is handled only when the category has a protocol type. If
					// the licence lacks the protocol module, the error is logged but the insert
					// continues with protocol 0.
					if (TipoProtocollo != null && TipoProtocollo.Trim() != string.Empty)
					{

						if (!new ClsSecurity(this).IsModuloPresenteSuLic(Utility.ClsStrutture.enumModuli.Protocollo))
						{
							strMsg = "La categoria prevede l'uso del protocollo, ma non è possibile attivare il protocollo. Modulo non presente in licenza.";
							Utility.ClsException.GestException(strMsg, Utility.enumErrorType.ERRORE, "SalvaDocumento");
						}
						else
						{
							ValoriCorpoDocumento ValoriCorpoDocumentoNumeroProtocollo = ValoriCorpo.Find(c => c.CorpoCat.Nome == ClsConfigSystemVariables.CorpoCategoria_NumeroProtocollo);


							// A value that does not parse leaves progressivoIdProtocollo at 0.
							if (!String.IsNullOrEmpty(ValoriCorpoDocumentoNumeroProtocollo.Valore))
							{
								int.TryParse(ValoriCorpoDocumentoNumeroProtocollo.Valore, out progressivoIdProtocollo);
							}


							// With no existing number, ChekEsistenzaInsertNew yields a number for
							// type, series and current year. A number already present is reset to
							// 0 (e.g. "15" parses to 15, then becomes 0), so 0 is passed to the
							// insert.
							if (progressivoIdProtocollo == 0)
							{
								if (!ClsProtocollo.ChekEsistenzaInsertNew(TipoProtocollo, SerieProtocollo, DateTime.Now.Year, ref progressivoIdProtocollo))
								{
									strMsg = "Non è stato possibile inizializzare il protocollo.";
									Utility.ClsException.GestException(strMsg, Utility.enumErrorType.ERRORE, "SalvaDocumento");
									return false;
								}
							}
							else
							{
								progressivoIdProtocollo = 0;
							}
						}
					}

					var messaggioErroritoriFISICO = string.Empty;
					// The row is inserted with the new id, category, all values and the protocol
					// progressive; a failure returns the database message.
					if (!Model.DB.EntityDinamica.InsertTabDinamicaCategorie(progressivoIdCampo, Convert.ToInt32(IdCategoria), listValoriCorpoCategoria, progressivoIdProtocollo, false, ref messaggioErroritoriFISICO))
					{
						strMsg = messaggioErroritoriFISICO;
						Utility.ClsException.GestException(messaggioErroritoriFISICO, Utility.enumErrorType.ERRORE, "SalvaDocumento");
						return false;
					}


                    //Insert del log
                    ClsGDPR_Log.InsertLogEvento(Utility.ClsStrutture.enumEventoLog.DocumentoNuovoCrempa, (int)this.IdCategoria, (int)this.idDocumento);

                    //registro l'apertura dell'utente del documento..
                    Cls_FW_DocumentiRecenti.InsertDocumentoRecente(Utility.ClsStrutture.enumEventoLog.DocumentoNuovoCrempa, this);


					//Fine salvataggio documento




				}
				else
				{
                    // For an existing document, file replacement and path handling run only on a
                    // direct save.
                    if (!bAssociazioneDifferita)
					{
                        ClsGestoreFiles.GetPathRelativo(Convert.ToInt32(idCategoria), Convert.ToInt32(idDocumento), ClsFramework.CodiceDitta);

                        // The archived file is replaced only for an unsigned, non-revisioned
                        // document that has a downloaded working copy, and only if the Office
                        // document is not locked.
                        if (!IsFirmato
								&& this.pathCompletoFileDowload != String.Empty
								&& !IsFirmato 
								&& !this.gestisciRevisioni)
						{
                            //controllo se apro il documento da office - e quindi posso salvare - o l'ho bloccato..
                            if (!ControllaDocumentoOfficeBloccato())
							{
								//se ricado qui sono stato bloccato perchè il documento excel è aperto e non posso salvare! - avverto allert.
								Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.DocumentoOfficeBloccatoNonSalvabile);
								return false;
							}

							//Aggiorna il file archiviato
							if (this.SostituisciDocumentoCorrente)
							{
								// With SostituisciDocumentoCorrente set, modified files are
								// uploaded and the archive path takes the extension of
								// NomeOrigineFile, e.g. "d\f1.docx" with "Report.XLSX" becomes
								// "d\f1.xlsx".
								this.UploadFileModificati(true);

                                if (NomeOrigineFile != null && !String.IsNullOrEmpty(NomeOrigineFile))
                                {
                                    string estensioneFToDownload = System.IO.Path.GetExtension(NomeOrigineFile).ToLower();
                                    string nomeFileArchivioAggiornato = System.IO.Path.GetFileNameWithoutExtension(PathFileArchivioAssoluto);
                                    PathFileArchivioAssoluto = System.IO.Path.GetDirectoryName(PathFileArchivioAssoluto) + "\\" + nomeFileArchivioAggiornato + estensioneFToDownload;
                                }

								if (!InserimentoFileArchiviato("SalvaDocumento", ref PathFileArchivioAssoluto, ref PathImpersonezioneTemp))
									return false;

								// Records that the archived file changed; the new path and
								// original name are then stored in the values.
								this.isFileModificato = true;

								PathFileArchivioAssoluto = PathFileArchivioAssoluto.TrimStart('\\');
								ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_PathFile)).Valore = PathFileArchivioAssoluto;
                                if (!String.IsNullOrEmpty(NomeOrigineFile))
                                {
                                    ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_NomeFileOriginale)).Valore = NomeOrigineFile;
                                }
                            }
						}

						if (this.IsFirmato)
						{
							ClsGestoreFiles.GetPathRelativo(Convert.ToInt32(idCategoria), Convert.ToInt32(idDocumento), ClsFramework.CodiceDitta);
						}
						else if (this.IsFileModificato)
						{
							// After a file change the local path variables are cleared.
							PathFileArchivioAssoluto = string.Empty;
							newPathRel = string.Empty;
						}
					}


                    // The category header decides versioning: with Versioning "S", a direct save
                    // of the latest revision creates a new revision instead of updating the row.
                    var documentoN = Model.DB.TestataProspettiva.GetByPk(IdCategoria);


                    bool aggiornaClsDocumento = true;
                    if (documentoN != null)
                    {
                        if (documentoN.Versioning.Equals("S"))
                        {
                            if (!aggiornaDocumenti)
                            {
                                if (!bAssociazioneDifferita)
                                {
                                    // The current row is closed first by writing only UltimaRev
                                    // set to "N", filtered by GetFiltri; company code and IdCampo
                                    // are added and removed again, so nuoviValori holds just that
                                    // one value.
                                    aggiornaClsDocumento = false;
                                    List<ValoriCorpoDocumento> documentoDaModificare = new List<ValoriCorpoDocumento>();

                                    ValoriCorpoDocumento valoreUltimaRev = new ValoriCorpoDocumento(senderPerGestore);

                                    valoreUltimaRev = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_UltimaRev));
                                    valoreUltimaRev.Valore = "N";
                                    documentoDaModificare.Add(valoreUltimaRev);

                                    ValoriCorpoDocumento valoreCampoCodDitta = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_CodiceDitta));
                                    documentoDaModificare.Add(valoreCampoCodDitta);
                                    ValoriCorpoDocumento valoreCampoIdCampo = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_IdCampo));
                                    valoreCampoIdCampo.Valore = IdDocumento.ToString();
                                    documentoDaModificare.Add(valoreCampoIdCampo);
                                    List<ClsFiltroGenerico> listaFiltri = GetFiltri();

                                    documentoDaModificare.Remove(valoreCampoCodDitta);
                                    documentoDaModificare.Remove(valoreCampoIdCampo);
                                    List<ClsValoriCorpoCategoria> nuoviValori = GetListValoriCorpoCategoria(documentoDaModificare);

                                    Model.DB.EntityDinamica.UpdateTabDinamica((int)IdCategoria, nuoviValori, listaFiltri);




                                    //Insert del log
                                    ClsGDPR_Log.InsertLogEvento(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog.DocumentoModificato, (int)this.IdCategoria, (int)this.IdDocumento);

                                    //con salvataggio per revisione, devo anche registrare l'apertura del documento per l'utente..
                                    Cls_FW_DocumentiRecenti.InsertDocumentoRecente(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog.DocumentoModificato, this);


                                    // An empty parent falls back to the current id. The revision
                                    // number is parsed and incremented, e.g. "2" gives 3, and an
                                    // empty or non-numeric value gives 1.
                                    string idPadreN = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_PadreRevisione)).Valore;

                                    if (idPadreN.Trim() == String.Empty)
                                        idPadreN = IdDocumento.ToString();


                                    string revN = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_NumeroRevisione)).Valore;
                                    int revisioneN = 0;
                                    int.TryParse(revN, out revisioneN);
                                    revisioneN++;
                                    string nomeFileN = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_PathFile)).Valore;
                                    string finalPathFileNew = "";
                                    // The stored relative path is joined to the base folder of
                                    // indexed files, used below when no download path is set.
                                    if (ClsGestoreFiles.TrovaCartellaBaseFileIndicizzati(out finalPathFileNew))
                                    {
                                        finalPathFileNew = finalPathFileNew + @"\" + nomeFileN;
                                    }

                                    string finalPath = this.pathCompletoFileDowload;
                                    Stream finalStreamFile = streamFile;




                                    //Salvataggio revisione
                                    if (this.objUtentiDocumentiVisione == null || this.objUtentiDocumentiVisione.Count == 0)
                                        this.objUtentiDocumentiVisione = ClsDocumentiVisione.GetAllCollectionByCodDocumento(IdCategoria.Value, IdDocumento.Value);


                                    //Se è revisione crea nuovo doc nella tabella righe con copia dati
                                    //e aggiorna la ultima revisione
                                    ClsDocumento CloneAssocia = new ClsDocumento(senderPerGestore);


                                    // CloneAssocia is assigned this, so the object built on the
                                    // line above is not used and every change below is made to
                                    // this document itself.
                                    CloneAssocia = this;
                                    int? idDocumentoN = IdDocumento;
                                    CloneAssocia.IdDocumento = 0;     //devo serializzare, non devo tornare al valore corrente
                                    CloneAssocia.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_NumeroRevisione)).Valore = revisioneN.ToString();
                                    CloneAssocia.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_PadreRevisione)).Valore = idPadreN;
                                    CloneAssocia.streamFile = finalStreamFile;


                                    // With no download path, the revision takes the indexed-file
                                    // path as its download path.
                                    if (pathCompletoFileDowload == String.Empty || pathCompletoFileDowload == null)
                                    {
                                        CloneAssocia.pathCompletoFileDowload = finalPathFileNew;
                                    }
                                    CloneAssocia.BusSalvataggio = this.BusSalvataggio;
                                    // MantieniFileOriginale ends up true in every branch here, so
                                    // the source file is kept during the revision save.
                                    CloneAssocia.MantieniFileOriginale = true;
                                    if (finalPath == finalPathFileNew || finalPath == String.Empty)
                                    {
                                        CloneAssocia.MantieniFileOriginale = true;
                                    }
                                    if (this.GestisciRevisioni == true)
                                        CloneAssocia.MantieniFileOriginale = true;

                                    // With IdDocumento 0, this object is saved through the
                                    // three-argument SalvaDocumento overload as a new row with the
                                    // next revision number; the original download path is restored
                                    // right after.
                                    bool revisioneSalvata = CloneAssocia.SalvaDocumento(bAssociazioneDifferita, FromFE, out strMsg);

                                    //ripristino il path del path logico in this che viene utilizzato x l'aggiornamento
                                    pathCompletoFileDowload = finalPath;

                                    // The stream handed to the revision save is disposed here
                                    // whatever the outcome.
                                    if (finalStreamFile != null)
                                    {
                                        finalStreamFile.Dispose();
                                        finalStreamFile = null;
                                    }

                                    // If the new revision was not stored, the stored row is marked
                                    // last again, this object points back to it, and the save fails.
                                    if (!revisioneSalvata)
                                    {
                                        // nuoviValori holds only UltimaRev, so index 0 sets it
                                        // back to "S", and the revision number returns to revN.
                                        nuoviValori[0].Valore = "S";
                                        Model.DB.EntityDinamica.UpdateTabDinamica((int)IdCategoria, nuoviValori, listaFiltri);
                                        IdDocumento = idDocumentoN;
                                        ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_NumeroRevisione)).Valore = revN;
                                        return false;
                                    }
                                }
                            }

                        }

                    }



                    // ARCHIVIAZIONE "NORMALE"

                    if (aggiornaClsDocumento)
                    {
                        // Plain update, used for non-versioned categories, older revisions and
                        // deferred associations: values from GetListaFiltriValori get a new
                        // last-modified time and operator, company code and IdCampo are removed,
                        // the row is chosen by the GetFiltri filters and the rest is written.
                        List<ClsFiltroGenerico> listaFiltri = GetFiltri();
                        List<ValoriCorpoDocumento> documentoDaModificare = new List<ValoriCorpoDocumento>();
                        List<ValoriCorpoDocumento> valoriCorpos = GetListaFiltriValori();
                        //aggiorno i campi di sistema
                        valoriCorpos.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_DataUltimaModifica)).Valore = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
                        valoriCorpos.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_OperatoreUltimaModifica)).Valore = ClsFramework.Login;

                        ValoriCorpoDocumento valoreCampoCodDitta = valoriCorpos.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_CodiceDitta));
                        ValoriCorpoDocumento valoreCampoIdCampo = valoriCorpos.Find(c => c.CorpoCat.Nome.Equals(ClsConfigSystemVariables.CorpoCategoria_IdCampo));
                        valoriCorpos.Remove(valoreCampoCodDitta);
                        valoriCorpos.Remove(valoreCampoIdCampo);
                        List<ClsValoriCorpoCategoria> nuoviValori = GetListValoriCorpoCategoria(valoriCorpos);
                        Model.DB.EntityDinamica.UpdateTabDinamica((int)IdCategoria, nuoviValori, listaFiltri);

                        //Insert del log
                        ClsGDPR_Log.InsertLogEvento(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog.DocumentoModificato, (int)this.IdCategoria, (int)this.IdDocumento);

                        //con salvataggio per revisione, devo anche registrare l'apertura del documento per l'utente..
                        Cls_FW_DocumentiRecenti.InsertDocumentoRecente(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog.DocumentoModificato, this);

                    }
                }
				//fine salvataggio

				//operazioni post codice
				// eseguo azioni esterne

				string strErrOut = String.Empty;

                // The external save runs only when aggiornaBusSalvataggioDoc is set or an older
                // revision was edited, and its failure message becomes strMsg.
                if (BusSalvataggio != null)
				{
                    if (aggiornaBusSalvataggioDoc || (gestisciRevisioni == true && aggiornaDocumenti == true))
					{
						if (!BusSalvataggio.salva((int)IdDocumento, (int)IdCategoria, out strErrOut))
						{
							strMsg = strErrOut;
							Utility.ClsException.GestException(strErrOut, Utility.enumErrorType.ERRORE, "SalvaDocumento");
							return false;
						}
					}
                }
				// The folder link is updated with the final ids; a failure here returns false even
				// though the record is already written.
				if (!this.Fascicolo.Aggiorna((int)IdCategoria, (int)IdDocumento))
				{
					strMsg = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.AssociazaFascicoloCorrentePostSalvataggio);
					Utility.ClsException.GestException(Utility.enumErrore.AssociazaFascicoloCorrentePostSalvataggio, Utility.enumErrorType.ERRORE);
					return false;
				}


				// Automatic folder assignment and sending the prepared notifications follow; their
				// outcomes are not checked.
				AggiornaFascicolazioneAutomatica();


				ClsNotifiche.InvioEmail(notificheAdaInviare);


				// Each pending multi-file association receives the new document id and is
				// inserted; the returned message is not examined.
				if (isAbilitatoAssociazioneMultifile)
				{
					String massaggeMultiFile = "";

					if (_associazioneMultifile != null)
					{
						foreach (ClsMultiFile_Associazione mf in _associazioneMultifile)
						{
							mf.CodCampoCategoria = (int)this.idDocumento;
							massaggeMultiFile = "";
							mf.Insert(out massaggeMultiFile);

						}

					}
				}

				try
				{

					// The temp file left by InserimentoFileArchiviato is deleted, and any error
					// during this cleanup is ignored.
					if (!String.IsNullOrEmpty(PathImpersonezioneTemp))
					{
						bool useImpersonate = ClsGestoreFiles.ChekFileImpersonate(PathImpersonezioneTemp);
						ClsGestoreFiles.DeleteFile(PathImpersonezioneTemp, useImpersonate);
					}

				}
				catch
				{

				}


				// Visibility users are saved against the final IdDocumento; a failure returns
				// false with the message filled by Salva.
				if (objUtentiDocumentiVisione != null)
					if (!objUtentiDocumentiVisione.Salva(IdDocumento.Value, ref strMsg))
					{
						Utility.ClsException.GestException(strMsg, Utility.enumErrorType.ERRORE, "SalvaDocumento");
						return false;
					}

				bRet = true;

            }
            catch (Exception ex)
			{
				// Any exception, including a missing system field in ValoriCorpo, ends the save
				// with its message in strMsg and the full text logged.
				strMsg = ex.Message;
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "SalvaDocumento");
                bRet = false;
            }

			return bRet;
		}
        #endregion

    }
   
}
