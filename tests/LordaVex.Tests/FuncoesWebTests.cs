/*
 * Checks three parts of FuncoesWeb: stepping across weekends, building a saved filter's WHERE
 * fragment, and reading and writing one field. The last two run against the database, with the
 * rows seeded through Site.Sql.
 */
using System;
using Xunit;

namespace LordaVex.Tests
{
    public class FuncoesWebTests
    {
        [Fact]
        public void ProximoDiaUtilSkipsTheWeekendBothWays()
        {
            // A Friday and the Monday after it. Forward from Friday skips the weekend to Monday,
            // back from Monday returns Friday, and forward from Monday is simply Tuesday.
            DateTime sexta = new DateTime(2026, 12, 11), segunda = new DateTime(2026, 12, 14);
            Assert.Equal(segunda, FuncoesWeb.ProximoDiaUtil(sexta, false));
            Assert.Equal(sexta, FuncoesWeb.ProximoDiaUtil(segunda, true));
            Assert.Equal(segunda.AddDays(1), FuncoesWeb.ProximoDiaUtil(segunda, false));
        }

        [Fact]
        public void CriaFiltroLeavesOutEmptyFieldsAndDelimitsValues()
        {
            // Dates are typed as the site's culture (web.config) writes them.
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("pt-PT");
            Site.Sql("INSERT INTO OpcoesFiltrosCampos (Filtro, Ordem, Campo, Operador, TipoCampo, Valor) VALUES (901, 1, 'NumeroEmpregado', '=', 'N', NULL), (901, 2, 'Data', '>=', 'D', '01-12-2026'), (901, 3, 'Nome', 'Like', 'T', NULL)");
            // Indexed by Ordem, so index 0 is unused. Box 1 is empty and its saved value is NULL,
            // so it is left out. Box 2 is empty, so it takes the saved date. Box 3's quote must
            // come out doubled.
            string[] valores = { null, "", "", "O'Neil%", null, null, null };

            Assert.Equal("( Data >= #2026-12-01 00:00:00# And Nome Like 'O''Neil%' )", FuncoesWeb.CriaFiltro(901, valores, "", ""));
            // Typed values now win over saved ones: 7 goes in as a bare number, and the new date
            // replaces the saved one.
            valores[1] = "7";
            valores[2] = "02-12-2026";
            Assert.Equal("( NumeroEmpregado = 7 And Data >= #2026-12-02 00:00:00# And Nome Like 'O''Neil%' )", FuncoesWeb.CriaFiltro(901, valores, "", ""));
        }

        [Fact]
        public void AlteraCampoTabelaStoresALiteralOrAValue()
        {
            Site.Sql("INSERT INTO OpcoesFiltrosLinhasValores VALUES (902, 1, 5)");

            // A string goes into the SQL as is, so "40" is the literal 40; the int 15 below goes
            // in as a parameter.
            FuncoesWeb.AlteraCampoTabela("OpcoesFiltrosLinhasValores", "LinhasPagina", "40", "Filtro=902");
            Assert.Equal(40, Convert.ToInt32(FuncoesWeb.LerCampoTabela("OpcoesFiltrosLinhasValores", "LinhasPagina", "Filtro=902", 0)));
            FuncoesWeb.AlteraCampoTabela("OpcoesFiltrosLinhasValores", "LinhasPagina", 15, "Filtro=902");
            Assert.Equal(15, Convert.ToInt32(FuncoesWeb.LerCampoTabela("OpcoesFiltrosLinhasValores", "LinhasPagina", "Filtro=902", 0)));
            // No row meets Filtro=903, so the default comes back.
            Assert.Equal("nenhum", FuncoesWeb.LerCampoTabela("OpcoesFiltrosLinhasValores", "LinhasPagina", "Filtro=903", "nenhum"));
        }
    }
}
