// Stands in for SQL Server: one connection's database, kept as a SQLite file. Splits a T-SQL batch into
// statements, turns each into SQLite SQL (identity, top, constraints, catalog views, xp_msver) and runs it.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;
using SQLitePCL;

namespace SqlServerStandIn {
	class Token {
		public char Kind; // w word, q quoted name, s string, n number, p punctuation
		public string Text;
		public string Lower { get { return Kind == 'w' ? Text.ToLowerInvariant() : null; } }
		public bool Is(string word) { return Kind == 'w' && string.Equals(Text, word, StringComparison.OrdinalIgnoreCase); }
		public bool IsP(string p) { return Kind == 'p' && Text == p; }
	}

	class Engine : IDisposable {
		public static string Folder;
		public const string ProductName = "SQL Server stand-in";
		public const byte Major = 15, Minor = 0;
		public const int Build = 2000;
		public string Name;
		public long TransactionId;
		SqliteConnection connection;
		sqlite3 db;
		bool inTransaction, catalogReady;
		static long lastTransaction;

		public Engine(string database) {
			if(!Open(database)) throw new SqlError(4060, "Cannot open database \"" + database + "\" requested by the login. The login failed.");
		}
		public void Dispose() {
			if(connection != null) connection.Dispose();
		}
		static string PathOf(string name) {
			if(name.Length == 0 || name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 || name.StartsWith("."))
				throw new SqlError(102, "Incorrect database name '" + name + "'.");
			return Path.Combine(Folder, name.ToLowerInvariant() + ".sqlite");
		}
		bool Open(string name) {
			if(!File.Exists(PathOf(name))) return false;
			Dispose();
			connection = Connect(name, false);
			db = connection.Handle;
			Name = name;
			inTransaction = catalogReady = false;
			return true;
		}
		static SqliteConnection Connect(string name, bool create) {
			SqliteConnection c = new SqliteConnection("Data Source=" + PathOf(name) + ";Mode=" + (create ? "ReadWriteCreate" : "ReadWrite") + ";Pooling=False");
			c.Open();
			CompareInfo compare = CultureInfo.InvariantCulture.CompareInfo;
			c.CreateCollation("CI", (a, b) => compare.Compare(a.TrimEnd(' '), b.TrimEnd(' '), CompareOptions.IgnoreCase));
			c.CreateFunction<object, object, long?>("like", (p, v) => Like(p, v, null), true);
			c.CreateFunction<object, object, object, long?>("like", (p, v, e) => Like(p, v, e), true);
			// A locked database is waited on for at most 30 seconds and then reported as error
			// 1222. SQL Server by default waits for a lock without limit unless SET LOCK_TIMEOUT
			// is given.
			raw.sqlite3_busy_timeout(c.Handle, 30000);
			using(SqliteCommand cmd = c.CreateCommand()) {
				cmd.CommandText = "pragma journal_mode=WAL; pragma temp_store=memory; create table if not exists __meta(kind text, name text collate CI, tbl text collate CI, cols text, reftbl text, refcols text)";
				cmd.ExecuteNonQuery();
			}
			return c;
		}
		public static void CreateDatabase(string name, bool ifMissing) {
			if(File.Exists(PathOf(name))) {
				if(ifMissing) return;
				throw new SqlError(1801, "Database '" + name + "' already exists. Choose a different database name.");
			}
			Connect(name, true).Dispose();
		}

		#region Transactions
		public long Begin() {
			if(!inTransaction) {
				// BEGIN IMMEDIATE takes the write lock of the whole database file. A second
				// connection cannot write until this transaction ends, where SQL Server locks only
				// the rows or pages touched.
				Exec("begin immediate");
				inTransaction = true;
				TransactionId = ++lastTransaction;
			}
			return TransactionId;
		}
		/// <summary>
		/// COMMIT here, and ROLLBACK below, do nothing when no transaction is open, whereas SQL
		/// Server raises error 3902 or 3903.
		/// </summary>
		public void Commit() {
			if(inTransaction) Exec("commit");
			inTransaction = false;
		}
		public void Rollback() {
			if(inTransaction && raw.sqlite3_get_autocommit(db) == 0) Exec("rollback");
			inTransaction = false;
		}
		public void Reset(string loginDb) {
			Rollback();
			if(!string.Equals(Name, loginDb, StringComparison.OrdinalIgnoreCase)) Open(loginDb);
		}
		#endregion

		#region Batches
		public void Execute(string sql, Dictionary<string, object> parameters, TokenWriter w, bool rpc) {
			List<List<Token>> statements = Split(Tokenize(sql));
			int done = rpc ? 0xFF : 0xFD;
			// The first failing statement ends the batch: later statements are not run, and only
			// the results of earlier ones stay written. For most errors, such as a constraint
			// violation, SQL Server ends only that statement and goes on with the batch.
			try {
				for(int i = 0; i < statements.Count; i++) {
					TokenWriter part = new TokenWriter();
					Statement(statements[i], parameters, part, done, rpc || i < statements.Count - 1 ? 1 : 0);
					w.Bytes(part.ToArray());
				}
				if(rpc) {
					w.ReturnStatus(0);
					w.Done(0xFE, 0, 0, 0);
				} else if(statements.Count == 0)
					w.Done(0xFD, 0, 0, 0);
			} catch(Exception e) {
				SqlError error = e as SqlError ?? new SqlError(50000, e.Message);
				w.Error(error.Number, error.Message);
				w.Done(rpc ? 0xFE : 0xFD, 0x02, 0, 0);
				if(inTransaction && raw.sqlite3_get_autocommit(db) != 0) inTransaction = false;
			}
		}
		void Statement(List<Token> t, Dictionary<string, object> parameters, TokenWriter w, int done, int more) {
			string first = t[0].Lower, second = t.Count > 1 ? t[1].Lower : null;
			if(t.Exists(x => x.Is("xp_msver"))) {
				XpMsver(t, w, done, more);
				return;
			}
			switch(first) {
				case "create":
					if(second == "database") CreateDatabase(t[2].Text, false);
					else if(second == "table") CreateTable(t);
					else if(t.Exists(x => x.Is("index"))) CreateIndex(t);
					else goto default;
					break;
				case "alter": AlterTable(t); break;
				case "drop": Drop(t); break;
				case "use": {
					string old = Name;
					if(!Open(t[1].Text)) throw new SqlError(911, "Database '" + t[1].Text + "' does not exist. Make sure that the name is entered correctly.");
					w.EnvChange(1, Name, old);
					break;
				}
				// Every SET statement is accepted and ignored, while SQL Server applies the
				// option. For example, SET NOCOUNT ON still leaves row counts in the reply here.
				case "set": break;
				case "begin": Begin(); break;
				case "commit": Commit(); break;
				case "rollback": Rollback(); break;
				default:
					if(t.Exists(x => x.Kind == 'w' && Catalog.Contains(x.Text))) RefreshCatalog();
					Run(Translate(t, 0, t.Count), parameters, w, done, more, first);
					return;
			}
			w.Done(done, more, 0, 0);
		}

