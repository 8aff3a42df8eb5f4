/*
 * Supplies data-binding property descriptors over persistent object metadata, a per-session cache
 * of stored type records, and a counter for hash codes. XPPropertyDescriptor resolves a member
 * path once, then on every get or set walks the intermediate members from the component and either
 * returns the target value or wraps a referenced object in a collection.
 * XPPropertyDescriptorCollection creates such descriptors when a name lookup misses and keeps them
 * for later lookups. XPObjectTypesManager loads all type records of its session on first use, then
 * answers lookups by id or by class info under a lock, creating and saving a record when none is
 * stored. HashCodeGenerator hands out decreasing negative integers.
 */
using System;
using System.Collections;
using System.ComponentModel;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Exceptions;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.Metadata.Helpers;

namespace DevExpress.Xpo.Helpers {
	#region XPPropertyDescriptor, XPPropertyDescriptorCollection
	public sealed class XPPropertyDescriptor : PropertyDescriptor {
		private XPMemberInfo targetMember;
		private XPClassInfo objectType;
		/// <summary>
		/// Enumerator over the intermediate members; GetObject resets and reuses it on each call
		/// instead of building a new one.
		/// </summary>
		private IEnumerator path = null;
		private bool isRelation;
		/// <summary>
		/// Static, so one design-time collection per referenced class is shared by every descriptor
		/// and every session.
		/// </summary>
		private static Hashtable designCollections = new Hashtable();

		/// <summary>
		/// Resolves name as a member path (non-persistent members included); the last member is the target
		/// and the others are walked by GetObject. A reference target is a relation, unless the name ends
		/// with "!", which selects the referenced object itself.
		/// </summary>
		public XPPropertyDescriptor(XPClassInfo objectType, string name) : base(name, null) {
			this.objectType = objectType;
			bool self = name.EndsWith("!");
			MemberInfoCollection members = new MemberInfoCollection(objectType, self ? name.Substring(0, name.Length - 1) : name, true);
			if(members.Count == 0) throw new PropertyNameMismatchException(name);
			// For "Customer.Address" the members are [Customer, Address], so Address becomes the
			// target and the path holds only Customer.
			targetMember = members[members.Count - 1];
			members.RemoveAt(members.Count - 1);
			path = new ArrayList(members).GetEnumerator();
			isRelation = !self && targetMember.ReferenceType != null;
		}
		private XPMemberInfo GetMember(XPClassInfo objType,string name) {
			XPMemberInfo mi = objType.GetMember(name);
			if(mi == null) throw new PropertyNameMismatchException(Name);
			return mi;
		}

		#region privates for component/ value controll
		/// <summary>
		/// The component is what GetObject reached. For a collection, the value is read from its
		/// first item, or is null when the collection is empty.
		/// </summary>
		private object internalGetValue(object component) {
			if(component == null)
				return null;
			object memberValue = null;
			Session theSession;
			if(component is XPCollection) {
				memberValue = (((XPCollection)component).Count > 0) ? targetMember.GetValue(((XPCollection)component)[0]) : null;
				theSession = ((XPCollection)component).Session;
			} else {
				memberValue = targetMember.GetValue((IXPSimpleObject)component);
				theSession = ((IXPSimpleObject)component).Session;
			}
			// A relation is always returned as a collection. In design mode it is the cached
			// collection for the referenced class. Otherwise it is a new collection that holds the
			// single referenced object, or nothing when the reference is null.
			if(isRelation && targetMember.ReferenceType != null) {
				if(theSession.Site != null && theSession.Site.DesignMode) {
					XPCollection collection = (XPCollection)designCollections[targetMember.ReferenceType];
					if(collection == null) {
						collection = new XPCollection(theSession,true,targetMember.ReferenceType,null,new SortProperty[0]);
						collection.BindingBehavior = CollectionBindingBehavior.AllowNew | CollectionBindingBehavior.AllowRemove;
						designCollections[targetMember.ReferenceType] = collection;
					}
					return collection;
				} else {
					XPCollection collection = new XPCollection(theSession,true,targetMember.ReferenceType,null,new SortProperty[0]);
					collection.BindingBehavior = CollectionBindingBehavior.AllowNew | CollectionBindingBehavior.AllowRemove;
					if(memberValue != null)
						collection.Add((IXPSimpleObject)memberValue);
					return collection;
				}
			}
			return memberValue;
		}
		/// <summary>
		/// Walks the path members from the component. When an intermediate value is null it stops
		/// and returns null, so a broken chain reads as null and does not throw.
		/// </summary>
		private object GetObject(object component) {
			path.Reset();
			while(path.MoveNext()) {
				if(component == null) break;
				component = ((XPMemberInfo)path.Current).GetValue((IXPSimpleObject)component);
			}
			return component;
		}

		#region PropertyDescriptor helpers
		public override bool IsReadOnly {
			get { 
				return targetMember.IsReadOnly; 
			}
		}
		public override object GetValue(object component) { 
			return internalGetValue(GetObject(component)); 
		}
		public override bool CanResetValue(object component)  { 
			return false; 
		}
		public override void ResetValue(object component)  { 

		}

		public override void SetValue(object component, object value) { 
			object obj = GetObject(component);
			// A collection reached by the walk is written through its first item; an empty
			// collection or null ends the call without writing.
			if(obj is XPCollection) obj = ((XPCollection)obj).Count > 0 ? ((XPCollection)obj)[0] : null;
			if(obj == null) return;
   			targetMember.SetValue((IXPSimpleObject)obj,value); 
			// The change is reported on the bound component, not on the intermediate object that
			// was written.
			XPBaseObject.Change((IXPSimpleObject)component);
		} 
		public override bool ShouldSerializeValue(object component)  { 
			return false; 
		}
		public override Type PropertyType { 
			get {
				// Reports XPCollection for relations so that binders see the same type that
				// GetValue returns.
				if(targetMember.ReferenceType != null && isRelation) {
					return typeof(XPCollection);
				} else return targetMember.MemberType; 
			}
		}
		public override Type ComponentType { 
			get { 
				return objectType.ClassType;
			}
		}
		#endregion
		#endregion

