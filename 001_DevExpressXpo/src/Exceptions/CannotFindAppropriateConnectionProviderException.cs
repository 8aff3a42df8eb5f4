/*
 * Exception raised with a connection string that no connection provider matched; the string only
 * goes into the message text and cannot be read back on its own.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class CannotFindAppropriateConnectionProviderException : XpoException {
		protected CannotFindAppropriateConnectionProviderException(SerializationInfo info, StreamingContext context) : base(info, context) {
		}
		public CannotFindAppropriateConnectionProviderException(string connectionString) : base(Res.GetString("Session_WrongConnectionString", connectionString)) {
		}
	}
}
