/*
 * xUnit tests for FuncoesWeb.SaldoAcumuladoBH, which formats an employee's accumulated hour-bank
 * balance as text such as "10:05" or "-2:15". Rows are written straight into the test database
 * through Site.Sql. The static constructor seeds the grade and justification rows once for the
 * class. Each test uses its own employee number so its rows do not mix with other tests' rows.
 */
using System;
using Xunit;

namespace LordaVex.Tests
{
    public class SaldoAcumuladoBHTests
    {
        static readonly DateTime Inicio = new DateTime(2026, 1, 1), Fim = new DateTime(2026, 12, 31);

        static SaldoAcumuladoBHTests()
        {
            // Grade 10 keeps an hour bank under extras control; grade 20 has no hour bank.
            Site.Sql("INSERT INTO EspecialidadesEscaloes VALUES (10, 1, 1), (20, 1, 0)");
            // Justification 1 carries 0 and justification 2 carries 5, and the March 4 row with
            // justification 2 is expected to be left out.
            Site.Sql("INSERT INTO JustificacaoExtras VALUES (1, 0), (2, 5)");
        }

        /// <summary>
        /// Writes one HorasEmpregado row with Data and DataInicio set to the same parsed date, and
        /// escalao stored as CodigoExtra.
        /// </summary>
        static void Horas(long empregado, string data, string horas, int tipo, object justificacao, int escalao, object falta)
        {
            Site.Sql("INSERT INTO HorasEmpregado (NumeroEmpregado, Data, DataInicio, Horas, TipoHora, JustificacaoExtra, CodigoExtra, CodigoFalta) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                empregado, DateTime.Parse(data), DateTime.Parse(data), TimeSpan.Parse(horas), tipo, justificacao, escalao, falta);
        }

        [Fact]
        public void SumsExtraAndHourBankMinutes()
        {
            Horas(9101, "2026-03-02", "08:00", 2, null, 10, null);
            Horas(9101, "2026-03-03", "02:05", 6, 1, 10, null);
            // Not credited: a justification with a value, a grade without an hour bank, outside the period.
            Horas(9101, "2026-03-04", "01:00", 3, 2, 10, null);
            Horas(9101, "2026-03-05", "01:00", 2, null, 20, null);
            Horas(9101, "2025-12-31", "01:00", 2, null, 10, null);

            // Only 08:00 + 02:05 count, giving 10:05.
            Assert.Equal("10:05", FuncoesWeb.SaldoAcumuladoBH(9101, Inicio, Fim, "(7)", 1));
        }

        [Fact]
        public void CountsOnlyCompensatedAbsencesAsNegative()
        {
            Horas(9102, "2026-04-01", "03:00", 1, null, 10, 7);
            Horas(9102, "2026-04-02", "05:00", 1, null, 10, 8);
            Horas(9102, "2026-04-03", "00:45", 2, null, 10, null);

            // Absence code 7 is in the list and 8 is not, so 0:45 − 3:00 = −2:15.
            Assert.Equal("-2:15", FuncoesWeb.SaldoAcumuladoBH(9102, Inicio, Fim, " (7, 9) ", 1));
        }

        [Fact]
        public void LeavesOutJanuaryHourBankUnlessPeriodicityIsOne()
        {
            Horas(9103, "2026-01-15", "01:30", 6, null, 10, null);

            Assert.Equal("1:30", FuncoesWeb.SaldoAcumuladoBH(9103, Inicio, Fim, "(7)", 1));
            // With periodicity 12 the only row, in January, is dropped and the result is empty.
            Assert.Equal("", FuncoesWeb.SaldoAcumuladoBH(9103, Inicio, Fim, "(7)", 12));
        }

        [Fact]
        public void NoRowsGiveEmptyText()
        {
            // An employee with no rows gives an empty string rather than "0:00".
            Assert.Equal("", FuncoesWeb.SaldoAcumuladoBH(9104, Inicio, Fim, "(7)", 1));
        }
    }
}
