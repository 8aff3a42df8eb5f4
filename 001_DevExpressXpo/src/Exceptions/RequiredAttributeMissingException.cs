/*
 * Exception for a property that lacks a required attribute; it keeps the property name and the
 * attribute name, passes them to the message in that order, and restores them from the
 * PropertyName and AttributeName entries.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	
	[Serializable]
	public class RequiredAttributeMissingException : XpoException {
		string propertyName;
		string attributeName;
		protected RequiredAttributeMissingException(SerializationInfo info, StreamingContext context) : base(info, context) {
			propertyName = info.GetString("PropertyName");
			attributeName = info.GetString("AttributeName");
		}
		public RequiredAttributeMissingException(string propertyName, string attributeName) : base(Res.GetString("MetaData_RequiredAttributeMissing", propertyName, attributeName)) {
			this.propertyName = propertyName;
			this.attributeName = attributeName;
		}
	
		public string PropertyName { get { return propertyName; } }
		public string AttributeName { get { return attributeName; } }
	}
}
