using System;
using System.Collections.Generic;
using System.Data;
using System.IO;

//Attenzine parti di codice da esportare in integrazione SDK
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Sdk.IntegrazioneSdk
{
	public partial class ClsIntegrazioneSdk : IDisposable
	{
		#region Variabili
		
		private const string CARTELLA_APP_FATTEL = "Fatt_Elettr";//Nome della cartella per scaricamento fatture elettroniche.

        private TelerikWinFormGriglie.frm_Visualizzatore frmVisualizzatoreIntBusiness = null;
		private TelerikWinFormGriglie.FrmWF_Consolle frmWF_Consolle = null;
		
		private DateTime dtInizio, dtultimaoperazione;
		public bool SDK_EliminaModuliLicenzaImpegnatiVisualizzatore = false;

		//Aggiunto per il cambio di messaggi nella notifica
		private ClsStrutture.enumMessaggeType TipoMessaggioCorrente;
		
		#endregion

		#region Metodi di classe
		public static string GetPathXsltNSO()
		{
			// The NSO stylesheet is resolved under the XSL folder relative to the application
			// path, not the working directory.
			string MyPathXsltNSO=System.IO.Path.Combine("XSL","NSO-Stylesheet-Ver_5_0.xslt");
			return System.IO.Path.Combine(ClsFramework.PathApplicazione, MyPathXsltNSO);
		}

		/// <summary>
		/// Restituisce l'indice del file di aggiornamento.
		/// </summary>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public int getIndiceAggiornamentoXm(ref string strErrori)
		{
			return ClsBusConnessioni.GetIndexFileAggiornamentoBusiness(ref strErrori);
		}

		/// <summary>
		/// Restituisce la lista dei campi speciali per identificare la Serie della fattura .
		/// </summary>
		/// <returns>DataTable</returns>
		public static DataTable Get_FE_Campi_XML_Serie()
		{
			return Cls_FE_Campi_Import.GetAllBySerie();
		}

		/// <summary>
		/// Restituisce la lista dei campi speciali per identificare il Numero della fattura elettronica.
		/// </summary>
		/// <returns>DataTable</returns>
		public static DataTable Get_FE_Campi_XML_Numero()
		{
			return Cls_FE_Campi_Import.GetAllByNumero();
		}

		/// <summary>
		/// Restituisce lo stato della fattura elettronica a partire dall'id.
		/// </summary>
		/// <param name="idConsolle"></param>
		/// <param name="codstato"></param>
		/// <param name="descrizionestato"></param>
		/// <param name="bRecodTrovato"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public bool GetStatoDocumento(int idConsolle, 
			ref string codstato, ref string descrizionestato, ref bool bRecodTrovato,
			ref string strErrori)
		{
			try
			{
				codstato = "";
				descrizionestato = "";
				bRecodTrovato = false;
				ClsFE_Consolle consolle = new ClsFE_Consolle();
				consolle = consolle.GetByPk(idConsolle);
				// A missing record still returns true with bRecodTrovato false; false is returned
				// only on an exception. The description stays empty when the state code has no
				// matching entry.
				if (consolle != null)
				{
					bRecodTrovato = true;
					codstato = consolle.StatoCodice;
					if(consolle.StatoCodice!=null)
					{
						ClsFE_Stati stato = ClsFE_Stati.GetByPk(codstato);
						if (stato != null)
						{
							descrizionestato = stato.descr;
						}
					}
				}
				return true;
			}
			catch(Exception EX)
			{
				strErrori = EX.Message;
				return false;
			}
		}

		/// <summary>
		/// Indica se la fattura elettronica è cancellabile.
		/// </summary>
		/// <param name="aziendaBus"></param>
		/// <param name="dittaBus"></param>
		/// <param name="operatoreBus"></param>
		/// <param name="idConsolle"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public bool IsFatturaElettronicaCancellabile(
			string aziendaBus, string dittaBus, string operatoreBus,
			int idConsolle,
			ref string strErrori)
		{
			try
			{
				//Dati BF
				string dittaBf = null;
				string utenteBf = null;
				if (!this.GetDatiBF(dittaBus, aziendaBus, operatoreBus, out dittaBf, out utenteBf, ref strErrori))
				{
					return false;
				}
				if (!ChekLoginAndB06(ref strErrori, dittaBf, utenteBf))
				{
					return false;
				}
				return ClsFE_Consolle.IsFatturaElettronicaCancellabile(idConsolle, false, ref strErrori);
			}
			catch(Exception EX)
			{
				strErrori = EX.Message;
				return false;
			}
		}

		/// <summary>
		/// Indica se la fattura elettronica è modificabile.
		/// </summary>
		/// <param name="aziendaBus"></param>
		/// <param name="dittaBus"></param>
		/// <param name="operatoreBus"></param>
		/// <param name="idConsolle"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public bool IsFatturaElettronicaModificabile(
			string aziendaBus, string dittaBus, string operatoreBus,
			int idConsolle,
			ref string strErrori)
		{
			try
			{
				//Dati BF
				string dittaBf = null;
				string utenteBf = null;
				if (!this.GetDatiBF(dittaBus, aziendaBus, operatoreBus, out dittaBf, out utenteBf, ref strErrori))
				{
					return false;
				}
				if (!ChekLoginAndB06(ref strErrori, dittaBf, utenteBf))
				{
					return false;
				}

				return ClsFE_Consolle.IsFatturaElettronicaModificabile(idConsolle, false, ref strErrori);
			}
			catch(Exception EX)
			{
				strErrori = EX.Message;
				return false;
			}
		}

        /// <summary>
		/// Permette di cancellare una fattura elettronica differita.
		/// </summary>
		/// <param name="idConsolle">ID Interno</param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
        public bool SDKXML_FatturaElettronicaCancella(int idConsolle,
			bool ForzaCancellazione,
			ref string strErrori)
        {			
			try
			{
				// This version relies on an existing login of the current session and does no
				// company or user mapping. On an exception it reports through ClsException and
				// leaves strErrori unchanged.
				if (!IntegrazioneXML.ChekDittaLogin())
				{
                    return false;
				}

                //Ottengo l'oggetto da cancellare.
                ClsFE_Consolle consolle = new ClsFE_Consolle();
                consolle = consolle.GetByPk(idConsolle);
                if (consolle == null)
                {
                    strErrori = clsErrori.GetErrorDescription(enumErrore._10363681, new string[] { idConsolle.ToString() });
                    return false;
                }
                return consolle.Delete(ForzaCancellazione, false, ref strErrori);
			}
			catch(Exception exc)
			{
                ClsException.GestException("Si è verificata la seguente eccezione nella cancellazione della fattura elettronica:" + Environment.NewLine + exc.Message,
                    enumErrorType.Errore, "SDKXML_FatturaElettronicaCancella");
                return false;				
			}			
        }

		/// <summary>
		/// SCRIPT DEPRECATO!!
		/// UTILIZZARE SDKXML_FatturaElettronicaCancella!
		/// Metodo per cancellare la fattura elettronica differita.
		/// </summary>
		/// <param name="idConsolle"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public bool FatturaElettronicaCancella(
			string aziendaBus, string dittaBus, string operatoreBus,
			int idConsolle,
			ref string strErrori)
		{
			try
			{
				//Dati BF
				string dittaBf = null;
				string utenteBf = null;
				if (!this.GetDatiBF(dittaBus, aziendaBus, operatoreBus, out dittaBf, out utenteBf, ref strErrori))
				{
					return false;
				}
				if (!ChekLoginAndB06(ref strErrori, dittaBf, utenteBf))
				{
					return false;
				}

				//Ottengo l'oggetto da cancellare.
				ClsFE_Consolle consolle = new ClsFE_Consolle();
				consolle = consolle.GetByPk(idConsolle);
				// A record that is not found counts as already deleted and returns true, unlike
				// SDKXML_FatturaElettronicaCancella, which reports an error for the same case.
				if (consolle == null)
				{
					return true;
				}

				return consolle.Delete(false, false, ref strErrori);
			}
			catch(Exception EX)
			{
				strErrori = EX.Message;
				return false;
			}
		}

		/// <summary>
		/// Metodo che esegue le chech di login e di appartenenza B06.
		/// </summary>
		/// <param name="strErrori"></param>
		/// <param name="dittaBf">Codice BusinesFile della ditta</param>
		/// <param name="utenteBf">Codice BusinesFile dell'utente</param>
		/// <returns></returns>
		private bool ChekLoginAndB06(ref string strErrori, string dittaBf, string utenteBf)
		{
			string descrDitta="";
			bool bNoPermessi = false;

			if (!this.LoginBusinessFile(dittaBf, utenteBf, "", false, ref bNoPermessi, ref descrDitta))
			{
				strErrori=clsErrori.GetErrorDescription(enumErrore._9871717,
					new string[]{utenteBf, dittaBf}
					);
				return false;
			}
			ClsSecurity sec = new ClsSecurity(null);
			if (!sec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.UAP_BusinessXML, false))
			{
				strErrori=clsErrori.GetErrorDescription(enumErrore._4156695);
				return false;
			}
			return true;
		}

		/// <summary>
		/// Meodo per creare la fattura elettronica in formato differita a partire dalla struttura che rispecchia il file XML da creare.
		/// In output restituisce l'id che rappresenta il campo Id della tabella FE_Consolle.
		/// </summary>
		/// <param name="dati"></param>
		/// <param name="infoSalvataggio">DEPRECATO!!! UTILIZZARE elencoTagValoriAssociazione in cui il key è codice a barre e il valore la tag dell'xml finale della fattura elettronica</param>
		/// <param name="idConsolle"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public bool GenerazioneFatturaElettronica(
			string aziendaBus, string dittaBus, string operatoreBus,
			FattElettrScambio.FatturaElettronicaType dati,
			ClsBusSalvataggio infoSalvataggio,
			int idConsolleOld,
			ref int idConsolle,
			ref string strErrori)
		{
			// This overload passes no tag dictionary and bFromXml false, so only the deprecated
			// save information is used when archiving.
			return GenerazioneFatturaElettronica(aziendaBus, dittaBus, operatoreBus,
				dati, null, infoSalvataggio, false, idConsolleOld, ref idConsolle, ref strErrori);
		}

		/// <summary>
		/// Meodo per creare la fattura elettronica in formato differita a partire dalla struttura che rispecchia il file XML da creare.
		/// In output restituisce l'id che rappresenta il campo Id della tabella FE_Consolle.
		/// </summary>
		/// <param name="dati"></param>
		/// <param name="elencoTagValoriAssociazione">in cui il key è codice a barre e il valore la tag dell'xml finale della fattura elettronica</param>
		/// <param name="infoSalvataggio">DEPRECATO!!! UTILIZZARE elencoTagValoriAssociazione in cui il key è codice a barre e il valore la tag dell'xml finale della fattura elettronica</param>
		/// <param name="idConsolle"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public bool GenerazioneFatturaElettronica(
			string aziendaBus, string dittaBus, string operatoreBus,
			FattElettrScambio.FatturaElettronicaType dati,
			System.Collections.Generic.Dictionary<string, string> elencoTagValoriAssociazione,
			ClsBusSalvataggio infoSalvataggio,
			int idConsolleOld,
			ref int idConsolle,
			ref string strErrori)
		{
			// Same as the overload above, but the tag dictionary is passed through and bFromXml is
			// true.
			return GenerazioneFatturaElettronica(aziendaBus, dittaBus, operatoreBus,
				dati, elencoTagValoriAssociazione, infoSalvataggio, true, idConsolleOld, ref idConsolle, ref strErrori);
		}

		/// <summary>
		/// Meodo per creare la fattura elettronica in formato differita a partire dalla struttura che rispecchia il file XML da creare.
		/// In output restituisce il percorso in cui è presente la fattura elettronica.
		/// </summary>
		/// <param name="dati"></param>
		/// <param name="infoSalvataggio">DEPRECATO!!! UTILIZZARE elencoTagValoriAssociazione in cui il key è codice a barre e il valore la tag dell'xml finale della fattura elettronica</param>
		/// <param name="pathXml"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public bool GenerazioneFatturaElettronica(
			string aziendaBus, string dittaBus, string operatoreBus,
			FattElettrScambio.FatturaElettronicaType dati,
			ClsBusSalvataggio infoSalvataggio,
			int idConsolleOld,
			ref int idConsolle,
			ref string pathXml,
			ref string strErrori)
		{
			// The deletion flag is local here, so the caller never sees whether an earlier
			// document was deleted.
			bool cancellazioneeffettuata = true;
			return GenerazioneFatturaElettronica(aziendaBus, dittaBus, operatoreBus, dati,
				infoSalvataggio, idConsolleOld, ref idConsolle, ref pathXml, ref cancellazioneeffettuata, ref strErrori);
		}

		/// <summary>
		/// Meodo per creare la fattura elettronica in formato differita a partire dalla struttura che rispecchia il file XML da creare.
		/// In output restituisce il percorso in cui è presente la fattura elettronica.
		/// </summary>
		/// <param name="dati"></param>
		/// <param name="infoSalvataggio">DEPRECATO!!! UTILIZZARE elencoTagValoriAssociazione in cui il key è codice a barre e il valore la tag dell'xml finale della fattura elettronica</param>
		/// <param name="pathXml"></param>
		/// <param name="cancellazioneeffettuata"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public bool GenerazioneFatturaElettronica(
			string aziendaBus, string dittaBus, string operatoreBus,
			FattElettrScambio.FatturaElettronicaType dati,
			ClsBusSalvataggio infoSalvataggio,
			int idConsolleOld,
			ref int idConsolle,
			ref string pathXml,
			ref bool cancellazioneeffettuata,
			ref string strErrori)
		{
			try
			{
				//Dati BF
				string dittaBf = null;
				string dittaZalveNix = null;
				string utenteBf = null;
				if (!this.GetDatiBF(dittaBus, aziendaBus, operatoreBus, true, out dittaBf, out dittaZalveNix, out utenteBf, ref strErrori))
				{
					return false;
				}
				// Here the result is a real generation, not a simulation, with no tag dictionary;
				// the final path is returned through pathXml.
				return GenerazioneFatturaElettronica(utenteBf, dittaBf, dittaZalveNix, dati, false,
					null, infoSalvataggio, false, idConsolleOld, ref pathXml, ref cancellazioneeffettuata, ref idConsolle, ref strErrori);
			}
			catch (Exception ex)
			{
				strErrori = ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Metodo per archiviare le notifiche SDI delle fatture elettroniche passive.
		/// </summary>
		/// <param name="aziendaBus"></param>
		/// <param name="dittaBus"></param>
		/// <param name="operatoreBus"></param>
		/// <param name="nSDI"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public bool ArchiviaNotificheFEPAssive(
			string aziendaBus, string dittaBus, string operatoreBus,
			ZalvoLia.DatiNotificheSdi nSDI,
			ref string strErrori)
		{			
			//Dati BF
			string dittaBf = null;
			string dittaZalveNix = null;
			string utenteBf = null;
			// Mapping and the update check run before the try, so their failures come back through
			// strErrori and not through the catch below.
			if (!this.GetDatiBF(dittaBus, aziendaBus, operatoreBus, true, out dittaBf, out dittaZalveNix, out utenteBf, ref strErrori))
			{
				return false;
			}

			// The bypass flag is global. It is saved, forced on for the notice update, and
			// restored on both the normal and the exception path, so other callers are not left
			// with the checks disabled.
			bool IsBypassControlliDocFascicoli = ClsFramework.IsBypassControlliDocFascicoli;
			try
			{
				ClsFramework.IsBypassControlliDocFascicoli = true;
				bool bret = ClsFE_Consolle_Notifiche_Passive.AggiornaNotifica(nSDI, ref strErrori);
				ClsFramework.IsBypassControlliDocFascicoli = IsBypassControlliDocFascicoli;
				return bret;
			}
			catch(Exception sEx)
			{
				ClsFramework.IsBypassControlliDocFascicoli = IsBypassControlliDocFascicoli;
				strErrori = sEx.ToString();
				return false;
			}
		}

		/// <summary>
		/// Meodo per creare la fattura elettronica in formato differita a partire dalla struttura che rispecchia il file XML da creare.
		/// In output restituisce l'id che rappresenta il campo Id della tabella FE_Consolle.
		/// </summary>
		/// <param name="dati"></param>
		/// <param name="elencoTagValoriAssociazione"></param>
		/// <param name="infoSalvataggio">DEPRECATO!!! UTILIZZARE elencoTagValoriAssociazione in cui il key è codice a barre e il valore la tag dell'xml finale della fattura elettronica</param>
		/// <param name="idConsolle"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		private bool GenerazioneFatturaElettronica(
			string aziendaBus, string dittaBus, string operatoreBus,
			FattElettrScambio.FatturaElettronicaType dati,
			System.Collections.Generic.Dictionary<string, string> elencoTagValoriAssociazione,
			ClsBusSalvataggio infoSalvataggio,
			bool bFromXml,
			int idConsolleOld,
			ref int idConsolle,
			ref string strErrori)
		{
			bool cancellazioneeffettuata = true;
			return GenerazioneFatturaElettronica(aziendaBus, dittaBus, operatoreBus,
				dati, elencoTagValoriAssociazione, infoSalvataggio, bFromXml, idConsolleOld, ref cancellazioneeffettuata, ref idConsolle, ref strErrori);
		}

		/// <summary>
		/// Meodo per creare la fattura elettronica in formato differita a partire dalla struttura che rispecchia il file XML da creare.
		/// In output restituisce l'id che rappresenta il campo Id della tabella FE_Consolle.
		/// </summary>
		/// <param name="dati"></param>
		/// <param name="elencoTagValoriAssociazione">in cui il key è codice a barre e il valore la tag dell'xml finale della fattura elettronica</param>
		/// <param name="infoSalvataggio">DEPRECATO!!! UTILIZZARE elencoTagValoriAssociazione in cui il key è codice a barre e il valore la tag dell'xml finale della fattura elettronica</param>
		/// <param name="cancellazioneeffettuata"></param>
		/// <param name="idConsolle"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		private bool GenerazioneFatturaElettronica(
			string aziendaBus, string dittaBus, string operatoreBus,
			FattElettrScambio.FatturaElettronicaType dati,
			System.Collections.Generic.Dictionary<string, string> elencoTagValoriAssociazione,
			ClsBusSalvataggio infoSalvataggio,
			bool bFromXml,
			int idConsolleOld,
			ref bool cancellazioneeffettuata,
			ref int idConsolle,
			ref string strErrori)
		{
			try
			{
				//Dati BF
				string dittaBf = null;
				string dittaZalveNix = null;
				string utenteBf = null;
				string pathXml = null;
				if (!this.GetDatiBF(dittaBus, aziendaBus, operatoreBus, true, out dittaBf, out dittaZalveNix, out utenteBf, ref strErrori))
				{
					return false;
				}
				return GenerazioneFatturaElettronica(utenteBf, dittaBf, dittaZalveNix, dati, false, 
							elencoTagValoriAssociazione, infoSalvataggio, bFromXml, idConsolleOld, ref pathXml, ref cancellazioneeffettuata, ref idConsolle, ref strErrori);
			}
			catch (Exception ex)
			{
				strErrori = ex.Message;
				return false;
			}
		}
		
		/// <summary>
		/// Meodo per simulare la creazione la fattura elettronica in formato differita a partire dalla struttura
		/// che rispecchia il file XML da creare.
		/// In output restituisce il percorso in cui è presente la fattura elettronica.
		/// </summary>
		/// <param name="dati"></param>
		/// <param name="strPathXmlFinale"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public bool SimulazioneGenerazioneFatturaElettronica(
			string aziendaBus, string dittaBus, string operatoreBus,
			FattElettrScambio.FatturaElettronicaType dati,int idConsolleOld,
			ref string strPathXmlFinale,
			ref string strErrori)
		{
			return SimulazioneGenerazioneFatturaElettronica(aziendaBus, dittaBus, operatoreBus,
				dati, true, idConsolleOld, ref strPathXmlFinale, ref strErrori);
		}

		/// <summary>
		/// Meodo per simulare la creazione la fattura elettronica in formato differita a partire dalla struttura
		/// che rispecchia il file XML da creare.
		/// In output restituisce il percorso in cui è presente la fattura elettronica.
		/// </summary>
		/// <param name="dati"></param>
		/// <param name="bchekAggiornamenti"></param>
		/// <param name="strPathXmlFinale"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		public bool SimulazioneGenerazioneFatturaElettronica(
			string aziendaBus, string dittaBus, string operatoreBus,
			FattElettrScambio.FatturaElettronicaType dati,
			bool bchekAggiornamenti,int idConsolleOld,
			ref string strPathXmlFinale,
			ref string strErrori)
		{
			try
			{
				//Dati BF
				string dittaBf = null;
				string dittaZalveNix = null;
				string utenteBf = null;
				int idConsolle = 0;
				// bchekAggiornamenti lets a simulation skip the update check that real generation
				// always performs. The generated id is thrown away, since nothing is archived.
				if (!this.GetDatiBF(dittaBus, aziendaBus, operatoreBus, bchekAggiornamenti, out dittaBf, out dittaZalveNix, out utenteBf, ref strErrori))
				{
					return false;
				}
                bool bcancellazioneeffettuata = true;
				return GenerazioneFatturaElettronica(utenteBf, dittaBf, dittaZalveNix, dati, true, 
									null, null, false, idConsolleOld, ref strPathXmlFinale, ref bcancellazioneeffettuata, ref idConsolle, ref strErrori);
			}
			catch (Exception ex)
			{
				strErrori = ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Metodo per restituire i dati BF a partire dai dati di Business, con il controllo facoltativo degli aggiornamenti.
		/// </summary>
		/// <param name="dittaBus"></param>
		/// <param name="aziendaBus"></param>
		/// <param name="operatoreBus"></param>
		/// <param name="dittaBf"></param>
		/// <param name="utenteBf"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		private bool GetDatiBF(
			string dittaBus, string aziendaBus, string operatoreBus,
			bool bcheckAggiornamento,
			out string dittaBf, out string dittaZalveNix, out string utenteBf, ref string strErrori)
		{
			dittaBf = null;
            dittaZalveNix = null;
			utenteBf = null;
			
            try
			{
				ClsBusDitte dittaBusCorrente = ClsBusDitte.GetByDittaBusiness(dittaBus, aziendaBus);
				if (dittaBusCorrente == null)
				{
					strErrori = clsErrori.GetErrorDescription(enumErrore._3097469,
						new string[] { aziendaBus, dittaBus });
					return false;
				}
				dittaBf = dittaBusCorrente.DittaBed;

				// The fingerprint code is needed for the parameters and the sending sequence, so a
				// company with no preferred associated fingerprint record cannot produce invoices.
				ClsASZalveNixAnagrafiDitte anagrafeDitta=ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato(dittaBf);
				if(anagrafeDitta==null)
				{
					string dittaBed="";
					// Null codes are replaced with empty strings so the error text can still be
					// formatted.
					if(!string.IsNullOrEmpty(dittaBusCorrente.DittaBed)) dittaBed=dittaBusCorrente.DittaBed;
					string dittaBusiness="";
					if(!string.IsNullOrEmpty(dittaBusCorrente.DittaBusiness)) dittaBusiness=dittaBusCorrente.DittaBusiness;
					strErrori = clsErrori.GetErrorDescription(enumErrore._7749398,
									new string[] {dittaBed,dittaBusiness});
					return false;
				}
				dittaZalveNix=anagrafeDitta.Codice;
                
				ClsBusUtenti operatoreBusCorrente = ClsBusUtenti.GetByUtenteBusiness(operatoreBus);
				if (operatoreBusCorrente == null)
				{
					strErrori = clsErrori.GetErrorDescription(enumErrore._3671013,
						new string[] { operatoreBus });
					return false;
				}
				utenteBf = operatoreBusCorrente.UtenteBed;
                
                bool bAggiornaDatiCiclo = false;
                if (bcheckAggiornamento)
				{
					// If the update check itself fails, its message is wrapped inside a more
					// general error. If it succeeds but reports that data must be updated, the
					// call is refused for that company.
					if (!ClsBusConnessioni.CheckAggiornamentiBusinessFile(aziendaBus, ref bAggiornaDatiCiclo, ref strErrori))
					{
						strErrori = clsErrori.GetErrorDescription(enumErrore._8242503,
										new string[] { strErrori});
						return false;
					}
					else
					{
						if (bAggiornaDatiCiclo)
						{
							strErrori = clsErrori.GetErrorDescription(enumErrore._9668931,
									new string[] { aziendaBus});
							return false;
						}
					}
				}
				return true;
			}
			catch (Exception ex)
			{
				strErrori = ex.Message;
				return false;
			}
		}


		/// <summary>
		/// Metodo per restituire i dati BF a partire dai dati di Business.
		/// </summary>
		/// <param name="dittaBus"></param>
		/// <param name="aziendaBus"></param>
		/// <param name="operatoreBus"></param>
		/// <param name="dittaBf"></param>
		/// <param name="utenteBf"></param>
		/// <param name="strErrori"></param>
		/// <returns></returns>
		private bool GetDatiBF(
			string dittaBus, string aziendaBus, string operatoreBus,
			out string dittaBf, out string utenteBf, ref string strErrori)
		{
			dittaBf = null;
			utenteBf = null;
			
			try
			{
				ClsBusDitte dittaBusCorrente = ClsBusDitte.GetByDittaBusiness(dittaBus, aziendaBus);
				if (dittaBusCorrente == null)
				{
					strErrori = clsErrori.GetErrorDescription(enumErrore._3097469,
						new string[] { aziendaBus, dittaBus });
					return false;
				}
				dittaBf = dittaBusCorrente.DittaBed;
                
				ClsBusUtenti operatoreBusCorrente = ClsBusUtenti.GetByUtenteBusiness(operatoreBus);
				if (operatoreBusCorrente == null)
				{
					strErrori = clsErrori.GetErrorDescription(enumErrore._3671013,
						new string[] { operatoreBus });
					return false;
				}
				utenteBf = operatoreBusCorrente.UtenteBed;
				return true;
			}
			catch (Exception ex)
			{
				strErrori = ex.Message;
				return false;
			}
		}

		/// <summary>
		/// MEtodo principale per creare la fattura elettronica.
		/// </summary>
		/// <param name="utenteBf"></param>
		/// <param name="dittaBF"></param>
		/// <param name="dati"></param>
		/// <param name="bSimulazione"></param>
		/// <param name="elencoTagValoriAssociazione">in cui il key è codice a barre e il valore la tag dell'xml finale della fattura elettronica</param>
		/// <param name="infoSalvataggio"></param>
		/// <param name="pathFileXmlFinale"></param>
		/// <param name="strErrori"></param>
		/// <param name="idConsolle"></param>
		/// <param name="cancellazioneeffettuata"></param>
		/// <returns></returns>
		private bool GenerazioneFatturaElettronica(string utenteBf, string dittaBF, string dittaZalveNix,
			FattElettrScambio.FatturaElettronicaType dati,
			bool bSimulazione,
			System.Collections.Generic.Dictionary<string, string> elencoTagValoriAssociazione,
			ClsBusSalvataggio infoSalvataggio,
			bool bFromXML,
			int idConsolleOld,
			ref string pathFileXmlFinale,
			ref bool cancellazioneeffettuata,
			ref int idConsolle,
			ref string strErrori)
		{
			string pathXMLAppoggio = null;
			string pathXMLAppoggio2 = null;
			pathFileXmlFinale = null;
			FattElettr_1_2_1.FatturaElettronicaType fElettr=null;
			FattElettr_Semplificata_1_0_1.FatturaElettronicaType fElettrSemplificata=null;

			try
			{
				//Login
				string descrDitta = "";
				bool bNoPermessi = false;
				bool bRisultato = this.LoginBusinessFile(dittaBF, utenteBf, "", false, ref bNoPermessi, ref descrDitta);

                bool bnecessariogarbage = false;
                try
                {
                    // Any failure while reading the attachments (null dati, an empty body, a null
                    // body array) is swallowed here; it only means no forced collection happens.
                    // The real checks come later.
                    if (dati.FatturaElettronicaBody[0].Allegati != null && dati.FatturaElettronicaBody[0].Allegati.Length > 0) bnecessariogarbage = true;
                } catch(Exception)
                {
                }

                // A collection is forced only when the first body has attachments, since these can
                // make the object graph large. It runs before the login result is checked.
                if (bnecessariogarbage) System.GC.Collect();
				
				if (!bRisultato)
				{
					strErrori = clsErrori.GetErrorDescription(enumErrore._9871717,
						new string[] { utenteBf, dittaBF });
					return false;
				}
				//Check abilitazioni
				ClsSecurity sec = new ClsSecurity(null);
				if (!sec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.UAP_BusinessXML, false))
				{
					strErrori = clsErrori.GetErrorDescription(enumErrore._4156695);
					return false;
				}

				// The body count is enforced only when dati and its body array are non-null; a
				// null dati passes this check and fails later when TipoDocumento is read, ending
				// in the generic catch.
				if (dati != null && dati.FatturaElettronicaBody!=null && dati.FatturaElettronicaBody.Length != 1)
				{
					strErrori = clsErrori.GetErrorDescription(enumErrore.ErroreNumeroBodyFatturaNonValido);
					return false;
				}

				//Scrivo il file xml
				if (!ScriviFileXml(enumTipoXml.INGRESSO, typeof(FattElettrScambio.FatturaElettronicaType), dati, ref pathXMLAppoggio, ref strErrori))
				{
					return false;
				}
				ClsFE_Parametri parametri = null;
				if (!GetParametri(dittaZalveNix, ref parametri, ref strErrori))
				{
					return false;
				}
				// The size limit is applied to each file produced: the input copy, the
				// intermediate output and the final file. A file whose length equals maxDimInBytes
				// is already rejected; a null limit disables the check.
				if (parametri.maxDimInBytes!=null)
				{
					System.IO.FileInfo infoFileXml=new System.IO.FileInfo(pathXMLAppoggio);
					if (infoFileXml.Length >= parametri.maxDimInBytes.Value)
					{
						strErrori = clsErrori.GetErrorDescription(enumErrore.ErroreDimensioneMassimaFileSuperata);
						return false;
					}
				}

				ClsXml clsXml = new ClsXml();
				if (!clsXml.ValidazioneXml(pathXMLAppoggio, clsXml.XsdScambioDati, ref strErrori))
				{
					return false;
				}
				bool chekTDSemplificata=false;
				string tipoDocumentoFE=dati.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento;
				// TD07, TD08 and TD09 are routed to the simplified invoice model and schema; every
				// other document type uses the 1.2.1 model. The comparison ignores case and
				// surrounding spaces, and a null TipoDocumento throws and ends in the catch.
				if(tipoDocumentoFE.ToLower().Trim()=="TD07".ToLower() || tipoDocumentoFE.ToLower().Trim()=="TD08".ToLower() || tipoDocumentoFE.ToLower().Trim()=="TD09".ToLower()) chekTDSemplificata=true;
				if(!chekTDSemplificata)
				{
					if (!CreazioneOggettoFatturazioneElettronica(dati, parametri, out fElettr, ref strErrori))
					{
						return false;
					}
					// ProgressivoInvio is set to a fixed placeholder so the outgoing object can be
					// serialized and validated against the schema before the real sending sequence
					// is assigned by GestioneProgressivoInvio.
					fElettr.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio = "00000";
					if (!ScriviFileXml(enumTipoXml.USCITA, typeof(FattElettr_1_2_1.FatturaElettronicaType), fElettr, ref pathXMLAppoggio2, ref strErrori))
					{
						return false;
					}
				}
				else
				{
					if (!CreazioneOggettoFatturazioneElettronicaSemplificataFSM10(dati, parametri, out fElettrSemplificata, ref strErrori))
					{
						return false;
					}
					fElettrSemplificata.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio = "00000";
					if (!ScriviFileXml(enumTipoXml.USCITA, typeof(FattElettr_Semplificata_1_0_1.FatturaElettronicaType), fElettrSemplificata, ref pathXMLAppoggio2, ref strErrori))
					{
						return false;
					}
				}

                // The input structure is released before the second forced collection so that its
                // attachment data can be reclaimed while the final file is still being produced.
                dati = null;
                if (bnecessariogarbage)System.GC.Collect();
				
				if (parametri.maxDimInBytes!=null)
				{
					System.IO.FileInfo infoFileXml=new System.IO.FileInfo(pathXMLAppoggio2);
					if (infoFileXml.Length >= parametri.maxDimInBytes.Value)
					{
						strErrori = clsErrori.GetErrorDescription(enumErrore.ErroreDimensioneMassimaFileSuperata);
						return false;
					}
				}


				ClsXml clsXml2 = new ClsXml();
				if(!chekTDSemplificata)
				{
					if (!clsXml2.ValidazioneXml(pathXMLAppoggio2, clsXml2.XsdFatturaElettronica_v1_2_1, ref strErrori))
					{
						return false;
					}
					//Prendo il progressivo dell'invio di cui appoggiarmi (a meno che non viene salvato come falso).
					if (!GestioneProgressivoInvio(dittaZalveNix, parametri, ref fElettr.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio, ref strErrori))
					{
						return false;
					}				
				}
				else
				{
					if (!clsXml2.ValidazioneXml(pathXMLAppoggio2, clsXml2.XsdFatturaElettronica_FSM10, ref strErrori))
					{
						return false;
					}
					//Prendo il progressivo dell'invio di cui appoggiarmi (a meno che non viene salvato come falso).
					if (!GestioneProgressivoInvio(dittaZalveNix, parametri, ref fElettrSemplificata.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio, ref strErrori))
					{
						return false;
					}				
				}
				

				//Scrivo il file xml
				string nomefiledef = parametri.Tramisttente_IdPaese + parametri.Tramisttente_IdCodice + "_";
				
				if(!chekTDSemplificata)
				{
					nomefiledef += fElettr.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio + ".xml";
                
					if (!ScriviFileXml(enumTipoXml.FINALE, typeof(FattElettr_1_2_1.FatturaElettronicaType), fElettr, nomefiledef, ref pathFileXmlFinale, ref strErrori))
					{
						return false;
					}
				}
				else
				{
					nomefiledef += fElettrSemplificata.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio + ".xml";
                
					if (!ScriviFileXml(enumTipoXml.FINALE, typeof(FattElettr_Semplificata_1_0_1.FatturaElettronicaType), fElettrSemplificata, nomefiledef, ref pathFileXmlFinale, ref strErrori))
					{
						return false;
					}
				}
				if (parametri.maxDimInBytes!=null)
				{
					System.IO.FileInfo infoFileXml=new System.IO.FileInfo(pathFileXmlFinale);
					if (infoFileXml.Length >= parametri.maxDimInBytes.Value)
					{
						strErrori = clsErrori.GetErrorDescription(enumErrore.ErroreDimensioneMassimaFileSuperata);
						return false;
					}
				}
				//Elimino i file temporanei di frameowork 
				try
				{
					// The temporary files are deleted only on the success path, and any error in
					// deleting them is ignored so it cannot fail an invoice that was already
					// written.
					System.IO.File.Delete(pathXMLAppoggio);
					System.IO.File.Delete(pathXMLAppoggio2);
				}
				catch 
				{
				}
				//Salvo nel database di business il riferimento al file xml.
                if (!bSimulazione)
				{
					// Missing save information is filled in from the current session before
					// archiving. A null infoSalvataggio is left as it is; SDKArchiviazioneDifferitaFE
					// still needs it and reports the failure.
					if (infoSalvataggio != null && string.IsNullOrEmpty(infoSalvataggio.AziendaBus)) infoSalvataggio.AziendaBus = this.AziendaBusiness;
					if (infoSalvataggio != null && string.IsNullOrEmpty(infoSalvataggio.DittaBUS)) infoSalvataggio.DittaBUS = dittaBF;
                    bRisultato = SDKArchiviazioneDifferitaFE(tipoDocumentoFE, elencoTagValoriAssociazione, infoSalvataggio, pathFileXmlFinale, dittaBF, dittaZalveNix, bFromXML, idConsolleOld, ref cancellazioneeffettuata, ref idConsolle, ref strErrori);
					//Copia del file xml finale nella cartella indicata nei parametri di personalizzazione
					try
					{
						// The copy to the configured folder happens only after a successful
						// archive. An existing file with the same name is replaced, and any IO
						// error is ignored so the archive result is not changed.
						if (bRisultato)
						{
							string cartellaCopia = "";
							if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_PATH_COPIA_FILE_XML, ClsFramework.CodiceDitta, ClsFramework.Login, out cartellaCopia) && System.IO.Directory.Exists(cartellaCopia))
							{
								string pathCopia = System.IO.Path.Combine(cartellaCopia, System.IO.Path.GetFileName(pathFileXmlFinale));
								if (System.IO.File.Exists(pathCopia)) System.IO.File.Delete(pathCopia);
								System.IO.File.Copy(pathFileXmlFinale, pathCopia);
							}
						}
					}
					catch
					{
					}
				}

				return bRisultato;
			}
			catch (Exception ex)
			{
				strErrori = ex.ToString();
                
				return false;
			}
			finally
			{
				// On any failure that leaves strErrori non-empty, the paths of the intermediate
				// files are appended so they can be inspected; on failure these files are not
				// deleted, because the deletion step is only reached on the success path.
				if(!string.IsNullOrEmpty(strErrori))
				{
					if(!string.IsNullOrEmpty(pathXMLAppoggio))
					{
						strErrori+=System.Environment.NewLine+System.Environment.NewLine+clsErrori.GetErrorDescription(enumErrore._8568753, new string[] {pathXMLAppoggio});
					}
					if(!string.IsNullOrEmpty(pathXMLAppoggio2))
					{
						strErrori+=System.Environment.NewLine+System.Environment.NewLine+clsErrori.GetErrorDescription(enumErrore._2624310, new string[] {pathXMLAppoggio2});                        
					}
				}
				fElettr=null;
				fElettrSemplificata=null;
				dati=null;
			}
		}

		#endregion

		#region IDisposable Support
		private bool disposedValue = false; // Rilevamento di chiamate ridondanti

        #endregion
    }
}
