/*
 * Provides a SQL Server connection provider for the persistence layer, along with the schema model
 * classes and exceptions it works with. DBTable.GetTablesByClassInfos turns class metadata into
 * DBTable objects that hold columns, keys, indexes and uniques. The provider's Collect...ForCreate
 * methods then query INFORMATION_SCHEMA views or system tables and return only the items the
 * database lacks. CreateDataBase opens the connection, creates the database when the server
 * reports error 4060 and creation is allowed, and sets is2000 from the server version; GetIdentity
 * later reads that flag. The static Creating hook builds the provider from a suitable connection
 * string or SqlConnection.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections;
using System.Collections.Specialized;
using DevExpress.Data;
using System.Globalization;
using DevExpress.Xpo.DB.Helpers;
using DevExpress.Xpo.Helpers;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Exceptions;

namespace DevExpress.Xpo.DB {
	/// <summary>
	/// Builds SQL Server-specific SQL and reads the server catalog, on top of the default SQL
	/// provider.
	/// </summary>
	public sealed class MSSqlConnectionProvider : ConnectionProviderSqlDefault {
		/// <summary>
		/// False until CreateDataBase reads a version row from the server; GetIdentity uses it to
		/// pick the identity expression.
		/// </summary>
		internal bool is2000;
		/// <summary>
		/// Maps each .NET type to a column type. Unsigned types and sbyte go to numeric columns
		/// with enough digits for their range; for example, uint's maximum 4294967295 has 10
		/// digits, so it maps to numeric(10,0). Entries built with the two-argument constructor
		/// also get ColumnAttributes.Nullable.
		/// </summary>
		SqlTypeMapping[] mapping = new SqlTypeMapping[] {
			new SqlTypeMapping(typeof(bool), "bit"),
			new SqlTypeMapping(typeof(byte), "tinyint"),
			new SqlTypeMapping(typeof(sbyte), "numeric(3,0)"),
			new SqlTypeMapping(typeof(char), "nchar(1)"),
			new SqlTypeMapping(typeof(decimal), "money"),
			new SqlTypeMapping(typeof(double), "double precision"),
			new SqlTypeMapping(typeof(float), "float"),
			new SqlTypeMapping(typeof(int), "int"),
			new SqlTypeMapping(typeof(uint), "numeric(10,0)"),
			new SqlTypeMapping(typeof(long), "bigint"),
			new SqlTypeMapping(typeof(ulong), "numeric(20,0)"),
			new SqlTypeMapping(typeof(short), "smallint"),
			new SqlTypeMapping(typeof(ushort), "numeric(5,0)"),
			new SqlTypeMapping(typeof(Guid), "uniqueidentifier"),
			new SqlTypeMapping(typeof(Enum), "int"),
			new SqlTypeMapping(typeof(string), "nvarchar", ColumnAttributes.Nullable),
			new SqlTypeMapping(typeof(DateTime), "datetime"),
			new SqlTypeMapping(typeof(TimeSpan), "int"),
			new SqlTypeMapping(typeof(byte[]), "image"),
			new SqlTypeMapping(typeof(LongString), "ntext", ColumnAttributes.Nullable)
		};

		public MSSqlConnectionProvider(XPDictionary dictionary, IDbConnection connection, AutoCreateOption autoCreateOption)
			: base(dictionary, connection, autoCreateOption) {
				// These four types map to numeric columns. Each converter widens the value to a
				// signed type that holds its full range before it is sent.
				converters[typeof(sbyte)] = new ConvertSByte();
				converters[typeof(ushort)] = new ConvertUInt16();
				converters[typeof(uint)] = new ConvertUInt32();
				converters[typeof(ulong)] = new ConvertUInt64();
		}
		protected override string AddAppendedParameter(int number) {
			// Produces names such as @p0 and @p1; the invariant culture keeps the digits plain
			// ASCII whatever the current culture is.
			return "@p" + number.ToString(CultureInfo.InvariantCulture);
		}
		protected override int GetIdentity(Query sql) {
			// The identity select is appended to the same batch as the insert, so it runs in the
			// same command.
			object scalar = GetScalar(new Query(sql.Sql + "\nselect " + (is2000 ? "SCOPE_IDENTITY()" : "@@Identity"), sql.Parameters));
			// The scalar is converted through IConvertible instead of a direct cast, so a numeric
			// result type other than int still yields an int.
			return ((IConvertible)scalar).ToInt32(CultureInfo.InvariantCulture);
		}

		internal static void Creating(object sender, ProviderCreationEventArgs args) {
			if(args.Connection is string) {
				ConnectionStringHelper helper = new ConnectionStringHelper((string)args.Connection);
				// A string without an Initial Catalog part, or with a Provider part, is left
				// untouched and no provider is set here. For example, "Data Source=s;Initial
				// Catalog=Db" goes on, while a string that contains "Provider=" returns.
				if(helper.GetPartByName("Initial Catalog").Length == 0 || helper.GetPartByName("Provider").Length != 0) return;
				args.Connection = new SqlConnection((string)args.Connection);
			}
			// Any connection object that is not a SqlConnection leaves args.Provider unset.
			if(!(args.Connection is SqlConnection))
				return;
			args.Provider = new MSSqlConnectionProvider(args.Dictionary, (IDbConnection)args.Connection, args.AutoCreateOption);
		}

		protected override void OnException(Exception e) {
			// Only the first error in the collection is examined. Any other exception returns from
			// here without throwing.
			SqlException sqlException = e as SqlException;
			if(sqlException != null && sqlException.Errors.Count > 0) {
				if(sqlException.Errors[0].Number == 208 || sqlException.Errors[0].Number == 207) { // Invalid object name ''. 
					throw new SchemaCorrectionNeededException(sqlException.Errors[0].Message);
				}
			}
		}
		protected override void CreateDataBase() {
			// The Pooling=false prefix makes this connection bypass the connection pool.
			using(IDbConnection conn = new SqlConnection("Pooling=false;" + ConnectionString)) {
				try {
					conn.Open();
				} catch(Exception e) {
					// On error 4060, when creation is permitted, the code reconnects without the
					// catalog part and issues CREATE DATABASE. Any other failure is wrapped in
					// UnableToOpenDatabaseException.
					if(e is SqlException && ((SqlException)e).Number == 4060 && CanCreateDatabase) {
						ConnectionStringHelper helper = new ConnectionStringHelper(ConnectionString);
						string dbName = helper.GetPartByName("initial catalog");
						helper.RemovePartByName("initial catalog");
						// The connection stays open on this catalog-less string, so the version
						// query below also runs there.
						conn.ConnectionString = helper.GetConnectionString();
						conn.Open();
						using(IDbCommand cmdDbCreate = conn.CreateCommand()) {
							// The name is bracket-quoted with any ] doubled; for example, a]b
							// becomes [a]]b].
							cmdDbCreate.CommandText = "Create Database [" + dbName.Replace("]", "]]") + "]";
							cmdDbCreate.ExecuteNonQuery();
						}
					} else
						throw new UnableToOpenDatabaseException(ConnectionString, e);
				}
				using(IDbCommand cmd = conn.CreateCommand()) {
					cmd.CommandText = "master.dbo.xp_msver ProductVersion";
					// Only the first row is read, and only its third column, as an int compared
					// against a fixed threshold.
					System.Data.IDataReader reader = cmd.ExecuteReader(CommandBehavior.SequentialAccess);
					if(reader.Read()) {
						is2000 = reader.GetInt32(2) >= 524288;
					}
				}
			}
		}

		protected override SqlTypeMapping[] GetMapping() {
			return mapping;
		}

		protected override bool IsMemoField(XPMemberInfo mi) {
			// 4000 is the largest length nvarchar(n) accepts. A size of 4000 stays a regular field
			// and 4001 becomes a memo field.
			return mi.MappingFieldSize > 4000;
		}

		/// <summary>
		/// Returns the table's column names upper-cased with the invariant culture. The Hashtable
		/// serves as a set, and every value is null.
		/// </summary>
		Hashtable SelectColumns(string tableName) {
			Hashtable columns = new Hashtable();
			string selectText = "select COLUMN_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME = ?";
			ArrayList sdata = GetData(new Query(selectText, new ParameterCollection(new Parameter[] { new Parameter(tableName) })));
			foreach(object[] values in sdata) {
				columns.Add(((string)values[0]).ToUpper(CultureInfo.InvariantCulture), null);
			}
			return columns;
		}
		/// <summary>
		/// Adds one ? placeholder and one parameter per table that passes the filter; a null filter
		/// passes all tables. For three tables where two pass, {0} becomes "?,?". When none pass,
		/// an empty list is returned and no query runs. queryText must contain {0}.
		/// </summary>
		ArrayList GetDataForTables(ICollection tables, MSSqlConnectionProvider.TablesFilter filter, string queryText) {
			ParameterCollection parameters = new ParameterCollection();
			StringCollection tableQuestions = new StringCollection();
			foreach(DBTable table in tables)
				if(filter == null || filter(table)) {
					parameters.Add(new Parameter(table.Name));
					tableQuestions.Add("?");
				}
			if(tableQuestions.Count == 0) {
				return new ArrayList();
			}
			string selectText = string.Format(CultureInfo.InvariantCulture, queryText, StringListHelper.DelimitedText(tableQuestions, ","));
			return GetData(new Query(selectText, parameters));
		}
		/// <summary>
		/// Existing columns are keyed as "Table].[Column", for example "Person].[Name". The
		/// Hashtable lookup is case-sensitive, so names must match the catalog's case. For a table
		/// that does not exist yet, every column is returned.
		/// </summary>
		public override ICollection CollectColumnsForCreate(ICollection tables) {
			Hashtable columnSet = new Hashtable();
			foreach(object[] values in GetDataForTables(tables, null, "select TABLE_NAME, COLUMN_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME in({0})"))
				columnSet.Add(values[0] + "].[" + values[1], null);
			ArrayList result = new ArrayList();
			foreach(DBTable table in tables) {
				foreach(DBColumn column in table.Columns)
					if(!columnSet.Contains(table.Name + "].[" + column.Name))
						result.Add(column);
			}
			return result;
		}
		/// <summary>
		/// Tables whose PrimaryKey is null are skipped. A table counts as having a key if the
		/// catalog lists any PRIMARY KEY constraint for its name; the key's columns are not
		/// compared.
		/// </summary>
		public override ICollection CollectPrimaryKeysForCreate(ICollection tables) {
			Hashtable columnSet = new Hashtable();
			foreach(object[] values in GetDataForTables(tables, null, "select TABLE_NAME from INFORMATION_SCHEMA.TABLE_CONSTRAINTS where TABLE_NAME in ({0}) and CONSTRAINT_TYPE = 'PRIMARY KEY'"))
				columnSet.Add(values[0], null);
			ArrayList result = new ArrayList();
			foreach(DBTable table in tables)
				if(table.PrimaryKey != null && !columnSet.Contains(table.Name))
					result.Add(table.PrimaryKey);
			return result;
		}
		/// <summary>
		/// Views count as existing, so a view with the table's name keeps the table out of the
		/// result.
		/// </summary>
		public override ICollection CollectTablesForCreate(ICollection tables) {
			Hashtable tableSet = new Hashtable();
			foreach(object[] values in GetDataForTables(tables, null, "select TABLE_NAME from INFORMATION_SCHEMA.TABLES where TABLE_NAME in ({0}) and TABLE_TYPE in ('BASE TABLE', 'VIEW')"))
				tableSet.Add(values[0], null);
			ArrayList result = new ArrayList();
			foreach(DBTable table in tables)
				if(!tableSet.Contains(table.Name))
					result.Add(table);
			return result;
		}
		/// <summary>
		/// Matches UNIQUE constraints by constraint name only, regardless of table. With no uniques
		/// at all it returns an empty array without querying.
		/// </summary>
		public override ICollection CollectUniquesForCreate(ICollection tables) {
			ParameterCollection parameters = new ParameterCollection();
			StringCollection parameterQuestions = new StringCollection();
			foreach(DBTable table in tables) {
				foreach(DBUnique unique in table.Uniques) {
					parameters.Add(new Parameter(unique.Name));
					parameterQuestions.Add("?");
				}
			}
			if(parameters.Count == 0) return new object[0];
			Hashtable uniqueSet = new Hashtable();
			string selectText = string.Format(CultureInfo.InvariantCulture, "select CONSTRAINT_NAME from INFORMATION_SCHEMA.TABLE_CONSTRAINTS where CONSTRAINT_NAME in ({0}) and CONSTRAINT_TYPE = 'UNIQUE'", StringListHelper.DelimitedText(parameterQuestions, ","));
			foreach(object[] values in GetData(new Query(selectText, parameters)))
				uniqueSet.Add(values[0], null);
			ArrayList result = new ArrayList();
			foreach(DBTable table in tables)
				foreach(DBUnique unique in table.Uniques)
					if(!uniqueSet.Contains(unique.Name))
						result.Add(unique);
			return result;
		}
		/// <summary>
		/// Restricts the catalog query to tables that define foreign keys.
		/// </summary>
		bool ForeignKeysTablesFilter(DBTable table) {
			return table.ForeignKeys.Count > 0;
		}
		public override ICollection CollectForeignKeysForCreate(ICollection tables) {
			// Each row holds the constraint name, table name, column name and keyno, ordered so
			// that each constraint's columns are consecutive and in key order.
			ArrayList existingKeys = GetDataForTables(tables, new MSSqlConnectionProvider.TablesFilter(ForeignKeysTablesFilter), "select fk.name, tbl.name, c.name, fkdata.keyno " +
				"  from sysforeignkeys fkdata" +
				"  join sysobjects fk on fkdata.constid=fk.id" +
				"  join sysobjects tbl on tbl.id=fkdata.fkeyid" +
				"  join syscolumns c on c.id=fkdata.fkeyid and c.colid=fkdata.fkey" +
				" where tbl.name in ({0})" +
				" order by tbl.name, fk.name, fkdata.keyno");

			ArrayList absentFKs = new ArrayList();
			foreach(DBTable table in tables) {
				foreach(DBForeignKey neededFK in table.ForeignKeys) {
					bool containsFK = false;
					// Starts only at rows with keyno 1 for the owning table. From there it walks
					// the following rows, and each must carry the next keyno and the needed column
					// name in order. For needed columns (A,B), rows (T,A,1) and (T,B,2) match.
					// Constraint names and referenced tables are not compared.
					for(int i = 0; i < existingKeys.Count && !containsFK; ++i) {
						if(((string)((object[])existingKeys[i])[1]) != neededFK.Table.Name ||
										(short)((object[])existingKeys[i])[3] != 1) continue; //we search only beginning of foreign keys.
						int count = 0;
						foreach(DBColumn column in neededFK.Columns) {
							if(i + count >= existingKeys.Count || (short)((object[])existingKeys[i + count])[3] != count + 1 ||
										(string)((object[])existingKeys[i + count])[2] != column.Name) break;
							// Matching stops once the needed columns are used up. An existing key
							// (A,B,C) therefore also satisfies a needed key (A,B).
							if(count == neededFK.Columns.Count - 1) {
								containsFK = true;
								break;
							}
							count++;
						}
					}
					if(!containsFK)
						absentFKs.Add(neededFK);
				}
			}
			return absentFKs;
		}
		bool IndexesTablesFilter(DBTable table) {
			// Tables with foreign keys are included too, because each foreign key gets its own
			// index below.
			return table.Indexes.Count > 0 || table.ForeignKeys.Count > 0;
		}
		public override ICollection CollectIndexesForCreate(ICollection tables) {
			// Rows are limited to user tables ('U'), and indexes whose status has any of the bits
			// in 96 set are excluded. The rows use the same table/name/column/keyno layout as the
			// foreign-key query.
			ArrayList existingIndexesRAW = GetDataForTables(tables, new MSSqlConnectionProvider.TablesFilter(IndexesTablesFilter), "select o.name as TableName, i.name as IndexName, c.name as ColumnName, k.keyno " +
				"from sysobjects o " +
				"join sysindexes i on i.id=o.id " +
				"join sysindexkeys k on k.id=i.id and k.indid=i.indid " +
				"join syscolumns c on c.id=k.id and c.colid=k.colid " +
				"where o.name in ({0}) and o.type='U' and i.status&96=0 " +
				"order by o.name, i.name, k.keyno");
			ArrayList neededIndexes = new ArrayList();
			foreach(DBTable table in tables) {
				foreach(DBIndex index in table.Indexes) {
					neededIndexes.Add(index);
				}
				foreach(DBForeignKey fk in table.ForeignKeys) {
					// Each foreign key adds an unnamed, non-unique index over its columns.
					neededIndexes.Add(new DBIndex(table, fk.Columns, false));
				}
			}
			ArrayList results = new ArrayList();
			foreach(DBIndex index in neededIndexes) {
				bool containsIndex = false;
				// Uses the same leading-column prefix match as CollectForeignKeysForCreate. Index
				// names and uniqueness are not compared, so an existing index with matching
				// leading columns counts as present.
				for(int i = 0; i < existingIndexesRAW.Count && !containsIndex; ++i) {
					if(((string)((object[])existingIndexesRAW[i])[0]) != index.Table.Name ||
									(short)((object[])existingIndexesRAW[i])[3] != 1) continue; //we search only beginning of indexes.
					int count = 0;
					foreach(DBColumn column in index.Columns) {
						if(i + count >= existingIndexesRAW.Count || (short)((object[])existingIndexesRAW[i + count])[3] != count + 1 ||
									(string)((object[])existingIndexesRAW[i + count])[2] != column.Name) break;
						if(count == index.Columns.Count - 1) {
							containsIndex = true;
							break;
						}
						count++;
					}
				}
				if(!containsIndex)
					results.Add(index);
			}
			return results;
		}
		/// <summary>
		/// Used by GetDataForTables; passing null instead selects every table.
		/// </summary>
		delegate bool TablesFilter(DBTable table);
		object ExecuteSqlScalar(string textSql, params Parameter[] parameters) {
			return GetScalar(new Query(textSql, new ParameterCollection(parameters)));
		}
		/// <summary>
		/// Returns names of up to 128 characters unchanged.
		/// </summary>
		protected override string GetSafeDBObjectName(string name) {
			// Names longer than the server's 128 characters are cut to their first 128 characters,
			// so two long names that share those characters end up as the same object name.
			if(name.Length > 128)
				return name.Substring(0, 128);
			return name;
		}

		#region Value Converters
		class ConvertSByte : IConvertValue {
			/// <summary>
			/// Values read from the database are returned unchanged.
			/// </summary>
			object IConvertValue.ConvertFromDB(object value) {
				return value;
			}

			object IConvertValue.ConvertToDB(object value) {
				// Unboxes to the exact sbyte type and widens it, so -5 becomes short -5. A boxed
				// value of any other type fails the unboxing cast.
				return (short)(sbyte)value;
			}
		}

		class ConvertUInt16 : IConvertValue {
			object IConvertValue.ConvertFromDB(object value) {
				return value;
			}

			object IConvertValue.ConvertToDB(object value) {
				// 65535 becomes int 65535, which fits a numeric(5,0) column.
				return (int)(ushort)value;
			}
		}

		class ConvertUInt32 : IConvertValue {
			object IConvertValue.ConvertFromDB(object value) {
				return value;
			}

			object IConvertValue.ConvertToDB(object value) {
				// 4294967295 becomes a long, because it does not fit in int.
				return (long)(uint)value;
			}
		}

		class ConvertUInt64 : IConvertValue {
			object IConvertValue.ConvertFromDB(object value) {
				return value;
			}

			object IConvertValue.ConvertToDB(object value) {
				// ulong's maximum, 18446744073709551615, exceeds long, so it is sent as a decimal.
				return (decimal)(ulong)value;
			}
		}
		#endregion

	}

	/// <summary>
	/// Describes one table as built from class metadata. Lists are filled through the Add methods,
	/// and the public Add methods do no duplicate check.
	/// </summary>
	public class DBTable {
		string name;
		public string Name { get { return name; } }
		DBPrimaryKey primaryKey = null;
		IList columns = new ArrayList();
		IList indexes = new ArrayList();
		IList uniques = new ArrayList();
		IList foreignKeys = new ArrayList();

		public DBTable(string name) { this.name = name; }
		public DBPrimaryKey PrimaryKey { get { return primaryKey; } }
		public ICollection Columns { get { return columns; } }
		public ICollection Indexes { get { return indexes; } }
		public ICollection Uniques { get { return uniques; } }
		public ICollection ForeignKeys { get { return foreignKeys; } }
		/// <summary>
		/// Linear, case-sensitive search that returns the first match, or null when nothing
		/// matches.
		/// </summary>
		public DBColumn GetColumn(string columnName) {
			foreach(DBColumn column in Columns)
				if(column.Name == columnName)
					return column;
			return null;
		}
		/// <summary>
		/// Returns an existing column of the same name, so several classes that share a table reuse
		/// it. isKey is applied only when the column is new.
		/// </summary>
		DBColumn AddColumn(XPMemberInfo mi, string name, bool isKey) {
			DBColumn column = GetColumn(name);
			if(column == null) {
				column = new DBColumn(this, mi, name);
				column.IsKey = isKey;
				AddColumn(column);
			}
			return column;
		}
		public void ProcessClassInfo(XPClassInfo classInfo) {
			foreach(XPMemberInfo mi in classInfo.PersistentProperties) {
				// Skips members that IsMappingClass reports false for with this class.
				if(!mi.IsMappingClass(classInfo)) continue;

				ArrayList columns = new ArrayList();

				// Stays empty for non-reference members, so sub-member columns are named by their
				// own mapping fields. For a reference mapped to "Owner" whose key has sub-members
				// "Id1" and "Id2", the columns are "OwnerId1" and "OwnerId2".
				string objectReferenceName = string.Empty;
				XPMemberInfo columnsSource;
				if(mi.ReferenceType != null) {
					objectReferenceName = mi.MappingField;
					// For a reference, the columns take the referenced class's key member, so
					// their type follows that key.
					columnsSource = mi.ReferenceType.KeyProperty;
				} else
					columnsSource = mi;
				if(columnsSource.SubMembers.Count > 0) {
					foreach(XPMemberInfo subMember in columnsSource.SubMembers) {
						if(!subMember.IsPersistent) continue;
						DBColumn col = AddColumn(subMember, objectReferenceName + subMember.MappingField, mi.IsKey);
						columns.Add(col);
						if(subMember.ReferenceType != null) {
							StringCollection referredTableKeyColumnNameList = new StringCollection();
							XPMemberInfo subReferenceKeyProperty = subMember.ReferenceType.KeyProperty;
							referredTableKeyColumnNameList.Add(subReferenceKeyProperty.MappingField);
							DBForeignKey subFK = new DBForeignKey(this, new object[] { col }, subReferenceKeyProperty.GetMappingTable(subMember.ReferenceType), referredTableKeyColumnNameList);
							// Persistent sub-members that are themselves references also get a
							// single-column foreign key, unless an equal one is already listed.
							if(!ForeignKeyAlreadyIncluded(subFK)) AddForeignKey(subFK);
						}
					}
				} else
					columns.Add(AddColumn(columnsSource, mi.MappingField, mi.IsKey));
				if(mi.IsKey) {
					// Only the first key member processed creates the primary key; later ones do
					// not replace it.
					if(primaryKey == null) primaryKey = new DBPrimaryKey(this, columns);
					// A column becomes an identity only when it is a single Int32 key, the class
					// is its own IdClass, and the Key attribute has AutoGenerate set.
					if(columns.Count == 1 && classInfo == classInfo.IdClass && classInfo.KeyProperty.MemberType == typeof(Int32)
						&& ((KeyAttribute)(classInfo.KeyProperty.GetAttributeInfo(typeof(KeyAttribute)))).AutoGenerate) {
							((DBColumn)columns[0]).Identity = true;
					}
					// A class stored in its own table with a persistent base class gets a foreign
					// key from its key columns to the base class's table. This key is added
					// without the duplicate check.
					if(classInfo.PersistentBaseClass != null && classInfo.TableMapType == MapInheritanceType.OwnTable) {
						StringCollection referredTableKeyColumnNameList = new StringCollection();
						foreach(DBColumn column in columns) {
							referredTableKeyColumnNameList.Add(column.MemberInfo.MappingField);
						}
						AddForeignKey(new DBForeignKey(this, columns, classInfo.PersistentBaseClass.TableName, referredTableKeyColumnNameList));
					}
				}
				if(mi.HasAttribute(typeof(IndexedAttribute))) {
					IndexedAttribute attr = (IndexedAttribute)mi.GetAttributeInfo(typeof(IndexedAttribute));
					// The index covers every column produced for this member and is unique when
					// the attribute says so.
					AddIndex(new DBIndex(this, columns, attr.Unique));
				}
				if(mi.ReferenceType != null) {
					StringCollection referredTableKeyColumnNameList = new StringCollection();
					XPMemberInfo referenceKeyProperty = mi.ReferenceType.KeyProperty;
					// The referenced column names come from the persistent sub-members of a
					// composite key, or from the single key field otherwise.
					if(referenceKeyProperty.SubMembers.Count > 0) {
						foreach(XPMemberInfo subMember in referenceKeyProperty.SubMembers) {
							if(subMember.IsPersistent)
								referredTableKeyColumnNameList.Add(subMember.MappingField);
						}
					} else
						referredTableKeyColumnNameList.Add(referenceKeyProperty.MappingField);
					DBForeignKey fk = new DBForeignKey(this, columns, referenceKeyProperty.GetMappingTable(mi.ReferenceType), referredTableKeyColumnNameList);
					if(!ForeignKeyAlreadyIncluded(fk)) AddForeignKey(fk);
				}
			}
			if(classInfo.ClassType == typeof(XPObjectType)) {
				// The XPObjectType table also gets a named unique constraint on its TypeName
				// column.
				AddUnique(new DBUnique(this, "ObjectTypesUniquer_UQ", new object[] { GetColumn("TypeName") }));
			}
		}
		bool ForeignKeyAlreadyIncluded(DBForeignKey fk) {
			foreach(DBForeignKey foreignKey in ForeignKeys) {
				// DBForeignKey does not override Name, so both names are null and the check
				// reduces to comparing column names in order.
				if(foreignKey.Name == fk.Name && foreignKey.ColumnsNames.Count == fk.ColumnsNames.Count) {
					bool columnsAreEqual = true;
					for(int i = 0; i < foreignKey.ColumnsNames.Count; i++) {
						if(foreignKey.ColumnsNames[i] != fk.ColumnsNames[i]) {
							columnsAreEqual = false;
							break;
						}
					}
					if(columnsAreEqual) {
						return true;
					}
				}
			}
			return false;
		}

		public static ICollection GetTablesByClassInfos(ICollection typesList) {
			// Classes that share a TableName are folded into one DBTable. The order of the
			// returned values is not guaranteed, so callers should not rely on it.
			HybridDictionary tables = new HybridDictionary();
			foreach(XPClassInfo classInfo in typesList) {
				DBTable table = (DBTable)tables[classInfo.TableName];
				if(table == null) {
					table = new DBTable(classInfo.TableName);
					tables.Add(table.Name, table);
				}
				table.ProcessClassInfo(classInfo);
			}
			return tables.Values;
		}

		public void AddColumn(DBColumn column) { columns.Add(column); }
		public void AddIndex(DBIndex index) { indexes.Add(index); }
		public void AddUnique(DBUnique unique) { uniques.Add(unique); }
		public void AddForeignKey(DBForeignKey fk) { foreignKeys.Add(fk); }
	}

	/// <summary>
	/// Size and MemberType are read live from the member info on each access.
	/// </summary>
	public class DBColumn {
		XPMemberInfo memberInfo;
		DBTable table;
		bool isKey;
		string name;
		public DBTable Table { get { return table; } }
		public XPMemberInfo MemberInfo { get { return memberInfo; } }
		public Type MemberType { get { return memberInfo.MemberType; } }
		public string Name { get { return name; } }
		public int Size { get { return memberInfo.MappingFieldSize; } }
		public bool IsKey { get { return isKey; } set { isKey = value; } }
		public bool Identity = false;
		public DBColumn(DBTable table, XPMemberInfo memberInfo, string name) {
			this.memberInfo = memberInfo;
			this.table = table;
			// DBTable.AddColumn overwrites this initial value with the owning member's IsKey.
			isKey = memberInfo.IsKey;
			this.name = name;
		}
	}
	/// <summary>
	/// Shared base for objects that span one or more columns of a table.
	/// </summary>
	public abstract class DBTableMultiColumnGadget {
		ArrayList columns;
		DBTable table;
		public DBTable Table { get { return table; } }
		public virtual string Name { get { return null; } }
		public ICollection Columns { get { return columns; } }
		public StringCollection ColumnsNames {
			get {
				// Builds a fresh collection on each access, in column order.
				StringCollection names = new StringCollection();
				foreach(DBColumn column in Columns) {
					names.Add(column.Name);
				}
				return names;
			}
		}
		protected DBTableMultiColumnGadget(DBTable table, ICollection columns) {
			// At least one column is required; an empty collection throws ArgumentException.
			if(columns.Count < 1) throw new ArgumentException(Res.GetString("ConnectionProvider_AtLeastOneColumnExpected"), "columns");
			this.table = table;
			// Copies the columns, so later changes to the caller's collection do not affect this
			// object.
			this.columns = new ArrayList(columns);
		}
	}

	/// <summary>
	/// Name can be null when the index is built with the three-argument constructor, as for
	/// foreign-key indexes.
	/// </summary>
	public class DBIndex : DBTableMultiColumnGadget {
		bool isUnique;
		string name;
		public bool IsUnique { get { return isUnique; } }
		public override string Name {
			get {
				return name;
			}
		}

		public DBIndex(DBTable table, string name, ICollection columns, bool isUnique)
			: base(table, columns) {
			this.name = name;
			this.isUnique = isUnique;
		}
		public DBIndex(DBTable table, ICollection columns, bool isUnique)
			: this(table, null, columns, isUnique) {
		}
	}
	/// <summary>
	/// Always unique.
	/// </summary>
	public class DBUnique : DBIndex {
		public DBUnique(DBTable table, ICollection columns) : base(table, columns, true) { }
		public DBUnique(DBTable table, string name, ICollection columns) : base(table, name, columns, true) { }
	}
	/// <summary>
	/// A unique constraint that marks the table's primary key.
	/// </summary>
	public class DBPrimaryKey : DBUnique {
		public DBPrimaryKey(DBTable table, string name, ICollection columns) : base(table, name, columns) { }
		public DBPrimaryKey(DBTable table, ICollection columns) : base(table, columns) { }
	}
	/// <summary>
	/// The referred table is stored by name together with its key column names, holding the same
	/// StringCollection instance the caller passed in.
	/// </summary>
	public class DBForeignKey : DBTableMultiColumnGadget {
		string referredTableName;
		StringCollection referredTableKeyColumnsNames;
		public string ReferredTableName { get { return referredTableName; } }
		public StringCollection ReferredTableKeyColumnsNames { get { return referredTableKeyColumnsNames; } }
		public DBForeignKey(DBTable table, ICollection columns, string referredTableName, StringCollection referredTableKeyColumnsNames) : base(table, columns) {
			this.referredTableName = referredTableName;
			this.referredTableKeyColumnsNames = referredTableKeyColumnsNames;
		}
	}

	/// <summary>
	/// One entry of a provider's type table; typeName is the column type used for the .NET type.
	/// </summary>
	public struct SqlTypeMapping {
		public Type type;
		public string typeName;
		public ColumnAttributes attributes;
		public SqlTypeMapping(Type theType, string typeName, ColumnAttributes attributes) {
			this.type = theType;
			this.typeName = typeName;
			this.attributes = attributes;
		}
		/// <summary>
		/// The two-argument form marks the mapping Nullable.
		/// </summary>
		public SqlTypeMapping(Type theType, string typeName) : this(theType, typeName, ColumnAttributes.Nullable) { }
	}
}

namespace DevExpress.Xpo.Exceptions {
	/// <summary>
	/// All constructors are protected, so only subclasses are ever instantiated.
	/// </summary>
	[Serializable]
	public class XpoException : Exception {
		protected XpoException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
			: base(info, context) {
		}
		protected XpoException(string message) : base(message) { }
		protected XpoException(string message, Exception innerException) : base(message, innerException) { }
	}
	[Serializable]
	public class InvalidPropertyPathException : XpoException {
		private string propertyPath;
		private string objectType;
		/// <summary>
		/// Reads back the two values that GetObjectData stores. The key names must match in both
		/// places.
		/// </summary>
		protected InvalidPropertyPathException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
			: base(info, context) {
			propertyPath = info.GetString("PropertyPath");
			objectType = (string)info.GetValue("ObjectType", typeof(string));
		}
		/// <summary>
		/// Formats its message from the MetaData_IncorrectPath resource, passing the type and the
		/// path.
		/// </summary>
		public InvalidPropertyPathException(string objectType, string propertyPath) : this(Res.GetString("MetaData_IncorrectPath", objectType, propertyPath), objectType, propertyPath) {
		}
		public InvalidPropertyPathException(string messageText, string objectType, string propertyPath) : base(messageText) {
			this.objectType = objectType;
			this.propertyPath = propertyPath;
		}
		public string PropertyPath { get { return propertyPath; } }
		public string ObjectType { get { return objectType; } }
		public override void GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) {
			base.GetObjectData(info, context);
			info.AddValue("PropertyPath", propertyPath);
			info.AddValue("ObjectType", objectType);
		}
	}
	
	[Serializable]
	public class PropertyTypeMappingMissingException : XpoException {
		private Type propertyType;
		protected PropertyTypeMappingMissingException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
			: base(info, context) {
			propertyType = (Type)info.GetValue("PropertyType", typeof(Type));
		}
		/// <summary>
		/// Formats its message through objtype.ToString(), so a null type throws before the
		/// exception is created.
		/// </summary>
		public PropertyTypeMappingMissingException(Type objtype) : base(Res.GetString("ConnectionProvider_TypeMappingMissing", objtype.ToString())) {
			propertyType = objtype;
		}
		public Type PropertyType { get { return propertyType; } }
		public override void GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) {
			base.GetObjectData(info, context);
			info.AddValue("PropertyType", propertyType);
		}
	}
	
	[Serializable]
	public class UnableToOpenDatabaseException : XpoException {
		protected UnableToOpenDatabaseException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
			: base(info, context) {
		}
		/// <summary>
		/// The connection string becomes the exception message, and the original error is kept as
		/// the inner exception.
		/// </summary>
		public UnableToOpenDatabaseException(string connectionString, Exception innerException)
			: base(connectionString, innerException) {
		}
	}
}
