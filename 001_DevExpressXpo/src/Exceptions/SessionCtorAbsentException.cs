/*
 * Exception raised with class metadata; it keeps only the class FullName, in ObjectType, which is
 * also the single message argument, so the metadata object itself is not retained.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	using DevExpress.Xpo.Metadata;

	[Serializable]
	public class SessionCtorAbsentException : XpoException {
		string objectType;
		protected SessionCtorAbsentException(SerializationInfo info, StreamingContext context) : base(info, context) {
			objectType = info.GetString("ObjectType");
		}
		public SessionCtorAbsentException(XPClassInfo classInfo) : base(Res.GetString("MetaData_SessionCtorAbsent", classInfo.FullName)) {
			objectType = classInfo.FullName;
		}

		public string ObjectType { get { return objectType; } }
	}
}
