/*
 * Exception for an object that cannot be purged; it keeps the object and the collection of
 * dependents that block the purge, but only the object appears in the message.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	using DevExpress.Xpo;
	using DevExpress.Xpo.Persisters;

	[Serializable]
	public class ObjectCannotBePurgedException : XpoException {
		IXPSimpleObject obj;
		XPSimpleObjectCollection dependents;
		protected ObjectCannotBePurgedException(SerializationInfo info, StreamingContext context) : base(info, context) {
		}
		public ObjectCannotBePurgedException(IXPSimpleObject theObject, XPSimpleObjectCollection dependents) 
			: base(Res.GetString("Session_ObjectCannotBePurged", theObject.GetType().FullName, XPBaseObject.GetKeyValue(theObject).ToString())) {
			obj = theObject;
			this.dependents = dependents;
		}

		public IXPSimpleObject Object {
			get { return obj; }
		}

		public XPSimpleObjectCollection Dependents {
			get { return dependents; }
		}
	}
}
