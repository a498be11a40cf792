/*
 * Static helpers that convert loosely typed object values into dates, integers, booleans, decimals
 * and Guids, and that format dates, money and booleans as text. Most parsers treat null or an
 * empty ToString() as absent and return null, zero, false, true or Guid.Empty, depending on the
 * method. Unparsable input is replaced by a plain Exception with a fixed Italian message, and the
 * original error is not attached. The date formatters do the opposite and return an empty string
 * on failure. Dates are parsed with it-IT, while integers, decimals and formatting use the current
 * culture.
 */
using System;

public class TnetConvert
{

	/// <summary>
	/// Restituisce NULL se il valore è nullo o vuoto, altrimenti il valore convertito; lancia eccezione se la conversione non riesce
	/// </summary>
	/// <param name="data"></param>
	/// <returns></returns>
	[System.Diagnostics.DebuggerStepThrough]
	public static DateTime? ToDatetimeOrNull(object data)
	{
		if ((data == null))
			return null;
		if ((string.IsNullOrEmpty(data.ToString())))
			return null;
		try
		{
			// it-IT is created with user overrides off, so numeric dates are always read day
			// first, then month, whatever the machine settings. The outer Convert.ToDateTime only
			// returns the DateTime already parsed.
			return Convert.ToDateTime(DateTime.Parse(System.Convert.ToString(data), new System.Globalization.CultureInfo("it-IT", false)));
		}
		catch (Exception ex)
		{
			// Any failure, whether a format or a range error, turns into the same generic message.
			throw new Exception("Verificare i campi Data / Ora");
		}
	}
	/// <summary>
	/// Lancia eccezione se la conversione non riesce
	/// </summary>
	/// <param name="data"></param>
	/// <returns></returns>
	[System.Diagnostics.DebuggerStepThrough]
	public static DateTime ToDatetime(object data)
	{
		// Unlike ToDatetimeOrNull, missing input is an error here, and it gets the same message as
		// a failed parse, so a caller cannot tell the two apart.
		if ((data == null))
			throw new Exception("Verificare i campi Data / Ora");
        if ((string.IsNullOrEmpty(data.ToString())))
            throw new Exception("Verificare i campi Data / Ora");
        try
		{
			return Convert.ToDateTime(DateTime.Parse(Convert.ToString(data), new System.Globalization.CultureInfo("it-IT", false)));
		}
		catch (Exception ex)
		{
			throw new Exception("Verificare i campi Data / Ora");
		}
	}
    [System.Diagnostics.DebuggerStepThrough]
    public static DateTime? ToDatetimeStringData(object data)
    {
        if ((data == null))
            return null;
        if ((string.IsNullOrEmpty(data.ToString())))
            return null;
        try
        {
            // Appending midnight lets a date-only string parse, and the time of the result is
            // 00:00.
            string dataora = Convert.ToString(data) + " 00:00";
            return Convert.ToDateTime(DateTime.Parse(dataora, new System.Globalization.CultureInfo("it-IT", false)));
        }
        catch (Exception ex)
        {
            throw new Exception("Verificare i campi Data / Ora");
        }
    }

    [System.Diagnostics.DebuggerStepThrough]
    public static DateTime? ToDatetimeStringOra(object ora)
    {
        if ((ora == null))
            return null;
        if ((string.IsNullOrEmpty(Convert.ToString(ora))))
            return null;
        try
        {
            // Prefixing a fixed day lets a time-only string such as "14:30" parse, so only the
            // time of day of the result is meaningful.
            string dataora = "01/01/1900 " + ora.ToString();
            return Convert.ToDateTime(DateTime.Parse(dataora, new System.Globalization.CultureInfo("it-IT", false)));
        }
        catch (Exception ex)
        {
            throw new Exception("Verificare i campi Data / Ora");
        }
    }

    [System.Diagnostics.DebuggerStepThrough]
    public static string ToDataOraString(object data)
	{
		// Null returns an empty string directly. An empty string reaches Convert.ToDateTime,
		// throws, and also ends as an empty string through the catch.
		if (data == null)
			return "";
		try
		{
            // Convert.ToDateTime passes a DateTime through and parses a string with the current
            // culture, not it-IT. The output joins the culture's short date and short time with
            // one space.
            var dateTime = System.Convert.ToDateTime(data);
            return dateTime.ToShortDateString() + " " + dateTime.ToShortTimeString();
		}
		catch (Exception ex)
		{
			return "";
		}
	}

