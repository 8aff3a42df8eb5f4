/*
 * Exception for OPath parse errors; the caller's explanation is the message, unchanged, and no
 * other data is kept.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class OPathParserException : XpoException {
		protected OPathParserException(SerializationInfo info, StreamingContext context) : base(info, context) {
		}
		public OPathParserException(string explanation): base(explanation) {
		}
	}
}
