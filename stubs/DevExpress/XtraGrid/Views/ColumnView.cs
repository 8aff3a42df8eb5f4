// Stand-in for the control suite's grid: the base views, which read the data source, sort, filter and group its rows.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Base {
	public enum ShowButtonModeEnum { Default, ShowAlways, ShowForFocusedRow, ShowOnlyInEditor }

	public class FocusedRowChangedEventArgs : EventArgs {
		public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) {
			PrevFocusedRowHandle = prevFocusedRowHandle;
			FocusedRowHandle = focusedRowHandle;
		}
		public int PrevFocusedRowHandle { get; private set; }
		public int FocusedRowHandle { get; private set; }
	}
	public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

	public abstract class BaseView : Component, ISupportInitialize {
		internal GridControl grid;
		public string Name { get; set; }
		public GridControl GridControl { get { return grid; } }
		public Rectangle ViewRect { get { return grid == null ? Rectangle.Empty : grid.ClientRectangle; } }

		/// <summary>Redraws the view with the rows' current values.</summary>
		public virtual void LayoutChanged() { if (grid != null) grid.Invalidate(); }
		/// <summary>
		/// BeginInit does nothing in this stub, so EndInit's redraw is the only effect of the pair;
		/// in DevExpress, BeginInit holds back the view's updates until EndInit.
		/// </summary>
		public void BeginInit() {}
		public void EndInit() { LayoutChanged(); }

		internal virtual void SetGrid(GridControl g) { grid = g; SetDataSource(g.DataSource); }
		internal abstract void SetDataSource(object source);
		internal abstract void Rebuild();
		internal abstract void Draw(Graphics g);
		internal virtual void MouseDown(MouseEventArgs e) {}
		internal virtual void MouseMove(MouseEventArgs e) {}
		internal virtual void MouseUp(MouseEventArgs e) {}
		internal virtual void KeyDown(KeyEventArgs e) {}
		internal virtual void CancelEditorTimer() {}
	}

	/// <summary>A shown line: a data row (Handle = index in the source list), a group row or a group footer.</summary>
	internal class RowInfo {
		public int Kind, Handle, Level;
		public GridColumn Column;
		public object Value;
		public List<int> Rows;
		public string Key;
		public const int Data = 0, Group = 1, GroupFooter = 2;
	}

	/// <summary>
	/// Row handles are indexes into the bound list. Column filters go to the source through
	/// IBindingListView.Filter, or are applied here when the source cannot filter.
	/// </summary>
	public abstract class ColumnView : BaseView {
		public const int InvalidRowHandle = int.MinValue;
		internal readonly List<GridColumn> visibleColumns = new List<GridColumn>();
		internal readonly List<GridColumn> groupedColumns = new List<GridColumn>();
		internal IList list;
		PropertyDescriptorCollection props;
		/// <summary>
		/// Row handles here are indexes into the bound list, kept in sorted order. In DevExpress, a
		/// data row's handle is its position among the shown rows, and GetDataSourceRowIndex maps
		/// that handle to the list index.
		/// </summary>
		internal List<int> rows = new List<int>();
		internal List<RowInfo> display = new List<RowInfo>();
		readonly Dictionary<string, bool> expanded = new Dictionary<string, bool>();
		bool expandDefault, rebuilding;
		/// <summary>
		/// Here -1 means no row has focus. In DevExpress, -1 is a group row's handle, and an empty
		/// view reports GridControl.InvalidRowHandle instead.
		/// </summary>
		int focusedRowHandle = -1;

		protected ColumnView() { Columns = new GridColumnCollection(this); }

		public GridColumnCollection Columns { get; private set; }
		public BorderStyles BorderStyle { get; set; }
		public ShowButtonModeEnum ShowButtonMode { get; set; }
		public event FocusedRowChangedEventHandler FocusedRowChanged;
		public event EventHandler ColumnFilterChanged;

		public virtual bool CanSortColumn(GridColumn column) { return column != null; }
		public virtual bool CanGroupColumn(GridColumn column) { return column != null; }

		#region data
		internal override void SetDataSource(object source) {
			IBindingList old = list as IBindingList;
			if (old != null) old.ListChanged -= OnListChanged;
			IListSource ls = source as IListSource;
			list = ls != null ? ls.GetList() : source as IList;
			IBindingList bl = list as IBindingList;
			if (bl != null) bl.ListChanged += OnListChanged;
			focusedRowHandle = -1;
			if (RowFilter != "") ApplyFilter();
			else Rebuild();
			FocusedRowHandle = FirstDataRow();
		}
		void OnListChanged(object sender, ListChangedEventArgs e) { Rebuild(); }

		internal override void Rebuild() {
			if (rebuilding) return;
			rebuilding = true;
			try {
				ITypedList tl = list as ITypedList;
				props = tl != null ? tl.GetItemProperties(null) : list != null && list.Count > 0 && list[0] != null ? TypeDescriptor.GetProperties(list[0]) : null;
				rows = new List<int>();
				int count = list == null ? 0 : list.Count;
				IBindingListView bv = list as IBindingListView;
				Func<Func<string, object>, bool> filter = RowFilter == "" || (bv != null && bv.SupportsFiltering) ? null : RowFilterParser.Parse(RowFilter);
				for (int i = 0; i < count; i++) {
					int h = i;
					if (filter == null || filter(f => GetValue(h, f))) rows.Add(i);
				}
				SortRows();
				display = new List<RowInfo>();
				groupCounter = 0;
				BuildRows(rows, 0, "", display);
				if (focusedRowHandle >= 0 && !rows.Contains(focusedRowHandle)) {
					rebuilding = false;
					FocusedRowHandle = FirstDataRow();
				}
			}
			finally {
				rebuilding = false;
			}
			LayoutChanged();
		}

		void SortRows() {
			List<GridColumn> keys = new List<GridColumn>(groupedColumns);
			List<GridColumn> sorted = new List<GridColumn>();
			foreach (GridColumn c in Columns) if (c.SortOrder != ColumnSortOrder.None && !keys.Contains(c)) sorted.Add(c);
			sorted.Sort((a, b) => a.SortIndex != b.SortIndex ? a.SortIndex.CompareTo(b.SortIndex) : a.ColumnHandle.CompareTo(b.ColumnHandle));
			keys.AddRange(sorted);
			if (keys.Count == 0) return;
			Dictionary<int, object[]> values = new Dictionary<int, object[]>();
			foreach (int h in rows) {
				object[] v = new object[keys.Count];
				for (int k = 0; k < keys.Count; k++) v[k] = GetValue(h, keys[k].FieldName);
				values[h] = v;
			}
			rows.Sort((x, y) => {
				for (int k = 0; k < keys.Count; k++) {
					int c = CompareValues(values[x][k], values[y][k]);
					if (c != 0) return keys[k].SortOrder == ColumnSortOrder.Descending ? -c : c;
				}
				return x.CompareTo(y);
			});
		}

		int groupCounter;
		void BuildRows(List<int> source, int level, string key, List<RowInfo> result) {
			if (level == groupedColumns.Count) {
				foreach (int h in source) result.Add(new RowInfo { Kind = RowInfo.Data, Handle = h, Level = level });
				return;
			}
			GridColumn col = groupedColumns[level];
			for (int i = 0; i < source.Count; ) {
				object v = GetValue(source[i], col.FieldName);
				List<int> part = new List<int>();
				while (i < source.Count && CompareValues(v, GetValue(source[i], col.FieldName)) == 0) part.Add(source[i++]);
				// Group rows here get the handles -2, -3 and so on, numbered afresh on every
				// rebuild; in DevExpress, group row handles start at -1.
				RowInfo g = new RowInfo { Kind = RowInfo.Group, Handle = -2 - groupCounter++, Level = level, Column = col, Value = v, Rows = part, Key = key + "\u0001" + Convert.ToString(v) };
				result.Add(g);
				if (IsExpanded(g)) {
					BuildRows(part, level + 1, g.Key, result);
					if (ShowGroupFooters) result.Add(new RowInfo { Kind = RowInfo.GroupFooter, Handle = g.Handle, Level = level, Rows = part, Column = col });
				}
			}
		}
		internal virtual bool ShowGroupFooters { get { return false; } }
		internal bool IsExpanded(RowInfo g) { bool e; return expanded.TryGetValue(g.Key, out e) ? e : expandDefault; }
		internal void SetExpanded(RowInfo g, bool value) { expanded[g.Key] = value; Rebuild(); }
		internal void SetAllExpanded(bool value) { expanded.Clear(); expandDefault = value; Rebuild(); }

		internal static int CompareValues(object a, object b) {
			if (a == DBNull.Value) a = null;
			if (b == DBNull.Value) b = null;
			if (a == null || b == null) return a == null ? (b == null ? 0 : -1) : 1;
			if (a.GetType() == b.GetType() && a is IComparable) return ((IComparable)a).CompareTo(b);
			if (a is IConvertible && b is IConvertible && !(a is string) && !(b is string)) {
				try { return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b)); } catch (Exception) {}
			}
			if (a.Equals(b)) return 0;
			return string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase);
		}

		/// <summary>
		/// Reads a field of a row: the source's own descriptor of that name first (dotted paths and the
		/// "Status!" object notation included), else member by member, a trailing ! naming the object itself.
		/// </summary>
		internal object GetValue(int handle, string field) {
			if (list == null || handle < 0 || handle >= list.Count) return null;
			object owner;
			PropertyDescriptor pd = Resolve(list[handle], field, out owner);
			return pd == null ? null : pd.GetValue(owner);
		}
		internal PropertyDescriptor Resolve(object row, string field, out object owner) {
			owner = row;
			if (row == null || string.IsNullOrEmpty(field)) return null;
			PropertyDescriptor pd = props == null ? null : props.Find(field, false);
			if (pd != null) return pd;
			string[] parts = field.TrimEnd('!').Split('.');
			for (int i = 0; ; i++) {
				pd = (i == 0 && props != null ? props.Find(parts[0], false) : null) ?? TypeDescriptor.GetProperties(owner).Find(parts[i], false);
				if (pd == null || i == parts.Length - 1) return pd;
				owner = pd.GetValue(owner);
				if (owner == null) return null;
			}
		}
		internal Type GetColumnType(GridColumn column) {
			object owner;
			foreach (int h in rows) {
				PropertyDescriptor pd = Resolve(list[h], column.FieldName, out owner);
				if (pd != null) return pd.PropertyType;
			}
			PropertyDescriptor p = props == null ? null : props.Find(column.FieldName, false);
			return p == null ? typeof(object) : p.PropertyType;
		}

		internal object Summary(GridSummaryItem item, List<int> handles) {
			if (item.SummaryType == SummaryItemType.Count) return handles.Count;
			object result = null;
			decimal sum = 0;
			int n = 0;
			foreach (int h in handles) {
				object v = GetValue(h, item.FieldName);
				if (v == null || v == DBNull.Value) continue;
				switch (item.SummaryType) {
					case SummaryItemType.Min: if (result == null || CompareValues(v, result) < 0) result = v; break;
					case SummaryItemType.Max: if (result == null || CompareValues(v, result) > 0) result = v; break;
					case SummaryItemType.Sum:
					case SummaryItemType.Average:
						try { sum += Convert.ToDecimal(v); n++; } catch (Exception) {}
						break;
				}
			}
			if (item.SummaryType == SummaryItemType.Sum) return sum;
			if (item.SummaryType == SummaryItemType.Average) return n == 0 ? (object)null : sum / n;
			return result;
		}
		internal string SummaryText(GridSummaryItem item, List<int> handles) {
			if (item.SummaryType == SummaryItemType.None || item.SummaryType == SummaryItemType.Custom) return "";
			object v = Summary(item, handles);
			try { return string.Format(item.DisplayFormat == "" ? "{0}" : item.DisplayFormat, v); }
			catch (FormatException) { return Convert.ToString(v); }
		}
		#endregion

		#region rows and focus
		public int FocusedRowHandle {
			get { return focusedRowHandle; }
			set {
				int h = rows.Contains(value) ? value : -1;
				if (h == focusedRowHandle) return;
				int prev = focusedRowHandle;
				focusedRowHandle = h;
				MakeRowVisible(h);
				LayoutChanged();
				if (FocusedRowChanged != null) FocusedRowChanged(this, new FocusedRowChangedEventArgs(prev, h));
			}
		}
		internal virtual void MakeRowVisible(int handle) {}
		int FirstDataRow() {
			foreach (RowInfo r in display) if (r.Kind == RowInfo.Data) return r.Handle;
			return -1;
		}

		public object GetRow(int rowHandle) {
			return list != null && rowHandle >= 0 && rowHandle < list.Count ? list[rowHandle] : null;
		}
		/// <summary>One row is selected: the focused one.</summary>
		public int[] GetSelectedRows() { return focusedRowHandle < 0 ? new int[0] : new int[] { focusedRowHandle }; }
		/// <summary>
		/// Here SelectRow moves the focus to the row, and if that row sits inside a collapsed group
		/// it expands every group first; in DevExpress, SelectRow adds the row to the selection
		/// without moving the focus.
		/// </summary>
		public void SelectRow(int rowHandle) {
			if (!rows.Contains(rowHandle)) return;
			if (!display.Exists(r => r.Kind == RowInfo.Data && r.Handle == rowHandle)) SetAllExpanded(true);
			FocusedRowHandle = rowHandle;
		}
		public int LocateByValue(int startRowHandle, GridColumn column, object value) {
			bool started = false;
			foreach (RowInfo r in display) {
				if (r.Kind != RowInfo.Data) continue;
				started |= r.Handle == startRowHandle || startRowHandle <= 0;
				if (started && Equals(GetValue(r.Handle, column.FieldName), value)) return r.Handle;
			}
			return InvalidRowHandle;
		}
		#endregion

		#region filter
		/// <summary>The column filters joined with AND.</summary>
		public string RowFilter {
			get {
				StringBuilder sb = new StringBuilder();
				foreach (GridColumn c in Columns) {
					if (c.FilterInfo.FilterString == "") continue;
					if (sb.Length > 0) sb.Append(" AND ");
					sb.Append(c.FilterInfo.FilterString);
				}
				return sb.ToString();
			}
		}
		public void ClearColumnsFilter() {
			foreach (GridColumn c in Columns) if (c.FilterInfo.FilterString != "") c.FilterInfo = new ColumnFilterInfo();
		}
		internal void OnColumnFilterChanged() {
			ApplyFilter();
			if (ColumnFilterChanged != null) ColumnFilterChanged(this, EventArgs.Empty);
		}
		/// <summary>Filters the rows; the focus stays on its row while that row is shown, else goes to the first shown row.</summary>
		void ApplyFilter() {
			object focused = GetRow(focusedRowHandle);
			IBindingListView bv = list as IBindingListView;
			if (bv != null && bv.SupportsFiltering) {
				rebuilding = true;
				try {
					if (RowFilter == "") bv.RemoveFilter();
					else bv.Filter = RowFilter;
				}
				finally {
					rebuilding = false;
				}
			}
			Rebuild();
			int kept = focused == null ? -1 : list.IndexOf(focused);
			FocusedRowHandle = rows.Contains(kept) ? kept : FirstDataRow();
		}
		#endregion

		#region columns
		internal void SetVisibleIndex(GridColumn column, int index) {
			visibleColumns.Remove(column);
			if (index >= 0) visibleColumns.Insert(Math.Min(index, visibleColumns.Count), column);
			LayoutChanged();
		}
		internal void SetGroupIndex(GridColumn column, int index) {
			groupedColumns.Remove(column);
			if (index >= 0) groupedColumns.Insert(Math.Min(index, groupedColumns.Count), column);
			Rebuild();
		}
		internal int NextSortIndex() {
			int n = 0;
			foreach (GridColumn c in Columns) if (c.SortOrder != ColumnSortOrder.None) n = Math.Max(n, c.SortIndex + 1);
			return n;
		}
		internal virtual void BestFit(GridColumn column) {}
		#endregion
	}

	/// <summary>Evaluates the DataView-style filter strings the columns carry, for sources that cannot filter.</summary>
	internal class RowFilterParser {
		readonly string s;
		int p;
		RowFilterParser(string text) { s = text; }

		public static Func<Func<string, object>, bool> Parse(string text) {
			RowFilterParser parser = new RowFilterParser(text);
			return parser.Or();
		}

		Func<Func<string, object>, bool> Or() {
			Func<Func<string, object>, bool> l = And();
			while (Word("OR")) { var a = l; var b = And(); l = r => a(r) || b(r); }
			return l;
		}
		Func<Func<string, object>, bool> And() {
			Func<Func<string, object>, bool> l = Not();
			while (Word("AND")) { var a = l; var b = Not(); l = r => a(r) && b(r); }
			return l;
		}
		Func<Func<string, object>, bool> Not() {
			if (Word("NOT")) { var x = Not(); return r => !x(r); }
			Skip();
			if (p < s.Length && s[p] == '(') {
				p++;
				var e = Or();
				Skip();
				p++;
				return e;
			}
			string field = Field();
			if (Word("IS")) {
				bool not = Word("NOT");
				Word("NULL");
				return r => (r(field) == null || r(field) == DBNull.Value) != not;
			}
			if (Word("LIKE")) {
				Regex re = new Regex("^" + Regex.Escape(Convert.ToString(Literal())).Replace("\\*", ".*").Replace("%", ".*") + "$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
				return r => { object v = r(field); return v != null && re.IsMatch(v.ToString()); };
			}
			Skip();
			int start = p;
			while (p < s.Length && "<>=".IndexOf(s[p]) >= 0) p++;
			string op = s.Substring(start, p - start);
			object lit = Literal();
			bool timeOnly = lit is DateTime && literalText.IndexOf(':') >= 0 && literalText.IndexOfAny(new[] { '/', '-', '.' }) < 0;
			return r => {
				object v = r(field);
				if (v == null || v == DBNull.Value) return op == "<>";
				int c;
				if (timeOnly && v is DateTime) c = ((DateTime)v).TimeOfDay.CompareTo(((DateTime)lit).TimeOfDay);
				else if (lit is string) c = string.Compare(v.ToString(), (string)lit, StringComparison.CurrentCultureIgnoreCase);
				else c = ColumnView.CompareValues(v, lit);
				switch (op) {
					case "=": return c == 0;
					case "<>": return c != 0;
					case "<": return c < 0;
					case ">": return c > 0;
					case "<=": return c <= 0;
					default: return c >= 0;
				}
			};
		}

		string literalText = "";
		object Literal() {
			Skip();
			char q = s[p];
			if (q == '\'' || q == '#') {
				StringBuilder sb = new StringBuilder();
				for (p++; p < s.Length; p++) {
					if (s[p] == q && p + 1 < s.Length && s[p + 1] == q && q == '\'') { sb.Append(q); p++; }
					else if (s[p] == q) break;
					else sb.Append(s[p]);
				}
				p++;
				literalText = sb.ToString().Trim();
				if (q == '\'') return literalText;
				return DateTime.Parse(literalText, CultureInfo.CurrentCulture);
			}
			int start = p;
			while (p < s.Length && (char.IsDigit(s[p]) || s[p] == '.' || s[p] == '-')) p++;
			literalText = s.Substring(start, p - start);
			return decimal.Parse(literalText, CultureInfo.InvariantCulture);
		}
		string Field() {
			Skip();
			if (s[p] == '[') {
				int end = s.IndexOf(']', p);
				string f = s.Substring(p + 1, end - p - 1);
				p = end + 1;
				return f;
			}
			int start = p;
			while (p < s.Length && (char.IsLetterOrDigit(s[p]) || s[p] == '_' || s[p] == '.' || s[p] == '!')) p++;
			return s.Substring(start, p - start);
		}
		bool Word(string w) {
			Skip();
			if (string.Compare(s, p, w, 0, w.Length, StringComparison.OrdinalIgnoreCase) != 0) return false;
			if (p + w.Length < s.Length && char.IsLetterOrDigit(s[p + w.Length])) return false;
			p += w.Length;
			return true;
		}
		void Skip() { while (p < s.Length && char.IsWhiteSpace(s[p])) p++; }
	}
}
