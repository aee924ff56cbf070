// Stand-in for SQL Server (for the program's tests and start): reading date strings the way
// SQL Server converts them to datetime (DATEFORMAT mdy, month names, ISO forms).
using System.Globalization;

namespace SqlServerStandIn;

public static class TsqlDates
{
    static readonly string[] DateParts =
    {
        "yyyy-MM-dd", "yyyy-M-d", "yyyyMMdd", "yyyy/MM/dd", "yyyy/M/d", "yyyy.MM.dd",
        "M/d/yyyy", "M-d-yyyy", "M.d.yyyy", "M/d/yy",
        "d/MMM/yyyy", "d-MMM-yyyy", "d MMM yyyy", "d/MMMM/yyyy", "d-MMMM-yyyy", "d MMMM yyyy", "d-MMM-yy", "d/MMM/yy",
        "MMM d yyyy", "MMM d, yyyy", "MMMM d yyyy", "MMMM d, yyyy", "MMM dd yyyy", "dd MMM yyyy",
    };
    static readonly string[] TimeParts =
    {
        "", " HH:mm:ss", " HH:mm:ss.fff", " HH:mm:ss.ff", " HH:mm:ss.f", " HH:mm", " h:mm tt", " h:mm:ss tt", " hh:mm tt", " hh:mm:ss tt", " h:mmtt",
        " hh:mm:ss.fff tt", " h:mm:ss.fff tt", "THH:mm:ss", "THH:mm:ss.fff", " H:mm:ss", " H:mm",
    };
    static readonly string[] All = DateParts.SelectMany(d => TimeParts.Select(t => d + t))
        .Concat(new[] { "HH:mm:ss", "HH:mm", "h:mm tt", "hh:mm tt", "h:mm:ss tt", "hh:mm:ss tt", "HH:mm:ss.fff" }).ToArray();

    public static DateTime? Parse(string s)
    {
        if (s == null) return null;
        s = System.Text.RegularExpressions.Regex.Replace(s.Trim(), @"\s+", " ");
        if (s.Length == 0) return new DateTime(1900, 1, 1);
        if (DateTime.TryParseExact(s, All, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces | DateTimeStyles.NoCurrentDateDefault, out var d))
        {
            if (d.Year == 1 && d.Month == 1 && d.Day == 1) d = new DateTime(1900, 1, 1).Add(d.TimeOfDay);
            return d;
        }
        if (DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, out d)) return d;
        // Text that fits no format gives null in this stub, whereas SQL Server's CAST or CONVERT
        // raises a conversion error.
        return null;
    }

    /// <summary>Reads a string by a CONVERT style (103 dd/mm/yyyy, 101 mm/dd/yyyy, ...).</summary>
    public static DateTime? Parse(string s, int style)
    {
        if (s == null) return null;
        var t = s.Trim();
        string[] f = style switch
        {
            103 or 3 => new[] { "d/M/yyyy", "d/M/yy", "d/M/yyyy HH:mm:ss", "d/M/yyyy H:mm", "d/M/yyyy h:mm tt", "d/M/yyyy hh:mm:ss tt" },
            104 or 4 => new[] { "d.M.yyyy", "d.M.yy" },
            105 or 5 => new[] { "d-M-yyyy", "d-M-yy" },
            _ => null
        };
        if (f != null && DateTime.TryParseExact(t, f, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, out var d)) return d;
        // When the style's formats fail, this stub falls back to the mdy reading, so 5/13/2020
        // under style 103 becomes May 13, whereas SQL Server raises an error.
        return Parse(s);
    }
}
