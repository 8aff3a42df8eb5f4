// Stand-in for the control suite's grid: the grid view, which lays out, draws and handles the mouse for a GridControl.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Localization;
using DevExpress.XtraGrid.Menu;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;

namespace DevExpress.XtraGrid.Views.Grid {
	/// <summary>
	/// Lays out, paints and hit-tests the grid from a layout that is computed afresh on every call.
	/// It turns mouse and key input into sorting, grouping, column moves, resizing, row focus,
	/// group expansion and a delayed in-place editor. CalcLayout feeds both drawing and
	/// CalcHitInfo, so hit regions follow the painted ones. Mouse state (pressed, dragging,
	/// resizing) carries from MouseDown through MouseMove to MouseUp. The editor opens one
	/// double-click interval after a single click on the already focused row, and the next mouse
	/// press closes it and posts its value.
	/// </summary>
	public class GridView : ColumnView {
		const int Indent = 16, ButtonWidth = 14;
		Form customizationForm;
		ListBox customizationList;
		Control editor;
		Func<object> editorValue;
		int editorRow;
		GridColumn editorColumn, pressed, resizing;
		bool pressedInGroupPanel, dragging, closing, posting = true;
		Point pressPoint;
		int resizeStartWidth;
		readonly Timer editorTimer = new Timer();

		public GridView() {
			OptionsBehavior = new GridOptionsBehavior();
			OptionsCustomization = new GridOptionsCustomization();
			OptionsDetail = new GridOptionsDetail();
			OptionsMenu = new GridOptionsMenu();
			OptionsNavigation = new GridOptionsNavigation();
			OptionsPrint = new GridOptionsPrint();
			OptionsView = new GridOptionsView();
			PrintStyles = new StyleCollection();
			GroupSummary = new GridGroupSummaryItemCollection(this);
			PreviewFieldName = "";
			editorTimer.Interval = SystemInformation.DoubleClickTime;
			editorTimer.Tick += delegate { editorTimer.Stop(); ShowEditor(); };
		}

		public GridOptionsBehavior OptionsBehavior { get; private set; }
		public GridOptionsCustomization OptionsCustomization { get; private set; }
		public GridOptionsDetail OptionsDetail { get; private set; }
		public GridOptionsMenu OptionsMenu { get; private set; }
		public GridOptionsNavigation OptionsNavigation { get; private set; }
		public GridOptionsPrint OptionsPrint { get; private set; }
		public GridOptionsView OptionsView { get; private set; }
		public StyleCollection PrintStyles { get; private set; }
		public string PreviewFieldName { get; set; }
		public int FixedLineWidth { get; set; }
		public DrawFocusRectStyle FocusRectStyle { get; set; }
		public GridGroupSummaryItemCollection GroupSummary { get; private set; }
		public GroupedColumnCollection GroupedColumns { get { return new GroupedColumnCollection(groupedColumns); } }
		public Form CustomizationForm { get { return customizationForm; } }

		public event GridMenuItemClickEventHandler GridMenuItemClick;
		public event FilterPopupListBoxEventHandler ShowFilterPopupListBox;

		public void InvokeMenuItemClick(GridMenuItemClickEventArgs e) {
			if (GridMenuItemClick != null) GridMenuItemClick(this, e);
		}
		public override bool CanGroupColumn(GridColumn column) { return column != null && OptionsCustomization.AllowGroup; }
		/// <summary>
		/// This stub refuses only a null column; the real grid view also checks the resize options
		/// of the view and of the column.
		/// </summary>
		public bool CanResizeColumn(GridColumn column) { return column != null; }
		public bool CanShowFilterButton(GridColumn column) { return column != null && OptionsCustomization.AllowFilter && column.IsOption(ColumnOptions.Filtered); }
		public void ExpandAllGroups() { SetAllExpanded(true); }
		public void CollapseAllGroups() { SetAllExpanded(false); }
		public void ClearGrouping() {
			groupedColumns.Clear();
			Rebuild();
		}
		public void BestFitColumns() { foreach (GridColumn c in visibleColumns.ToArray()) BestFit(c); }
		internal override void BestFit(GridColumn column) {
			if (grid == null) return;
			using (Graphics g = grid.CreateGraphics()) {
				float w = g.MeasureString(column.Caption, grid.Font).Width + ButtonWidth + 12;
				foreach (int h in rows) w = Math.Max(w, g.MeasureString(CellText(h, column), grid.Font).Width + 8);
				column.Width = (int)Math.Ceiling(w);
			}
		}

