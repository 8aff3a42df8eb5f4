using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.Exceptions;
using DevExpress.Xpo.Generators;
using DevExpress.Xpo.Helpers;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Metadata.Helpers;
using DevExpress.Xpo.Persisters.Helpers;

namespace DevExpress.Xpo {
	/// <summary>
	/// Compares objects by reference, whatever Equals and GetHashCode they define.
	/// </summary>
	internal sealed class ReferenceComparer : IEqualityComparer {
		public static readonly ReferenceComparer Instance = new ReferenceComparer();
		bool IEqualityComparer.Equals(object x, object y) { return ReferenceEquals(x, y); }
		int IEqualityComparer.GetHashCode(object obj) { return System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(obj); }
	}
	/// <summary>
	/// The objects the session has loaded or stored, with the lock version each was read or written with.
	/// An object missing here is new.
	/// </summary>
	internal sealed class LoadedObjects {
		Hashtable versions = new Hashtable(ReferenceComparer.Instance);
		public int GetVersion(IXPSimpleObject theObject) {
			object version = versions[theObject];
			return version == null ? 0 : (int)version;
		}
		public void SetVersion(IXPSimpleObject theObject, int version) { versions[theObject] = version; }
		public bool Contains(IXPSimpleObject theObject) { return versions.ContainsKey(theObject); }
		public void Remove(IXPSimpleObject theObject) { versions.Remove(theObject); }
	}
	/// <summary>
	/// The identity map: one object per class hierarchy and key.
	/// </summary>
	public sealed class ObjectCache {
		internal readonly LoadedObjects loadedObjects = new LoadedObjects();
		Hashtable classes = new Hashtable();
		public static object GetId(IXPSimpleObject theObject) {
			return theObject.ClassInfo.KeyProperty.GetValue(theObject);
		}
		Hashtable GetTable(XPClassInfo classInfo) {
			Hashtable table = (Hashtable)classes[classInfo.IdClass];
			if(table == null) classes[classInfo.IdClass] = table = new Hashtable();
			return table;
		}
		internal IXPSimpleObject Find(XPClassInfo classInfo, object key) {
			return key == null ? null : (IXPSimpleObject)GetTable(classInfo)[key];
		}
		internal void Add(IXPSimpleObject theObject) {
			try {
				GetTable(theObject.ClassInfo)[GetId(theObject)] = theObject;
			} catch(Exception e) {
				throw new ObjectCacheException(theObject, e);
			}
			if(!loadedObjects.Contains(theObject)) loadedObjects.SetVersion(theObject, 0);
		}
		internal void Remove(IXPSimpleObject theObject) {
			Hashtable table = GetTable(theObject.ClassInfo);
			object key = GetId(theObject);
			if(key != null && table[key] == theObject) table.Remove(key);
			loadedObjects.Remove(theObject);
		}
	}

	/// <summary>
	/// A unit of work on one database: connects on first use, loads objects (one instance per key), saves,
	/// deletes (soft through GCRecord where the class has it) and purges them.
	/// </summary>
	public class Session : Component {
		static Session defaultSession;
		static XPDictionary defaultDictionary = new ReflectionDictionary();
		string connectionString = string.Empty;
		AutoCreateOption autoCreateOption = AutoCreateOption.SchemaOnly;
		ConnectionProviderSqlDefault provider;
		XPDictionary dictionary;
		ObjectCache cache = new ObjectCache();
		XPObjectTypesManager typesManager;
		ArrayList saving = new ArrayList();
		ArrayList fixups;
		ArrayList owners;
		Hashtable purged = new Hashtable(ReferenceComparer.Instance);

