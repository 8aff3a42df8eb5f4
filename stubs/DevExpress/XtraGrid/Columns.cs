// Stand-in for the control suite's grid: columns, their collection and column filters.
using System;
using System.Collections;
using System.ComponentModel;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid.Columns {
	/// <summary>Only Filtered is read; designers assign other bits as opaque numbers.</summary>
	[Flags]
	public enum ColumnOptions { None = 0, Filtered = 8 }
	public enum FixedStyle { None, Left, Right }
	public enum ColumnFilterType { None, Value, Custom }

	/// <summary>A column's filter: a DataView-style string such as [Name] LIKE 'a*'.</summary>
	public class ColumnFilterInfo {
		public ColumnFilterInfo() : this(ColumnFilterType.None, null, "", "") {}
		public ColumnFilterInfo(string filterString, string displayText) : this(ColumnFilterType.Custom, null, filterString, displayText) {}
		public ColumnFilterInfo(ColumnFilterType type, object value, string filterString, string displayText) {
			Type = type;
			Value = value;
			FilterString = filterString ?? "";
			DisplayText = displayText ?? "";
		}
		public ColumnFilterType Type { get; private set; }
		public object Value { get; private set; }
		public string FilterString { get; private set; }
		public string DisplayText { get; private set; }
	}

	public class GridColumn : Component {
		internal ColumnView view;
		string caption = "", fieldName = "";
		int visibleIndex = -1, width = 75, sortIndex = -1, groupIndex = -1;
		ColumnSortOrder sortOrder = ColumnSortOrder.None;
		ColumnFilterInfo filterInfo = new ColumnFilterInfo();
		GridSummaryItem summaryItem;

		public GridColumn() {
			DisplayFormat = new FormatInfo();
			Options = (ColumnOptions)1023;
		}

		public string Name { get; set; }
		public string Caption { get { return caption == "" ? fieldName : caption; } set { caption = value ?? ""; Changed(); } }
		public string FieldName { get { return fieldName; } set { fieldName = value ?? ""; if (view != null) view.Rebuild(); } }
		public FormatInfo DisplayFormat { get; private set; }
		public RepositoryItem ColumnEdit { get; set; }
		public FixedStyle Fixed { get; set; }
		public string HeaderStyleName { get; set; }
		public string StyleName { get; set; }
		public ColumnOptions Options { get; set; }
		public bool IsOption(ColumnOptions option) { return (Options & option) == option; }
		public ColumnView View { get { return view; } }
		public int ColumnHandle { get { return view == null ? -1 : view.Columns.IndexOf(this); } }
		public Type ColumnType { get { return view == null ? typeof(object) : view.GetColumnType(this); } }
		public int Width { get { return width; } set { width = Math.Max(value, 10); Changed(); } }

		/// <summary>The position among the shown columns; -1 hides the column, n inserts it at n.</summary>
		public int VisibleIndex {
			get { return view == null ? visibleIndex : view.visibleColumns.IndexOf(this); }
			set {
				if (view == null) visibleIndex = value;
				else view.SetVisibleIndex(this, value);
			}
		}

		public ColumnSortOrder SortOrder {
			get { return sortOrder; }
			set {
				if (sortOrder == value) return;
				if (value == ColumnSortOrder.None) sortIndex = -1;
				else if (sortOrder == ColumnSortOrder.None && sortIndex < 0) sortIndex = view == null ? 0 : view.NextSortIndex();
				sortOrder = value;
				if (view != null) view.Rebuild();
			}
		}
		public int SortIndex {
			get { return sortIndex; }
			set {
				sortIndex = value;
				if (value < 0) sortOrder = ColumnSortOrder.None;
				if (view != null) view.Rebuild();
			}
		}

		/// <summary>The grouping level; -1 ungroups, n inserts the column at level n.</summary>
		public int GroupIndex {
			get { return view == null ? groupIndex : view.groupedColumns.IndexOf(this); }
			set {
				if (view == null) groupIndex = value;
				else view.SetGroupIndex(this, value);
			}
		}

		public ColumnFilterInfo FilterInfo {
			get { return filterInfo; }
			set {
				filterInfo = value ?? new ColumnFilterInfo();
				if (view != null) view.OnColumnFilterChanged();
			}
		}
		public void ClearFilter() { FilterInfo = new ColumnFilterInfo(); }

		public GridSummaryItem SummaryItem {
			get {
				if (summaryItem == null) summaryItem = new GridSummaryItem { column = this };
				return summaryItem;
			}
		}

		public void BestFit() {
			if (view != null) view.BestFit(this);
		}

		internal void Attach(ColumnView v) {
			view = v;
			if (groupIndex >= 0) v.SetGroupIndex(this, groupIndex);
			if (visibleIndex >= 0) v.SetVisibleIndex(this, visibleIndex);
		}
		internal void Detach() {
			groupIndex = GroupIndex;
			visibleIndex = VisibleIndex;
			view.visibleColumns.Remove(this);
			view.groupedColumns.Remove(this);
			view = null;
		}
		void Changed() { if (view != null) view.LayoutChanged(); }
	}

	public class GridColumnCollection : CollectionBase {
		readonly ColumnView view;
		internal GridColumnCollection(ColumnView view) { this.view = view; }

		public GridColumn this[int index] { get { return (GridColumn)List[index]; } }
		public GridColumn this[string fieldName] {
			get {
				foreach (GridColumn c in List) if (c.FieldName == fieldName) return c;
				return null;
			}
		}
		public GridColumn Add(GridColumn column) { List.Add(column); return column; }
		public void AddRange(GridColumn[] columns) { foreach (GridColumn c in columns) List.Add(c); }
		public int IndexOf(GridColumn column) { return List.IndexOf(column); }

		protected override void OnInsertComplete(int index, object value) { ((GridColumn)value).Attach(view); view.Rebuild(); }
		protected override void OnRemoveComplete(int index, object value) { ((GridColumn)value).Detach(); view.Rebuild(); }
		protected override void OnClear() { foreach (GridColumn c in List) c.Detach(); }
		protected override void OnClearComplete() { view.Rebuild(); }
	}
}
