/*
 * Exception for an integer type id with no matching type; the id goes into the message, is exposed
 * as TypeId, and is restored with GetInt32 from the TypeId entry.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class TypeNotFoundException : XpoException {
		int typeId;
		protected TypeNotFoundException(SerializationInfo info, StreamingContext context) : base(info, context) {
			typeId = info.GetInt32("TypeId");
		}
	
		public TypeNotFoundException(int typeId) : base(Res.GetString("Session_TypeNotFound", typeId)) {
			this.typeId = typeId;
		}

		public int TypeId { get { return typeId; } }
	}
}
