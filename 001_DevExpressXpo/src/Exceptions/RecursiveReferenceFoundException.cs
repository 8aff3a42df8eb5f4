/*
 * Exception for a recursive reference; its fixed message gives no detail, so the objects involved
 * can be reached only through the dependence list passed to the constructor.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	using System.Collections;

	[Serializable]
	public class RecursiveReferenceFoundException : XpoException {
		ArrayList dependenceList;
		protected RecursiveReferenceFoundException(SerializationInfo info, StreamingContext context) : base(info, context) {
	}
		public RecursiveReferenceFoundException(ArrayList dependenceList) : base(Res.GetString("Session_RecursiveReferenceFound")) {
			this.dependenceList = dependenceList;
		}

		public ArrayList DependenceList { get { return dependenceList; } }
	}
}
