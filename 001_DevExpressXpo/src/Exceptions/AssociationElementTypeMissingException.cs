/*
 * Exception naming a property whose association element type is missing; the name goes into the
 * message and is kept for PropertyName, and it is restored from the PropertyName entry when
 * deserialized.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class AssociationElementTypeMissingException : XpoException {
		string propertyName;
		protected AssociationElementTypeMissingException(SerializationInfo info, StreamingContext context) : base(info, context) {
			propertyName = info.GetString("PropertyName");
		}

		public AssociationElementTypeMissingException(string propertyName) : base(Res.GetString("MetaData_AssociationElementTypeMissing", propertyName)) {
			this.propertyName = propertyName;
		}

		public string PropertyName { get { return propertyName; } }
	}
}
