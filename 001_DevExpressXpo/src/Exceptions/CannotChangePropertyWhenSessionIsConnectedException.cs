/*
 * Exception for changing a property while the session is connected; the property name only goes
 * into the message, and no field keeps it to be read back.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class CannotChangePropertyWhenSessionIsConnectedException : XpoException {
		protected CannotChangePropertyWhenSessionIsConnectedException(SerializationInfo info, StreamingContext context) : base(info, context) {
		}
		public CannotChangePropertyWhenSessionIsConnectedException(string propertyName) : base(Res.GetString("Session_CannotChangePropertyWhenSessionIsConnected", propertyName)) {
		}
	}
}