		#region layout
		/// <summary>Where each part of the view lies, worked out from the options and the grid's size.</summary>
		class ViewLayout {
			public Rectangle Client, GroupPanel, Header, Rows, Footer;
			public int RowHeight, Indent, Top;
			public List<KeyValuePair<GridColumn, Rectangle>> Headers = new List<KeyValuePair<GridColumn, Rectangle>>();
			public List<KeyValuePair<GridColumn, Rectangle>> GroupBoxes = new List<KeyValuePair<GridColumn, Rectangle>>();
			public List<KeyValuePair<RowInfo, Rectangle>> Lines = new List<KeyValuePair<RowInfo, Rectangle>>();
		}

		bool ShowPreview { get { return OptionsView.ShowPreview && PreviewFieldName != ""; } }
		internal override bool ShowGroupFooters { get { return OptionsView.ShowFooter; } }
		int RowHeight { get { return grid.Font.Height + 6; } }
		int LineHeight(RowInfo r) { return r.Kind == RowInfo.Data && ShowPreview ? RowHeight * 2 : RowHeight; }
		List<GridColumn> ShownColumns() {
			return visibleColumns.FindAll(c => OptionsView.ShowGroupedColumns || !groupedColumns.Contains(c));
		}

		ViewLayout CalcLayout() {
			ViewLayout l = new ViewLayout();
			Rectangle c = grid.ClientRectangle;
			if (grid.vScroll.Visible) c.Width -= grid.vScroll.Width;
			if (grid.hScroll.Visible) c.Height -= grid.hScroll.Height;
			l.Client = c;
			l.RowHeight = RowHeight;
			int y = c.Top;
			if (OptionsView.ShowGroupPanel) {
				l.GroupPanel = new Rectangle(c.Left, y, c.Width, l.RowHeight + 16);
				int x = c.Left + 8;
				foreach (GridColumn col in groupedColumns) {
					int w = TextRenderer.MeasureText(col.Caption, grid.Font).Width + 24;
					l.GroupBoxes.Add(new KeyValuePair<GridColumn, Rectangle>(col, new Rectangle(x, y + 8, w, l.RowHeight)));
					x += w + 6;
				}
				y = l.GroupPanel.Bottom;
			}
			l.Header = new Rectangle(c.Left, y, c.Width, l.RowHeight + 2);
			int footer = OptionsView.ShowFooter ? l.RowHeight + 4 : 0;
			l.Footer = new Rectangle(c.Left, c.Bottom - footer, c.Width, footer);
			l.Rows = Rectangle.FromLTRB(c.Left, l.Header.Bottom, c.Right, l.Footer.Top);
			l.Indent = groupedColumns.Count * Indent;
			List<GridColumn> shown = ShownColumns();
			int total = 0;
			foreach (GridColumn col in shown) total += col.Width;
			double scale = OptionsView.ColumnAutoWidth && total > 0 ? Math.Max(c.Width - l.Indent, 20) / (double)total : 1;
			int cx = c.Left + l.Indent - (grid.hScroll.Visible ? grid.hScroll.Value : 0);
			foreach (GridColumn col in shown) {
				int w = (int)(col.Width * scale);
				l.Headers.Add(new KeyValuePair<GridColumn, Rectangle>(col, new Rectangle(cx, l.Header.Top, w, l.Header.Height)));
				cx += w;
			}
			l.Top = grid.vScroll.Visible ? Math.Min(grid.vScroll.Value, Math.Max(display.Count - 1, 0)) : 0;
			for (int i = l.Top, ry = l.Rows.Top; i < display.Count && ry < l.Rows.Bottom; i++) {
				int h = LineHeight(display[i]);
				l.Lines.Add(new KeyValuePair<RowInfo, Rectangle>(display[i], new Rectangle(c.Left, ry, c.Width, h)));
				ry += h;
			}
			return l;
		}

