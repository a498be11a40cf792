/*
 * Defines typed dictionaries and two collections that key SQL commands and parameters by insertion
 * order. Each collection keeps a private counter that starts at -1 and rises before every add, so
 * keys run 0, 1, 2 in call order. Parameter names get an @ prefix when it is missing. A command
 * can also be built from a stored procedure name through TnetSql, or copied in bulk from another
 * collection.
 */
using System;
using System.Collections.Generic;

public class dicGuidDecimal : Dictionary<Guid, decimal>
{
}

public class dicGuidString : Dictionary<Guid, string>
{
}

public class dicGuidGuid : Dictionary<Guid, Guid>
{
}

public class TnetDicCommand : Dictionary<int, System.Data.SqlClient.SqlCommand>
{
}

public class TnetSqlCommandCollection : TnetDicCommand
{
	/// <summary>
	/// Holds the last key used, and -1 means the collection is empty. Entries added straight
	/// through Dictionary.Add do not move this counter, and a later AddCommand that reuses their
	/// key throws ArgumentException.
	/// </summary>
	private int index = -1;

	public void AddCommand(string sql)
	{
		System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(sql);
		AddCommand(cmd);
	}
	public void AddCommand(System.Data.SqlClient.SqlCommand cmd)
	{
		index += 1;
		this.Add(index, cmd);
	}
	public void AddCommand(string StoredProcedureName, TnetSqlParameterCollection StoredProcedureParameterColl)
	{
		System.Data.SqlClient.SqlCommand cmd = TnetSql.GetStoredProcedureSqlCommand(StoredProcedureName, StoredProcedureParameterColl);
		AddCommand(cmd);
	}
	public void AddCommandColl(TnetSqlCommandCollection coll)
	{
		// Reads coll by keys 0 to Count-1, so it expects contiguous keys from 0. The same command
		// instances get new keys that continue this collection's sequence, which keeps their
		// order.
		for (int i = 0; i < coll.Count; i++)
		{
			AddCommand(coll[i]);
		}
	}
}

public class TnetDicParameter : Dictionary<int, System.Data.SqlClient.SqlParameter>
{
}

public class TnetSqlParameterCollection : TnetDicParameter
{
	private int index = -1;

	public void AddParameter(string name, System.Data.SqlDbType type, object value)
	{
		System.Data.SqlClient.SqlParameter par = new System.Data.SqlClient.SqlParameter(name, type);
		par.Value = value;
		AddParameter(par);
	}
	public void AddParameter(System.Data.SqlClient.SqlParameter par)
	{
		index += 1;
		// The name is normalised before storing: "Id" becomes "@Id", and "@Id" stays as it is.
		par.ParameterName = cName(par.ParameterName);
		this.Add(index, par);
	}
	private string cName(string name)
	{
		if ((name.Substring(0, 1) == "@"))
			return name;
		return "@" + name;
	}
}
