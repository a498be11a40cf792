/*
 * Shows a card-login dialog that unlocks a digital-signature smart card with a PIN and then either
 * only checks the signing certificate or signs one file, a list of stored documents, or a list of
 * batches. The constructor that is used decides the mode by filling listaLottiDaFirmare,
 * lDocsFirmare, the two path fields or bVisualizzaSoloParametriFirma, and cmdOK_Click dispatches
 * on those fields in that order after a successful Login. Load creates the ClsDigitalSign object,
 * shows the card owner's data and fills the timeout list; if the card is already logged on it
 * signs at once and closes. FirmaFile is the single signing step shared by every mode: it reads
 * pathFileDaFirmare, pathFile and bFileFirmatoPrecedentemente and reports through
 * bFirmaEffettuata, so the list loops overwrite those fields before each call. CheckFirma runs
 * before each signature and validates the card certificate against the stored signature
 * parameters.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
	public class frm_DigitaSignLogin : VELTADEX_RadForm
	{
		/// <summary>
		/// Name of the class, kept as a constant string.
		/// </summary>
		private const string NomeClasse = "frm_DigitaSignLogin";
		/// <summary>
		/// Set by the caller before the dialog runs; when true, FirmaFile signs a copy placed under
		/// the application folder and then copies the results back next to the original.
		/// </summary>
		public bool bImpersonator;
		/// <summary>
		/// Created in the Load handler, so Logoff and every signing path need the form to have been
		/// loaded first.
		/// </summary>
		public ClsDigitalSign objDigitalSign;
		/// <summary>
		/// Certificate id read from the card by CheckFirma in parameters-only mode and in the batch
		/// loop; the caller reads it after the dialog closes.
		/// </summary>
		public int idCertificatoFirmaDigitalSign;
		/// <summary>
		/// Set to true only when parameters-only mode logs in and CheckFirma succeeds.
		/// </summary>
		public bool bChekFirmaDigitalSign;
		private ClsASLottiTestata lotto = new ClsASLottiTestata();
		/// <summary>
		/// Output path for the signature; in list mode it is the downloaded file path plus ".p7m".
		/// </summary>
		public string pathFile = "";
		/// <summary>
		/// Input file for FirmaFile; FirmaFile itself overwrites it in impersonation mode, so it
		/// must be reassigned before every signature.
		/// </summary>
		public string pathFileDaFirmare = "";

		public bool bApplicaMarcheTemporali;

		/// <summary>
		/// Result of the last FirmaFile call; FirmaFile resets it to false on entry, and cancelling
		/// also leaves it false.
		/// </summary>
		public bool bFirmaEffettuata;

		/// <summary>
		/// Chooses between FirmaFileNonFirmato and FirmaFileFirmato in FirmaFile; in list mode it
		/// is taken from each document's IsFirmato flag.
		/// </summary>
		public bool bFileFirmatoPrecedentemente;

		public List<Documento> lDocsFirmare;

		/// <summary>
		/// Filled by FirmaElencoFile with only the documents that were signed, so the caller can
		/// read them after the dialog closes.
		/// </summary>
		public List<Documento> lDocsFirmati;

		/// <summary>
		/// Parameters-only mode: the PIN login just reads and checks the certificate, and nothing
		/// is signed.
		/// </summary>
		public bool bVisualizzaSoloParametriFirma;

		public List<structListaLottiGestore> listaLottiDaFirmare;

		/// <summary>
		/// When true, an empty PIN produces no message, and FirmaListaLotti runs its
		/// document-opening and signing branch.
		/// </summary>
		private bool bFromSDK = false;

		private System.ComponentModel.IContainer components;
		private Telerik.WinControls.UI.RadGroupBox grbBoxCarta;
		private Telerik.WinControls.UI.RadDropDownList ddlTimeOut;
		private Telerik.WinControls.UI.RadCheckBox chkApplicaMarcheTemporali;
		private Telerik.WinControls.UI.RadLabel radLabel5;
		private Telerik.WinControls.UI.RadLabel radLabel4;
		private Telerik.WinControls.UI.RadTextBox txtPIN;
		private Telerik.WinControls.UI.RadLabel radLabel3;
		private Telerik.WinControls.UI.RadTextBox txtOrganizzazione;
		private Telerik.WinControls.UI.RadLabel radLabel2;
		private Telerik.WinControls.UI.RadTextBox txtNazionalita;
		private Telerik.WinControls.UI.RadLabel radLabel1;
		private Telerik.WinControls.UI.RadTextBox txtCodiceFiscale;
		private Telerik.WinControls.UI.RadLabel lbl;
		private Telerik.WinControls.UI.RadTextBox txtProprietario;
		private Telerik.WinControls.UI.RadCheckBox chFileFirmatiRifirma;
		private Telerik.WinControls.UI.RadCheckBox chkContinuainpresenzaErrori;
		private Telerik.WinControls.UI.RadButton cmdOK;
		private Telerik.WinControls.UI.RadButton cmdAnnulla;


		/// <summary>
		/// Batch-list mode: the timestamp box is forced on and disabled, so every batch signature
		/// carries timestamps.
		/// </summary>
		public frm_DigitaSignLogin
		(
			List<structListaLottiGestore> _listaLottiDaFirmare
		)
		{
			InitializeComponent();

			// Inizializzazione delle label del form
			InitializeDesignComponent();

			this.listaLottiDaFirmare = _listaLottiDaFirmare;
			ClsASFDParametri.GetRecordParametri();
			this.chkApplicaMarcheTemporali.Checked = true;
			this.chkApplicaMarcheTemporali.Enabled = false;

		} //EndFunction


		/// <summary>
		/// Same batch-list mode as the previous constructor; it also records whether the call comes
		/// from the SDK.
		/// </summary>
		public frm_DigitaSignLogin
		(
			List<structListaLottiGestore> _listaLottiDaFirmare,
			bool _bFromSDK
		)
		{
			InitializeComponent();

			// Inizializzazione delle label del form
			InitializeDesignComponent();

			this.listaLottiDaFirmare = _listaLottiDaFirmare;
			ClsASFDParametri.GetRecordParametri();
			this.chkApplicaMarcheTemporali.Checked = true;
			this.chkApplicaMarcheTemporali.Enabled = false;
			bFromSDK = _bFromSDK;
		} //EndFunction


		/// <summary>
		/// Single-file mode for one batch. The caller gives the input path, the output path and
		/// whether the input already carries a signature.
		/// </summary>
		public frm_DigitaSignLogin(ClsASLottiTestata _lotto, string _pathFileDaFirmare, string _pathFile, bool _bFileFirmatoPrecedentemente)
		{
			InitializeComponent();
			
			// Inizializzazione delle label del form
			InitializeDesignComponent();

			this.lotto = _lotto;
			this.pathFileDaFirmare = _pathFileDaFirmare;
			this.pathFile = _pathFile;
			this.bFileFirmatoPrecedentemente = _bFileFirmatoPrecedentemente;
			ClsASFDParametri.GetRecordParametri();
			this.chkApplicaMarcheTemporali.Checked = true;
			this.chkApplicaMarcheTemporali.Enabled = false;

		}

		/// <summary>
		/// Single-file mode without a batch. The timestamp box starts unchecked and can be ticked
		/// only if _applicaMarcaTemporale is true.
		/// </summary>
		public frm_DigitaSignLogin(string _pathFileDaFirmare, string _pathFile, bool _bFileFirmatoPrecedentemente, bool _applicaMarcaTemporale)
		{
			InitializeComponent();

			// Inizializzazione delle label del form
			InitializeDesignComponent();
			
			this.pathFileDaFirmare = _pathFileDaFirmare;
			this.pathFile = _pathFile;
			this.bFileFirmatoPrecedentemente = _bFileFirmatoPrecedentemente;
			this.chkApplicaMarcheTemporali.Checked = false;
			this.chkApplicaMarcheTemporali.Enabled = _applicaMarcaTemporale;
		}

		/// <summary>
		/// Document-list mode; the error-handling and re-sign boxes stay hidden.
		/// </summary>
		public frm_DigitaSignLogin(List<Documento> _lDocsFirmare, bool _applicaMarcaTemporale)
		{
			InitForm(_lDocsFirmare, _applicaMarcaTemporale, false);
		}

		/// <summary>
		/// Document-list mode. When bchiediContinuaSeErrore is true, the user sees the "continue on
		/// errors" and "re-sign signed files" boxes.
		/// </summary>
		public frm_DigitaSignLogin(List<Documento> _lDocsFirmare, bool _applicaMarcaTemporale, bool bchiediContinuaSeErrore)
		{
			InitForm(_lDocsFirmare, _applicaMarcaTemporale, bchiediContinuaSeErrore);
		}
		
		/// <summary>
		/// Replaces the designer texts with localized messages fetched by key. It must run after
		/// InitializeComponent has created the controls. Any failure is reported and swallowed, and
		/// the finally block always restores the cursor.
		/// </summary>
		public void InitializeDesignComponent()
		{
			// Setto il cursore come un'icona di caricamento in attesa
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

			try
			{
				// Settaggio proprietà di testo delle varie label e bottoni
				this.Text = base.GetMsg("61579AFC-8797-4C0C-9131-966BD4AE67F6");
				this.chFileFirmatiRifirma.Text = base.GetMsg("5D7D3768-B5CF-4C78-8101-A90E52532AC4");
				this.chkApplicaMarcheTemporali.Text = base.GetMsg("B696E8FF-514E-47FA-AF9D-B830414F718D");
				this.chkContinuainpresenzaErrori.Text = base.GetMsg("E9923ECF-FEF8-4521-B5C4-C59E98FB7695");
				this.cmdAnnulla.Text = base.GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
				this.cmdOK.Text = base.GetMsg("FA257F38-74A0-47F9-87D9-B76C2C97D33A");
				this.grbBoxCarta.Text = base.GetMsg("76735A0C-A8C3-4531-902E-3C5ABA6672EB");
				this.lbl.Text = base.GetMsg("A1BDE40A-3497-4E6E-BC38-0E73A1C430F9");
				this.radLabel1.Text = base.GetMsg("65EFCFC4-72BE-4082-A51E-6D0DE2FFEDBF");
				this.radLabel2.Text = base.GetMsg("9C5C0C30-FFBA-43C9-BE74-807982133077");
				this.radLabel3.Text = base.GetMsg("3A0780FD-58E0-4FF0-AC6B-7DF946C930BF");
				this.radLabel4.Text = base.GetMsg("ED6C455E-B1DA-4C5B-83B5-18673A987A6A");
				this.radLabel5.Text = base.GetMsg("36199219-3ECC-4128-B71C-BACED4824237");
				return;
			}
			catch (Exception ex)
			{
				// Gestione errore
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
				return;
			}
			finally
			{
				// Setto il cursore con la forma di default
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
			}
		}

		/// <summary>
		/// Shared body of the two document-list constructors. The two checkboxes are hidden by the
		/// designer and only shown here, which also changes FirmaFile's rule on re-signing.
		/// </summary>
		private void InitForm(List<Documento> _lDocsFirmare, bool _applicaMarcaTemporale, bool bchiediContinuaSeErrore)
		{
			InitializeComponent();

			// Inizializzazione delle label del form
			InitializeDesignComponent();

			this.lDocsFirmare = _lDocsFirmare;
			this.chkApplicaMarcheTemporali.Checked = false;
			this.chkApplicaMarcheTemporali.Enabled = _applicaMarcaTemporale;
			if (bchiediContinuaSeErrore)
			{
				this.chkContinuainpresenzaErrori.Visible = true;
				this.chFileFirmatiRifirma.Visible = true;
			}
		}

		/// <summary>
		/// Parameters-only mode: both paths are blanked, and the timestamp box can also be hidden,
		/// while its checked state is still returned through bApplicaMarcheTemporali.
		/// </summary>
		public frm_DigitaSignLogin(bool _applicaMarcaTemporale, bool VisualizzaApplicaMarcheTemporali)
		{
			InitializeComponent();
			InitializeDesignComponent();
			this.pathFileDaFirmare = "";
			this.pathFile = "";
			this.bFileFirmatoPrecedentemente = false;
			this.chkApplicaMarcheTemporali.Checked = false;
			this.chkApplicaMarcheTemporali.Enabled = _applicaMarcaTemporale;
			if (!VisualizzaApplicaMarcheTemporali)
			{
				this.chkApplicaMarcheTemporali.Visible = false;
			}
			this.bVisualizzaSoloParametriFirma = true;
		}

		/// <summary>
		/// Logs onto the card with the trimmed PIN and the selected timeout in minutes, where 0
		/// means no timeout. If the PIN is blank or Login fails, the form stays open so the user
		/// can retry. After a successful login, the first matching mode wins: parameters-only, then
		/// batch list, then single file, then document list.
		/// </summary>
		private void cmdOK_Click(object sender, EventArgs e)
		{
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

			try
			{
				if (String.IsNullOrEmpty(this.txtPIN.Text.Trim()))
				{
					if (!this.bFromSDK)
						ClsException.GestException(enumErrore.DIGSIGN_PIN_NON_SPEC);
					return;
				}

				if (this.objDigitalSign.Login(this.txtPIN.Text.Trim(), Convert.ToInt32(ddlTimeOut.SelectedValue)))
				{
					// Solo Visualizzazione dati parametri di firma.
					// Il Login serve solo per la lettura dei dati.
					if (bVisualizzaSoloParametriFirma && CheckFirma(ref idCertificatoFirmaDigitalSign))
					{
						this.bChekFirmaDigitalSign = true;
						bApplicaMarcheTemporali = this.chkApplicaMarcheTemporali.Checked;
						this.Close();
						return;// i parametri di firma sonno stati letti correttamente
					}

					if (this.listaLottiDaFirmare != null)
					{
						FirmaListaLotti();
						this.Close();
						return;
					}

					// A null document list means single-file mode, using the paths set by the
					// constructor.
					if (this.lDocsFirmare == null)
					{
						FirmaFile();
					}
					else
					{
						int iDocFirmati;
						int iDocNonFirmati;

						this.FirmaElencoFile(out iDocFirmati, out iDocNonFirmati);

						// Shows the two counters as one information message. Their sum equals the
						// number of documents in the list.
						ClsException.GestException
						(
							string.Format
							(
								"File firmati: " + iDocFirmati.ToString() + Environment.NewLine +
								"File NON firmati: " + iDocNonFirmati.ToString()
							),
							enumErrorType.INFORMAZIONE,
							"cmdOK_Click"
						);

						// lDocsFirmati still holds the signed documents for the caller after this
						// list is cleared.
						lDocsFirmare = null;
					}

					this.Close();
				}

				return;
			}

			catch (Exception ex)
			{
				// Gestione errore
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "cmdOK_Click");
				return;
			}

			finally
			{
				// Setto il cursore con la forma di default
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
			}
		}


		#region Firma elenco documenti

		/// <summary>
		/// Signs each document in lDocsFirmare and counts it in exactly one of the two counters.
		/// Documents that cannot be found, that another user has checked out, or that the user
		/// lacks write permission on all count as not signed. While the loop runs, ClsException is
		/// switched to collect messages silently, and the collected messages are reported once at
		/// the end.
		/// </summary>
		public void FirmaElencoFile(out int iDocFirmati, out int iDocNonFirmati)
		{
			iDocFirmati = 0;
			iDocNonFirmati = 0;

			lDocsFirmati = new List<Documento>();

			// Collect mode: errors raised during the loop, including the ones from FirmaFile, are
			// stored instead of being shown one at a time.
			ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Gestisci;
			ClsException.AzzeraListaMessaggiErrore();
			ClsException.VisualizzaMessaggio = false;
			ClsException.TipoMessaggioAttuale = ClsStrutture.enumMessaggeType.Gestisci;

			foreach (Documento objDocFirmare in lDocsFirmare)
			{
				ClsDocumento objDoc = ClsDocumento.GetDocumentoById(objDocFirmare.idCategoria, objDocFirmare.idDocumento);
				if (objDoc != null)
				{
					if (objDoc.IsLockFileEstratto)
					{
						ClsException.GestException(string.Format("Il documento '{0}' non può essere firmato perché estratto da utente '{1}'", objDoc.getNomeFile(), objDoc.UtenteFileEstratto), enumErrorType.ERRORE, "FirmaElencoFile");
						iDocNonFirmati++;
						continue;
					}

					if (objDoc.PermessoDoc != ClsStrutture.enumPermessi.Scrittura)
					{
						iDocNonFirmati++;
						continue;
					}

					// An already-signed document is re-signed in place, so input and output are
					// the same signed file. An unsigned one is first downloaded, then signed into
					// a ".p7m" next to the download.
					bFileFirmatoPrecedentemente = objDoc.IsFirmato;

					if (bFileFirmatoPrecedentemente)
					{
						pathFileDaFirmare = objDoc.PathCompletoFileFirmato;
						pathFile = objDoc.PathCompletoFileFirmato;
					}
					else
					{
						// *** modifica pdf in cassetta
						objDoc.DowloadFile();

						// Devo andare a riprendere il path locale del file che si trova nel client (dove il Download ha scaricato il file)
						pathFileDaFirmare = objDoc.PathCompletoFileDowload;

						//*** modifica x include pdf in cassetta
						pathFile = objDoc.PathCompletoFileDowload + ".p7m";
					}

					// FirmaFile reads the path fields set just above and reports through
					// bFirmaEffettuata.
					FirmaFile();

					if (bFirmaEffettuata)
					{
						string sPathFileTemp = string.Empty;
						// Only a newly signed document needs its signed file stored. The
						// downloaded original is deleted first, and the signed output is then
						// looked for under three possible names.
						if (!bFileFirmatoPrecedentemente)
						{
							string sNomeFileP7m = ClsGestoreFiles.GetNomeFilesFromPath(objDoc.PathCompletoFileDowload) + ".p7m";
							ClsGestoreFiles.CancellaFile(objDoc.PathCompletoFileDowload, false);

							objDoc.IsFirmato = true;

							//*** modifica x include pdf in cassetta
							sPathFileTemp = objDoc.PathCompletoFileDowload + ".p7m";
							// Example: for download path C:\tmp\a.pdf the code tries a.pdf.p7m,
							// then a.pdf.p7m.tsd, then a.pdf.p7m.p7x. The first one that exists is
							// saved with AggiornaFirmato and then deleted locally.
							if (!ClsGestoreFiles.EsistenzaFile(sPathFileTemp, false))
							{
								sPathFileTemp = objDoc.PathCompletoFileDowload + ".p7m.tsd";
								if (!ClsGestoreFiles.EsistenzaFile(sPathFileTemp, false))
								{
									sPathFileTemp = objDoc.PathCompletoFileDowload + ".p7m.p7x"; // Firma Cades Extended
									if (!ClsGestoreFiles.EsistenzaFile(sPathFileTemp, false))
										sPathFileTemp = string.Empty;
								}
							} // Chiude blocco "if ClsGestoreFile.EsistenzaFile"

							if (sPathFileTemp != string.Empty)
								objDoc.AggiornaFirmato(sPathFileTemp, false);

							if (sPathFileTemp != string.Empty)
								ClsGestoreFiles.CancellaFile(sPathFileTemp, false);

						} // Chiude blocco "!bFileFirmatoPrecedentemente"

						iDocFirmati++;
						lDocsFirmati.Add( new Documento(objDoc.IdCategoria.Value, objDoc.IdDocumento.Value ));
					}
					else
						iDocNonFirmati++;
				}
				else
					iDocNonFirmati++;
			} // Chiude ciclo FOREACH

			// Turns display back on and switches to log mode before reading the collected
			// messages, so the report below is shown rather than collected.
			ClsException.VisualizzaMessaggio = true;
			List<ClsErrore> lstMessaggi = ClsException.GetListaMessaggiErrore();

			ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Log;
			ClsException.TipoMessaggioAttuale = ClsStrutture.enumMessaggeType.Log;
			if (lstMessaggi != null && lstMessaggi.Count > 0)
			{
				ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Log;

				// If the log box is unchecked, all messages are joined into one error dialog. If
				// it is checked, they are written to Log\FirmaFileLog.txt under the application
				// path, and that file is shown in a modal viewer.
				if (!this.chkContinuainpresenzaErrori.Checked)
				{
					ClsException.GestException(String.Join(
						Environment.NewLine
						, lstMessaggi.Select<ClsErrore, string>(x => x.Descrizione.ToString()).ToArray())
						, enumErrorType.ERRORE
						, "FirmaElencoFile");

					return;
				}
				else
				{
					string sLogPath = ClsGestoreFiles.QualifyPath(ClsFramework.PATH_APPLICAZIONE) + ClsGestoreFiles.QualifyPath("Log") + "FirmaFileLog.txt";
					ClsGestoreFiles.LogFilePath = sLogPath;

					ClsGestoreFiles.CustomLog("Log firma file" + Environment.NewLine, true);

					foreach (ClsErrore strErrore in lstMessaggi)
					{
						ClsGestoreFiles.CustomLog(strErrore.Descrizione + Environment.NewLine, false);
					}

					frm_VisualizzaFile frm = new frm_VisualizzaFile(sLogPath);
					frm.ShowDialog();
					frm.Dispose();
				}
			}
		} // Chiude function

		#endregion Firma elenco documenti

		private void cmdAnnulla_Click(object sender, EventArgs e)
		{
			this.bFirmaEffettuata = false;
			this.Close();
		}

		/// <summary>
		/// For each batch code, loads the batch and writes a line to the custom log. The SDK flag
		/// must be true for the batch to be opened, signed or closed. Within that branch, the
		/// batch's unsigned documents are signed first, and then the batch file itself is prepared,
		/// signed with FirmaFile as a new signature to its path plus ".p7m", and marked as signed.
		/// </summary>
		public void FirmaListaLotti()
		{
			string sErrore = "";
			System.Windows.Forms.Application.UseWaitCursor = true;

			foreach (structListaLottiGestore strlotto in this.listaLottiDaFirmare)
			{
				ClsASLottiTestata objLotto = ClsASLottiTestata.GetByPk(strlotto.codLotto);
				if (objLotto != null)
				{
					ClsGestoreFiles.CustomLog("LOTTO COD: " + objLotto.Codice.ToString() + " DESCRIZIONE: " + objLotto.CodDescrittivo + Environment.NewLine, false);
					string sErr = "";
					string sPathFileDaFirmare = "";
					string sPathFile = "";
					bool bConsenti = true;

					if (bFromSDK)
					{
						ClsASLottiCorpo_Collection objASLottiCorpoColl = ClsASLottiCorpo.GetByLotto(strlotto.codLotto);
						// This local list shadows the lDocsFirmare field, so FirmaElencoFile's
						// list is not touched here.
						List<Documento> lDocsFirmare = new List<Documento>();
						foreach (ClsASLottiCorpo strCorpoLotto in objASLottiCorpoColl)
						{
							ClsDocumento objDocSDK = ClsDocumento.GetDocumentoById(strCorpoLotto.CodCategoria.Value, strCorpoLotto.CodCampo.Value);
							if (!objDocSDK.IsFirmato)
							{
								Documento otmpDoc = new Documento();
								otmpDoc.idCategoria = objDocSDK.IdCategoria.Value;
								otmpDoc.idDocumento = objDocSDK.IdDocumento.Value;
								lDocsFirmare.Add(otmpDoc);
							}
						}

						// If every document in the batch is already signed, opening, signing and
						// closing are skipped, and the batch goes straight to preparing its own
						// file.
						if (lDocsFirmare.Count > 0)
						{ 
							string sErrApriLotto = "";
							if (!objLotto.ApriLotto(out sErrApriLotto))
							{
								ClsException.GestException("Non è stato possibile aprire il lotto. Err: " + sErrApriLotto + Environment.NewLine, enumErrorType.ERRORE, "FirmaListaLotti");
								bConsenti = false;
							}

							if (bConsenti)
							{
								using (ClsSecurity clsSec = new ClsSecurity())
								{
									// The documents are signed only if the user has the
									// GestioneDocumentaleLight module and the card certificate
									// passes CheckFirma; otherwise they remain unsigned, with no
									// message from this code.
									if (clsSec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.GestioneDocumentaleLight))
									{
										if (CheckFirma(ref this.idCertificatoFirmaDigitalSign))
										{
											if (!ClsASLottiTestata.FirmaFileLotto(lDocsFirmare, this.idCertificatoFirmaDigitalSign, this.objDigitalSign, ref sErrApriLotto))
											{
												ClsException.GestException("Non è stato possibile firmare i documenti nel lotto. Err: " + sErrApriLotto + Environment.NewLine, enumErrorType.ERRORE, "FirmaListaLotti");
												bConsenti = false;
											}
										}
									}
								}

								//aggiunto in fase di debug su SDK firma PDF
								if (objLotto.Stato != "C")
								{
									// A batch already in state "C" is not closed again.
									// ChiudiLotto also replaces the local document list through
									// its out parameter.
									if (!objLotto.ChiudiLotto(out lDocsFirmare, ref sErrore, out sErrApriLotto))
									{
										ClsException.GestException("Non è stato possibile chiudere il lotto. Err:  " + sErrApriLotto + Environment.NewLine, enumErrorType.ERRORE, "FirmaListaLotti");
										bConsenti = false;
									}
								}
							}
						}

						if (bConsenti)
						{
							if (!objLotto.PreparaFirmaLotto(out sPathFileDaFirmare, out sPathFile, out sErr))
							{
								ClsException.GestException(sErr, enumErrorType.ERRORE, "FirmaListaLotti");
							}
							else
							{
								// These field assignments are needed because FirmaFile reads its
								// input from fields and not from arguments.
								bFirmaEffettuata = false;
								lotto = objLotto;
								pathFileDaFirmare = sPathFileDaFirmare;
								pathFile = (sPathFileDaFirmare + ".p7m");
								bFileFirmatoPrecedentemente = false;

								FirmaFile();

								if (bFirmaEffettuata)
								{
									if (objLotto.SettaLottoFirmato())
									{
										System.Windows.Forms.Application.UseWaitCursor = false;
										// Se tutto è andato a buon fine visualizza un messaggio al'utente
										ClsException.GestException(enumErrore.MSGINFO_DIGSIGN_DOC_OK, enumErrorType.INFORMAZIONE);
									}
								}
							}
						}
					}
				}
				// The wait cursor is cleared at the end of every iteration, whether or not the
				// batch was found.
				System.Windows.Forms.Application.UseWaitCursor = false;
			} // Chiude ciclo FOR
		} // Chiude solo  funzione





		/// <summary>
		/// Reads the card certificate id into idCertificatoFirma. Returns true right away if
		/// certificate checking is turned off in the parameters. Otherwise it checks, in order,
		/// that the first date from x509GetInfo (requested with true) is not later than now, that
		/// the second date (false) is not earlier than now, the CRL status if VerificaCRL is set,
		/// and the release of the certificate handle. The first check that fails returns false, and
		/// any exception, such as a date string that Convert.ToDateTime cannot parse, also gives
		/// false.
		/// </summary>
		public bool CheckFirma(ref int idCertificatoFirma)
		{
			try
			{
				int iCardHandle;
				
				// recupera id certificato e handle carta
				if (!objDigitalSign.GetSmartCardCertificate(out idCertificatoFirma, out iCardHandle))
				{
					return false;
				}
				
				//recupero i parametri di firma digitale
				ClsASFDParametri objParametri = ClsASFDParametri.GetRecordParametri();			
				if (objParametri.ControlloValiditaCertificatoFirmaDigitale)//parametri di firma
				{
					// ottiene handle certificato da database
					int iCertificatoHandle;
					
					// carica da database il certificato e recupera l'handle
					if (!objDigitalSign.x509LoadFromDatabase(idCertificatoFirma, out iCertificatoHandle))
					{
						return false;
					}

					string sScadenzaCertificato = "";
					if (!objDigitalSign.x509GetInfo(true, iCertificatoHandle, out sScadenzaCertificato))
					{
						return false;
					}

					// verifica il valore ottenuto
					if ((Convert.ToDateTime(sScadenzaCertificato) > DateTime.Now)) // caso certificato non valido
					{
						// esci dalla funzione con messaggio
						ClsException.GestException(enumErrore.DIG_SIGN_CRT_NON_VALIDO, enumErrorType.ERRORE, sScadenzaCertificato);
						return false;
					}


					// recupera dal certificato la data di scadenza
					if (!objDigitalSign.x509GetInfo(false, iCertificatoHandle, out sScadenzaCertificato))
					{
						return false;
					}

					// verifica il valore ottenuto
					if ((Convert.ToDateTime(sScadenzaCertificato) < DateTime.Now)) // caso certificato scaduto
					{
						// esci dalla funzione con messaggio
						ClsException.GestException(enumErrore.DIG_SIGN_CRT_SCADUTO, enumErrorType.ERRORE, sScadenzaCertificato);
						return false;
					}


					// verifica CRL
					if (objParametri.VerificaCRL)
					{
						if (!objDigitalSign.x509CRLStatus(iCertificatoHandle))
						{
							return false;
						}
					}

					// libera handle oggetto certificato
					if (!objDigitalSign.LiberaHandleCertificato(iCertificatoHandle))
					{
						return false;
					}
				}
				return true;

			}
			catch (Exception ex)
			{
				ClsException.GestException(enumErrore.ERRORE_YELLOWBOX, enumErrorType.ERRORE, ex.ToString());
				return false;
			}
		}


		/// <summary>
		/// Signs pathFileDaFirmare into pathFile with the certificate that CheckFirma returned, and
		/// stores the outcome in bFirmaEffettuata. An existing signature is extended only if the
		/// re-sign box is ticked or hidden; since the box is hidden unless the list constructor
		/// asked for it, re-signing is allowed without asking by default.
		/// </summary>
		public void FirmaFile()
		{
            try
            {
                bFirmaEffettuata = false;
                int idCertificatoFirma = 0;

                if (!CheckFirma(ref idCertificatoFirma))
                    return;

                string pathFileDaFirmareFiltered = "";
                string pathFileDaFirmareDest = "";

                // Example: with input D:\doc\a.pdf, the copy is <PATH_APPLICAZIONE>\App\a.pdf. Any
                // earlier copy there is deleted first, the client original is removed, and signing
                // then works on the copy, while pathFileDaFirmareDest remembers the original
                // location.
                if (bImpersonator)
                {
                    pathFileDaFirmareFiltered = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaFirmare);

                    // Cancello il file da firmare nel caso in cui esso esista già nel percorso applicativo
                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmareFiltered, false))
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmareFiltered, false);

                    // Copio il file da firmare nel percorso in cui l'utente applicativo ha i permessi di delete 
                    ClsGestoreFiles.CopiaFile(pathFileDaFirmare, pathFileDaFirmareFiltered, TipoImpersonator.Tutto);

                    // Cancello il file originale del client nel caso in cui esso esista
                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare, true))
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare, true);

                    pathFileDaFirmareDest = pathFileDaFirmare;
                    pathFileDaFirmare = pathFileDaFirmareFiltered;
                }

                if (!bFileFirmatoPrecedentemente)
                {
                    bFirmaEffettuata = this.objDigitalSign.FirmaFileNonFirmato(
                        idCertificatoFirma,
                        pathFileDaFirmare,
                        pathFile,
                        this.chkApplicaMarcheTemporali.Checked,
                        false
                    );
                }
                else
                {
                    // in caso di riferma digitale occorre chiedere conferma all'utente
                    if (this.chFileFirmatiRifirma.Checked || !chFileFirmatiRifirma.Visible)
                    {
                        bFirmaEffettuata = this.objDigitalSign.FirmaFileFirmato(
                            idCertificatoFirma,
                            pathFileDaFirmare,
                            pathFile,
                            this.chkApplicaMarcheTemporali.Checked
                        );
                    }
                    else
                    {
                        ClsException.GestException("File precedentemente firmato", enumErrorType.ERRORE, "FirmaFile");

                        bFirmaEffettuata = false;
                        pathFileDaFirmareFiltered = "";

                        return;
                    } // Chiude blocco "if this.chFileFirmatiRifirma.Checked "
                } // Chiude blocco "if !bFileFirmatoPrecedentemente"
				
				
				// Runs only in impersonation mode, because only then is the filtered path
				// non-empty. It moves a.pdf, then a.pdf.p7m, then a.pdf.p7m.tsd back to the
				// original folder, and each one is moved only if it exists. Afterwards
				// pathFileDaFirmare ends with ".p7m.tsd".
				if (!String.IsNullOrEmpty(pathFileDaFirmareFiltered ))
				{

					// Cancellazione e spostamento file post impersonator                          
					if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmareDest, true))
						ClsGestoreFiles.DeleteFile(pathFileDaFirmareDest, true);

					if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare, false))
					{
						ClsGestoreFiles.CopiaFile(
							pathFileDaFirmare ,
							pathFileDaFirmareDest,
							TipoImpersonator.Tutto
						);

						ClsGestoreFiles.DeleteFile(pathFileDaFirmare, false);
					}

					pathFileDaFirmare = pathFileDaFirmare + ".p7m";
					pathFileDaFirmareDest = pathFileDaFirmareDest + ".p7m";

					if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare, false))
					{
						ClsGestoreFiles.CopiaFile(
							pathFileDaFirmare ,
							pathFileDaFirmareDest,
							TipoImpersonator.Tutto
						);

						ClsGestoreFiles.DeleteFile(pathFileDaFirmare, false);
					}

					pathFileDaFirmare = pathFileDaFirmare + ".tsd";
					pathFileDaFirmareDest = pathFileDaFirmareDest + ".tsd";

					if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare, false))
					{
						ClsGestoreFiles.CopiaFile(
							pathFileDaFirmare ,
							pathFileDaFirmareDest,
							TipoImpersonator.Tutto
						);

						ClsGestoreFiles.DeleteFile(pathFileDaFirmare, false);
					}

				}

			}
			catch (Exception ex)
			{
				ClsException.GestException(enumErrore.ERRORE_YELLOWBOX, enumErrorType.ERRORE, ex.ToString());
			}
		}



		/// <summary>
		/// Creates the signature object with this form as owner and closes the form if
		/// initialization fails. It logs off any open session and then shows the owner, tax code,
		/// nationality and organization read from the card.
		/// </summary>
		private void frm_DigitaSignLogin_Load(object sender, EventArgs e)
		{
            this.objDigitalSign = new ClsDigitalSign(this);
            if (!this.objDigitalSign.InizializzaOggettoFirmaDigitale())
            {
                this.Close();
            }

            if (this.objDigitalSign.IstanziaOggettoFirmaDigitale())
            {
                if (!this.objDigitalSign.Logoff())
                {
                    //ritarda l'errore gestito con il Close
                    this.bFirmaEffettuata = false;
                    this.Close();
                }

                bool bError = false;
                this.txtProprietario.Text = this.objDigitalSign.GetProprietario(out bError);
                if (bError)
                {
                    //ritarda l'errore gestito con il Close
                    this.bFirmaEffettuata = false;
                    this.Close();
                    // Returning here keeps the code from reading the other card fields once the
                    // owner read has already failed.
                    return; // evita che sia provato a rileggere in questo modo poi resta la gestione dell'errore del Close come uscita salvo casi anomali
                }

                this.txtCodiceFiscale.Text = this.objDigitalSign.GetCodiceFiscale();

                this.txtNazionalita.Text = this.objDigitalSign.GetNazionalita();

                this.txtOrganizzazione.Text = this.objDigitalSign.GetOrganizzazione();

                // Values are timeout minutes, read back by cmdOK_Click through Convert.ToInt32.
                // "nessun timeout" (value 0) is preselected.
                RadListDataItem ril = new RadListDataItem("nessun timeout", 0);
                ril.Selected = true;
                ddlTimeOut.Items.Add(ril);
                ddlTimeOut.Items.Add(new RadListDataItem("10 minuti", 10));
                ddlTimeOut.Items.Add(new RadListDataItem("5 minuti", 5));
                ddlTimeOut.Items.Add(new RadListDataItem("3 minuti", 3));
                ddlTimeOut.Items.Add(new RadListDataItem("1 minuti", 1));

                // Se l'utente è gia' loggato, procedo automaticamente ad effettuare la firma
                if (this.objDigitalSign.IsLogon())
                {
                    this.grbBoxCarta.Enabled = false;
                    this.FirmaFile();
                    this.Close();
                } // Chiude blocco "if this.digitaSign.IsLogon()"

                System.Windows.Forms.Application.UseWaitCursor = false;
            }
            else
            {
                ClsException.GestException(enumErrore.DIG_SIGN_NO_INIT, enumErrorType.ERRORE);
                this.Close();
            } // Chiude blocco  "if this.digitaSign.IstanziaOggettoFirmaDigitale()"
		}


		/// <summary>
		/// Safe to call before Load, because it returns false when the signature object has not
		/// been created yet.
		/// </summary>
		public bool IsLogon()
		{
			if (this.objDigitalSign == null)
				return false;

			return this.objDigitalSign.IsLogon();
		} // Chiude function



		/// <summary>
		/// Needs Load to have run first, since objDigitalSign is created there.
		/// </summary>
		public void Logoff()
		{
			this.objDigitalSign.Logoff();
		} // Chiude function




		/// <summary>
		/// Disposes the designer container along with the form.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}


		/// <summary>
		/// Designer layout. Both list-mode checkboxes start hidden, the PIN box masks its input,
		/// and the Italian texts set here are replaced by InitializeDesignComponent.
		/// </summary>
		private void InitializeComponent()
		{
			this.grbBoxCarta = new Telerik.WinControls.UI.RadGroupBox();
			this.chFileFirmatiRifirma = new Telerik.WinControls.UI.RadCheckBox();
			this.chkContinuainpresenzaErrori = new Telerik.WinControls.UI.RadCheckBox();
			this.ddlTimeOut = new Telerik.WinControls.UI.RadDropDownList();
			this.chkApplicaMarcheTemporali = new Telerik.WinControls.UI.RadCheckBox();
			this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
			this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
			this.txtPIN = new Telerik.WinControls.UI.RadTextBox();
			this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
			this.txtOrganizzazione = new Telerik.WinControls.UI.RadTextBox();
			this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
			this.txtNazionalita = new Telerik.WinControls.UI.RadTextBox();
			this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
			this.txtCodiceFiscale = new Telerik.WinControls.UI.RadTextBox();
			this.lbl = new Telerik.WinControls.UI.RadLabel();
			this.txtProprietario = new Telerik.WinControls.UI.RadTextBox();
			this.cmdOK = new Telerik.WinControls.UI.RadButton();
			this.cmdAnnulla = new Telerik.WinControls.UI.RadButton();
			((System.ComponentModel.ISupportInitialize)(this.grbBoxCarta)).BeginInit();
			this.grbBoxCarta.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.chFileFirmatiRifirma)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.chkContinuainpresenzaErrori)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlTimeOut)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.chkApplicaMarcheTemporali)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtPIN)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtOrganizzazione)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtNazionalita)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtCodiceFiscale)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtProprietario)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdOK)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdAnnulla)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// grbBoxCarta
			// 
			this.grbBoxCarta.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
			this.grbBoxCarta.Controls.Add(this.chFileFirmatiRifirma);
			this.grbBoxCarta.Controls.Add(this.chkContinuainpresenzaErrori);
			this.grbBoxCarta.Controls.Add(this.ddlTimeOut);
			this.grbBoxCarta.Controls.Add(this.chkApplicaMarcheTemporali);
			this.grbBoxCarta.Controls.Add(this.radLabel5);
			this.grbBoxCarta.Controls.Add(this.radLabel4);
			this.grbBoxCarta.Controls.Add(this.txtPIN);
			this.grbBoxCarta.Controls.Add(this.radLabel3);
			this.grbBoxCarta.Controls.Add(this.txtOrganizzazione);
			this.grbBoxCarta.Controls.Add(this.radLabel2);
			this.grbBoxCarta.Controls.Add(this.txtNazionalita);
			this.grbBoxCarta.Controls.Add(this.radLabel1);
			this.grbBoxCarta.Controls.Add(this.txtCodiceFiscale);
			this.grbBoxCarta.Controls.Add(this.lbl);
			this.grbBoxCarta.Controls.Add(this.txtProprietario);
			this.grbBoxCarta.HeaderMargin = new System.Windows.Forms.Padding(1);
			this.grbBoxCarta.HeaderText = "Parametri firma digitale";
			this.grbBoxCarta.Location = new System.Drawing.Point(12, 12);
			this.grbBoxCarta.Name = "grbBoxCarta";
			this.grbBoxCarta.Size = new System.Drawing.Size(520, 311);
			this.grbBoxCarta.TabIndex = 0;
			this.grbBoxCarta.Text = "Parametri firma digitale";
			// 
			// chFileFirmatiRifirma
			// 
			this.chFileFirmatiRifirma.Location = new System.Drawing.Point(17, 241);
			this.chFileFirmatiRifirma.Name = "chFileFirmatiRifirma";
			this.chFileFirmatiRifirma.Size = new System.Drawing.Size(177, 18);
			this.chFileFirmatiRifirma.TabIndex = 14;
			this.chFileFirmatiRifirma.Text = "Aggiungi firma a file firmato";
			this.chFileFirmatiRifirma.Visible = false;
			// 
			// chkContinuainpresenzaErrori
			// 
			this.chkContinuainpresenzaErrori.Location = new System.Drawing.Point(17, 217);
			this.chkContinuainpresenzaErrori.Name = "chkContinuainpresenzaErrori";
			this.chkContinuainpresenzaErrori.Size = new System.Drawing.Size(119, 18);
			this.chkContinuainpresenzaErrori.TabIndex = 13;
			this.chkContinuainpresenzaErrori.Text = "Stampa file di log";
			this.chkContinuainpresenzaErrori.Visible = false;
			// 
			// ddlTimeOut
			// 
			this.ddlTimeOut.Location = new System.Drawing.Point(200, 177);
			this.ddlTimeOut.Name = "ddlTimeOut";
			this.ddlTimeOut.Size = new System.Drawing.Size(231, 23);
			this.ddlTimeOut.TabIndex = 12;
			// 
			// chkApplicaMarcheTemporali
			// 
			this.chkApplicaMarcheTemporali.Location = new System.Drawing.Point(17, 265);
			this.chkApplicaMarcheTemporali.Name = "chkApplicaMarcheTemporali";
			this.chkApplicaMarcheTemporali.Size = new System.Drawing.Size(164, 18);
			this.chkApplicaMarcheTemporali.TabIndex = 15;
			this.chkApplicaMarcheTemporali.Text = "Applica marche temporali";
			// 
			// radLabel5
			// 
			this.radLabel5.Location = new System.Drawing.Point(16, 181);
			this.radLabel5.Name = "radLabel5";
			this.radLabel5.Size = new System.Drawing.Size(52, 19);
			this.radLabel5.TabIndex = 11;
			this.radLabel5.Text = "Timeout";
			// 
			// radLabel4
			// 
			this.radLabel4.Location = new System.Drawing.Point(16, 152);
			this.radLabel4.Name = "radLabel4";
			this.radLabel4.Size = new System.Drawing.Size(26, 19);
			this.radLabel4.TabIndex = 9;
			this.radLabel4.Text = "PIN";
			// 
			// txtPIN
			// 
			this.txtPIN.Location = new System.Drawing.Point(200, 148);
			this.txtPIN.Name = "txtPIN";
			this.txtPIN.PasswordChar = '*';
			this.txtPIN.Size = new System.Drawing.Size(115, 23);
			this.txtPIN.TabIndex = 10;
			this.txtPIN.TabStop = false;
			// 
			// radLabel3
			// 
			this.radLabel3.Location = new System.Drawing.Point(16, 123);
			this.radLabel3.Name = "radLabel3";
			this.radLabel3.Size = new System.Drawing.Size(90, 19);
			this.radLabel3.TabIndex = 7;
			this.radLabel3.Text = "Organizzazione";
			// 
			// txtOrganizzazione
			// 
			this.txtOrganizzazione.Enabled = false;
			this.txtOrganizzazione.Location = new System.Drawing.Point(200, 119);
			this.txtOrganizzazione.Name = "txtOrganizzazione";
			this.txtOrganizzazione.Size = new System.Drawing.Size(269, 23);
			this.txtOrganizzazione.TabIndex = 8;
			this.txtOrganizzazione.TabStop = false;
			// 
			// radLabel2
			// 
			this.radLabel2.Location = new System.Drawing.Point(16, 94);
			this.radLabel2.Name = "radLabel2";
			this.radLabel2.Size = new System.Drawing.Size(68, 19);
			this.radLabel2.TabIndex = 5;
			this.radLabel2.Text = "Nazionalità";
			// 
			// txtNazionalita
			// 
			this.txtNazionalita.Enabled = false;
			this.txtNazionalita.Location = new System.Drawing.Point(200, 90);
			this.txtNazionalita.Name = "txtNazionalita";
			this.txtNazionalita.Size = new System.Drawing.Size(269, 23);
			this.txtNazionalita.TabIndex = 6;
			this.txtNazionalita.TabStop = false;
			// 
			// radLabel1
			// 
			this.radLabel1.Location = new System.Drawing.Point(16, 65);
			this.radLabel1.Name = "radLabel1";
			this.radLabel1.Size = new System.Drawing.Size(81, 19);
			this.radLabel1.TabIndex = 3;
			this.radLabel1.Text = "Codice fiscale";
			// 
			// txtCodiceFiscale
			// 
			this.txtCodiceFiscale.Enabled = false;
			this.txtCodiceFiscale.Location = new System.Drawing.Point(200, 61);
			this.txtCodiceFiscale.Name = "txtCodiceFiscale";
			this.txtCodiceFiscale.Size = new System.Drawing.Size(269, 23);
			this.txtCodiceFiscale.TabIndex = 4;
			this.txtCodiceFiscale.TabStop = false;
			// 
			// lbl
			// 
			this.lbl.Location = new System.Drawing.Point(16, 36);
			this.lbl.Name = "lbl";
			this.lbl.Size = new System.Drawing.Size(178, 19);
			this.lbl.TabIndex = 1;
			this.lbl.Text = "Proprietario dispositivo di firma";
			// 
			// txtProprietario
			// 
			this.txtProprietario.Enabled = false;
			this.txtProprietario.Location = new System.Drawing.Point(200, 32);
			this.txtProprietario.Name = "txtProprietario";
			this.txtProprietario.Size = new System.Drawing.Size(269, 23);
			this.txtProprietario.TabIndex = 2;
			this.txtProprietario.TabStop = false;
			// 
			// cmdOK
			// 
			this.cmdOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.cmdOK.Location = new System.Drawing.Point(346, 348);
			this.cmdOK.Name = "cmdOK";
			this.cmdOK.Size = new System.Drawing.Size(90, 24);
			this.cmdOK.TabIndex = 16;
			this.cmdOK.Text = "OK";
			this.cmdOK.Click += new System.EventHandler(this.cmdOK_Click);
			// 
			// cmdAnnulla
			// 
			this.cmdAnnulla.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.cmdAnnulla.Location = new System.Drawing.Point(442, 348);
			this.cmdAnnulla.Name = "cmdAnnulla";
			this.cmdAnnulla.Size = new System.Drawing.Size(90, 24);
			this.cmdAnnulla.TabIndex = 17;
			this.cmdAnnulla.Text = "Annulla";
			this.cmdAnnulla.Click += new System.EventHandler(this.cmdAnnulla_Click);
			// 
			// frm_DigitaSignLogin
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(544, 384);
			this.Controls.Add(this.cmdOK);
			this.Controls.Add(this.cmdAnnulla);
			this.Controls.Add(this.grbBoxCarta);
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(510, 360);
			this.Name = "frm_DigitaSignLogin";
			this.RootElement.ApplyShapeToControl = true;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Login firma digitale";
			this.Load += new System.EventHandler(this.frm_DigitaSignLogin_Load);
			((System.ComponentModel.ISupportInitialize)(this.grbBoxCarta)).EndInit();
			this.grbBoxCarta.ResumeLayout(false);
			this.grbBoxCarta.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.chFileFirmatiRifirma)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.chkContinuainpresenzaErrori)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlTimeOut)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.chkApplicaMarcheTemporali)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtPIN)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtOrganizzazione)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtNazionalita)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtCodiceFiscale)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtProprietario)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdOK)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdAnnulla)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);

		}

	}

}
