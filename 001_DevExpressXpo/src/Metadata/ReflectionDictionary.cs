/*
 * Builds class and member metadata from CLR types by reflection. ReflectionDictionary keeps its
 * class infos in a list and two lookup tables, all changed and read under a lock on itself. A
 * lookup miss for a non-interface type implementing IXPSimpleObject constructs a
 * ReflectionClassInfo, which registers itself with the dictionary before it reads its base class,
 * attributes and declared members. Each field or property info in turn adds itself to its owner
 * from its own constructor, so building a class info fills its member list as a side effect.
 */
using System;
using System.Collections;
using System.Reflection;
using System.Runtime.CompilerServices;
using DevExpress.Xpo.Exceptions;
using DevExpress.Xpo.Metadata.Helpers;
using DevExpress.Xpo.Metadata.Reflection;

namespace DevExpress.Xpo.Metadata {
	/// <summary>
	/// Dictionary whose class infos are read from the CLR types by reflection, each on first request.
	/// </summary>
	public class ReflectionDictionary : XPDictionary {
		/// <summary>
		/// Holds every registered info in registration order; a repeated registration adds a second
		/// entry here while the tables below are overwritten.
		/// </summary>
		ArrayList classes = new ArrayList();
		Hashtable byType = new Hashtable();
		/// <summary>
		/// Keyed by "assembly|full name", e.g. assembly Shop and class Shop.Order give
		/// "Shop|Shop.Order".
		/// </summary>
		Hashtable byName = new Hashtable();
		public override ICollection Classes { get { return classes; } }
		public override void AddClassInfo(XPClassInfo info) {
			lock(this) {
				classes.Add(info);
				byName[info.AssemblyName + "|" + info.FullName] = info;
				// Infos without a CLR type can be found only by name.
				if(info.ClassType != null) byType[info.ClassType] = info;
			}
		}
		public override XPClassInfo QueryClassInfo(Type classType) {
			if(classType == null) return null;
			lock(this) {
				XPClassInfo ci = (XPClassInfo)byType[classType];
				// A miss builds the info, whose constructor calls AddClassInfo, so later lookups
				// hit byType; the lock is a reentrant Monitor, so that nested call on the same
				// thread does not block.
				if(ci == null && !classType.IsInterface && typeof(IXPSimpleObject).IsAssignableFrom(classType))
					ci = new ReflectionClassInfo(classType, this);
				return ci;
			}
		}
		public override XPClassInfo QueryClassInfo(string assemblyName, string className) {
			lock(this) {
				XPClassInfo ci = (XPClassInfo)byName[assemblyName + "|" + className];
				if(ci != null) return ci;
				// An unregistered name is resolved to a type and then looked up by type, which may
				// build and register the info.
				Type type = XPTypeActivator.GetType(assemblyName, className);
				return type == null ? null : QueryClassInfo(type);
			}
		}
	}

