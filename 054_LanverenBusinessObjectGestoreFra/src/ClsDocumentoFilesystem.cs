/*
 * Writes a document's file-related fields back to its dynamic table and deletes documents, singly
 * or as a list. Field updates find entries in ValoriCorpo by name and turn them into database
 * values through GetListValoriCorpoCategoria. They are written with
 * EntityDinamica.UpdateTabDinamica, and GetFiltri picks the row by company code and document id.
 * Deletion goes through a chain of overloads that ends in the five-argument CancellaDocumento,
 * which runs the lot-based blocking checks, deletes the record and may then remove the other
 * revisions that share the same parent. List deletion temporarily changes the global company code
 * and the exception message mode, and puts both back afterwards.
 */
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace Lanveren.BusinessObject.GestoreFramework
{
	#region Classe ClsDocumento
	public partial class ClsDocumento : Cls_Base, System.IDisposable, System.ICloneable
	{
		#region data to be saved
		/// <summary>
		/// Records who extracted the file, when, and into which folder, then logs an EstrazioneFile
		/// event with the VisualizzaCancella note. All three named fields must exist in
		/// ValoriCorpo, because their Valore is set without a null check. Any exception, including
		/// a missing field, makes the method return false.
		/// </summary>
		public bool AggiornaEstrazioneFile()
		{
			try
			{
				// The filters are built before the values change, but they depend only on the
				// company code and idDocumento, so the order does not affect them.
				var filtri = GetFiltri();

				var corpoIdStato = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("UtenteFileEstratto"));
				corpoIdStato.Valore = utenteFileEstratto;

				var cordoMessaggio = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataFileEstratto"));
				cordoMessaggio.Valore = dataFileEstratto.ToString();

				var corpoIDPecSdi = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFileEstratto"));
				corpoIDPecSdi.Valore = pathCartellaEstratti;

				var listaCorpoCat = GetListValoriCorpoCategoria(new List<ValoriCorpoDocumento>() { corpoIdStato, cordoMessaggio, corpoIDPecSdi });

				EntityDinamica.UpdateTabDinamica(Convert.ToInt32(IdCategoria), listaCorpoCat, filtri);
				ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.EstrazioneFile, IdCategoria.Value, idDocumento.Value, ClsStrutture.enumEventoLogNote.VisualizzaCancella);
				return true;

			}
			catch
			{
				return false;
			}
		}
		/// <summary>
		/// Passes a null last message, so when the state is updated on an FE document,
		/// ClsFE_Consolle.UltimoMessaggioDocEasy is overwritten with null.
		/// </summary>
		public bool AggiornaDocEasy(string StatoDocEasy, string IDDocEasy, bool baggiornaStato, bool bAggiornaID, ref string error)
		{
			string UltimoMessaggioDocEasy = null;
			return AggiornaDocEasy(UltimoMessaggioDocEasy, StatoDocEasy, IDDocEasy, baggiornaStato, bAggiornaID, ref error);
		}
		/// <summary>
		/// Both DocEasy fields must exist even when their flag is false; otherwise error is filled
		/// and nothing is written. The last-modification date and operator are always added, so
		/// even with both flags false the update still writes two columns.
		/// </summary>
		public bool AggiornaDocEasy(string UltimoMessaggioDocEasy, string StatoDocEasy, string IDDocEasy, bool baggiornaStato, bool bAggiornaID, ref string error)
		{
			try
			{
				List<ValoriCorpoDocumento> listaValoriDaAggiornare = new List<ValoriCorpoDocumento>();

				// The lookup happens before the flag is checked, so a missing field fails the call
				// even when baggiornaStato is false.
				var corpoIdStato = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID stato doceasy"));
				if (corpoIdStato == null)
				{
					error = clsErrori.GetErrorDescription(enumErrore.X_NonTrovato, new string[] { "ID stato doceasy", idCategoria.ToString() });
					return false;
				}
				if (baggiornaStato)
				{
					corpoIdStato.Valore = StatoDocEasy;
					listaValoriDaAggiornare.Add(corpoIdStato);
				}

				var corpoIDDocEasy = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID oggetto doceasy"));
				if (corpoIDDocEasy == null)
				{
					error = clsErrori.GetErrorDescription(enumErrore.X_NonTrovato, new string[] { "ID oggetto doceasy", idCategoria.ToString() });
					return false;
				}
				if (bAggiornaID)
				{
					corpoIDDocEasy.Valore = IDDocEasy;
					listaValoriDaAggiornare.Add(corpoIDDocEasy);
				}

				var filtri = GetFiltri();

				var corpoDataModifica = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataUltimaModifica"));
				corpoDataModifica.Valore = DateTime.Now.ToString();
				listaValoriDaAggiornare.Add(corpoDataModifica);
				var corpoUtenteModifica = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("OperatoreUltimaModifica"));
				corpoUtenteModifica.Valore = ClsFramework.Login;
				listaValoriDaAggiornare.Add(corpoUtenteModifica);

				var listaCorpoCat = GetListValoriCorpoCategoria(listaValoriDaAggiornare);
				EntityDinamica.UpdateTabDinamica(Convert.ToInt32(IdCategoria), listaCorpoCat, filtri);
				// The GDPR log uses the EstrazioneFile event type with the AggiornaDocEasy note.
				ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.EstrazioneFile, IdCategoria.Value, idDocumento.Value, ClsStrutture.enumEventoLogNote.AggiornaDocEasy);


				if ((isFE) && (baggiornaStato)) // #9.0.6.17 MEV #27215 LA FE è un particolare doceasy, quindi si aggiorna anche l'entità ClsFE_Consolle
				{
					// The fe.Update outcome and its error text do not change the return value;
					// true is returned once the dynamic table has been updated.
					var fe = new ClsFE_Consolle();
					fe = fe.GetByPkDocumento(idCategoria.Value, idDocumento.Value);
					if (fe != null)
					{
						fe.StatoDocEasy = StatoDocEasy;
						fe.UltimoMessaggioDocEasy = UltimoMessaggioDocEasy;
						var errToUpdate = "";
						fe.Update(ref errToUpdate);
					}
				}

				return true;
			}
			catch (Exception ex)
			{
				error = ex.Message;
				return false;
			}
		}
		/// <summary>
		/// 9.0.2.0 - Modificato il documento, e' possibile che alcuni Campo siano variati e quindi rifascicolare il documento
		/// In caso di errore non effettua la gestione dell'errore (questo non deve interrompere la gestione del documento)
		/// </summary>
		private void AggiornaFascicolazioneAutomatica()
		{
			try
			{
				// Gestione Fascicolazione

				var codiceAzienda = 0;
				var codiceOggetto = "";
				var tipoOggetto = "";
				var TuttiNull = false;

				// Each missing input leads to a silent return, because automatic filing only
				// applies when the document was saved through a BUS context.
				if (BusSalvataggio == null)
					return;

				if ((BusSalvataggio.AziendaBus == null) || (BusSalvataggio.CodiceOggetto == null) || (BusSalvataggio.TipoOggetto == null) || (BusSalvataggio.Serie == null) || (BusSalvataggio.Registro == null))
					return;

				Dictionary<string, string> listCampiValore = null;
				if (BusSalvataggio.ListaInfoSalvataggio != null)
				{
					// Only the first principal entry's field values are used; later entries,
					// principal or not, are ignored.
					foreach (ClsInfoSalvataggio info in BusSalvataggio.ListaInfoSalvataggio)
					{
						if (info.bPrincipale) // prendo **SOLO** quelli principali
						{
							listCampiValore = info.ListCampiValore;
							break;
						}
					}
				}

				// 9.0.2.2 Aggiungo il controllo prima per velocizzare
				if (
						ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile(
							BusSalvataggio.AziendaBus,
							BusSalvataggio.CodiceOggetto,
							BusSalvataggio.TipoOggetto,
							BusSalvataggio.Serie,
							BusSalvataggio.Registro,
							listCampiValore,
							out codiceAzienda,
							out codiceOggetto,
							out tipoOggetto,
							out TuttiNull
						)
					)
				{
					// Controllo where se esiste
					if ((!String.IsNullOrEmpty(codiceOggetto)) && (!String.IsNullOrEmpty(tipoOggetto)) && (listCampiValore != null))
					{
						// The WHERE check runs only when the first check returned both an object
						// code and an object type and field values exist; a failed check skips
						// filing.
						String codMsgErr;
						if (!ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibileVerificaWhere(BusSalvataggio.AziendaBus, listCampiValore, codiceOggetto, tipoOggetto, out codMsgErr))
						{
							return;
						}
					}

					var idFascicolo = 0;
					var nomeObbligatorio = "";
					var FascicoloObbligatorio = false;
					var FinalMessageError = "";
					// Individuo il fascilo dietro le regole di assegnazione
					if (BusSalvataggio.CheckFascicoloAutomaticoAssociato(out idFascicolo, out nomeObbligatorio, out FascicoloObbligatorio, out FinalMessageError))
					{
						// A mandatory folder is left for manual classification, so only optional
						// folders are linked automatically.
						if (!FascicoloObbligatorio) // non per gestire la classificazione da inserimento manuale
						{
							// GetByPk's result is used directly, so an existing link means
							// CodFascicolo has a value and no duplicate row is inserted.
							if (!CorpoFascicolo.GetByPk(idFascicolo, IdCategoria.Value, IdDocumento.Value).CodFascicolo.HasValue)
							{
								/// Controlli
								var codiceWorkFlow = 0;
								var testaFascicolo = TestaFascicolo.GetByPk(idFascicolo);
								if (testaFascicolo != null && testaFascicolo.idWorkFlow.HasValue)
								{
									codiceWorkFlow = testaFascicolo.idWorkFlow.Value;
								}
								// If the folder's workflow blocks filing by category, the link is
								// made only when this category is listed among that workflow's
								// categories.
								if (codiceWorkFlow > 0)
								{
									var workFlow = clsWF_MTesta.GetByPk(codiceWorkFlow);
									if (workFlow != null && workFlow.flgBloccoFascCat)
									{
										var listFasc = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(codiceWorkFlow).FindAll(x => x.CodiceTp == idCategoria.Value);
										// Se non sono gestite le categorie non genera il collegamento con il fascicolo
										if (listFasc == null || listFasc.Count == 0)
										{
											return;
										}
									}
								}
								var fasc = new CorpoFascicolo();
								fasc.CodFascicolo = idFascicolo;
								fasc.CodiceDitta = ClsFramework.CodiceDitta;
								fasc.CodCategoria = IdCategoria.Value;
								fasc.ChiaveProspettiva = IdDocumento.Value;
								// Flags the row as coming from automatic filing, which separates
								// it from links made by hand.
								fasc.DaFascicolazioneAutomatica = "S";
								fasc.Insert();
							}
						}
					}
				}
			}
			catch
			{
			}
		}

		/// <summary>
		/// Archives StreamFile through ClsGestoreFiles under a relative path, which the call fills
		/// in by reference. It then copies the encryption flag and the page count into the
		/// document. Returns false after reporting EccezioneSaveFile, either when saving fails or
		/// when an exception is thrown.
		/// </summary>
		private bool InserimentoFileArchiviato(String Chiamante, ref string pathRelativoDaArchiviare, ref string deletePathCompletoFile)
		{
			try
			{

				bool IsCriptato = false;
				int attachicomepages = 0;

				if (pathCompletoFileDowload != string.Empty)   //quando effettuo BF.ImportaByZip() non carico lo stream del file
				{
					LoadStreamFromfile(pathCompletoFileDowload);
					// A document that already has an id is being revised, so a reloaded stream
					// marks the file as modified.
					if ((idDocumento != null) && (idDocumento != 0))
					{
						if (StreamFile != null)
						{
							// il file originale e' stato scaricato, quindi anche se va in revisione non dovra' eliminare il vecchio file
							IsFileModificato = true;
						}
					}

				}

				if (!ClsGestoreFiles.SalvaFileByPathRelativo(StreamFile, IsCategoriaCriptata, ref pathRelativoDaArchiviare, false, creaThumb, ref IsCriptato, ref attachicomepages))
				{
					ClsException.GestException(enumErrore.EccezioneSaveFile, enumErrorType.ERRORE);
					return false;
				}

				IsDocumentoCriptato = IsCriptato;
				// The page count reported by the save goes into the "Numero pagine" field, which
				// must exist because the value is assigned without a null check.
				var valoreNumeroPagine = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero pagine"));
				valoreNumeroPagine.Valore = attachicomepages.ToString();

				// When the original is not kept, the caller receives the source path through
				// deletePathCompletoFile and removes the file itself; the method does not delete
				// anything.
				if (!MantieniFileOriginale)
				{
					deletePathCompletoFile = PathCompletoFile;
				}

				return true;
			}
			catch (Exception ex)
			{
				ClsException.GestException(enumErrore.EccezioneSaveFile, enumErrorType.ERRORE);
				return false;
			}

		}

		/// <summary>
		/// Builds the two equality filters that pick one dynamic-table row: the company column
		/// against ClsFramework.CodiceDitta as type "A", and the id column against idDocumento as
		/// type "N". Column names come from GetCorpoDB, not from the field labels. Both the
		/// CodiceDitta and IdCampo fields must be present in ValoriCorpo.
		/// </summary>
		private List<ClsFiltroGenerico> GetFiltri()
		{
			List<ClsFiltroGenerico> filtri = new List<ClsFiltroGenerico>();

			ClsFiltroGenerico fil1 = new ClsFiltroGenerico();
			var campo1 = ClsCategoria.GetCorpoDB(ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("CodiceDitta")).CorpoCat);
			fil1.NomeFiltro = campo1.Nome;
			fil1.Tipo = Tipo.GetTipoGenericByLettera("A");
			fil1.Operatore = "=";
			fil1.Valore = ClsFramework.CodiceDitta;

			ClsFiltroGenerico fil2 = new ClsFiltroGenerico();
			var campo2 = ClsCategoria.GetCorpoDB(ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("IdCampo")).CorpoCat);
			fil2.Tipo = Tipo.GetTipoGenericByLettera("N");
			fil2.NomeFiltro = campo2.Nome;
			fil2.Operatore = "=";
			fil2.Valore = idDocumento.ToString();

			filtri.Add(fil1);
			filtri.Add(fil2);

			return filtri;
		}
		/// <summary>
		/// Maps each business value to a database value that carries the value plus its column
		/// structure, keeping the input order; an empty list gives an empty list.
		/// </summary>
		public static List<Model.DB.ClsValoriCorpoCategoria> GetListValoriCorpoCategoria(List<ValoriCorpoDocumento> lstValori)
		{
			List<Model.DB.ClsValoriCorpoCategoria> listaDB = new List<Model.DB.ClsValoriCorpoCategoria>();
			foreach (var item in lstValori)
			{
				var valoreDB = GetValoriCorpoCategoriaDB(item);
				listaDB.Add(valoreDB);
			}

			return listaDB;
		}

		private static Model.DB.ClsValoriCorpoCategoria GetValoriCorpoCategoriaDB(ValoriCorpoDocumento valoreBF)
		{
			Model.DB.ClsValoriCorpoCategoria valoreDB = new Model.DB.ClsValoriCorpoCategoria();

			valoreDB.Valore = valoreBF.Valore;
			valoreDB.RecordStutturaProspettive = ClsCategoria.GetCorpoDB(valoreBF.CorpoCat);
			return valoreDB;
		}

		/// <summary>
		/// Works out cancellaStorico from parameters. It is true only when the document manages
		/// revisions, CancellaRevisioni is not NonCancellare, and it is not the case that
		/// CancellaRevisioni is Cancellare while CancellaRevisioniBatch is NonCancellare. For
		/// example, Cancellare with batch NonCancellare gives false.
		/// </summary>
		public bool CancellaDocumentoByFE()
		{
			bool gestioneRevisione = false;
			if (gestisciRevisioni)
			{
				gestioneRevisione = true;
				// nuova gestione parametri, controllo se il parametro di gestione documenti revisionati prevale
				if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.NonCancellare)
				{
					gestioneRevisione = false;
				}

				if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.Cancellare &&
					ClsParametri.GetRecordParametri().CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.NonCancellare)
				{
					gestioneRevisione = false;
				}
			}
			return CancellaDocumentoByFE(gestioneRevisione);

		}
		/// <summary>
		/// Uses the same parameter rule as CancellaDocumentoByFE, but goes down the non-FE path,
		/// which refuses FE documents.
		/// </summary>
		public bool CancellaDocumento()
		{
			bool gestioneRevisione = false;
			if (gestisciRevisioni)
			{
				gestioneRevisione = true;
				// nuova gestione parametri, controllo se il parametro di gestione documenti revisionati prevale
				if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.NonCancellare)
				{
					gestioneRevisione = false;
				}

				if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.Cancellare &&
					ClsParametri.GetRecordParametri().CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.NonCancellare)
				{
					gestioneRevisione = false;
				}
			}
			return CancellaDocumento(gestioneRevisione);

		}

		private static bool CancellaListaDocumenti(List<Documento> listaDocumenti, bool cancellaStorico, out string strLog, string CodiceDitta, bool byDitta)
		{
			return CancellaListaDocumenti(listaDocumenti, cancellaStorico, out strLog, CodiceDitta, byDitta, false);
		}

		/// <summary>
		/// Deletes each listed document and gathers the problems in strLog, returning true only
		/// when strLog stays empty. With byDitta set, the global company code is switched for the
		/// loop and restored afterwards; otherwise the current code is captured first. An exception
		/// restores the company code and returns false.
		/// </summary>
		private static bool CancellaListaDocumenti(List<Documento> listaDocumenti, bool cancellaStorico, out string strLog, string CodiceDitta, bool byDitta, bool FromFE)
		{
			strLog = "";
			String DittaBackup = ClsFramework.CodiceDitta;
			if (byDitta)
				ClsFramework.gCodiceDitta = CodiceDitta;
			else
				CodiceDitta = ClsFramework.CodiceDitta; // memorizzo qui per non generare eccezioni
			try
			{
				var errDiritti = false;
				foreach (var item in listaDocumenti)
				{
					// Error messages are silenced only while the document is loaded, so a missing
					// document is skipped quietly; the previous message mode is then restored.
					var tipoMessaggio = ClsException.TipoMessaggio;    // Recupero il gesto delle Exception
					ClsException.AzzeraListaMessaggiErrore();
					ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.NoMessaggio;
					var doc = GetDocumentoById(item.idCategoria, item.idDocumento, CodiceDitta, false, false);
					ClsException.TipoMessaggio = tipoMessaggio;   // Resetto la gestione delle Exception

					if (doc != null)
					{
						var logerr = "";
						bool locked = true;
						// A file extracted by another user blocks deletion; logins are compared
						// case-insensitively and the lock holder is written to the log.
						if ((doc.isLockFileEstratto) && (ClsFramework.Login.ToLower() != doc.UtenteFileEstratto.ToLower()))
						{
							strLog += clsErrori.GetErrorDescription(enumErrore.Doc_Cancella_Exception_Lock_Da_Altro_Utente, new string[] { doc.UtenteFileEstratto.ToLower(), doc.DataFileEstratto.ToString() }) + " Nome file: " + doc.getNomeFile() + Environment.NewLine;
							locked = false;
						}
						if (locked)
						{
							// Documents without full control are not deleted, and a single
							// no-authorization message is added at the end however many were
							// refused.
							if (doc.PermessoDoc == ClsStrutture.enumPermessi.ControlloCompleto)
							{
								// FE is always false here, so each item's deletion does not print
								// errors and does not bypass the blocking checks; FromFE is passed
								// through.
								var FE = false;
								if (!doc.CancellaDocumento(cancellaStorico, byDitta, FE, FromFE, out logerr))
								{
									strLog += logerr;
								}
							}
							else
								errDiritti = true;
						}

					}

				}
				ClsFramework.gCodiceDitta = DittaBackup;

				if (errDiritti)
				{
					strLog += clsErrori.GetErrorDescription(enumErrore.Doc_CancellaList_Exception_Noauth);
				}
				if (String.IsNullOrEmpty(strLog))
				{
					return true;
				}
			}
			catch (Exception ex)
			{
				ClsFramework.gCodiceDitta = DittaBackup;
				return false; ;
			}
			return false;
		}

		public static bool CancellaListaDocumentiDitta(List<Documento> listaDocumenti, bool cancellaStorico, out string strLog, string CodiceDitta)
		{
			return CancellaListaDocumenti(listaDocumenti, cancellaStorico, out strLog, CodiceDitta, true);
		}

		public static bool CancellaListaDocumenti(List<Documento> listaDocumenti, bool cancellaStorico, bool fromFe, out string strLog)
		{
			return CancellaListaDocumenti(listaDocumenti, cancellaStorico, out strLog, "", false, fromFe);
		}

		public static bool CancellaListaDocumenti(List<Documento> listaDocumenti, bool cancellaStorico, out string strLog)
		{
			return CancellaListaDocumenti(listaDocumenti, cancellaStorico, out strLog, "", false);
		}
		public bool CancellaDocumento(bool cancellaStorico)
		{
			var logErr = ""; return CancellaDocumento(cancellaStorico, true, false, out logErr);
		}
		public bool CancellaDocumentoByFE(bool cancellaStorico)
		{
			var logErr = ""; return CancellaDocumentoByFE(cancellaStorico, true, false, out logErr);
		}
		public bool CancellaDocumento(bool cancellaStorico, bool StampaErr, bool ByPassControlli, out string logErr)
		{
			return CancellaDocumento(cancellaStorico, StampaErr, ByPassControlli, false, out logErr);
		}
		public bool CancellaDocumentoByFE(bool cancellaStorico, bool StampaErr, bool ByPassControlli, out string logErr)
		{
			return CancellaDocumento(cancellaStorico, StampaErr, ByPassControlli, true, out logErr);
		}
		/// <summary>
		/// Main deletion path. Errors are silenced and collected when StampaErr is false, and the
		/// saved message mode is restored on every exit, including exceptions.
		/// </summary>
		public bool CancellaDocumento(bool cancellaStorico, bool StampaErr, bool ByPassControlli, bool FromFE, out string logErr)
		{
			logErr = "";
			var tipog = ClsException.TipoMessaggio;
			if (!StampaErr)
			{
				ClsException.AzzeraListaMessaggiErrore();
				ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.NoMessaggio;
			}
			try
			{
				// An FE document may only be deleted through the FE path, and a passive PEC FE
				// document may not be deleted here at all.
				if (((isFE) && (!FromFE)) || isPecFE_Passiva)
				{
					ClsException.GestException(enumErrore.CancellaDocStopFE, enumErrorType.ERRORE);
					if (!StampaErr)
						logErr = clsErrori.GetErrorDescription(enumErrore.CancellaDocStopFE) + Environment.NewLine;
					ClsException.TipoMessaggio = tipog;
					return false;
				}

				// These reads need PathFile, IdCampo, Padre Revisione and Numero Revisione to
				// exist with numeric parent and revision values; otherwise the catch returns
				// false.
				var pathRelativo = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore;
				var idcampo = Convert.ToInt32(ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("IdCampo")).Valore);
				var parent = Convert.ToInt32(ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore);
				var campoParent = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).CorpoCat.Nome;
				var tipoCampoParent = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).CorpoCat.Tipo;
				var campoRevision = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).CorpoCat.Nome;
				var valoreRevision = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).Valore;

				var cat = TestaCategoria.GetByPk(Convert.ToInt32(idCategoria));
				if (cat != null)
				{
					// The category description is used as the table name for CancellaRecord.
					var nomeTabella = cat.Descrizione;
					var lastEvent = -1;
					bool bPassControlliBloccanti = true;
					String sMessaggioControlli = "";
					if (!ByPassControlli)
					{
						// lastEvent receives the associated lot code, or -1 if there is none, and
						// CancellaRecord gets it; when the checks are bypassed it stays -1.
						bPassControlliBloccanti = ControlliBloccantiCancellazione(out lastEvent, true, ref sMessaggioControlli);
					}

					if (bPassControlliBloccanti && CancellaRecord(nomeTabella, pathRelativo, lastEvent))
					{

						// History is cleared when revisions are managed and cancellaStorico is
						// set, or when revisions are not managed at all.
						if ((gestisciRevisioni && cancellaStorico) || (!gestisciRevisioni))
						{
							// aggiornamento dati generale sulla base date di tutto
							if (Convert.ToInt32(valoreRevision) > 0)
							{
								ClsCategoria cc = new ClsCategoria(senderStatico);
								List<ClsFiltroGenerico> filtri = new List<ClsFiltroGenerico>();

								ClsFiltroGenerico fil1 = new ClsFiltroGenerico();
								fil1.NomeFiltro = campoParent;
								fil1.Operatore = "=";
								fil1.Tipo = Tipo.GetTipoGenericByLettera(tipoCampoParent);
								fil1.Valore = parent.ToString();

								filtri.Add(fil1);
								// Selects every document of the category whose parent field equals
								// this document's parent, sorted by revision descending. For
								// example, revision 2 with parent 10 lists every row with Padre
								// Revisione = 10, highest revision first.
								var listaDocumentiByPadre = EntityDinamica.GetListaIdDoc(true, ClsFramework.Login, ClsFramework.CodiceDitta, Convert.ToInt32(idCategoria), filtri, ("[" + campoRevision + "] desc "));
								for (int i = 0; i < listaDocumentiByPadre?.Count; i++)
								{
									// Each sibling is deleted with cancellaStorico false. For a
									// document that manages revisions this keeps the nested call
									// from repeating the sweep. The first failure stops the loop
									// with Doc_Hascopies, even though earlier siblings and this
									// record are already deleted.
									if (!GetDocumentoById(Convert.ToInt32(idCategoria), listaDocumentiByPadre[i], false).CancellaDocumento(false))
									{
										ClsException.GestException(enumErrore.Doc_Hascopies, enumErrorType.ATTENZIONE);
										ClsException.TipoMessaggio = tipog;
										return false;
									}
								}
							}
						}
						if (!StampaErr)
						{
							List<ClsErrore> errlog = ClsException.GetListaMessaggiErrore();
							if (errlog != null && errlog.Count > 0)
							{
								// The collected messages are joined one per line into logErr and
								// the list is cleared, so later calls start empty.
								logErr = String.Join(Environment.NewLine, (errlog.Select(x => x.Descrizione.ToString()).ToArray()));
							}
							ClsException.AzzeraListaMessaggiErrore();
						}
						ClsException.TipoMessaggio = tipog;
						return true;
					}
				}
				ClsException.TipoMessaggio = tipog;
				return false;
			}
			catch (Exception ex)
			{
				ClsException.TipoMessaggio = tipog;
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CancellaDocumento");
				return false;
			}
		}

		/// <summary>
		/// codLottoAssociato is overwritten by the lookup's out value, so -1 is only the default
		/// before the call.
		/// </summary>
		public bool IsInLotto(out int codLottoAssociato)
		{
			codLottoAssociato = -1;
			return ClsArchiviazSostitutiva.IsRecordAssociatoALotto(ClsFramework.CodiceDitta, Convert.ToInt32(IdCategoria), Convert.ToInt32(IdDocumento), out codLottoAssociato);
		}
		public bool IsInLottoAperto()
		{
			int cod = -1;
			// The lot state is read only when the document belongs to a lot; otherwise the result
			// is false.
			if (IsInLotto(out cod) && ClsArchiviazSostitutiva.GetStatoLotto(cod) == ClsStrutture.enumStatoLotto.Aperto)
				return true;
			else
				return false;
		}
		public bool IsInLottoNonAperto()
		{
			int cod = -1;
			// Not in a lot gives false, so this is not simply the negation of IsInLottoAperto.
			if (IsInLotto(out cod) && ClsArchiviazSostitutiva.GetStatoLotto(cod) != ClsStrutture.enumStatoLotto.Aperto)
				return true;
			else
				return false;
		}
		public bool IsLottoRiapertoDaRespintaPostel()
		{
			int cod = -1;
			return IsInLotto(out cod) && ClsArchiviazSostitutiva.IsLottoRiapertoDaRespintaPostel(cod);
		}
		/// <summary>
		/// Both checks always run and their messages pile up, one per line, so a caller may get two
		/// reasons. The combined message is reported as a warning only when bstampaMessaggio is
		/// set. codLottoAssociato is filled for the later CancellaRecord call.
		/// </summary>
		public bool ControlliBloccantiCancellazione(out int codLottoAssociato, bool bstampaMessaggio, ref string MessaggioErrore)
		{
			MessaggioErrore = string.Empty;
			bool AbilitaCancellazioneRecord = true;
			codLottoAssociato = -1;

			try
			{
				if (this.PermessoDoc != ClsStrutture.enumPermessi.ControlloCompleto)
				{
					AbilitaCancellazioneRecord = false;
					MessaggioErrore = MessaggioErrore + clsErrori.GetErrorDescription(enumErrore.Documento_Cancellazione_No_Justificativo_Presente) + System.Environment.NewLine;
				}

				if (this.IsInLotto(out codLottoAssociato))
				{
					// IsInLottoAperto repeats the lot lookup instead of reusing codLottoAssociato.
					if (!this.IsInLottoAperto())
					{
						AbilitaCancellazioneRecord = false;
						MessaggioErrore = MessaggioErrore + clsErrori.GetErrorDescription(enumErrore.Attenzione_referenza_a_lotto_non_aperto) + System.Environment.NewLine;
					}
				}

				if (MessaggioErrore != string.Empty && bstampaMessaggio)
				{
					ClsException.GestException(MessaggioErrore, enumErrorType.ATTENZIONE, "ControlliBloccantiCancellazione");
				}
				return AbilitaCancellazioneRecord;
			}
			catch(Exception ex)
			{
				// The exception text is added to MessaggioErrore but is not reported, even when
				// bstampaMessaggio is set.
				MessaggioErrore = MessaggioErrore + clsErrori.GetErrorDescription(enumErrore.Cancellazione_Record_Controlli_Failed , new string [] { ex.ToString() });
                return false;
			}
		}
		#endregion
	}
	#endregion
}
