using System;
using System.Collections;
using DevExpress.Xpo.Metadata;

namespace DevExpress.Xpo {
	/// <summary>
	/// What the session may create when the database or its tables are missing.
	/// </summary>
	public enum AutoCreateOption { None, SchemaOnly, DatabaseAndSchema }
	public enum MapInheritanceType { OwnTable, ParentTable }
	public enum LockingOption { None, Optimistic }
	public enum SortingDirection { Ascending, Descending }
	public enum ObjectChangeReason { PropertyChanged, Reset }
	public delegate void ObjectChangeEventHandler(object sender, ObjectChangeEventArgs e);
	[Flags]
	public enum CollectionBindingBehavior { AllowNone = 0, AllowNew = 1, AllowRemove = 2 }
	public enum IXPChangeableObjectChangesArea { Object, ObjectWithAggregates }

	/// <summary>
	/// A persistent object: the session it lives in and its class metadata.
	/// </summary>
	public interface IXPSimpleObject {
		Session Session { get; }
		XPClassInfo ClassInfo { get; }
	}
	/// <summary>
	/// Objects that want to hear when the session loads or saves them.
	/// </summary>
	public interface IXPComplexObject : IXPSimpleObject {
		void BeginLoad();
		void EndLoad();
		void AfterLoad();
		void BeforeSave();
	}
	public interface IXPChangeableObject {
		bool IsChanged(IXPChangeableObjectChangesArea area);
	}
	public interface IXPDataObject : IXPComplexObject {
	}
	/// <summary>
	/// Marks the mapper's own bookkeeping classes (object types, deletion records).
	/// </summary>
	public interface IIsServiceClass {
	}

	[Serializable]
	public class SortProperty {
		string propertyName;
		SortingDirection direction;
		public SortProperty(string propertyName, SortingDirection direction) {
			this.propertyName = propertyName;
			this.direction = direction;
		}
		public string PropertyName { get { return propertyName; } }
		public SortingDirection Direction { get { return direction; } }
	}
	/// <summary>
	/// The sort columns of a collection; every change is reported through Changed so the owner can re-sort.
	/// </summary>
	[Serializable]
	public class SortingCollection : CollectionBase {
		public event EventHandler Changed;
		public SortingCollection(params SortProperty[] sortProperties) {
			if(sortProperties != null)
				foreach(SortProperty sp in sortProperties)
					if(sp != null) InnerList.Add(sp);
		}
		public SortProperty this[int index] { get { return (SortProperty)InnerList[index]; } }
		public void Add(SortProperty sortProperty) {
			List.Add(sortProperty);
		}
		public void AddRange(SortProperty[] sortProperties) {
			InnerList.AddRange(sortProperties);
			OnChanged();
		}
		protected override void OnClearComplete() { OnChanged(); }
		protected override void OnInsertComplete(int index, object value) { OnChanged(); }
		protected override void OnRemoveComplete(int index, object value) { OnChanged(); }
		void OnChanged() {
			if(Changed != null) Changed(this, EventArgs.Empty);
		}
	}
}
