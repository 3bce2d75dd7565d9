/*
 * Computes an employee's hours-bank balance over an inclusive date range and returns it as "H:MM",
 * with a leading "-" when negative. Two SQL queries on HorasEmpregado each sum signed minutes, and
 * the two sums are added. NormalizarListaCodigos rebuilds the compensation absence-code list
 * before it goes into the second query. An exception raised before the result is built returns
 * null, and an empty string means neither query found any minutes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Globalization;
using System.Net.Mail;
using System.Web.Security;

using Microsoft.VisualBasic;

namespace LordaVex
{
    public static partial class FuncoesWeb
    {
        public static string SaldoAcumuladoBH(long lngNumeroEmpregado, DateTime dtDataInicioProcessamento, DateTime dtData, String strCodigosFaltaCompensacao, int intPeriodicidadeCompensacao)
        {
            // *******************************
            // * Calcular saldo banco de horas
            // *******************************

            string strResultado = null;
            try
            {
                System.Data.DataTable rsSaldoAcumuladoBH = new System.Data.DataTable();
                System.Data.DataTable rsSaldoAcumuladoBH1 = new System.Data.DataTable();
                String strSQL;
                String strSQL1;
                String sZeroMinutos;
                String sPeriodo;
                int iResult;
                String strDataDelimitador;

                // The match is case-sensitive. SQL Server date literals need single quotes, while
                // the other branch uses '#' as Access date literals do.
                if (Strings.InStr(LerWebConfig("ConnStr"), "sqloledb", CompareMethod.Binary) != 0)
                    strDataDelimitador = "'";
                else
                    strDataDelimitador = "#";

                // Month(Data)>=1 holds for every date, so periodicity 1 counts type 6 rows from
                // any month. Any other value drops January type 6 rows.
                if (intPeriodicidadeCompensacao == 1)
                {
                    sPeriodo = "(HorasEmpregado.TipoHora in(2,3) Or (HorasEmpregado.TipoHora = 6 And Month(HorasEmpregado.Data)>=1))";
                }
                else
                {
                    sPeriodo = "(HorasEmpregado.TipoHora in(2,3) Or (HorasEmpregado.TipoHora = 6 And Month(HorasEmpregado.Data)>1))";
                }

                strSQL = "Select Sum(MinutosDia) As SaldoBH";
                // MinutosDia is the hours times 60 plus the minutes of Horas, negated for TipoHora
                // 1. For example, 02:30 with TipoHora 1 gives -150.
                strSQL = strSQL + " From (SELECT HorasEmpregado.NumeroEmpregado, HorasEmpregado.Data, ((DatePart(HOUR ,HorasEmpregado.Horas) * 60 + DatePart(MINUTE ,HorasEmpregado.Horas)) * Case When HorasEmpregado.TipoHora = 1 Then -1 Else 1 End) As MinutosDia";
                strSQL = strSQL + " From EspecialidadesEscaloes INNER JOIN (JustificacaoExtras RIGHT JOIN HorasEmpregado ON JustificacaoExtras.JustificacaoExtra = HorasEmpregado.JustificacaoExtra) ON EspecialidadesEscaloes.Escalao = HorasEmpregado.CodigoExtra";
                strSQL = strSQL + " Where " + sPeriodo;
                // A row counts only if it has a justification or its rank has ControloExtras=1,
                // and that rank must have an hours-bank code above zero.
                strSQL = strSQL + " And (Not HorasEmpregado.JustificacaoExtra Is Null Or EspecialidadesEscaloes.ControloExtras=1)";
                strSQL = strSQL + " And EspecialidadesEscaloes.CodigoBancoHoras > 0";
                // Os autorizados sem justificação e os de justificação sem valor continuam a guardar horas no campo
                strSQL = strSQL + " And (HorasEmpregado.JustificacaoExtra Is Null Or JustificacaoExtras.Valor=0) ";
                // Grouping on every selected column with no aggregate collapses identical rows, so
                // duplicates the joins produce are counted once.
                strSQL = strSQL + " GROUP BY HorasEmpregado.NumeroEmpregado, HorasEmpregado.DataInicio, HorasEmpregado.Data, HorasEmpregado.Horas, Case When HorasEmpregado.TipoHora = 1 Then -1 Else 1 End) As qrySaldoAcumuladoBH";
                strSQL = strSQL + " Where qrySaldoAcumuladoBH.NumeroEmpregado=" + lngNumeroEmpregado.ToString();
                // Both bounds are inclusive and are written as yyyy-MM-dd between the chosen
                // delimiters.
                strSQL = strSQL + " And qrySaldoAcumuladoBH.Data >= " + strDataDelimitador + Strings.Format(dtDataInicioProcessamento, "yyyy-MM-dd") + strDataDelimitador;
                strSQL = strSQL + " And qrySaldoAcumuladoBH.Data <= " + strDataDelimitador + Strings.Format(dtData, "yyyy-MM-dd") + strDataDelimitador;

                // Only TipoHora 1 rows whose CodigoFalta is in the compensation list are summed
                // here, so every term is negative and no rank or justification filter applies.
                strSQL1 = "Select Sum(MinutosDia) As SaldoBH From (SELECT HorasEmpregado.NumeroEmpregado, HorasEmpregado.Data, ((DatePart(HOUR ,HorasEmpregado.Horas) * 60 + DatePart(MINUTE ,HorasEmpregado.Horas)) * Case When HorasEmpregado.TipoHora = 1 Then -1 Else 1 End) As MinutosDia From HorasEmpregado WHERE HorasEmpregado.TipoHora = 1 And HorasEmpregado.CodigoFalta In " + NormalizarListaCodigos(strCodigosFaltaCompensacao) + " GROUP BY HorasEmpregado.NumeroEmpregado, HorasEmpregado.DataInicio, HorasEmpregado.Data, HorasEmpregado.Horas, Case When HorasEmpregado.TipoHora = 1 Then -1 Else 1 End) As qrySaldoAcumuladoBH Where qrySaldoAcumuladoBH.NumeroEmpregado=" + lngNumeroEmpregado.ToString() + " And qrySaldoAcumuladoBH.Data >= " + strDataDelimitador + Strings.Format(dtDataInicioProcessamento, "yyyy-MM-dd") + strDataDelimitador + " And qrySaldoAcumuladoBH.Data <= " + strDataDelimitador + Strings.Format(dtData, "yyyy-MM-dd") + strDataDelimitador;

                rsSaldoAcumuladoBH = LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecReader(strSQL);

                rsSaldoAcumuladoBH1 = LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecReader(strSQL1);
                // SUM over no matching rows still returns one row holding NULL. The result is
                // built when at least one query produced a non-null sum.
                if (rsSaldoAcumuladoBH.Rows.Count > 0 & Information.IsDBNull(rsSaldoAcumuladoBH.Rows[0][0]) == false | rsSaldoAcumuladoBH1.Rows.Count > 0 & Information.IsDBNull(rsSaldoAcumuladoBH1.Rows[0][0]) == false)
                {
                    if (rsSaldoAcumuladoBH.Rows.Count > 0 & Information.IsDBNull(rsSaldoAcumuladoBH.Rows[0][0]) == false)
                    {
                        iResult = Convert.ToInt32(rsSaldoAcumuladoBH.Rows[0][0]);
                    }
                    else
                    {
                        iResult = 0;
                    }
                    // A NULL second sum leaves iResult as the first total.
                    if (rsSaldoAcumuladoBH1.Rows.Count > 0 & Information.IsDBNull(rsSaldoAcumuladoBH1.Rows[0][0]) == false)
                    {
                        iResult = iResult + Convert.ToInt32(rsSaldoAcumuladoBH1.Rows[0][0]);
                    }

                    strResultado = "";
                    if (iResult < 0)
                    {
                        // The sign is kept in the prefix so that the division and remainder below
                        // work on a non-negative value.
                        iResult = checked(iResult * -1);
                        strResultado = "-";
                    }
                    // Minutes below ten are zero-padded. For example, -605 becomes 605, giving 10
                    // hours and 5 minutes, so the result is "-10:05".
                    if (iResult % 60 < 10)
                    {
                        sZeroMinutos = "0";
                    }
                    else
                    {
                        sZeroMinutos = "";
                    }
                    strResultado = strResultado + (iResult / 60).ToString() + ":" + sZeroMinutos + (iResult % 60).ToString();
                }
                else
                {
                    strResultado = "";
                }
            }
            catch (Exception)
            {
            }
            return (strResultado);
        }

        /// <summary>
        /// Rebuilds a comma-separated code list as a parenthesised SQL IN list. Null or empty input
        /// is returned unchanged.
        /// </summary>
        private static string NormalizarListaCodigos(string strCodigos)
        {
            if (string.IsNullOrEmpty(strCodigos))
                return strCodigos;

            // TrimStart and TrimEnd remove every leading '(' and trailing ')', not just one of
            // each.
            string strLista = strCodigos.Trim().TrimStart('(').TrimEnd(')');
            List<string> lstCodigos = new List<string>();
            foreach (string strParte in strLista.Split(','))
            {
                string strCodigo = strParte.Trim();
                long lngCodigo;
                // Integer codes are written back in invariant form, so " 007" becomes 7.
                if (long.TryParse(strCodigo, NumberStyles.Integer, CultureInfo.InvariantCulture, out lngCodigo))
                {
                    lstCodigos.Add(lngCodigo.ToString(CultureInfo.InvariantCulture));
                    continue;
                }
                // An entry already wrapped in quotes is unwrapped and its doubled quotes are
                // undone. The entry is then re-quoted with every quote doubled, so "(3, 'A''B',
                // C)" becomes "(3,'A''B','C')".
                if (strCodigo.Length >= 2 && strCodigo.StartsWith("'") && strCodigo.EndsWith("'"))
                    strCodigo = strCodigo.Substring(1, strCodigo.Length - 2).Replace("''", "'");
                lstCodigos.Add("'" + strCodigo.Replace("'", "''") + "'");
            }
            return "(" + string.Join(",", lstCodigos) + ")";
        }
    }
}
