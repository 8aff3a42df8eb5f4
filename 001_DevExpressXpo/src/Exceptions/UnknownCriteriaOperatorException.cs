/*
 * Exception naming a criteria operator that the generator does not recognize; the name goes into
 * the message, is exposed as OperatorName, and is restored from the OperatorName entry.
 */
namespace DevExpress.Xpo.Exceptions {
	using System;
	using System.Runtime.Serialization;
	using DevExpress.Xpo.DB;

	[Serializable]
	public class UnknownCriteriaOperatorException : XpoException {
		string operatorName;
		protected UnknownCriteriaOperatorException(SerializationInfo info, StreamingContext context) : base(info, context) {
			operatorName = info.GetString("OperatorName");
		}
	
		public UnknownCriteriaOperatorException(string operatorName) : base(Res.GetString("Generator_UnknownCriteriaOperator", operatorName)) {
			this.operatorName = operatorName;
		}

		public string OperatorName { get { return operatorName; } }
	}
}
