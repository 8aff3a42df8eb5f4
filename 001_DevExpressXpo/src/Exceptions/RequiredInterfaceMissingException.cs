/*
 * Exception for an object type that lacks a required interface; it keeps the Type object itself,
 * while the message uses only the type's ToString text.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class RequiredInterfaceMissingException : XpoException {
		Type objectType;
		protected RequiredInterfaceMissingException(SerializationInfo info, StreamingContext context) : base(info, context) {
			// The Type is stored as an object rather than text, so it is read back with GetValue.
			objectType = (Type)info.GetValue("ObjectType", typeof(Type));
		}
		public RequiredInterfaceMissingException(Type objectType) : base(Res.GetString("MetaData_RequiredInterfaceMissing", objectType.ToString())) {
			this.objectType = objectType;
		}

		public Type ObjectType { get { return objectType; } }
	}
}
