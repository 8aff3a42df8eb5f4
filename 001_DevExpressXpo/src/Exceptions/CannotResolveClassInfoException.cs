/*
 * Exception for class info that cannot be resolved from an assembly name and a type name; both go
 * into the message and are restored from the TypeName and AssemblyName entries.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class CannotResolveClassInfoException : XpoException {
		string typeName;
		string assemblyName;
		protected CannotResolveClassInfoException(SerializationInfo info, StreamingContext context) : base(info, context) {
			typeName = info.GetString("TypeName");
			assemblyName = info.GetString("AssemblyName");
		}
	
		/// <summary>
		/// The assembly name comes first here and in the message arguments.
		/// </summary>
		public CannotResolveClassInfoException(string assemblyName, string typeName) : base(Res.GetString("MetaData_CannotResolveClassInfo", assemblyName, typeName)) {
			this.typeName = typeName;
			this.assemblyName = assemblyName;
		}

		public string TypeName { get { return typeName; } }
		/// <summary>
		/// Private, so only TypeName can be read from outside; the assembly name is otherwise
		/// visible only in the message.
		/// </summary>
		string AssemblyName { get { return assemblyName; } }
	}
}
