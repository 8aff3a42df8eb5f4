/*
 * Turns a row filter string into a CriteriaOperator tree in two stages. The Reader constructor
 * first splits the whole text into tokens; recursive-descent methods then consume those tokens
 * through one shared position cursor. Parse starts at ParseOr, the lowest precedence, and descends
 * through AND, NOT or parentheses, comparisons and operands. Every syntax problem is raised as
 * FormatException and wrapped once by Parse.
 */
using System;
using System.Collections;
using System.Globalization;
using System.Text;
using DevExpress.Xpo;
using DevExpress.Xpo.Exceptions;

namespace DevExpress.Data.Filtering {
	/// <summary>
	/// Reads a row filter written in the DataView style ("[LastName] LIKE 'O''Neil*' AND [Size] >= 4",
	/// "[Time] = #19:30:00#", "[DefaultTelephone.PhoneNumber] LIKE '555*'") into criteria operators.
	/// Comparisons, LIKE, IS [NOT] NULL, NOT, AND, OR and parentheses; strings in single quotes with
	/// doubled quotes, dates between #, numbers, TRUE/FALSE/NULL. A malformed filter raises
	/// InvalidCriteriaFormatException.
	/// </summary>
	public static class RowFilterParser {
		public static CriteriaOperator Parse(string filter) {
			// An empty or whitespace-only filter means no condition and yields null rather than an
			// error.
			if(filter == null || filter.Trim().Length == 0) return null;
			try {
				Reader reader = new Reader(filter);
				CriteriaOperator result = reader.ParseOr();
				// Leftover tokens mean the text did not form one expression: "[A] = 1 2" fails on
				// '2'.
				if(reader.Peek() != null) throw new FormatException("Unexpected '" + reader.Peek() + "'.");
				return result;
			} catch(FormatException e) {
				throw new InvalidCriteriaFormatException(filter, e);
			}
		}

		/// <summary>
		/// A token: kind 'f' field, 's' string, 'v' other value, 'o' operator or keyword.
		/// </summary>
		sealed class Token {
			public char Kind;
			public string Text;
			public object Value;
			public Token(char kind, string text, object value) { Kind = kind; Text = text; Value = value; }
			/// <summary>
			/// Only operator tokens match, so a quoted string such as 'AND' is never taken for a
			/// keyword.
			/// </summary>
			public bool Is(string word) { return Kind == 'o' && string.Compare(Text, word, true, CultureInfo.InvariantCulture) == 0; }
			public override string ToString() { return Text; }
		}

