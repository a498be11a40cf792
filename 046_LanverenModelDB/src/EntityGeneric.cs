/*
 * Base class for entities holding a form title, plus a check for a named column in a data record
 * and a lookup of a message text in the current culture, falling back to the base text.
 */
using System;
using System.Collections.Generic;
using System.Data;

/// <summary>
/// Classe astratta da cui derivano le entity
/// </summary>
public class EntityGeneric
{
    private string _titoloForm;

    public string TitoloForm
    {
        get { return _titoloForm; }
        set { _titoloForm = value; }
    }

    /// <summary>
    /// GetOrdinal throws IndexOutOfRangeException for an absent column, which becomes false; other
    /// exceptions propagate.
    /// </summary>
    public static bool SqlDataReaderHasColumn(IDataRecord r, string columnName)
    {
        try
        {
            return r.GetOrdinal(columnName) >= 0;
        }
        catch (IndexOutOfRangeException)
        {
            return false;
        }
    }

    /// <summary>
    /// The language is matched on the culture name such as it-IT; ISNULL takes the translation when
    /// present, ids compare case-insensitively and quotes are doubled.
    /// </summary>
    public string GetMsg(string chiave)
    {
        return Convert.ToString(TnetSql.ExecuteScalar(
            string.Format(@"select ISNULL(ml.Testo, m.Testo) Testo
                    from FW_Messaggi m
                        left outer join FW_Lingue l on l.Sigla = '{0}'
                        left outer join FW_MessaggiLing ml on m.IdMessaggio = ml.IdMessaggio and l.CodLingua = ml.CodLingua
                where upper(m.IdMessaggio) = upper('{1}') ", System.Threading.Thread.CurrentThread.CurrentCulture.ToString(), chiave == null ? null : chiave.Replace("'", "''"))));
    }


}

/// <summary>
/// Collezione degli oggetti della classe business
/// </summary>
public class EntityGeneric_Collection : List<EntityGeneric>
{
}
