/*
 * Exception naming a class that declares more than one key property; the class name goes into the
 * message, is exposed as ClassName, and is restored from the ClassName entry.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class DuplicateKeyPropertyException : XpoException {
		string className;
		protected DuplicateKeyPropertyException(SerializationInfo info, StreamingContext context) : base(info, context) {
			className = info.GetString("ClassName");
		}

		public DuplicateKeyPropertyException(string className) : base(Res.GetString("MetaData_DuplicateKeyProperty", className)) {
			this.className = className;
		}

		public string ClassName { get { return className; } }
	}
}
