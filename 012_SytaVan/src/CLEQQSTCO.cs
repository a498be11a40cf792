/*
 * Business layer for editing the LANBERIA_FE_StatoContabile rows through the CLDQQSTCO data layer.
 * Init must run first to bind that data layer. Apri must run next, because it loads the rows and
 * stores the DataSet in dsShared, which the other methods read. Cell edits raise BeforeColUpdate
 * and AfterColUpdate, which check the value, call a per-column method found by name, set
 * bHasChanges and raise a GRIAGG event. Nuovo and Ripristina add or revert rows. Salva runs
 * TestPreSalva, then passes the whole table to SalvaStatiContabili and clears bHasChanges only
 * when that save succeeds.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Reflection;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
	[Serializable()]
	public class CLEQQSTCO : CLE__BASN
	{
		/// <summary>
		/// Set by Init from ocldBase and used for every load and save.
		/// </summary>
		public CLDQQSTCO oCldStco;
		/// <summary>
		/// The same DataSet object the caller passed to Apri, so the caller and this class edit the
		/// same rows.
		/// </summary>
		public DataSet dsShared;
		/// <summary>
		/// Set by Nuovo and by real cell changes; cleared only by Apri and by a successful Salva.
		/// </summary>
		public bool bHasChanges;
		public bool bSprtHasChanges;
		public DataSet dsSprtShared;
		
		string strSprtPrevCelValue;
		public string strActLog;
		public string strActLogProg;
		public string strActLogNomOggLog;
		public string strActLogDesLog;
		
		public CLEQQSTCO()
		{
			this.bHasChanges = false;
			strSprtPrevCelValue = "";
			strActLog = "";
			strActLogProg = "";
			strActLogNomOggLog = "";
			strActLogDesLog = "";
			
		}
		
		public override bool Init(ref CLE__APP App, ref INT__SCRIPT oScriptEngine, ref object oCleLbmenu, string strTabella, bool bFiller1, string strFiller1, string strFiller2)
		{
			// The data layer name is switched before base.Init runs. The cast below throws
			// InvalidCastException unless ocldBase is a CLDQQSTCO.
			if (strNomeDal == "BD__BASE") strNomeDal = "BDQQSTCO";
			
			base.Init(ref App, ref oScriptEngine, ref oCleLbmenu, strTabella, false, "", "");
			oCldStco = (CLDQQSTCO) this.ocldBase;
			oCldStco.Init(base.oApp);
			return true;
		}
		public virtual bool Apri(string strDitta, ref DataSet ds)
		{
			bool functionReturnValue = false;
			bool b_ret = false;
			
			try
			{
				strDittaCorrente = strDitta;
				b_ret = oCldStco.Apri(strDittaCorrente, ref ds);
				if (! b_ret)
				{
					functionReturnValue = false;
					return functionReturnValue;
				}
				oCldStco.SetTableDefaultValueFromDB("LANBERIA_FE_StatoContabile", ref ds);
				this.SetDefaultValue(ref ds);
				dsShared = ds;
				// Handlers are attached after the defaults are loaded, and bHasChanges is reset
				// once they are in place.
				dsShared.Tables["LANBERIA_FE_StatoContabile"].ColumnChanging += new DataColumnChangeEventHandler(this.BeforeColUpdate);
				dsShared.Tables["LANBERIA_FE_StatoContabile"].ColumnChanged += new DataColumnChangeEventHandler(this.AfterColUpdate);
				
				this.bHasChanges = false;
				functionReturnValue = true;
				
			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
				return functionReturnValue;
			}
			
			return functionReturnValue;
		}
		public virtual bool Salva(bool bDelete)
		{
			bool functionReturnValue = false;
			
			bool b_ret = false;
			int i = 0;
			
			try
			{
				// With bDelete set, the validation is skipped, so a save that only carries
				// deletions is not blocked by invalid rows elsewhere.
				if (! bDelete)
				{
					if (! this.TestPreSalva())
					{
						functionReturnValue = false;
						return functionReturnValue;
					}
				}
				
				b_ret = oCldStco.SalvaStatiContabili(dsShared.Tables["LANBERIA_FE_StatoContabile"]);
				
				// When the save fails, the data layer rolls back and leaves the row states as they
				// were, so the flag stays set and the edits can be saved again.
				if (b_ret)
				{
					this.bHasChanges = false;
				}
				
				functionReturnValue = b_ret;
				
			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
				return functionReturnValue;
			}
			
			return functionReturnValue;
		}
		
		public virtual void Nuovo()
		{
			try
			{
				// NewRow fills the column defaults. The Added state makes SalvaStatiContabili
				// issue an INSERT. Rows.Add raises no column events, so the flag is set here.
				dsShared.Tables["LANBERIA_FE_StatoContabile"].Rows.Add(dsShared.Tables["LANBERIA_FE_StatoContabile"].NewRow());
				
				this.bHasChanges = true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
		}
		public virtual bool Ripristina(int nRow, string strFilter)
		{
			bool functionReturnValue = false;
			
			try
			{
				// nRow indexes the rows that match strFilter, not the whole table, and deleted
				// rows are excluded. RejectChanges removes an Added row and restores a Modified
				// row to its original values. A bad index or filter returns false with no error
				// report.
				dsShared.Tables["LANBERIA_FE_StatoContabile"].Select(strFilter)[nRow].RejectChanges();
				// The flag stays set while other rows still hold changes.
				this.bHasChanges = dsShared.Tables["LANBERIA_FE_StatoContabile"].GetChanges() != null;
				functionReturnValue = true;
			}
			catch (Exception)
			{
				return functionReturnValue;
			}
			return functionReturnValue;
			
		}
		public bool RecordIsChanged
        {
            get
            {
                return this.bHasChanges;
            }
        }
		public virtual void SetDefaultValue(ref DataSet ds)
		{
			try
			{
				strActLog = this.oCldStco.GetSettingBus("BSQQSTCO", "OPZIONI", ".", "ScriviActlog", "0", " ", " ");
				// When the setting comes back as a single space, the application flag
				// ScriviActlogD decides, and only a true flag gives "-1".
				if (Operators.CompareString(strActLog, " ", false) == 0)
				{
					if (this.oApp.ScriviActlogD)
					{
						strActLog = "-1";
					}
				}
				
				strActLogProg = "BSQQSTCO";
				strActLogNomOggLog = "LANBERIA_FE_StatoContabile";
				object oThis = this;
				strActLogDesLog = this.oApp.Tr(ref oThis, 128133325163650671L, "dati relativi agli stati contabili");
			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
		}
		public virtual void BeforeColUpdate(object sender, DataColumnChangeEventArgs e)
		{
			
			string strMsgRetorno = "";
			string strAfterEvent;
			MethodInfo strAfterMethod;
			
			try
			{
				// The values are compared in string form. When they are equal, the column is
				// recorded as, for example, "TB_DESCRIZIONE;" so that AfterColUpdate skips it.
				// This assignment replaces any earlier marker.
				if (CLN__STD.ValoriUguali(e.ProposedValue.ToString(), e.Row[e.Column.ColumnName].ToString())) {
					this.strPrevCelValue = e.Column.ColumnName.ToUpper() + ";";
					return ;
				}
				if (! CLN__STD.CheckCellaShort(ref e, ref strMsgRetorno))
				{
					// This exception is handled by the catch below and passed to GestErr.
					throw(new NTSException(strMsgRetorno));
				}
				
				// For example, column tb_IdStatoContabile becomes
				// BeforeColUpdate_tb_idstatocontabile, the method defined below. Columns with no
				// matching public method are skipped.
				strAfterEvent = "BeforeColUpdate_" + e.Column.ColumnName.ToLower();
				strAfterMethod = this.GetType().GetMethod(strAfterEvent);
				if (strAfterMethod != null)
				{
					strAfterMethod.Invoke(this, new object[] {sender, e});
				}
			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
		}
		public virtual void AfterColUpdate(object sender, DataColumnChangeEventArgs e)
		{
			
			string strAfterEvent;
			MethodInfo strAfterMethod;
			
			try
			{
				//Se il preccedente valore contiene la colonna corrente, vuol dire che sono intervenuto precedentemente nella funzione AfterColUpdate
				if (this.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";") > (-1))
				{
					//Tolgo il nome della precedente colonna
					this.strPrevCelValue = this.strPrevCelValue.Remove(this.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";"), e.Column.ColumnName.ToUpper().Length + 1);
					return ;
				}
				this.bHasChanges = true;
				// The payload joins table and column with §, for example
				// "LANBERIA_FE_StatoContabile§tb_descrizione".
				NTSEventArgs oEvent = new NTSEventArgs("GRIAGG", e.Column.Table.TableName + "§" + e.Column.ColumnName);
				this.ThrowRemoteEvent(ref oEvent);

                e.Row.EndEdit();
				e.Row.EndEdit();//doppio perchè, a volte, non aggiorna le colonne di tipo "logico".
				
				strAfterEvent = "AfterColUpdate_" + e.Column.ColumnName.ToLower();
				strAfterMethod = this.GetType().GetMethod(strAfterEvent);
				if (strAfterMethod != null)
				{
					strAfterMethod.Invoke(this, new object[] {sender, e});
				}
			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
		}
		
		public virtual void BeforeColUpdate_tb_idstatocontabile(object sender, DataColumnChangeEventArgs e)
		{
			DataRow[] rowCheck;
			string strMsgRetorno = "";
			
			try
			{
				// CurrentRows still holds the edited row's old value. With rows 1 and 2, typing 2
				// into row 1 finds row 2.
				rowCheck = dsShared.Tables["LANBERIA_FE_StatoContabile"].Select("tb_idstatocontabile = " + e.ProposedValue.ToString(), null, DataViewRowState.CurrentRows);
				if (rowCheck.Length > 0)
				{
					// Putting the current value back as the proposed value makes the assignment
					// keep the old ID.
					e.ProposedValue = e.Row[e.Column.ColumnName];
					object oThis = this;
					NTSEventArgs oEvent = new NTSEventArgs("", oApp.Tr(ref oThis, 128411429831641373L, "Il codice dello stato contabile inserito è già stato utilizzato. Inserire un ID non utilizzato"));
					this.ThrowRemoteEvent(ref oEvent);
					
					return;
				}
			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
		}
		public virtual bool TestPreSalva()
		{
			bool functionReturnValue = false;
			DataRow[] rowArray;
			int nCounter = 0;
			
			try
			{
				// Deleted and unchanged rows are not checked. Rows are checked in order, and the
				// first failure stops the loop with one message.
				rowArray = dsShared.Tables["LANBERIA_FE_StatoContabile"].Select(null, null, DataViewRowState.Added | DataViewRowState.ModifiedCurrent);
				
				for (nCounter = 0; nCounter <= (rowArray.Length - 1); nCounter++)
				{
					// The ID check runs before the description check, so a row failing both gets
					// only the ID message.
					if (Operators.CompareString(rowArray[nCounter]["tb_idstatocontabile"].ToString(), "0", false) == 0)
					{
						object oThis = this;
						NTSEventArgs oEvent = new NTSEventArgs("", oApp.Tr(ref oThis, 128411428716127581L, "Inserire un ID stato contabile compreso tra 1 e 9999"));
						this.ThrowRemoteEvent(ref oEvent);
						functionReturnValue = false;
						return functionReturnValue;
					}
					else if (Strings.Trim(CLN__STD.NTSCStr(rowArray[nCounter]["tb_descrizione"])) == "")
					{
						object oThis = this;
						NTSEventArgs oEvent = new NTSEventArgs("", oApp.Tr(ref oThis, 128187923353143134L, "Descrizione stato contabile obbligatoria."));
						this.ThrowRemoteEvent(ref oEvent);
						functionReturnValue = false;
						return functionReturnValue;
					}
				}
				functionReturnValue = true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
				functionReturnValue = false;
			}
			return functionReturnValue;
			
		}
	}
}