		public override void LayoutChanged() {
			if (grid == null) return;
			int fit = Math.Max(1, (grid.ClientSize.Height - RowHeight * 4) / (ShowPreview ? RowHeight * 2 : RowHeight));
			grid.vScroll.Visible = display.Count > fit;
			grid.vScroll.Maximum = Math.Max(0, display.Count - 1);
			grid.vScroll.LargeChange = fit;
			int total = 0;
			foreach (GridColumn c in ShownColumns()) total += c.Width;
			int avail = grid.ClientSize.Width - groupedColumns.Count * Indent - (grid.vScroll.Visible ? grid.vScroll.Width : 0);
			grid.hScroll.Visible = !OptionsView.ColumnAutoWidth && total > avail;
			grid.hScroll.Maximum = Math.Max(total, 1);
			grid.hScroll.LargeChange = Math.Max(avail, 1);
			FillCustomizationList();
			grid.Invalidate();
		}

		internal override void MakeRowVisible(int handle) {
			if (grid == null || !grid.vScroll.Visible) return;
			int i = display.FindIndex(r => r.Kind == RowInfo.Data && r.Handle == handle);
			int fit = grid.vScroll.LargeChange;
			if (i < 0) return;
			if (i < grid.vScroll.Value) grid.vScroll.Value = i;
			else if (i >= grid.vScroll.Value + fit) grid.vScroll.Value = Math.Min(i - fit + 1, grid.vScroll.Maximum);
		}
		#endregion

		#region hit test
		public GridHitInfo CalcHitInfo(Point pt) {
			GridHitInfo hi = new GridHitInfo { RowHandle = InvalidRowHandle };
			if (grid == null) return hi;
			ViewLayout l = CalcLayout();
			if (!l.Client.Contains(pt)) return hi;
			if (l.GroupPanel.Contains(pt)) {
				hi.HitTest = GridHitTest.GroupPanel;
				foreach (var b in l.GroupBoxes)
					if (b.Value.Contains(pt)) { hi.HitTest = GridHitTest.GroupPanelColumn; hi.Column = b.Key; }
			}
			else if (l.Header.Contains(pt)) {
				hi.HitTest = GridHitTest.ColumnPanel;
				foreach (var h in l.Headers) {
					if (!h.Value.Contains(pt)) continue;
					hi.Column = h.Key;
					hi.HitTest = pt.X >= h.Value.Right - 3 ? GridHitTest.ColumnEdge : CanShowFilterButton(h.Key) && FilterButton(h.Value).Contains(pt) ? GridHitTest.ColumnFilterButton : GridHitTest.Column;
				}
			}
			else if (l.Footer.Contains(pt)) {
				hi.HitTest = GridHitTest.Footer;
				hi.Column = ColumnAt(l, pt.X);
			}
			else {
				hi.HitTest = GridHitTest.EmptyRow;
				foreach (var line in l.Lines) {
					if (!line.Value.Contains(pt)) continue;
					RowInfo r = line.Key;
					hi.HitTest = r.Kind == RowInfo.Data ? GridHitTest.RowCell : r.Kind == RowInfo.Group ? GridHitTest.GroupRow : GridHitTest.GroupFooter;
					hi.RowHandle = r.Handle;
					hi.Column = r.Kind == RowInfo.Group ? r.Column : ColumnAt(l, pt.X);
				}
			}
			return hi;
		}
		static GridColumn ColumnAt(ViewLayout l, int x) {
			foreach (var h in l.Headers) if (x >= h.Value.Left && x < h.Value.Right) return h.Key;
			return null;
		}
		static Rectangle FilterButton(Rectangle header) { return new Rectangle(header.Right - ButtonWidth - 3, header.Top + 3, ButtonWidth, header.Height - 6); }
		#endregion

