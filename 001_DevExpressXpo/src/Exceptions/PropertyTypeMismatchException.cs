/*
 * Exception for a property whose type does not fit an association; it keeps the property name and
 * the association name as plain strings.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	using DevExpress.Xpo.Metadata;

	[Serializable]
	public class PropertyTypeMismatchException : XpoException {
		string propertyName;
		string associationName;

		protected PropertyTypeMismatchException(SerializationInfo info, StreamingContext context) : base(info, context) {
			propertyName = info.GetString("PropertyName");
			associationName = info.GetString("AssociationName");
		}

		/// <summary>
		/// Only the member's Name is kept, not the metadata object; a null propertyInfo throws
		/// while the base message is built.
		/// </summary>
		public PropertyTypeMismatchException(XPMemberInfo propertyInfo, string associationName) : base(Res.GetString("MetaData_PropertyTypeMismatch", propertyInfo.Name, associationName)) {
			this.propertyName = propertyInfo.Name;
			this.associationName = associationName;
		}

		public string PropertyName { get { return propertyName; } }
		/// <summary>
		/// Both names are restored from the PropertyName and AssociationName entries.
		/// </summary>
		public string AssociationName { get { return associationName; } }
	}
}