		public Session() : this(defaultDictionary) { }
		public Session(XPDictionary dictionary) {
			this.dictionary = dictionary;
			typesManager = new XPObjectTypesManager(this);
		}
		public static Session DefaultSession {
			get {
				if(defaultSession == null) defaultSession = new Session();
				return defaultSession;
			}
			set { defaultSession = value; }
		}
		public string ConnectionString {
			get { return connectionString; }
			set {
				if(IsConnected) throw new CannotChangePropertyWhenSessionIsConnectedException("ConnectionString");
				connectionString = value;
			}
		}
		public AutoCreateOption AutoCreateOption {
			get { return autoCreateOption; }
			set {
				if(IsConnected) throw new CannotChangePropertyWhenSessionIsConnectedException("AutoCreateOption");
				autoCreateOption = value;
			}
		}
		public bool IsConnected { get { return provider != null; } }
		public void Connect() {
			if(provider == null) provider = ConnectionProviderSqlDefault.CreateProvider(connectionString, Dictionary, autoCreateOption);
		}
		internal ConnectionProviderSqlDefault Provider {
			get {
				Connect();
				return provider;
			}
		}
		public XPDictionary Dictionary { get { return dictionary; } }
		public ObjectCache Cache { get { return cache; } }
		public XPObjectTypesManager TypesManager { get { return typesManager; } }
		public XPClassInfo GetClassInfo(Type classType) { return Dictionary.GetClassInfo(classType); }
		public XPClassInfo GetClassInfo(object theObject) {
			IXPSimpleObject obj = theObject as IXPSimpleObject;
			return obj != null ? obj.ClassInfo : GetClassInfo(theObject.GetType());
		}
		public XPObjectType GetObjectType(XPClassInfo classInfo) { return TypesManager.GetObjectType(classInfo); }
		/// <summary>
		/// True until the object is first saved (or when it was never loaded), whatever its key holds.
		/// </summary>
		public bool IsNewObject(object theObject) {
			return !cache.loadedObjects.Contains((IXPSimpleObject)theObject);
		}

		/// <summary>
		/// Runs a database action; when the schema lacks a table or column the classes need, and the
		/// AutoCreateOption allows it, updates the schema and runs the action again.
		/// </summary>
		T Run<T>(XPClassInfo classInfo, Func<T> action) {
			for(int attempt = 0; ; attempt++) {
				try {
					return action();
				} catch(SchemaCorrectionNeededException) {
					if(attempt >= 2 || autoCreateOption == AutoCreateOption.None) throw;
					Provider.UpdateSchema(classInfo);
				}
			}
		}

