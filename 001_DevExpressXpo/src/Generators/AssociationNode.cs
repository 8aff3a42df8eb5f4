/*
 * A node in a tree of associations that holds a table name, an alias, a strength flag, the member
 * that keys it and the member that joins it to its parent; child nodes hang off it.
 */
using System.Collections;
using DevExpress.Xpo.Metadata;

namespace DevExpress.Xpo.Generators {
	public sealed class AssociationNode {
		string nodeTableName;
		public string Alias;
		public bool Strong;
		public XPMemberInfo OwnKeyProperty;
		public XPMemberInfo ParentJoinProperty;
		/// <summary>
		/// Public and mutable, so callers add child nodes directly; a Hashtable gives the children
		/// no defined order.
		/// </summary>
		public Hashtable children = new Hashtable();
		public AssociationNode(string nodeTableName, string alias, bool strong, XPMemberInfo ownKeyProperty, XPMemberInfo parentJoinProperty) {
			Strong = strong;
			this.nodeTableName = nodeTableName;
			Alias = alias;
			OwnKeyProperty = ownKeyProperty;
			ParentJoinProperty = parentJoinProperty;
		}
		public string NodeTableName {
			get {
				return nodeTableName;
			}
		}
	}
}