		#region drawing
		internal override void Draw(Graphics g) {
			ViewLayout l = CalcLayout();
			Font font = grid.Font;
			using (Font bold = new Font(font, FontStyle.Bold))
				Draw(g, l, font, bold);
		}
		/// <summary>
		/// This stub draws no row indicator, filter panel, new-item row or detail buttons, whatever
		/// OptionsView says, unlike the real grid view.
		/// </summary>
		void Draw(Graphics g, ViewLayout l, Font font, Font bold) {
			g.Clear(SystemColors.Window);
			if (OptionsView.ShowGroupPanel) {
				g.FillRectangle(SystemBrushes.ControlDark, l.GroupPanel);
				if (groupedColumns.Count == 0)
					g.DrawString(GridLocalizer.Active.GetLocalizedString(GridStringId.GroupPanelText), font, SystemBrushes.ControlLightLight, l.GroupPanel.Left + 8, l.GroupPanel.Top + 10);
				foreach (var b in l.GroupBoxes) DrawHeader(g, b.Key, b.Value, false);
			}
			g.FillRectangle(SystemBrushes.Control, l.Header);
			foreach (var h in l.Headers) DrawHeader(g, h.Key, h.Value, CanShowFilterButton(h.Key));
			Pen line = SystemPens.ControlLight;
			foreach (var ln in l.Lines) {
				RowInfo r = ln.Key;
				Rectangle rc = ln.Value;
				if (r.Kind == RowInfo.Group) {
					g.FillRectangle(SystemBrushes.Control, rc);
					Rectangle box = new Rectangle(rc.Left + r.Level * Indent + 3, rc.Top + (rc.Height - 9) / 2, 9, 9);
					g.DrawRectangle(SystemPens.ControlDarkDark, box);
					g.DrawLine(SystemPens.ControlText, box.Left + 2, box.Top + 4, box.Right - 2, box.Top + 4);
					if (!IsExpanded(r)) g.DrawLine(SystemPens.ControlText, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2);
					string text = r.Column.Caption + ": " + Format(r.Column, r.Value);
					List<string> sums = new List<string>();
					foreach (GridGroupSummaryItem s in GroupSummary) if (s.ShowInGroupColumnFooter == null) sums.Add(SummaryText(s, r.Rows));
					if (sums.Count > 0) text += " (" + string.Join(", ", sums.ToArray()) + ")";
					g.DrawString(text, bold, SystemBrushes.ControlText, box.Right + 4, rc.Top + 3);
				}
				else if (r.Kind == RowInfo.GroupFooter) {
					g.FillRectangle(SystemBrushes.ControlLight, rc);
					foreach (var h in l.Headers) {
						List<string> sums = new List<string>();
						foreach (GridGroupSummaryItem s in GroupSummary) if (s.ShowInGroupColumnFooter == h.Key) sums.Add(SummaryText(s, r.Rows));
						DrawText(g, string.Join(" ", sums.ToArray()), font, SystemBrushes.ControlText, new Rectangle(h.Value.Left, rc.Top, h.Value.Width, rc.Height));
					}
				}
				else {
					bool focused = r.Handle == FocusedRowHandle;
					Rectangle data = Rectangle.FromLTRB(l.Indent, rc.Top, rc.Right, rc.Bottom);
					if (focused) g.FillRectangle(SystemBrushes.Highlight, data);
					Brush fore = focused ? SystemBrushes.HighlightText : SystemBrushes.WindowText;
					foreach (var h in l.Headers) {
						Rectangle cell = new Rectangle(h.Value.Left, rc.Top, h.Value.Width, RowHeight);
						DrawCell(g, r.Handle, h.Key, cell, fore);
						if (OptionsView.ShowVertLines) g.DrawLine(line, cell.Right - 1, cell.Top, cell.Right - 1, cell.Bottom);
					}
					if (ShowPreview)
						DrawText(g, Convert.ToString(GetValue(r.Handle, PreviewFieldName)), font, focused ? fore : Brushes.SteelBlue, new Rectangle(l.Indent + 12, rc.Top + RowHeight, rc.Width, RowHeight));
					if (OptionsView.ShowHorzLines) g.DrawLine(line, data.Left, rc.Bottom - 1, data.Right, rc.Bottom - 1);
				}
			}
			if (OptionsView.ShowFooter) {
				g.FillRectangle(SystemBrushes.Control, l.Footer);
				foreach (var h in l.Headers) {
					Rectangle cell = new Rectangle(h.Value.Left + 1, l.Footer.Top + 2, h.Value.Width - 2, l.Footer.Height - 4);
					ControlPaint.DrawBorder3D(g, cell, Border3DStyle.SunkenOuter);
					DrawText(g, SummaryText(h.Key.SummaryItem, rows), font, SystemBrushes.ControlText, cell);
				}
			}
		}

