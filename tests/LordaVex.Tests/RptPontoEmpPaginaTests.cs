/*
 * Seeds three employees and their hour rows, renders the per-employee time-clock report signed in
 * as employee 11, and checks that each employee's rows appear only in his own block.
 */
using System;
using System.Text.RegularExpressions;
using LordaVex.DAL.OLEDB;
using Xunit;

namespace LordaVex.Tests
{
    public class RptPontoEmpPaginaTests
    {
        /// <summary>
        /// Puts the same date in Data and DataInicio; TipoHora takes the tipo argument.
        /// </summary>
        static void Horas(long empregado, string data, string horas, int tipo)
        {
            Site.Sql("INSERT INTO HorasEmpregado (NumeroEmpregado, Data, DataInicio, Horas, TipoHora) VALUES (?, ?, ?, ?, ?)",
                empregado, DateTime.Parse(data), DateTime.Parse(data), TimeSpan.Parse(horas), tipo);
        }

        [Fact]
        public void PrintsEachEmployeeInHisOwnBlockAndHidesTheRest()
        {
            Site.Sql("INSERT INTO Pessoal (NumeroEmpregado, Nome) VALUES (11, 'Ana Ponto'), (12, 'Rui Ponto'), (13, 'Eva Ponto')");
            Horas(11, "2026-03-02", "08:00", 0);
            Horas(11, "2026-03-03", "02:30", 1);
            Horas(12, "2026-03-05", "01:15", 2);

            string html = Site.SignIn(11).Get("relatorios/rptPontoEmpPagina.aspx");
            // Counts the whole Pessoal table, not just the three rows seeded here, because the
            // number of rendered blocks follows the table.
            int empregados = Convert.ToInt32(LigacaoFastOLEDB.FastExecScalar("SELECT Count(*) FROM Pessoal"));

            Assert.Contains("window.print()", html);
            // One block per employee over blocks 11 to 32; the blocks left over are not rendered.
            string[] blocos = html.Split(new[] { "<div id=\"pnlNumeroEmpregado" }, StringSplitOptions.None);
            Assert.Equal(Math.Min(empregados, 22), blocos.Length - 1);
            string ana = Array.Find(blocos, b => b.Contains("11 - Ana Ponto"));
            string rui = Array.Find(blocos, b => b.Contains("12 - Rui Ponto"));
            string eva = Array.Find(blocos, b => b.Contains("13 - Eva Ponto"));

            Assert.Contains("<td>02-03-2026</td><td>Segunda-feira</td><td>0</td><td>8:00</td>", ana);
            // The row of TipoHora 1 is drawn red, while the type 2 row below gets a plain tr.
            Assert.Matches("<tr style=\"color:Red;\">\\s*<td>03-03-2026</td><td>Ter&#231;a-feira</td><td>1</td><td>2:30</td>", ana);
            Assert.DoesNotContain("05-03-2026", ana);
            Assert.Matches("<tr>\\s*<td>05-03-2026</td><td>Quinta-feira</td><td>2</td><td>1:15</td>", rui);
            Assert.DoesNotContain("02-03-2026", rui);
            // Eva has no hours, so her block has no table cells at all.
            Assert.DoesNotContain("<td>", eva);
            Assert.Contains("../imagens/vazio.gif", rui);
            // The range starts at DateTime.MinValue, which is the unset session date, and ends at
            // today's date.
            Assert.Contains("Registo de Ponto de 01-01-0001 a " + DateTime.Now.ToString("dd-MM-yyyy"), rui);
        }
    }
}