	/// <summary>
	/// Class info read from a CLR type. Public fields and public read/write properties persist; private
	/// fields and read-only properties only with [Persistent]; collections, object-typed and delegate members
	/// never. The root persistent class gets the ObjectType and (unless switched off) OptimisticLockField members.
	/// </summary>
	public class ReflectionClassInfo : XPClassInfo {
		Type classType;
		XPClassInfo baseClass;
		/// <summary>
		/// Registers itself before anything else, so QueryClassInfo for this type returns this
		/// instance while the base class and members are being read.
		/// </summary>
		public ReflectionClassInfo(Type classType, XPDictionary dictionary) : base(dictionary) {
			this.classType = classType;
			dictionary.AddClassInfo(this);
			// A base type that does not implement IXPSimpleObject leaves baseClass null, making
			// this class the root of its chain.
			if(classType.BaseType != null && typeof(IXPSimpleObject).IsAssignableFrom(classType.BaseType))
				baseClass = dictionary.GetClassInfo(classType.BaseType);
			// Inherited attributes are taken except NonPersistent and MapTo, which the next loop
			// takes only when declared on this class itself, so a subclass does not inherit its
			// parent's table name or non-persistent mark.
			foreach(Attribute attr in classType.GetCustomAttributes(true))
				if(!(attr is NonPersistentAttribute || attr is MapToAttribute)) AddAttribute(attr);
			foreach(Attribute attr in classType.GetCustomAttributes(false))
				if(attr is NonPersistentAttribute || attr is MapToAttribute) AddAttribute(attr);
			ArrayList declared = new ArrayList();
			// DeclaredOnly keeps inherited members with the base class info, which Members merges
			// in.
			const BindingFlags flags = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.DeclaredOnly;
			foreach(FieldInfo fi in classType.GetFields(flags))
				if((fi.IsPublic || fi.IsDefined(typeof(PersistentAttribute), true)) && !fi.IsDefined(typeof(CompilerGeneratedAttribute), false)) declared.Add(fi);
			foreach(PropertyInfo pi in classType.GetProperties(flags))
				if(pi.GetIndexParameters().Length == 0 && (pi.GetGetMethod() != null || pi.IsDefined(typeof(PersistentAttribute), true))) declared.Add(pi);
			// Fields come before properties, each group in metadata token order.
			declared.Sort(new TokenComparer());
			foreach(MemberInfo mi in declared) {
				// The created infos are not kept here; their constructors add them to this class
				// via AddMember.
				if(mi is FieldInfo) new ReflectionEmitFieldInfo(this, (FieldInfo)mi, null);
				else new ReflectionEmitPropertyInfo(this, (PropertyInfo)mi, null);
			}
			// Only the topmost persistent class of a non-service type gets the service members:
			// the lock field unless [OptimisticLocking] has Enabled false, and the object type
			// field in every such case.
			if(IsPersistent && PersistentBaseClass == null && !typeof(IIsServiceClass).IsAssignableFrom(classType)) {
				OptimisticLockingAttribute locking = (OptimisticLockingAttribute)GetAttributeInfo(typeof(OptimisticLockingAttribute));
				if(locking == null || locking.Enabled) new OptimisticLockField(this);
				new ObjectTypeField(this);
			}
		}
		class TokenComparer : IComparer {
			public int Compare(object x, object y) {
				// E.g. a field against a property gives 0 - 1 = -1, so the field sorts first
				// whatever its token.
				int kx = x is FieldInfo ? 0 : 1, ky = y is FieldInfo ? 0 : 1;
				if(kx != ky) return kx - ky;
				return ((MemberInfo)x).MetadataToken.CompareTo(((MemberInfo)y).MetadataToken);
			}
		}
		public override XPClassInfo BaseClass { get { return baseClass; } }
		public override string FullName { get { return classType.FullName; } }
		public override string AssemblyName { get { return classType.Assembly.GetName().Name; } }
		protected override bool CanPersist { get { return !classType.IsInterface; } }
		public override Type ClassType { get { return classType; } }
		/// <summary>
		/// Uses a constructor taking the Session when there is one, otherwise the parameterless one, and then
		/// moves the object into the given session.
		/// </summary>
		public override IXPSimpleObject CreateObject(Session session) {
			// Non-public constructors count too.
			const BindingFlags flags = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance;
			if(!classType.IsAbstract) {
				ConstructorInfo ctor = classType.GetConstructor(flags, null, new Type[] { typeof(Session) }, null);
				if(ctor != null) return (IXPSimpleObject)ctor.Invoke(new object[] { session });
				ctor = classType.GetConstructor(flags, null, Type.EmptyTypes, null);
				if(ctor != null) {
					IXPSimpleObject obj = (IXPSimpleObject)ctor.Invoke(new object[0]);
					XPBaseObject baseObject = obj as XPBaseObject;
					// Objects that are not XPBaseObject are returned without being given the
					// session.
					if(baseObject != null) baseObject.SetSession(session);
					return obj;
				}
			}
			// Reached for abstract classes and for classes with neither constructor.
			throw new SessionCtorAbsentException(this);
		}
		internal static void LoadAttributes(XPTypeInfo info, MemberInfo member) {
			// Inherited attributes are included; since AddAttribute keys by attribute type, a
			// later attribute of the same type replaces an earlier one.
			foreach(Attribute attr in Attribute.GetCustomAttributes(member, true))
				info.AddAttribute(attr);
		}
		/// <summary>
		/// Types a column can hold: not object, not a delegate, not an interface.
		/// </summary>
		internal static bool IsStorable(Type type) {
			// Pointer types are rejected as well.
			return type != typeof(object) && !type.IsInterface && !typeof(Delegate).IsAssignableFrom(type) && !type.IsPointer;
		}
	}
}