		void DrawHeader(Graphics g, GridColumn col, Rectangle r, bool filterButton) {
			g.FillRectangle(SystemBrushes.Control, r);
			ControlPaint.DrawBorder3D(g, r, Border3DStyle.RaisedInner);
			int right = r.Right - 4;
			if (filterButton) {
				Rectangle b = FilterButton(r);
				bool active = col.FilterInfo.FilterString != "";
				g.FillRectangle(active ? Brushes.LightSteelBlue : SystemBrushes.ControlLight, b);
				DrawTriangle(g, b, false, active ? Brushes.Blue : SystemBrushes.ControlText);
				right = b.Left - 2;
			}
			if (col.SortOrder != ColumnSortOrder.None) {
				DrawTriangle(g, new Rectangle(right - 10, r.Top + 4, 10, r.Height - 8), col.SortOrder == ColumnSortOrder.Ascending, SystemBrushes.ControlDarkDark);
				right -= 12;
			}
			DrawText(g, col.Caption, grid.Font, SystemBrushes.ControlText, Rectangle.FromLTRB(r.Left, r.Top, right, r.Bottom));
		}
		static void DrawTriangle(Graphics g, Rectangle r, bool up, Brush b) {
			int cx = r.Left + r.Width / 2, cy = r.Top + r.Height / 2;
			g.FillPolygon(b, up ? new[] { new Point(cx - 4, cy + 2), new Point(cx + 4, cy + 2), new Point(cx, cy - 2) } : new[] { new Point(cx - 4, cy - 2), new Point(cx + 4, cy - 2), new Point(cx, cy + 2) });
		}
		void DrawCell(Graphics g, int handle, GridColumn col, Rectangle cell, Brush fore) {
			object v = GetValue(handle, col.FieldName);
			if (v is bool) ControlPaint.DrawCheckBox(g, cell.Left + (cell.Width - 13) / 2, cell.Top + (cell.Height - 13) / 2, 13, 13, (bool)v ? ButtonState.Checked | ButtonState.Flat : ButtonState.Flat);
			else if (v is Image) g.DrawImage((Image)v, new Rectangle(cell.Left + 1, cell.Top + 1, Math.Min(cell.Width, cell.Height) - 2, cell.Height - 2));
			else DrawText(g, Format(col, v), grid.Font, fore, cell);
		}
		static void DrawText(Graphics g, string text, Font font, Brush b, Rectangle r) {
			using (StringFormat sf = new StringFormat(StringFormatFlags.NoWrap) { Trimming = StringTrimming.EllipsisCharacter, LineAlignment = StringAlignment.Center })
				g.DrawString(text, font, b, new RectangleF(r.Left + 3, r.Top, Math.Max(r.Width - 6, 1), r.Height), sf);
		}

		string CellText(int handle, GridColumn col) { return Format(col, GetValue(handle, col.FieldName)); }
		/// <summary>The column's DisplayFormat, else its repository item's text (a time edit shows the time only).</summary>
		static string Format(GridColumn col, object v) {
			try { return col.ColumnEdit != null && string.IsNullOrEmpty(col.DisplayFormat.FormatString) ? col.ColumnEdit.GetDisplayText(v) : col.DisplayFormat.Format(v); }
			catch (FormatException) { return Convert.ToString(v); }
		}
		#endregion

