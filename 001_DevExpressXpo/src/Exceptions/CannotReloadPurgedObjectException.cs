/*
 * Exception with a fixed message for a purged object that cannot be reloaded; it carries no other
 * data, so both constructors pass straight to the base.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class CannotReloadPurgedObjectException : XpoException {
		protected CannotReloadPurgedObjectException(SerializationInfo info, StreamingContext context) : base(info, context) {
		}
		public CannotReloadPurgedObjectException() : base(Res.GetString("Session_CannotReloadPurgedObject")) {
		}
	}
}
