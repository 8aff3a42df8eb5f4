/*
 * Builds class metadata for the link class of a many-to-many relation, which has no CLR type of
 * its own. The constructor reads the instance fields and properties declared directly on
 * IntermediateObject, adds one link field for the given reference property and one for its
 * ManyToManyRelatedProperty, adds an optimistic lock field, and only then registers the class with
 * the dictionary. Members added through AddMember are kept in a local list that OwnMembers
 * returns. GetFieldInfo maps a relation property back to its side's link field.
 */
using System;
using System.Reflection;
using System.Collections;

using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Helpers;
using DevExpress.Xpo.Metadata.Reflection;

namespace DevExpress.Xpo.Metadata.Helpers {
	[Serializable]
	public sealed class IntermediateClassInfo : XPClassInfo {
		string name;
		IList ownMembers = new ArrayList();
		IntermediateObjectFieldInfo intermediateObjectFieldInfoLeft;
		IntermediateObjectFieldInfo intermediateObjectFieldInfoRight;
		/// <summary>
		/// Public fields get ReflectionEmitFieldInfo and other fields ReflectionFieldInfo.
		/// DeclaredOnly leaves out anything inherited from IntermediateObject's base type.
		/// </summary>
		void internalCollectMembers(Type currentType) {
			foreach (FieldInfo fi in currentType.GetFields(BindingFlags.Public | BindingFlags.NonPublic|BindingFlags.Instance|BindingFlags.DeclaredOnly)) {
				if(fi.IsPublic) {
					new ReflectionEmitFieldInfo(this, fi, null);
				} else {
					new ReflectionFieldInfo(this, fi, null);
				}
			}
			foreach(PropertyInfo pi in currentType.GetProperties(BindingFlags.Public | BindingFlags.NonPublic|BindingFlags.Instance|BindingFlags.DeclaredOnly)) {
				// GetAccessors() with no argument returns only public accessors, so a property
				// whose getter and setter are both non-public takes the ReflectionPropertyInfo
				// branch.
				if(pi.GetAccessors().Length > 0) {
					new ReflectionEmitPropertyInfo(this, pi, null);
				} else {
					new ReflectionPropertyInfo(this, pi, null);
				}
			}
		}
		public IntermediateClassInfo(XPMemberInfo refProperty, XPDictionary dictionary, string name) : base(dictionary){
			this.name = name;
			internalCollectMembers(typeof(IntermediateObject));
			intermediateObjectFieldInfoLeft = new IntermediateObjectFieldInfo(refProperty, this, true);
			intermediateObjectFieldInfoRight = new IntermediateObjectFieldInfo(refProperty.ManyToManyRelatedProperty, this, false);
			new OptimisticLockField(this);
			Dictionary.AddClassInfo(this);
		}
		public override XPClassInfo BaseClass {
			// Only IntermediateObject's own members are collected, so inherited ones come from the
			// class info of its base type.
			get { return Dictionary.QueryClassInfo(typeof(IntermediateObject).BaseType); }
		}
		public override ICollection OwnMembers {
			get { return ownMembers; }
		}
		public override void AddMember(XPMemberInfo newMember) {
			ownMembers.Add(newMember);
			base.AddMember(newMember);
		}
		public override string FullName {
			get { return name; }
		}
		public override string AssemblyName {
			get { return typeof(IntermediateObject).Assembly.GetName().Name; }
		}
		protected override bool CanPersist {
			get { return true; }
		}
		public override Type ClassType {
			get { return null; }
		}
		public override IXPSimpleObject CreateObject(Session session) {
			return new IntermediateObject(session, this);
		}
		/// <summary>
		/// Matches by reference against the two sides set up in the constructor, and returns null
		/// for a property that belongs to neither.
		/// </summary>
		public IntermediateObjectFieldInfo GetFieldInfo(XPMemberInfo refProperty) {
			if(intermediateObjectFieldInfoLeft.refProperty == refProperty) return intermediateObjectFieldInfoLeft;
			if(intermediateObjectFieldInfoRight.refProperty == refProperty) return intermediateObjectFieldInfoRight;
			return null;
		}
	}
}