		#region mouse and keys
		internal override void MouseDown(MouseEventArgs e) {
			CloseEditor(true);
			pressed = null;
			GridHitInfo hi = CalcHitInfo(e.Location);
			if (e.Button == MouseButtons.Right) {
				// Only the column header menu opens here. A right click on the footer or group
				// panel does nothing, although the real grid view has menus for both.
				if (hi.InColumnPanel && OptionsMenu.EnableColumnMenu) new GridColumnMenu(this, hi.Column).Show(grid, e.Location);
				return;
			}
			if (e.Button != MouseButtons.Left) return;
			switch (hi.HitTest) {
				case GridHitTest.ColumnFilterButton:
					ShowFilterPopup(hi.Column, e.Location);
					break;
				case GridHitTest.ColumnEdge:
					resizing = hi.Column;
					pressPoint = e.Location;
					resizeStartWidth = hi.Column.Width;
					break;
				case GridHitTest.Column:
				case GridHitTest.GroupPanelColumn:
					pressed = hi.Column;
					pressedInGroupPanel = hi.HitTest == GridHitTest.GroupPanelColumn;
					pressPoint = e.Location;
					dragging = false;
					break;
				case GridHitTest.GroupRow:
					RowInfo g = display.Find(r => r.Kind == RowInfo.Group && r.Handle == hi.RowHandle);
					SetExpanded(g, !IsExpanded(g));
					break;
				case GridHitTest.RowCell:
					bool wasFocused = FocusedRowHandle == hi.RowHandle;
					FocusedRowHandle = hi.RowHandle;
					if (wasFocused && e.Clicks == 1 && hi.Column != null && CanEdit(hi.RowHandle, hi.Column)) {
						editorRow = hi.RowHandle;
						editorColumn = hi.Column;
						editorTimer.Start();
					}
					break;
			}
		}
		internal override void MouseMove(MouseEventArgs e) {
			if (resizing != null) resizing.Width = resizeStartWidth + e.X - pressPoint.X;
			else if (pressed != null && !dragging && (Math.Abs(e.X - pressPoint.X) > 4 || Math.Abs(e.Y - pressPoint.Y) > 4)) {
				dragging = true;
				grid.Cursor = Cursors.Hand;
			}
			else if (pressed == null) grid.Cursor = CalcHitInfo(e.Location).HitTest == GridHitTest.ColumnEdge ? Cursors.VSplit : Cursors.Default;
		}
		internal override void MouseUp(MouseEventArgs e) {
			resizing = null;
			if (pressed == null) return;
			GridColumn col = pressed;
			pressed = null;
			grid.Cursor = Cursors.Default;
			if (dragging) DropColumn(col, pressedInGroupPanel, grid.PointToScreen(e.Location));
			else if (CanSortColumn(col)) {
				// A plain click sorts by this column alone, and grouped columns keep their order.
				// The real grid view also lets Shift add a column to the sort and Ctrl clear it.
				ColumnSortOrder order = col.SortOrder == ColumnSortOrder.Ascending ? ColumnSortOrder.Descending : ColumnSortOrder.Ascending;
				if (!groupedColumns.Contains(col))
					foreach (GridColumn c in Columns) if (c != col && !groupedColumns.Contains(c)) c.SortOrder = ColumnSortOrder.None;
				col.SortOrder = order;
			}
		}

		/// <summary>A header dragged to the group panel groups, to the header panel moves or shows, to the customization form hides.</summary>
		void DropColumn(GridColumn col, bool fromGroupPanel, Point screen) {
			if (customizationForm != null && customizationForm.Visible && customizationForm.Bounds.Contains(screen)) {
				if (fromGroupPanel) col.GroupIndex = -1;
				col.VisibleIndex = -1;
				return;
			}
			Point pt = grid.PointToClient(screen);
			GridHitInfo hi = CalcHitInfo(pt);
			if ((hi.HitTest == GridHitTest.GroupPanel || hi.InGroupColumn) && CanGroupColumn(col)) {
				int index = 0;
				foreach (var b in CalcLayout().GroupBoxes) if (b.Key != col && b.Value.Left + b.Value.Width / 2 < pt.X) index++;
				col.GroupIndex = index;
			}
			else if (hi.InColumnPanel) {
				if (fromGroupPanel) col.GroupIndex = -1;
				int index = hi.Column == null ? visibleColumns.Count : visibleColumns.IndexOf(hi.Column);
				if (col.VisibleIndex >= 0 && col.VisibleIndex < index) index--;
				col.VisibleIndex = Math.Max(index, 0);
			}
		}

		internal override void KeyDown(KeyEventArgs e) {
			// Only Up and Down move the focus here; the real grid view also handles keys such as
			// Page Up, Page Down, Home and End.
			if (e.KeyCode != Keys.Up && e.KeyCode != Keys.Down) return;
			List<RowInfo> data = display.FindAll(r => r.Kind == RowInfo.Data);
			int i = data.FindIndex(r => r.Handle == FocusedRowHandle) + (e.KeyCode == Keys.Up ? -1 : 1);
			if (i >= 0 && i < data.Count) FocusedRowHandle = data[i].Handle;
		}
		#endregion

		#region in-place editor
		bool CanEdit(int handle, GridColumn col) {
			object owner;
			PropertyDescriptor pd = Resolve(GetRow(handle), col.FieldName, out owner);
			return OptionsBehavior.Editable && pd != null && !pd.IsReadOnly;
		}
		internal override void CancelEditorTimer() { editorTimer.Stop(); }