		public XPMemberInfo MemberInfo {
			get { return targetMember; }
		}
	}

	public sealed class XPPropertyDescriptorCollection : PropertyDescriptorCollection {
		private XPClassInfo objectType;
		public XPPropertyDescriptorCollection(XPClassInfo objectType,PropertyDescriptor[] descriptors) :base(descriptors) {
			this.objectType = objectType;
		}
		
		/// <summary>
		/// Returns null for a null or empty name. On a miss it tries the name as a member path and
		/// adds the new descriptor, so the next lookup is served by base.Find. A name that is not a
		/// valid path gives null and does not throw.
		/// </summary>
		public override PropertyDescriptor Find(string name, bool ignoreCase) {
			if((name == null) || (name.Length == 0)) {
				return null;
			}
			PropertyDescriptor res = base.Find(name,ignoreCase);
			if(res == null) {
				try {
					res = new XPPropertyDescriptor(objectType,name);
				} 
				catch(PropertyNameMismatchException) {
					return null;
				}
				catch(InvalidPropertyPathException) {
					return null;
				}
				base.Add(res);
			}
			return res;
		}
		public override PropertyDescriptor this[string itemIndex] {
			get {
				// String lookups are always case-insensitive, whatever the caller would pass to
				// Find.
				return Find(itemIndex,true);
			}
		}
		public override PropertyDescriptor this[int itemIndex] {
			get {
				return base[itemIndex];
			}
		}
	}
	#endregion

	public sealed class XPObjectTypesManager:MarshalByRefObject {
		private Session managedSession;
		private Hashtable loadedTypes;
		public XPObjectTypesManager(Session session) {
			managedSession = session;
		}
		/// <summary>
		/// Built once under the lock. The record for XPObjectType itself is created in memory and
		/// keyed first. Stored records whose class resolves then fill or replace entries by type
		/// key, and records with unresolved classes are left out.
		/// </summary>
		public Hashtable AllTypes {
			get {
				lock(this) {
					if(loadedTypes == null) {
						loadedTypes = new Hashtable();
						XPClassInfo typesInfo = managedSession.GetClassInfo(typeof(XPObjectType));
						XPObjectType managers = new XPObjectType(managedSession,typesInfo.AssemblyName,typesInfo.FullName);
						loadedTypes[managers.TypeClassInfo.TypeKey] = managers;
	                    ICollection tps = managedSession.GetObjects(typesInfo,null,null,null,false);
						foreach(XPObjectType tp in tps) if(tp.IsValidType) loadedTypes[tp.TypeClassInfo.TypeKey] = tp;
					}
					return loadedTypes;
				}
			}
		}
		/// <summary>
		/// Scans the cached records for a matching Oid. On a miss it loads by key and caches the
		/// record if it resolves; otherwise it throws TypeNotFoundException. The nested lock taken
		/// by AllTypes is on the same object, and Monitor locks are reentrant.
		/// </summary>
		public XPObjectType GetObjectType(int id) {
			lock(this) {
				foreach(XPObjectType type in AllTypes.Values) if(type.Oid == id) return type;
				XPObjectType objectType = (XPObjectType)managedSession.GetObjectByKey(managedSession.Dictionary.GetClassInfo(typeof(XPObjectType)),id);
				if((objectType != null) && objectType.IsValidType) {
					loadedTypes[objectType.TypeClassInfo.TypeKey] = objectType;
					return objectType;
				}
				else throw new TypeNotFoundException(id);
			}
		}
		public XPObjectType GetObjectType(XPClassInfo objectType) {
			lock(this) {
				// Reading AllTypes first guarantees that loadedTypes exists before the Add below.
				string key = objectType.TypeKey;
				XPObjectType tp = (XPObjectType)AllTypes[key];
				if (tp == null) {
					// Cache miss: the stored record is matched on both type name and assembly
					// name, and a new record is saved only when the query finds none.
					tp = (XPObjectType) managedSession.FindObject(typeof(XPObjectType), new GroupOperator(GroupOperatorType.And, new BinaryOperator("TypeName", objectType.FullName), new BinaryOperator("AssemblyName", objectType.AssemblyName)));
					if(tp==null){ 
						tp = new XPObjectType(managedSession,objectType.AssemblyName,objectType.FullName);
						tp.Save();
					}
					loadedTypes.Add(key,tp);
				}
				return tp;
			}
		}
	}

	public class HashCodeGenerator {
		private int currentValue = 0;
		/// <summary>
		/// Returns -1 on the first call, then -2, -3 and so on. The lock serializes callers. Once
		/// int.MinValue has been returned, checked arithmetic throws OverflowException.
		/// </summary>
		public int GetNext() {
            lock(this) {
                /*
                 * It's an endless caller supposition, that the HashCode must not be equal for two distinct objects!
                 * This is why we are starting it from the negative value. Ok, we are enlarging this possibility 
                 * considerably, but not eliminating at all. 
                 * Because we can obviously assume that the caller has no control over this unimportant value, we 
                 * may hope that the designers of the framework did not depend as much on some random available value. 
                 * Additionally, because all new caller supposition is eventual bug, so we do not have to care about them anyway. 
                 */
                currentValue = checked(currentValue - 1);
                return currentValue;
            }
		}
	}
}
