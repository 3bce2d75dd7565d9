/*
 * Seeds a cost centre, three employees, an hour-bank grade and five hour rows, then renders the
 * monthly summary report as employee 1 under chosen visibility settings. The first test checks
 * that only the first two employees are printed, in blocks numbered 49 and 50. Each block must
 * hold its own rows, totals, balance and per-code subtotals. The second test checks that the
 * settings hide the balance alone, or the whole totals footer.
 */
using System;
using Xunit;

namespace LordaVex.Tests
{
    public class RptPontoResumoMensalEmpPaginaTests
    {
        /// <summary>
        /// Runs once, before the first test of the class, so both tests share these rows.
        /// </summary>
        static RptPontoResumoMensalEmpPaginaTests()
        {
            Site.Sql("INSERT INTO CentroCusto VALUES ('CC-R1', 'Montagem')");
            Site.Sql("INSERT INTO Pessoal VALUES (1, 'Ana Resumo', 'CC-R1', 'Oficina A', ?), (2, 'Rui Resumo', NULL, NULL, NULL), (3, 'Eva Resumo', NULL, NULL, NULL)",
                new DateTime(2020, 1, 6));
            // Grade 41 keeps an hour bank, so the extra hours count in the balance.
            Site.Sql("INSERT INTO EspecialidadesEscaloes VALUES (41, 1, 1)");
            Horas(1, "2026-03-02", "08:00", 0, null, null);
            Horas(1, "2026-03-03", "02:00", 1, null, 7);
            Horas(1, "2026-03-07", "03:00", 2, 41, null);
            Horas(2, "2026-03-04", "07:30", 0, null, null);
            Horas(3, "2026-03-04", "06:00", 0, null, null);
        }

        static void Horas(long empregado, string data, string horas, int tipo, object extra, object falta)
        {
            Site.Sql("INSERT INTO HorasEmpregado (NumeroEmpregado, Data, DataInicio, Horas, TipoHora, CodigoExtra, CodigoFalta) VALUES (?, ?, ?, ?, ?, ?, ?)",
                empregado, DateTime.Parse(data), DateTime.Parse(data), TimeSpan.Parse(horas), tipo, extra, falta);
        }

        // The page with the settings given (absence 7 compensated), which are put back after.
        static string Pagina(int ocultarHoras, int ocultarSaldo)
        {
            // Sets the flags before the request. The finally puts them back to 0 and NULL even
            // when the request throws, so the other test starts from the defaults.
            Site.Sql("UPDATE sisConfiguracaoGeral SET OcultarHorasWeb=?, OcultarSaldoWeb=?, CodigosFaltaCompensacao='(7)' WHERE Codigo=1", ocultarHoras, ocultarSaldo);
            try
            {
                return Site.SignIn(1).Get("relatorios/rptPontoResumoMensalEmpPagina.aspx");
            }
            finally
            {
                Site.Sql("UPDATE sisConfiguracaoGeral SET OcultarHorasWeb=0, OcultarSaldoWeb=0, CodigosFaltaCompensacao=NULL WHERE Codigo=1");
            }
        }

        [Fact]
        public void PrintsTheFirstTwoEmployeesWithRowsTotalsAndBalance()
        {
            string html = Pagina(0, 0);
            // Splitting at the second block's id leaves the first employee's markup in blocos[0]
            // and the second's in blocos[1].
            string[] blocos = html.Split(new[] { "id=\"pnlNumeroEmpregado50\"" }, StringSplitOptions.None);

            Assert.Contains("window.print()", html);
            Assert.DoesNotContain("Eva Resumo", html);
            Assert.Contains("<span id=\"lblNome49\">Ana Resumo</span>", blocos[0]);
            Assert.Contains("<span id=\"lblCentroCusto49\">Montagem</span>", blocos[0]);
            Assert.Contains("<span id=\"lblAdmissao49\">06-01-2020</span>", blocos[0]);
            Assert.Contains("<td>02-03-2026</td><td>Segunda-feira</td><td>0</td><td>8:00</td>", blocos[0]);
            Assert.Matches("<tr style=\"color:Red;\">\\s*<td>03-03-2026</td>", blocos[0]);
            // The Saturday row with extra code 41 gets a background colour instead of red text.
            Assert.Matches("<tr style=\"background-color:\\w+;\">\\s*<td>07-03-2026</td><td>S&#225;bado</td><td>2</td><td>3:00</td>", blocos[0]);
            Assert.Contains("<span id=\"lblHorasPrevistas49\">10:00</span>", blocos[0]);
            Assert.Contains("<span id=\"lblHorasTrabalhadas49\">11:00</span>", blocos[0]);
            // The balance is worked minus expected: 11:00 - 10:00 = 1:00.
            Assert.Contains("<span id=\"lblHorasSaldo49\">1:00</span>", blocos[0]);
            // Per-code subtotals: absence code 7 and extra code 41, each with its hours.
            Assert.Contains("<td>7</td><td>2:00</td>", blocos[0]);
            Assert.Contains("<td>41</td><td>3:00</td>", blocos[0]);
            Assert.Contains("<span id=\"lblNome50\">Rui Resumo</span>", blocos[1]);
            Assert.Contains("<td>04-03-2026</td><td>Quarta-feira</td><td>0</td><td>7:30</td>", blocos[1]);
            Assert.DoesNotContain("02-03-2026", blocos[1]);
        }

        [Fact]
        public void HidesTotalsAndBalanceAsTheSettingsSay()
        {
            string html = Pagina(0, 1);
            Assert.Contains("lblHorasTrabalhadas49", html);
            // Hiding only the balance keeps the worked total.
            Assert.DoesNotContain("HorasSaldo49", html);

            html = Pagina(1, 0);
            // Hiding hours drops the whole totals footer, expected hours included.
            Assert.DoesNotContain("pnlRodapeTotais49", html);
            Assert.DoesNotContain("lblHorasPrevistas49", html);
        }
    }
}
