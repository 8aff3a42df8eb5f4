/*
 * Turns XPO criteria trees into SQL text with positional "?" parameters, rooted at the table of
 * ClassInfo. As the ICriteriaProcessor, each Process call returns one of three things: a SQL
 * fragment string, a Parameter for a constant, or a PropertyAlias for a property path. Binary, in
 * and null operators combine these into column comparisons. Resolving property paths grows a tree
 * of AssociationNode joins, aliased "N0", "N1" and so on, which GetJoins renders as the FROM
 * clause. GenerateSql resets the parameters, aliases and join tree before the subclass's
 * InternalGenerateSql runs, so state is per query. Collection criteria become subqueries whose
 * parameters are appended here.
 */
using System;
using System.Collections;
using System.Data;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Text;
using System.Globalization;
using DevExpress.Xpo;
using DevExpress.Xpo.Helpers;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.DB.Helpers;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Metadata.Helpers;
using DevExpress.Xpo.Exceptions;
namespace DevExpress.Xpo.Generators {
	public abstract class BaseSqlGenerator : ICriteriaProcessor {
		private XPClassInfo classInfo;
		private AssociationNode root;
		private ParameterCollection parameters;
		QueryModificatorCollection modificators = new QueryModificatorCollection();
		public XPClassInfo ClassInfo {
			get { return classInfo; }
			set { classInfo = value; }
		}
		protected AssociationNode Root {
			get { return root; }
		}
		protected ParameterCollection Parameters {
			get { return parameters; }
		}
		/// <summary>
		/// Feeds GetIndex. InitData resets it, so aliases restart at "N0" for every query.
		/// </summary>
		int indexCount = 0;
		protected virtual void InitData() {
			indexCount = 0;
			// The root is the class's own table. It always starts as an inner ("strong") join and
			// has no parent join property.
			root = new AssociationNode(classInfo.TableName, GetIndex(), true, classInfo.KeyProperty, null);
		}
		protected BaseSqlGenerator(XPClassInfo objectInfo) {
			this.classInfo = objectInfo;
		}
		protected abstract string InternalGenerateSql(CriteriaOperator criteria);
		protected Query GenerateSql(CriteriaOperator criteria) {
			parameters = new ParameterCollection();
			InitData();
			// Clearing the children makes the join tree start empty even if an InitData override
			// keeps an existing root.
			root.children.Clear();
			string cmd = InternalGenerateSql(criteria);
			// A null command from the subclass means no query at all, not an empty one.
			if (cmd == null)
				return null;
			return new Query(cmd, parameters);
		}
		protected string BuildAssociationTree(CriteriaOperator criteria) {
			if (criteria == null)
				return null;
			// The top-level criteria must yield a SQL string. A bare operand would yield a
			// Parameter or PropertyAlias and fail this cast.
			return (string)criteria.Process(this);
		}
		string GetBinaryOpName(BinaryOperator op) {
			switch (op.OperatorType) {
				case BinaryOperatorType.Equal:
					return "=";
				case BinaryOperatorType.Less:
					return "<";
				case BinaryOperatorType.Greater:
					return ">";
				case BinaryOperatorType.LessOrEqual:
					return "<=";
				case BinaryOperatorType.GreaterOrEqual:
					return ">=";
				case BinaryOperatorType.NotEqual:
					return "<>";
				case BinaryOperatorType.Like:
					return "like";
				default:
					// Any other operator type reaching a binary comparison, such as arithmetic, is
					// rejected.
					throw new UnknownCriteriaOperatorException(op.OperatorType.ToString(CultureInfo.InvariantCulture));
			}
		}
		string GetGroupOpName(GroupOperatorType type) {
			switch (type) {
				case GroupOperatorType.And:
					return "and";
				case GroupOperatorType.Or:
					return "or";
				default:
					throw new UnknownCriteriaOperatorException(type.ToString(CultureInfo.InvariantCulture));
			}
		}
		/// <summary>
		/// Post-increment makes the first alias "N0". Because aliases are unique per query, every
		/// join node can be qualified unambiguously.
		/// </summary>
		protected internal virtual string GetIndex() { return "N" + (indexCount++).ToString(); }
		string GetJoinCondition(string leftAlias, string rightAlias, XPMemberInfo leftMember, XPMemberInfo rightMember) {
			// A single key column compares the two mapped fields. A composite key gets one
			// equality per persistent sub-member, prefixed on the left by a reference's field, e.g.
			// "N0.[CustA] = N1.[A] and N0.[CustB] = N1.[B]".
			if (rightMember.SubMembers.Count == 0) {
				return string.Format(CultureInfo.InvariantCulture, "{0}.[{2}] = {1}.[{3}]", leftAlias, rightAlias, leftMember.MappingField, rightMember.MappingField);
			}
			else {
				string res = "";
				foreach (XPMemberInfo subMember in rightMember.SubMembers) {
					if (subMember.IsPersistent) {
						res += (res == string.Empty ? "" : " and ") + string.Format(CultureInfo.InvariantCulture, "{0}.[{3}{2}] = {1}.[{2}]", leftAlias, rightAlias, subMember.MappingField, leftMember.ReferenceType != null ? leftMember.MappingField : string.Empty);
					}
				}
				return res;
			}
		}
		/// <summary>
		/// Used when a member is stored in another table of the class's inheritance hierarchy. That
		/// table is joined key to key and keyed by table name, so repeated paths reuse one join. It
		/// inherits the parent's join strength.
		/// </summary>
		AssociationNode AppendInheritanceJoinNode(XPClassInfo branch, XPMemberInfo property, AssociationNode prevnode) {
			string tableName = property.GetMappingTable(branch);
			AssociationNode node = (AssociationNode)prevnode.children[tableName];
			if (node != null)
				return node;
			node = new AssociationNode(tableName, GetIndex(), prevnode.Strong, branch.KeyProperty, branch.KeyProperty);
			prevnode.children.Add(tableName, node);
			return node;
		}
		void SetJoinTypeWithSubNodes(AssociationNode node, bool strong) {
			node.Strong = strong;
			foreach (AssociationNode childNode in node.children.Values) {
				SetJoinTypeWithSubNodes(childNode, strong);
			}
		}
		/// <summary>
		/// An inner join is only allowed under an inner parent. A reused node can be weakened to a
		/// left join together with its whole subtree, but it is never upgraded back. For example,
		/// "Customer.Name" first seen inside an Or stays a left join when it is later used under
		/// And. Nodes are keyed by the reference's mapping field.
		/// </summary>
		AssociationNode AppendJoinNode(XPMemberInfo property, AssociationNode prevnode, bool strong) {
			strong = prevnode.Strong ? strong : false;
			AssociationNode node = (AssociationNode)prevnode.children[property.MappingField];
			if (node != null) {
				if (!strong && node.Strong != strong) {
					SetJoinTypeWithSubNodes(node, strong);
				}
				return node;
			}
			node = new AssociationNode(property.ReferenceType.TableName, GetIndex(), strong, property.ReferenceType.KeyProperty, property);
			prevnode.children.Add(property.MappingField, node);
			return node;
		}
		void AppendJoins(StringBuilder builder, AssociationNode prevnode) {
			foreach (AssociationNode node in prevnode.children.Values) {
				// Every join wraps everything before it in parentheses, giving nested syntax such
				// as "(([T] N0 inner join [C] N1 on ...) left join [D] N2 on ...)". The recursion
				// is depth-first, so a parent's alias is already defined when a child's condition
				// uses it.
				builder.Insert(0, '(');
				builder.AppendFormat(CultureInfo.InvariantCulture, "{3}{4} join [{0}] {1} on {2})", node.NodeTableName, node.Alias,
					GetJoinCondition(prevnode.Alias, node.Alias, node.ParentJoinProperty, node.OwnKeyProperty),
					Environment.NewLine, node.Strong ? "inner" : "left");
				AppendJoins(builder, node);
			}
		}
		protected string GetJoins() {
			StringBuilder builder = new StringBuilder();
			builder.AppendFormat(CultureInfo.InvariantCulture, "[{0}] {1}", root.NodeTableName, root.Alias);
			AppendJoins(builder, root);
			return builder.ToString();
		}
		/// <summary>
		/// Walks the path one member at a time. A member not mapped in the current branch's table
		/// first hops to its inheritance table. Every member except the last is a reference and
		/// adds a join. The last member's node, which holds the column, is returned, and the out
		/// parameter is that member. An empty path skips the loop and throws.
		/// </summary>
		protected AssociationNode GetPropertyNode(MemberInfoCollection propertyPath, bool strong, out XPMemberInfo member) {
			AssociationNode currentNode = root;
			int nColMax = propertyPath.Count - 1;
			XPClassInfo branch = classInfo;
			for (int prpId = 0; prpId <= nColMax; prpId++) {
				XPMemberInfo property = member = propertyPath[prpId];
				if (!property.IsMappingClass(branch)) {
					currentNode = AppendInheritanceJoinNode(branch, property, currentNode);
				}
				if (prpId != nColMax) {
					currentNode = AppendJoinNode(property, currentNode, strong);
					branch = property.ReferenceType;
				}
				else return currentNode;
			}
			throw new Exception();
		}
		/// <summary>
		/// Constants become bare Parameters here. GetParameter later wraps them with the target
		/// member when a property is compared.
		/// </summary>
		protected virtual Parameter ProcessOperand(OperandValueBase theOperand) { return new Parameter(theOperand.Value); }
		protected QueryModificatorCollection QueryModificators { get { return modificators; } }
		object ICriteriaProcessor.ProcessOperand(OperandValueBase theOperand) {
			return ProcessOperand(theOperand);
		}
		protected internal virtual AssociationNode GetPropertyNode(string propertyPath, bool strong, out XPMemberInfo member) {
			return GetPropertyNode(new MemberInfoCollection(ClassInfo, propertyPath), strong, out member);
		}
		/// <summary>
		/// Property result: Node supplies the alias, and SubMembers lists one MemberRecord per
		/// column (several for a composite key). The constructor's argument is ignored. It builds a
		/// stub with one record whose Member is null, so comparison loops run once and emit the raw
		/// value.
		/// </summary>
		protected struct PropertyAlias {
			public ArrayList SubMembers;
			public XPMemberInfo Member;
			public AssociationNode Node;
			public string MappingField;
			public MemberRecord this[int i] { get { return (MemberRecord)SubMembers[i]; } }
			public PropertyAlias(object obj) {
				SubMembers = new ArrayList();
				SubMembers.Add(new MemberRecord(null, string.Empty));
				Member = null;
				Node = null;
				MappingField = string.Empty;
			}
		}
		protected struct MemberRecord {
			public XPMemberInfo Member;
			public string MappingField;
			public MemberRecord(XPMemberInfo member, string mappingField) {
				Member = member;
				MappingField = mappingField;
			}
		}
		object ICriteriaProcessor.ProcessOperand(OperandProperty theOperand) {
			PropertyAlias result = new PropertyAlias();
			// While forceLeftJoin is set, property paths get left joins, so rows with a null
			// reference are not dropped.
			result.Node = GetPropertyNode(theOperand.PropertyName, !forceLeftJoin, out result.Member);
			result.MappingField = result.Member.MappingField;
			result.SubMembers = GetMembers(result.Member);
			return result;
		}
		object ICriteriaProcessor.ProcessOperator(NotOperator theOperator) {
			return string.Format(CultureInfo.InvariantCulture, "not ({0})", theOperator.Operand.Process(this));
		}
		object ICriteriaProcessor.ProcessOperator(ContainsOperator theOperator) {
			XPMemberInfo refProperty;
			// Resolving the collection's path registers the owner-side joins as inner joins.
			GetPropertyNode(theOperator.Property.PropertyName, true, out refProperty);
			Query existsQuery;
			if (refProperty.IsManyToMany) {
				// For many-to-many, the subquery runs over the intermediate class. "!" is mapped
				// by ManySubSelectSqlGenerator to the related property and is matched against the
				// outer key ("^.").
				existsQuery = new ManySubSelectSqlGenerator(refProperty, this, theOperator.Property.PropertyName, null, Aggregate.None).GenerateSelect(new GroupOperator(GroupOperatorType.And,
					new BinaryOperator(new OperandProperty("^." + refProperty.Owner.KeyProperty.Name), new OperandProperty("!"), BinaryOperatorType.Equal),
					theOperator.Operand));
			}
			else {
				// The subquery is correlated by equating the element's associated back-reference
				// with the outer object's key.
				existsQuery = new SubSelectSqlGenerator(this, theOperator.Property.PropertyName, refProperty.CollectionElementType, null, Aggregate.None).GenerateSelect(new GroupOperator(GroupOperatorType.And,
					new BinaryOperator(new OperandProperty("^." + refProperty.Owner.KeyProperty.Name), new OperandProperty(refProperty.GetAssociatedProperty().Name), BinaryOperatorType.Equal),
					theOperator.Operand));
			}
			// The subquery text is inserted at this position, so appending its parameters now
			// keeps them in "?" order.
			foreach (Parameter param in existsQuery.Parameters)
				parameters.Add(param);
			return string.Format(CultureInfo.InvariantCulture, "exists ({0})", existsQuery.Sql);
		}
		/// <summary>
		/// Same correlated subquery as Contains, but with an aggregate. It is used as a scalar
		/// value in parentheses instead of inside exists.
		/// </summary>
		object ICriteriaProcessor.ProcessOperand(AggregateOperand theOperator) {
			XPMemberInfo refProperty;
			GetPropertyNode(theOperator.Property.PropertyName, true, out refProperty);
			Query existsQuery;
			if (refProperty.IsManyToMany) {
				existsQuery = new ManySubSelectSqlGenerator(refProperty, this, theOperator.Property.PropertyName,
					theOperator.AggregateProperty, theOperator.AggregateType).GenerateSelect(new GroupOperator(GroupOperatorType.And,
						new BinaryOperator(new OperandProperty("^." + refProperty.Owner.KeyProperty.Name), new OperandProperty("!"), BinaryOperatorType.Equal),
						theOperator.Operand));
			}
			else {
				existsQuery = new SubSelectSqlGenerator(this, theOperator.Property.PropertyName, refProperty.CollectionElementType,
					theOperator.AggregateProperty, theOperator.AggregateType).GenerateSelect(new GroupOperator(GroupOperatorType.And,
						new BinaryOperator(new OperandProperty("^." + refProperty.Owner.KeyProperty.Name), new OperandProperty(refProperty.GetAssociatedProperty().Name), BinaryOperatorType.Equal),
						theOperator.Operand));
			}
			foreach (Parameter param in existsQuery.Parameters)
				parameters.Add(param);
			return string.Format(CultureInfo.InvariantCulture, "({0})", existsQuery.Sql);
		}
		object ICriteriaProcessor.ProcessOperator(BetweenOperator theOperator) {
			// Rewritten as "left <= property and property <= right".
			return new GroupOperator(GroupOperatorType.And,
				new BinaryOperator(theOperator.LeftOperand, theOperator.Property, BinaryOperatorType.LessOrEqual),
				new BinaryOperator(theOperator.Property, theOperator.RightOperand, BinaryOperatorType.LessOrEqual)).Process(this);
		}
		/// <summary>
		/// The right side's alias wins when both are properties and drives the column count. A
		/// composite key compares column by column with "and", wrapped in parentheses, for example
		/// "(N0.[CustomerA] = ? and N0.[CustomerB] = ?)". Format arguments evaluate left to right,
		/// so parameters are added in text order.
		/// </summary>
		object ICriteriaProcessor.ProcessOperator(BinaryOperator theOperator) {
			if (theOperator.LeftOperand == null || theOperator.RightOperand == null) {
				throw new ArgumentNullException("theOperator", Res.GetString("Generator_OneOfBinaryOperatorsOperandsIsNull"));
			}
			object left = theOperator.LeftOperand.Process(this);
			object right = theOperator.RightOperand.Process(this);
			PropertyAlias leftstub = new PropertyAlias(null);
			if (left is PropertyAlias) {
				leftstub = (PropertyAlias)(left);
			}
			if (right is PropertyAlias) {
				leftstub = (PropertyAlias)(right);
			}
			PropertyAlias leftalias = left is PropertyAlias ? (PropertyAlias)(left) : leftstub;
			string res = "";
			for (int i = 0; i < leftstub.SubMembers.Count; i++) {
				res += (res == string.Empty ? "" : " and ") + string.Format(CultureInfo.InvariantCulture, "{0} {2} {1}",
					GetParameter(left, leftalias[i], leftalias.Member),
					GetParameter(right, leftstub[i], leftstub.Member),
					GetBinaryOpName(theOperator));
			}
			return leftstub.SubMembers.Count <= 1 ? res : string.Format(CultureInfo.InvariantCulture, "({0})", res);
		}
		/// <summary>
		/// Processes every value in order and returns the last property alias among them, or the
		/// stub if none.
		/// </summary>
		PropertyAlias CollectInValues(ICollection operands, ArrayList values) {
			PropertyAlias leftalias = new PropertyAlias(null);
			foreach (ICriteria crit in operands) {
				object val = crit.Process(this);
				values.Add(val);
				if (val is PropertyAlias) {
					leftalias = (PropertyAlias)val;
				}
			}
			return leftalias;
		}
		/// <summary>
		/// A stub record adds the raw Parameter or passes a SQL fragment through unchanged. A real
		/// record wraps a constant in a ConstParameter for that column and target member. Otherwise
		/// it yields "alias.[column]".
		/// </summary>
		protected object GetParameter(object param, MemberRecord mr, XPMemberInfo targetMember) {
			if (mr.Member == null) {
				if (param is Parameter) {
					parameters.Add((Parameter)param);
					return "?";
				}
				else return param;
			}
			if (param is Parameter) {
				parameters.Add(new ConstParameter(mr.Member, ((Parameter)param).Value, targetMember));
				return "?";
			}
			return string.Format(CultureInfo.InvariantCulture, "{0}.[{1}]", ((PropertyAlias)param).Node.Alias, mr.MappingField);
		}
		/// <summary>
		/// The left operand's alias takes precedence for column layout. A composite key becomes
		/// "((a = ? and b = ?) or (...))". A single column becomes "x in (?,?)".
		/// </summary>
		object ProcessIn(InOperator theOperator) {
			object left = theOperator.LeftOperand.Process(this);
			ArrayList values = new ArrayList();
			PropertyAlias leftalias = CollectInValues(theOperator.Operands, values);
			if (left is PropertyAlias) {
				leftalias = (PropertyAlias)(left);
			}
			string valueList = "";
			string element;
			foreach (object arg in values) {
				PropertyAlias rightAlias = arg is PropertyAlias ? (PropertyAlias)arg : leftalias;
				if (leftalias.SubMembers.Count > 1) {
					element = "";
					for (int i = 0; i < leftalias.SubMembers.Count; i++) {
						element += (element == string.Empty ? "" : " and ") + string.Format(CultureInfo.InvariantCulture, "{0} = {1}", GetParameter(left, leftalias[i], leftalias.Member), GetParameter(arg, rightAlias[i], rightAlias.Member));
					}
					valueList += string.Format(CultureInfo.InvariantCulture, "{1}({0})", element, valueList == string.Empty ? "" : " or ");
				}
				else {
					valueList += string.Format(CultureInfo.InvariantCulture, "{1}{0}", GetParameter(arg, rightAlias[0], rightAlias.Member), valueList == string.Empty ? "" : ",");
				}
			}
			if (leftalias.SubMembers.Count > 1) {
				return string.Format(CultureInfo.InvariantCulture, "({0})", valueList);
			}
			return string.Format(CultureInfo.InvariantCulture, "{0} in ({1})", GetParameter(left, leftalias[0], leftalias.Member), valueList);
		}
		/// <summary>
		/// When true, property operands request left joins instead of inner joins.
		/// </summary>
		bool forceLeftJoin = false;
		object ICriteriaProcessor.ProcessOperator(InOperator theOperator) {
			// Only the outermost In or Or sets and clears the flag, so nested ones do not reset it
			// early. Under Or, an inner join would drop rows whose reference is null even when
			// another branch is satisfied.
			if (!forceLeftJoin) {
				forceLeftJoin = true;
				object res = ProcessIn(theOperator);
				forceLeftJoin = false;
				return res;
			}
			return ProcessIn(theOperator);
		}
		object ProcessGroup(GroupOperator theOperator) {
			StringCollection colCriteria = new StringCollection();
			foreach (ICriteria op in theOperator.Operands)
				if (op != null)
					colCriteria.Add((string)op.Process(this));
			// A group with no non-null operands renders as an always-true "1=1".
			if (colCriteria.Count == 0)
				return "1=1";
			return "(" + StringListHelper.DelimitedText(colCriteria, " " + GetGroupOpName(theOperator.OperatorType) + " ") + ")";
		}
		object ICriteriaProcessor.ProcessOperator(GroupOperator theOperator) {
			if (!forceLeftJoin && theOperator.OperatorType == GroupOperatorType.Or) {
				forceLeftJoin = true;
				object res = ProcessGroup(theOperator);
				forceLeftJoin = false;
				return res;
			}
			return ProcessGroup(theOperator);
		}
		/// <summary>
		/// For a reference, the columns are the referenced class's key columns, prefixed by the
		/// reference's mapping field. A composite key contributes its persistent sub-members:
		/// reference "Customer" with key parts "A" and "B" gives "CustomerA" and "CustomerB".
		/// Otherwise the member's own mapping field is the single column.
		/// </summary>
		protected ArrayList GetMembers(XPMemberInfo member) {
			ArrayList list = new ArrayList();
			string prefix = string.Empty;
			XPMemberInfo propertyToTest;
			if (member.ReferenceType != null) {
				prefix = member.MappingField;
				propertyToTest = member.ReferenceType.KeyProperty;
			} else propertyToTest = member;
			if (propertyToTest.SubMembers.Count > 0) {
				foreach (XPMemberInfo m in propertyToTest.SubMembers) {
					if (m.IsPersistent) 
						list.Add(new MemberRecord(m, prefix + m.MappingField));
				}
			}
			else {
				list.Add(new MemberRecord(member, member.MappingField));
			}
			return list;
		}
		object ICriteriaProcessor.ProcessOperator(NullOperator theOperator) {
			XPMemberInfo prop;
			AssociationNode node = GetPropertyNode(theOperator.Operand.PropertyName, !forceLeftJoin, out prop);
			string res = string.Empty;
			foreach (MemberRecord m in GetMembers(prop)) {
				// Each column gets "is null", joined with "and", so a composite reference is null
				// only when every column is.
				res += string.Format(CultureInfo.InvariantCulture, "{2}{0}.[{1}] is null", node.Alias, m.MappingField, res == string.Empty ? "" : " and ");
			}
			return res;
		}
	}
}
