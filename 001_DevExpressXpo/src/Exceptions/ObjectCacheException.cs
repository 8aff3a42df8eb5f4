/*
 * Exception for an object that could not be added to the object cache; the message gives the
 * object's type name, its key value and the inner exception's message.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	using DevExpress.Xpo;

	[Serializable]
	public class ObjectCacheException : XpoException {
		IXPSimpleObject obj;
		protected ObjectCacheException(SerializationInfo info, StreamingContext context) : base(info, context) {
		}
		/// <summary>
		/// The key value is read through ClassInfo.KeyProperty and then ToString is called on it,
		/// so a null key throws while the message is built.
		/// </summary>
		public ObjectCacheException(IXPSimpleObject theObject, Exception innerException) : base(Res.GetString("Session_CannotAddObjectToObjectCache", theObject.GetType().Name, theObject.ClassInfo.KeyProperty.GetValue(theObject).ToString(), innerException.Message), innerException) {
			obj = theObject;
		}

		public IXPSimpleObject Object { get { return obj; } }
	}

}
