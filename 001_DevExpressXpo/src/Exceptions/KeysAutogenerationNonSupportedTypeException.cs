/*
 * Exception naming a type for which the connection provider cannot generate keys; the name goes
 * into the message, is exposed as TypeName, and is restored from the TypeName entry.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Data;
	using System.Runtime.Serialization;
	
	[Serializable]
	public class KeysAutogenerationNonSupportedTypeException : XpoException
	{
		string typeName = String.Empty;
		protected KeysAutogenerationNonSupportedTypeException(SerializationInfo info, StreamingContext context) : base(info, context) {
			typeName = info.GetString("TypeName");
		}
		
		public KeysAutogenerationNonSupportedTypeException(string typeName) : base(Res.GetString("ConnectionProvider_KeysAutogenerationNonSupportedTypeException", typeName)) {
			this.typeName = typeName;
		}
		
		public string TypeName {
			get { return typeName; }
		}
	}
}