namespace DevExpress.Xpo.Metadata.Reflection {
	/// <summary>
	/// A member backed by a field; it registers itself with its owner.
	/// </summary>
	[Serializable]
	public class ReflectionFieldInfo : XPMemberInfo {
		FieldInfo fieldInfo;
		XPMemberInfo valueParent;
		bool canPersist;
		/// <summary>
		/// Readonly (init-only) fields are marked read-only.
		/// </summary>
		public ReflectionFieldInfo(XPClassInfo owner, FieldInfo fieldInfo, XPMemberInfo valueParent) : base(owner, fieldInfo.IsInitOnly) {
			this.fieldInfo = fieldInfo;
			this.valueParent = valueParent;
			ReflectionClassInfo.LoadAttributes(this, fieldInfo);
			// Constants never persist; other fields persist when public or marked [Persistent] and
			// of a storable type.
			canPersist = !fieldInfo.IsLiteral && (fieldInfo.IsPublic || HasAttribute(typeof(PersistentAttribute))) && ReflectionClassInfo.IsStorable(fieldInfo.FieldType);
			owner.AddMember(this);
		}
		public override string Name { get { return fieldInfo.Name; } }
		public override Type MemberType { get { return fieldInfo.FieldType; } }
		protected override bool CanPersist { get { return canPersist; } }
		public override bool IsPublic { get { return fieldInfo.IsPublic; } }
		public override XPMemberInfo ValueParent { get { return valueParent; } }
		public override object GetValue(IXPSimpleObject theObject) {
			return fieldInfo.GetValue(theObject);
		}
		public override void SetValue(IXPSimpleObject theObject, object theValue) {
			fieldInfo.SetValue(theObject, theValue);
		}
	}
	/// <summary>
	/// Adds no behaviour; its constructor only forwards to ReflectionFieldInfo.
	/// </summary>
	[Serializable]
	public class ReflectionEmitFieldInfo : ReflectionFieldInfo {
		public ReflectionEmitFieldInfo(XPClassInfo owner, FieldInfo fieldInfo, XPMemberInfo valueParent) : base(owner, fieldInfo, valueParent) { }
	}
	/// <summary>
	/// A member backed by a property; read/write public properties persist, read-only ones only with [Persistent].
	/// </summary>
	[Serializable]
	public class ReflectionPropertyInfo : XPMemberInfo {
		PropertyInfo property;
		XPMemberInfo valueParent;
		bool canPersist;
		/// <summary>
		/// Read-only only when there is no setter at all; a private setter still counts as
		/// writable.
		/// </summary>
		public ReflectionPropertyInfo(XPClassInfo owner, PropertyInfo property, XPMemberInfo valueParent) : base(owner, property.GetSetMethod(true) == null) {
			this.property = property;
			this.valueParent = valueParent;
			ReflectionClassInfo.LoadAttributes(this, property);
			bool readWrite = property.GetGetMethod() != null && property.GetSetMethod() != null;
			// Persists with a public getter and public setter, or with [Persistent]; indexers and
			// unstorable types never.
			canPersist = (readWrite || HasAttribute(typeof(PersistentAttribute))) && property.GetIndexParameters().Length == 0 && ReflectionClassInfo.IsStorable(property.PropertyType);
			owner.AddMember(this);
		}
		public override string Name { get { return property.Name; } }
		public override Type MemberType { get { return property.PropertyType; } }
		protected override bool CanPersist { get { return canPersist; } }
		/// <summary>
		/// Public here means having a public getter, whatever the setter's access.
		/// </summary>
		public override bool IsPublic { get { return property.GetGetMethod() != null; } }
		public override XPMemberInfo ValueParent { get { return valueParent; } }
		public override object GetValue(IXPSimpleObject theObject) {
			return property.GetValue(theObject, null);
		}
		public override void SetValue(IXPSimpleObject theObject, object theValue) {
			property.SetValue(theObject, theValue, null);
		}
	}
	/// <summary>
	/// Adds no behaviour; its constructor only forwards to ReflectionPropertyInfo.
	/// </summary>
	[Serializable]
	public class ReflectionEmitPropertyInfo : ReflectionPropertyInfo {
		public ReflectionEmitPropertyInfo(XPClassInfo owner, PropertyInfo property, XPMemberInfo valueParent) : base(owner, property, valueParent) { }
	}
}

namespace DevExpress.Xpo.DataObject.Metadata {
	using DevExpress.Xpo.Metadata;
	/// <summary>
	/// Base of class infos whose objects are XPDataObjects (values kept in a dictionary, no CLR class).
	/// </summary>
	[Serializable]
	public abstract class XPDataObjectClassInfo : XPClassInfo {
		/// <summary>
		/// Only passes the dictionary on; subclasses supply the class-specific members.
		/// </summary>
		protected XPDataObjectClassInfo(XPDictionary dictionary) : base(dictionary) { }
	}
}
