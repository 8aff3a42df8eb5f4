/*
 * Exception naming a base type whose type field is empty; the base type name is exposed as
 * BaseType and restored from the BaseType entry.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class TypeFieldIsEmptyException : XpoException {
		string baseType;
		protected TypeFieldIsEmptyException(SerializationInfo info, StreamingContext context) : base(info, context) {
			baseType = info.GetString("BaseType");
		}
	
		/// <summary>
		/// The fixed text ObjectType is the first message argument, ahead of the base type, so
		/// every message names that same field.
		/// </summary>
		public TypeFieldIsEmptyException(string baseType) : base(Res.GetString("Session_TypeFieldIsEmpty", "ObjectType", baseType)) {
			this.baseType = baseType;
		}

		public string BaseType { get { return baseType; } }
	}
}
