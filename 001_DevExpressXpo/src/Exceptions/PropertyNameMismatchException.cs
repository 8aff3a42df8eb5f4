/*
 * Exception for a property name mismatch; the name goes into the message, is exposed as
 * PropertyName, and is restored from the PropertyName entry on deserialization.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	
	[Serializable]
	public class PropertyNameMismatchException : XpoException {
		string propertyName;
		protected PropertyNameMismatchException(SerializationInfo info, StreamingContext context) : base(info, context) {
			propertyName = info.GetString("PropertyName");
		}

		public PropertyNameMismatchException(string propertyName) : base(Res.GetString("MetaData_PropertyNameMismatch", propertyName)) {
			this.propertyName = propertyName;
		}

		public string PropertyName { get { return propertyName; } }
	}

}
