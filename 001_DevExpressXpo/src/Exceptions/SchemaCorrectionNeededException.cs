/*
 * Exception carrying the SQL for a needed schema correction; the statement goes into the message
 * and stays readable through Sql, also after deserialization.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	
	[Serializable]
	public class SchemaCorrectionNeededException : XpoException {
		string sql;
		protected SchemaCorrectionNeededException(SerializationInfo info, StreamingContext context) : base(info, context) {
			sql = info.GetString("Sql");
		}
		
		public SchemaCorrectionNeededException(string sql) : base(Res.GetString("ConnectionProvider_SchemaCorrectionNeeded", sql)) {
			this.sql = sql;
		}
		
		public string Sql {
			get { return sql; }
		}
	}
}
