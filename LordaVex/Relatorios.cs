using System.Web;

namespace LordaVex
{
    /// <summary>
    /// Keeps in the user's session the SQL and title of the report that the page shows, for
    /// printing and exporting it.
    /// </summary>
    public static class Relatorios
    {
        public static void DefinirSQL(string strSQL)
        {
            HttpContext.Current.Session["SQLRelatorio"] = strSQL;
        }

        public static void DefinirTitulo(string strTitulo)
        {
            HttpContext.Current.Session["TituloRelatorio"] = strTitulo;
        }

        public static void DefinirSQLExportacaoHeader(string strSQL)
        {
            HttpContext.Current.Session["SQLExportacaoHeader"] = strSQL;
        }

        public static void DefinirSQLExportacao(string strSQL)
        {
            HttpContext.Current.Session["SQLExportacao"] = strSQL;
        }
    }
}
