/*
 * Builds one select query for a class. Selected member paths become output columns aliased f0, f1
 * and onward. Sorting becomes an order by clause, and query modificators are placed right after
 * "select". InternalGenerateSql builds the where, column, sorting and modificator parts first;
 * GetJoins is read only afterwards for the from clause. Nodes are resolved through the inherited
 * BuildAssociationTree and GetPropertyNode.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Collections.Specialized;

using DevExpress.Xpo;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.DB.Helpers;
using DevExpress.Xpo.Helpers;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Metadata.Helpers;

using DevExpress.Data.Filtering;

namespace DevExpress.Xpo.Generators {
	public sealed class SelectSqlGenerator : BaseSqlGenerator {
		private MemberPathCollection properties;
		private MemberPathCollection Properties {
			get { return properties; }
		}
		private SortingCollection sorting;

		/// <summary>
		/// Returns null for no sorting, which drops the order by clause. Each entry renders as
		/// "alias.[field] asc" or "alias.[field] desc".
		/// </summary>
		private string BuildAssociationBySorting() {
			if(sorting == null || sorting.Count == 0) {
				return null;
			}
			StringCollection sortPropertiesList = new StringCollection();
			foreach(SortProperty sort in this.sorting) {
				XPMemberInfo memberInfo;
				AssociationNode node = GetPropertyNode(sort.PropertyName, false, out memberInfo);
				StringListHelper.AddFormat(sortPropertiesList, "{0}.[{1}] {2}", new object[] { node.Alias, memberInfo.MappingField, sort.Direction == SortingDirection.Ascending ? "asc" : "desc" });
			}
			return StringListHelper.DelimitedText(sortPropertiesList, ",");
		}
		/// <summary>
		/// Column aliases use the running list count, so numbering stays consecutive when one path
		/// expands into several columns.
		/// </summary>
		private string BuildAssociationByProperties(MemberPathCollection properties) {
			StringCollection propertiesList = new StringCollection();
			foreach(MemberInfoCollection mic in properties) {
				XPMemberInfo memberInfo;
				AssociationNode node = GetPropertyNode(mic, false, out memberInfo);
				string mappingField = string.Empty;
				XPMemberInfo keyMember;
				if(memberInfo.ReferenceType != null) {
					mappingField = memberInfo.MappingField;
					keyMember = memberInfo.ReferenceType.KeyProperty;
				} else {
					keyMember = memberInfo;
				}
				// A reference whose key has sub-members expands into one column per persistent
				// sub-member, named by the reference field followed by the sub-member field.
				// Example: reference field Owner with key parts Id1 and Id2 gives "N.[OwnerId1] as
				// f0, N.[OwnerId2] as f1".
				if(keyMember.SubMembers.Count > 0) {
					foreach(XPMemberInfo m in keyMember.SubMembers) {
						if(m.IsPersistent) {
							propertiesList.Add(string.Format(CultureInfo.InvariantCulture, "{0}.[{1}{2}] as f{3}", node.Alias, mappingField, m.MappingField, propertiesList.Count));
						}
					}
				} else {
					propertiesList.Add(string.Format(CultureInfo.InvariantCulture, "{0}.[{1}] as f{2}", node.Alias, memberInfo.MappingField, propertiesList.Count));
				}
			}
			return StringListHelper.DelimitedText(propertiesList, ",");
		}

		/// <summary>
		/// Representations are joined with no separator.
		/// </summary>
		private string BuildModificators() {
			string val = string.Empty;
			foreach(IQueryModificator q in QueryModificators) {
				val += q.GetStringRepresentation();
			}
			return val;
		}
		protected override string InternalGenerateSql(CriteriaOperator criteria) {
			string extraWhere = BuildAssociationTree(criteria);
			string extraProperties = BuildAssociationByProperties(Properties);
			string extraOrderBy = BuildAssociationBySorting();
			string modificators = BuildModificators();
			// The format is assembled in two stages, so absent parts leave no placeholders.
			// Example: with a where and no sorting it is "select {0} {1} from {2}{3}where {4}",
			// where {3} is a newline.
			string format = string.Format(CultureInfo.InvariantCulture, "{0}{1}{2}", "select {0} {1} from {2}", extraWhere == null ? string.Empty : "{3}where {4}", extraOrderBy == null ? string.Empty : "{3}order by {5}");
			return string.Format(CultureInfo.InvariantCulture, format, modificators, extraProperties, GetJoins(), Environment.NewLine, extraWhere, extraOrderBy);
		}
		private SelectSqlGenerator(XPClassInfo objectInfo, MemberPathCollection properties, SortingCollection sorting, IQueryModificator[] modificators) : base(objectInfo) {
			// Inherited modificators are cleared so only the ones passed in apply; null leaves
			// none.
			QueryModificators.Clear();
			if(modificators != null) {
				QueryModificators.AddRange(modificators);
			}
			this.sorting = sorting;
			this.properties = properties;
		}

		public static Query GenerateSelect(XPClassInfo objectInfo, CriteriaOperator criteria, string propertiesPath) {
			return GenerateSelect(objectInfo, criteria, propertiesPath, null);
		}
		public static Query GenerateSelect(XPClassInfo objectInfo, CriteriaOperator criteria, MemberPathCollection properties) {
			return GenerateSelect(objectInfo, criteria, properties, null, null);
		}
		public static Query GenerateSelect(XPClassInfo objectInfo, CriteriaOperator criteria, string properties, SortingCollection sorting) {
			// A string path list is parsed against objectInfo into member paths.
			return GenerateSelect(objectInfo, criteria, new MemberPathCollection(objectInfo, properties), sorting, null);
		}
		public static Query GenerateSelect(XPClassInfo objectInfo, CriteriaOperator criteria, MemberPathCollection properties, SortingCollection sorting, IQueryModificator[] modificators) {
			return new SelectSqlGenerator(objectInfo, properties, sorting, modificators).GenerateSql(criteria);
		}
	}
}
