/*
 * Exception for a locking failure that holds the locking option in force and the SQL statement
 * involved; both appear in the message and can be read back as properties.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.ComponentModel;
	using System.Runtime.Serialization;

	[Serializable]
	public class LockingException : XpoException {
		LockingOption lockingOption;
		string sql;

		protected LockingException(SerializationInfo info, StreamingContext context) : base(info, context) {
			// The option is stored as text and read back through its type converter, so the text
			// must be a value that converter accepts.
			lockingOption = (LockingOption)TypeDescriptor.GetConverter(typeof(LockingOption)).ConvertFromString(info.GetString("LockingOption"));
			sql = info.GetString("Sql");
		}
		public LockingException(LockingOption lockingOption, string sql) : base(Res.GetString("Session_Locking", lockingOption.ToString(), sql) ) {
			this.lockingOption = lockingOption;
			this.sql = sql;
		}

		public LockingOption LockingOption { get { return lockingOption; } }
		public string Sql { get { return sql; } }
	}
}
