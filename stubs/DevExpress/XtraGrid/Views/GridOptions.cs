// Stand-in for the control suite's grid: the grid view's option sets, enums and event arguments.
using System;
using System.Collections;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils.Menu;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Grid {
	/// <summary>
	/// Holds the grid view's option flags, its menu and focus enums, a snapshot of the grouped
	/// columns, and the event arguments for menu clicks and the filter popup.
	/// </summary>
	public enum DrawFocusRectStyle { None, CellFocus, RowFocus }
	public enum GridMenuType { Column, Footer, Group }
	[Flags]
	public enum MenuOptionsFlags { AllowColumnMenu = 1, AllowFooterMenu = 2, AllowGroupPanelMenu = 4 }

	public class GridOptionsBehavior {
		public bool Editable { get; set; } = true;
		public bool AllowIncrementalSearch { get; set; }
		public bool AllowOnlyOneMasterRowExpanded { get; set; }
		public bool AutoSelectAllInEditor { get; set; }
		public bool AutoUpdateTotalSummary { get; set; } = true;
		public bool ShowAllTableValuesInFilterPopup { get; set; }
		public bool UseNewCustomFilterDialog { get; set; }
	}
	public class GridOptionsCustomization {
		public bool AllowFilter { get; set; } = true;
		public bool AllowGroup { get; set; } = true;
		public bool AllowRowSizing { get; set; }
	}
	public class GridOptionsDetail {
		public bool AllowZoomDetail { get; set; }
		public bool EnableMasterViewMode { get; set; }
	}
	public class GridOptionsMenu {
		public bool EnableColumnMenu { get; set; } = true;
		public bool EnableFooterMenu { get; set; } = true;
		public bool EnableGroupPanelMenu { get; set; } = true;
	}
	public class GridOptionsNavigation {
		public bool AutoMoveRowFocus { get; set; }
		public bool UseTabKey { get; set; }
	}
	public class GridOptionsPrint {
		public bool AutoWidth { get; set; } = true;
		public bool ExpandAllDetails { get; set; }
		public bool PrintFilterInfo { get; set; }
		public bool PrintHorzLines { get; set; } = true;
		public bool PrintVertLines { get; set; } = true;
		public bool UsePrintStyles { get; set; }
	}
	public class GridOptionsView {
		public bool AutoCalcPreviewLineCount { get; set; }
		public bool ColumnAutoWidth { get; set; } = true;
		public bool RowAutoHeight { get; set; }
		public bool ShowDetailButtons { get; set; }
		public bool ShowFilterPanel { get; set; }
		public bool ShowFooter { get; set; }
		public bool ShowGroupPanel { get; set; } = true;
		public bool ShowGroupedColumns { get; set; }
		public bool ShowHorzLines { get; set; } = true;
		/// <summary>
		/// This defaults to false here, while the real grid view shows the row indicator by
		/// default.
		/// </summary>
		public bool ShowIndicator { get; set; }
		public bool ShowNewItemRow { get; set; }
		public bool ShowPreview { get; set; }
		public bool ShowVertLines { get; set; } = true;
	}

	public class GroupedColumnCollection : CollectionBase {
		internal GroupedColumnCollection(IEnumerable columns) { foreach (GridColumn c in columns) List.Add(c); }
		public GridColumn this[int index] { get { return (GridColumn)List[index]; } }
	}

	/// <summary>The filter drop-down of a column: four special entries, then the column's values.</summary>
	public class FilterPopupListBoxEventArgs : EventArgs {
		public FilterPopupListBoxEventArgs(GridColumn column, RepositoryItemComboBox comboBox) {
			Column = column;
			ComboBox = comboBox;
		}
		public GridColumn Column { get; private set; }
		public RepositoryItemComboBox ComboBox { get; private set; }
	}
	public delegate void FilterPopupListBoxEventHandler(object sender, FilterPopupListBoxEventArgs e);

	/// <summary>A click on a grid menu item; Handled stops the default action.</summary>
	public class GridMenuItemClickEventArgs : EventArgs {
		public GridMenuItemClickEventArgs(GridColumn column, GridGroupSummaryItemCollection summaryItems, GridSummaryItem summaryItem, SummaryItemType summaryType, string summaryFormat, GridMenuType menuType, MenuItem menuItem) {
			Column = column;
			SummaryItems = summaryItems;
			SummaryItem = summaryItem;
			SummaryType = summaryType;
			SummaryFormat = summaryFormat;
			MenuType = menuType;
			MenuItem = menuItem;
			DXMenuItem = new DXMenuItem(menuItem == null ? "" : menuItem.Text);
		}
		public GridColumn Column { get; private set; }
		public GridGroupSummaryItemCollection SummaryItems { get; private set; }
		public GridSummaryItem SummaryItem { get; set; }
		public SummaryItemType SummaryType { get; set; }
		public string SummaryFormat { get; set; }
		public GridMenuType MenuType { get; private set; }
		public MenuItem MenuItem { get; private set; }
		public DXMenuItem DXMenuItem { get; private set; }
		public bool Handled { get; set; }
	}
	public delegate void GridMenuItemClickEventHandler(object sender, GridMenuItemClickEventArgs e);
}
