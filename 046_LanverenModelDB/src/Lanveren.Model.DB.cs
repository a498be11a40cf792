/*
 * Maps rows of the HH_Parametri_GetDoc SQL Server table to objects and back. Object reads go
 * through the static GetAll methods or through HH_Parametri_GetDoc_Query. Both end in
 * GetByDataReader, which opens its own connection and builds one entity per row with
 * GetByReaderRow. Writes build parameterized commands from the entity's fields, and Verifica
 * checks string lengths first. The IsNew flag is true for constructed objects and false for loaded
 * ones, and it decides whether Save inserts or updates. Caller-supplied sort strings are checked
 * against a column whitelist before being pasted into ORDER BY.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{

#region "HH_Parametri_GetDoc"

/// <summary>
/// One instance mirrors one table row: nullable ints for the integer columns and strings for the
/// others, with no database state of its own beyond IsNew.
/// </summary>
public class HH_Parametri_GetDoc : EntityGeneric
{
    #region "Private properties"
    private int? _Id;
    private string _NomeTabDDTEmessi;
    private string _CampoCodClienteDDTEm;
    private string _CampoDataDDTEm;
    private string _CampoAnnoDDTEm;
    private string _CampoSerieDDTEm;
    private string _CampoNumeroDDTEm;
    private string _CartellaBaseLavoro;
    private int? _CodiceCategoria;
    private int? _GiorniEstrazioneDocumenti;
    private string _CampoNonNulloDDTEm;
    /// <summary>
    /// Set to true by the constructor and to false by GetByReaderRow; Save and GetSaveCommand
    /// branch on it, and Insert does not change it.
    /// </summary>
    private bool _IsNew;

    /// <summary>
    /// Whitelist used by VerificaOrdinamento. A name absent here makes any ORDER BY that uses it
    /// throw, so a new column must be added both to Columns and to this array before callers can
    /// sort on it.
    /// </summary>
    private static readonly string[] _ColonneOrdinabili = new string[] {
        Columns.Id,
        Columns.NomeTabDDTEmessi,
        Columns.CampoCodClienteDDTEm,
        Columns.CampoDataDDTEm,
        Columns.CampoAnnoDDTEm,
        Columns.CampoSerieDDTEm,
        Columns.CampoNumeroDDTEm,
        Columns.CartellaBaseLavoro,
        Columns.CodiceCategoria,
        Columns.GiorniEstrazioneDocumenti,
        Columns.CampoNonNulloDDTEm
    };
    #endregion

    #region "Public Properties"

    public int? Id
    {
        get {return _Id;}
        set {_Id = value;}
    }

    public string NomeTabDDTEmessi
    {
        get {return _NomeTabDDTEmessi;}
        set {_NomeTabDDTEmessi = value;}
    }

    public string CampoCodClienteDDTEm
    {
        get {return _CampoCodClienteDDTEm;}
        set {_CampoCodClienteDDTEm = value;}
    }

    public string CampoDataDDTEm
    {
        get {return _CampoDataDDTEm;}
        set {_CampoDataDDTEm = value;}
    }

    public string CampoAnnoDDTEm
    {
        get {return _CampoAnnoDDTEm;}
        set {_CampoAnnoDDTEm = value;}
    }

    public string CampoSerieDDTEm
    {
        get {return _CampoSerieDDTEm;}
        set {_CampoSerieDDTEm = value;}
    }

    public string CampoNumeroDDTEm
    {
        get {return _CampoNumeroDDTEm;}
        set {_CampoNumeroDDTEm = value;}
    }

    public string CartellaBaseLavoro
    {
        get {return _CartellaBaseLavoro;}
        set {_CartellaBaseLavoro = value;}
    }

    public int? CodiceCategoria
    {
        get {return _CodiceCategoria;}
        set {_CodiceCategoria = value;}
    }

    public int? GiorniEstrazioneDocumenti
    {
        get {return _GiorniEstrazioneDocumenti;}
        set {_GiorniEstrazioneDocumenti = value;}
    }

    public string CampoNonNulloDDTEm
    {
        get {return _CampoNonNulloDDTEm;}
        set {_CampoNonNulloDDTEm = value;}
    }

    /// <summary>
    /// A null Id gives 0, since Convert.ToInt32 maps a null object to 0; the catch also returns 0
    /// for anything that fails to convert.
    /// </summary>
    public int NN_Id
    {
        get { try {return Convert.ToInt32(_Id);}
                catch { return 0; } }
    }

    public int NN_CodiceCategoria
    {
        get { try {return Convert.ToInt32(_CodiceCategoria);}
                catch { return 0; } }
    }

    public int NN_GiorniEstrazioneDocumenti
    {
        get { try {return Convert.ToInt32(_GiorniEstrazioneDocumenti);}
                catch { return 0; } }
    }

    public bool IsNew
    {
        get {return _IsNew; }
        set { _IsNew = value; }
    }
    #endregion

    #region "Constructors"

    /// <summary>
    /// Seven of the eight string fields start as "", but CampoNonNulloDDTEm and the three int?
    /// fields stay null. A fresh object therefore inserts empty strings for the seven and NULL for
    /// the rest.
    /// </summary>
    public HH_Parametri_GetDoc()
    {
        _IsNew = true;
        _NomeTabDDTEmessi = "";
        _CampoCodClienteDDTEm = "";
        _CampoDataDDTEm = "";
        _CampoAnnoDDTEm = "";
        _CampoSerieDDTEm = "";
        _CampoNumeroDDTEm = "";
        _CartellaBaseLavoro = "";
    }
    #endregion

    #region "GetByReaderRow"

    /// <summary>
    /// Every one of the eleven columns must be present in the reader, because indexing a missing
    /// name throws. A DBNull value skips the assignment, so the constructor default survives. For
    /// example, a NULL CartellaBaseLavoro comes back as "", while a NULL CampoNonNulloDDTEm comes
    /// back as null.
    /// </summary>
    private static HH_Parametri_GetDoc GetByReaderRow(SqlDataReader rd)
    {
        HH_Parametri_GetDoc hH_Parametri_GetDoc = new HH_Parametri_GetDoc();
        
        if (rd["Id"] != DBNull.Value) {
            hH_Parametri_GetDoc.Id = Convert.ToInt32(rd["Id"]);
        }
        
        if (rd["NomeTabDDTEmessi"] != DBNull.Value) {
            hH_Parametri_GetDoc.NomeTabDDTEmessi = Convert.ToString(rd["NomeTabDDTEmessi"]);
        }
        
        if (rd["CampoCodClienteDDTEm"] != DBNull.Value) {
            hH_Parametri_GetDoc.CampoCodClienteDDTEm = Convert.ToString(rd["CampoCodClienteDDTEm"]);
        }
        
        if (rd["CampoDataDDTEm"] != DBNull.Value) {
            hH_Parametri_GetDoc.CampoDataDDTEm = Convert.ToString(rd["CampoDataDDTEm"]);
        }
        
        if (rd["CampoAnnoDDTEm"] != DBNull.Value) {
            hH_Parametri_GetDoc.CampoAnnoDDTEm = Convert.ToString(rd["CampoAnnoDDTEm"]);
        }
        
        if (rd["CampoSerieDDTEm"] != DBNull.Value) {
            hH_Parametri_GetDoc.CampoSerieDDTEm = Convert.ToString(rd["CampoSerieDDTEm"]);
        }
        
        if (rd["CampoNumeroDDTEm"] != DBNull.Value) {
            hH_Parametri_GetDoc.CampoNumeroDDTEm = Convert.ToString(rd["CampoNumeroDDTEm"]);
        }
        
        if (rd["CartellaBaseLavoro"] != DBNull.Value) {
            hH_Parametri_GetDoc.CartellaBaseLavoro = Convert.ToString(rd["CartellaBaseLavoro"]);
        }
        
        if (rd["CodiceCategoria"] != DBNull.Value) {
            hH_Parametri_GetDoc.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
        }
        
        if (rd["GiorniEstrazioneDocumenti"] != DBNull.Value) {
            hH_Parametri_GetDoc.GiorniEstrazioneDocumenti = Convert.ToInt32(rd["GiorniEstrazioneDocumenti"]);
        }
        
        if (rd["CampoNonNulloDDTEm"] != DBNull.Value) {
            hH_Parametri_GetDoc.CampoNonNulloDDTEm = Convert.ToString(rd["CampoNonNulloDDTEm"]);
        }
        
        // Marks the object as loaded, so a later Save issues an UPDATE keyed on the Id read above
        // instead of an INSERT.
        hH_Parametri_GetDoc.IsNew = false;
        return hH_Parametri_GetDoc;

        
    }
    #endregion


    
    #region "GetAllCollection"

    public static HH_Parametri_GetDoc_Collection GetAllCollection() 
    {
    
            // No ORDER BY here, so SQL Server does not guarantee the row order of the returned
            // collection.
            return GetByDataReader(new SqlCommand("SELECT * FROM HH_Parametri_GetDoc " ));
    }

    public static HH_Parametri_GetDoc_Collection GetAllCollection_Ord(string ColsOrder) 
    {
    
            return GetByDataReader(new SqlCommand("SELECT * FROM HH_Parametri_GetDoc ORDER BY " + VerificaOrdinamento(ColsOrder) + " " ));
    }

    /// <summary>
    /// Returns a DataTable from TnetSql instead of entities, so rows bypass GetByReaderRow and its
    /// null handling.
    /// </summary>
    public static DataTable GetAllDatatable() 
    {
    
            return TnetSql.ExecuteReader("SELECT * FROM HH_Parametri_GetDoc" );
    }

    public static DataTable GetAllDatatable_Ord(string ColsOrder) 
    {
    
            return TnetSql.ExecuteReader("SELECT * FROM HH_Parametri_GetDoc ORDER BY " + VerificaOrdinamento(ColsOrder) + " " );
    }

    /// <summary>
    /// Splits the string on commas and requires each part to be a whitelisted column, optionally in
    /// square brackets, followed by nothing or by ASC or DESC in any case. For example,
    /// "CodiceCategoria desc, [Id]" passes and is returned unchanged. "Id DESC NULLS" has three
    /// tokens and throws, and "Id," throws on its empty trailing part.
    /// </summary>
    private static string VerificaOrdinamento(string ColsOrder)
    {
        if (string.IsNullOrWhiteSpace(ColsOrder))
        {
            // A null, empty or whitespace-only string is handed back unchecked.
            return ColsOrder;
        }

        foreach (string parte in ColsOrder.Split(','))
        {
            string[] token = parte.Trim().Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            bool valido = token.Length == 1 || token.Length == 2;

            if (valido)
            {
                // Only surrounding brackets are removed, so "[Id]" matches Id, but a schema- or
                // table-qualified name such as "t.Id" does not match and is rejected.
                string colonna = token[0].Trim('[', ']');
                valido = Array.Exists(_ColonneOrdinabili, c => string.Equals(c, colonna, StringComparison.OrdinalIgnoreCase));
            }

            if (valido && token.Length == 2)
            {
                valido = string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase)
                      || string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase);
            }

            if (!valido)
            {
                throw new ArgumentException("Ordinamento non valido: " + parte.Trim(), "ColsOrder");
            }
        }

        // The original string is returned, not a rebuilt one, so any casing and spacing the caller
        // used reach the SQL text as given.
        return ColsOrder;
    }
    #endregion

    #region "GetByDataReader"

    /// <summary>
    /// The command passed in must not carry a connection, because it is replaced here with a new
    /// one built from TnetSql.ConnectionString. The connection is opened before the try block and
    /// closed in the finally block.
    /// </summary>
    public static HH_Parametri_GetDoc_Collection GetByDataReader(SqlCommand cmd) 
    {
            HH_Parametri_GetDoc_Collection coll = new HH_Parametri_GetDoc_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();

            bool bTotaleRighePerPaginazione = true; 
            try {
                    rd = cmd.ExecuteReader();
                    while(rd.Read()) 
                    {

                            // Only the first row is probed for totaleRigheQuery. If that column is
                            // absent or not an int, the cast fails silently and
                            // TotaleRighePerPaginazione stays 0.
                            if (bTotaleRighePerPaginazione) 
                            {
                                    bTotaleRighePerPaginazione = false;
                                    try { 
                                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                                    }
                                    catch {}
                            }
                            coll.Add(GetByReaderRow(rd));



                    }



            }
            catch (SqlException ex) {
                    // Both catch branches wrap the error in a plain Exception with the same
                    // message and keep the original as InnerException. Callers can therefore catch
                    // only Exception here, and must read InnerException to see the SqlException.
                    throw new Exception(ex.Message, ex);
            }
            catch (Exception ex) {
                    throw new Exception(ex.Message, ex);
            }
            finally 
            {

                    // The reader is closed before the connection. The null check covers a failure
                    // in ExecuteReader, where rd was never assigned.
                    if (rd != null && !rd.IsClosed){rd.Close();}
                    conn.Close();
                    conn.Dispose();
            }
            return coll;
    }


    #endregion

    #region "GetByPk"

    /// <summary>
    /// Filters on Id through the query class and returns the first match, or null when no row has
    /// that Id. par_Id is typed object, so its conversion is left to AddWhereUguale.
    /// </summary>
    public static HH_Parametri_GetDoc GetByPk(object par_Id) 
    {
        HH_Parametri_GetDoc_Query q = new HH_Parametri_GetDoc_Query();
        q.AddWhereUguale("Id", par_Id);
        HH_Parametri_GetDoc_Collection coll = q.GetCollection();

        if (coll.Count > 0) 
        {
            return coll[0];
        }

        return null;

    }

    #endregion

    #region "Metodi CRUD"

    private void AddParameters(SqlCommand cmd)
    {
        SqlParameter prmId;
        if (!_Id.HasValue)
        {
            prmId = new SqlParameter("@Id", DBNull.Value);
        }
        else
        {
            prmId = new SqlParameter("@Id", _Id);
        }
        prmId.SqlDbType = System.Data.SqlDbType.Int;
        cmd.Parameters.Add(prmId);

        SqlParameter prmNomeTabDDTEmessi;
        if (_NomeTabDDTEmessi == null) 
        {
            prmNomeTabDDTEmessi = new SqlParameter("@NomeTabDDTEmessi", DBNull.Value);
        }
        else
        {
            prmNomeTabDDTEmessi = new SqlParameter("@NomeTabDDTEmessi", _NomeTabDDTEmessi);
        }
        prmNomeTabDDTEmessi.SqlDbType = System.Data.SqlDbType.NVarChar;
        cmd.Parameters.Add(prmNomeTabDDTEmessi);


        SqlParameter prmCampoCodClienteDDTEm;
        if (_CampoCodClienteDDTEm == null) 
        {
            prmCampoCodClienteDDTEm = new SqlParameter("@CampoCodClienteDDTEm", DBNull.Value);
        }
        else
        {
            prmCampoCodClienteDDTEm = new SqlParameter("@CampoCodClienteDDTEm", _CampoCodClienteDDTEm);
        }
        prmCampoCodClienteDDTEm.SqlDbType = System.Data.SqlDbType.NVarChar;
        cmd.Parameters.Add(prmCampoCodClienteDDTEm);


        SqlParameter prmCampoDataDDTEm;
        if (_CampoDataDDTEm == null) 
        {
            prmCampoDataDDTEm = new SqlParameter("@CampoDataDDTEm", DBNull.Value);
        }
        else
        {
            prmCampoDataDDTEm = new SqlParameter("@CampoDataDDTEm", _CampoDataDDTEm);
        }
        prmCampoDataDDTEm.SqlDbType = System.Data.SqlDbType.NVarChar;
        cmd.Parameters.Add(prmCampoDataDDTEm);


        SqlParameter prmCampoAnnoDDTEm;
        if (_CampoAnnoDDTEm == null) 
        {
            prmCampoAnnoDDTEm = new SqlParameter("@CampoAnnoDDTEm", DBNull.Value);
        }
        else
        {
            prmCampoAnnoDDTEm = new SqlParameter("@CampoAnnoDDTEm", _CampoAnnoDDTEm);
        }
        prmCampoAnnoDDTEm.SqlDbType = System.Data.SqlDbType.NVarChar;
        cmd.Parameters.Add(prmCampoAnnoDDTEm);


        SqlParameter prmCampoSerieDDTEm;
        if (_CampoSerieDDTEm == null) 
        {
            prmCampoSerieDDTEm = new SqlParameter("@CampoSerieDDTEm", DBNull.Value);
        }
        else
        {
            prmCampoSerieDDTEm = new SqlParameter("@CampoSerieDDTEm", _CampoSerieDDTEm);
        }
        prmCampoSerieDDTEm.SqlDbType = System.Data.SqlDbType.NVarChar;
        cmd.Parameters.Add(prmCampoSerieDDTEm);


        SqlParameter prmCampoNumeroDDTEm;
        if (_CampoNumeroDDTEm == null) 
        {
            prmCampoNumeroDDTEm = new SqlParameter("@CampoNumeroDDTEm", DBNull.Value);
        }
        else
        {
            prmCampoNumeroDDTEm = new SqlParameter("@CampoNumeroDDTEm", _CampoNumeroDDTEm);
        }
        prmCampoNumeroDDTEm.SqlDbType = System.Data.SqlDbType.NVarChar;
        cmd.Parameters.Add(prmCampoNumeroDDTEm);


        SqlParameter prmCartellaBaseLavoro;
        if (_CartellaBaseLavoro == null) 
        {
            prmCartellaBaseLavoro = new SqlParameter("@CartellaBaseLavoro", DBNull.Value);
        }
        else
        {
            prmCartellaBaseLavoro = new SqlParameter("@CartellaBaseLavoro", _CartellaBaseLavoro);
        }
        prmCartellaBaseLavoro.SqlDbType = System.Data.SqlDbType.NVarChar;
        cmd.Parameters.Add(prmCartellaBaseLavoro);

        SqlParameter prmCodiceCategoria;
        if (!_CodiceCategoria.HasValue)
        {
            prmCodiceCategoria = new SqlParameter("@CodiceCategoria", DBNull.Value);
        }
        else
        {
            prmCodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
        }
        prmCodiceCategoria.SqlDbType = System.Data.SqlDbType.Int;
        cmd.Parameters.Add(prmCodiceCategoria);

        SqlParameter prmGiorniEstrazioneDocumenti;
        if (!_GiorniEstrazioneDocumenti.HasValue)
        {
            prmGiorniEstrazioneDocumenti = new SqlParameter("@GiorniEstrazioneDocumenti", DBNull.Value);
        }
        else
        {
            prmGiorniEstrazioneDocumenti = new SqlParameter("@GiorniEstrazioneDocumenti", _GiorniEstrazioneDocumenti);
        }
        prmGiorniEstrazioneDocumenti.SqlDbType = System.Data.SqlDbType.Int;
        cmd.Parameters.Add(prmGiorniEstrazioneDocumenti);


        SqlParameter prmCampoNonNulloDDTEm;
        if (_CampoNonNulloDDTEm == null) 
        {
            prmCampoNonNulloDDTEm = new SqlParameter("@CampoNonNulloDDTEm", DBNull.Value);
        }
        else
        {
            prmCampoNonNulloDDTEm = new SqlParameter("@CampoNonNulloDDTEm", _CampoNonNulloDDTEm);
        }
        prmCampoNonNulloDDTEm.SqlDbType = System.Data.SqlDbType.NVarChar;
        cmd.Parameters.Add(prmCampoNonNulloDDTEm);

    }

    public SqlCommand GetInsertCommand() 
    {
        Verifica();
        SqlCommand cmd = new SqlCommand();


            AddParameters(cmd);


        cmd.CommandText = "INSERT INTO HH_Parametri_GetDoc(NomeTabDDTEmessi, CampoCodClienteDDTEm, CampoDataDDTEm, CampoAnnoDDTEm, CampoSerieDDTEm, CampoNumeroDDTEm, CartellaBaseLavoro, CodiceCategoria, GiorniEstrazioneDocumenti, CampoNonNulloDDTEm) VALUES (@NomeTabDDTEmessi, @CampoCodClienteDDTEm, @CampoDataDDTEm, @CampoAnnoDDTEm, @CampoSerieDDTEm, @CampoNumeroDDTEm, @CartellaBaseLavoro, @CodiceCategoria, @GiorniEstrazioneDocumenti, @CampoNonNulloDDTEm) SELECT @@IDENTITY ";


        return cmd;
    }

    /// <summary>
    /// Returns the new identity as an int, but Id and IsNew on this object are left untouched. The
    /// caller must store the value if the same object is to be updated or deleted afterwards.
    /// </summary>
    public int Insert() 
    {

        return Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
    }

    /// <summary>
    /// Every column except Id is overwritten with the object's current values, so unset fields
    /// write "" or NULL over whatever the row held.
    /// </summary>
    public SqlCommand GetUpdateCommand()
    {
        Verifica();
        SqlCommand cmd = new SqlCommand();


            AddParameters(cmd);



        cmd.CommandText = "UPDATE HH_Parametri_GetDoc SET NomeTabDDTEmessi = @NomeTabDDTEmessi," + 
              "CampoCodClienteDDTEm = @CampoCodClienteDDTEm," + 
              "CampoDataDDTEm = @CampoDataDDTEm," + 
              "CampoAnnoDDTEm = @CampoAnnoDDTEm," + 
              "CampoSerieDDTEm = @CampoSerieDDTEm," + 
              "CampoNumeroDDTEm = @CampoNumeroDDTEm," + 
              "CartellaBaseLavoro = @CartellaBaseLavoro," + 
              "CodiceCategoria = @CodiceCategoria," + 
              "GiorniEstrazioneDocumenti = @GiorniEstrazioneDocumenti," + 
              "CampoNonNulloDDTEm = @CampoNonNulloDDTEm" +
              " WHERE Id = @Id";

        return cmd;
    }

    public int Update()
    {    
        return TnetSql.ExecuteNonQuery(GetUpdateCommand());
    }

    public SqlCommand GetDeleteCommand() 
    {
        SqlCommand cmd = new SqlCommand();

        SqlParameter prmId;
        if (!_Id.HasValue)
        {
            prmId = new SqlParameter("@Id", DBNull.Value);
        }
        else
        {
            prmId = new SqlParameter("@Id", _Id);
        }
        prmId.SqlDbType = System.Data.SqlDbType.Int;
        cmd.Parameters.Add(prmId);

        cmd.CommandText = "DELETE HH_Parametri_GetDoc WHERE Id = @Id";

        return cmd;
    }

    public int Delete() 
    {    
        return TnetSql.ExecuteNonQuery(GetDeleteCommand());
    }

    /// <summary>
    /// Discards the identity that Insert returns. After an insert-path Save, IsNew is still true,
    /// so saving the same object again inserts another row.
    /// </summary>
    public void Save()
    {
        // Inserimento o aggiornamento dell'oggetto corrente.
        if (IsNew == true)
        {
            Insert();
        }
        else 
        {
        Update();
        }
    }

    /// <summary>
    /// Returns the same command that Save would run, but without executing it and without a
    /// connection. The caller must attach a connection, and a transaction if one is wanted, before
    /// executing it.
    /// </summary>
    public SqlCommand GetSaveCommand() 
    { 
        if (IsNew == true) 
        {        
            return GetInsertCommand();
        }
        else 
        {        
            return GetUpdateCommand();
        } 
    } 
    #endregion
    
    #region "Validazione"

    /// <summary>
    /// Only the eight string fields are checked, each against 255 characters, the same limit
    /// GetLength reports. Null and empty pass; a 256-character value throws with the field name in
    /// the message.
    /// </summary>
    private void Verifica()
    {
        if (!string.IsNullOrEmpty(_NomeTabDDTEmessi) && _NomeTabDDTEmessi.Length > 255) 
        {
            throw new Exception("Campo NomeTabDDTEmessi: la lunghezza eccede i 255 caratteri consentiti");
        }
        if (!string.IsNullOrEmpty(_CampoCodClienteDDTEm) && _CampoCodClienteDDTEm.Length > 255) 
        {
            throw new Exception("Campo CampoCodClienteDDTEm: la lunghezza eccede i 255 caratteri consentiti");
        }
        if (!string.IsNullOrEmpty(_CampoDataDDTEm) && _CampoDataDDTEm.Length > 255) 
        {
            throw new Exception("Campo CampoDataDDTEm: la lunghezza eccede i 255 caratteri consentiti");
        }
        if (!string.IsNullOrEmpty(_CampoAnnoDDTEm) && _CampoAnnoDDTEm.Length > 255) 
        {
            throw new Exception("Campo CampoAnnoDDTEm: la lunghezza eccede i 255 caratteri consentiti");
        }
        if (!string.IsNullOrEmpty(_CampoSerieDDTEm) && _CampoSerieDDTEm.Length > 255) 
        {
            throw new Exception("Campo CampoSerieDDTEm: la lunghezza eccede i 255 caratteri consentiti");
        }
        if (!string.IsNullOrEmpty(_CampoNumeroDDTEm) && _CampoNumeroDDTEm.Length > 255) 
        {
            throw new Exception("Campo CampoNumeroDDTEm: la lunghezza eccede i 255 caratteri consentiti");
        }
        if (!string.IsNullOrEmpty(_CartellaBaseLavoro) && _CartellaBaseLavoro.Length > 255) 
        {
            throw new Exception("Campo CartellaBaseLavoro: la lunghezza eccede i 255 caratteri consentiti");
        }
        if (!string.IsNullOrEmpty(_CampoNonNulloDDTEm) && _CampoNonNulloDDTEm.Length > 255) 
        {
            throw new Exception("Campo CampoNonNulloDDTEm: la lunghezza eccede i 255 caratteri consentiti");
        }
    }
    #endregion

    #region "GetLength"

    /// <summary>
    /// The comparison is exact and case-sensitive. Each of the eight string column names gives 255;
    /// Id, the two integer columns and any other text give -1.
    /// </summary>
    public static Int32 GetLength(string campo)
    {
        if (campo == "NomeTabDDTEmessi")
        {
            return 255;
        }		
        if (campo == "CampoCodClienteDDTEm")
        {
            return 255;
        }		
        if (campo == "CampoDataDDTEm")
        {
            return 255;
        }		
        if (campo == "CampoAnnoDDTEm")
        {
            return 255;
        }		
        if (campo == "CampoSerieDDTEm")
        {
            return 255;
        }		
        if (campo == "CampoNumeroDDTEm")
        {
            return 255;
        }		
        if (campo == "CartellaBaseLavoro")
        {
            return 255;
        }		
        if (campo == "CampoNonNulloDDTEm")
        {
            return 255;
        }		

        return -1;
    }
    #endregion

    #region "Structures"

    /// <summary>
    /// Holds the column names as constants, and the whitelist above is built from them.
    /// </summary>
    public struct Columns
    {
        public const string Id = "Id";
        public const string NomeTabDDTEmessi = "NomeTabDDTEmessi";
        public const string CampoCodClienteDDTEm = "CampoCodClienteDDTEm";
        public const string CampoDataDDTEm = "CampoDataDDTEm";
        public const string CampoAnnoDDTEm = "CampoAnnoDDTEm";
        public const string CampoSerieDDTEm = "CampoSerieDDTEm";
        public const string CampoNumeroDDTEm = "CampoNumeroDDTEm";
        public const string CartellaBaseLavoro = "CartellaBaseLavoro";
        public const string CodiceCategoria = "CodiceCategoria";
        public const string GiorniEstrazioneDocumenti = "GiorniEstrazioneDocumenti";
        public const string CampoNonNulloDDTEm = "CampoNonNulloDDTEm";
    }
    #endregion

}

#endregion

#region "HH_Parametri_GetDoc_Collection"

[Serializable()]
public class HH_Parametri_GetDoc_Collection : List<HH_Parametri_GetDoc>
{

    #region "Private properties"

    /// <summary>
    /// Stays at its default of 0 unless GetByDataReader reads a totaleRigheQuery value from the
    /// first row.
    /// </summary>
    private int _totaleRighePerPaginazione;
    #endregion
    #region "Public properties"

    public int TotaleRighePerPaginazione
    {
        get {return _totaleRighePerPaginazione;}
        set {_totaleRighePerPaginazione = value;}
    }
    #endregion
}
#endregion
#region "HH_Parametri_GetDoc_Query"

public class HH_Parametri_GetDoc_Query: EntityQuery
{

    #region Constructors

    /// <summary>
    /// The outer SELECT aliases the inner one with the table's own name, so column references
    /// qualified by HH_Parametri_GetDoc stay valid against the wrapped query.
    /// </summary>
    public HH_Parametri_GetDoc_Query(): base()
    {
        this.select = "SELECT * FROM (SELECT * FROM HH_Parametri_GetDoc) AS HH_Parametri_GetDoc";
        this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM HH_Parametri_GetDoc) AS HH_Parametri_GetDoc";

        // Pairs each column name with its SqlDbType and hands the map to the base class through
        // ColumnCollectionSqldbtype. A new column needs an entry here as well as in AddParameters
        // and GetByReaderRow.
        EntityQuery_ColumnSqlDbType colonne = new EntityQuery_ColumnSqlDbType();
        colonne.Add("Id" , SqlDbType.Int);
        colonne.Add("NomeTabDDTEmessi" , SqlDbType.NVarChar);
        colonne.Add("CampoCodClienteDDTEm" , SqlDbType.NVarChar);
        colonne.Add("CampoDataDDTEm" , SqlDbType.NVarChar);
        colonne.Add("CampoAnnoDDTEm" , SqlDbType.NVarChar);
        colonne.Add("CampoSerieDDTEm" , SqlDbType.NVarChar);
        colonne.Add("CampoNumeroDDTEm" , SqlDbType.NVarChar);
        colonne.Add("CartellaBaseLavoro" , SqlDbType.NVarChar);
        colonne.Add("CodiceCategoria" , SqlDbType.Int);
        colonne.Add("GiorniEstrazioneDocumenti" , SqlDbType.Int);
        colonne.Add("CampoNonNulloDDTEm" , SqlDbType.NVarChar);
        this.ColumnCollectionSqldbtype = colonne;
    }
    #endregion

    #region "Get"

    public HH_Parametri_GetDoc_Collection GetCollection() 
    {
        return HH_Parametri_GetDoc.GetByDataReader(GetSqlCommand());
    }

    /// <summary>
    /// Rows still go through GetByDataReader, so the collection's TotaleRighePerPaginazione is
    /// filled only if the paged command's first row carries an int totaleRigheQuery column.
    /// </summary>
    public HH_Parametri_GetDoc_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
    {
        return HH_Parametri_GetDoc.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
    }
    #endregion

}

#endregion
public class WF_Attivita_Validation
{

}
}
