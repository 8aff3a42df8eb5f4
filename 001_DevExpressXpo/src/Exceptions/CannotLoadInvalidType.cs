/*
 * Exception naming a type that cannot be loaded; the type name is passed to the message lookup,
 * exposed through TypeName, and restored from the TypeName entry.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class CannotLoadInvalidType : XpoException {
		string typeName = String.Empty;
		protected CannotLoadInvalidType(SerializationInfo info, StreamingContext context) : base(info, context) {
			typeName = info.GetString("TypeName");
		}
		
		public CannotLoadInvalidType(string typeName) : base(Res.GetString("Session_CannotLoadInvalidType", typeName)) {
			this.typeName = typeName;
		}
		
		public string TypeName {
			get { return typeName; }
		}
	}
}
