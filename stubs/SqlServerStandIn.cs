// Stand-in for SQL Server and its OLE DB provider (sqloledb), which can't be had here: an ADO.NET
// provider that takes the OLE DB connection string and the project's T-SQL and runs them on
// PostgreSQL through System.Data.Odbc and the psqlODBC driver. sqlserver.sql beside it adds the
// SQL Server built-ins that the project's SQL calls. web.config registers it under the invariant
// name that its setting ProviderOLEDB names.
using System;
using System.Data;
using System.Data.Common;
using System.Data.Odbc;
using System.Text.RegularExpressions;

namespace Stubs
{
    public sealed class SqlServerStandInFactory : DbProviderFactory
    {
        public static readonly SqlServerStandInFactory Instance = new SqlServerStandInFactory();

        public override DbConnection CreateConnection() { return new StandInConnection(); }
        public override DbCommand CreateCommand() { return new StandInCommand(); }
        public override DbParameter CreateParameter() { return new OdbcParameter(); }
        public override DbDataAdapter CreateDataAdapter() { return new StandInDataAdapter(); }

        /// <summary>
        /// The ODBC connection string for an OLE DB one: Data Source (host[,port]), Initial Catalog,
        /// User ID and Password.
        /// </summary>
        public static string OdbcConnectionString(string oleDb)
        {
            DbConnectionStringBuilder ole = new DbConnectionStringBuilder { ConnectionString = oleDb };
            string[] server = Convert.ToString(ole["Data Source"]).Split(',');
            return "Driver={PostgreSQL Unicode};Server=" + server[0] + ";Port=" + (server.Length > 1 ? server[1] : "5432")
                + ";Database=" + ole["Initial Catalog"] + ";Uid=" + ole["User ID"] + ";Pwd=" + ole["Password"] + ";BoolsAsChar=0";
        }

        /// <summary>
        /// The T-SQL forms PostgreSQL reads differently: DatePart(HOUR ,x) gets its part quoted,
        /// SELECT Top N becomes LIMIT N (a union branch wrapped in parentheses), and UPDATE T SET T.col=
        /// loses the table name before the column. A UNION comes back sorted with NULL first, as SQL
        /// Server returns it (the pages' lists put their blank row first that way).
        /// </summary>
        public static string Rewrite(string sql)
        {
            sql = Regex.Replace(sql, @"\bDatePart\s*\(\s*(\w+)\s*,", "DatePart('$1' ,", RegexOptions.IgnoreCase);
            sql = Regex.Replace(sql, @"\bUPDATE\s+(\w+)\s+SET\s+\1\.", "UPDATE $1 SET ", RegexOptions.IgnoreCase);
            Regex top = new Regex(@"\bSELECT\s+Top\s+(\d+)\s+", RegexOptions.IgnoreCase);
            for (Match m = top.Match(sql); m.Success; m = top.Match(sql))
            {
                int end = EndOfSelect(sql, m.Index + m.Length);
                string body = "SELECT " + sql.Substring(m.Index + m.Length, end - m.Index - m.Length).TrimEnd() + " LIMIT " + m.Groups[1].Value;
                if (!sql.Substring(0, m.Index).TrimEnd().EndsWith("("))
                    body = "(" + body + ")";
                sql = sql.Substring(0, m.Index) + body + " " + sql.Substring(end).TrimStart();
            }
            MatchCollection unions = Regex.Matches(sql, @"\bUNION\b", RegexOptions.IgnoreCase);
            if (unions.Count > 0)
            {
                if (!Regex.IsMatch(sql.Substring(unions[unions.Count - 1].Index), @"\bORDER\s+BY\b", RegexOptions.IgnoreCase))
                    sql += " ORDER BY 1 NULLS FIRST";
                else
                    sql = Regex.Replace(sql, @"(\bORDER\s+BY\s+[\w.]+)\s*$", "$1 NULLS FIRST", RegexOptions.IgnoreCase);
            }
            return sql;
        }

        private static readonly Regex UnionAt = new Regex(@"\GUNION\b", RegexOptions.IgnoreCase);

        // Where the SELECT that starts before i ends: at the parenthesis that closes around it, at a
        // UNION beside it, or at the end of the text. Quoted text is skipped.
        private static int EndOfSelect(string sql, int i)
        {
            int depth = 0;
            for (; i < sql.Length; i++)
            {
                char c = sql[i];
                if (c == '\'')
                    i = sql.IndexOf('\'', i + 1);
                else if (c == '(')
                    depth++;
                else if (c == ')' && depth-- == 0)
                    return i;
                else if (depth == 0 && UnionAt.IsMatch(sql, i) && (i == 0 || !char.IsLetterOrDigit(sql[i - 1])))
                    return i;
            }
            return sql.Length;
        }
    }

    public sealed class StandInConnection : DbConnection
    {
        internal readonly OdbcConnection Odbc = new OdbcConnection();
        private string connectionString;

        public override string ConnectionString
        {
            get { return connectionString; }
            set { connectionString = value; Odbc.ConnectionString = SqlServerStandInFactory.OdbcConnectionString(value); }
        }
        public override string Database { get { return Odbc.Database; } }
        public override string DataSource { get { return Odbc.DataSource; } }
        public override string ServerVersion { get { return Odbc.ServerVersion; } }
        public override ConnectionState State { get { return Odbc.State; } }
        public override void ChangeDatabase(string databaseName) { Odbc.ChangeDatabase(databaseName); }
        public override void Close() { Odbc.Close(); }
        public override void Open() { Odbc.Open(); }
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) { return Odbc.BeginTransaction(isolationLevel); }
        protected override DbCommand CreateDbCommand() { return new StandInCommand { Connection = this }; }
        protected override void Dispose(bool disposing) { if (disposing) Odbc.Dispose(); base.Dispose(disposing); }
    }

    public sealed class StandInCommand : DbCommand
    {
        private readonly OdbcCommand odbc = new OdbcCommand();
        private StandInConnection connection;

        public override string CommandText { get; set; }
        public override int CommandTimeout { get { return odbc.CommandTimeout; } set { odbc.CommandTimeout = value; } }
        public override CommandType CommandType { get { return odbc.CommandType; } set { odbc.CommandType = value; } }
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get { return odbc.UpdatedRowSource; } set { odbc.UpdatedRowSource = value; } }
        protected override DbConnection DbConnection
        {
            get { return connection; }
            set { connection = (StandInConnection)value; odbc.Connection = connection == null ? null : connection.Odbc; }
        }
        protected override DbParameterCollection DbParameterCollection { get { return odbc.Parameters; } }
        protected override DbTransaction DbTransaction { get { return odbc.Transaction; } set { odbc.Transaction = (OdbcTransaction)value; } }
        public override void Cancel() { odbc.Cancel(); }
        public override void Prepare() { }
        protected override DbParameter CreateDbParameter() { return odbc.CreateParameter(); }

        private OdbcCommand Ready()
        {
            odbc.CommandText = SqlServerStandInFactory.Rewrite(CommandText);
            return odbc;
        }
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) { return Ready().ExecuteReader(behavior); }
        public override int ExecuteNonQuery() { return Ready().ExecuteNonQuery(); }
        public override object ExecuteScalar() { return Ready().ExecuteScalar(); }
    }

    public sealed class StandInDataAdapter : DbDataAdapter
    {
    }
}
