using System;

namespace DevExpress.Xpo {
	/// <summary>
	/// A criteria node; Process hands the node to the processor overload of its own kind.
	/// </summary>
	public interface ICriteria {
		object Process(ICriteriaProcessor processor);
	}
	/// <summary>
	/// A visitor over criteria trees: the SQL generators and the in-memory ObjectValidator.
	/// </summary>
	public interface ICriteriaProcessor {
		object ProcessOperator(NotOperator theOperator);
		object ProcessOperator(ContainsOperator theOperator);
		object ProcessOperator(BetweenOperator theOperator);
		object ProcessOperator(BinaryOperator theOperator);
		object ProcessOperator(InOperator theOperator);
		object ProcessOperator(GroupOperator theOperator);
		object ProcessOperator(NullOperator theOperator);
		object ProcessOperand(OperandProperty theOperand);
		object ProcessOperand(OperandValueBase theOperand);
		object ProcessOperand(AggregateOperand theOperand);
	}
	public enum BinaryOperatorType { Equal, NotEqual, Greater, Less, LessOrEqual, GreaterOrEqual, Like }
	public enum GroupOperatorType { And, Or }
	public enum Aggregate { None, Exists, Count, Sum, Min, Max, Avg }
}
