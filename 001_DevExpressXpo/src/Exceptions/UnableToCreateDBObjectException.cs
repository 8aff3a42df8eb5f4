/*
 * Exception for a database object that could not be created; it keeps the object's type name, its
 * own name and its parent's name, together with the inner exception.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class UnableToCreateDBObjectException : XpoException {
		string objectTypeName;
		string objectName;
		string parentObjectName;
		protected UnableToCreateDBObjectException(SerializationInfo info, StreamingContext context) : base(info, context) {
			objectTypeName = info.GetString("ObjectTypeName");
			objectName = info.GetString("ObjectName");
			parentObjectName = info.GetString("ParentObjectName");
		}

		/// <summary>
		/// The message arguments are type name, object name, parent name, then
		/// innerException.Message; for example, ("Table", "Orders", "Main", ex) gives those three
		/// strings followed by ex.Message, and a null innerException throws while the message is
		/// built.
		/// </summary>
		public UnableToCreateDBObjectException(string objectTypeName, string objectName, string parentObjectName, Exception innerException) : base(Res.GetString("ConnectionProvider_UnableToCreateDBObject", objectTypeName, objectName, parentObjectName, innerException.Message), innerException) {
			this.objectTypeName = objectTypeName;
			this.objectName = objectName;
			this.parentObjectName = parentObjectName;
		}

		public string ObjectTypeName { get { return objectTypeName; } }
		public string ObjectName { get { return objectName; } }
		public string ParentObjectName { get { return parentObjectName; } }
	}
}
