/*
 * Builds insert, update and delete SQL for one object, one query per table in its class hierarchy.
 * The three-argument GenerateSql walks from the object's class up through BaseClass. For each
 * persistent class that has its own table, it calls the inherited single-query
 * GenerateSql(criteria). After each step it moves ClassInfo to the base class, so GetFieldList and
 * each subclass's InternalGenerateSql work on that level. GetFieldList adds one MemberParameter
 * per column to the shared Parameters, in the same order the statements write their "?"
 * placeholders. By default the queries are reversed so base tables come first, while delete keeps
 * derived-first order.
 */
using System;
using System.Text;
using System.Globalization;
using System.Collections;

using DevExpress.Xpo;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.DB.Helpers;
using DevExpress.Xpo.Helpers;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Metadata.Helpers;

using DevExpress.Data.Filtering;

namespace DevExpress.Xpo.Generators {
	public abstract class BaseObjectSqlGenerator : BaseSqlGenerator {
		protected IXPSimpleObject theObject;
		/// <summary>
		/// Members to write, set by GenerateSql and read by GetFieldList at every hierarchy level;
		/// UpdateSqlGenerator removes the key from this same collection.
		/// </summary>
		protected MemberInfoCollection properties;

		protected object GetPropValueForSql(XPMemberInfo propertyInfo) {
			return propertyInfo.GetValue(theObject);
		}
		/// <summary>
		/// Each operand in the criteria becomes a plain positional parameter holding the operand's
		/// value.
		/// </summary>
		protected override Parameter ProcessOperand(OperandValueBase theOperand) {
			return new Parameter(theOperand.Value);
		}
		protected QueryCollection GenerateSql(CriteriaOperator criteria, MemberInfoCollection properties) {
			return GenerateSql(criteria, properties, true);
		}
		protected QueryCollection GenerateSql(CriteriaOperator criteria, MemberInfoCollection properties, bool reverse) {
			// A null list means all persistent properties of the class the walk starts from;
			// filtering per table is left to GetFieldList.
			if(properties == null) {
				properties = new MemberInfoCollection();
				foreach(XPMemberInfo prop in ClassInfo.PersistentProperties) {
					properties.Add(prop);
				}
			}
			this.properties = properties;
			QueryCollection qc = new QueryCollection();
			XPClassInfo currentClassInfo = theObject.ClassInfo;
			do {
				// A class that is not persistent, or does not map to its own table, yields no
				// statement at its level.
				if(currentClassInfo.IsPersistent && currentClassInfo.TableMapType == MapInheritanceType.OwnTable) {
					Query q = GenerateSql(criteria);
					// Levels that produce no query are skipped, so the result can have fewer
					// queries than tables.
					if(q != null) qc.Add(q);
				}
				// The guard keeps ClassInfo on the root class instead of setting it to null.
				// Example: C derives from B, which derives from A; C and A own tables and B does
				// not. The loop yields queries for C then A, and reversing gives A then C.
				if(currentClassInfo.BaseClass != null) ClassInfo = currentClassInfo.BaseClass;
				currentClassInfo = currentClassInfo.BaseClass;
			} while(currentClassInfo != null);
			if(reverse)
				qc.Reverse();
			return qc;
		}
		/// <summary>
		/// Collects the columns of the properties that IsMappingClass reports for the current
		/// ClassInfo. The prev table de-duplicates by MappingField, so a column reached by two
		/// members is written and bound only once.
		/// </summary>
		protected ArrayList GetFieldList() {
			ArrayList list = new ArrayList();
			Hashtable prev = new Hashtable();
			foreach(XPMemberInfo prop in properties) {
				if(prop.IsMappingClass(ClassInfo)) {
					ArrayList members = GetMembers(prop);
					IXPSimpleObject target;
					// When GetMembers expands a reference into members other than the property
					// itself, their values are read from the referenced object. If that object is
					// null, MemberParameter yields null for those columns.
					if(prop.ReferenceType != null && ((MemberRecord)members[0]).Member != prop) {
						target = (IXPSimpleObject)prop.GetValue(theObject);
					} else {
						target = theObject;
					}
					foreach(MemberRecord member in members) {
						if(!prev.ContainsKey(member.MappingField)) {
							Parameters.Add(new MemberParameter(member.Member, target));
							prev.Add(member.MappingField, null);
							list.Add(member);
						}
					}
				}
			}
			return list;
		}
		/// <summary>
		/// Equality on the key property whose right operand is the object itself rather than a key
		/// value.
		/// </summary>
		protected static CriteriaOperator BuildKeyCriteria(IXPSimpleObject theObject) {
			return new BinaryOperator(theObject.ClassInfo.KeyProperty.Name, theObject);
		}
		
	   
		protected override void InitData() {
			base.InitData();
			// The root alias is the bracketed table name, so column references built on the alias
			// match the table named in the statement, which gives no alias.
			Root.Alias = "[" + Root.NodeTableName + "]";
		}
		protected BaseObjectSqlGenerator(IXPSimpleObject theObject) : base(theObject.ClassInfo) {
			this.theObject = theObject;
		}
	}
	/// <summary>
	/// Parameter for a constant compared against a member, turned into the storage value of that
	/// member when read.
	/// </summary>
	public class ConstParameter : Parameter {
		private XPMemberInfo member;
		private XPMemberInfo targetMember;
		public ConstParameter(XPMemberInfo member, object value, XPMemberInfo targetMember) : base(value) {
			this.member = member;
			this.targetMember = targetMember;
		}
		public override object Value {
			get {
				object val = base.Value;
				IXPSimpleObject objVal = val as IXPSimpleObject;
				if(objVal != null) {
					// Persistent objects are replaced by their id from ObjectCache.
					val = ObjectCache.GetId(objVal);
				}
				// A list id is a composite key: the value taken is the element at member's
				// position among the persistent sub-members. Example: sub-members A (persistent),
				// B (not), C (persistent) with member C give index 1. If member is not found, the
				// whole list passes on.
				if(val is ArrayList) {
					if(targetMember.ReferenceType != null) {
						// For a reference target, positions are counted on the key of the
						// referenced class; this reassigns the field itself.
						targetMember = targetMember.ReferenceType.KeyProperty;
					}
					ArrayList al = (ArrayList)val;
					int indx = 0;
					foreach(XPMemberInfo info in targetMember.SubMembers) {
						if(info.IsPersistent) {
							if(object.ReferenceEquals(info, member)) {
								val = al[indx];
								break;
							}
							indx++;
						}
					}
				} else {
					val = member.GetConst(val, targetMember);
				}

				// A ValueConverterAttribute on the member converts the value to its storage type
				// as the last step, whichever branch ran.
				if( member.HasAttribute( typeof( ValueConverterAttribute ))) {
					val = ((ValueConverterAttribute)member.GetAttributeInfo( typeof( ValueConverterAttribute ))).Converter.ConvertToStorageType( val );
				}

				return val;
			}
		}
	}
	/// <summary>
	/// Holds the object and reads the member from it each time Value is read, so the bound value is
	/// the object's state at that moment.
	/// </summary>
	public class MemberParameter : Parameter {
		private XPMemberInfo member;
		public MemberParameter(XPMemberInfo member, IXPSimpleObject theObject) : base(theObject) {
			this.member = member;
		}
		public override object Value {
			get {
				object val = base.Value;
				IXPSimpleObject obj = base.Value as IXPSimpleObject;
				// A null object gives null and skips the converter.
				if(obj == null) return null;
				val = member.GetValue(obj);
				if( member.HasAttribute( typeof( ValueConverterAttribute))) {
					val = ((ValueConverterAttribute)member.GetAttributeInfo( typeof( ValueConverterAttribute ))).Converter.ConvertToStorageType( val );
				}

				return val;
			}
		}
	}
	public sealed class InsertSqlGenerator : BaseObjectSqlGenerator {
		protected override string InternalGenerateSql(CriteriaOperator criteria) {
			ArrayList list = GetFieldList();
			// A table level with no columns still gets a row, through the default-values form.
			if(list.Count == 0) {
				return string.Format(CultureInfo.InvariantCulture, "insert into [{0}] default values", Root.NodeTableName);
			}
			StringBuilder fieldList = new StringBuilder();
			StringBuilder paramList = new StringBuilder();
			foreach(MemberRecord member in list) {
				fieldList.AppendFormat(CultureInfo.InvariantCulture, "[{0}],", member.MappingField);
				paramList.Append("?,");
			}
			// Trims the trailing comma. Example: columns Name and Age give "insert into
			// [T]([Name],[Age])values(?,?)".
			fieldList.Remove(fieldList.Length - 1, 1);
			paramList.Remove(paramList.Length - 1, 1);
			return string.Format(CultureInfo.InvariantCulture, "insert into [{0}]({1})values({2})", Root.NodeTableName, fieldList.ToString(), paramList.ToString());
		}
		private InsertSqlGenerator(IXPSimpleObject theObject) : base(theObject) {
		}

