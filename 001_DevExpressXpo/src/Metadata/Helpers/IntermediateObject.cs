/*
 * Models rows of a link table between two objects. IntermediateObject carries the left and right
 * objects and a removal flag. IntermediateObjectFieldInfo exposes one side of the link as a
 * persistent reference member. That member takes its name from a collection property and its type
 * from the collection's element type, and it reads and writes the matching side field.
 */
using System;
using DevExpress.Data.Filtering;
using DevExpress.Xpo.Generators;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.DB.Helpers;
using DevExpress.Xpo.Helpers;

namespace DevExpress.Xpo.Metadata.Helpers {
	[Serializable]
	[MemberDesignTimeVisibility(false), NonPersistent]
	public sealed class IntermediateObject : XPBaseObject {
		[Key(AutoGenerate = true), Persistent("OID")]
		public int Oid = -1;
		[NonPersistent]
		public IXPSimpleObject Left;
		[NonPersistent]
		public IXPSimpleObject Right;
		[NonPersistent]
		public bool IsRemovedLink = false;
		public IntermediateObject(Session session, XPClassInfo classInfo) : base(session, classInfo) { }
	}
	[Serializable]
	public sealed class IntermediateObjectFieldInfo : XPMemberInfo {
		internal XPMemberInfo refProperty;
		private bool isLeft;
		public override string Name {
			get { return refProperty.Name; }
		}
		public override XPClassInfo ReferenceType {
			get { return refProperty.CollectionElementType; }
		}
		/// <summary>
		/// The constructor registers the member with its owner class through AddMember.
		/// </summary>
		public IntermediateObjectFieldInfo(XPMemberInfo refProperty, XPClassInfo owner, bool isLeft) : base(owner, false) {
			this.refProperty = refProperty;
			this.isLeft = isLeft;
			Owner.AddMember(this);
		}
		protected override bool CanPersist {
			get { return true; }
		}
		public override bool IsPublic {
			get { return true; }
		}
		public override Type MemberType {
			get { return ReferenceType.ClassType; }
		}
		/// <summary>
		/// isLeft picks the side; theObject must be an IntermediateObject, or the cast throws.
		/// </summary>
		public override object GetValue(IXPSimpleObject theObject) {
			if(isLeft) return ((IntermediateObject)theObject).Left;
			return ((IntermediateObject)theObject).Right;
		}
		public override void SetValue(IXPSimpleObject theObject, object theValue) {
			if(isLeft) ((IntermediateObject)theObject).Left = (IXPSimpleObject)theValue;
			else ((IntermediateObject)theObject).Right = (IXPSimpleObject)theValue;
		}
	}
}
