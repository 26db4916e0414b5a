/*
 * Calls the private Okruglit of two WebCheck types by reflection under en-US and uk-UA. It expects
 * the same dot-separated, two-decimal text in both cultures.
 */
using System.Globalization;
using System.Reflection;
using System.Runtime.Serialization;
using System.Threading;
using Xunit;

public class OkruglitTests
{
    static string Okruglit(string typeName, string m)
    {
        var type = Assembly.Load("WebCheck").GetType(typeName, true);
        var method = type.GetMethod("Okruglit", BindingFlags.Instance | BindingFlags.NonPublic);
        // GetUninitializedObject makes an instance without running its constructor, so no form is
        // built.
        return (string)method.Invoke(FormatterServices.GetUninitializedObject(type), new object[] { m });
    }

    [Theory]
    [InlineData("en-US")]
    [InlineData("uk-UA")]
    public void RoundsToOneDecimalAsMoneyTextInAnyCulture(string culture)
    {
        var saved = Thread.CurrentThread.CurrentCulture;
        Thread.CurrentThread.CurrentCulture = new CultureInfo(culture);
        try
        {
            foreach (var type in new[] { "WebCheck.FormPrint", "WebCheck4.PrintExportCheck" })
            {
                // 1234.56 rounds to 1234.6 and is shown with two decimals and no grouping, and
                // text that is not a number gives 0.00.
                Assert.Equal("1234.60", Okruglit(type, "1234.56"));
                Assert.Equal("12.50", Okruglit(type, "12.46"));
                Assert.Equal("0.00", Okruglit(type, "abc"));
            }
        }
        finally { Thread.CurrentThread.CurrentCulture = saved; }
    }
}
