/*
 * Exception for transaction sequence errors; the caller's explanation becomes the message
 * unchanged, and nothing else is stored.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class TransactionSequenceException : XpoException {
		protected TransactionSequenceException(SerializationInfo info, StreamingContext context) : base(info, context) {
		}
		public TransactionSequenceException(string explanation) : base(explanation) {
		}
	}
}
