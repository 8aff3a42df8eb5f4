/*
 * Builds and drives the right-click popup for one grid column. The constructor creates the sort,
 * group, column chooser, best-fit, clear-filter and best-fit-all buttons once. InitMenu binds the
 * menu to a column and view just before it is shown, and InitMenuEx sets which buttons are enabled
 * or pressed. Each click handler first offers the click to the view's menu-item-click event
 * through DoMenuClick, then acts on the stored column. The gColumn and sGridView fields carry
 * state from InitMenu to the handlers, so InitMenu has to run before every popup.
 */
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Localization;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Menu;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraBars;
using DevExpress.Data;

namespace DevExpress.XtraGrid.Menu {
	[ToolboxItem(false)]
	class XtraGridColumnMenu : DevExpress.XtraBars.PopupMenu {
		XtraGridMenuItem itemGroup;
		XtraGridMenuItem itemColumns;
		XtraGridMenuItem itemFilter;
		XtraGridMenuItem itemClearFilter;
		XtraGridMenuItem itemBestFit;
		XtraGridMenuItem itemBestFitColumn;
		
		/// <summary>
		/// Item order fixes the ItemLinks indices used below: 0 ascending, 1 descending, 2 group, 3
		/// column chooser, 4 best fit column, 5 clear filter, 6 best fit all. itemFilter is created
		/// but held only in its field. The trailing number of each item is its image index.
		/// </summary>
		public XtraGridColumnMenu(DevExpress.XtraBars.BarManager manager) {
			Manager = manager;
			AddItem(new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuColumnSortAscending), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedSortAscending), 5));
			AddItem(new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuColumnSortDescending), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedSortDescending), 6));			
			// The caption starts empty; InitMenuEx sets it to Group or UnGroup each time the menu
			// opens.
			itemGroup = new XtraGridMenuItem(manager, "", new DevExpress.XtraBars.ItemClickEventHandler(OnClickedGroup), 7, false);
			AddItem(itemGroup);
			itemColumns = new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuColumnColumnCustomization), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedColumnCustomization), 8, false);
			AddItem(itemColumns);
			itemBestFitColumn = new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuColumnBestFit), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedBestFit), 9, false);
			AddItem(itemBestFitColumn);
			itemFilter = new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuColumnFilterEditor), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedFilter), 10);
			itemClearFilter = new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuColumnClearFilter), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedClearFilter), 11, false);
			AddItem(itemClearFilter);
			itemBestFit = new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuColumnBestFitAllColumns), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedBestFitAll), -1, false);
			AddItem(itemBestFit);

			// Separators are drawn above the group item, clear filter and best fit all.
			ItemLinks[2].BeginGroup = true;
			ItemLinks[5].BeginGroup = true;
			ItemLinks[6].BeginGroup = true;
		}
		
		public void InitMenu(GridColumn col, GridView sView) {
			gColumn = col;
			sGridView = sView;
			// InitMenuEx later re-enables these whenever a column is bound and disables them again
			// when sorting is not allowed, so their final state is decided there.
			ItemLinks[0].Item.Enabled = ItemLinks[1].Item.Enabled = this.sGridView.CanSortColumn(col);
			InitMenuEx();
		}

		void InitMenuEx() {
			// Each button is reset first: with no column, all of them start disabled, and none is
			// pressed, so no pressed or enabled state from the previous popup carries over.
			for(int i = 0; i < ItemLinks.Count; i++) {
				ItemLinks[i].Item.Enabled = gColumn != null;
				((DevExpress.XtraBars.BarButtonItem)ItemLinks[i].Item).Down = false;
			}
			itemColumns.Enabled = sGridView != null;
			itemFilter.Enabled = false;
			itemBestFit.Enabled = sGridView != null;
			
			// index picks the sort button to show pressed: 0 for ascending, 1 for descending, and
			// -1 for unsorted. These values match the ItemLinks order set in the constructor.
			int index = -1;
			if (gColumn != null) {
				itemBestFitColumn.Enabled = sGridView.CanResizeColumn(gColumn);
				if (gColumn.SortOrder == ColumnSortOrder.Ascending) index = 0;
				if (gColumn.SortOrder == ColumnSortOrder.Descending) index = 1;
				// A GroupIndex of -1 means the column is not grouped, so the item offers Group,
				// disabled if the view forbids grouping this column; otherwise it offers UnGroup.
				if (gColumn.GroupIndex == -1) {
					itemGroup.Caption = GridLocalizer.Active.GetLocalizedString(GridStringId.MenuColumnGroup);
					if (!sGridView.CanGroupColumn(gColumn)) itemGroup.Enabled = false;
				}
				else {
					itemGroup.Caption = GridLocalizer.Active.GetLocalizedString(GridStringId.MenuColumnUnGroup);
				}
				
				// Clear filter is enabled only when the column's filter string is non-empty.
				itemClearFilter.Enabled = gColumn.FilterInfo.FilterString != "";
			}
			if (index != -1) {
				((DevExpress.XtraBars.BarButtonItem)ItemLinks[index].Item).Down = true;
			}
			if (sGridView != null && gColumn != null) {
				if (!sGridView.CanSortColumn(gColumn)) {
					ItemLinks[0].Item.Enabled = false;
					ItemLinks[1].Item.Enabled = false;
				}
				if (sGridView.OptionsCustomization.AllowFilter) {
					itemFilter.Enabled = true;
				}
				// The filter item's pressed state follows whether the view would show a filter
				// button for this column.
				itemFilter.Down = sGridView.CanShowFilterButton(gColumn);
			}
		}
		
		// privates
		GridColumn gColumn;
		GridView sGridView;
		
		#region event handlers
		void OnClickedSortAscending(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			// DoMenuClick returns true when a subscriber handled the click or when no view is
			// bound; the built-in sort is then skipped.
			if (DoMenuClick(gColumn, new MenuItem(e.Item.Caption))) return;
			if (!gColumn.View.CanSortColumn(gColumn)) return;
			gColumn.SortOrder = ColumnSortOrder.Ascending;
		}
		void OnClickedSortDescending(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			if (DoMenuClick(gColumn, new MenuItem(e.Item.Caption))) return;
			if (!gColumn.View.CanSortColumn(gColumn)) return;
			gColumn.SortOrder = ColumnSortOrder.Descending;
		}
		void OnClickedGroup(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			if (DoMenuClick(gColumn, new MenuItem(e.Item.Caption))) return;
			if (!gColumn.View.CanGroupColumn(gColumn)) return;
			// Grouping appends the column after the already grouped ones; for example, with two
			// grouped columns it gets GroupIndex 2. Ungrouping sets -1 and puts the column first
			// among the visible columns.
			if (gColumn.GroupIndex == -1) {
				if (sGridView == null) gColumn.GroupIndex = 0;
				else gColumn.GroupIndex = sGridView.GroupedColumns.Count;
			}
			else {
				gColumn.GroupIndex = -1;
				gColumn.VisibleIndex = 0;
			}
		}
		void OnClickedColumnCustomization(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			if (DoMenuClick(gColumn, new MenuItem(e.Item.Caption))) return;
			sGridView.ColumnsCustomization();
		}
		void OnClickedBestFit(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			if (DoMenuClick(gColumn, new MenuItem(e.Item.Caption))) return;
			gColumn.BestFit();
		}
		void OnClickedBestFitAll(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			if (DoMenuClick(gColumn, new MenuItem(e.Item.Caption))) return;
			sGridView.BestFitColumns();
		}
		void OnClickedFilter(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			if (DoMenuClick(gColumn, new MenuItem(e.Item.Caption))) return;
			// Toggles the Filtered option bit, then calls LayoutChanged so the view redraws with
			// the new option.
			if (gColumn.IsOption(ColumnOptions.Filtered))
				gColumn.Options &= ~ColumnOptions.Filtered;
			else
				gColumn.Options |= ColumnOptions.Filtered;
			sGridView.LayoutChanged();
		}

		void OnClickedClearFilter(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			if (DoMenuClick(gColumn, new MenuItem(e.Item.Caption))) return;
			gColumn.ClearFilter();
		}
		#endregion

		/// <summary>
		/// Wraps the click in Column-type event args with no summary data and raises it on the
		/// view, returning its Handled flag.
		/// </summary>
		bool DoMenuClick(GridColumn column, MenuItem mitem) {
			if (sGridView != null) {
				GridMenuItemClickEventArgs e = new GridMenuItemClickEventArgs(column, null, null, SummaryItemType.Custom, "", GridMenuType.Column, mitem);
				sGridView.InvokeMenuItemClick(e);
				return e.Handled;
			}
			return true;
		}
	}
}
