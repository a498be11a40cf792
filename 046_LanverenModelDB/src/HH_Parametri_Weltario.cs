using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// One settings record holding the serial-number card category and the barcode field name.
	/// IsNew decides whether Save inserts or updates.
	/// </summary>
	public class HH_Parametri_Weltario : EntityGeneric
	{
		public struct Columns
		{
			public const string Id = "Id";
			public const string CodCategoriaSchedeMatricola = "CodCategoriaSchedeMatricola";
			public const string NomeCampoBarcodeSchedeMatr = "NomeCampoBarcodeSchedeMatr";
		}

		#region private fields

		private int? _Id;
		private int? _CodCategoriaSchedeMatricola;
		private string _NomeCampoBarcodeSchedeMatr;

		#endregion
		#region public properties

		public int? Id
		{
			get { return _Id; }
			set { _Id = value; }
		}
		public int? CodCategoriaSchedeMatricola
		{
			get { return _CodCategoriaSchedeMatricola; }
			set { _CodCategoriaSchedeMatricola = value; }
		}
		public string NomeCampoBarcodeSchedeMatr
		{
			get { return _NomeCampoBarcodeSchedeMatr; }
			set { _NomeCampoBarcodeSchedeMatr = value; }
		}

		/// <summary>
		/// Get della proprietà Id, restituisce 0 in caso di DBNull
		/// </summary>
		public int NN_Id
		{
			get
			{
				try
				{
					// A null int? boxes to null and Convert.ToInt32 turns that into 0, so a
					// missing Id reads as 0 here.
					return Convert.ToInt32(_Id);
				}
				catch { return 0; }
			}
		}

		/// <summary>
		/// Get della proprietà CodCategoriaSchedeMatricola, restituisce 0 in caso di DBNull
		/// </summary>
		public int NN_CodCategoriaSchedeMatricola
		{
			get
			{
				try
				{
					return Convert.ToInt32(_CodCategoriaSchedeMatricola);
				}
				catch { return 0; }
			}
		}

		private bool _IsNew;
		/// <summary>
		/// Property identificativa dello stato dell'oggetto, serve nel caso del save da parte della business logic
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

		/// <summary>
		/// Costruttore di default
		/// </summary>
		public HH_Parametri_Weltario()
		{
			// New instances insert on Save; GetByReaderRow sets IsNew to false so loaded rows
			// update instead.
			_IsNew = true;

			// Defaults are 0 and "", so a new record writes these values rather than NULL unless
			// they are cleared.
			_CodCategoriaSchedeMatricola = 0;
			_NomeCampoBarcodeSchedeMatr = "";
		}

		#region Instance Methods
		/// <summary>
		/// Istanzia un nuovo oggetto del tipo corrente a partire da una riga di un datareader
		/// </summary>
		/// <param name="rd">SqlDataReader che contiene la riga da cui prendere i valori</param>
		/// <returns></returns>
		private static HH_Parametri_Weltario GetByReaderRow(SqlDataReader rd)
		{
			HH_Parametri_Weltario obj = new HH_Parametri_Weltario();

			// DBNull columns keep the constructor defaults: Id stays null, the category 0, and the
			// barcode name "".
			if (rd["Id"] != DBNull.Value)
				obj.Id = Convert.ToInt32(rd["Id"]);
			if (rd["CodCategoriaSchedeMatricola"] != DBNull.Value)
				obj.CodCategoriaSchedeMatricola = Convert.ToInt32(rd["CodCategoriaSchedeMatricola"]);
			if (rd["NomeCampoBarcodeSchedeMatr"] != DBNull.Value)
				obj.NomeCampoBarcodeSchedeMatr = Convert.ToString(rd["NomeCampoBarcodeSchedeMatr"]);

			obj.IsNew = false;
			return obj;
		}
		#endregion

		#region Static Methods
		public static HH_Parametri_Weltario_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM HH_Parametri_Weltario "));
		}

		/// <summary>
		/// Restituisce tutti i record con ordinamento gestito dall'utente
		/// </summary>
		/// <param name="ColsOrder">Nome della colonna da ordinare. Se ordinamento discendete aggiungere la parola chiave DESC dopo il nome della colonna</param>
		/// <returns></returns>
		public static HH_Parametri_Weltario_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is concatenated into the SQL, so it goes through VerificaOrdinamento
			// first.
			return GetByDataReader(new SqlCommand("SELECT * FROM HH_Parametri_Weltario ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM HH_Parametri_Weltario");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM HH_Parametri_Weltario ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Verifica che l'ordinamento contenga solo colonne della tabella, eventualmente seguite da ASC o DESC
		/// </summary>
		/// <param name="ColsOrder">Elenco delle colonne da ordinare separate da virgola</param>
		/// <returns>L'ordinamento verificato</returns>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Accepts a comma list of known column names, optionally in brackets, each optionally
			// followed by ASC or DESC. "Id DESC, [CodCategoriaSchedeMatricola]" passes, "Id;"
			// fails and so does "Id DESC X". The input string is returned unchanged.
			if (string.IsNullOrWhiteSpace(ColsOrder))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");

			string[] colonne = new string[] { Columns.Id, Columns.CodCategoriaSchedeMatricola, Columns.NomeCampoBarcodeSchedeMatr };
			foreach (string parte in ColsOrder.Split(','))
			{
				string[] tokens = parte.Trim().Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
				if (tokens.Length == 0 || tokens.Length > 2)
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");

				string nome = tokens[0].TrimStart('[').TrimEnd(']');
				bool trovata = false;
				foreach (string colonna in colonne)
				{
					// Column names are matched case-insensitively.
					if (string.Equals(colonna, nome, StringComparison.OrdinalIgnoreCase))
						trovata = true;
				}
				if (!trovata)
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");

				if (tokens.Length == 2
					&& !string.Equals(tokens[1], "ASC", StringComparison.OrdinalIgnoreCase)
					&& !string.Equals(tokens[1], "DESC", StringComparison.OrdinalIgnoreCase))
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}

		/// <summary>
		/// Popola una Collection di oggetti HH_Parametri_Weltario a partire da una query
		/// </summary>
		/// <param name="cmd">SqlCommand contenente la query che restituisce un risultato compatibile con il tipo corrente</param>
		/// <returns></returns>
		public static HH_Parametri_Weltario_Collection GetByDataReader(SqlCommand cmd)
		{
			HH_Parametri_Weltario_Collection list = new HH_Parametri_Weltario_Collection();
			// This method opens and closes its own connection and replaces any connection already
			// set on cmd. The reader and connection are released in the finally block, even on
			// error.
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;

			cmd.Connection = conn;
			conn.Open();

			bool firstRun = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (firstRun)
					{
						firstRun = false;
						try
						{
							// Paging total is set to 0 on the first row; an empty result leaves it
							// at its default.
							list.TotaleRighePerPaginazione = 0;
						}
						catch { }
					}

					list.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// Errors are rethrown as a plain Exception with the same message, keeping the
				// original as the inner exception.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && !rd.IsClosed)
					rd.Close();
				conn.Close();
				conn.Dispose();
			}

			return list;
		}

		/// <summary>
		/// Restituisce un HH_Parametri_Weltario a partire dalla sua PK 
		/// </summary>
		/// <param name="par_Id"></param>
		/// <returns></returns>
		public static HH_Parametri_Weltario GetByPk(object par_Id)
		{
			HH_Parametri_Weltario_Query o = new HH_Parametri_Weltario_Query();

			// Returns null when no row has this Id.
			o.AddWhereUguale(Columns.Id, par_Id);

			HH_Parametri_Weltario_Collection tmpC = o.GetCollection();
			if (tmpC.Count > 0)
				return tmpC[0];
			else return null;
		}
		#endregion

		/// <summary>
		/// aggiunge i parametri comuni fra le operazioni di insert e update
		/// </summary>
		/// <param name="cmd"></param>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param;
			// A null property is sent as DBNull.Value, because a parameter whose Value is null is
			// not sent to the server at all.
			if (_Id == null)
				param = new SqlParameter("@Id", DBNull.Value);
			else
				param = new SqlParameter("@Id", _Id);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (_CodCategoriaSchedeMatricola == null)
				param = new SqlParameter("@CodCategoriaSchedeMatricola", DBNull.Value);
			else
				param = new SqlParameter("@CodCategoriaSchedeMatricola", _CodCategoriaSchedeMatricola);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (_NomeCampoBarcodeSchedeMatr == null)
				param = new SqlParameter("@NomeCampoBarcodeSchedeMatr", DBNull.Value);
			else
				param = new SqlParameter("@NomeCampoBarcodeSchedeMatr", _NomeCampoBarcodeSchedeMatr);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
		}

		/// <summary>
		/// Restituisce il sqlCommand da eseguire per l'inserimento su database
		/// </summary>
		/// <returns></returns>
		public SqlCommand GetInsertCommand()
		{
			// The length check runs before the command is built, so an over-long name fails
			// without a database call.
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);

			// Id is written explicitly. IsNew is not reset after insert, so calling Save again on
			// the same object tries to insert again.
			cmd.CommandText = "INSERT INTO HH_Parametri_Weltario(Id, CodCategoriaSchedeMatricola, NomeCampoBarcodeSchedeMatr) " +
				  "VALUES (@Id, @CodCategoriaSchedeMatricola, @NomeCampoBarcodeSchedeMatr)";

			return cmd;
		}

		/// <summary>
		/// Inserisce l'oggetto attuale nel database
		/// </summary>
		/// <returns></returns>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Restituisce il sqlCommand da eseguire per l'aggiornamento dell'oggetto su database
		/// </summary>
		/// <returns></returns>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);

			// Matches on Id only; with a null Id the WHERE clause matches no row.
			cmd.CommandText = "UPDATE HH_Parametri_Weltario SET CodCategoriaSchedeMatricola = @CodCategoriaSchedeMatricola,NomeCampoBarcodeSchedeMatr = @NomeCampoBarcodeSchedeMatr WHERE Id = @Id";

			return cmd;
		}

		/// <summary>
		/// Aggiorna l'oggetto attuale su database
		/// </summary>
		/// <returns></returns>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Restituisce il sqlCommand da eseguire per la cancellazione dell'oggetto dal database
		/// </summary>
		/// <returns></returns>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
			if (_Id == null)
				param = new SqlParameter("@Id", DBNull.Value);
			else
				param = new SqlParameter("@Id", _Id);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			// With a null Id this deletes no row.
			cmd.CommandText = "DELETE HH_Parametri_Weltario WHERE Id = @Id";

			return cmd;
		}

		/// <summary>
		/// Cancella l'oggetto corrente dal database
		/// </summary>
		/// <returns></returns>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Salva l'oggetto corrente su database a seconda che sia un insert o un update
		/// </summary>
		public void Save()
		{
			if (IsNew)
				Insert();
			else
				Update();
		}

		/// <summary>
		/// Ottiene il comando da eseguire per un salvataggio dell'oggetto a seconda che sia un insert o un update
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			return GetUpdateCommand();
		}

		/// <summary>
		/// Verifica se la larghezza massima delle stringhe passate eccede le dimensioni massime consentite
		/// </summary>
		private void Verifica()
		{
			// The 400 limit must stay equal to the value GetLength returns for this column.
			if (_NomeCampoBarcodeSchedeMatr != null)
				if (_NomeCampoBarcodeSchedeMatr.Length > 400)
					throw new Exception("Campo NomeCampoBarcodeSchedeMatr: la lunghezza eccede i 400 caratteri consentiti");
		}

		/// <summary>
		/// Restituisce la lunghezza massima consentita per i campi stringa
		/// </summary>
		/// <param name="campo"></param>
		public static int GetLength(string campo)
		{
			switch (campo)
			{
				case "NomeCampoBarcodeSchedeMatr":
					return 400;
				default:
					// -1 is returned for non-string or unknown columns.
					return -1;
			}
		}
	}

	/// <summary>
	/// Classe che definisce la lista dei tipi registrati nell'oggetto 
	/// </summary>
	[Serializable()]
	public class HH_Parametri_Weltario_Collection : List<HH_Parametri_Weltario>
	{
		#region Private Fields
		private int _totaleRighePerPaginazione;
		#endregion //Private Fields

		/// <summary>
		/// Costruttore di default
		/// </summary>
		public HH_Parametri_Weltario_Collection() { }

		#region Public Properties
		/// <summary>
		/// Proprietà che rappresenta il numero di pagine rilevate per la query che ha generato la lista corrente
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
		#endregion //Public Properties

	}//end of class
}
