using System.Globalization;

/// <summary>
/// Money text helpers that every copy's Okruglit calls. The program's money text has a point as
/// decimal mark and no grouping, whatever the current culture.
/// </summary>
internal static class All
{
    /// <summary>
    /// A money text with a point or a comma as decimal mark, spaces allowed, to a double in any
    /// culture; text that is no number gives 0.
    /// </summary>
    public static double StrToDouble(string m)
    {
        string s = (m ?? "").Replace(" ", "").Replace("\u00A0", "").Replace("\u202F", "").Replace(',', '.');
        return double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out double d) ? d : 0;
    }

    /// <summary>
    /// Takes the text that Strings.FormatNumber made in the current culture back to money text:
    /// with fixedTwo, two decimals ("1 234,6" in uk-UA gives "1234.60"); without, the number as it
    /// parses.
    /// </summary>
    public static string Bablo(string m, bool fixedTwo)
    {
        if (!double.TryParse(m, NumberStyles.Number, CultureInfo.CurrentCulture, out double d))
            d = StrToDouble(m);
        return fixedTwo ? d.ToString("0.00", CultureInfo.InvariantCulture) : d.ToString(CultureInfo.InvariantCulture);
    }
}
