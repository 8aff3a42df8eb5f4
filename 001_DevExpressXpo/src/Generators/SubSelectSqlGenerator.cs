/*
 * Builds the SQL text of a nested select over a collection's element class, for an exists test, a
 * count or another aggregate inside an outer query. Index requests and paths prefixed with "^." go
 * to the parent generator, so the nested query shares the outer query's numbering and can refer to
 * its tables. GenerateSelect passes the criteria to the inherited GenerateSql.
 */
using System;
using System.Globalization;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Metadata.Helpers;

namespace DevExpress.Xpo.Generators {
	/// <summary>
	/// The sub-select of an exists test or an aggregate over a collection. It draws its aliases from the
	/// parent, and paths starting with "^." are resolved in the parent (outer) query.
	/// </summary>
	public class SubSelectSqlGenerator : BaseSqlGenerator {
		BaseSqlGenerator parent;
		string propertyName;
		OperandProperty aggregateProperty;
		Aggregate aggregate;
		public SubSelectSqlGenerator(BaseSqlGenerator parent, string propertyName, XPClassInfo elementClass, OperandProperty aggregateProperty, Aggregate aggregate) : base(elementClass) {
			this.parent = parent;
			this.propertyName = propertyName;
			this.aggregateProperty = aggregateProperty;
			this.aggregate = aggregate;
		}
		protected internal override string GetIndex() { return parent.GetIndex(); }
		protected internal override AssociationNode GetPropertyNode(string propertyPath, bool strong, out XPMemberInfo member) {
			// Each "^." prefix climbs one level: "^.Name" asks the parent for "Name", and
			// "^.^.Name" hands "^.Name" to the parent, which climbs again if it is itself a nested
			// select.
			if(propertyPath.StartsWith("^."))
				return parent.GetPropertyNode(propertyPath.Substring(2), strong, out member);
			return base.GetPropertyNode(propertyPath, strong, out member);
		}
		public Query GenerateSelect(CriteriaOperator criteria) {
			return GenerateSql(criteria);
		}
		protected override string InternalGenerateSql(CriteriaOperator criteria) {
			string where = BuildAssociationTree(criteria);
			string projection;
			switch(aggregate) {
				case Aggregate.None:
				case Aggregate.Exists:
					projection = "*";
					break;
				case Aggregate.Count:
					projection = "count(*)";
					break;
				default:
					XPMemberInfo mi;
					AssociationNode node = GetPropertyNode(aggregateProperty.PropertyName, false, out mi);
					// The lower-cased enum name becomes the SQL function, e.g. Max over a property
					// whose node alias is N1 and column is Price gives "max(N1.[Price])".
					projection = string.Format(CultureInfo.InvariantCulture, "{0}({1}.[{2}])", aggregate.ToString().ToLower(CultureInfo.InvariantCulture), node.Alias, mi.MappingField);
					break;
			}
			// A null where text drops the clause entirely, e.g. "select count(*) from <joins>".
			return string.Format(CultureInfo.InvariantCulture, "select {0} from {1}{2}", projection, GetJoins(), where == null ? string.Empty : " where " + where);
		}
	}
}
