using System;
using System.Collections;
using DevExpress.Xpo.Exceptions;
using DevExpress.Xpo.Metadata.Helpers;

namespace DevExpress.Xpo.Metadata {
	/// <summary>
	/// Common base of class and member metadata: the mapping attributes, read by reflection or added from XML.
	/// </summary>
	[Serializable]
	public abstract class XPTypeInfo {
		Hashtable attributes = new Hashtable();
		public void AddAttribute(Attribute attribute) {
			attributes[attribute.GetType()] = attribute;
		}
		public bool HasAttribute(Type attributeType) {
			return attributes.ContainsKey(attributeType);
		}
		public Attribute GetAttributeInfo(Type attributeType) {
			return (Attribute)attributes[attributeType];
		}
	}

	/// <summary>
	/// Metadata of a persistent class: its members (own and inherited), key, table and service fields.
	/// </summary>
	[Serializable]
	public abstract class XPClassInfo : XPTypeInfo {
		XPDictionary dictionary;
		ArrayList ownMembers = new ArrayList();
		Hashtable ownMembersByName = new Hashtable();
		ArrayList members;
		XPMemberInfo keyProperty;
		protected XPClassInfo(XPDictionary dictionary) {
			this.dictionary = dictionary;
		}
		public XPDictionary Dictionary { get { return dictionary; } }
		public abstract XPClassInfo BaseClass { get; }
		public virtual ICollection OwnMembers { get { return ownMembers; } }
		public virtual void AddMember(XPMemberInfo newMember) {
			if(!ownMembers.Contains(newMember)) ownMembers.Add(newMember);
			ownMembersByName[newMember.Name] = newMember;
			members = null;
			keyProperty = null;
		}
		public abstract string FullName { get; }
		public abstract string AssemblyName { get; }
		protected abstract bool CanPersist { get; }
		public abstract Type ClassType { get; }
		public abstract IXPSimpleObject CreateObject(Session session);

		public XPMemberInfo GetOwnMember(string memberName) {
			return (XPMemberInfo)ownMembersByName[memberName];
		}
		/// <summary>
		/// Own members first, then the base classes'; a dotted path ("DefaultTelephone.PhoneNumber") is followed
		/// through references. Null when no class of the chain has the member.
		/// </summary>
		public XPMemberInfo GetMember(string memberName) {
			XPMemberInfo mi = GetOwnMember(memberName);
			if(mi == null && BaseClass != null) mi = BaseClass.GetMember(memberName);
			int dot = memberName.IndexOf('.');
			if(mi == null && dot > 0) {
				XPMemberInfo first = GetMember(memberName.Substring(0, dot));
				if(first != null && first.ReferenceType != null) return first.ReferenceType.GetMember(memberName.Substring(dot + 1));
			}
			return mi;
		}
		/// <summary>
		/// Inherited members first (in the base class's order), then own ones; an own member hides a base one of the same name.
		/// </summary>
		public ICollection Members {
			get {
				if(members == null) {
					ArrayList list = new ArrayList();
					if(BaseClass != null)
						foreach(XPMemberInfo mi in BaseClass.Members)
							if(GetOwnMember(mi.Name) == null) list.Add(mi);
					list.AddRange(OwnMembers);
					members = list;
				}
				return members;
			}
		}
		ArrayList Filter(bool persistent, bool reference, bool collection) {
			ArrayList list = new ArrayList();
			foreach(XPMemberInfo mi in Members) {
				if(persistent && (!mi.IsPersistent || mi.ValueParent != null)) continue;
				if(reference && mi.ReferenceType == null) continue;
				if(collection && !mi.IsCollection) continue;
				list.Add(mi);
			}
			return list;
		}
		public ICollection PersistentProperties { get { return Filter(true, false, false); } }
		public ICollection ObjectProperties { get { return Filter(true, true, false); } }
		public ICollection CollectionProperties { get { return Filter(false, false, true); } }