		static readonly Regex TokenPattern = new Regex(@"\s+|--[^\n]*|/\*.*?\*/|(?<q>\[(?:[^\]]|\]\])*\])|(?<q>""(?:[^""]|"""")*"")|(?<s>N?'(?:[^']|'')*')|(?<n>\d+(?:\.\d+)?(?:[eE][+-]?\d+)?)|(?<w>@{0,2}[\p{L}_#][\p{L}\p{N}_#$@]*)|(?<p><>|<=|>=|!=|.)", RegexOptions.Singleline | RegexOptions.Compiled);
		static List<Token> Tokenize(string sql) {
			List<Token> tokens = new List<Token>();
			foreach(Match m in TokenPattern.Matches(sql)) {
				if(m.Groups["q"].Success) tokens.Add(new Token { Kind = 'q', Text = m.Value.Substring(1, m.Value.Length - 2).Replace(m.Value[0] == '[' ? "]]" : "\"\"", m.Value[0] == '[' ? "]" : "\"") });
				else if(m.Groups["s"].Success) tokens.Add(new Token { Kind = 's', Text = m.Value.Substring(m.Value.IndexOf('\'') + 1).TrimEnd('\'').Replace("''", "'") });
				else if(m.Groups["n"].Success) tokens.Add(new Token { Kind = 'n', Text = m.Value });
				else if(m.Groups["w"].Success) tokens.Add(new Token { Kind = 'w', Text = m.Value });
				else if(m.Groups["p"].Success) tokens.Add(new Token { Kind = 'p', Text = m.Value });
			}
			return tokens;
		}
		static readonly HashSet<string> Starters = new HashSet<string> { "select", "insert", "update", "delete", "create", "alter", "drop", "use", "set", "begin", "commit", "rollback", "exec", "execute", "declare", "truncate" };
		// Splits a batch at ";" and where a new statement begins without one, as T-SQL allows.
		static List<List<Token>> Split(List<Token> tokens) {
			List<List<Token>> result = new List<List<Token>>();
			List<Token> current = new List<Token>();
			int depth = 0;
			foreach(Token t in tokens) {
				if(t.IsP(";") && depth == 0) {
					if(current.Count > 0) result.Add(current);
					current = new List<Token>();
					continue;
				}
				if(t.IsP("(")) depth++;
				if(t.IsP(")")) depth--;
				if(depth == 0 && current.Count > 0 && t.Kind == 'w' && Starters.Contains(t.Lower)) {
					string first = current[0].Lower, previous = current[current.Count - 1].Lower;
					bool inside = previous == "union" || previous == "all" || previous == "except" || previous == "intersect" || previous == "on"
						|| (t.Lower == "select" && (first == "create" || (first == "insert" && !current.Exists(x => x.Is("values") || x.Is("default")))))
						|| (first == "alter" && (t.Lower == "drop" || t.Lower == "set")) || (first == "update" && t.Lower == "set");
					if(!inside) {
						result.Add(current);
						current = new List<Token>();
					}
				}
				current.Add(t);
			}
			if(current.Count > 0) result.Add(current);
			return result;
		}
		#endregion

		#region T-SQL to SQLite
		static string Quote(string name) { return "`" + name.Replace("`", "``") + "`"; }
		static string Render(Token t) {
			return t.Kind == 'q' ? Quote(t.Text) : t.Kind == 's' ? "'" + t.Text.Replace("'", "''") + "'" : t.Text;
		}
		static bool IsP(List<Token> t, int i, string p) { return i < t.Count && t[i].IsP(p); }
		static string Word(List<Token> t, int i) { return i < t.Count ? t[i].Lower : null; }

		// Renders tokens [start, end) as SQLite SQL.
		static string Translate(List<Token> t, int start, int end) {
			StringBuilder sb = new StringBuilder();
			Stack<KeyValuePair<int, string>> limits = new Stack<KeyValuePair<int, string>>();
			int depth = 0;
			Action<string> add = s => {
				if(sb.Length > 0 && s != "." && sb[sb.Length - 1] != '.') sb.Append(' ');
				sb.Append(s);
			};
			for(int i = start; i < end; i++) {
				Token x = t[i];
				string w = x.Lower;
				if((w == "dbo" || (x.Kind == 'q' && x.Text == "dbo")) && IsP(t, i + 1, ".")) {
					i++;
					continue;
				}
				if(w == "information_schema" && IsP(t, i + 1, ".") && i + 2 < end) {
					add(Quote("INFORMATION_SCHEMA." + t[i + 2].Text.ToUpperInvariant()));
					i += 2;
					continue;
				}
				// Both @@IDENTITY and SCOPE_IDENTITY() become SQLite's last rowid inserted on this
				// connection. SQL Server ties both to identity columns, giving NULL after an
				// insert into a table without one, and limits SCOPE_IDENTITY() to the current
				// scope.
				if(w == "@@identity" || w == "scope_identity") {
					add(w == "@@identity" ? "last_insert_rowid()" : "last_insert_rowid");
					continue;
				}
				if(w == "getdate" && IsP(t, i + 2, ")")) {
					add("strftime('%Y-%m-%d %H:%M:%f','now','localtime')");
					i += 2;
					continue;
				}
				if(w == "isnull") { add("ifnull"); continue; }
				if(w == "len") { add("length"); continue; }
				if(w == "select") {
					add("select");
					int j = i + 1;
					if(Word(t, j) == "distinct" || Word(t, j) == "all") add(t[j++].Text);
					if(Word(t, j) == "top") {
						bool paren = IsP(t, j + 1, "(");
						string count = t[j + (paren ? 2 : 1)].Text;
						j += paren ? 4 : 2;
						if(Word(t, j) == "percent") throw new SqlError(50000, "TOP ... PERCENT is not supported by the SQL Server stand-in.");
						limits.Push(new KeyValuePair<int, string>(depth, count));
					}
					i = j - 1;
					continue;
				}
				if(x.IsP("(")) depth++;
				if(x.IsP(")")) {
					if(limits.Count > 0 && limits.Peek().Key == depth) add("limit " + limits.Pop().Value);
					depth--;
				}
				add(Render(x));
			}
			while(limits.Count > 0) add("limit " + limits.Pop().Value);
			return sb.ToString();
		}

		static readonly HashSet<string> ColumnKeywords = new HashSet<string> { "null", "not", "identity", "default", "constraint", "primary", "unique", "references", "check", "collate" };
		static readonly HashSet<string> ConstraintStarts = new HashSet<string> { "constraint", "primary", "unique", "foreign", "check" };

		// "[c] int identity not null" and the like, as a SQLite column definition; a column's own primary key
		// or unique constraint goes to constraints, to be added as the table's.
		string ColumnDefinition(List<Token> item, bool alter, List<List<Token>> constraints) {
			int k = 1;
			StringBuilder type = new StringBuilder();
			for(; k < item.Count && !(item[k].Kind == 'w' && ColumnKeywords.Contains(item[k].Lower)); k++) {
				if(item[k].Is("max")) {
					type.Length--;
					k++;
					continue;
				}
				if(item[k].Kind == 'w' && type.Length > 0 && char.IsLetter(type[type.Length - 1])) type.Append(' ');
				type.Append(item[k].Text);
			}
			List<Token> rest = item.GetRange(k, item.Count - k);
			int key = rest.FindIndex(x => x.Is("primary") || x.Is("unique"));
			if(key >= 0) {
				int from = key >= 2 && rest[key - 2].Is("constraint") ? key - 2 : key, to = key + (rest[key].Is("primary") ? 2 : 1);
				while(Word(rest, to) == "clustered" || Word(rest, to) == "nonclustered") to++;
				List<Token> constraint = rest.GetRange(from, to - from);
				constraint.AddRange(new[] { new Token { Kind = 'p', Text = "(" }, item[0], new Token { Kind = 'p', Text = ")" } });
				constraints.Add(constraint);
				rest.RemoveRange(from, to - from);
			}
			// Any IDENTITY column becomes an integer primary key autoincrement. Its seed and
			// increment are ignored, its declared type such as bigint is replaced by integer, and
			// it becomes the table's primary key even where SQL Server would have none.
			if(rest.Exists(x => x.Is("identity")))
				return Quote(item[0].Text) + " integer primary key autoincrement";
			int collate = rest.FindIndex(x => x.Is("collate"));
			if(collate >= 0) rest.RemoveRange(collate, 2);
			rest.RemoveAll(x => x.Is("clustered") || x.Is("nonclustered"));
			int not = rest.FindIndex(x => x.Is("not"));
			// A column added by ALTER TABLE as NOT NULL without DEFAULT loses NOT NULL and allows
			// nulls. SQL Server keeps it NOT NULL and refuses to add it when the table already has
			// rows.
			if(alter && not >= 0 && Word(rest, not + 1) == "null" && !rest.Exists(x => x.Is("default"))) rest.RemoveRange(not, 2);
			string text = type.ToString().ToLowerInvariant();
			bool isText = Regex.IsMatch(text, "^(n?var)?char|^n?text|^sysname");
			return Quote(item[0].Text) + " " + type + " " + Translate(rest, 0, rest.Count) + (isText ? " collate CI" : "");
		}
		// Splits "( a, b(1,2), c )" starting at the "(" at t[i] into items at its top-level commas.
		static List<List<Token>> Items(List<Token> t, int i, int end) {
			List<List<Token>> items = new List<List<Token>>();
			List<Token> current = new List<Token>();
			int depth = 0;
			for(; i < end; i++) {
				if(t[i].IsP("(") && depth++ == 0) continue;
				if(t[i].IsP(")") && --depth == 0) break;
				if(t[i].IsP(",") && depth == 1) {
					items.Add(current);
					current = new List<Token>();
					continue;
				}
				current.Add(t[i]);
			}
			if(current.Count > 0) items.Add(current);
			return items;
		}
		static List<string> ColumnList(List<Token> t, ref int k) {
			List<string> columns = new List<string>();
			if(!IsP(t, k, "(")) throw new SqlError(102, "Incorrect syntax near '" + (k < t.Count ? t[k].Text : "") + "'.");
			for(k++; k < t.Count && !t[k].IsP(")"); k++)
				if(!t[k].IsP(",") && !t[k].Is("asc") && !t[k].Is("desc")) columns.Add(t[k].Text);
			k++;
			return columns;
		}
		static string TableName(List<Token> t, ref int k) {
			if(IsP(t, k + 1, ".")) k += 2;
			return t[k++].Text;
		}
		bool TableExists(string table) {
			return Query("select count(*) from sqlite_master where type in ('table','view') and name = ? collate nocase", table)[0][0] is long n && n > 0;
		}

		void CreateTable(List<Token> t) {
			int k = 2;
			string table = TableName(t, ref k);
			List<string> columns = new List<string>();
			List<List<Token>> constraints = new List<List<Token>>();
			foreach(List<Token> item in Items(t, k, t.Count)) {
				if(ConstraintStarts.Contains(item[0].Lower ?? "")) constraints.Add(item);
				else columns.Add(ColumnDefinition(item, false, constraints));
			}
			if(TableExists(table)) throw new SqlError(2714, "There is already an object named '" + table + "' in the database.");
			Exec("create table " + Quote(table) + " (" + string.Join(", ", columns) + ")");
			foreach(List<Token> item in constraints)
				AddConstraint(table, item);
		}
		void AlterTable(List<Token> t) {
			int k = 2;
			string table = TableName(t, ref k);
			if(!TableExists(table)) throw new SqlError(4902, "Cannot find the object \"" + table + "\" because it does not exist or you do not have permissions.");
			if(Word(t, k) == "with") k += 2;
			string verb = Word(t, k++);
			if(verb == "add") {
				t.Insert(k, new Token { Kind = 'p', Text = "(" });
				List<List<Token>> constraints = new List<List<Token>>();
				foreach(List<Token> item in Items(t, k, t.Count)) {
					if(ConstraintStarts.Contains(item[0].Lower ?? "")) constraints.Add(item);
					else Exec("alter table " + Quote(table) + " add column " + ColumnDefinition(item, true, constraints));
				}
				foreach(List<Token> item in constraints)
					AddConstraint(table, item);
			} else if(verb == "drop" && Word(t, k) == "constraint") {
				string name = t[k + 1].Text;
				List<object[]> found = Query("select kind from __meta where name = ? and tbl = ?", name, table);
				if(found.Count == 0) throw new SqlError(3728, "'" + name + "' is not a constraint.");
				if((string)found[0][0] != "F") Exec("drop index if exists " + Quote(table + "$" + name));
				else DropForeignKey(name);
				Exec("delete from __meta where name = ? and tbl = ?", name, table);
			} else if(verb == "drop")
				Exec("alter table " + Quote(table) + " drop column " + Quote(t[Word(t, k) == "column" ? k + 1 : k].Text));
			else
				throw new SqlError(50000, "ALTER TABLE ... " + verb + " is not supported by the SQL Server stand-in.");
		}
		void AddConstraint(string table, List<Token> item) {
			int k = 0;
			string name = null;
			if(item[0].Is("constraint")) {
				name = item[1].Text;
				k = 2;
			}
			string kind = Word(item, k);
			// A table-level CHECK, like any table-level constraint other than PRIMARY KEY, UNIQUE
			// and FOREIGN KEY, is accepted but never enforced, while SQL Server enforces it. A
			// CHECK written on the column itself is kept in the SQLite column definition.
			if(kind != "primary" && kind != "unique" && kind != "foreign") return;
			k += kind == "unique" ? 1 : 2;
			while(Word(item, k) == "clustered" || Word(item, k) == "nonclustered") k++;
			List<string> columns = ColumnList(item, ref k);
			string type = kind == "primary" ? "PK" : kind == "unique" ? "UQ" : "F";
			string refTable = null;
			List<string> refColumns = null;
			if(type == "F") {
				k++;
				refTable = TableName(item, ref k);
				if(!TableExists(refTable)) throw new SqlError(1767, "Foreign key '" + name + "' references invalid table '" + refTable + "'.");
				if(IsP(item, k, "(")) refColumns = ColumnList(item, ref k);
				else refColumns = ((string)Query("select cols from __meta where kind = 'PK' and tbl = ?", refTable).FirstOrDefault()?[0] ?? "").Split(',').ToList();
			}
			if(name == null) name = type + "_" + table + "_" + string.Join("_", columns);
			if(Query("select count(*) from __meta where kind in ('PK','UQ','F') and name = ?", name)[0][0] is long n && n > 0)
				throw new SqlError(2714, "There is already an object named '" + name + "' in the database.");
			// Any ON DELETE or ON UPDATE clause is not read, so removing a referenced row is
			// always refused with 547. SQL Server would carry out CASCADE, SET NULL or SET
			// DEFAULT.
			if(type == "F") ForeignKey(name, table, columns, refTable, refColumns);
			else if(!(type == "PK" && columns.Count == 1 && IsRowid(table, columns[0])))
				Exec("create unique index " + Quote(table + "$" + name) + " on " + Quote(table) + " (" + string.Join(", ", columns.Select(Quote)) + ")");
			Exec("insert into __meta values (?, ?, ?, ?, ?, ?)", type, name, table, string.Join(",", columns), refTable, refColumns == null ? null : string.Join(",", refColumns));
		}
		// A foreign key is kept by triggers that refuse, as SQL Server does (547), a row whose key is not in the
		// referenced table and the removal of a referenced row.
		void ForeignKey(string name, string table, List<string> columns, string refTable, List<string> refColumns) {
			if(refColumns.Count != columns.Count) throw new SqlError(1776, "There are no primary or candidate keys in the referenced table '" + refTable + "' that match the referencing column list in the foreign key '" + name + "'.");
			Func<string, string, string> match = (row, side) => string.Join(" and ", columns.Select((c, i) => Quote(side == "ref" ? refTable : table) + "." + Quote(side == "ref" ? refColumns[i] : c) + " = " + row + "." + Quote(side == "ref" ? c : refColumns[i])));
			string set = string.Join(" and ", columns.Select(c => "{0}." + Quote(c) + " is not null"));
			string missing = "not exists (select 1 from " + Quote(refTable) + " where " + match("{0}", "ref") + ")";
			string raise = " begin select raise(abort, 'fk:" + name.Replace("'", "''") + ":{0}'); end";
			if(Query("select count(*) from " + Quote(table) + " where " + string.Format(set + " and " + missing, Quote(table)))[0][0] is long bad && bad > 0)
				throw new SqlError(547, "The ALTER TABLE statement conflicted with the FOREIGN KEY constraint \"" + name + "\". The conflict occurred in database \"" + Name + "\", table \"dbo." + refTable + "\".");
			Func<string, string> trigger = suffix => "create trigger " + Quote("fk$" + name + "$" + suffix);
			Exec(trigger("i") + " after insert on " + Quote(table) + " when " + string.Format(set + " and " + missing, "new") + string.Format(raise, "INSERT"));
			Exec(trigger("u") + " after update of " + string.Join(", ", columns.Select(Quote)) + " on " + Quote(table) + " when " + string.Format(set + " and " + missing, "new") + string.Format(raise, "UPDATE"));
			string referenced = "exists (select 1 from " + Quote(table) + " where " + match("old", "") + ")";
			Exec(trigger("d") + " after delete on " + Quote(refTable) + " when " + referenced + string.Format(raise, "DELETE"));
			Exec(trigger("r") + " after update of " + string.Join(", ", refColumns.Select(Quote)) + " on " + Quote(refTable) + " when " + referenced + string.Format(raise, "DELETE"));
		}
		void DropForeignKey(string name) {
			foreach(string suffix in new[] { "i", "u", "d", "r" })
				Exec("drop trigger if exists " + Quote("fk$" + name + "$" + suffix));
		}
		bool IsRowid(string table, string column) {
			List<object[]> keys = Query("select name, lower(type) from pragma_table_info(?) where pk > 0", table);
			return keys.Count == 1 && string.Equals((string)keys[0][0], column, StringComparison.OrdinalIgnoreCase) && (string)keys[0][1] == "integer";
		}
		void CreateIndex(List<Token> t) {
			int k = 1;
			bool unique = Word(t, k) == "unique";
			if(unique) k++;
			while(Word(t, k) == "clustered" || Word(t, k) == "nonclustered") k++;
			string name = t[k + 1].Text;
			k += 3;
			string table = TableName(t, ref k);
			int start = k;
			List<string> columns = ColumnList(t, ref k);
			if(Query("select count(*) from __meta where tbl = ? and name = ?", table, name)[0][0] is long n && n > 0)
				throw new SqlError(1913, "The operation failed because an index or statistics with name '" + name + "' already exists on table '" + table + "'.");
			Exec("create " + (unique ? "unique " : "") + "index " + Quote(table + "$" + name) + " on " + Quote(table) + " " + Translate(t, start, k));
			Exec("insert into __meta values (?, ?, ?, ?, null, null)", unique ? "UX" : "IX", name, table, string.Join(",", columns));
		}
		void Drop(List<Token> t) {
			int k = 2;
			if(Word(t, 1) == "table") {
				string table = TableName(t, ref k);
				if(!TableExists(table)) throw new SqlError(3701, "Cannot drop the table '" + table + "', because it does not exist or you do not have permission.");
				List<object[]> keys = Query("select name, tbl from __meta where kind = 'F' and (tbl = ? or reftbl = ?)", table, table);
				object[] referencing = keys.Find(r => !string.Equals((string)r[1], table, StringComparison.OrdinalIgnoreCase));
				if(referencing != null) throw new SqlError(3726, "Could not drop object '" + table + "' because it is referenced by a FOREIGN KEY constraint.");
				foreach(object[] key in keys)
					DropForeignKey((string)key[0]);
				Exec("drop table " + Quote(table));
				Exec("delete from __meta where tbl = ?", table);
			} else if(Word(t, 1) == "index") {
				string first = t[k].Text, second = t[k + 2].Text;
				string table = IsP(t, k + 1, ".") ? first : second, name = IsP(t, k + 1, ".") ? second : first;
				Exec("drop index if exists " + Quote(table + "$" + name));
				Exec("delete from __meta where tbl = ? and name = ?", table, name);
			} else if(Word(t, 1) == "database") {
				string path = PathOf(t[2].Text);
				if(!File.Exists(path)) throw new SqlError(3701, "Cannot drop the database '" + t[2].Text + "', because it does not exist or you do not have permission.");
				SqliteConnection.ClearAllPools();
				foreach(string suffix in new[] { "", "-wal", "-shm" })
					File.Delete(path + suffix);
			} else
				throw new SqlError(50000, "DROP " + t[1].Text + " is not supported by the SQL Server stand-in.");
		}
		#endregion

		#region Catalog
		static readonly HashSet<string> Catalog = new HashSet<string>(StringComparer.OrdinalIgnoreCase) { "INFORMATION_SCHEMA", "sysobjects", "syscolumns", "sysforeignkeys", "sysindexes", "sysindexkeys" };
		const string N = "nvarchar(128) collate CI";
		/// <summary>
		/// These tables hold only some of SQL Server's catalog columns; for instance,
		/// NUMERIC_PRECISION or sysobjects.crdate are missing, so a query naming such a column
		/// fails with error 207.
		/// </summary>
		static readonly string[] CatalogTables = {
			"`INFORMATION_SCHEMA.TABLES`(TABLE_CATALOG " + N + ", TABLE_SCHEMA " + N + ", TABLE_NAME " + N + ", TABLE_TYPE varchar(10) collate CI)",
			"`INFORMATION_SCHEMA.COLUMNS`(TABLE_CATALOG " + N + ", TABLE_SCHEMA " + N + ", TABLE_NAME " + N + ", COLUMN_NAME " + N + ", ORDINAL_POSITION int, COLUMN_DEFAULT nvarchar(4000), IS_NULLABLE varchar(3), DATA_TYPE " + N + ", CHARACTER_MAXIMUM_LENGTH int)",
			"`INFORMATION_SCHEMA.TABLE_CONSTRAINTS`(CONSTRAINT_CATALOG " + N + ", CONSTRAINT_SCHEMA " + N + ", CONSTRAINT_NAME " + N + ", TABLE_CATALOG " + N + ", TABLE_SCHEMA " + N + ", TABLE_NAME " + N + ", CONSTRAINT_TYPE varchar(11) collate CI, IS_DEFERRABLE varchar(2), INITIALLY_DEFERRED varchar(2))",
			"sysobjects(id int, name " + N + ", xtype nchar(2) collate CI, type nchar(2) collate CI, parent_obj int, uid smallint)",
			"syscolumns(id int, colid smallint, name " + N + ", isnullable int)",
			"sysforeignkeys(constid int, fkeyid int, rkeyid int, fkey smallint, rkey smallint, keyno smallint)",
			"sysindexes(id int, indid smallint, name " + N + ", status int, keycnt smallint)",
			"sysindexkeys(id int, indid smallint, colid smallint, keyno smallint)"
		};
		// Fills the catalog views (temporary tables of this connection) from the file's schema and __meta.
		void RefreshCatalog() {
			if(!catalogReady)
				foreach(string table in CatalogTables)
					Exec("create temp table " + table);
			catalogReady = true;
			Exec("savepoint catalog");
			foreach(string table in CatalogTables)
				Exec("delete from temp." + table.Substring(0, table.IndexOf('(')));
			Dictionary<string, int> ids = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
			Dictionary<string, List<string>> columns = new Dictionary<string, List<string>>(StringComparer.OrdinalIgnoreCase);
			int id = 0;
			// Object ids are given anew at each refresh, counting tables in name order. An id can
			// therefore change when a table is added or dropped, unlike SQL Server's object ids,
			// which stay fixed.
			foreach(object[] table in Query("select name, type from sqlite_master where type in ('table','view') and name not like 'sqlite%' and name <> '__meta' order by name")) {
				string name = (string)table[0];
				ids[name] = ++id;
				columns[name] = new List<string>();
				string type = (string)table[1] == "table" ? "U" : "V";
				Exec("insert into sysobjects values (?, ?, ?, ?, 0, 1)", id, name, type, type);
				Exec("insert into `INFORMATION_SCHEMA.TABLES` values (?, 'dbo', ?, ?)", Name, name, type == "U" ? "BASE TABLE" : "VIEW");
				foreach(object[] c in Query("select name, type, \"notnull\", dflt_value, pk from pragma_table_info(?)", name)) {
					columns[name].Add((string)c[0]);
					Match m = Regex.Match(((string)c[1]).ToLowerInvariant(), @"^([a-z ]+?)\s*(?:\((\w+)[^)]*\))?$");
					string dataType = m.Groups[1].Value == "integer" ? "int" : m.Groups[1].Value;
					object length = m.Groups[2].Value == "" ? (object)(dataType.Contains("text") || dataType.Contains("char") ? -1 : null) : int.TryParse(m.Groups[2].Value, out int l) ? l : -1;
					bool nullable = (long)c[2] == 0 && (long)c[4] == 0;
					Exec("insert into syscolumns values (?, ?, ?, ?)", id, columns[name].Count, c[0], nullable ? 1 : 0);
					Exec("insert into `INFORMATION_SCHEMA.COLUMNS` values (?, 'dbo', ?, ?, ?, ?, ?, ?, ?)", Name, name, c[0], columns[name].Count, c[3], nullable ? "YES" : "NO", dataType, length);
				}
			}
			Func<string, string, int> colid = (table, column) => columns.TryGetValue(table ?? "", out List<string> list) ? list.FindIndex(x => string.Equals(x, column, StringComparison.OrdinalIgnoreCase)) + 1 : 0;
			Dictionary<string, int> indexIds = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
			foreach(object[] m in Query("select kind, name, tbl, cols, reftbl, refcols from __meta order by tbl, kind <> 'PK', name")) {
				string kind = (string)m[0], name = (string)m[1], table = (string)m[2];
				if(!ids.TryGetValue(table, out int tableId)) continue;
				string[] cols = ((string)m[3]).Split(',');
				int objectId = 0;
				if(kind == "PK" || kind == "UQ" || kind == "F") {
					objectId = ++id;
					Exec("insert into sysobjects values (?, ?, ?, ?, ?, 1)", objectId, name, kind, kind == "F" ? "F" : "K", tableId);
					Exec("insert into `INFORMATION_SCHEMA.TABLE_CONSTRAINTS` values (?, 'dbo', ?, ?, 'dbo', ?, ?, 'NO', 'NO')", Name, name, Name, table, kind == "PK" ? "PRIMARY KEY" : kind == "UQ" ? "UNIQUE" : "FOREIGN KEY");
				}
				if(kind == "F") {
					string refTable = (string)m[4];
					string[] refCols = ((string)m[5] ?? "").Split(',');
					for(int i = 0; i < cols.Length; i++)
						Exec("insert into sysforeignkeys values (?, ?, ?, ?, ?, ?)", objectId, tableId, ids.TryGetValue(refTable, out int r) ? r : 0, colid(table, cols[i]), i < refCols.Length ? colid(refTable, refCols[i]) : 0, i + 1);
				} else {
					indexIds.TryGetValue(table, out int indexId);
					indexIds[table] = ++indexId;
					int status = kind == "PK" ? 2050 : kind == "UQ" ? 4098 : kind == "UX" ? 2 : 0;
					Exec("insert into sysindexes values (?, ?, ?, ?, ?)", tableId, indexId, name, status, cols.Length);
					for(int i = 0; i < cols.Length; i++)
						Exec("insert into sysindexkeys values (?, ?, ?, ?)", tableId, indexId, colid(table, cols[i]), i + 1);
				}
			}
			Exec("release catalog");
		}
		void XpMsver(List<Token> t, TokenWriter w, int done, int more) {
			List<string> wanted = t.Skip(t.FindIndex(x => x.Is("xp_msver")) + 1).Where(x => x.Kind != 'p').Select(x => x.Text).ToList();
			Col[] cols = { new Col(0x26, 2) { Name = "Index" }, new Col(0xE7, 256) { Name = "Name" }, new Col(0x26, 4) { Name = "Internal_Value" }, new Col(0xE7, 510) { Name = "Character_Value" } };
			// Only the ProductName and ProductVersion rows exist, while SQL Server's xp_msver
			// lists many more, such as Platform and ProcessorCount. Asking for any other name
			// gives no row.
			List<object[]> rows = new List<object[]> {
				new object[] { 1L, "ProductName", null, ProductName },
				new object[] { 2L, "ProductVersion", (long)(Major << 16 | Minor << 8), Major + "." + Minor + "." + Build + ".0" }
			}.Where(r => wanted.Count == 0 || wanted.Contains((string)r[1], StringComparer.OrdinalIgnoreCase)).ToList();
			w.ColMetadata(cols);
			foreach(object[] row in rows)
				w.Row(cols, row);
			w.Done(done, more | 0x10, 0xC1, rows.Count);
		}
		#endregion

		#region SQLite
		sqlite3_stmt Prepare(string sql) {
			if(raw.sqlite3_prepare_v2(db, sql, out sqlite3_stmt st) != raw.SQLITE_OK) throw Error();
			return st;
		}
		void Exec(string sql, params object[] args) { Query(sql, args); }
		List<object[]> Query(string sql, params object[] args) {
			using(sqlite3_stmt st = Prepare(sql)) {
				for(int i = 0; i < args.Length; i++)
					Bind(st, i + 1, args[i]);
				return Rows(st);
			}
		}
		List<object[]> Rows(sqlite3_stmt st) {
			int n = raw.sqlite3_column_count(st), rc;
			List<object[]> rows = new List<object[]>();
			while((rc = raw.sqlite3_step(st)) == raw.SQLITE_ROW) {
				object[] row = new object[n];
				for(int i = 0; i < n; i++) {
					switch(raw.sqlite3_column_type(st, i)) {
						case raw.SQLITE_INTEGER: row[i] = raw.sqlite3_column_int64(st, i); break;
						case raw.SQLITE_FLOAT: row[i] = raw.sqlite3_column_double(st, i); break;
						case raw.SQLITE_TEXT: row[i] = raw.sqlite3_column_text(st, i).utf8_to_string(); break;
						case raw.SQLITE_BLOB: row[i] = raw.sqlite3_column_blob(st, i).ToArray(); break;
					}
				}
				rows.Add(row);
			}
			if(rc != raw.SQLITE_DONE) throw Error();
			return rows;
		}
		static void Bind(sqlite3_stmt st, int i, object v) {
			switch(v) {
				case null: raw.sqlite3_bind_null(st, i); break;
				case string s: raw.sqlite3_bind_text(st, i, s); break;
				case byte[] b: raw.sqlite3_bind_blob(st, i, b); break;
				case bool b: raw.sqlite3_bind_int64(st, i, b ? 1 : 0); break;
				case double d: raw.sqlite3_bind_double(st, i, d); break;
				case float f: raw.sqlite3_bind_double(st, i, f); break;
				case decimal d:
					// A decimal with a fraction is stored as a double, so exact decimal or money
					// values can come back rounded. SQL Server keeps them exact.
					if(d == decimal.Truncate(d) && Math.Abs(d) < 1e18m) raw.sqlite3_bind_int64(st, i, (long)d);
					else raw.sqlite3_bind_double(st, i, (double)d);
					break;
				case DateTime d: raw.sqlite3_bind_text(st, i, FormatDate(d)); break;
				case Guid g: raw.sqlite3_bind_text(st, i, g.ToString("D").ToUpperInvariant()); break;
				case TimeSpan ts: raw.sqlite3_bind_text(st, i, ts.ToString("c")); break;
				default: raw.sqlite3_bind_int64(st, i, Convert.ToInt64(v)); break;
			}
		}
		// Runs one translated statement and writes its result set or its row count.
		void Run(string sql, Dictionary<string, object> parameters, TokenWriter w, int done, int more, string first) {
			using(sqlite3_stmt st = Prepare(sql)) {
				for(int i = 1; i <= raw.sqlite3_bind_parameter_count(st); i++) {
					string name = raw.sqlite3_bind_parameter_name(st, i).utf8_to_string();
					object value = null;
					if(name == null || parameters == null || !parameters.TryGetValue(name, out value))
						throw new SqlError(137, "Must declare the scalar variable \"" + name + "\".");
					Bind(st, i, value);
				}
				int n = raw.sqlite3_column_count(st);
				List<object[]> rows = Rows(st);
				if(n > 0) {
					Col[] cols = new Col[n];
					for(int i = 0; i < n; i++) {
						cols[i] = TypeOf(raw.sqlite3_column_decltype(st, i).utf8_to_string(), rows, i);
						string name = raw.sqlite3_column_name(st, i).utf8_to_string();
						// Unnamed expressions get an empty name, as in SQL Server, but so does an
						// alias holding a space, such as [unit price]. SQL Server would send that
						// alias as the name.
						cols[i].Name = name.IndexOfAny(new[] { '(', '`', ' ' }) >= 0 ? "" : name;
					}
					w.ColMetadata(cols);
					foreach(object[] row in rows)
						w.Row(cols, row);
					w.Done(done, more | 0x10, 0xC1, rows.Count);
				} else {
					int command = first == "insert" ? 0xC3 : first == "delete" ? 0xC4 : first == "update" ? 0xC5 : 0;
					w.Done(done, more | (command != 0 ? 0x10 : 0), command, command != 0 ? raw.sqlite3_changes(db) : 0);
				}
			}
		}
		SqlError Error() {
			string message = raw.sqlite3_errmsg(db).utf8_to_string();
			Match m;
			if((m = Regex.Match(message, @"^no such table: (?:main\.|temp\.)?(.+)$")).Success)
				return new SqlError(208, "Invalid object name '" + m.Groups[1].Value + "'.");
			if((m = Regex.Match(message, @"^(?:no such column: (?:.*\.)?|table \S+ has no column named )(.+)$")).Success)
				return new SqlError(207, "Invalid column name '" + m.Groups[1].Value + "'.");
			if((m = Regex.Match(message, @"^UNIQUE constraint failed: (\w+)")).Success)
				return new SqlError(2627, "Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key in object 'dbo." + m.Groups[1].Value + "'.");
			if((m = Regex.Match(message, @"^NOT NULL constraint failed: (\w+)\.(.+)$")).Success)
				return new SqlError(515, "Cannot insert the value NULL into column '" + m.Groups[2].Value + "', table '" + m.Groups[1].Value + "'; column does not allow nulls.");
			if((m = Regex.Match(message, @"^duplicate column name: (.+)$")).Success)
				return new SqlError(2705, "Column names in each table must be unique. Column name '" + m.Groups[1].Value + "' is specified more than once.");
			if((m = Regex.Match(message, "^near \"(.*)\": syntax error")).Success)
				return new SqlError(102, "Incorrect syntax near '" + m.Groups[1].Value + "'.");
			if((m = Regex.Match(message, "^fk:(.*):(INSERT|UPDATE|DELETE)$")).Success)
				return new SqlError(547, "The " + m.Groups[2].Value + " statement conflicted with the " + (m.Groups[2].Value == "DELETE" ? "REFERENCE" : "FOREIGN KEY") + " constraint \"" + m.Groups[1].Value + "\". The statement has been terminated.");
			if(message.StartsWith("database is locked"))
				return new SqlError(1222, "Lock request time out period exceeded.");
			return new SqlError(50000, message);
		}
		#endregion

		#region Values
		static Col TypeOf(string declared, List<object[]> rows, int i) {
			Col c = FromDeclared(declared);
			List<object> values = rows.Select(r => r[i]).Where(v => v != null).ToList();
			// A column without a declared type, such as an expression, is typed from its values. A
			// string in yyyy-MM-dd HH:mm:ss form goes out as datetime and a GUID string as
			// uniqueidentifier, where SQL Server would type a string literal as varchar.
			if(c == null) {
				if(values.Count == 0) c = new Col(0x26, 4);
				else if(values.Exists(v => v is byte[])) c = new Col(0xA5, 0xFFFF);
				else if(values.TrueForAll(v => v is string s && Regex.IsMatch(s, @"^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d(\.\d+)?$"))) c = new Col(0x6F, 8);
				else if(values.TrueForAll(v => v is string s && s.Length == 36 && Guid.TryParse(s, out _))) c = new Col(0x24, 16);
				else if(values.Exists(v => v is string)) c = new Col(0xE7, 8000);
				else if(values.Exists(v => v is double)) c = new Col(0x6D, 8);
				else c = new Col(0x26, 4);
			}
			if(c.Type == 0x26 && c.Length < 8 && values.Exists(v => v is long l && (c.Length == 4 ? l != (int)l : c.Length == 2 ? l != (short)l : l != (byte)l)))
				c.Length = 8;
			if((c.Type == 0xE7 || c.Type == 0xA5) && !c.IsMax && values.Exists(v => (v is byte[] b ? b.Length : Convert.ToString(v, CultureInfo.InvariantCulture).Length * (c.Type == 0xE7 ? 2 : 1)) > c.Length))
				c.Length = 0xFFFF;
			return c;
		}
		static Col FromDeclared(string declared) {
			if(declared == null) return null;
			Match m = Regex.Match(declared.ToLowerInvariant(), @"^\s*([a-z_ ]+?)\s*(?:\(\s*(\w+)\s*(?:,\s*(\d+)\s*)?\))?\s*$");
			int.TryParse(m.Groups[2].Value, out int size);
			int.TryParse(m.Groups[3].Value, out int scale);
			switch(m.Groups[1].Value) {
				case "int": case "integer": return new Col(0x26, 4);
				case "bigint": return new Col(0x26, 8);
				case "smallint": return new Col(0x26, 2);
				case "tinyint": return new Col(0x26, 1);
				case "bit": return new Col(0x68, 1);
				case "float": case "double precision": case "double": return new Col(0x6D, 8);
				case "real": return new Col(0x6D, 4);
				case "money": case "smallmoney": return new Col(0x6E, 8);
				case "datetime": case "smalldatetime": case "datetime2": case "date": return new Col(0x6F, 8);
				case "uniqueidentifier": return new Col(0x24, 16);
				case "numeric": case "decimal": return new Col(0x6C, 17) { Precision = (byte)(size > 0 ? size : 18), Scale = (byte)scale };
				case "nvarchar": case "nchar": case "varchar": case "char": return new Col(0xE7, size > 0 && size <= 4000 ? size * 2 : 0xFFFF);
				case "sysname": return new Col(0xE7, 256);
				case "ntext": case "text": return new Col(0xE7, 0xFFFF);
				case "varbinary": case "binary": return new Col(0xA5, size > 0 && size <= 8000 ? size : 0xFFFF);
				case "image": case "blob": return new Col(0xA5, 0xFFFF);
				default: return null;
			}
		}
		public static string FormatDate(DateTime value) {
			TokenWriter.ToSqlDateTime(value, out int days, out uint ticks);
			return TokenWriter.FromSqlDateTime(days, ticks).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture);
		}
		public static DateTime ParseDate(object value) {
			return DateTime.Parse(Convert.ToString(value, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture);
		}

		static readonly ConcurrentDictionary<string, Regex> likeCache = new ConcurrentDictionary<string, Regex>();
		// SQL Server's LIKE: % _ [set] [^set] and an optional escape character, ignoring case.
		static long? Like(object pattern, object value, object escape) {
			// LIKE here always ignores case, whatever the column's collation; in SQL Server the
			// collation decides.
			if(pattern == null || pattern is DBNull || value == null || value is DBNull) return null;
			string p = Convert.ToString(pattern, CultureInfo.InvariantCulture), e = escape == null || escape is DBNull ? "" : Convert.ToString(escape, CultureInfo.InvariantCulture);
			Regex r = likeCache.GetOrAdd(e + "\0" + p, key => {
				StringBuilder sb = new StringBuilder("^");
				for(int i = 0; i < p.Length; i++) {
					char c = p[i];
					int close = c == '[' ? p.IndexOf(']', i + 2 <= p.Length ? i + 2 : p.Length) : -1;
					if(e.Length > 0 && c == e[0] && i + 1 < p.Length) sb.Append(Regex.Escape(p[++i].ToString()));
					else if(c == '%') sb.Append(".*");
					else if(c == '_') sb.Append('.');
					else if(close > 0) {
						string set = p.Substring(i + 1, close - i - 1);
						bool negate = set.StartsWith("^");
						sb.Append(negate ? "[^" : "[").Append(Regex.Replace(negate ? set.Substring(1) : set, @"[\\\[\]^]", "\\$0")).Append(']');
						i = close;
					} else sb.Append(Regex.Escape(c.ToString()));
				}
				return new Regex(sb.Append('$').ToString(), RegexOptions.IgnoreCase | RegexOptions.Singleline | RegexOptions.CultureInvariant);
			});
			return r.IsMatch(Convert.ToString(value, CultureInfo.InvariantCulture)) ? 1 : 0;
		}
		#endregion
	}
}
