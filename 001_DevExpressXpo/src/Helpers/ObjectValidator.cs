/*
 * Evaluates a criteria tree in memory against one object by acting as its ICriteriaProcessor. Fit
 * stores the object; each ProcessOperator overload then processes its children recursively and
 * returns a boxed bool. Operands yield raw values, either read from the object through
 * TypeDescriptor or taken from literals. Comparisons convert the right value to the left value's
 * type and compare strings by the current culture, case-sensitively unless configured otherwise.
 * The current object and the last LIKE pattern kind are kept in fields, so one instance evaluates
 * one object at a time.
 */
using System;
using System.Collections;
using System.ComponentModel;
using DevExpress.Xpo.Exceptions;
using System.Globalization;

namespace DevExpress.Xpo.Helpers {
	public sealed class ObjectValidator : ICriteriaProcessor {
		private CriteriaOperator criteria;
		private IXPSimpleObject theObject;
		bool caseSensitive;
		enum LikeKind { Left, Right, LeftRight, None, Empty };
		LikeKind kind;

		object ICriteriaProcessor.ProcessOperator(NullOperator theOperator) {
			return (((ICriteria)theOperator.Operand).Process(this) == null);
		}
		object ICriteriaProcessor.ProcessOperator(NotOperator theOperator) {
			return (!(bool)((ICriteria)theOperator.Operand).Process(this));
		}
		object ICriteriaProcessor.ProcessOperator(ContainsOperator theOperator) {
			throw new NotImplementedException(Res.GetString("Criteria_NotImplementedForFiltering", "ContainsOperator"));
		}
		object ICriteriaProcessor.ProcessOperator(BetweenOperator theOperator) {
			object a = ((ICriteria)theOperator.Property).Process(this);
			if(Compare(a, ((ICriteria)theOperator.LeftOperand).Process(this)) < 0)
				return false;
			if(Compare(a, ((ICriteria)theOperator.RightOperand).Process(this)) > 0)
				return false;
			return true;
		}

		/// <summary>
		/// Parses a LIKE pattern into its literal text and sets kind; % and * are wildcards, and
		/// [c] escapes one character. A wildcard run after literal text must end the pattern, and a
		/// third run throws ArgumentException. Examples: "%son" gives "son" with Right (suffix),
		/// "ab%" gives Left (prefix), "%ab%" gives LeftRight (contains), "%" gives Empty, and "abc"
		/// gives None (whole match).
		/// </summary>
		private string AnalyzePattern(string pat) {
			int patLen = pat.Length;
			char[] input = new char[patLen + 1];
			pat.CopyTo(0, input, 0, patLen);
			// Sentinel slot: the wildcard loop reads input[i] before it checks i < patLen, and
			// this extra slot keeps that last read inside the array.
			input[patLen] = '\0';
			char[] p = new char[patLen + 1];
			int j = 0;
			int k = 0;
			for(int i = 0; i < patLen; ) {
				if(input[i] == '%' || input[i] == '*') {
					while((input[i] == '%' || input[i] == '*') && i < patLen)
						i++;
					if(i < patLen && j > 0 || k >= 2)
						throw new ArgumentException(pat);
					k++;
				} else if(input[i] == '[') {
					i++;
					if(i >= patLen)
						throw new ArgumentException(pat);
					p[j++] = input[i];
					i++;
					if(i >= patLen)
						throw new ArgumentException(pat);
					if(input[i] != ']')
						throw new ArgumentException(pat);
					i++;
				} else
					p[j++] = input[i++];
			}
			if(k == 0)
				kind = LikeKind.None;
			else if(j > 0) {
				if(input[0] == '*' || input[0] == '%') {
					if(input[patLen - 1] == '*' || input[patLen - 1] == '%')
						kind = LikeKind.LeftRight;
					else
						kind = LikeKind.Right;
				}
				else
					kind = LikeKind.Left;
			}
			else
				kind = LikeKind.Empty;
			return new string(p, 0, j);
		}
		private bool Like(object value, object pattern) {
			// A null value, or a null or non-string pattern, never matches.
			if(value == null || pattern == null || !(pattern is string))
				return false;
			string theRight = AnalyzePattern((string)pattern);
			// Trailing spaces are dropped from the value, so padded text still matches.
			string s1 = value.ToString().TrimEnd(' ');
			
			switch(kind) {
				case LikeKind.Left:
					return (0 == CultureInfo.CurrentCulture.CompareInfo.IndexOf(s1,
						theRight, caseSensitive ? CompareOptions.None : CompareOptions.IgnoreCase));
				case LikeKind.Right:
					return CultureInfo.CurrentCulture.CompareInfo.IsSuffix(s1, theRight.TrimEnd(' '),
						caseSensitive ? CompareOptions.None : CompareOptions.IgnoreCase);
				case LikeKind.LeftRight:
					return (0 <= CultureInfo.CurrentCulture.CompareInfo.IndexOf(s1,
						theRight, caseSensitive ? CompareOptions.None : CompareOptions.IgnoreCase));
				case LikeKind.None:
					return (0 == CultureInfo.CurrentCulture.CompareInfo.Compare(s1, theRight,
						caseSensitive ? CompareOptions.None : CompareOptions.IgnoreCase));
				case LikeKind.Empty:
					return true;
				default:
					return false;
			}
		}

