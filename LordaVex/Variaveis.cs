/*
 * Reads the report filter number and date range that pages keep in the user's session, converting
 * the raw session value to its type on each call.
 */
using System;
using System.Web;

namespace LordaVex
{
    /// <summary>
    /// The report settings kept in the user's session: 0 and DateTime.MinValue when unset.
    /// </summary>
    public static class Variaveis
    {
        /// <summary>
        /// Needs a current HTTP request with session state; outside one, HttpContext.Current is
        /// null and this throws.
        /// </summary>
        private static object Ler(string strChave)
        {
            return HttpContext.Current.Session[strChave];
        }

        public static int LerintFiltro()
        {
            return Convert.ToInt32(Ler("intFiltro"));
        }

        public static DateTime LerDataInicio()
        {
            return Convert.ToDateTime(Ler("DataInicio"));
        }

        public static DateTime LerDataFim()
        {
            return Convert.ToDateTime(Ler("DataFim"));
        }

        public static DateTime LerDataInicioProcessamento()
        {
            return Convert.ToDateTime(Ler("DataInicioProcessamento"));
        }
    }
}
