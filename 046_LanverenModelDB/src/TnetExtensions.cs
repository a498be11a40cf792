/*
 * Static extension helpers for the data layer and its pages. They cover display strings (dates,
 * amounts, S/N and Si/No flags, line breaks, JavaScript and mailto escaping), SQL literal text and
 * typed parameters, reflection-based property copy and comparison, DataTable listing, pivoting and
 * description, and a deep copy through XML serialization. No state is shared. Calls between
 * members are few: ToDataSql and ToListaStringheSql build on ToStringSql, GetPivot on
 * GetDistinctTablecolumnValue, and TnetGenericCopy on TnetByteArray.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Net.Mail;
using System.Reflection;
using System.Text.RegularExpressions;

namespace Lanveren.Model.DB
{
    public static class TnetExtensions
    {
        // HtmlToPlainText() - Convert HTML to Plain Text
        public static string HtmlToPlainText(this string html)
        {
            // Null or empty input returns null, not an empty string.
            if (string.IsNullOrEmpty(html))
                return null;

            // Besides white space, \W matches punctuation, so text made only of non-word
            // characters between two tags, such as the dashes in "<i>--</i>", is removed too.
            const string tagWhiteSpace = @"(>|$)(\W|\n|\r)+<";//matches one or more (white space or line breaks) between '>' and '<'
            const string stripFormatting = @"<[^>]*(>|$)";//match any character between '<' and '>', even when end tag is missing
            const string lineBreak = @"<(br|BR)\s{0,1}\/{0,1}>";//matches: <br>,<br/>,<br />,<BR>,<BR/>,<BR />
            // After HTML decoding, the regexes run in a fixed order: they collapse the gaps
            // between tags, turn br tags into newlines, then strip every other tag. The br step
            // must come before stripping, or those tags would vanish with the rest. Example:
            // "<p>a</p>\n<br/>b" becomes "<p>a</p><br/>b", then "<p>a</p>" + newline + "b", then
            // "a" + newline + "b".
            Regex lineBreakRegex = new Regex(lineBreak, RegexOptions.Multiline);
            Regex stripFormattingRegex = new Regex(stripFormatting, RegexOptions.Multiline);
            Regex tagWhiteSpaceRegex = new Regex(tagWhiteSpace, RegexOptions.Multiline);



            // Every spelling of the line break tag (including "<br>") is left for the line-break
            // regex below, which turns it into a newline.
            string text = html;

            //Decode html specific characters
            text = System.Net.WebUtility.HtmlDecode(text);
            //Remove tag whitespace/line breaks
            text = tagWhiteSpaceRegex.Replace(text, "><");
            //Replace <br /> with line breaks
            text = lineBreakRegex.Replace(text, Environment.NewLine);
            //Strip formatting
            text = stripFormattingRegex.Replace(text, string.Empty);

            return text;
        }

        /// <summary>
        /// Uses the current culture's short date and short time patterns, unlike the non-nullable
        /// overload below, which has a fixed pattern; null gives "".
        /// </summary>
        public static string ToDataOraStr(this DateTime? value)
        {
            if (value == null)
                return "";
            return Convert.ToDateTime(value).ToShortDateString() + " " + Convert.ToDateTime(value).ToShortTimeString();
        }

        /// <summary>
        /// Doubles each single quote for use inside a SQL string literal, e.g. l'ora becomes
        /// l''ora; no surrounding quotes are added, which is what ToStringSql does.
        /// </summary>
        public static string ToDoppiApici(this string value)
        {
            return value.Replace("'", "''");
        }

        /// <summary>
        /// Only single quotes are changed, each getting a backslash in front.
        /// </summary>
        public static string ToJs(this string valore)
        {
            return valore.Replace("'", "\\'");
        }

        /// <summary>
        /// #,##0.00 groups thousands and always shows two decimals, using the current culture's
        /// separators, e.g. 1234.5 gives 1,234.50 under comma grouping and point decimals.
        /// </summary>
        public static string toDecimal2ForInput(this decimal importo)
        {
            return string.Format("{0:#,##0.00}", importo);
        }

        /// <summary>
        /// The nullable overloads return "" for null; the 4 and 8 variants differ only in the fixed
        /// decimal count, e.g. 0.5 gives 0.5000.
        /// </summary>
        public static string toDecimal2ForInput(this decimal? importo)
        {
            if(importo == null)
                return "";
            return string.Format("{0:#,##0.00}", importo);
        }

        public static string toDecimal4ForInput(this decimal? importo)
        {
            if (importo == null)
                return "";
            return string.Format("{0:#,##0.0000}", importo);
        }

        public static string toDecimal2ForInput(this float? importo)
        {
            if (importo == null)
                return "";
            return string.Format("{0:#,##0.00}", importo);
        }

        public static string toDecimal4ForInput(this float? importo)
        {
            if (importo == null)
                return "";
            return string.Format("{0:#,##0.0000}", importo);
        }

        public static string toDecimal8ForInput(this float? importo)
        {
            if (importo == null)
                return "";
            return string.Format("{0:#,##0.00000000}", importo);
        }

        public static string ToSN(this bool value)
        {
            if (value)
                return "S";
            else
                return "N";
        }

        /// <summary>
        /// Three states: null gives "" rather than No.
        /// </summary>
        public static string ToSiNo(this bool? value)
        {
            if (value == true)
                return "Si";
            if (value == false)
                return "No";
            return "";
        }

        /// <summary>
        /// Only the exact string S gives Si; null, lowercase s or anything else gives No.
        /// </summary>
        public static string ToSiNo(this string value)
        {
            if (value == "S")
                return "Si";
            else
                return "No";
        }

        /// <summary>
        /// Reads back what ToSN(bool) writes: true only for exactly "S".
        /// </summary>
        public static Boolean ToSN(this string value)
        {
            if (value == "S")
                return true;
            else
                return false;
        }

        /// <summary>
        /// Replaces the year tokens with anno and anno ±1 or ±2, e.g. anno 50 turns
        /// "[AAAA-2]/[AAAA+1]" into "48/51"; no token contains another, so the order of replacement
        /// does not matter.
        /// </summary>
        public static string NormalizeAnno(this string testo, Int16 anno)
		{
            return testo.Replace("[AAAA]", anno.ToString()).Replace("[AAAA-1]", (anno - 1).ToString()).Replace("[AAAA-2]", (anno - 2).ToString()).Replace("[AAAA+1]", (anno + 1).ToString()).Replace("[AAAA+2]", (anno + 2).ToString());
		}
		
		/// <summary>
		/// Example: " Tot. Anno/Mese " gives "Tot__Anno_Mese".
		/// </summary>
		public static string NormalizeColonnaSql(this string testo)
		{
			return testo.Trim().Replace(" ","_").Replace("/","_").Replace(".","_");
		}


        public static string NormalizeRev(this string testo, Int16 rev)
		{
			return testo.Replace("[R]", rev.ToString());
		}

        /// <summary>
        /// CRLF is replaced first so that it yields one &lt;br /&gt; instead of two, and LFCR
        /// likewise before the single characters. Null or white-space-only input gives "", so a
        /// text made only of line breaks yields no &lt;br /&gt;.
        /// </summary>
        public static string NormalizeChar1013(this string testo)
        {
            if (!string.IsNullOrWhiteSpace(testo))
            {
                return testo.Replace("\r\n", "<br />").Replace("\n\r", "<br />").Replace("\n", "<br />").Replace("\r", "<br />");
            }
            else
                return "";
        }

        /// <summary>
        /// Da chiamare a partire da exception ex. E' stato creato per fornire i dettagli di un server exception in modo leggibile su video
        /// </summary>
        /// <param name="ex"></param>
        /// <returns>Esempio: return "[Messaggio] " + ex.Message + "<br/>[Source]" + ex.Source + "<br/>[StackTrace]" + ex.StackTrace;</returns>
        public static string DescrCompletaHtml(this Exception ex)
        {
            return "[Messaggio] " + ex.Message + "<br/>[Source]" + ex.Source + "<br/>[StackTrace]" + ex.StackTrace;
        }

        /// <summary>
        /// Creates T through its public parameterless constructor. Each writable property of T
        /// named in col receives the same-named property of myobj, and a correggi entry is set
        /// afterwards, so it overrides that value. Example: col {A,B} and correggi {B:5} give A
        /// copied and B = 5. Values are set without conversion, so SetValue throws when the two
        /// property types differ.
        /// </summary>
        public static T Cast<T>(this object myobj, List<string> col, Dictionary<string, object> correggi = null)
        {
            Type fromType = myobj.GetType();
            Type toType = typeof(T);

            object objTo = Activator.CreateInstance(toType, false);

            var membersfrom = (from members in fromType.GetMembers().ToList()
                               where members.MemberType == System.Reflection.MemberTypes.Property
                               select members);

            var membersTo = (from members in toType.GetMembers().ToList()
                             where members.MemberType == System.Reflection.MemberTypes.Property
                             select members);

            var q = membersTo.Where(memberInfo => membersTo.Select(c => c.Name)
               .ToList().Contains(memberInfo.Name)).ToList();

            var membri = membersfrom.Where(memberInfo => membersfrom.Select(c => c.Name)
               .ToList().Contains(memberInfo.Name)).ToList();

            foreach (MemberInfo infoD in q)
            {
                PropertyInfo infoProTo = typeof(T).GetProperty(infoD.Name);
                if (infoProTo.CanWrite && col.Contains(infoProTo.Name))
                {
                    // A property that myobj lacks keeps T's default unless correggi supplies it.
                    if (membri.Find(f => f.Name == infoD.Name) != null)
                    {
                        object value = myobj.GetType().GetProperty(infoD.Name).GetValue(myobj, null);
                        infoProTo.SetValue(objTo, value, null);
                    }

                    if (correggi != null && correggi.Keys.Contains(infoD.Name))
                        infoProTo.SetValue(objTo, correggi[infoD.Name], null);
                }
            }

            return (T)objTo;
        }

        public static bool IsEqualTo<T>(this object myobj, object objtest, List<string> col)
        {
            if (objtest == null)
                return false;

            return IsEqualTo<T>(myobj, objtest, col, new List<string>());
        }

        /// <summary>
        /// Both objects must have the same runtime type, or an exception is thrown. Only properties
        /// writable on T, named in col and absent from colToIgnore are compared, and the first
        /// difference returns false. Two nulls count as equal, a single null as different.
        /// </summary>
        public static bool IsEqualTo<T>(this object myobj, object objtest, List<string> col, List<string> colToIgnore)
        {
            if (objtest == null)
                return false;

            if (myobj.GetType() != objtest.GetType())
                throw new Exception("kvòd");

            Type fromType = myobj.GetType();

            var membersfrom = (from members in fromType.GetMembers().ToList()
                               where members.MemberType == System.Reflection.MemberTypes.Property
                               select members);

            var membri = membersfrom.Where(memberInfo => membersfrom.Select(c => c.Name)
               .ToList().Contains(memberInfo.Name)).ToList();

            foreach (MemberInfo infoD in membri)
            {
                PropertyInfo infoProTo = typeof(T).GetProperty(infoD.Name);
                if (infoProTo.CanWrite && !colToIgnore.Contains(infoProTo.Name) && col.Contains(infoProTo.Name))
                {
                    if (membri.Find(f => f.Name == infoD.Name) != null)
                    {
                        object value1 = myobj.GetType().GetProperty(infoD.Name).GetValue(myobj, null);
                        object value2 = objtest.GetType().GetProperty(infoD.Name).GetValue(objtest, null);

                        if (value1 != null || value2 != null)
                        {
                            if (value1 == null || value2 == null)
                                return false;

                            // Only obtains typeof(DateTime). DateTimes are compared through
                            // ToString, whose default pattern has no fractional seconds, so times
                            // differing only in milliseconds count as equal; other values use
                            // Equals.
                            Object raw = DateTime.Now;
                            Type type = raw.GetType();
                            if (type == value1.GetType())
                            {
                                if (value1.ToString() != value2.ToString())
                                    return false;
                                else
                                    continue;
                            }

                            if (!value1.Equals(value2))
                                return false;
                        }
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// Example: l'ora gives 'l''ora'.
        /// </summary>
        public static string ToStringSql(this string value)
        {
            // Wraps in single quotes, doubling inner quotes; null and empty both give ''.
            if (!string.IsNullOrEmpty(value))
                return "'" + value.Replace("'", "''") + "'";
            else
                return "''";
        }

        /// <summary>
        /// Joins the first column of every row, each followed by &lt;br&gt;, so the result ends
        /// with &lt;br&gt;; an empty table gives "".
        /// </summary>
        public static string ToHtmlList(this System.Data.DataTable datatable)
        {
            string testo = "";
            foreach (System.Data.DataRow dr in datatable.Rows)
            {
                testo = testo + dr[0].ToString() + "<br>";
            }
            return testo;
        }

        public static string ToHtmlList(this System.Data.DataTable datatable, string column_name)
        {
            string testo = "";
            // A missing column gives "" instead of throwing.
            if (!datatable.Columns.Contains(column_name))
                return "";
            foreach (System.Data.DataRow dr in datatable.Rows)
            {
                testo = testo + dr[column_name].ToString() + "<br>";
            }
            return testo;
        }

        /// <summary>
        /// Da usare solo per debug, restituisce la query sotto forma di testo, il massimo che si riesce a fare in questo ambito
        /// </summary>
        /// <param name="cmd"></param>
        /// <returns></returns>
        public static string ToText(this System.Data.SqlClient.SqlCommand cmd)
        {
            string qry = cmd.CommandText;
            if(cmd.Parameters != null && cmd.Parameters.Count>0)
            {
                foreach(System.Data.SqlClient.SqlParameter par in cmd.Parameters)
                {
                    // Each parameter name in the text is swapped for its value in single quotes; a
                    // DBNull value gives '' because its ToString is empty.
                    qry = qry.Replace(par.ParameterName, "\'" + par.Value.ToString() + "\'");
                }
            }
            return qry;
        }

        /// <summary>
        /// Minutes to hours:minutes, e.g. 135 gives 02:15; hours do not wrap at 24, so 1500 gives
        /// 25:00, and PadLeft only pads up to two digits.
        /// </summary>
        public static string ToHHHmm(this int value)
        {
            return (value / 60).ToString().PadLeft(2, '0') + ":" + (value % 60).ToString().PadLeft(2, '0');
        }

        /// <summary>
        /// In custom formats "/" and ":" stand for the current culture's date and time separators,
        /// not fixed characters.
        /// </summary>
        public static string ToDataOraStr(this DateTime value)
        {
            return value.ToString("dd/MM/yyyy HH:mm");
        }
        /// <summary>
        /// Same pattern with seconds added.
        /// </summary>
        public static string ToDataOraMinStr(this DateTime value)
        {
            return value.ToString("dd/MM/yyyy HH:mm:ss");
        }

        public static string ToDataOraMinStr(this DateTime? value)
        {
            if (value == null)
                return "";
            return Convert.ToDateTime(value).ToString("dd/MM/yyyy HH:mm:ss");
        }

        public static string ToDataStr(this DateTime? value)
        {

            if (value == null)
                return "";
            return Convert.ToDateTime(value).ToString("dd/MM/yyyy");
        }

        public static string ToDataStr(this DateTime value)
        {
            return Convert.ToDateTime(value).ToString("dd/MM/yyyy");
        }

        /// <summary>
        /// Hyphens here are literal, so the output does not depend on the culture's date separator;
        /// null gives "".
        /// </summary>
        public static string ToAMG(this DateTime? value)
        {
            if (value == null)
                return "";
            return Convert.ToDateTime(value).ToString("yyyy-MM-dd");
        }

        /// <summary>
        /// Null gives "" with no quotes, so SQL text built from the result must handle that case
        /// itself.
        /// </summary>
        public static string ToSqlConApici(this DateTime? value)
        {
            if (value == null)
                return "";
            return "'" + Convert.ToDateTime(value).ToString("yyyy-MM-dd") + "'";
        }


        /// <summary>
        /// Matching is case-sensitive: only these four lowercase br spellings become carriage
        /// returns, while &lt;BR&gt; stays.
        /// </summary>
        public static string ToStringJs(this string value)
        {
            if (!string.IsNullOrEmpty(value))
                return value.Replace("<br>", "\r")
            .          Replace("<br >", "\r")
            .          Replace("<br />", "\r")
            .         Replace("<br/>", "\r");
            else
                return "";
        }

        /// <summary>
        /// Null gives ""; each CR becomes %0D%0A, while LF characters are left as they are.
        /// </summary>
        public static string ForMailTo(this string value)
        {
            return (value ?? "").Replace("\"", "%22").Replace("\r", "%0D%0A");
        }

        /// <summary>
        /// yyyy-MM-dd wrapped in single quotes by ToStringSql.
        /// </summary>
        public static string ToDataSql(this DateTime value)
        {
            return Convert.ToDateTime(value).ToString("yyyy-MM-dd").ToStringSql();
        }

        /// <summary>
        /// Finds the first occurrence of actual_value that has a successor, and returns that
        /// successor if abiscorrimento contains it. Otherwise, including not found or found only at
        /// the end, it returns abiscorrimento[0], which throws on an empty list. Example: value
        /// [A,B,C], abiscorrimento [A,C]: B gives C, C gives A.
        /// </summary>
        public static string GetNextValue(this List<string> value, string actual_value, List<string> abiscorrimento)
        {
            for (int i = 0; i < value.Count; i++)
            {
                if (value[i] == actual_value)
                {
                    if (value.Count >= (i + 2))
                    {
                        if (abiscorrimento.Contains(value[i + 1]))
                            return value[i + 1];
                        else
                            return abiscorrimento[0];
                    }
                }
            }
            return abiscorrimento[0];
        }

        /// <summary>
        /// Null items are skipped. The comma is added only once tmp is non-empty, so leading empty
        /// strings leave no trace: ["", "a"] gives "a", ["a","","b"] gives "a,,b".
        /// </summary>
        public static string ToListaVirgola(this List<string> value)
        {
            string tmp = string.Empty;
            if (value != null && value.Count > 0)
            {
                value.FindAll(i => i != null).ForEach(delegate(string l)
                {
                    tmp += ((string.IsNullOrEmpty(tmp)) ? string.Empty : ",") + l.ToString();
                });
            }
            return tmp;
        }


        /// <summary>
        /// Each item is quoted by ToStringSql, so null becomes '' and every item after the first
        /// gets a separator: ["a","b'c"] with "," gives 'a','b''c'.
        /// </summary>
        public static string ToListaStringheSql(this List<string> value, string separatore)
        {
            string tmp = string.Empty;
            if (value != null && value.Count > 0)
            {
                value.ForEach(delegate(string l)
                {
                    tmp += ((string.IsNullOrEmpty(tmp)) ? string.Empty : separatore) + l.ToStringSql();
                });
            }
            return tmp;
        }

        /// <summary>
        /// Keeps the colonne columns with their types and adds one decimal column per distinct
        /// colPivot value, sorted as strings, so "10" comes before "9". Each output row sums valore
        /// over a run of input rows.
        /// </summary>
        public static System.Data.DataTable GetPivot(this System.Data.DataTable dati,
      List<string> colonne, string colPivot, string valore
      )
        {
            System.Data.DataTable newDati = new System.Data.DataTable();
            System.Data.DataRow drActual;

            foreach (string colDimensione in colonne)
                newDati.Columns.Add(new System.Data.DataColumn(colDimensione, dati.Columns[colDimensione].DataType));

            List<string> nuoveColonne = GetDistinctTablecolumnValue(dati, colPivot);
            foreach (string distVal in nuoveColonne.OrderBy(o => o))
            {
                newDati.Columns.Add(new System.Data.DataColumn(distVal, typeof(decimal)));
            }

            drActual = null;
            foreach (System.Data.DataRow drRead in dati.Rows)
            {
                // A new output row starts whenever any dimension value, compared as a string,
                // differs from the previous row, so input must be sorted by the dimensions. C
                // values 1,1,2,1 in that order give three rows, two of them with C=1.
                if (drActual != null)
                {
                    foreach (string colDimensione in colonne)
                        if (drActual != null && drActual[colDimensione].ToString() != drRead[colDimensione].ToString())
                            drActual = null;
                }

                if (drActual == null)
                {
                    drActual = newDati.NewRow();
                    foreach (string colDimensione in colonne)
                        drActual[colDimensione] = drRead[colDimensione];
                    newDati.Rows.Add(drActual);
                }
                // Adds the row's valore, converted by TnetConvert.ToDecimalOrZero, to the cell
                // named after the raw pivot value, converted the same way.
                drActual[drRead[colPivot].ToString()] = TnetConvert.ToDecimalOrZero(drActual[drRead[colPivot].ToString()]) + TnetConvert.ToDecimalOrZero(drRead[valore]);

            }

            // Tolgo eventuale spazio dal nome delle colonne create durante il pivot
            foreach (System.Data.DataColumn dc in newDati.Columns)
                dc.ColumnName = dc.ColumnName.Trim().Replace(" ", "_").Replace(".", "_");

            // Column names are cleaned only after filling, because the loop above addresses cells
            // by the raw pivot values.
            return newDati;
        }

        /// <summary>
        /// String forms in first-seen order; DBNull yields "".
        /// </summary>
        public static List<string> GetDistinctTablecolumnValue(System.Data.DataTable dati, string colPivot)
        {
            string valore;
            List<string> ret = new List<string>();
            foreach (System.Data.DataRow drRead in dati.Rows)
            {
                valore = drRead[colPivot].ToString();
                if (!ret.Contains(valore))
                    ret.Add(valore);
            }
            return ret;
        }

        /// <summary>
        /// Comma-joins the column's string values over all rows; as in ToListaVirgola, leading
        /// empty values add no comma.
        /// </summary>
        public static string ColumnValue(this System.Data.DataTable dati, string colPivot)
        {
            string valore = "";

            foreach (System.Data.DataRow drRead in dati.Rows)
            {
                valore = valore + (valore == "" ? "" : ",") + drRead[colPivot].ToString();

            }
            return valore;
        }

        /// <summary>
        /// Deep copy through an XmlSerializer round trip (ObjectToString then StringToObject). Only
        /// what XmlSerializer writes survives, and the type needs a public parameterless
        /// constructor. The caller casts the result.
        /// </summary>
        public static object TnetGenericCopy(this object obj)
        {
            return TnetByteArray.StringToObject(obj.GetType(),
              TnetByteArray.ObjectToString(obj.GetType(), obj));
        }

        /// <summary>
        /// Returns a new array with testo appended and leaves the given array unchanged, so callers
        /// must use the return value; null gives a one-element array.
        /// </summary>
        public static string[] Aggiungi_testo(this string[] lista, string testo)
        {
            if (lista == null)
                lista = new System.Collections.Generic.List<string>() { testo }.ToArray();
            else
                lista = new System.Collections.Generic.List<string>(lista) { testo }.ToArray();
            return lista;
        }
        /// <summary>
        /// Comma-joins each address's ToString form; a null entry adds an empty item.
        /// </summary>
        public static string ToCommaSeparetedString(this MailAddressCollection value)
        {
            string s = "";
            foreach (MailAddress ma in value)
                s = s + (s == "" ? "" : ",") + ma?.ToString();
            return s;
        }

        /// <summary>
        /// Aggiunge coppia parametro - valore ad un comando sql
        /// </summary>
        /// <param name="name">Nome del parametro con la @</param>
        /// <param name="value">Valore del parametro</param>
        /// <param name="type">Tipo del parametro</param>        
        public static void TnetAddParameter(this System.Data.SqlClient.SqlCommand cmd, string name, object value, System.Data.SqlDbType type)
        {
            System.Data.SqlClient.SqlParameter par;
            // A parameter whose Value is null is treated by SqlClient as not supplied, so null
            // becomes DBNull.Value, and the SqlDbType is then set so the parameter stays typed.
            if (value == null)
            {
                par = new System.Data.SqlClient.SqlParameter(name, DBNull.Value);
            }
            else
            {
                par = new System.Data.SqlClient.SqlParameter(name, value);
            }
            par.SqlDbType = type;
            cmd.Parameters.Add(par);
        }

        /// <summary>
        /// Swaps commas for the invariant decimal point, e.g. "1,5" gives "1.5"; null or empty is
        /// returned as is.
        /// </summary>
        public static string ConvertDecimalSeparator(this string value)
        {
            if (string.IsNullOrEmpty(value))
                return value;
            else
                return value.Replace(",", System.Globalization.CultureInfo.InvariantCulture.NumberFormat.NumberDecimalSeparator);
        }

        /// <summary>
        /// Trims first, so an empty or all-blank string throws at value[0].
        /// </summary>
        public static string ToUpperFirstChar(this string value)
        {
            value = value.Trim();
            return (char.ToUpperInvariant(value[0])).ToString() + value.Substring(1);
        }

        /// <summary>
        /// Parts are not zero-padded, e.g. 9:05:03 gives ..._9_5_3.
        /// </summary>
        public static string ToFileName(this DateTime value)
        {
            return string.Format("{0}_{1}_{2}_{3}_{4}_{5}", value.Year, value.Month, value.Day, value.Hour, value.Minute, value.Second);
        }

        /// <summary>
        /// Emits one C# auto-property declaration per column, with Int32, Int16, DateTime as
        /// nullable types and both Decimal and Double as decimal?. Any other column type throws.
        /// Example: an Int32 column Qta gives "public  Int32? Qta { get; set; }".
        /// </summary>
        public static string ListProperties(this DataTable value)
        {
            string ret = "";
            foreach (System.Data.DataColumn dc in value.Columns)
            {
                ret = ret + "public ";
                if (dc.DataType.ToString().Contains("System.Int32"))
                    ret = ret + " Int32? ";
                else if (dc.DataType.ToString().Contains("System.Int16"))
                    ret = ret + " Int16? ";
                else if (dc.DataType.ToString().Contains("System.Decimal") || dc.DataType.ToString().Contains("System.Double"))
                    ret = ret + " decimal? ";
                else if (dc.DataType.ToString().Contains("System.DateTime"))
                    ret = ret + " DateTime? ";
                else if (dc.DataType.ToString().Contains("System.String"))
                    ret = ret + " string ";
                else
                    throw (new Exception("tipo " + dc.DataType.ToString() + " non previsto"));
                ret = ret + dc.ColumnName + " { get; set; }\r\n";
            }
            return ret;
        }
    }
}
