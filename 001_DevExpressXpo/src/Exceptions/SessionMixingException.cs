/*
 * Exception for session mixing; it holds the session and the object by reference, while its fixed
 * message names neither of them.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	using DevExpress.Xpo;

	[Serializable]
	public class SessionMixingException : XpoException {
		Session session;
		IXPSimpleObject obj;
		protected SessionMixingException(SerializationInfo info, StreamingContext context) : base(info, context) {
		}
		public SessionMixingException(Session session, IXPSimpleObject obj) : base(Res.GetString("Session_SessionMixing")) {
			this.session = session;
			this.obj = obj;
		}

		public Session Session { get { return session; } }
		public IXPSimpleObject Object { get { return obj; } }
	}
}
