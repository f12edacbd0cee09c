// Stands in for Microsoft SQL Server Compact (System.Data.SqlServerCe): hands every call on to SQLite through Mono.Data.Sqlite.
using System.Collections;
using System.Collections.Generic;
using System.Data.Common;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    public sealed class SqlCeException : DbException
    {
        /// <summary>
        /// Carries only a message and the inner exception: the Errors collection and NativeError
        /// number of SQL CE's SqlCeException are not given here, and the message is SQLite's own
        /// text.
        /// </summary>
        public SqlCeException(string message, Exception inner) : base(message, inner) { }
    }

    public sealed class SqlCeEngine : IDisposable
    {
        readonly string cs;
        public SqlCeEngine(string connectionString) { cs = connectionString; }
        public void CreateDatabase()
        {
            string path = SqlCeConnection.PathOf(cs);
            if (File.Exists(path)) throw new SqlCeException("The database file already exists: " + path, null);
            SqliteConnection.CreateFile(path);
        }
        public void Dispose() { }
    }

    public sealed class SqlCeConnection : DbConnection
    {
        internal SqliteConnection Inner;
        string cs = "";
        public SqlCeConnection(string connectionString) { cs = connectionString; }

        // The file named by "Data Source=": backslashes become slashes, a leading one meaning the root; other keys are ignored.
        internal static string PathOf(string connectionString)
        {
            foreach (string part in connectionString.Split(';'))
            {
                int eq = part.IndexOf('=');
                if (eq > 0 && part.Substring(0, eq).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase))
                    return part.Substring(eq + 1).Trim().Trim('"', '\'').Replace('\\', '/');
            }
            return "";
        }

        public override string ConnectionString { get => cs; set => cs = value; }
        public override string Database => "";
        public override string DataSource => PathOf(cs);
        public override string ServerVersion => "3.5";
        public override ConnectionState State => Inner?.State ?? ConnectionState.Closed;
        public override void ChangeDatabase(string databaseName) => throw new NotSupportedException();

        public override void Open()
        {
            if (State == ConnectionState.Open) throw new InvalidOperationException("The connection is already open.");
            string path = PathOf(cs);
            if (!File.Exists(path)) throw new SqlCeException("The database file cannot be found. Check the path to the database. [ Data Source = " + path + " ]", null);
            Inner = new SqliteConnection("Data Source=" + path + ";Version=3");
            try { Inner.Open(); }
            catch (SqliteException e) { Inner = null; throw new SqlCeException(e.Message, e); }
        }

        public override void Close() { Inner?.Close(); Inner = null; }
        protected override void Dispose(bool disposing) { if (disposing) Close(); base.Dispose(disposing); }
        /// <summary>
        /// The isolation level is not used, and the transaction returned is SQLite's, not a
        /// SqlCeTransaction as SQL CE returns.
        /// </summary>
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) => Inner.BeginTransaction();
        public new SqlCeCommand CreateCommand() => new SqlCeCommand { Connection = this };
        protected override DbCommand CreateDbCommand() => CreateCommand();
    }

    public sealed class SqlCeParameter : DbParameter
    {
        public SqlCeParameter() { }
        public SqlCeParameter(string name, object value) { ParameterName = name; Value = value; }
        /// <summary>
        /// DbType stays String whatever Value holds, where SQL CE's parameter infers its type from
        /// Value; Build hands SQLite only name and value, so DbType, Size and Direction change
        /// nothing here.
        /// </summary>
        public override DbType DbType { get; set; } = DbType.String;
        public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;
        public override bool IsNullable { get; set; }
        public override string ParameterName { get; set; } = "";
        public override int Size { get; set; }
        public override string SourceColumn { get; set; } = "";
        public override bool SourceColumnNullMapping { get; set; }
        public override DataRowVersion SourceVersion { get; set; } = DataRowVersion.Current;
        public override object Value { get; set; }
        public override void ResetDbType() { DbType = DbType.String; }
    }

    public sealed class SqlCeParameterCollection : DbParameterCollection
    {
        internal readonly List<SqlCeParameter> Items = new List<SqlCeParameter>();
        public SqlCeParameter Add(SqlCeParameter value) { Items.Add(value); return value; }
        public SqlCeParameter AddWithValue(string parameterName, object value) => Add(new SqlCeParameter(parameterName, value));
        public override int Add(object value) { Items.Add((SqlCeParameter)value); return Items.Count - 1; }
        public override void AddRange(Array values) { foreach (object v in values) Add(v); }
        public override void Clear() => Items.Clear();
        public override bool Contains(object value) => Items.Contains(value as SqlCeParameter);
        public override bool Contains(string value) => IndexOf(value) >= 0;
        public override void CopyTo(Array array, int index) => ((ICollection)Items).CopyTo(array, index);
        public override int Count => Items.Count;
        public override IEnumerator GetEnumerator() => Items.GetEnumerator();
        public override int IndexOf(object value) => Items.IndexOf(value as SqlCeParameter);
        public override int IndexOf(string parameterName) => Items.FindIndex(p => string.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase));
        public override void Insert(int index, object value) => Items.Insert(index, (SqlCeParameter)value);
        public override bool IsFixedSize => false;
        public override bool IsReadOnly => false;
        public override bool IsSynchronized => false;
        public override void Remove(object value) => Items.Remove(value as SqlCeParameter);
        public override void RemoveAt(int index) => Items.RemoveAt(index);
        public override void RemoveAt(string parameterName) => Items.RemoveAt(IndexOf(parameterName));
        public override object SyncRoot => Items;
        protected override DbParameter GetParameter(int index) => Items[index];
        protected override DbParameter GetParameter(string parameterName) => Items[IndexOf(parameterName)];
        protected override void SetParameter(int index, DbParameter value) => Items[index] = (SqlCeParameter)value;
        protected override void SetParameter(string parameterName, DbParameter value) => Items[IndexOf(parameterName)] = (SqlCeParameter)value;
    }

    public sealed class SqlCeCommand : DbCommand
    {
        public SqlCeCommand() { }
        public override string CommandText { get; set; } = "";
        public override int CommandTimeout { get; set; }
        /// <summary>
        /// CommandType is never read: Build always runs CommandText as SQL, where SQL CE opens the
        /// named table for TableDirect.
        /// </summary>
        public override CommandType CommandType { get; set; } = CommandType.Text;
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get; set; }
        public new SqlCeConnection Connection { get; set; }
        protected override DbConnection DbConnection { get => Connection; set => Connection = (SqlCeConnection)value; }
        public new SqlCeParameterCollection Parameters { get; } = new SqlCeParameterCollection();
        protected override DbParameterCollection DbParameterCollection => Parameters;
        protected override DbTransaction DbTransaction { get; set; }
        public override void Cancel() { }
        public override void Prepare() { }
        public new SqlCeParameter CreateParameter() => new SqlCeParameter();
        protected override DbParameter CreateDbParameter() => CreateParameter();

        // The SQLite command for this text and these parameters, in SQLite's dialect.
        SqliteCommand Build()
        {
            if (Connection?.Inner == null) throw new InvalidOperationException("ExecuteNonQuery requires an open and available Connection. The connection's current state is Closed.");
            var c = new SqliteCommand(SqlCeDialect.Translate(CommandText, Connection.Inner), Connection.Inner);
            foreach (SqlCeParameter p in Parameters.Items)
                c.Parameters.Add(new SqliteParameter(p.ParameterName, p.Value ?? DBNull.Value));
            return c;
        }

        T Run<T>(Func<SqliteCommand, T> f)
        {
            try { using (var c = Build()) return f(c); }
            catch (SqliteException e) { throw new SqlCeException(e.Message, e); }
        }

        public override int ExecuteNonQuery() => Run(c => c.ExecuteNonQuery());
        public override object ExecuteScalar() => Run(c => c.ExecuteScalar());
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            try { return Build().ExecuteReader(behavior); }
            catch (SqliteException e) { throw new SqlCeException(e.Message, e); }
        }
    }

    public sealed class SqlCeRowUpdatedEventArgs : RowUpdatedEventArgs
    {
        public SqlCeRowUpdatedEventArgs(DataRow row, IDbCommand command, StatementType statementType, DataTableMapping tableMapping)
            : base(row, command, statementType, tableMapping) { }
    }

    public delegate void SqlCeRowUpdatedEventHandler(object sender, SqlCeRowUpdatedEventArgs e);

    public sealed class SqlCeDataAdapter : DbDataAdapter
    {
        public SqlCeDataAdapter() { }
        public SqlCeDataAdapter(SqlCeCommand selectCommand) { SelectCommand = selectCommand; }
        public new SqlCeCommand SelectCommand { get => (SqlCeCommand)base.SelectCommand; set => base.SelectCommand = value; }
        public event SqlCeRowUpdatedEventHandler RowUpdated;
        /// <summary>
        /// Internal and with the general RowUpdatingEventArgs, where SQL CE's adapter has a public
        /// RowUpdating event with its own handler type; here only the command builder subscribes.
        /// </summary>
        internal event EventHandler<RowUpdatingEventArgs> RowUpdating;
        protected override RowUpdatedEventArgs CreateRowUpdatedEvent(DataRow dataRow, IDbCommand command, StatementType statementType, DataTableMapping tableMapping)
            => new SqlCeRowUpdatedEventArgs(dataRow, command, statementType, tableMapping);
        protected override void OnRowUpdated(RowUpdatedEventArgs value) => RowUpdated?.Invoke(this, (SqlCeRowUpdatedEventArgs)value);
        protected override void OnRowUpdating(RowUpdatingEventArgs value) => RowUpdating?.Invoke(this, value);

        // One SQLite transaction around the whole batch: committing every row on its own takes milliseconds a row.
        protected override int Update(DataRow[] dataRows, DataTableMapping tableMapping)
        {
            SqliteConnection cn = SelectCommand?.Connection?.Inner;
            if (cn == null) return base.Update(dataRows, tableMapping);
            using (SqliteTransaction t = cn.BeginTransaction())
            {
                // Should a row throw, Commit is skipped and disposing the transaction rolls back
                // every row of this call, where SQL CE without a transaction keeps the rows
                // written before the failing one.
                int n = base.Update(dataRows, tableMapping);
                t.Commit();
                return n;
            }
        }
    }

    public sealed class SqlCeCommandBuilder : DbCommandBuilder
    {
        public SqlCeCommandBuilder(SqlCeDataAdapter adapter) { QuotePrefix = "["; QuoteSuffix = "]"; DataAdapter = adapter; }
        public new SqlCeCommand GetInsertCommand() => (SqlCeCommand)base.GetInsertCommand();
        /// <summary>
        /// Left empty, so the builder's parameters keep their default String type, where SQL CE's
        /// builder sets each one's type from the column schema.
        /// </summary>
        protected override void ApplyParameterInfo(DbParameter parameter, DataRow row, StatementType statementType, bool whereClause) { }
        protected override string GetParameterName(int parameterOrdinal) => "@p" + parameterOrdinal;
        protected override string GetParameterName(string parameterName) => "@" + parameterName;
        protected override string GetParameterPlaceholder(int parameterOrdinal) => "@p" + parameterOrdinal;
        protected override void SetRowUpdatingHandler(DbDataAdapter adapter)
        {
            if (adapter == DataAdapter) ((SqlCeDataAdapter)adapter).RowUpdating -= Updating;
            else ((SqlCeDataAdapter)adapter).RowUpdating += Updating;
        }
        void Updating(object sender, RowUpdatingEventArgs e) => RowUpdatingHandler(e);
    }

    // SQL Server CE's dialect, as the program sends it, turned into SQLite's.
    static class SqlCeDialect
    {
        static readonly Regex Tokens = new Regex(@"'(?:[^']|'')*'|\s+|\[[^\]]*\]|@@?\w+|[A-Za-z_][\w$#]*(?:\.(?:[A-Za-z_][\w$#]*|\[[^\]]*\]))*|\d+(?:\.\d+)?|.", RegexOptions.Singleline);
        static readonly string[] TextFunctions = { "rtrim", "ltrim", "upper", "lower", "substring", "replace" };

        internal static string Translate(string sql, SqliteConnection cn)
        {
            Match ddl = Regex.Match(sql, @"^\s*(create\s+table|alter\s+table)\s+(\[[^\]]+\]|[\w.]+)\s*(\(|add\b(\s+column\b)?)(.*)$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (ddl.Success) return Ddl(ddl.Groups[1].Value.ToLowerInvariant().StartsWith("create"), ddl.Groups[2].Value, ddl.Groups[5].Value);
            List<string> t = Tokens.Matches(sql).Cast<Match>().Select(m => m.Value).ToList();
            HashSet<string> textColumns = null;
            bool IsText(int start, int end)
            {
                string a = t[start];
                if (a.StartsWith("'")) return true;
                if (a == "(") return t.Skip(start).Take(end - start).Contains("||");
                if (!char.IsLetter(a[0]) && a[0] != '[') return false;
                if (end > start) return TextFunctions.Contains(a.ToLowerInvariant());
                if (textColumns == null) textColumns = TextColumns(cn);
                return textColumns.Contains(a.Substring(a.LastIndexOf('.') + 1).Trim('[', ']'));
            }
            for (int i = 0; i < t.Count; i++)
            {
                if (t[i].Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase)) t[i] = "last_insert_rowid()";
                if (t[i] != "+") continue;
                int l = Skip(t, i, -1), r = Skip(t, i, 1);
                if (l < 0 || r >= t.Count || "(,=<>+-*/".Contains(t[l]) || Regex.IsMatch(t[l], "^(select|where|and|or|then|else|when|set)$", RegexOptions.IgnoreCase)) continue;
                // The left operand: a literal, a column, a (group) or a function call; a chain already joining text stays text.
                int ls = l;
                if (t[l] == ")") { ls = Match(t, l, -1); int f = Skip(t, ls, -1); if (f >= 0 && char.IsLetter(t[f][0])) ls = f; }
                int before = Skip(t, ls, -1);
                int re = r;
                int open = Skip(t, r, 1);
                if (char.IsLetter(t[r][0]) && open < t.Count && t[open] == "(") re = Match(t, open, 1);
                else if (t[r] == "(") re = Match(t, r, 1);
                // SQL CE picks addition or concatenation from the operands' real types; here +
                // becomes || when the chain already joins text, or either side is a quoted
                // literal, a group holding ||, a call of a TextFunctions name, or a bare column
                // that is text in some table. For example, name + ' ' turns into name || ' '.
                if ((before >= 0 && t[before] == "||") || IsText(ls, l) || IsText(r, re)) t[i] = "||";
            }
            // Trimmed text compares, groups and sorts without regard to case, as the column itself does.
            for (int i = 0; i < t.Count; i++)
            {
                int open = Skip(t, i, 1);
                if ((t[i].Equals("rtrim", StringComparison.OrdinalIgnoreCase) || t[i].Equals("ltrim", StringComparison.OrdinalIgnoreCase)) && open < t.Count && t[open] == "(")
                    t[Match(t, open, 1)] += " COLLATE NOCASE";
            }
            return string.Concat(t);
        }

        static int Skip(List<string> t, int i, int step)
        {
            do i += step; while (i >= 0 && i < t.Count && string.IsNullOrWhiteSpace(t[i]));
            return i;
        }

        // The index of the parenthesis matching the one at i, walking in the direction of step.
        static int Match(List<string> t, int i, int step)
        {
            int depth = 0;
            for (; i >= 0 && i < t.Count; i += step)
            {
                if (t[i] == "(") depth += step;
                else if (t[i] == ")") depth -= step;
                if (depth == 0) return i;
            }
            return i - step;
        }

        static HashSet<string> TextColumns(SqliteConnection cn)
        {
            var set = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            // Takes every char or text column of every table in the file, so a name that is text
            // in one table counts as text wherever it appears.
            using (var c = new SqliteCommand("select p.name from sqlite_master m join pragma_table_info(m.name) p where m.type='table' and (p.type like '%char%' or p.type like '%text%')", cn))
            using (var r = c.ExecuteReader())
                while (r.Read()) set.Add(r.GetString(0));
            return set;
        }

        // CREATE TABLE t (columns) and ALTER TABLE t ADD columns: IDENTITY becomes SQLite's autoincrement key, text
        // columns compare without regard to case, and a bit column keeps 0 or 1 (SQL CE stores 1 for any other value).
        static string Ddl(bool create, string table, string rest)
        {
            // The column list runs to the parenthesis closing the one before rest (CREATE), or to the end (ALTER).
            var parts = new List<string>();
            int depth = 0, from = 0, end = rest.Length;
            for (int i = 0; i <= rest.Length; i++)
            {
                if (i == rest.Length || (rest[i] == ',' && depth == 0) || (rest[i] == ')' && depth == 0 && create))
                {
                    parts.Add(rest.Substring(from, i - from).Trim());
                    from = i + 1;
                    if (i < rest.Length && rest[i] == ')') { end = i; break; }
                }
                else if (rest[i] == '(') depth++;
                else if (rest[i] == ')') depth--;
            }
            string identity = null;
            var bits = new List<string>();
            for (int i = 0; i < parts.Count; i++)
            {
                Match c = Regex.Match(parts[i], @"^(\[[^\]]+\]|\w+)\s+(\w+(\s*\([^)]*\))?)(.*)$", RegexOptions.Singleline);
                if (!c.Success || Regex.IsMatch(c.Groups[1].Value, "^(constraint|primary|unique|foreign|check)$", RegexOptions.IgnoreCase)) continue;
                string name = c.Groups[1].Value, type = c.Groups[2].Value, tail = c.Groups[4].Value;
                // SQLite's NOCASE folds only ASCII letters, so accented capitals and lower-case
                // letters still differ, which SQL CE's case-insensitive collation treats as equal.
                if (Regex.IsMatch(tail, @"\bidentity\b", RegexOptions.IgnoreCase)) { identity = name.Trim('[', ']'); parts[i] = name + " INTEGER PRIMARY KEY AUTOINCREMENT"; }
                else if (Regex.IsMatch(type, @"^n?(var)?char\b|^n?text$", RegexOptions.IgnoreCase)) parts[i] = name + " " + type + " COLLATE NOCASE" + tail;
                else if (type.Equals("bit", StringComparison.OrdinalIgnoreCase)) bits.Add(name);
            }
            // The identity column is the key now: a separate primary key on it goes.
            if (identity != null) parts.RemoveAll(p => Regex.IsMatch(p, @"^(constraint\s+\S+\s+)?primary\s+key\s*\(\s*\[?" + Regex.Escape(identity) + @"\]?\s*\)$", RegexOptions.IgnoreCase));
            string sql = create ? "CREATE TABLE " + table + " (" + string.Join(", ", parts) + ")" + rest.Substring(Math.Min(end + 1, rest.Length))
                : string.Join("; ", parts.Select(p => "ALTER TABLE " + table + " ADD " + p));
            string tb = table.Trim('[', ']');
            foreach (string b in bits.Select(b => b.Trim('[', ']')))
                foreach (string on in new[] { "INSERT", "UPDATE OF [" + b + "]" })
                    sql += "; CREATE TRIGGER [" + tb + "_" + b + "_" + on.Substring(0, 1) + "] AFTER " + on + " ON [" + tb + "] WHEN NEW.[" + b + "] NOT IN (0, 1) BEGIN UPDATE [" + tb + "] SET [" + b + "] = 1 WHERE rowid = NEW.rowid; END";
            return sql;
        }
    }
}