		#region loading
		public ICollection GetObjects(XPClassInfo classInfo, CriteriaOperator criteria, SortingCollection sorting, IQueryModificator[] modificators, bool selectDeleted) {
			return LoadObjects(classInfo, criteria, sorting, modificators, selectDeleted, false);
		}
		public object GetObjectByKey(XPClassInfo classInfo, object key) {
			key = NormalizeKey(classInfo, key);
			IXPSimpleObject obj = cache.Find(classInfo, key);
			if(obj != null) return obj;
			ArrayList list = LoadObjects(classInfo, new BinaryOperator(classInfo.KeyProperty.Name, key), null, null, true, false);
			return list.Count > 0 ? list[0] : null;
		}
		public object GetObjectByKey(Type classType, object key) {
			return GetObjectByKey(GetClassInfo(classType), key);
		}
		public object FindObject(Type classType, CriteriaOperator criteria) {
			ArrayList list = LoadObjects(GetClassInfo(classType), criteria, null, new IQueryModificator[] { new TopRecordsModificator(1) }, false, false);
			return list.Count > 0 ? list[0] : null;
		}
		static object NormalizeKey(XPClassInfo classInfo, object key) {
			if(key == null) return null;
			Type keyType = classInfo.KeyProperty.MemberType;
			if(keyType.IsInstanceOfType(key)) return key;
			if(keyType == typeof(Guid)) return key is byte[] ? new Guid((byte[])key) : new Guid(key.ToString());
			return Convert.ChangeType(key, keyType, CultureInfo.InvariantCulture);
		}
		/// <summary>
		/// Sorting that the select can do (persistent paths only); null when any path is not persistent.
		/// </summary>
		static SortingCollection SqlSorting(XPClassInfo classInfo, SortingCollection sorting) {
			if(sorting == null || sorting.Count == 0) return null;
			try {
				foreach(SortProperty sp in sorting) new MemberInfoCollection(classInfo, sp.PropertyName);
				return sorting;
			} catch(InvalidPropertyPathException) {
				return null;
			}
		}
		internal ArrayList LoadObjects(XPClassInfo classInfo, CriteriaOperator criteria, SortingCollection sorting, IQueryModificator[] modificators, bool selectDeleted, bool reload) {
			XPMemberInfo deletedMark = classInfo.DeletedMarkMember;
			if(!selectDeleted && deletedMark != null)
				criteria = criteria == null ? (CriteriaOperator)new NullOperator(deletedMark.Name) : new GroupOperator(GroupOperatorType.And, criteria, new NullOperator(deletedMark.Name));
			MemberPathCollection properties = new MemberPathCollection();
			ArrayList members = new ArrayList();
			foreach(XPMemberInfo mi in classInfo.PersistentProperties) {
				properties.Add(new MemberInfoCollection(mi));
				members.Add(mi);
			}
			Query query = SelectSqlGenerator.GenerateSelect(classInfo, criteria, properties, SqlSorting(classInfo, sorting), modificators);
			ArrayList rows = Run(classInfo, () => Provider.GetData(query));
			return Materialize(classInfo, members, rows, reload);
		}
		/// <summary>
		/// Turns rows into objects: cached objects are reused (refilled only on reload), a row whose ObjectType
		/// names a subclass is loaded as that subclass, references are resolved per member in one query.
		/// </summary>
		ArrayList Materialize(XPClassInfo classInfo, ArrayList members, ArrayList rows, bool reload) {
			ArrayList result = new ArrayList();
			ArrayList filled = new ArrayList();
			ArrayList filledRows = new ArrayList();
			int keyIndex = members.IndexOf(classInfo.KeyProperty);
			int typeIndex = members.IndexOf(classInfo.GetMember(XPObjectType.ObjectTypePropertyName));
			foreach(object[] row in rows) {
				object key = NormalizeKey(classInfo, row[keyIndex]);
				IXPSimpleObject obj = cache.Find(classInfo, key);
				if(obj != null && !reload) {
					result.Add(obj);
					continue;
				}
				if(obj == null && typeIndex >= 0 && row[typeIndex] != null) {
					XPObjectType type = TypesManager.GetObjectType(Convert.ToInt32(row[typeIndex], CultureInfo.InvariantCulture));
					if(type.TypeClassInfo != classInfo && type.TypeClassInfo.IsAssignableTo(classInfo)) {
						result.Add(GetObjectByKey(type.TypeClassInfo, key));
						continue;
					}
				}
				if(obj == null) obj = classInfo.CreateObject(this);
				IXPComplexObject complex = obj as IXPComplexObject;
				if(complex != null) complex.BeginLoad();
				for(int i = 0; i < members.Count; i++) {
					XPMemberInfo mi = (XPMemberInfo)members[i];
					if(mi.IsReadOnly || mi.ReferenceType != null) continue;
					try {
						mi.SetValue(obj, ConvertFromDB(mi, row[i]));
					} catch(Exception e) {
						throw new LoadedPropertyAssignmentException(mi, e);
					}
				}
				cache.Add(obj);
				purged.Remove(obj);
				result.Add(obj);
				filled.Add(obj);
				filledRows.Add(row);
			}
			for(int i = 0; i < members.Count; i++) {
				XPMemberInfo mi = (XPMemberInfo)members[i];
				if(mi.IsReadOnly || mi.ReferenceType == null || mi is ObjectTypeField || filled.Count == 0) continue;
				XPClassInfo refClass = mi.ReferenceType;
				ArrayList missing = new ArrayList();
				foreach(object[] row in filledRows) {
					object key = NormalizeKey(refClass, row[i]);
					if(key != null && cache.Find(refClass, key) == null && !missing.Contains(key)) missing.Add(key);
				}
				for(int start = 0; start < missing.Count; start += 500)
					LoadObjects(refClass, new InOperator(refClass.KeyProperty.Name, missing.GetRange(start, Math.Min(500, missing.Count - start))), null, null, true, false);
				for(int j = 0; j < filled.Count; j++) {
					IXPSimpleObject obj = (IXPSimpleObject)filled[j];
					try {
						mi.SetValue(obj, cache.Find(refClass, NormalizeKey(refClass, ((object[])filledRows[j])[i])));
					} catch(Exception e) {
						throw new UnableToFillRefTypeException(obj.ClassInfo.FullName, mi.Name, e);
					}
				}
			}
			foreach(IXPSimpleObject obj in filled) {
				IXPComplexObject complex = obj as IXPComplexObject;
				if(complex != null) {
					complex.EndLoad();
					complex.AfterLoad();
				}
			}
			return result;
		}
		/// <summary>
		/// A column value as the member's type: NULL as the type's default, numbers as enums, float as Single...
		/// </summary>
		static object ConvertFromDB(XPMemberInfo mi, object value) {
			ValueConverterAttribute converter = (ValueConverterAttribute)mi.GetAttributeInfo(typeof(ValueConverterAttribute));
			if(converter != null) value = converter.Converter.ConvertFromStorageType(value);
			Type type = mi.MemberType;
			if(value == null) return type.IsValueType ? Activator.CreateInstance(type) : null;
			Type target = Nullable.GetUnderlyingType(type) ?? type;
			if(target.IsInstanceOfType(value)) return value;
			if(target.IsEnum) return Enum.ToObject(target, value);
			if(target == typeof(Guid)) return value is byte[] ? new Guid((byte[])value) : new Guid(value.ToString());
			if(target == typeof(TimeSpan)) return TimeSpan.FromSeconds(Convert.ToDouble(value, CultureInfo.InvariantCulture));
			return Convert.ChangeType(value, target, CultureInfo.InvariantCulture);
		}
		public object LoadDelayedProperty(IXPSimpleObject theObject, XPMemberInfo property) {
			XPClassInfo ci = theObject.ClassInfo;
			Query query = SelectSqlGenerator.GenerateSelect(ci, new BinaryOperator(ci.KeyProperty.Name, theObject), new MemberPathCollection(property));
			ArrayList rows = Run(ci, () => Provider.GetData(query));
			return rows.Count == 0 ? null : ((object[])rows[0])[0];
		}
		public void Reload(object theObject) {
			IXPSimpleObject obj = (IXPSimpleObject)theObject;
			if(purged.ContainsKey(obj)) throw new CannotReloadPurgedObjectException();
			if(IsNewObject(obj)) return;
			XPClassInfo ci = obj.ClassInfo;
			LoadObjects(ci, new BinaryOperator(ci.KeyProperty.Name, obj), null, null, true, true);
		}
		#endregion