		public bool IsPersistent { get { return CanPersist && !HasAttribute(typeof(NonPersistentAttribute)); } }
		public MapInheritanceType TableMapType {
			get {
				MapInheritanceAttribute attr = (MapInheritanceAttribute)GetAttributeInfo(typeof(MapInheritanceAttribute));
				return attr == null ? MapInheritanceType.OwnTable : attr.MapType;
			}
		}
		public XPClassInfo PersistentBaseClass {
			get {
				for(XPClassInfo ci = BaseClass; ci != null; ci = ci.BaseClass)
					if(ci.IsPersistent) return ci;
				return null;
			}
		}
		/// <summary>
		/// The topmost persistent class of the chain: its table holds the key first (identity, type, lock version).
		/// </summary>
		public XPClassInfo IdClass {
			get {
				XPClassInfo ci = this;
				while(ci.PersistentBaseClass != null) ci = ci.PersistentBaseClass;
				return ci;
			}
		}
		/// <summary>
		/// The class whose table holds this class's own columns (itself, or its parent's for ParentTable mapping).
		/// </summary>
		internal XPClassInfo TableClass {
			get {
				if(TableMapType == MapInheritanceType.ParentTable && PersistentBaseClass != null) return PersistentBaseClass.TableClass;
				return this;
			}
		}
		public virtual string TableName {
			get {
				if(TableClass != this) return TableClass.TableName;
				MapToAttribute mapTo = (MapToAttribute)GetAttributeInfo(typeof(MapToAttribute));
				if(mapTo != null) return mapTo.MappingName;
				return ClassType != null ? ClassType.Name : FullName;
			}
		}
		public XPMemberInfo KeyProperty {
			get {
				if(keyProperty == null) {
					foreach(XPMemberInfo mi in Members) {
						if(!mi.IsKey) continue;
						if(keyProperty != null && keyProperty.Owner == mi.Owner) throw new DuplicateKeyPropertyException(FullName);
						if(keyProperty == null) keyProperty = mi;
					}
					if(keyProperty == null && IsPersistent) throw new KeyPropertyAbsentException(FullName, KeyPropertyAbsentException.KeyPropertyType.Key);
				}
				return keyProperty;
			}
		}
		public bool IsAssignableTo(XPClassInfo classInfo) {
			for(XPClassInfo ci = this; ci != null; ci = ci.BaseClass)
				if(ci == classInfo) return true;
			return false;
		}
		public string TypeKey { get { return AssemblyName + ":" + FullName; } }
		/// <summary>
		/// The soft-delete mark (XPCustomObject.GCRecord) when the class persists one.
		/// </summary>
		internal XPMemberInfo DeletedMarkMember {
			get {
				XPMemberInfo mi = GetMember("GCRecord");
				return mi != null && mi.IsPersistent && mi.ReferenceType != null ? mi : null;
			}
		}
		internal XPMemberInfo LockMember {
			get {
				XPMemberInfo mi = GetMember(OptimisticLockField.StaticName);
				return mi is OptimisticLockField ? mi : null;
			}
		}
		public override string ToString() { return FullName; }
	}

	/// <summary>
	/// Metadata of one member: storage (column, size), key, reference and association roles.
	/// </summary>
	[Serializable]
	public abstract class XPMemberInfo : XPTypeInfo {
		XPClassInfo owner;
		bool isReadOnly;
		internal XPClassInfo intermediateClass;
		protected XPMemberInfo(XPClassInfo owner, bool isReadOnly) {
			this.owner = owner;
			this.isReadOnly = isReadOnly;
		}
		public XPClassInfo Owner { get { return owner; } }
		public bool IsReadOnly { get { return isReadOnly; } }
		public abstract string Name { get; }
		public abstract Type MemberType { get; }
		protected abstract bool CanPersist { get; }
		public abstract bool IsPublic { get; }
		public abstract object GetValue(IXPSimpleObject theObject);
		public abstract void SetValue(IXPSimpleObject theObject, object theValue);
		/// <summary>
		/// The class info of the referenced persistent class, or null for a plain value or a collection.
		/// </summary>
		public virtual XPClassInfo ReferenceType {
			get {
				Type t = MemberType;
				if(t == null || t.IsInterface || IsCollection || !typeof(IXPSimpleObject).IsAssignableFrom(t)) return null;
				return Owner.Dictionary.GetClassInfo(t);
			}
		}
		public bool IsCollection { get { return MemberType != null && typeof(XPCollection).IsAssignableFrom(MemberType); } }
		public bool IsPersistent { get { return CanPersist && !IsCollection && !HasAttribute(typeof(NonPersistentAttribute)); } }
		public bool IsKey { get { return HasAttribute(typeof(KeyAttribute)); } }
		public bool IsAggregated { get { return HasAttribute(typeof(AggregatedAttribute)); } }
		public bool IsDelayed { get { return HasAttribute(typeof(DelayedAttribute)); } }
		public bool IsStruct { get { return false; } }
		public virtual XPMemberInfo ValueParent { get { return null; } }
		public ICollection SubMembers { get { return new XPMemberInfo[0]; } }
		public virtual string MappingField {
			get {
				PersistentAttribute attr = (PersistentAttribute)GetAttributeInfo(typeof(PersistentAttribute));
				if(attr != null && attr.MapTo != null && attr.MapTo.Length > 0) return attr.MapTo;
				return Name;
			}
		}
		/// <summary>
		/// [Size] (Unlimited maps to Int32.MaxValue), 100 for other strings, 0 for other types.
		/// </summary>
		public int MappingFieldSize {
			get {
				SizeAttribute attr = (SizeAttribute)GetAttributeInfo(typeof(SizeAttribute));
				if(attr != null && attr.Size != 0) return attr.Size == SizeAttribute.Unlimited ? Int32.MaxValue : attr.Size;
				return MemberType == typeof(string) ? SizeAttribute.DefaultStringMappingFieldSize : 0;
			}
		}

