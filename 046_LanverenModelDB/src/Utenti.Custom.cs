/*
 * Adds custom operations to the Utenti entity on top of the generated mapping. DeleteAll collects
 * delete commands for the rows tied to this Login and runs them in one transaction. Update(ref
 * string) stamps DataUltimoLogin when a stored row switches Disattivo from "S" to "N". The static
 * queries count web-enabled users, list the members of a group and check for users without an
 * email. GetUtentiAggiornamento loads only Login and Password, and GetUpdateCommandAggiornaPwd
 * builds an UPDATE that needs only those two fields, so it works on those partial objects.
 */
using System;
using System.Data;
using System.Data.SqlClient;


namespace Lanveren.Model.DB
{
    /// <summary>
    /// Represents a row of the 'Utenti' table.
    /// </summary>
    public partial class Utenti: EntityGeneric
	{

		/// <summary>
		/// Builds every delete command first and then hands them all to TnetSql.ExecuteTransaction.
		/// The Utenti row's own delete is added last, after the rows keyed by the same Login. Any
		/// exception, whether raised while collecting or while executing, is caught and turned into
		/// a false result, so callers see only true or false.
		/// </summary>
		public bool DeleteAll()
		{
			try
			{
				TnetSqlCommandCollection TnetSqlCommandCollectionObj = new TnetSqlCommandCollection();
				SqlCommand RecentGetDeleteCommand = Recent.GetDeleteCommand(this.Login);
				TnetSqlCommandCollectionObj.AddCommand(RecentGetDeleteCommand);

				// A null collection means no group association deletes are added, and the
				// transaction still runs.
				Gruppi_AssociazioneUtenti_Collection Gruppi_AssociazioneUtentiCollobj= Gruppi_AssociazioneUtenti.GetBy_Utente(this.Login);
				if (Gruppi_AssociazioneUtentiCollobj != null)
				{
					foreach (Gruppi_AssociazioneUtenti Gruppi_AssociazioneUtentiObj in Gruppi_AssociazioneUtentiCollobj)
					{
						TnetSqlCommandCollectionObj.AddCommand(Gruppi_AssociazioneUtentiObj.GetDeleteCommand());
					}
				}
				UtenteVisibilita_Collection UtenteVisibilita_Col = UtenteVisibilita.GetByUtente(this.Login);
				if (UtenteVisibilita_Col != null)
				{
					foreach (UtenteVisibilita UtenteVisibilita_obj in UtenteVisibilita_Col)
					{
						TnetSqlCommandCollectionObj.AddCommand(UtenteVisibilita_obj.GetDeleteCommand());
					}
				}
				// GetByUtenteBed returns a single object, so at most one BUS_Utenti delete is
				// added.
				BUS_Utenti BUS_Utenti_Obj = BUS_Utenti.GetByUtenteBed(this.Login);
				if (BUS_Utenti_Obj != null)
				{
					TnetSqlCommandCollectionObj.AddCommand(BUS_Utenti_Obj.GetDeleteCommand());
				}


				SqlCommand cmd = GetDeleteCommand();
				TnetSqlCommandCollectionObj.AddCommand(cmd);
				TnetSql.ExecuteTransaction(TnetSqlCommandCollectionObj);
				return true;
			}
			catch (Exception e)
			{
				return false;
			}
		}


		public int Update(ref string er)
		{
			// er is reset to empty and is not assigned again in this method.
			er = "";

			// Reads the stored row so the old Disattivo can be compared with the value about to be
			// saved. For example, stored "S" and current "N" sets DataUltimoLogin to now before
			// the full update runs. The row must already exist, because the property is read
			// straight off GetByPk's result.
			if (GetByPk(Login).Disattivo == "S" && Disattivo == "N")
			{
				DataUltimoLogin = DateTime.Now;
			}

			return this.Update();

		}

		/// <summary>
		/// Restituisce il numero di utenti con il flag AttivoWeb a SI
		/// </summary>
		public static int GetNumUtentiWeb()
		{
			// Every matching row is loaded, and the count of rows in the table is the result. A
			// null table gives 0.
			DataTable dt = TnetSql.ExecuteReader(new SqlCommand("select * from Utenti where AttivoWeb = 'S'"));
			int retVal = 0;
			if (dt != null)
			{
				retVal = dt.Rows.Count;
			}
			return retVal;
		}

        public static Utenti_Collection GetUtentiByGruppo(object par_codGruppo)

        {
            Utenti_Collection Utenti_ColObj = new Utenti_Collection();
            // The join keeps only users that have an association row whose CodGruppo equals the
            // parameter.
            SqlCommand cmd = new SqlCommand(" SELECT Utenti.*  FROM Gruppi_AssociazioneUtenti INNER JOIN  Utenti ON Gruppi_AssociazioneUtenti.Utente = Utenti.Login  WHERE(Gruppi_AssociazioneUtenti.CodGruppo = @CodGruppo)");
            cmd.Parameters.Add("@CodGruppo", SqlDbType.NVarChar).Value = par_codGruppo;
            Utenti_ColObj = GetByDataReader(cmd);
            return Utenti_ColObj;
        }

        public static Boolean ExistUserNoEmail()
        {
            Utenti_Query objUtenti_Query = new Utenti_Query();
            // The result is true when the query, built from a null-email condition and an
            // empty-email condition each preceded by AddOr, returns at least one row.
            objUtenti_Query.AddOr();
            objUtenti_Query.AddWhereIsNull("email");
            objUtenti_Query.AddOr();
            objUtenti_Query.AddWhereUguale("email", "");
            if (objUtenti_Query.GetCollection().Count > 0)
                return true;
            return false;
        }

        public static Utenti_Collection GetUtentiAggiornamento()
        {
            Utenti_Collection u_collection = new Utenti_Collection();

            DataTable dt = TnetSql.ExecuteReader(new SqlCommand("select * from Utenti"));
            Utenti u = null;
            if (dt != null)
            {
                // Each object gets only Password and Login. The other fields keep their
                // constructor defaults, and IsNew stays true.
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                     u = new Utenti();
                    u.Password = dt.Rows[i]["Password"].ToString();
                    u.Login = dt.Rows[i]["Login"].ToString();
                    u_collection.Add(u);
                }
            }

            return u_collection;
        }

        /// <summary>
        /// Sets only Password for the row matching Login, so it can run on the partial objects
        /// built by GetUtentiAggiornamento.
        /// </summary>
        public SqlCommand GetUpdateCommandAggiornaPwd()
        {
            SqlCommand cmd = new SqlCommand();
            this.AddParametersAgg(cmd);
            cmd.CommandText = string.Concat("UPDATE Utenti SET Password = @Password WHERE Login = @Login");
            return cmd;
        }

        private void AddParametersAgg(SqlCommand cmd)
        {
            SqlParameter param;

            // A null field is sent as DBNull. Both parameters here are typed VarChar.
            if (_Login == null)
            {
                param = new SqlParameter("@Login", DBNull.Value);
            }
            else
            {
                param = new SqlParameter("@Login", _Login);
            }
            param.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param);


            if (_Password == null)
            {
                param = new SqlParameter("@Password", DBNull.Value);
            }
            else
            {
                param = new SqlParameter("@Password", _Password);
            }
            param.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param);
        }

    }
}
