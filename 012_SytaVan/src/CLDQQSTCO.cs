using System;
using System.Data;
using Microsoft.VisualBasic;

namespace SytaVan
{
	[Serializable()]
	public class CLDQQSTCO : CLD__BASE
	{
		public CLDQQSTCO() 
		{
		}

		
		// OPERAZIONI CURRENT DI FORM GENERICO
		// ************************************************************
		public virtual bool Apri(string strDitta, ref DataSet ds)
		{
			bool functionReturnValue = false;
			string strSql = "";
			
			try
			{
				// Rows come back sorted by display order, which is the order the list shows.
				strSql = "SELECT *  FROM LANBERIA_FE_StatoContabile  ORDER BY tb_OrdineVisualizzazione";
				DataSet dsTmp = null;
				ds = this.OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "LANBERIA_FE_StatoContabile", ref dsTmp, null);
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
		
		//la procedura distingue la tipologia dell'operazione da compiere sulla tabella in base allo stato delle righe del datatable. Inserisce, scrive o cancella i record nella tabella in analisi.
		public virtual bool SalvaStatiContabili(System.Data.DataTable dttStatiContabili)
		{
			bool b_ret = false;
			string strInsertSql = "";
			string strSql = "";
			DataRow[] rowNews;
			DataTable dtb__App = new DataTable();
			System.Data.Common.DbConnection dbConn = null;
			int j = 0;
			int i = 0;
			
			try
			{
				// Every statement below runs in one transaction, so a failing one leaves the table as it was.
				ApriTrans(ref dbConn);
				//INSERT nella tabella
				rowNews = dttStatiContabili.Select("", "", DataViewRowState.Added );
				if (rowNews.Length > 0 )
				{
					for (j = 0; j <= (rowNews.Length - 1); j++)
					{
						// Descriptive and flag columns go through CStrSQL and numeric ones through
						// NTSCInt, so each value is formatted for its SQL type.
						strInsertSql = "INSERT INTO LANBERIA_FE_StatoContabile " +
							"(tb_IdStatoContabile, tb_Descrizione, tb_FatturaRegistrabile, tb_OrdineVisualizzazione, tb_backcolor) VALUES (" +
							CLN__STD.NTSCInt(rowNews[j]["tb_idstatocontabile"]) + ", " +
							CLN__STD.CStrSQL(rowNews[j]["tb_descrizione"]) + ", " +
							CLN__STD.CStrSQL(rowNews[j]["tb_FatturaRegistrabile"]) + ", " +
							CLN__STD.NTSCInt(rowNews[j]["tb_OrdineVisualizzazione"]) + ", " +
							CLN__STD.NTSCInt(rowNews[j]["tb_backcolor"]) + ")";
						Execute(strInsertSql, CLE__APP.DBTIPO.DBAZI, dbConn);
					}
				}
				//UPDATE nella tabella
				rowNews = dttStatiContabili.Select("", "", DataViewRowState.ModifiedCurrent );
				for (j = 0; j <= (rowNews.Length - 1); j++)
				{
					DataRow rw = rowNews[j];
					strSql = "UPDATE LANBERIA_FE_StatoContabile " +
						" SET tb_IdStatoContabile=" + CLN__STD.NTSCInt(rw["tb_idstatocontabile"]) + ", " +
						"tb_Descrizione=" + CLN__STD.CStrSQL(rowNews[j]["tb_descrizione"]) + ", " +
						"tb_FatturaRegistrabile=" + CLN__STD.CStrSQL(rowNews[j]["tb_FatturaRegistrabile"]) + ", " +
						"tb_OrdineVisualizzazione= " + CLN__STD.NTSCInt(rowNews[j]["tb_OrdineVisualizzazione"]) + ", " +
						"tb_backcolor = " + CLN__STD.NTSCInt(rowNews[j]["tb_backcolor"]) +
						" WHERE tb_IdStatoContabile = " + CLN__STD.NTSCInt(rw["tb_idstatocontabile", DataRowVersion.Original]);
					Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn);
					rw = null;
				}
				//DELETE dalla tabella
				rowNews = dttStatiContabili.Select("", "", DataViewRowState.Deleted );
				for (j = 0; j <= (rowNews.Length - 1); j++)
				{
					strSql = "DELETE FROM LANBERIA_FE_StatoContabile " +
						" WHERE tb_IdStatoContabile = " + CLN__STD.NTSCInt(rowNews[j]["tb_IdStatoContabile", DataRowVersion.Original]);
					Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn);
				}
				// AcceptChanges runs only after every statement succeeded and was committed; on an
				// exception the transaction is rolled back and the row states stay as they were, so a
				// later save replays the same inserts, updates and deletes on the unchanged table.
				ChiudiTrans();
				dttStatiContabili.AcceptChanges();
				b_ret = true;
				return b_ret;
			}
			catch (Exception ex)
			{
				if (IsInTrans()) AnnullaTrans();
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
			finally
			{
				if (dbConn != null) dbConn.Dispose();
				dtb__App.Clear();
				dtb__App.Dispose();
			}
			return b_ret;
		} //SalvaStatiContabili

	} //CLDQQSTCO
} //SytaVan
