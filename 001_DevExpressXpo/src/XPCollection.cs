using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;
using DevExpress.Xpo.Helpers;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Metadata.Helpers;

namespace DevExpress.Xpo {
	/// <summary>
	/// The objects of a class that meet a criteria, loaded on first access and kept until Reload, in the order
	/// of Sorting. Made by GetCollection it is an association: it holds the owner's elements, Add sets and
	/// Remove clears the back reference, and a many-to-many collection writes its link rows when the owner
	/// is saved. Bindable to grids (IBindingList, ITypedList).
	/// </summary>
	public class XPCollection : IBindingList, ITypedList {
		Session session;
		XPClassInfo classInfo;
		CriteriaOperator criteria;
		SortingCollection sorting;
		ArrayList objects = new ArrayList();
		bool isLoaded;
		IXPSimpleObject owner;
		XPMemberInfo ownerMember;
		ArrayList links;
		ArrayList touched = new ArrayList();
		CollectionBindingBehavior bindingBehavior = CollectionBindingBehavior.AllowNew | CollectionBindingBehavior.AllowRemove;
		public event ListChangedEventHandler ListChanged;

		public XPCollection(Type objType) : this(objType, null) { }
		public XPCollection(Type objType, CriteriaOperator criteria, params SortProperty[] sortProperties)
			: this(Session.DefaultSession, false, Session.DefaultSession.GetClassInfo(objType), criteria, sortProperties) { }
		/// <summary>
		/// With isLoaded the collection starts empty and is never read from the database; it holds what is added.
		/// </summary>
		public XPCollection(Session session, bool isLoaded, XPClassInfo classInfo, CriteriaOperator criteria, SortProperty[] sortProperties) {
			this.session = session;
			this.isLoaded = isLoaded;
			this.classInfo = classInfo;
			this.criteria = criteria;
			sorting = new SortingCollection(sortProperties);
			sorting.Changed += new EventHandler(SortingChanged);
		}
		internal XPCollection(Session session, IXPSimpleObject owner, XPMemberInfo ownerMember)
			: this(session, session.IsNewObject(owner), ownerMember.CollectionElementType, null, null) {
			this.owner = owner;
			this.ownerMember = ownerMember;
			if(ownerMember.IsManyToMany) {
				criteria = new ContainsOperator(ownerMember.ManyToManyRelatedProperty.Name, new BinaryOperator(owner.ClassInfo.KeyProperty.Name, owner));
				links = new ArrayList();
			} else criteria = new BinaryOperator(ownerMember.GetAssociatedProperty().Name, owner);
		}
		public Session Session { get { return session; } }
		public XPClassInfo ObjectClassInfo { get { return classInfo; } }
		public CriteriaOperator Criteria { get { return criteria; } }
		public CollectionBindingBehavior BindingBehavior { get { return bindingBehavior; } set { bindingBehavior = value; } }
		public SortingCollection Sorting { get { return sorting; } }
		public bool IsLoaded { get { return isLoaded; } }

		public void Load() {
			if(!isLoaded) Load(false);
		}
		void Load(bool reload) {
			objects = new ArrayList(session.LoadObjects(classInfo, criteria, sorting, null, false, reload));
			isLoaded = true;
			Sort();
			if(links != null) links = new ArrayList(objects);
			OnListChanged(ListChangedType.Reset, -1);
		}
		/// <summary>
		/// Reads the objects again, so that objects saved or deleted since the first load show, with their
		/// stored values, and so their loaded one-to-many association collections: edits not saved are dropped.
		/// </summary>
		public void Reload() {
			if(owner != null && session.IsNewObject(owner)) return;
			isLoaded = false;
			objects.Clear();
			touched.Clear();
			Load(true);
			foreach(object obj in objects) {
				XPBaseObject parent = obj as XPBaseObject;
				if(parent != null)
					foreach(XPCollection children in parent.OwnedCollections)
						if(children.isLoaded && children.links == null) children.Reload();
			}
		}
		void SortingChanged(object sender, EventArgs e) {
			if(!isLoaded) return;
			Sort();
			OnListChanged(ListChangedType.Reset, -1);
		}
		void Sort() {
			if(sorting.Count > 0 && objects.Count > 1) objects.Sort(new XPCollectionCompare(sorting, false, objects));
		}
		void OnListChanged(ListChangedType type, int index) {
			if(ListChanged != null) ListChanged(this, new ListChangedEventArgs(type, index));
		}