		#region associations
		string AssociationName {
			get {
				AssociationAttribute attr = (AssociationAttribute)GetAttributeInfo(typeof(AssociationAttribute));
				return attr == null ? null : attr.Name;
			}
		}
		public XPClassInfo CollectionElementType {
			get {
				if(!IsCollection) return null;
				AssociationAttribute attr = (AssociationAttribute)GetAttributeInfo(typeof(AssociationAttribute));
				if(attr == null || attr.ElementTypeName == null || attr.ElementTypeName.Length == 0) throw new AssociationElementTypeMissingException(Name);
				Type elementType = XPTypeActivator.GetType(attr.AssemblyName, attr.ElementTypeName);
				if(elementType == null) throw new CannotResolveClassInfoException(attr.AssemblyName, attr.ElementTypeName);
				return Owner.Dictionary.GetClassInfo(elementType);
			}
		}
		/// <summary>
		/// The member of the same association on the other side: for a collection, the back reference or the
		/// partner collection on the element class; for a reference, the collection on the referenced class.
		/// </summary>
		public XPMemberInfo GetAssociatedProperty() {
			string name = AssociationName;
			if(name == null) throw new RequiredAttributeMissingException(Name, "Association");
			XPClassInfo other = IsCollection ? CollectionElementType : ReferenceType;
			if(other != null) {
				foreach(XPMemberInfo mi in other.Members) {
					if(mi == this || mi.AssociationName != name) continue;
					if(IsCollection ? (mi.IsCollection || (mi.ReferenceType != null && Owner.IsAssignableTo(mi.ReferenceType))) : mi.IsCollection) return mi;
				}
			}
			throw new PropertyMissingException(other == null ? string.Empty : other.FullName, name);
		}
		public bool IsManyToMany { get { return IsCollection && GetAssociatedProperty().IsCollection; } }
		public XPMemberInfo ManyToManyRelatedProperty { get { return IsManyToMany ? GetAssociatedProperty() : null; } }
		/// <summary>
		/// The link class of a many-to-many pair; one instance, named after the association, shared by both ends.
		/// </summary>
		public XPClassInfo IntermediateClass {
			get {
				if(intermediateClass == null && IsManyToMany) {
					XPMemberInfo related = ManyToManyRelatedProperty;
					lock(Owner.Dictionary) {
						if(related.intermediateClass != null) intermediateClass = related.intermediateClass;
						else related.intermediateClass = intermediateClass = new IntermediateClassInfo(this, Owner.Dictionary, AssociationName);
					}
				}
				return intermediateClass;
			}
		}
		#endregion

		/// <summary>
		/// The class whose table holds this member's column when it is reached from branch: for a key every
		/// own-table class of the chain, otherwise the topmost persistent class between branch and the owner,
		/// or a persistent owner when branch is one of its base classes.
		/// </summary>
		internal XPClassInfo GetMappingClass(XPClassInfo branch) {
			if(IsKey) return branch.TableClass;
			XPClassInfo found = null;
			for(XPClassInfo ci = branch; ci != null; ci = ci.BaseClass) {
				if(ci.IsPersistent) found = ci;
				if(ci == Owner) return found == null ? null : found.TableClass;
			}
			return Owner.IsPersistent ? Owner.TableClass : null;
		}
		/// <summary>
		/// True when the column lies in the table of classInfo (its parent's table for a class mapped there).
		/// </summary>
		public bool IsMappingClass(XPClassInfo classInfo) {
			return GetMappingClass(classInfo) == classInfo.TableClass;
		}
		public string GetMappingTable(XPClassInfo branch) {
			XPClassInfo ci = GetMappingClass(branch);
			return ci == null ? branch.TableName : ci.TableName;
		}
		/// <summary>
		/// Turns a criteria constant into what the column stores: enums into numbers, key text into the key type.
		/// </summary>
		public object GetConst(object value, XPMemberInfo targetMember) {
			if(value == null) return null;
			if(value is IXPSimpleObject) return ObjectCache.GetId((IXPSimpleObject)value);
			Type storage = ReferenceType != null ? ReferenceType.KeyProperty.MemberType : MemberType;
			if(storage != null && storage.IsEnum && value is string) value = Enum.Parse(storage, (string)value);
			if(value is Enum) return Convert.ChangeType(value, Enum.GetUnderlyingType(value.GetType()));
			if(storage == typeof(Guid) && value is string) return new Guid((string)value);
			return value;
		}
		public override string ToString() { return Name; }
	}
}