		private int Compare(object left, object right) {
			// A null left side returns -1 whatever the right side is, so Equal is false and
			// NotEqual and Less are true.
			if(left == null)
				return -1;
			// A persistent object compared with text is matched through the string of its key
			// value.
			if(left is IXPSimpleObject && right is string)
				return Comparer.Default.Compare(XPBaseObject.GetKeyValue((IXPSimpleObject)left).ToString(), right);
			right = ConvertValue(right, left.GetType());
			if(left is string)
				return CultureInfo.CurrentCulture.CompareInfo.Compare((string)left,
					(string)right, caseSensitive ? CompareOptions.None : CompareOptions.IgnoreCase);
			return Comparer.Default.Compare(left, right);
		}

		private object ConvertValue(object val, Type type) {
			// Enums are parsed from their name here instead of going through Convert.ChangeType.
			if(type.IsEnum && val is string)
				return Enum.Parse(type, (string)val);
			return Convert.ChangeType(val, type);
		}
		object ICriteriaProcessor.ProcessOperator(BinaryOperator theOperator) {
			object a = ((ICriteria)theOperator.LeftOperand).Process(this);
			object b = ((ICriteria)theOperator.RightOperand).Process(this);
			if(theOperator.OperatorType == BinaryOperatorType.Like)
				return Like(a, b);
			// Operator types not listed in the switch leave result true.
			int i = Compare(a, b);
			bool result = true;
			switch(theOperator.OperatorType){
				case BinaryOperatorType.Equal:
					result = (i==0);break;
				case BinaryOperatorType.NotEqual:
					result = (i!=0);break;
				case BinaryOperatorType.Less:
					result = (i<0);break;
				case BinaryOperatorType.LessOrEqual:
					result = (i<=0);break;
				case BinaryOperatorType.Greater:
					result = (i>0);break;
				case BinaryOperatorType.GreaterOrEqual:
					result = (i>=0);break;
			}
			return result;
		}
		object ICriteriaProcessor.ProcessOperator(InOperator theOperator) {
			object a = ((ICriteria)theOperator.LeftOperand).Process(this);
			foreach(ICriteria o in theOperator.Operands)
				if(Compare(a, o.Process(this)) == 0) return true;
			return false;
		}
		object ICriteriaProcessor.ProcessOperator(GroupOperator theOperator) {
			// And stops at the first false and Or at the first true. An empty And gives true and
			// an empty Or gives false. Any type other than And behaves as Or.
			bool isAnd = (theOperator.OperatorType == GroupOperatorType.And);
			foreach(ICriteria op in theOperator.Operands){
				if(isAnd != (bool)op.Process(this))
					return !isAnd;
			}
			return isAnd;
		}
		object ICriteriaProcessor.ProcessOperand(OperandValueBase theOperand) {
			return theOperand.Value;
		}
		object ICriteriaProcessor.ProcessOperand(OperandProperty theOperand) {
			PropertyDescriptor pd = TypeDescriptor.GetProperties(theObject)
				.Find(theOperand.PropertyName,false);
			if(pd == null)
				throw new InvalidPropertyPathException(theObject.GetType().FullName, theOperand.PropertyName);
			return pd.GetValue(theObject);
		}
		object ICriteriaProcessor.ProcessOperand(AggregateOperand theOperand) {
			throw new NotImplementedException(Res.GetString("Criteria_NotImplementedForFiltering", "AggregateOperand"));
		}
		public ObjectValidator(CriteriaOperator criteria, bool caseSensitive){
			this.caseSensitive = caseSensitive;
			this.criteria = criteria;
		}
		public ObjectValidator(CriteriaOperator criteria) : this(criteria, true) { }
		/// <summary>
		/// The stored object is used by every property lookup during this call, and the root of the
		/// tree must yield a bool.
		/// </summary>
		public bool Fit(IXPSimpleObject theObject) {
			this.theObject = theObject;
			return (bool)((ICriteria)criteria).Process(this);
		}
	}
}