		public int Count {
			get {
				Load();
				return objects.Count;
			}
		}
		public IXPSimpleObject this[int index] {
			get {
				Load();
				return (IXPSimpleObject)objects[index];
			}
		}
		public object Object(int index) {
			return this[index];
		}
		public int IndexOf(object theObject) {
			Load();
			for(int i = 0; i < objects.Count; i++)
				if(ReferenceEquals(objects[i], theObject)) return i;
			return -1;
		}
		public bool Contains(object theObject) {
			return IndexOf(theObject) >= 0;
		}
		/// <summary>
		/// Adds the object at its sorted place (once only); in an association it sets the back reference.
		/// </summary>
		public int Add(object theObject) {
			Load();
			int index = IndexOf(theObject);
			if(index >= 0) return index;
			if(owner != null && links == null) {
				ownerMember.GetAssociatedProperty().SetValue((IXPSimpleObject)theObject, owner);
				touched.Add(theObject);
			}
			index = sorting.Count > 0 ? new XPCollectionCompare(sorting, false, objects, true).GetPos(theObject) : objects.Count;
			objects.Insert(index, theObject);
			OnListChanged(ListChangedType.ItemAdded, index);
			return index;
		}
		/// <summary>
		/// Removes the object; in an association it clears the back reference when it points to the owner.
		/// </summary>
		public void Remove(object theObject) {
			int index = IndexOf(theObject);
			if(index < 0) return;
			objects.RemoveAt(index);
			if(owner != null && links == null) {
				XPMemberInfo back = ownerMember.GetAssociatedProperty();
				if(ReferenceEquals(back.GetValue((IXPSimpleObject)theObject), owner)) back.SetValue((IXPSimpleObject)theObject, null);
				touched.Add(theObject);
			}
			OnListChanged(ListChangedType.ItemDeleted, index);
		}
		/// <summary>
		/// The loaded object whose key equals key (text is converted to the key's type), or null.
		/// </summary>
		public object Lookup(object key) {
			if(key == null) return null;
			Type keyType = classInfo.KeyProperty.MemberType;
			if(!keyType.IsInstanceOfType(key))
				key = keyType == typeof(Guid) ? new Guid(key.ToString()) : Convert.ChangeType(key, keyType, CultureInfo.InvariantCulture);
			Load();
			foreach(IXPSimpleObject obj in objects)
				if(key.Equals(XPBaseObject.GetKeyValue(obj))) return obj;
			return null;
		}
		public IEnumerator GetEnumerator() {
			Load();
			return new ArrayList(objects).GetEnumerator();
		}
		/// <summary>
		/// After the owner is saved: saves the elements added or removed since (a part removed from an
		/// aggregated collection is deleted) and all aggregated elements; for a many-to-many collection inserts
		/// the link rows of added elements and deletes those of removed ones.
		/// </summary>
		internal void SaveOwned() {
			if(ownerMember == null) return;
			XPMemberInfo back = links == null ? ownerMember.GetAssociatedProperty() : null;
			foreach(IXPSimpleObject obj in touched.ToArray()) {
				if(IndexOf(obj) >= 0) session.Save(obj);
				else if(!session.IsNewObject(obj)) {
					if(ownerMember.IsAggregated && back.GetValue(obj) == null) session.Delete(obj);
					else session.Save(obj);
				}
			}
			touched.Clear();
			if(ownerMember.IsAggregated || links != null)
				foreach(IXPSimpleObject obj in new ArrayList(objects))
					if(ownerMember.IsAggregated || session.IsNewObject(obj)) session.Save(obj);
			if(links == null || !isLoaded) return;
			IntermediateClassInfo link = (IntermediateClassInfo)ownerMember.IntermediateClass;
			XPMemberInfo elementField = link.GetFieldInfo(ownerMember);
			XPMemberInfo ownerField = link.GetFieldInfo(ownerMember.ManyToManyRelatedProperty);
			foreach(IXPSimpleObject obj in objects) {
				if(links.Contains(obj)) continue;
				IXPSimpleObject row = link.CreateObject(session);
				elementField.SetValue(row, obj);
				ownerField.SetValue(row, owner);
				session.Save(row);
			}
			foreach(IXPSimpleObject obj in links) {
				if(objects.Contains(obj)) continue;
				CriteriaOperator rowCriteria = new GroupOperator(new BinaryOperator(elementField.Name, obj), new BinaryOperator(ownerField.Name, owner));
				foreach(IXPSimpleObject row in session.GetObjects(link, rowCriteria, null, null, true))
					session.Delete(row);
			}
			links = new ArrayList(objects);
		}

