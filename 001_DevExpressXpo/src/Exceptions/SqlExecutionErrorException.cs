/*
 * Exception wrapping a failed SQL execution; the message embeds the statement and
 * innerException.ToString(), so it carries the inner stack trace as well as the inner message.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Data;
	using System.Runtime.Serialization;

	[Serializable]
	public class SqlExecutionErrorException : XpoException {
		string sql;
		protected SqlExecutionErrorException(SerializationInfo info, StreamingContext context) : base(info, context) {
			sql = info.GetString("Sql");
		}
	
		public SqlExecutionErrorException(string sql, Exception innerException) : base(Res.GetString("ConnectionProvider_SqlExecutionError", sql, innerException.ToString()), innerException) {
			this.sql = sql;
		}

		public string Sql { get { return sql; } }
	}
}
