/*
 * Drives XtraGridMenus the way a user would. The form is shown so the grid has a layout, and
 * places on the grid are found by scanning hit tests. A right click is raised through the
 * protected OnMouseDown, and an item is clicked through the toolstrip copy that sits in the open
 * menu. Shown reads the visible rows back by hit-testing down the grid's centre, and each step
 * ends with Application.DoEvents so pending messages are processed before the next hit test or
 * assertion.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.XtraBars;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Menu;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace DevExpress.XtraGrid.Menu.Tests {
	/// <summary>
	/// XtraGridMenus attached to a grid of five bookings on a shown form; a right click on the grid opens one of
	/// its menus and a click on an item must change the view as the item's caption says.
	/// </summary>
	public class XtraGridMenusTests : IDisposable {
		readonly Form form = new Form { Size = new Size(600, 400) };
		readonly GridControl grid = new GridControl { Dock = DockStyle.Fill };
		readonly GridView view = new GridView();
		readonly GridColumn guest = new GridColumn { Caption = "Guest", FieldName = "Guest" };
		readonly GridColumn section = new GridColumn { Caption = "Section", FieldName = "Section" };
		readonly GridColumn size = new GridColumn { Caption = "Size", FieldName = "Size" };
		readonly XtraGridMenus menus = new XtraGridMenus();

		/// <summary>
		/// Sizes 4, 2, 3, 6, 1 and two sections give distinct sort orders and two groups; the
		/// footer is shown so footer hit tests exist, and the menus are attached only after the
		/// form has been shown and laid out.
		/// </summary>
		public XtraGridMenusTests() {
			DataTable t = new DataTable();
			t.Columns.Add("Guest", typeof(string));
			t.Columns.Add("Section", typeof(string));
			t.Columns.Add("Size", typeof(int));
			t.Rows.Add("Clark", "Terrace", 4);
			t.Rows.Add("Adams", "Bar", 2);
			t.Rows.Add("Evans", "Terrace", 3);
			t.Rows.Add("Brown", "Bar", 6);
			t.Rows.Add("Davis", "Terrace", 1);
			view.Columns.AddRange(new[] { guest, section, size });
			guest.VisibleIndex = 0;
			section.VisibleIndex = 1;
			size.VisibleIndex = 2;
			view.OptionsView.ShowFooter = true;
			grid.MainView = view;
			grid.DataSource = t;
			form.Controls.Add(grid);
			form.Show();
			Application.DoEvents();
			menus.GridControl = grid;
		}

		public void Dispose() {
			// The column chooser opened by one test is a separate window, so it is disposed apart
			// from the form.
			if (view.CustomizationForm != null) view.CustomizationForm.Dispose();
			form.Dispose();
		}

		/// <summary>
		/// Scans every 2 pixels down and every 8 across and returns the first point whose hit info
		/// passes; anything narrower than 8 pixels can be missed, and no match throws.
		/// </summary>
		Point Find(Func<GridHitInfo, bool> where) {
			for (int y = 0; y < grid.Height; y += 2)
				for (int x = 0; x < grid.Width; x += 8)
					if (where(view.CalcHitInfo(new Point(x, y)))) return new Point(x, y);
			throw new Exception("no such place on the grid");
		}
		Point Header(GridColumn c) { return Find(h => h.HitTest == GridHitTest.Column && h.Column == c); }

		void RightClick(Point p) {
			// OnMouseDown is protected, so reflection calls it with a single right-button click at
			// p.
			typeof(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(grid, new object[] { new MouseEventArgs(MouseButtons.Right, 1, p.X, p.Y, 0) });
			Application.DoEvents();
		}

		BarButtonItem Item(string caption) {
			foreach (BarItem i in menus.Manager.Items) if (i.Caption == caption) return (BarButtonItem)i;
			throw new Exception("no item " + caption);
		}

		/// <summary>Clicks the item as the open menu shows it.</summary>
		void Click(string caption) {
			BarButtonItem item = Item(caption);
			Assert.True(item.Enabled, caption + " is disabled");
			// The item keeps its toolstrip copies in a private Views list; the last one whose
			// owner is visible belongs to the menu just opened.
			List<ToolStripItem> shown = (List<ToolStripItem>)typeof(BarItem).GetField("Views", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(item);
			ToolStripItem open = shown.FindLast(v => v.Owner != null && v.Owner.Visible);
			Assert.NotNull(open);
			open.PerformClick();
			Application.DoEvents();
		}

		/// <summary>The rows the grid shows, top to bottom: guests for data rows, "group" for group rows.</summary>
		List<string> Shown() {
			List<string> rows = new List<string>();
			// Starting at int.MaxValue means the first row found is always recorded; a row
			// spanning several pixels is recorded once, and negative handles are group rows.
			int last = int.MaxValue;
			for (int y = 0; y < grid.Height; y++) {
				GridHitInfo h = view.CalcHitInfo(new Point(grid.Width / 2, y));
				if (!h.InRow || h.RowHandle == last) continue;
				last = h.RowHandle;
				rows.Add(h.RowHandle >= 0 ? ((DataRowView)view.GetRow(h.RowHandle))["Guest"].ToString() : "group");
			}
			return rows;
		}

		[Fact]
		public void ColumnMenu_SortsAscendingAndDescending() {
			RightClick(Header(size));
			Click("Sort Ascending");
			// Sizes ascending are 1, 2, 3, 4, 6, that is Davis, Adams, Evans, Clark, Brown.
			Assert.Equal(new[] { "Davis", "Adams", "Evans", "Clark", "Brown" }, Shown());

			RightClick(Header(size));
			// On reopening, the current sort shows as a pressed Sort Ascending item.
			Assert.True(Item("Sort Ascending").Down);
			Click("Sort Descending");
			Assert.Equal(new[] { "Brown", "Clark", "Evans", "Adams", "Davis" }, Shown());
			Assert.Equal(ColumnSortOrder.Descending, size.SortOrder);
		}

		[Fact]
		public void ColumnMenu_GroupsAndUngroups() {
			RightClick(Header(section));
			Click("Group By This Column");
			Assert.Equal(0, section.GroupIndex);
			// Sections Bar and Terrace give two collapsed group rows and no data rows.
			Assert.Equal(new[] { "group", "group" }, Shown());

			RightClick(Find(h => h.InGroupColumn && h.Column == section));
			Click("UnGroup");
			Assert.Equal(-1, section.GroupIndex);
			// After ungrouping from the group panel, section is expected back as the first visible
			// column with all five rows shown.
			Assert.Equal(0, section.VisibleIndex);
			Assert.Equal(5, Shown().Count);
		}

		[Fact]
		public void ColumnMenu_GroupingDisabledWhenTheViewForbidsIt() {
			view.OptionsCustomization.AllowGroup = false;
			RightClick(Header(section));
			Assert.False(Item("Group By This Column").Enabled);
		}

		[Fact]
		public void ColumnMenu_OpensTheColumnChooser() {
			RightClick(Header(guest));
			Click("Runtime Column Customization");
			Assert.NotNull(view.CustomizationForm);
			Assert.True(view.CustomizationForm.Visible);
		}

		[Fact]
		public void ColumnMenu_ClearsTheColumnFilter() {
			guest.FilterInfo = new ColumnFilterInfo("[Guest] LIKE 'B*'", "[Guest] LIKE 'B*'");
			Assert.Equal(new[] { "Brown" }, Shown());
			RightClick(Header(guest));
			Click("Clear Filter");
			Assert.Equal("", guest.FilterInfo.FilterString);
			Assert.Equal(5, Shown().Count);
		}

		[Fact]
		public void ColumnMenu_BestFitWidensANarrowColumn() {
			guest.Width = 10;
			RightClick(Header(guest));
			Click("Best Fit");
			Assert.True(guest.Width > 30);
		}

		[Fact]
		public void ColumnMenu_HandledClickKeepsTheView() {
			// Marking column-menu clicks as handled stops the menu from applying its action, so
			// the sort stays None.
			view.GridMenuItemClick += (s, e) => e.Handled = e.MenuType == GridMenuType.Column;
			RightClick(Header(size));
			Click("Sort Ascending");
			Assert.Equal(ColumnSortOrder.None, size.SortOrder);
		}

		[Fact]
		public void FooterMenu_SetsTheColumnSummary() {
			RightClick(Find(h => h.HitTest == GridHitTest.Footer && h.Column == size));
			Click("Sum");
			Assert.Equal(SummaryItemType.Sum, size.SummaryItem.SummaryType);
			Assert.Equal("SUM={0:0.##}", size.SummaryItem.DisplayFormat);

			RightClick(Find(h => h.HitTest == GridHitTest.Footer && h.Column == guest));
			// Sum is disabled on the text column Guest, while Count is still offered.
			Assert.False(Item("Sum").Enabled);
			Click("Count");
			Assert.Equal(SummaryItemType.Count, guest.SummaryItem.SummaryType);
		}

		[Fact]
		public void FooterMenu_AddsAGroupSummaryFromAGroupFooter() {
			section.GroupIndex = 0;
			view.ExpandAllGroups();
			// Expanding all groups makes group footers visible; Max there adds one group summary
			// shown under the size column.
			RightClick(Find(h => h.HitTest == GridHitTest.GroupFooter && h.Column == size));
			Click("Max");
			Assert.Equal(1, view.GroupSummary.Count);
			Assert.Equal(SummaryItemType.Max, view.GroupSummary[0].SummaryType);
			Assert.Same(size, view.GroupSummary[0].ShowInGroupColumnFooter);
		}

		[Fact]
		public void GroupPanelMenu_ExpandsCollapsesAndClearsGrouping() {
			RightClick(Find(h => h.HitTest == GridHitTest.GroupPanel));
			Assert.False(Item("Full Expand").Enabled);

			section.GroupIndex = 0;
			RightClick(Find(h => h.HitTest == GridHitTest.GroupPanel));
			Click("Full Expand");
			// Full Expand is enabled once a column is grouped; expanded, the two group rows plus
			// five data rows make 7, and collapsed they make 2.
			Assert.Equal(7, Shown().Count);
			RightClick(Find(h => h.HitTest == GridHitTest.GroupPanel));
			Click("Full Collapse");
			Assert.Equal(2, Shown().Count);
			RightClick(Find(h => h.HitTest == GridHitTest.GroupPanel));
			Click("Clear Grouping");
			Assert.Equal(0, view.GroupedColumns.Count);
			Assert.Equal(5, Shown().Count);
		}
	}
}
