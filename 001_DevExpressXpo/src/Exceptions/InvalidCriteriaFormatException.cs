/*
 * Exception for criteria text that failed to parse; it keeps the text and the underlying
 * exception, so callers can see both what was parsed and why parsing failed.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	using System.Globalization;

	[Serializable]
	public class InvalidCriteriaFormatException : XpoException {
		string criteriaString;
		protected InvalidCriteriaFormatException(SerializationInfo info, StreamingContext context) : base(info, context) {
			criteriaString = info.GetString("CriteriaString");
		}

		/// <summary>
		/// The criteria text itself is the message.
		/// </summary>
		public InvalidCriteriaFormatException(string criteriaString, Exception innerException) : base(criteriaString, innerException) {
			this.criteriaString = criteriaString;
		}

		public string CriteriaString { get { return criteriaString; } }
	}
}
