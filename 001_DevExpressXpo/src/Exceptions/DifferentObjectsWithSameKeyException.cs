/*
 * Exception with a fixed message for two different objects found under one key; it stores neither
 * object nor key, so the message is all it carries.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class DifferentObjectsWithSameKeyException : XpoException {
		protected DifferentObjectsWithSameKeyException(SerializationInfo info, StreamingContext context) : base(info, context) {
		}
		public DifferentObjectsWithSameKeyException() : base(Res.GetString("Session_DifferentObjectsWithSameKey")) {
		}
	}
}
