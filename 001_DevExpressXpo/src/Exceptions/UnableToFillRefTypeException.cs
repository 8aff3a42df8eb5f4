/*
 * Exception for a failure to fill a reference-type member; it keeps the object name and the member
 * name, which are restored from the ObjectName and MemberName entries.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class UnableToFillRefTypeException : XpoException {
		string objectName;
		string memberName;

		protected UnableToFillRefTypeException(SerializationInfo info, StreamingContext context) : base(info, context) {
			objectName = info.GetString("ObjectName");
			memberName = info.GetString("MemberName");
		}

		public string ObjectName { get { return objectName; }}
		public string MemberName { get { return memberName; }}

		/// <summary>
		/// The inner exception's Message is the third message argument, so a null innerException
		/// throws before construction finishes.
		/// </summary>
		public UnableToFillRefTypeException(string objectName, string memberName, Exception innerException) : base(Res.GetString("ConnectionProvider_UnableToFillRefType", objectName, memberName, innerException.Message), innerException) {
			this.objectName = objectName;
			this.memberName = memberName;
		}
	}
}
