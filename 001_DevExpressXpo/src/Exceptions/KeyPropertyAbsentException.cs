namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel;

	[Serializable]
	public class KeyPropertyAbsentException : XpoException {
		/// <summary>
		/// Declares a single member, so the only kind the message can name is Key.
		/// </summary>
		public enum KeyPropertyType { Key };

		string className;
		KeyPropertyType keyType;
		protected KeyPropertyAbsentException(SerializationInfo info, StreamingContext context) : base(info, context) {
			className = info.GetString("ClassName");
			// The kind is stored as text and turned back through the enum's type converter; text
			// that names no member makes the converter throw and deserialization fails.
			keyType = (KeyPropertyType)TypeDescriptor.GetConverter(typeof(KeyPropertyType)).ConvertFromString(info.GetString("KeyType"));
		}
	
		public KeyPropertyAbsentException(string className, KeyPropertyType keyType) : base(Res.GetString("MetaData_KeyPropertyAbsent", className, keyType.ToString())) {
			this.keyType = keyType;
			this.className = className;
		}

		public string ClassName { get { return className; } }
		public KeyPropertyType KeyType { get { return keyType; } }
	}
}
