/*
 * Turns Query objects into ADO.NET commands and runs them, and creates missing schema objects for
 * a set of persistent classes. Each command passes through CreateCommand, which opens the
 * connection on demand (running CreateDataBase first), binds every unquoted "?" to the next query
 * parameter, and converts values with ConvertToDB. Any failure goes to OnException and is then
 * rethrown as SqlExecutionErrorException. Derived dialect classes supply parameter names, type
 * mappings, the Collect*ForCreate lists and identity retrieval; UpdateSchema runs its DDL through
 * Execute, so DDL goes through the same error path.
 */
using System;
using System.Collections;
using System.Collections.Specialized;
using System.Data;
using System.Globalization;
using System.Text;
using DevExpress.Xpo.DB.Helpers;
using DevExpress.Xpo.Exceptions;
using DevExpress.Xpo.Helpers;
using DevExpress.Xpo.Metadata;

namespace DevExpress.Xpo.DB {
	/// <summary>
	/// Runs the generated SQL on an ADO.NET connection: "?" placeholders become the dialect's parameter names,
	/// values are converted for the database, errors go through OnException (which may ask for a schema
	/// correction), and the schema of a set of classes is brought up to date with T-SQL DDL.
	/// </summary>
	public abstract class ConnectionProviderSqlDefault {
		/// <summary>
		/// Each factory is called in array order with the same args; the first one that sets
		/// Provider wins.
		/// </summary>
		static ProviderCreationEventHandler[] factories = new ProviderCreationEventHandler[] { new ProviderCreationEventHandler(MSSqlConnectionProvider.Creating) };
		/// <summary>
		/// Offers the connection (a string or a connection object) to each provider until one accepts it.
		/// </summary>
		internal static ConnectionProviderSqlDefault CreateProvider(object connection, XPDictionary dictionary, AutoCreateOption autoCreateOption) {
			// One args object is shared across all factories, so a factory that changes Connection
			// affects the ones after it.
			ProviderCreationEventArgs args = new ProviderCreationEventArgs(connection, dictionary, autoCreateOption);
			foreach(ProviderCreationEventHandler factory in factories) {
				factory(null, args);
				if(args.Provider != null) return args.Provider;
			}
			// Non-string connections are described through an invariant-culture Convert.ToString
			// for the error message.
			throw new CannotFindAppropriateConnectionProviderException(connection is string ? (string)connection : Convert.ToString(connection, CultureInfo.InvariantCulture));
		}

		IDbConnection connection;
		XPDictionary dictionary;
		AutoCreateOption autoCreateOption;
		/// <summary>
		/// Per-type converters keyed by the exact runtime Type of a value; derived providers fill
		/// it, and ConvertToDB looks values up here last.
		/// </summary>
		protected IDictionary converters = new Hashtable();
		protected ConnectionProviderSqlDefault(XPDictionary dictionary, IDbConnection connection, AutoCreateOption autoCreateOption) {
			this.dictionary = dictionary;
			this.connection = connection;
			this.autoCreateOption = autoCreateOption;
		}
		public IDbConnection Connection { get { return connection; } }
		public XPDictionary Dictionary { get { return dictionary; } }
		public AutoCreateOption AutoCreateOption { get { return autoCreateOption; } }
		protected string ConnectionString { get { return connection.ConnectionString; } }
		/// <summary>
		/// Only DatabaseAndSchema allows creating the database itself; other options leave that to
		/// whatever CreateDataBase checks.
		/// </summary>
		protected bool CanCreateDatabase { get { return autoCreateOption == AutoCreateOption.DatabaseAndSchema; } }

		protected abstract string AddAppendedParameter(int number);
		protected abstract int GetIdentity(Query sql);
		protected virtual void OnException(Exception e) { }
		protected abstract void CreateDataBase();
		protected abstract SqlTypeMapping[] GetMapping();
		protected abstract bool IsMemoField(XPMemberInfo mi);
		public abstract ICollection CollectColumnsForCreate(ICollection tables);
		public abstract ICollection CollectPrimaryKeysForCreate(ICollection tables);
		public abstract ICollection CollectTablesForCreate(ICollection tables);
		public abstract ICollection CollectUniquesForCreate(ICollection tables);
		public abstract ICollection CollectForeignKeysForCreate(ICollection tables);
		public abstract ICollection CollectIndexesForCreate(ICollection tables);
		protected abstract string GetSafeDBObjectName(string name);