		sealed class Reader {
			ArrayList tokens = new ArrayList();
			int position;
			public Reader(string text) {
				int i = 0;
				while(i < text.Length) {
					char c = text[i];
					if(char.IsWhiteSpace(c)) { i++; continue; }
					if(c == '[') {
						// Field names run to the first ']' with no escape, so a name cannot
						// contain ']'.
						int end = text.IndexOf(']', i);
						if(end < 0) throw new FormatException("Missing ']'.");
						tokens.Add(new Token('f', text.Substring(i + 1, end - i - 1), null));
						i = end + 1;
					} else if(c == '\'') {
						StringBuilder sb = new StringBuilder();
						i++;
						while(true) {
							if(i >= text.Length) throw new FormatException("Missing closing quote.");
							if(text[i] == '\'') {
								// A doubled quote inside a string is one literal quote: 'O''Neil'
								// reads as O'Neil.
								if(i + 1 < text.Length && text[i + 1] == '\'') { sb.Append('\''); i += 2; continue; }
								i++;
								break;
							}
							sb.Append(text[i++]);
						}
						tokens.Add(new Token('s', sb.ToString(), sb.ToString()));
					} else if(c == '#') {
						int end = text.IndexOf('#', i + 1);
						if(end < 0) throw new FormatException("Missing closing '#'.");
						string s = text.Substring(i + 1, end - i - 1);
						DateTime date;
						// The current culture is tried before the invariant culture, so an
						// ambiguous date such as 01/02/2020 follows the current culture.
						if(!DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, out date) &&
							!DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, out date))
							throw new FormatException("'" + s + "' is not a date.");
						tokens.Add(new Token('v', s, date));
						i = end + 1;
					} else if(char.IsDigit(c) || (c == '.' && i + 1 < text.Length && char.IsDigit(text[i + 1]))) {
						int start = i;
						while(i < text.Length && (char.IsDigit(text[i]) || text[i] == '.')) i++;
						string s = text.Substring(start, i - start);
						object value;
						int n;
						// Text that fails as a plain int falls back to decimal. "4" is int 4,
						// while "2.5" and "3000000000" become decimals; "1.2.3" makes
						// decimal.Parse throw FormatException.
						if(int.TryParse(s, NumberStyles.None, CultureInfo.InvariantCulture, out n)) value = n;
						else value = decimal.Parse(s, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture);
						tokens.Add(new Token('v', s, value));
					} else if("=<>!()-".IndexOf(c) >= 0) {
						// Two-character operators are checked first so "<=" is not read as "<"
						// followed by "=".
						string two = i + 1 < text.Length ? text.Substring(i, 2) : null;
						if(two == "<>" || two == "<=" || two == ">=" || two == "!=") {
							tokens.Add(new Token('o', two, null));
							i += 2;
						} else {
							tokens.Add(new Token('o', c.ToString(), null));
							i++;
						}
					} else if(char.IsLetter(c) || c == '_') {
						int start = i;
						while(i < text.Length && (char.IsLetterOrDigit(text[i]) || text[i] == '_' || text[i] == '.')) i++;
						// Dots are allowed inside words, so an unbracketed path like
						// DefaultTelephone.PhoneNumber is one field token. Keywords are matched
						// case-insensitively.
						string word = text.Substring(start, i - start);
						string upper = word.ToUpperInvariant();
						if(upper == "AND" || upper == "OR" || upper == "NOT" || upper == "LIKE" || upper == "IS" || upper == "NULL") tokens.Add(new Token('o', word, null));
						else if(upper == "TRUE" || upper == "FALSE") tokens.Add(new Token('v', word, upper == "TRUE"));
						else tokens.Add(new Token('f', word, null));
					} else throw new FormatException("Unexpected character '" + c + "'.");
				}
			}
			public Token Peek() { return position < tokens.Count ? (Token)tokens[position] : null; }
			Token Next() {
				Token t = Peek();
				if(t == null) throw new FormatException("Unexpected end of the filter.");
				position++;
				return t;
			}
			/// <summary>
			/// Consumes the token only on a match; otherwise the position is left unchanged so
			/// another rule can try.
			/// </summary>
			bool Accept(string word) {
				Token t = Peek();
				if(t == null || !t.Is(word)) return false;
				position++;
				return true;
			}
			public CriteriaOperator ParseOr() {
				CriteriaOperator left = ParseAnd();
				while(Accept("OR")) left = Join(GroupOperatorType.Or, left, ParseAnd());
				return left;
			}
			CriteriaOperator ParseAnd() {
				CriteriaOperator left = ParseNot();
				while(Accept("AND")) left = Join(GroupOperatorType.And, left, ParseNot());
				return left;
			}
			/// <summary>
			/// Same-type chains are flattened into one group: "a OR b OR c" gives one Or group with
			/// three operands. The left group is modified in place.
			/// </summary>
			static CriteriaOperator Join(GroupOperatorType type, CriteriaOperator left, CriteriaOperator right) {
				GroupOperator group = left as GroupOperator;
				if(group != null && group.OperatorType == type) {
					group.Operands.Add(right);
					return group;
				}
				return new GroupOperator(type, left, right);
			}
			CriteriaOperator ParseNot() {
				// NOT applies only to the next NOT, parenthesized group or comparison: "NOT [A] =
				// 1 AND [B] = 2" negates only the first comparison.
				if(Accept("NOT")) return new NotOperator(ParseNot());
				if(Accept("(")) {
					CriteriaOperator inner = ParseOr();
					if(!Accept(")")) throw new FormatException("Missing ')'.");
					return inner;
				}
				return ParseComparison();
			}
			CriteriaOperator ParseComparison() {
				CriteriaOperand left = ParseOperand();
				if(Accept("IS")) {
					bool not = Accept("NOT");
					// IS NULL requires a field on the left; "[A] = NULL" does not come here and
					// instead compares with a null value operand.
					if(!Accept("NULL") || !(left is OperandProperty)) throw new FormatException("IS must be followed by [NOT] NULL after a field.");
					CriteriaOperator isNull = new NullOperator((OperandProperty)left);
					return not ? (CriteriaOperator)new NotOperator(isNull) : isNull;
				}
				// This NOT is only valid before LIKE, giving NotOperator around a Like comparison.
				bool negate = Accept("NOT");
				Token op = Next();
				BinaryOperatorType type;
				if(op.Is("LIKE")) type = BinaryOperatorType.Like;
				else if(negate) throw new FormatException("NOT must be followed by LIKE here.");
				else if(op.Is("=")) type = BinaryOperatorType.Equal;
				else if(op.Is("<>") || op.Is("!=")) type = BinaryOperatorType.NotEqual;
				else if(op.Is("<")) type = BinaryOperatorType.Less;
				else if(op.Is(">")) type = BinaryOperatorType.Greater;
				else if(op.Is("<=")) type = BinaryOperatorType.LessOrEqual;
				else if(op.Is(">=")) type = BinaryOperatorType.GreaterOrEqual;
				else throw new FormatException("'" + op + "' is not a comparison.");
				CriteriaOperator result = new BinaryOperator(left, ParseOperand(), type);
				return negate ? new NotOperator(result) : result;
			}
			CriteriaOperand ParseOperand() {
				Token t = Next();
				if(t.Kind == 'f') return new OperandProperty(t.Text);
				if(t.Kind == 's' || t.Kind == 'v') return new OperandValue(t.Value);
				if(t.Is("NULL")) return new OperandValue(null);
				if(t.Is("-")) {
					Token number = Next();
					// The minus sign is a separate token and is applied here. "-2147483648" first
					// reads 2147483648 as a decimal, so the result is a decimal, not an int.
					if(number.Value is int) return new OperandValue(-(int)number.Value);
					if(number.Value is decimal) return new OperandValue(-(decimal)number.Value);
					throw new FormatException("'-' must be followed by a number.");
				}
				throw new FormatException("'" + t + "' is not a field or a value.");
			}
		}
	}
}
