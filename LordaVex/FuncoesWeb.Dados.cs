using System;
using System.Configuration;
using System.Data;
using System.Globalization;
using System.Text;

using Microsoft.VisualBasic;

namespace LordaVex
{
    public static partial class FuncoesWeb
    {
        /// <summary>
        /// The appSettings value of strChave in web.config.
        /// </summary>
        public static string LerWebConfig(string strChave)
        {
            return ConfigurationManager.AppSettings[strChave];
        }

        /// <summary>
        /// The field strCampo of the first row of strTabela that meets strCriterio, or objPadrao when
        /// no row does or the field is null.
        /// </summary>
        public static object LerCampoTabela(string strTabela, string strCampo, string strCriterio, object objPadrao)
        {
            object objValor = LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecScalar("SELECT " + strCampo + " FROM " + strTabela + " WHERE " + strCriterio);
            if (objValor == null || Information.IsDBNull(objValor))
                return objPadrao;
            return objValor;
        }

        /// <summary>
        /// Sets the field strCampo of the rows of strTabela that meet strCriterio. A string objValor is
        /// a ready SQL literal; any other value is passed as a parameter.
        /// </summary>
        public static int AlteraCampoTabela(string strTabela, string strCampo, object objValor, string strCriterio)
        {
            if (objValor is string)
                return LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecNonQuery("UPDATE " + strTabela + " SET " + strCampo + "=" + objValor + " WHERE " + strCriterio);
            return LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecNonQuery("UPDATE " + strTabela + " SET " + strCampo + "=? WHERE " + strCriterio, objValor);
        }

        /// <summary>
        /// The WHERE fragment of the saved filter intFiltro. Each of its fields (OpcoesFiltrosCampos,
        /// in the order of the boxes 1 to 6) takes the value typed in its box, or its saved value
        /// when the box is empty, and is left out when both are empty. Field names stand between
        /// spaces and dates between #.
        /// </summary>
        public static string CriaFiltro(int intFiltro, string[] strValores, string strPrefixo, string strSufixo)
        {
            DataTable rsCampos = LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecReader("SELECT Ordem, Campo, Operador, TipoCampo, Valor FROM OpcoesFiltrosCampos WHERE Filtro=? ORDER BY Ordem", intFiltro);
            StringBuilder sbFiltro = new StringBuilder();
            foreach (DataRow rsCampo in rsCampos.Rows)
            {
                int intOrdem = Convert.ToInt32(rsCampo["Ordem"]);
                string strValor = strValores != null && intOrdem < strValores.Length ? strValores[intOrdem] : null;
                if (string.IsNullOrEmpty(strValor))
                    strValor = Convert.ToString(rsCampo["Valor"]);
                if (string.IsNullOrEmpty(strValor))
                    continue;

                switch (Convert.ToString(rsCampo["TipoCampo"]))
                {
                    case "D":
                        strValor = "#" + DateTime.Parse(strValor).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) + "#";
                        break;
                    case "N":
                        strValor = Conversion.Val(strValor).ToString(CultureInfo.InvariantCulture);
                        break;
                    default:
                        strValor = "'" + strValor.Replace("'", "''") + "'";
                        break;
                }
                if (sbFiltro.Length > 0)
                    sbFiltro.Append(" And");
                sbFiltro.Append(" " + strPrefixo + Convert.ToString(rsCampo["Campo"]).Trim() + strSufixo + " " + rsCampo["Operador"] + " " + strValor);
            }
            return sbFiltro.Length == 0 ? "" : "(" + sbFiltro + " )";
        }

        /// <summary>
        /// strTexto with every occurrence of strProcura replaced by strSubstitui.
        /// </summary>
        public static string StrTran(string strTexto, string strProcura, string strSubstitui, int intInicio, int intVezes)
        {
            return strTexto.Replace(strProcura, strSubstitui);
        }

        /// <summary>
        /// A date-time as a grid cell shows it, as an SQL literal yyyy-MM-dd HH:mm:ss between strDelimitador.
        /// </summary>
        public static string FormataStrData(string strData, string strDelimitador)
        {
            DateTime dtData = DateTime.Parse(strData.Replace("&nbsp;", ""));
            return strDelimitador + dtData.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) + strDelimitador;
        }

        /// <summary>
        /// The next working day after dtData, or the one before it when blnAnterior, without the time
        /// of day; Saturday and Sunday are skipped.
        /// </summary>
        public static DateTime ProximoDiaUtil(DateTime dtData, bool blnAnterior)
        {
            do
            {
                dtData = dtData.AddDays(blnAnterior ? -1 : 1);
            } while (dtData.DayOfWeek == DayOfWeek.Saturday || dtData.DayOfWeek == DayOfWeek.Sunday);
            return dtData.Date;
        }
    }
}