	[System.Diagnostics.DebuggerStepThrough]
	public static string ToDataString(object data)
	{
		if (data == null)
			return "";
		try
		{
			// Any value that cannot be converted yields an empty string instead of an exception.
			return Convert.ToDateTime(data).ToShortDateString();
		}
		catch (Exception ex)
		{
			return "";
		}
	}

	[System.Diagnostics.DebuggerStepThrough]
	public static string ToOraString(object data)
	{
		if (data == null)
			return "";
		try
		{
            // Only the time of day is shown, in the current culture's short time pattern.
            return System.Convert.ToDateTime(data).ToShortTimeString();
		}
		catch (Exception ex)
		{
			return "";
		}
	}


	/// <summary>
	/// restituisce 0 se il valore è nullo o vuoto; lancia eccezione se la conversione non riesce
	/// </summary>
	/// <param name="valore"></param>
	/// <returns></returns>
	[System.Diagnostics.DebuggerStepThrough]
	public static int ToInt32OrZero(object valore)
	{
		if ((valore == null))
			return 0;
		if ((string.IsNullOrEmpty(valore.ToString())))
			return 0;
		try
		{
			// The text is parsed as an integer in the current culture. A sign and surrounding
			// whitespace are allowed, but decimals and group separators make it fail. Values
			// outside the Int32 range also fail, and every failure gets the message below.
			return Convert.ToInt32(valore.ToString());
		}
		catch (Exception ex)
		{
			throw new Exception("Valore Numerico Intero non valido");
		}
	}
	[System.Diagnostics.DebuggerStepThrough]
	public static int? ToInt32OrNull(object valore)
	{
		if ((valore == null))
			return null;
		if ((string.IsNullOrEmpty(valore.ToString())))
			return null;
		try
		{
            // Same parsing as ToInt32OrZero, but missing input gives null instead of 0.
            return Convert.ToInt32(valore.ToString());
		}
		catch (Exception ex)
		{
			throw new Exception("Valore Numerico Intero non valido");
		}
	}

	/// <summary>
	/// restituisce 0 se il valore è nullo o vuoto; lancia eccezione se la conversione non riesce
	/// </summary>
	/// <param name="valore"></param>
	/// <returns></returns>
	[System.Diagnostics.DebuggerStepThrough]
	public static Int16 ToInt16OrZero(object valore)
	{
		if ((valore == null))
			return Convert.ToInt16(0);
		if ((string.IsNullOrEmpty(valore.ToString())))
			return Convert.ToInt16(0);
		try
		{
			// The Int16 range is -32768 to 32767, so "40000" overflows and ends in the message
			// below.
			return Convert.ToInt16(valore.ToString());
		}
		catch (Exception ex)
		{
			throw new Exception("Valore Numerico Intero non valido");
		}
	}
	[System.Diagnostics.DebuggerStepThrough]
	public static Int16? ToInt16OrNull(object valore)
	{
		if ((valore == null))
			return null;
		if ((string.IsNullOrEmpty(valore.ToString())))
			return null;
		try
		{
            return Convert.ToInt16(valore.ToString());
		}
		catch (Exception ex)
		{
			throw new Exception("Valore Numerico Intero non valido");
		}
	}

	[System.Diagnostics.DebuggerStepThrough]
	public static Boolean ToBooleanOrFalse(object valore)
	{
		if (valore == null)
			return false;
		if (string.IsNullOrEmpty(valore.ToString()))
			return false;
		try
		{
			// Conversion works on the object itself. A bool passes through, and a number is true
			// when it is nonzero. A string must be "True" or "False", in any case, so text like
			// "1", "0" or "Si" throws.
			return Convert.ToBoolean(valore);
		}
		catch (Exception ex)
		{
			throw new Exception("Valore Booleano non valido");
		}
	}

	[System.Diagnostics.DebuggerStepThrough]
	public static Boolean ToBooleanOrTrue(object valore)
	{
		// Same rules as ToBooleanOrFalse, except that missing input counts as true.
		if (valore == null)
			return true;
		if (string.IsNullOrEmpty(valore.ToString()))
			return true;
		try
		{
			return Convert.ToBoolean(valore);
		}
		catch (Exception ex)
		{
			throw new Exception("Valore Booleano non valido");
		}
	}
	[System.Diagnostics.DebuggerStepThrough]
	public static bool? ToBooleanOrNull(object valore)
	{
		if ((valore == null))
			return null;
		if ((string.IsNullOrEmpty(valore.ToString())))
			return null;
		try
		{
            // Null or empty input gives null, and anything else follows the ToBooleanOrFalse
            // rules.
            return Convert.ToBoolean(valore);
		}
		catch (Exception ex)
		{
			throw new Exception("Valore Booleano non valido");
		}
	}


