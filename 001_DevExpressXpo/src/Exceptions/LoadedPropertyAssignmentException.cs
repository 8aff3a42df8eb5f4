/*
 * Exception wrapping a failure while assigning a loaded value to a member; the message joins the
 * owner's full name, the member name and the inner exception's message.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	using DevExpress.Xpo;
	using DevExpress.Xpo.Metadata;

	[Serializable]
	public class LoadedPropertyAssignmentException : XpoException {
		XPMemberInfo memberInfo;
		protected LoadedPropertyAssignmentException(SerializationInfo info, StreamingContext context) : base(info, context) {
		}
		/// <summary>
		/// Both info and innerException are dereferenced while the message is built, so a null for
		/// either throws before this exception exists.
		/// </summary>
		public LoadedPropertyAssignmentException(XPMemberInfo info, Exception innerException) : base(Res.GetString("Session_LoadedPropertyAssignmentError", info.Owner.FullName, info.Name, innerException.Message), innerException) {
			memberInfo = info;
		}

		public XPMemberInfo MemberInfo { get { return memberInfo; } }
	}
}
