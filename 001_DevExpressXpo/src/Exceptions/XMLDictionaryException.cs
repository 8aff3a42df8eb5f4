/*
 * Exception for an XML metadata load error; the given text is wrapped by the MetaData_XMLLoadError
 * lookup and is not stored on its own.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;

	[Serializable]
	public class XMLDictionaryException : XpoException {
		protected XMLDictionaryException(SerializationInfo info, StreamingContext context) : base(info, context) {
		}
	
		public XMLDictionaryException(string message) : base(Res.GetString("MetaData_XMLLoadError", message)) {
		}
	}
}