		public static QueryCollection GenerateInsert(IXPSimpleObject theObject, MemberInfoCollection properties) {
			return new InsertSqlGenerator(theObject).GenerateSql(null, properties);
		}
	}
	public sealed class UpdateSqlGenerator : BaseObjectSqlGenerator {
		/// <summary>
		/// Extra condition on the class that holds the id; it may be null.
		/// </summary>
		private readonly CriteriaOperator idClassCriteria;

		private CriteriaOperator GetFeaturedCriteria(CriteriaOperator criteria) {
			// The condition is added only at levels whose table differs from the IdClass table;
			// otherwise criteria passes through unchanged.
			if(idClassCriteria == null || ClassInfo.IdClass.TableName != ClassInfo.TableName) return criteria;
			if(criteria == null) return idClassCriteria;
			else return new GroupOperator(criteria, idClassCriteria);
		}
		protected override string InternalGenerateSql(CriteriaOperator criteria) {
			// Keeps the key out of the SET list; the removal applies to the collection passed to
			// GenerateSql and holds for every later level.
			properties.Remove(ClassInfo.KeyProperty);

			ArrayList list = GetFieldList();
			if(list.Count == 0) {
				// Null means this table has nothing to update.
				return null;
			}
			StringBuilder fieldList = new StringBuilder();
			foreach(MemberRecord member in list) {
				fieldList.AppendFormat(CultureInfo.InvariantCulture, "[{0}]=?,", member.MappingField);
			}
			fieldList.Remove(fieldList.Length - 1, 1);

			string where = BuildAssociationTree(GetFeaturedCriteria(criteria));

			return string.Format(CultureInfo.InvariantCulture, "update [{0}] set {1} where {2}", Root.NodeTableName, fieldList.ToString(), where);
		}
		private UpdateSqlGenerator(IXPSimpleObject theObject, CriteriaOperator idClassCriteria) : base(theObject) {
			this.idClassCriteria = idClassCriteria;
		}