		/// <summary>Opens the column's repository editor (a text box when it has none) over the focused cell.</summary>
		void ShowEditor() {
			ViewLayout l = CalcLayout();
			var line = l.Lines.Find(x => x.Key.Kind == RowInfo.Data && x.Key.Handle == editorRow);
			var head = l.Headers.Find(x => x.Key == editorColumn);
			if (line.Key == null || head.Key == null) return;
			object value = GetValue(editorRow, editorColumn.FieldName);
			if (editorColumn.ColumnEdit != null) {
				BaseEdit be = editorColumn.ColumnEdit.CreateEditor();
				be.EditValue = value;
				be.EditValueChanged += delegate { if (editor == be && posting) Post(editorValue()); };
				editor = be;
				editorValue = () => be.EditValue;
			}
			else {
				TextBox tb = new TextBox { Text = Convert.ToString(value), BorderStyle = System.Windows.Forms.BorderStyle.None };
				editor = tb;
				editorValue = () => tb.Text;
			}
			Control ed = editor;
			ed.Bounds = new Rectangle(head.Value.Left, line.Value.Top, head.Value.Width, RowHeight);
			ed.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Escape) CloseEditor(e.KeyCode == Keys.Enter); };
			ed.Leave += delegate { if (editor == ed) CloseEditor(true); };
			grid.Controls.Add(ed);
			ed.BringToFront();
			if (!ed.Focus()) ed.SelectNextControl(null, true, true, true, false);
		}
		void CloseEditor(bool post) {
			editorTimer.Stop();
			if (editor == null || closing) return;
			Control ed = editor;
			closing = true;
			posting = post;
			try {
				if (ed.ContainsFocus) grid.Focus();
				if (post) Post(editorValue());
				editor = null;
				grid.Controls.Remove(ed);
				ed.Dispose();
			}
			finally {
				closing = false;
				posting = true;
			}
			Rebuild();
		}
		/// <summary>Writes an edited value back through the field's property descriptor, converted to its type, within the row's edit (IEditableObject).</summary>
		void Post(object value) {
			object owner, row = GetRow(editorRow);
			PropertyDescriptor pd = Resolve(row, editorColumn.FieldName, out owner);
			if (pd == null || pd.IsReadOnly) return;
			Type t = Nullable.GetUnderlyingType(pd.PropertyType) ?? pd.PropertyType;
			if (value != null && !t.IsInstanceOfType(value)) {
				try {
					value = value is string && pd.Converter != null && pd.Converter.CanConvertFrom(typeof(string)) ? pd.Converter.ConvertFromString((string)value) : Convert.ChangeType(value, t);
				}
				catch (Exception) {
					return;
				}
			}
			IEditableObject edit = row as IEditableObject;
			if (edit != null) edit.BeginEdit();
			pd.SetValue(owner, value);
			if (edit != null) edit.EndEdit();
			grid.Invalidate();
		}
		#endregion

		#region filter drop-down and customization form
		/// <summary>
		/// The values appear in a context menu rather than the real grid's filter drop-down list.
		/// The handler still receives the combo box with the four special entries first, and may
		/// change its items before the menu is built from them.
		/// </summary>
		void ShowFilterPopup(GridColumn col, Point at) {
			GridLocalizer loc = GridLocalizer.Active;
			string all = loc.GetLocalizedString(GridStringId.FilterShowAll), custom = loc.GetLocalizedString(GridStringId.FilterCustom),
				blanks = loc.GetLocalizedString(GridStringId.FilterBlanks), nonBlanks = loc.GetLocalizedString(GridStringId.FilterNonBlanks);
			RepositoryItemComboBox cb = new RepositoryItemComboBox();
			cb.Items.Add(all);
			cb.Items.Add(custom);
			cb.Items.Add(blanks);
			cb.Items.Add(nonBlanks);
			List<object> values = new List<object>();
			for (int h = 0; list != null && h < list.Count; h++) {
				object v = GetValue(h, col.FieldName);
				if (v != null && v != DBNull.Value) values.Add(v);
			}
			values.Sort(CompareValues);
			for (int i = 0; i < values.Count; i++) if (i == 0 || CompareValues(values[i - 1], values[i]) != 0) cb.Items.Add(values[i]);
			if (ShowFilterPopupListBox != null) ShowFilterPopupListBox(this, new FilterPopupListBoxEventArgs(col, cb));
			string field = "[" + col.FieldName + "]", shown = "[" + col.Caption + "]";
			ContextMenuStrip menu = new ContextMenuStrip();
			foreach (object item in cb.Items) {
				object v = item;
				menu.Items.Add(v is string && (object.ReferenceEquals(v, all) || object.ReferenceEquals(v, custom) || object.ReferenceEquals(v, blanks) || object.ReferenceEquals(v, nonBlanks)) ? (string)v : Format(col, v), null, delegate {
					if (object.ReferenceEquals(v, all)) col.ClearFilter();
					else if (object.ReferenceEquals(v, blanks)) col.FilterInfo = new ColumnFilterInfo(field + " IS NULL", shown + " IS NULL");
					else if (object.ReferenceEquals(v, nonBlanks)) col.FilterInfo = new ColumnFilterInfo(field + " IS NOT NULL", shown + " IS NOT NULL");
					else if (object.ReferenceEquals(v, custom)) CustomFilter(col);
					else col.FilterInfo = new ColumnFilterInfo(ColumnFilterType.Value, v, field + " = " + Literal(v), shown + " = " + Format(col, v));
				});
			}
			menu.Show(grid, at);
		}
		static string Literal(object v) {
			if (v is DateTime) return "#" + ((DateTime)v).ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) + "#";
			if (v is IConvertible && !(v is string) && !(v is bool) && !(v is char)) return Convert.ToString(v, CultureInfo.InvariantCulture);
			return "'" + v.ToString().Replace("'", "''") + "'";
		}
		/// <summary>Asks for a filter condition on the column, such as LIKE 'a*' or &gt; 5.</summary>
		void CustomFilter(GridColumn col) {
			// A single text box takes the rest of the condition, which is appended after the
			// bracketed field name; the real grid view opens a filter dialog with operator choices
			// instead.
			using (Form f = new Form { Text = col.Caption, FormBorderStyle = FormBorderStyle.FixedToolWindow, ClientSize = new Size(260, 56), StartPosition = FormStartPosition.CenterParent }) {
				TextBox tb = new TextBox { Bounds = new Rectangle(6, 6, 248, 20), Text = "LIKE '*'" };
				Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Bounds = new Rectangle(179, 30, 75, 22) };
				f.Controls.Add(tb);
				f.Controls.Add(ok);
				f.AcceptButton = ok;
				if (f.ShowDialog(grid.FindForm()) == DialogResult.OK && tb.Text.Trim() != "")
					col.FilterInfo = new ColumnFilterInfo("[" + col.FieldName + "] " + tb.Text.Trim(), "[" + col.Caption + "] " + tb.Text.Trim());
			}
		}

		/// <summary>Shows the column chooser: the hidden columns, shown again by a double click or by dragging them to the header.</summary>
		public void ColumnsCustomization() {
			if (customizationForm == null || customizationForm.IsDisposed) {
				customizationForm = new Form { Text = GridLocalizer.Active.GetLocalizedString(GridStringId.CustomizationCaption), FormBorderStyle = FormBorderStyle.SizableToolWindow, ShowInTaskbar = false, StartPosition = FormStartPosition.Manual, Size = new Size(180, 240) };
				customizationList = new ListBox { Dock = DockStyle.Fill, DisplayMember = "Caption", IntegralHeight = false };
				customizationList.DoubleClick += delegate {
					GridColumn c = customizationList.SelectedItem as GridColumn;
					if (c != null) c.VisibleIndex = visibleColumns.Count;
				};
				customizationList.MouseDown += (s, e) => {
					int i = customizationList.IndexFromPoint(e.Location);
					pressed = i < 0 ? null : (GridColumn)customizationList.Items[i];
					pressedInGroupPanel = false;
					dragging = true;
				};
				customizationList.MouseUp += (s, e) => {
					Point screen = Control.MousePosition;
					if (pressed != null && grid.RectangleToScreen(grid.ClientRectangle).Contains(screen)) DropColumn(pressed, false, screen);
					pressed = null;
				};
				customizationForm.Controls.Add(customizationList);
				Form owner = grid.FindForm();
				if (owner != null) customizationForm.Owner = owner;
				customizationForm.Location = grid.PointToScreen(new Point(Math.Max(grid.Width - customizationForm.Width, 0), Math.Max(grid.Height - customizationForm.Height, 0)));
			}
			FillCustomizationList();
			customizationForm.Show();
		}
		void FillCustomizationList() {
			if (customizationList == null || customizationList.IsDisposed) return;
			customizationList.BeginUpdate();
			customizationList.Items.Clear();
			foreach (GridColumn c in Columns) if (c.VisibleIndex < 0) customizationList.Items.Add(c);
			customizationList.EndUpdate();
		}
		#endregion
	}
}
