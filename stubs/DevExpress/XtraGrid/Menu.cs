// Stand-in for the control suite's grid: the grid's own column header menu. Its items raise GridMenuItemClick first.
using System;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Localization;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid.Menu {
	/// <summary>
	/// Items: 0 sort ascending, 1 sort descending, 2 group/ungroup, 3 group panel, 4 column customization,
	/// 5 best fit, 6 clear filter. The event's MenuItem carries that index.
	/// </summary>
	public class GridColumnMenu : ContextMenuStrip {
		readonly ContextMenu items = new ContextMenu();

		public GridColumnMenu(GridView view, GridColumn column) {
			GridLocalizer loc = GridLocalizer.Active;
			bool col = column != null;
			Add(view, column, loc.GetLocalizedString(GridStringId.MenuColumnSortAscending), col && view.CanSortColumn(column), col && column.SortOrder == ColumnSortOrder.Ascending, () => column.SortOrder = ColumnSortOrder.Ascending);
			Add(view, column, loc.GetLocalizedString(GridStringId.MenuColumnSortDescending), col && view.CanSortColumn(column), col && column.SortOrder == ColumnSortOrder.Descending, () => column.SortOrder = ColumnSortOrder.Descending);
			bool grouped = col && column.GroupIndex >= 0;
			Add(view, column, loc.GetLocalizedString(grouped ? GridStringId.MenuColumnUnGroup : GridStringId.MenuColumnGroup), col && view.CanGroupColumn(column), false, () => column.GroupIndex = grouped ? -1 : view.GroupedColumns.Count);
			Add(view, column, loc.GetLocalizedString(GridStringId.MenuColumnGroupBox), true, view.OptionsView.ShowGroupPanel, () => { view.OptionsView.ShowGroupPanel = !view.OptionsView.ShowGroupPanel; view.LayoutChanged(); });
			Add(view, column, loc.GetLocalizedString(GridStringId.MenuColumnColumnCustomization), true, false, view.ColumnsCustomization);
			Add(view, column, loc.GetLocalizedString(GridStringId.MenuColumnBestFit), col, false, () => column.BestFit());
			Add(view, column, loc.GetLocalizedString(GridStringId.MenuColumnClearFilter), col && column.FilterInfo.FilterString != "", false, () => column.ClearFilter());
		}

		void Add(GridView view, GridColumn column, string caption, bool enabled, bool check, Action action) {
			MenuItem item = items.MenuItems.Add(caption);
			ToolStripMenuItem shown = new ToolStripMenuItem(caption) { Enabled = enabled, Checked = check };
			shown.Click += delegate {
				GridMenuItemClickEventArgs e = new GridMenuItemClickEventArgs(column, null, null, SummaryItemType.Custom, "", GridMenuType.Column, item);
				view.InvokeMenuItemClick(e);
				if (!e.Handled) action();
			};
			Items.Add(shown);
		}
	}

	/// <summary>Named for its assembly, which holds the footer menu's images.</summary>
	public class GridFooterMenu {}
	/// <summary>Named for its assembly, which holds the group panel menu's images.</summary>
	public class GridGroupPanelMenu {}
}