		#region execution
		/// <summary>
		/// Called for every command, so CreateDataBase runs each time the connection is found not
		/// open, not just once.
		/// </summary>
		void Connect() {
			if(connection.State == ConnectionState.Open) return;
			CreateDataBase();
			connection.Open();
		}
		/// <summary>
		/// The value as the database takes it: objects by key, enums as numbers, DateTime.MinValue and null as DBNull.
		/// </summary>
		internal object ConvertToDB(object value) {
			IXPSimpleObject obj = value as IXPSimpleObject;
			// An object that its session still treats as new has no stored key yet, so it is
			// written as NULL rather than by id.
			if(obj != null) value = obj.Session != null && obj.Session.IsNewObject(obj) ? null : ObjectCache.GetId(obj);
			if(value == null) return DBNull.Value;
			// Enums become their underlying integer type, so the converter lookup below sees that
			// integer type, never the enum type.
			if(value is Enum) value = Convert.ChangeType(value, Enum.GetUnderlyingType(value.GetType()), CultureInfo.InvariantCulture);
			if(value is DateTime && (DateTime)value == DateTime.MinValue) return DBNull.Value;
			// Fractional seconds are truncated by the int cast: 90.7 seconds is stored as 90.
			if(value is TimeSpan) return (int)((TimeSpan)value).TotalSeconds;
			IConvertValue converter = (IConvertValue)converters[value.GetType()];
			return converter == null ? value : converter.ConvertToDB(value);
		}
		IDbCommand CreateCommand(Query query) {
			Connect();
			IDbCommand command = connection.CreateCommand();
			StringBuilder sql = new StringBuilder();
			// number is both the index into query.Parameters and the argument to
			// AddAppendedParameter, so the n-th unquoted "?" in the text takes the n-th parameter.
			int number = 0;
			bool quoted = false;
			foreach(char c in query.Sql) {
				// A "?" inside a single-quoted literal stays literal: in "A = ? and B = 'x?'" only
				// the first one binds. A doubled quote toggles twice and leaves the state
				// unchanged.
				if(c == '\'') quoted = !quoted;
				if(c == '?' && !quoted) {
					string name = AddAppendedParameter(number);
					IDbDataParameter parameter = command.CreateParameter();
					parameter.ParameterName = name;
					// If the text has more unquoted "?" than there are parameters, the indexer
					// throws. That happens inside the caller's try, so it surfaces as
					// SqlExecutionErrorException.
					parameter.Value = ConvertToDB(query.Parameters[number].Value);
					command.Parameters.Add(parameter);
					sql.Append(name);
					number++;
				} else sql.Append(c);
			}
			command.CommandText = sql.ToString();
			return command;
		}
		void HandleException(Query query, Exception e) {
			// The hook runs first; the SqlExecutionErrorException is thrown whatever OnException
			// does, unless OnException throws its own exception.
			OnException(e);
			throw new SqlExecutionErrorException(query.Sql, e);
		}
		/// <summary>
		/// Rows of the result as object[] (DBNull as null).
		/// </summary>
		public ArrayList GetData(Query query) {
			ArrayList rows = new ArrayList();
			try {
				using(IDbCommand command = CreateCommand(query))
				using(IDataReader reader = command.ExecuteReader()) {
					while(reader.Read()) {
						object[] row = new object[reader.FieldCount];
						reader.GetValues(row);
						// DBNull is replaced per cell, so callers only see null for database
						// NULLs.
						for(int i = 0; i < row.Length; i++)
							if(row[i] == DBNull.Value) row[i] = null;
						rows.Add(row);
					}
				}
			} catch(Exception e) {
				HandleException(query, e);
			}
			return rows;
		}
		public object GetScalar(Query query) {
			try {
				using(IDbCommand command = CreateCommand(query)) {
					object result = command.ExecuteScalar();
					return result == DBNull.Value ? null : result;
				}
			} catch(Exception e) {
				HandleException(query, e);
				// HandleException always throws; this return exists only to satisfy the compiler,
				// and the same holds in Execute.
				return null;
			}
		}
		/// <summary>
		/// Runs a statement and returns the number of rows it touched.
		/// </summary>
		public int Execute(Query query) {
			try {
				using(IDbCommand command = CreateCommand(query))
					return command.ExecuteNonQuery();
			} catch(Exception e) {
				HandleException(query, e);
				return 0;
			}
		}
		/// <summary>
		/// Runs an insert into a table with an identity key and returns the new key.
		/// </summary>
		public int InsertIdentity(Query query) {
			// The dialect's GetIdentity does the work, including executing the insert.
			return GetIdentity(query);
		}
		#endregion