		#region saving
		/// <summary>
		/// Saves the object at once: new referenced objects first, then an insert (new) or an update checked
		/// against the lock version, then the owned collections (aggregated elements, many-to-many links) of
		/// every object saved, in the order they were saved, so an element saved before its new owner keeps its
		/// place in the owner's collection. References within a cycle are written as NULL first and set by a
		/// second update.
		/// </summary>
		public void Save(object theObject) {
			bool outer = saving.Count == 0;
			if(outer) {
				fixups = new ArrayList();
				owners = new ArrayList();
			}
			try {
				SaveObject((IXPSimpleObject)theObject);
				if(outer) {
					for(int i = 0; i < owners.Count; i++)
						foreach(XPCollection collection in ((XPBaseObject)owners[i]).OwnedCollections) collection.SaveOwned();
					foreach(IXPSimpleObject obj in fixups) UpdateObject(obj);
				}
			} finally {
				if(outer) {
					saving.Clear();
					fixups = null;
					owners = null;
				}
			}
		}
		bool IsSaving(object obj) {
			foreach(object o in saving) if(ReferenceEquals(o, obj)) return true;
			return false;
		}
		void SaveObject(IXPSimpleObject obj) {
			if(IsSaving(obj)) return;
			if(obj.Session != this) throw new SessionMixingException(this, obj);
			saving.Add(obj);
			XPClassInfo ci = obj.ClassInfo;
			IXPComplexObject complex = obj as IXPComplexObject;
			if(complex != null) complex.BeforeSave();
			bool isNew = IsNewObject(obj);
			if(isNew) GenerateKey(obj);
			if(ci.GetMember(XPObjectType.ObjectTypePropertyName) is ObjectTypeField) GetObjectType(ci);
			bool fixup = false;
			foreach(XPMemberInfo mi in ci.ObjectProperties) {
				if(mi is ObjectTypeField) continue;
				IXPSimpleObject target = mi.GetValue(obj) as IXPSimpleObject;
				if(target == null || !IsNewObject(target)) continue;
				if(IsSaving(target)) fixup = true;
				else SaveObject(target);
			}
			if(isNew) InsertObject(obj);
			else UpdateObject(obj);
			if(fixup) fixups.Add(obj);
			if(obj is XPBaseObject) owners.Add(obj);
		}
		/// <summary>
		/// An empty Guid key gets a new Guid; an int key is left to the database's identity.
		/// </summary>
		void GenerateKey(IXPSimpleObject obj) {
			XPMemberInfo key = obj.ClassInfo.KeyProperty;
			KeyAttribute attr = (KeyAttribute)key.GetAttributeInfo(typeof(KeyAttribute));
			if(attr == null || !attr.AutoGenerate) return;
			if(key.MemberType == typeof(Guid)) {
				if((Guid)key.GetValue(obj) == Guid.Empty) key.SetValue(obj, Guid.NewGuid());
			} else if(key.MemberType != typeof(int))
				throw new KeysAutogenerationNonSupportedTypeException(key.MemberType.FullName);
		}
		static bool IsIdentity(XPClassInfo ci) {
			XPMemberInfo key = ci.IdClass.KeyProperty;
			KeyAttribute attr = (KeyAttribute)key.GetAttributeInfo(typeof(KeyAttribute));
			return key.MemberType == typeof(int) && attr != null && attr.AutoGenerate;
		}
		static MemberInfoCollection PersistentMembers(XPClassInfo ci, bool withKey) {
			MemberInfoCollection list = new MemberInfoCollection();
			foreach(XPMemberInfo mi in ci.PersistentProperties)
				if(withKey || !mi.IsKey) list.Add(mi);
			return list;
		}
		void InsertObject(IXPSimpleObject obj) {
			XPClassInfo ci = obj.ClassInfo;
			bool identity = IsIdentity(ci);
			try {
				Run(ci, () => {
					QueryCollection queries = InsertSqlGenerator.GenerateInsert(obj, PersistentMembers(ci, true));
					int start = 0;
					if(identity) {
						QueryCollection first = InsertSqlGenerator.GenerateInsert(obj, PersistentMembers(ci, false));
						ci.KeyProperty.SetValue(obj, Provider.InsertIdentity(first[0]));
						start = 1;
					}
					for(int i = start; i < queries.Count; i++) Provider.Execute(queries[i]);
					return 0;
				});
			} catch(SqlExecutionErrorException) {
				if(!TakeOverDeletedRow(obj)) throw;
				return;
			}
			cache.Add(obj);
			purged.Remove(obj);
		}
		/// <summary>
		/// A new object whose key is that of a row marked deleted (one purging had to keep, as others still
		/// refer to it) takes that row over: the row is updated with the object and its deletion mark cleared.
		/// </summary>
		bool TakeOverDeletedRow(IXPSimpleObject obj) {
			XPClassInfo ci = obj.ClassInfo;
			XPMemberInfo mark = ci.DeletedMarkMember;
			if(mark == null) return false;
			XPMemberInfo version = ci.LockMember != null ? ci.LockMember : ci.KeyProperty;
			CriteriaOperator criteria = new GroupOperator(new BinaryOperator(ci.KeyProperty.Name, obj), new NotOperator(new NullOperator(mark.Name)));
			ArrayList rows = Provider.GetData(SelectSqlGenerator.GenerateSelect(ci, criteria, new MemberPathCollection(version)));
			if(rows.Count == 0) return false;
			cache.Add(obj);
			purged.Remove(obj);
			if(ci.LockMember != null) cache.loadedObjects.SetVersion(obj, OptimisticLockField.ConvertDbVersionToInt(((object[])rows[0])[0]));
			UpdateObject(obj);
			return true;
		}
		void UpdateObject(IXPSimpleObject obj) {
			XPClassInfo ci = obj.ClassInfo;
			XPMemberInfo lockMember = ci.LockMember;
			CriteriaOperator lockCriteria = null;
			int version = cache.loadedObjects.GetVersion(obj);
			if(lockMember != null) {
				lockCriteria = new BinaryOperator(lockMember.Name, version);
				if(version == 0) lockCriteria = new GroupOperator(GroupOperatorType.Or, lockCriteria, new NullOperator(lockMember.Name));
				cache.loadedObjects.SetVersion(obj, version + 1);
			}
			QueryCollection queries = UpdateSqlGenerator.GenerateUpdate(obj, PersistentMembers(ci, true), lockCriteria);
			int affected = Run(ci, () => {
				int first = -1;
				foreach(Query q in queries) {
					int n = Provider.Execute(q);
					if(first < 0) first = n;
				}
				return first;
			});
			if(lockMember != null && affected == 0) {
				cache.loadedObjects.SetVersion(obj, version);
				throw new LockingException(LockingOption.Optimistic, queries[0].Sql);
			}
		}
		#endregion

