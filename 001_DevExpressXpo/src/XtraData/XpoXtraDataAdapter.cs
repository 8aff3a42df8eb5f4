/*
 * Shows an XPCollection to data binding as a filtered, sorted list that is cached and built only
 * when read. View enumerates the collection, keeps the objects that pass the parsed RowFilter,
 * then sorts them by the adapter's own SortingCollection, leaving the collection's Sorting
 * untouched. Every collection ListChanged, filter change or sort change goes through Refresh,
 * which drops the cached list and raises Reset, so the next read rebuilds it. Add, Remove and
 * AddNew go to the collection itself, and its own ListChanged then refreshes this view.
 */
using System;
using System.Collections;
using System.ComponentModel;
using DevExpress.Data.Filtering;
using DevExpress.Xpo.Helpers;

namespace DevExpress.Xpo.XtraData {
	/// <summary>
	/// A filtered, sortable live view of an XPCollection for grids: it shows the collection's objects that
	/// meet RowFilter (a DataView-style string, also settable through IBindingListView.Filter), and follows
	/// the collection's adds and removes.
	/// </summary>
	public class XpoXtraDataAdapter : IBindingListView, ITypedList {
		XPCollection collection;
		string rowFilter = string.Empty;
		/// <summary>
		/// Parsed form of rowFilter; while it is null, View keeps every object of the collection.
		/// </summary>
		CriteriaOperator filter;
		SortingCollection sorting = new SortingCollection();
		/// <summary>
		/// Cached result of View; null means it must be rebuilt on next access.
		/// </summary>
		ArrayList view;
		public event ListChangedEventHandler ListChanged;

		public XpoXtraDataAdapter(XPCollection collection) {
			this.collection = collection;
			collection.ListChanged += new ListChangedEventHandler(CollectionChanged);
		}
		public XPCollection Collection { get { return collection; } }
		public string RowFilter {
			get { return rowFilter; }
			set {
				// Parsing happens before rowFilter is stored, so if Parse throws, the previous
				// text and filter both stay in force.
				filter = RowFilterParser.Parse(value);
				// Null is stored as empty text, so the getter never returns null; RemoveFilter
				// relies on this by passing null.
				rowFilter = value == null ? string.Empty : value;
				Refresh();
			}
		}
		void CollectionChanged(object sender, ListChangedEventArgs e) {
			Refresh();
		}
		void Refresh() {
			// Only discards the cache; filtering and sorting run lazily on the next View access,
			// not here.
			view = null;
			if(ListChanged != null) ListChanged(this, new ListChangedEventArgs(ListChangedType.Reset, -1));
		}
		ArrayList View {
			get {
				if(view == null) {
					ArrayList list = new ArrayList();
					// One validator serves the whole rebuild rather than one per object.
					ObjectValidator validator = filter == null ? null : new ObjectValidator(filter, false);
					foreach(IXPSimpleObject obj in collection)
						if(validator == null || validator.Fit(obj)) list.Add(obj);
					// Lists of zero or one object are left as they are, since sorting cannot
					// change them.
					if(sorting.Count > 0 && list.Count > 1) list.Sort(new XPCollectionCompare(sorting, false, list));
					view = list;
				}
				return view;
			}
		}
		public int Count { get { return View.Count; } }
		public object this[int index] { get { return View[index]; } set { throw new NotSupportedException(); } }
		public IEnumerator GetEnumerator() { return View.GetEnumerator(); }
		public int IndexOf(object value) { return View.IndexOf(value); }
		public bool Contains(object value) { return View.Contains(value); }
		/// <summary>
		/// collection.Add raises ListChanged, which clears the cache, so IndexOf rebuilds the view;
		/// an added object that fails the filter yields -1.
		/// </summary>
		public int Add(object value) {
			collection.Add(value);
			return IndexOf(value);
		}
		/// <summary>
		/// An object not in the collection is ignored, since XPCollection.Remove returns when
		/// IndexOf is negative.
		/// </summary>
		public void Remove(object value) { collection.Remove(value); }