		#region schema
		/// <summary>
		/// The classes whose tables a statement on these classes may touch: the classes themselves, their
		/// persistent bases, referenced classes and many-to-many link classes, transitively.
		/// </summary>
		static ArrayList CollectClasses(ICollection classInfos) {
			ArrayList result = new ArrayList();
			// Depth-first walk with an explicit stack, so deep or cyclic references need no
			// recursion.
			Stack todo = new Stack(classInfos);
			while(todo.Count > 0) {
				XPClassInfo ci = (XPClassInfo)todo.Pop();
				// Skipping classes already in result stops reference cycles. Non-persistent
				// classes are still walked for their bases and members but never returned.
				if(ci == null || result.Contains(ci)) continue;
				if(ci.IsPersistent) result.Add(ci);
				if(ci.BaseClass != null) todo.Push(ci.BaseClass);
				foreach(XPMemberInfo mi in ci.Members) {
					if(mi.IsPersistent && mi.ReferenceType != null) todo.Push(mi.ReferenceType);
					if(mi.IsCollection && mi.HasAttribute(typeof(AssociationAttribute)) && mi.IsManyToMany) todo.Push(mi.IntermediateClass);
				}
			}
			return result;
		}
		/// <summary>
		/// Creates what is missing for these classes: tables, then columns, primary keys, unique constraints,
		/// indexes and foreign keys.
		/// </summary>
		public void UpdateSchema(params XPClassInfo[] classInfos) {
			ICollection tables = DBTable.GetTablesByClassInfos(CollectClasses(classInfos));
			// Both lists are computed before anything is created, so they reflect the database as
			// it was before this call.
			ICollection newTables = CollectTablesForCreate(tables);
			// This list also contains the columns of the brand-new tables. The loop below skips
			// those because create table already defines them.
			ICollection newColumns = CollectColumnsForCreate(tables);
			foreach(DBTable table in newTables) CreateTable(table);
			// Order matters: tables and columns first, then primary keys, uniques and indexes,
			// with foreign keys last so the referenced keys already exist.
			foreach(DBColumn column in newColumns)
				if(!Contains(newTables, column.Table))
					Create("column", column.Name, column.Table.Name, string.Format(CultureInfo.InvariantCulture, "alter table [{0}] add [{1}] {2}", column.Table.Name, column.Name, GetColumnDefinition(column)));
			foreach(DBPrimaryKey pk in CollectPrimaryKeysForCreate(tables)) {
				// Without an explicit name, the key on table Order is named "PK_Order"; every
				// generated name also passes through the dialect's GetSafeDBObjectName.
				string name = GetSafeDBObjectName(pk.Name != null ? pk.Name : "PK_" + pk.Table.Name);
				Create("primary key", name, pk.Table.Name, string.Format(CultureInfo.InvariantCulture, "alter table [{0}] add constraint [{1}] primary key ({2})", pk.Table.Name, name, ColumnList(pk.ColumnsNames)));
			}
			foreach(DBUnique unique in CollectUniquesForCreate(tables)) {
				string name = GetSafeDBObjectName(unique.Name);
				Create("unique constraint", name, unique.Table.Name, string.Format(CultureInfo.InvariantCulture, "alter table [{0}] add constraint [{1}] unique ({2})", unique.Table.Name, name, ColumnList(unique.ColumnsNames)));
			}
			foreach(DBIndex index in CollectIndexesForCreate(tables)) {
				// The default index name concatenates column names without a separator. Columns A
				// and B on table T give "iAB_T".
				string name = GetSafeDBObjectName(index.Name != null ? index.Name : "i" + string.Join("", ToArray(index.ColumnsNames)) + "_" + index.Table.Name);
				Create("index", name, index.Table.Name, string.Format(CultureInfo.InvariantCulture, "create {0}index [{1}] on [{2}]({3})", index.IsUnique ? "unique " : string.Empty, name, index.Table.Name, ColumnList(index.ColumnsNames)));
			}
			foreach(DBForeignKey fk in CollectForeignKeysForCreate(tables)) {
				// Foreign key names are always generated, joining columns with underscores.
				// Columns A and B on T give "FK_T_A_B".
				string name = GetSafeDBObjectName("FK_" + fk.Table.Name + "_" + string.Join("_", ToArray(fk.ColumnsNames)));
				Create("foreign key", name, fk.Table.Name, string.Format(CultureInfo.InvariantCulture, "alter table [{0}] add constraint [{1}] foreign key ({2}) references [{3}]({4})", fk.Table.Name, name, ColumnList(fk.ColumnsNames), fk.ReferredTableName, ColumnList(fk.ReferredTableKeyColumnsNames)));
			}
		}
		static bool Contains(ICollection collection, object item) {
			// Compares by reference, so only the same DBTable instance from newTables counts.
			foreach(object o in collection) if(o == item) return true;
			return false;
		}
		static string[] ToArray(StringCollection names) {
			string[] result = new string[names.Count];
			names.CopyTo(result, 0);
			return result;
		}
		static string ColumnList(StringCollection names) {
			StringCollection bracketed = new StringCollection();
			// Every column name is bracket-quoted, so names A and B become "[A]" and "[B]" before
			// being joined with commas.
			foreach(string name in names) bracketed.Add("[" + name + "]");
			return StringListHelper.DelimitedText(bracketed, ",");
		}
		void CreateTable(DBTable table) {
			StringCollection columns = new StringCollection();
			foreach(DBColumn column in table.Columns)
				columns.Add(string.Format(CultureInfo.InvariantCulture, "[{0}] {1}", column.Name, GetColumnDefinition(column)));
			// Tables are reported with an empty parent name, since they belong to no other object.
			Create("table", table.Name, string.Empty, string.Format(CultureInfo.InvariantCulture, "create table [{0}] ({1})", table.Name, StringListHelper.DelimitedText(columns, ",")));
		}
		void Create(string kind, string name, string parent, string sql) {
			try {
				Execute(new Query(sql));
			} catch(Exception e) {
				// Execute wraps failures in SqlExecutionErrorException. The inner provider
				// exception is unwrapped here, so the creation error carries the database's own
				// message.
				throw new UnableToCreateDBObjectException(kind, name, parent, e is SqlExecutionErrorException && e.InnerException != null ? e.InnerException : e);
			}
		}
		/// <summary>
		/// Type from the dialect's mapping ([DbType] wins; long strings take the LongString mapping; nvarchar gets
		/// its size), then identity and NULL / NOT NULL.
		/// </summary>
		string GetColumnDefinition(DBColumn column) {
			XPMemberInfo mi = column.MemberInfo;
			string typeName;
			ColumnAttributes attributes;
			DbTypeAttribute dbType = (DbTypeAttribute)mi.GetAttributeInfo(typeof(DbTypeAttribute));
			if(dbType != null) {
				typeName = dbType.DbColumnTypeName;
				// An explicit column type is always treated as nullable; only the key check below
				// can make it NOT NULL.
				attributes = ColumnAttributes.Nullable;
			} else {
				Type type = column.MemberType;
				// String members the dialect marks as memo use the LongString mapping and get no
				// size suffix. All enum types share the single Enum mapping.
				if(type == typeof(string) && IsMemoField(mi)) type = typeof(LongString);
				else if(type.IsEnum) type = typeof(Enum);
				SqlTypeMapping mapping = new SqlTypeMapping();
				bool found = false;
				foreach(SqlTypeMapping m in GetMapping())
					if(m.type == type) { mapping = m; found = true; break; }
				if(!found) throw new PropertyTypeMappingMissingException(column.MemberType);
				typeName = mapping.typeName;
				// Only plain strings get a size. A string column of Size 100 whose mapping name is
				// "nvarchar" becomes "nvarchar(100)".
				if(type == typeof(string)) typeName += "(" + column.Size.ToString(CultureInfo.InvariantCulture) + ")";
				attributes = mapping.attributes;
			}
			if(column.Identity) typeName += " identity";
			// Key columns are always NOT NULL whatever the mapping says. An identity key with an
			// "int" mapping yields "int identity NOT NULL".
			bool nullable = !column.IsKey && (attributes & ColumnAttributes.Nullable) != 0;
			return typeName + (nullable ? " NULL" : " NOT NULL");
		}
		#endregion
	}
}