		public static QueryCollection GenerateUpdate(IXPSimpleObject theObject, MemberInfoCollection properties, CriteriaOperator criteria, CriteriaOperator idClassCriteria) {
			UpdateSqlGenerator usg = new UpdateSqlGenerator(theObject, idClassCriteria);
			CriteriaOperator keyCriteria;
			if(criteria != null) {
				// The key match is And-ed with the caller's criteria, so a row is updated only
				// when both hold.
				keyCriteria = new GroupOperator(GroupOperatorType.And, BaseObjectSqlGenerator.BuildKeyCriteria(theObject), criteria);
			} else {
				keyCriteria = BaseObjectSqlGenerator.BuildKeyCriteria(theObject);
			}
			return usg.GenerateSql(keyCriteria, properties);
		}
		public static QueryCollection GenerateUpdate(IXPSimpleObject theObject, MemberInfoCollection properties, CriteriaOperator criteria) {
			return GenerateUpdate(theObject, properties, criteria, null);
		}
		public static QueryCollection GenerateUpdate(IXPSimpleObject theObject, MemberInfoCollection properties) {
			return GenerateUpdate(theObject, properties, null);
		}
	}
	public sealed class DeleteSqlGenerator : BaseObjectSqlGenerator {
		protected override string InternalGenerateSql(CriteriaOperator criteria) {
			return string.Format(CultureInfo.InvariantCulture, "delete from [{0}] where {1}", Root.NodeTableName, BuildAssociationTree(criteria));
		}
		private DeleteSqlGenerator(IXPSimpleObject theObject) : base(theObject) {
		}
		public static QueryCollection GenerateDelete(IXPSimpleObject theObject) {
			// Null properties selects all persistent ones, and reverse false keeps derived tables
			// before base tables.
			return new DeleteSqlGenerator(theObject).GenerateSql(BaseObjectSqlGenerator.BuildKeyCriteria(theObject), null, false);
		}
	}
}