	[System.Diagnostics.DebuggerStepThrough]
	public static decimal? ToDecimalOrNull(object valore)
	{
		if ((valore == null))
			return null;
		if ((string.IsNullOrEmpty(valore.ToString())))
			return null;

		// occorre modificare , con . secondo la formattazione italiana?
		string vl = valore.ToString();

		// With no comma and exactly one dot the dot is treated as decimal separator: "12.50"
		// becomes "12,50" under a comma-decimal culture. "1.234.567" keeps its dots.
		if ((vl.Split(',').Length == 1 && vl.Split('.').Length == 2))
			vl = vl.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator);

		// Text holding both separators, such as "1.234,56", reaches the parser untouched, so
		// whether it is accepted, and how, depends only on the current culture.
		try
		{
			// Convert.ToDecimal uses the current culture, so the dot is replaced with that
			// culture's decimal separator.
			return Convert.ToDecimal(vl);
		}
		catch (Exception ex)
		{
			// Every parse failure, including overflow past the decimal range, ends in this fixed
			// message.
			throw new Exception("Valore Decimale non valido");
		}
	}

	[System.Diagnostics.DebuggerStepThrough]
	public static decimal ToDecimalOrZero(object valore)
	{
		if ((valore == null))
			return 0;
		if ((string.IsNullOrEmpty(valore.ToString())))
			return 0;

		// caso di valore numerico espresso in notazione esponenziale
		string vl2 = valore.ToString();
		// Splitting gives two parts only when the text has exactly one uppercase E. Such input
		// skips the separator rewrite and is converted from the original object outside the try,
		// so an error here does not get the fixed message. A lowercase e does not take this
		// branch.
		if ((vl2.Split('E').Length == 2))
			return Convert.ToDecimal(valore);

		// occorre modificare , con . secondo la formattazione italiana?
		string vl = valore.ToString();

		// Same rule as ToDecimalOrNull: with one dot and no comma, the dot is read as the decimal
		// point.
		if ((vl.Split(',').Length == 1 && vl.Split('.').Length == 2))
			vl = vl.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator);

		try
		{
			return Convert.ToDecimal(vl);
		}
		catch (Exception ex)
		{
			throw new Exception("Valore Decimale non valido");
		}
	}

	[System.Diagnostics.DebuggerStepThrough]
	public static string ToMoneyString(object valore)
	{
		// Format "N" uses the current culture's group and decimal separators and its default
		// number of decimals, so 1234.5 prints as "1.234,50" under it-IT. Null or empty input
		// prints as zero.
		return ToDecimalOrZero(valore).ToString("N");
	}

	[System.Diagnostics.DebuggerStepThrough]
	public static System.Guid ToGuid(object valore)
	{
		// Null is an error here. An empty or malformed string fails in the Guid constructor and
		// gets the same message.
		if ((valore == null))
			throw new Exception("Valore Guid non valido");
		try
		{
			return new Guid(valore.ToString());
		}
		catch (Exception ex)
		{
			throw new Exception("Valore Guid non valido");
		}
	}

	/// <summary>
	/// Restituisce il valore Guid.Empty se il valore è nullo; lancia eccezione se la conversione non riesce
	/// </summary>
	/// <param name="valore"></param>
	/// <returns></returns>
	[System.Diagnostics.DebuggerStepThrough]
	public static Guid ToGuidOrEmpty(object valore)
	{
		// Only null maps to Guid.Empty. An empty string is not special-cased, so it fails in the
		// constructor and raises the exception below.
		if ((valore == null))
			return Guid.Empty;
		try
		{
			return new Guid(valore.ToString());
		}
		catch (Exception ex)
		{
			throw new Exception("Valore Guid non valido");
		}
	}

	[System.Diagnostics.DebuggerStepThrough]
	public static string ToSiNo(object valore)
	{
		if ((valore == null))
			return string.Empty;
		try
		{
			// A value that Convert.ToBoolean rejects, such as the text "1", is swallowed and ends
			// as an empty string, the same as null.
			if (Convert.ToBoolean(valore))
				return "Si";
			else
				return "No";
		}
		catch (Exception ex)
		{
		}
		return string.Empty;
	}

	[System.Diagnostics.DebuggerStepThrough]
	public static bool? ToBoolFromString(String formValue)
	{
		// Only the exact strings "1" and "0" give a value, so "true", "false", "null" and anything
		// else return null.
		if (formValue == null) return null;
		if (formValue == "1") return true;
		if (formValue == "0") return false;
		if (formValue == "null") return null;
		return null;
	}
}
