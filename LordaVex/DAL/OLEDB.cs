using System;
using System.Data;
using System.Data.Common;

namespace LordaVex.DAL.OLEDB
{
    /// <summary>
    /// Connections through the ADO.NET provider that the setting ProviderOLEDB names (System.Data.OleDb
    /// on a Windows server), to the connection string of the setting ConnStr.
    /// </summary>
    public static class LigacaoFastOLEDB
    {
        internal static DbProviderFactory Fabrica
        {
            get { return DbProviderFactories.GetFactory(LordaVex.FuncoesWeb.LerWebConfig("ProviderOLEDB")); }
        }

        internal static DbConnection NovaLigacao()
        {
            DbConnection objLigacao = Fabrica.CreateConnection();
            objLigacao.ConnectionString = LordaVex.FuncoesWeb.LerWebConfig("ConnStr");
            return objLigacao;
        }

        private static DbCommand NovoComando(DbConnection objLigacao, string strSQL, object[] objValores)
        {
            DbCommand objComando = objLigacao.CreateCommand();
            objComando.CommandText = strSQL;
            foreach (object objValor in objValores)
            {
                DbParameter objParametro = objComando.CreateParameter();
                objParametro.Value = objValor ?? DBNull.Value;
                objComando.Parameters.Add(objParametro);
            }
            return objComando;
        }

        /// <summary>The rows that strSQL selects; objValores fill its ? parameters in order.</summary>
        public static DataTable FastExecReader(string strSQL, params object[] objValores)
        {
            DataTable rsDados = new DataTable();
            using (DbConnection objLigacao = NovaLigacao())
            {
                objLigacao.Open();
                using (DbDataReader objLeitor = NovoComando(objLigacao, strSQL, objValores).ExecuteReader())
                    rsDados.Load(objLeitor);
            }
            return rsDados;
        }

        /// <summary>The first field of the first row that strSQL selects, or null when there is none.</summary>
        public static object FastExecScalar(string strSQL, params object[] objValores)
        {
            using (DbConnection objLigacao = NovaLigacao())
            {
                objLigacao.Open();
                return NovoComando(objLigacao, strSQL, objValores).ExecuteScalar();
            }
        }

        /// <summary>Runs strSQL and returns the rows it affected.</summary>
        public static int FastExecNonQuery(string strSQL, params object[] objValores)
        {
            using (DbConnection objLigacao = NovaLigacao())
            {
                objLigacao.Open();
                return NovoComando(objLigacao, strSQL, objValores).ExecuteNonQuery();
            }
        }
    }

    /// <summary>
    /// A data adapter over a new connection; the caller sets DataAdapter.SelectCommand.CommandText
    /// and fills its table.
    /// </summary>
    public class LigacaoOLEDB
    {
        public DbDataAdapter DataAdapter { get; private set; }

        public LigacaoOLEDB()
        {
            DataAdapter = LigacaoFastOLEDB.Fabrica.CreateDataAdapter();
            DataAdapter.SelectCommand = LigacaoFastOLEDB.NovaLigacao().CreateCommand();
        }
    }
}
