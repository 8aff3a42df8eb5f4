/*
 * Defines members that the framework adds to class metadata, not ones read from a user type. The
 * base makes them persistable and non-public, with no reference type. ObjectTypeField gets the
 * session's object type for an object's class and ignores writes. OptimisticLockField keeps an
 * integer version for each object in the session's cache of loaded objects. Both register
 * themselves with their owner when constructed.
 */
using System;

using DevExpress.Xpo.Exceptions;

namespace DevExpress.Xpo.Metadata.Helpers {
	[Serializable]
	public abstract class ServiceField : XPMemberInfo {
		protected ServiceField(XPClassInfo owner, bool isReadOnly) : base(owner, isReadOnly) {
		}
		protected override bool CanPersist { get { return true; } }
		public override bool IsPublic { get { return false; } }
		public override XPClassInfo ReferenceType { get { return null; } }
	}
	[Serializable]
	public sealed class ObjectTypeField : ServiceField {
		public override string Name { get { return "ObjectType"; } }
		public override Type MemberType { get { return typeof(XPObjectType); } }
		public override object GetValue(IXPSimpleObject theObject) {
			return theObject.Session.GetObjectType(theObject.ClassInfo);
		}
		/// <summary>
		/// The value is derived from the object's class info, so writes are dropped.
		/// </summary>
		public override void SetValue(IXPSimpleObject theObject, object theValue) {
		}
		internal ObjectTypeField(XPClassInfo owner) : base(owner, false) { Owner.AddMember(this); }
		/// <summary>
		/// Unlike the base, this field is a reference: it points to the class info for
		/// XPObjectType.
		/// </summary>
		public override XPClassInfo ReferenceType { get { return Owner.Dictionary.GetClassInfo(MemberType); } }
	}
	[Serializable]
	public sealed class OptimisticLockField : ServiceField {
		public override string Name { get { return StaticName; } }
		public static string StaticName { get { return "OptimisticLockField"; } }
		public override Type MemberType { get { return typeof(int); } }
		/// <summary>
		/// Null and DBNull both become version 0. Any other value is unboxed as int, so a boxed
		/// long or decimal throws InvalidCastException.
		/// </summary>
		internal static int ConvertDbVersionToInt(object dbVersion) {
			return dbVersion == null || dbVersion == DBNull.Value ? 0 : (int)dbVersion;
		}
		public override object GetValue(IXPSimpleObject theObject) {
			// The version is stored in the session cache keyed by the object, not on the object.
			return theObject.Session.Cache.loadedObjects.GetVersion(theObject);
		}
		public override void SetValue(IXPSimpleObject theObject, object theValue) {
			theObject.Session.Cache.loadedObjects.SetVersion(theObject, ConvertDbVersionToInt(theValue));
		}
		public OptimisticLockField(XPClassInfo owner) : base(owner, false) { Owner.AddMember(this); }
	}
}
