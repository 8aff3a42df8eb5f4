/*
 * Builds subqueries over a many-to-many relation's intermediate class. Property paths are
 * rewritten relative to refProperty before the base generator resolves them.
 */
using System;
using DevExpress.Xpo;
using DevExpress.Xpo.Helpers;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.DB.Helpers;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Metadata.Helpers;
namespace DevExpress.Xpo.Generators {
	public class ManySubSelectSqlGenerator : SubSelectSqlGenerator {
		XPMemberInfo refProperty;
		protected internal override AssociationNode GetPropertyNode(string propertyPath, bool strong, out XPMemberInfo member) {
			// "!" names the related property. A path starting "^." refers to the outer query and
			// is kept as is. Any other path, such as "Name", gets refProperty's name prepended.
			if (propertyPath == "!")
				propertyPath = refProperty.ManyToManyRelatedProperty.Name;
			else if (!propertyPath.StartsWith("^."))
				propertyPath = refProperty.Name + '.' + propertyPath;
			return base.GetPropertyNode(propertyPath, strong, out member);
		}
		public ManySubSelectSqlGenerator(XPMemberInfo refProperty, BaseSqlGenerator parent, string propertyName, OperandProperty aggregateProperty, Aggregate aggregate) : base(parent, propertyName, refProperty.IntermediateClass, aggregateProperty, aggregate) {
			this.refProperty = refProperty;
		}
	}
}