		#region deleting
		/// <summary>
		/// Deletes aggregated parts with the object; an object with a GCRecord is marked deleted (an
		/// XPDeletedObject) and saved, any other is deleted from the database.
		/// </summary>
		public void Delete(object theObject) {
			IXPSimpleObject obj = (IXPSimpleObject)theObject;
			XPClassInfo ci = obj.ClassInfo;
			foreach(XPMemberInfo mi in ci.Members) {
				if(!mi.IsAggregated) continue;
				if(mi.IsCollection) {
					XPCollection parts = (XPCollection)mi.GetValue(obj);
					if(parts != null)
						foreach(object part in new ArrayList(parts)) Delete(part);
				} else if(mi.ReferenceType != null && mi.GetValue(obj) != null) Delete(mi.GetValue(obj));
			}
			XPMemberInfo deletedMark = ci.DeletedMarkMember;
			if(deletedMark != null) {
				if(deletedMark.GetValue(obj) == null) deletedMark.SetValue(obj, new XPDeletedObject(this, GetObjectType(ci)));
				if(!IsNewObject(obj)) Save(obj);
			} else {
				if(!IsNewObject(obj))
					Run(ci, () => {
						foreach(Query q in DeleteSqlGenerator.GenerateDelete(obj)) Provider.Execute(q);
						return 0;
					});
				cache.Remove(obj);
			}
		}
		/// <summary>
		/// Removes from the database every object marked deleted that no live object refers to (by reference
		/// or many-to-many link), together with its deletion record and its links; a purged object counts as
		/// new again. What the database will not remove, as a row that stays still refers to it (a deleted
		/// object kept for its live referrers needs its parent and its deletion record), stays in place.
		/// </summary>
		public void PurgeDeletedObjects() {
			XPClassInfo deletedInfo = GetClassInfo(typeof(XPDeletedObject));
			ArrayList pending = new ArrayList();
			ArrayList records = new ArrayList();
			foreach(XPDeletedObject record in LoadObjects(deletedInfo, null, null, null, true, false)) {
				XPClassInfo target = record.TargetType != null && record.TargetType.IsValidType ? record.TargetType.TypeClassInfo : null;
				record.CanBePurged = true;
				if(target != null && target.DeletedMarkMember != null) {
					foreach(IXPSimpleObject obj in LoadObjects(target, new BinaryOperator(target.DeletedMarkMember.Name, record), null, null, true, false)) {
						ArrayList links = new ArrayList();
						if(new PurgeValidator(obj).ReferringObjects.Count > 0 || LinkedToLiveObjects(obj, links)) record.CanBePurged = false;
						else {
							pending.AddRange(links);
							pending.Add(obj);
						}
					}
				}
				if(record.CanBePurged) records.Add(record);
			}
			pending.AddRange(records);
			while(pending.Count > 0) {
				ArrayList failed = new ArrayList();
				foreach(IXPSimpleObject obj in pending) {
					try {
						Run(obj.ClassInfo, () => {
							foreach(Query q in DeleteSqlGenerator.GenerateDelete(obj)) Provider.Execute(q);
							return 0;
						});
						cache.Remove(obj);
						purged[obj] = null;
					} catch(SqlExecutionErrorException) {
						failed.Add(obj);
					}
				}
				if(failed.Count == pending.Count) break;
				pending = failed;
			}
		}
		/// <summary>
		/// Collects the object's many-to-many link rows; true when one of them leads to an object not marked deleted.
		/// </summary>
		bool LinkedToLiveObjects(IXPSimpleObject obj, ArrayList links) {
			foreach(XPMemberInfo mi in obj.ClassInfo.CollectionProperties) {
				if(!mi.HasAttribute(typeof(AssociationAttribute)) || !mi.IsManyToMany) continue;
				IntermediateClassInfo link = (IntermediateClassInfo)mi.IntermediateClass;
				XPMemberInfo partnerField = link.GetFieldInfo(mi);
				foreach(IXPSimpleObject row in LoadObjects(link, new BinaryOperator(link.GetFieldInfo(mi.ManyToManyRelatedProperty).Name, obj), null, null, true, false)) {
					IXPSimpleObject partner = (IXPSimpleObject)partnerField.GetValue(row);
					XPMemberInfo mark = partner == null ? null : partner.ClassInfo.DeletedMarkMember;
					if(partner != null && (mark == null || mark.GetValue(partner) == null)) return true;
					links.Add(row);
				}
			}
			return false;
		}
		#endregion

		protected override void Dispose(bool disposing) {
			if(disposing && provider != null) provider.Connection.Close();
			base.Dispose(disposing);
		}
	}
}
