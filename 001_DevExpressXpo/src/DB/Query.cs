using System;
using System.Collections;
using System.Globalization;
using System.Text;
using DevExpress.Xpo.Metadata;

namespace DevExpress.Xpo.DB {
	/// <summary>
	/// A value bound to one "?" of a statement; subclasses work the value out when the statement runs.
	/// </summary>
	public class Parameter {
		object value;
		public Parameter(object value) {
			this.value = value;
		}
		public virtual object Value { get { return value; } }
	}
	public class ParameterCollection : CollectionBase {
		public ParameterCollection() { }
		public ParameterCollection(Parameter[] parameters) {
			InnerList.AddRange(parameters);
		}
		public void Add(Parameter parameter) { InnerList.Add(parameter); }
		public Parameter this[int index] { get { return (Parameter)InnerList[index]; } }
	}
	/// <summary>
	/// SQL text with "?" placeholders and the parameters for them, in text order.
	/// </summary>
	public class Query {
		string sql;
		ParameterCollection parameters;
		public Query(string sql, ParameterCollection parameters) {
			this.sql = sql;
			this.parameters = parameters == null ? new ParameterCollection() : parameters;
		}
		public Query(string sql) : this(sql, null) { }
		public string Sql { get { return sql; } }
		public ParameterCollection Parameters { get { return parameters; } }
		public override string ToString() { return sql; }
	}
	/// <summary>
	/// Statements run in order (one per table of an object's class chain).
	/// </summary>
	public class QueryCollection : CollectionBase {
		public void Add(Query query) { InnerList.Add(query); }
		public void Reverse() { InnerList.Reverse(); }
		public Query this[int index] { get { return (Query)InnerList[index]; } }
	}
	/// <summary>
	/// Converts values of one CLR type on their way to and from the database.
	/// </summary>
	public interface IConvertValue {
		object ConvertFromDB(object value);
		object ConvertToDB(object value);
	}
	/// <summary>
	/// A member's own storage conversion, named by [ValueConverter].
	/// </summary>
	public abstract class ValueConverter {
		public abstract Type StorageType { get; }
		public abstract object ConvertToStorageType(object value);
		public abstract object ConvertFromStorageType(object value);
	}
	[Flags]
	public enum ColumnAttributes { None = 0, Nullable = 1 }
	/// <summary>
	/// Stands for strings too long for a sized column (memo / ntext).
	/// </summary>
	public sealed class LongString {
		LongString() { }
	}
	/// <summary>
	/// Offered to each provider's Creating handler; the one that accepts the connection sets Provider.
	/// </summary>
	public class ProviderCreationEventArgs : EventArgs {
		object connection;
		ConnectionProviderSqlDefault provider;
		XPDictionary dictionary;
		AutoCreateOption autoCreateOption;
		public ProviderCreationEventArgs(object connection, XPDictionary dictionary, AutoCreateOption autoCreateOption) {
			this.connection = connection;
			this.dictionary = dictionary;
			this.autoCreateOption = autoCreateOption;
		}
		public object Connection { get { return connection; } set { connection = value; } }
		public ConnectionProviderSqlDefault Provider { get { return provider; } set { provider = value; } }
		public XPDictionary Dictionary { get { return dictionary; } }
		public AutoCreateOption AutoCreateOption { get { return autoCreateOption; } }
	}
	public delegate void ProviderCreationEventHandler(object sender, ProviderCreationEventArgs args);
}

namespace DevExpress.Xpo.DB.Helpers {
	/// <summary>
	/// Reads and edits the "name=value;" parts of a connection string; names compare case-insensitively.
	/// </summary>
	public class ConnectionStringHelper {
		ArrayList parts = new ArrayList();
		public ConnectionStringHelper(string connectionString) {
			foreach(string part in (connectionString == null ? string.Empty : connectionString).Split(';')) {
				if(part.Trim().Length == 0) continue;
				int eq = part.IndexOf('=');
				parts.Add(eq < 0 ? new string[] { part.Trim(), string.Empty } : new string[] { part.Substring(0, eq).Trim(), part.Substring(eq + 1).Trim() });
			}
		}
		int IndexOf(string name) {
			for(int i = 0; i < parts.Count; i++)
				if(string.Compare(((string[])parts[i])[0], name, true, CultureInfo.InvariantCulture) == 0) return i;
			return -1;
		}
		public string GetPartByName(string name) {
			int i = IndexOf(name);
			return i < 0 ? string.Empty : ((string[])parts[i])[1];
		}
		public void RemovePartByName(string name) {
			int i;
			while((i = IndexOf(name)) >= 0) parts.RemoveAt(i);
		}
		public string GetConnectionString() {
			StringBuilder sb = new StringBuilder();
			foreach(string[] part in parts) sb.Append(part[0]).Append('=').Append(part[1]).Append(';');
			return sb.ToString();
		}
	}
}

namespace DevExpress.Xpo.Helpers {
	/// <summary>
	/// A prefix of a select list, such as " top 10 ".
	/// </summary>
	public interface IQueryModificator {
		string GetStringRepresentation();
	}
}
