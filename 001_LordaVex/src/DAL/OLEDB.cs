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
            DbConnection conn = Fabrica.CreateConnection();
            conn.ConnectionString = LordaVex.FuncoesWeb.LerWebConfig("ConnStr");
            return conn;
        }

        private static DbCommand NovoComando(DbConnection conn, string strSQL, object[] valores)
        {
            DbCommand cmd = conn.CreateCommand();
            cmd.CommandText = strSQL;
            foreach (object valor in valores)
            {
                DbParameter par = cmd.CreateParameter();
                par.Value = valor ?? DBNull.Value;
                cmd.Parameters.Add(par);
            }
            return cmd;
        }

        /// <summary>The rows that strSQL selects; valores fill its ? parameters in order.</summary>
        public static DataTable FastExecReader(string strSQL, params object[] valores)
        {
            DataTable dt = new DataTable();
            using (DbConnection conn = NovaLigacao())
            {
                conn.Open();
                using (DbDataReader dr = NovoComando(conn, strSQL, valores).ExecuteReader())
                    dt.Load(dr);
            }
            return dt;
        }

        /// <summary>The first field of the first row that strSQL selects, or null when there is none.</summary>
        public static object FastExecScalar(string strSQL, params object[] valores)
        {
            using (DbConnection conn = NovaLigacao())
            {
                conn.Open();
                return NovoComando(conn, strSQL, valores).ExecuteScalar();
            }
        }

        /// <summary>Runs strSQL and returns the rows it affected.</summary>
        public static int FastExecNonQuery(string strSQL, params object[] valores)
        {
            using (DbConnection conn = NovaLigacao())
            {
                conn.Open();
                return NovoComando(conn, strSQL, valores).ExecuteNonQuery();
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
