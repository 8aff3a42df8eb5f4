/*
 * Exception for a property missing from an object type; it keeps both names and restores them from
 * the ObjectType and PropertyName entries.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class PropertyMissingException : XpoException {
		string objectType;
		string propertyName;
		protected PropertyMissingException(SerializationInfo info, StreamingContext context) : base(info, context) {
			propertyName = info.GetString("PropertyName");
			// Reading with GetValue and a cast gives the same stored string that GetString would
			// give.
			objectType = (string)info.GetValue("ObjectType", typeof(string));
		}
	
		/// <summary>
		/// The type name is the first parameter, but the property name is the first message
		/// argument, so the message reads property and then type.
		/// </summary>
		public PropertyMissingException(string objectType, string propertyName) : base(Res.GetString("MetaData_PropertyMissing", propertyName, objectType)) {
			this.objectType = objectType;
			this.propertyName = propertyName;
		}

		public string ObjectType { get { return objectType; } }
		public string PropertyName { get { return propertyName; } }
	}
}