		#region IList
		object IList.this[int index] { get { return this[index]; } set { throw new NotSupportedException(); } }
		bool IList.IsFixedSize { get { return false; } }
		bool IList.IsReadOnly { get { return false; } }
		void IList.Clear() {
			foreach(object obj in new ArrayList(this)) Remove(obj);
		}
		void IList.Insert(int index, object value) { Add(value); }
		void IList.RemoveAt(int index) { Remove(this[index]); }
		bool ICollection.IsSynchronized { get { return false; } }
		object ICollection.SyncRoot { get { return this; } }
		void ICollection.CopyTo(Array array, int index) {
			Load();
			objects.CopyTo(array, index);
		}
		#endregion

		#region IBindingList
		bool IBindingList.AllowNew { get { return (bindingBehavior & CollectionBindingBehavior.AllowNew) != 0 && classInfo.ClassType != null && !classInfo.ClassType.IsAbstract; } }
		bool IBindingList.AllowEdit { get { return true; } }
		bool IBindingList.AllowRemove { get { return (bindingBehavior & CollectionBindingBehavior.AllowRemove) != 0; } }
		bool IBindingList.SupportsChangeNotification { get { return true; } }
		bool IBindingList.SupportsSearching { get { return false; } }
		bool IBindingList.SupportsSorting { get { return true; } }
		bool IBindingList.IsSorted { get { return sorting.Count > 0; } }
		PropertyDescriptor IBindingList.SortProperty { get { return sorting.Count > 0 ? XPBaseObject.GetDescriptors(classInfo).Find(sorting[0].PropertyName, false) : null; } }
		ListSortDirection IBindingList.SortDirection { get { return sorting.Count > 0 && sorting[0].Direction == SortingDirection.Descending ? ListSortDirection.Descending : ListSortDirection.Ascending; } }
		object IBindingList.AddNew() {
			IXPSimpleObject obj = classInfo.CreateObject(session);
			Add(obj);
			return obj;
		}
		void IBindingList.ApplySort(PropertyDescriptor property, ListSortDirection direction) {
			sorting.Clear();
			sorting.Add(new SortProperty(property.Name, direction == ListSortDirection.Descending ? SortingDirection.Descending : SortingDirection.Ascending));
		}
		void IBindingList.RemoveSort() { sorting.Clear(); }
		int IBindingList.Find(PropertyDescriptor property, object key) { throw new NotSupportedException(); }
		void IBindingList.AddIndex(PropertyDescriptor property) { }
		void IBindingList.RemoveIndex(PropertyDescriptor property) { }
		#endregion

		#region ITypedList
		PropertyDescriptorCollection ITypedList.GetItemProperties(PropertyDescriptor[] listAccessors) {
			return XPBaseObject.GetDescriptors(classInfo);
		}
		string ITypedList.GetListName(PropertyDescriptor[] listAccessors) { return classInfo.FullName; }
		#endregion
	}
}