		#region IBindingListView
		string IBindingListView.Filter { get { return RowFilter; } set { RowFilter = value; } }
		void IBindingListView.RemoveFilter() { RowFilter = null; }
		bool IBindingListView.SupportsFiltering { get { return true; } }
		bool IBindingListView.SupportsAdvancedSorting { get { return true; } }
		ListSortDescriptionCollection IBindingListView.SortDescriptions {
			get {
				ArrayList list = new ArrayList();
				PropertyDescriptorCollection properties = ((ITypedList)this).GetItemProperties(null);
				foreach(SortProperty sp in sorting)
					list.Add(new ListSortDescription(properties.Find(sp.PropertyName, false), sp.Direction == SortingDirection.Descending ? ListSortDirection.Descending : ListSortDirection.Ascending));
				return new ListSortDescriptionCollection((ListSortDescription[])list.ToArray(typeof(ListSortDescription)));
			}
		}
		void IBindingListView.ApplySort(ListSortDescriptionCollection sorts) {
			sorting.Clear();
			foreach(ListSortDescription sort in sorts)
				sorting.Add(new SortProperty(sort.PropertyDescriptor.Name, sort.SortDirection == ListSortDirection.Descending ? SortingDirection.Descending : SortingDirection.Ascending));
			Refresh();
		}
		void IBindingList.ApplySort(PropertyDescriptor property, ListSortDirection direction) {
			sorting.Clear();
			sorting.Add(new SortProperty(property.Name, direction == ListSortDirection.Descending ? SortingDirection.Descending : SortingDirection.Ascending));
			Refresh();
		}
		void IBindingList.RemoveSort() {
			sorting.Clear();
			Refresh();
		}
		bool IBindingList.IsSorted { get { return sorting.Count > 0; } }
		PropertyDescriptor IBindingList.SortProperty { get { return sorting.Count > 0 ? ((ITypedList)this).GetItemProperties(null).Find(sorting[0].PropertyName, false) : null; } }
		ListSortDirection IBindingList.SortDirection { get { return sorting.Count > 0 && sorting[0].Direction == SortingDirection.Descending ? ListSortDirection.Descending : ListSortDirection.Ascending; } }
		/// <summary>
		/// Adding and removing follow the collection's BindingBehavior flags, since both are
		/// carried out by the collection.
		/// </summary>
		bool IBindingList.AllowNew { get { return ((IBindingList)collection).AllowNew; } }
		bool IBindingList.AllowEdit { get { return true; } }
		bool IBindingList.AllowRemove { get { return ((IBindingList)collection).AllowRemove; } }
		bool IBindingList.SupportsChangeNotification { get { return true; } }
		bool IBindingList.SupportsSearching { get { return false; } }
		bool IBindingList.SupportsSorting { get { return true; } }
		/// <summary>
		/// The new object is added to the collection; it shows in this view only if it passes the
		/// filter.
		/// </summary>
		object IBindingList.AddNew() { return ((IBindingList)collection).AddNew(); }
		int IBindingList.Find(PropertyDescriptor property, object key) { throw new NotSupportedException(); }
		void IBindingList.AddIndex(PropertyDescriptor property) { }
		void IBindingList.RemoveIndex(PropertyDescriptor property) { }
		bool IList.IsFixedSize { get { return false; } }
		bool IList.IsReadOnly { get { return false; } }
		void IList.Clear() { throw new NotSupportedException(); }
		void IList.Insert(int index, object value) { Add(value); }
		/// <summary>
		/// The index refers to the filtered, sorted view, not to the collection's own order.
		/// </summary>
		void IList.RemoveAt(int index) { Remove(View[index]); }
		bool ICollection.IsSynchronized { get { return false; } }
		object ICollection.SyncRoot { get { return this; } }
		void ICollection.CopyTo(Array array, int index) { View.CopyTo(array, index); }
		#endregion

		PropertyDescriptorCollection ITypedList.GetItemProperties(PropertyDescriptor[] listAccessors) {
			// Columns come from the collection's class metadata, so both lists expose the same
			// properties.
			return ((ITypedList)collection).GetItemProperties(listAccessors);
		}
		string ITypedList.GetListName(PropertyDescriptor[] listAccessors) { return ((ITypedList)collection).GetListName(listAccessors); }
	}
}
