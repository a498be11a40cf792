/*
 * Converts user-group rows read through Gruppi_Anagrafe into ClsGruppi objects and back, and
 * checks groups before they are saved. Every read copies each row into a new ClsGruppi and turns
 * the "S"/"N" flag into IsAmministratore. SetGruppi rewrites the stored groups in one command
 * batch, leaving "Amministratori" untouched, and then cleans up linked objects. Each method
 * catches its own exceptions and reports them through ClsException.GestException, so callers get
 * false, null or a partly filled list instead of an exception.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Collections.Generic;
using System;

namespace Lanveren.BusinessObject.GestoreFramework
{    
    public class ClsGruppi : Cls_Base
    {
        private const string NomeClasse = "ClsGruppi";
        public static object senderStatico;

        #region proprietà
        private string _codGruppo;
        private string _descrizioneEstesa;
        private bool _isAmministratore;
        private bool _isAbilitaWatermark;
        #endregion
	

        #region Costruttori
        public ClsGruppi()
        { }

        public ClsGruppi(object sender) : base(sender)
        {

        }
        #endregion

        #region Property
        public string CodGruppo
        {
            get => _codGruppo;
            set => _codGruppo = value;
        }

        public string DescrizioneEstesa
        {
            get => _descrizioneEstesa;
            set => _descrizioneEstesa = value;
        }

        public bool IsAmministratore
        {
            get => _isAmministratore;
            set => _isAmministratore = value;
        }

        public bool IsAbilitaWatermark
        {
            get => _isAbilitaWatermark;
            set => _isAbilitaWatermark = value;
        }
        #endregion        

        #region Metodi
        /// <summary>
        /// Checks run in order and stop at the first failure, which is reported and returns false:
        /// the code must be non-empty, then the existence check, then the description must be
        /// non-empty. The group must not exist for Insert and must exist for Update; any other
        /// operation skips the existence check.
        /// </summary>
        public bool ValidaGruppo(ClsStrutture.enumOperazione operazione)
        {
            if (_codGruppo == null || _codGruppo.Equals(String.Empty))
            {
                ClsException.GestException("Il codice gruppo non può essere nullo", enumErrorType.ERRORE, "ValidaGruppo");
                return false;
            }

            // GetByPk returns null both when no row is found and when the lookup throws, so on
            // Insert a failed lookup passes as "not existing".
            ClsGruppi gruppo = GetByPk(_codGruppo);

            if (operazione == ClsStrutture.enumOperazione.Insert)
            {
                if (gruppo != null)
                {
                    ClsException.GestException("Il gruppo è già esistente", enumErrorType.ERRORE, "ValidaGruppo");
                    return false;
                }
            }
            else if (operazione == ClsStrutture.enumOperazione.Update)
            {
                if (gruppo == null)
                {
                    ClsException.GestException("Il gruppo selezionato non può essere modificato", enumErrorType.ERRORE, "ValidaGruppo");
                    return false;
                }
            }
            else
            {
                //altro
            }

            if (_descrizioneEstesa == null || _descrizioneEstesa.Equals(String.Empty))
            {
                ClsException.GestException("La descrizione estesa è un dato obbligatorio", enumErrorType.ERRORE, "ValidaGruppo");
                return false;
            }

            return true;
        }
		
		/// <summary>
		/// Queues a delete for every stored group and an insert for every group in lst, then runs
		/// them with a single ExecuteTransaction call. Example: stored Amministratori, A, B and lst
		/// Amministratori, B, C give deletes for A and B and inserts for B and C. The result is
		/// Amministratori, B, C, and any changes to Amministratori in lst are ignored.
		/// </summary>
		public static bool SetGruppi(List<ClsGruppi> lst)
		{
			bool result = true;
			
			try
			{
				Gruppi_Anagrafe_Collection dbLst = Gruppi_Anagrafe.GetAllCollection();
				TnetSqlCommandCollection commands = new TnetSqlCommandCollection();
				if(dbLst != null)
				{
					foreach (Gruppi_Anagrafe gru_ana in dbLst)
					{
						// A row with a null CodGruppo throws here; the catch returns false before
						// any command is executed.
						if(!gru_ana.CodGruppo.Equals("Amministratori"))
						{
							commands.AddCommand(gru_ana.GetDeleteCommand());
						}
						
					}
				}
					
					foreach (ClsGruppi gruppo in lst)
					{
						// The same exclusion on the insert side keeps the stored Amministratori
						// row from being inserted a second time.
						if(!gruppo.CodGruppo.Equals("Amministratori"))
						{
							Gruppi_Anagrafe gru_ana = new Gruppi_Anagrafe();
                            gru_ana.CodGruppo = gruppo.CodGruppo;
                            gru_ana.DescrizioneEstesa = gruppo.DescrizioneEstesa;
                            // Uses the same "S"/"N" encoding that the read methods turn back into
                            // IsAmministratore.
                            gru_ana.flagAmministratore = gruppo.IsAmministratore ? "S" : "N";
                            gru_ana.AbilitaWatermark = gruppo.IsAbilitaWatermark;
                            
                            commands.AddCommand(gru_ana.GetInsertCommand());
						}
						
					}
				
                TnetSql.ExecuteTransaction(commands);
                // Runs after the transaction call, not inside it. If it throws, the group changes
                // have already been executed but the method still returns false.
                Gruppi_Anagrafe.DeleteOggettiCollegatiGruppiCancellati();
			}
			catch (Exception ex)
			{
				result = false;
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetGruppi");
			}
			
			return result;
		}
		
		/// <summary>
		/// On an exception it returns the rows copied so far, so an empty list can mean either no
		/// groups or a failure.
		/// </summary>
		public static List<ClsGruppi> GetAllGruppi()
		{
			List<ClsGruppi> lst = new List<ClsGruppi>();
			
			try
			{
				Gruppi_Anagrafe_Collection dbLst = new Gruppi_Anagrafe_Collection();
				
				dbLst = Gruppi_Anagrafe.GetAllCollection();
				if(dbLst != null)
				{
					foreach (Gruppi_Anagrafe row in dbLst)
					{    
						ClsGruppi tmp = new ClsGruppi();
						tmp.IsAbilitaWatermark = row.NN_AbilitaWatermark;
						// Only the exact string "S" gives true; "N", null or any other value gives
						// false.
						tmp.IsAmministratore = row.flagAmministratore == "S" ? true : false; 
						tmp.DescrizioneEstesa = row.DescrizioneEstesa;
						tmp.CodGruppo = row.CodGruppo;
	
						lst.Add(tmp);					
					}
				}
				return lst;
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllGruppi");
				return lst;
			}
		}
		
		/// <summary>
		/// Uses the same mapping as GetAllGruppi but reports the outcome separately. lst is null on
		/// failure, and a null collection still gives true with an empty list.
		/// </summary>
		public bool GetGruppi(out List<ClsGruppi> lst)
		{
            bool result = false;
			List<ClsGruppi> lst2 = new List<ClsGruppi>();
			
			try
			{
				Gruppi_Anagrafe_Collection dbLst = new Gruppi_Anagrafe_Collection();
				
				dbLst = Gruppi_Anagrafe.GetAllCollection();
				if(dbLst != null)
				{
					foreach (Gruppi_Anagrafe row in dbLst)
					{    
						ClsGruppi tmp = new ClsGruppi();
	                    tmp.IsAbilitaWatermark = row.NN_AbilitaWatermark;
	                    tmp.IsAmministratore = row.flagAmministratore == "S" ? true : false; 
						tmp.DescrizioneEstesa = row.DescrizioneEstesa;
						tmp.CodGruppo = row.CodGruppo;
	
						lst2.Add(tmp);					
					}
				}
				result = true;
			}
			catch (Exception ex)
			{
                result = false;
                lst2 = null;
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetGruppi");
			}
            lst = lst2;
            return result;
		}
		
		public bool GetGruppiNonAmministratori(out List<ClsGruppi> lst)
		{
            bool result = false;
			List<ClsGruppi> lst2 = new List<ClsGruppi>();
			
			try
			{
				Gruppi_Anagrafe_Collection dbLst = new Gruppi_Anagrafe_Collection();
				
				dbLst = Gruppi_Anagrafe.GetAllCollection();
				if(dbLst != null)
				{
					foreach (Gruppi_Anagrafe row in dbLst)
					{    
						ClsGruppi tmp = new ClsGruppi();
	                    tmp.IsAbilitaWatermark = row.NN_AbilitaWatermark;
	                    tmp.IsAmministratore = row.flagAmministratore == "S" ? true : false; 
						tmp.DescrizioneEstesa = row.DescrizioneEstesa;
						tmp.CodGruppo = row.CodGruppo;
						
						// Filters on the converted flag, so rows whose flag is not exactly "S" are
						// included.
						if(!tmp.IsAmministratore)
						{
							lst2.Add(tmp);					
						}
					}
				}
				result = true;
			}
			catch (Exception ex)
			{
                result = false;
                lst2 = null;
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetGruppiNonAmministratori");
			}
            lst = lst2;
            return result;
		}

		public bool GetGruppiTranneCorrente(string codGruppo, out List<ClsGruppi> lst)
		{
            bool result = false;
			List<ClsGruppi> lst2 = new List<ClsGruppi>();
			
			try
			{
				Gruppi_Anagrafe_Collection dbLst = new Gruppi_Anagrafe_Collection();
				
				dbLst = Gruppi_Anagrafe.GetAllCollection();
				if(dbLst != null)
				{
					foreach (Gruppi_Anagrafe row in dbLst)
					{    
						// String != compares values ordinally and is case-sensitive. Rows whose
						// code differs only in case are kept, and a null codGruppo removes only
						// rows with a null code.
						if(row.CodGruppo != codGruppo)
						{
                            ClsGruppi tmp = new ClsGruppi();
                            tmp.IsAbilitaWatermark = row.NN_AbilitaWatermark;
                            tmp.IsAmministratore = row.flagAmministratore == "S" ? true : false; 
							tmp.DescrizioneEstesa = row.DescrizioneEstesa;
							tmp.CodGruppo = row.CodGruppo;
							lst2.Add(tmp);					
						}
					}
				}
				result = true;
			}
			catch (Exception ex)
			{
                result = false;
                lst2 = null;
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetGruppiTranneCorrente");
			}
            lst = lst2;
            return result;
		}
		
		/// <summary>
		/// Scans the whole list without stopping at a match. A null lst, or a row with a null
		/// CodGruppo before the match, throws; the exception is caught and the method returns
		/// false.
		/// </summary>
		public bool IsGruppoEsistente(string codGruppo, List<ClsGruppi> lst)
		{
            bool result = false;
			try
			{
				foreach (ClsGruppi row in lst)
				{
					if (row.CodGruppo.Equals(codGruppo))
					{
						result = true;
					}
				}
			}
			catch (Exception ex)
			{
				
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsGruppoEsistente");
			}
			return result;
		}
        /// <summary>
        /// Returns null when the key is not found or the lookup fails, and callers such as
        /// ValidaGruppo treat both cases alike.
        /// </summary>
        public static ClsGruppi GetByPk(String codGruppo)
        {
            try
            {
                ClsGruppi gruppo = null;
                Gruppi_Anagrafe gruppi_anagrafe_row = Gruppi_Anagrafe.GetByPk(codGruppo);
                if (gruppi_anagrafe_row != null)
                {
                    gruppo = ValorizzaGruppoByDB(gruppi_anagrafe_row);
                }
                return gruppo;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
		
		/// <summary>
		/// Sets the backing fields directly, using the same flag conversion as the list readers.
		/// </summary>
		private static ClsGruppi ValorizzaGruppoByDB(Gruppi_Anagrafe ga)
        {
            ClsGruppi tmp = new ClsGruppi();
            try
            {
                tmp._codGruppo = ga.CodGruppo;
                tmp._descrizioneEstesa = ga.DescrizioneEstesa;
                tmp._isAmministratore = ga.flagAmministratore == "S" ? true : false;
                tmp._isAbilitaWatermark = ga.NN_AbilitaWatermark;

                return tmp;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaGruppoByDB");
                return null;
            }
		}
		
		/// <summary>
		/// Returns true when two entries share a CodGruppo. Each entry is counted against every
		/// entry, itself included, so count is at least 1 and a value above 1 means a duplicate.
		/// Example: codes A, B, A give count 2 at i = 0, so it returns true at once.
		/// </summary>
		public bool IsGruppoEsistente(List<ClsGruppi> lstGruppi)
        {
            bool result = false;
            try
            {
                for (int i = 0; i < lstGruppi.Count; i++)
                {
                    int count = 0;
                    for (int j = 0; j < lstGruppi.Count; j++)
                    {
                        // The == operator treats two null codes as equal, so they count as a
                        // duplicate without throwing.
                        if (lstGruppi[i].CodGruppo == lstGruppi[j].CodGruppo)
                        {
                            count++;
                        }
                    }
                    if (count > 1)
                    {
                        result = true;
                        return result;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsGruppoEsistente");
            }
            return result;
        }
		
        /// <summary>
        /// If GetByPk finds no row, calling Delete on null throws; the exception is caught and the
        /// method returns false. Unlike SetGruppi, there is no Amministratori check here and
        /// DeleteOggettiCollegatiGruppiCancellati is not called.
        /// </summary>
        public bool EliminaGruppo(string codicegruppo)
        {
            bool result = true;
            try
            {
                Gruppi_Anagrafe.GetByPk(codicegruppo).Delete();
            }
            catch (Exception ex)
            {
                result = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EliminaGruppo");
            }
            return result;
        }

        /// <summary>
        /// Returns true when a workflow task is found for the group. A lookup error also returns
        /// false, so false cannot tell "no task" from "lookup failed".
        /// </summary>
        public bool IsGruppoWorkflow(string codGruppo)
        {
            bool result = false;
            try
            {
                result = WF_Mod_Corpo.GetTaskByCodGruppo(codGruppo) != null ? true : false;
            }
            catch (Exception ex)
            {
                result = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsGruppoWorkflow");
            }
            return result;
        }


        #endregion
    }
}
