/*
 * Exception for a reference to a non-persistent object type; the type name, kept as a string, goes
 * into the message and is restored from the ObjectType entry.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class NonPersistentReferenceFoundException : XpoException {
		string objectType;
		protected NonPersistentReferenceFoundException(SerializationInfo info, StreamingContext context) : base(info, context) {
			objectType = info.GetString("ObjectType");
		}
		public NonPersistentReferenceFoundException(string objectType) : base(Res.GetString("MetaData_NonPersistentReferenceFound", objectType)) {
			this.objectType = objectType;
		}
		public string ObjectType { get { return objectType; } }
	}
}
