/*
 * Signs in as an employee, fetches the page and checks that its day check boxes match the current
 * month's days exactly. Saturday and Sunday boxes must be wrapped in a red span.
 */
using System;
using System.Text.RegularExpressions;
using Xunit;

namespace LordaVex.Tests
{
    public class HorariospessoalTests
    {
        [Fact]
        public void ShowsTheMonthsDaysWithWeekendsRed()
        {
            string html = Site.SignIn(9200).Get("Horariospessoal.aspx");
            DateTime dtHoje = DateTime.Today;
            int intDias = DateTime.DaysInMonth(dtHoje.Year, dtHoje.Month);

            for (int intDia = 1; intDia <= 31; intDia++)
            {
                // Group 2 is the optional span colour and group 3 the label text. Days past the
                // month's end must not match at all.
                Match m = Regex.Match(html, "(<span style=\"color:(\\w+);\">)?<input id=\"ChkDia" + intDia + "\"[^>]*/><label for=\"ChkDia" + intDia + "\">(\\d+)</label>");
                Assert.Equal(intDia <= intDias, m.Success);
                if (!m.Success)
                    continue;
                Assert.Equal(intDia.ToString(), m.Groups[3].Value);
                DayOfWeek dia = new DateTime(dtHoje.Year, dtHoje.Month, intDia).DayOfWeek;
                bool blnFimSemana = dia == DayOfWeek.Saturday || dia == DayOfWeek.Sunday;
                Assert.Equal(blnFimSemana ? "Red" : "", m.Groups[2].Value);
            }
        }
    }
}
