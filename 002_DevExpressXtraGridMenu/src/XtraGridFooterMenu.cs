/*
 * Builds the footer popup that picks a column's summary function: Sum, Min, Max, Count, Average or
 * None. InitMenu binds a column plus either a group-summary collection or the column's own summary
 * item. InitMenuEx then enables the buttons and presses the one matching the current summary type.
 * A click goes through the view's menu-item-click event, and if no subscriber handles it,
 * SetSummaryType applies it. The fields gsItem, gsItems, gColumn and SumExist carry the state from
 * InitMenu to the click, so InitMenu must run before each popup.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Collections;
using DevExpress.Data;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Localization;

namespace DevExpress.XtraGrid.Menu {
	[ToolboxItem(false)]
	class XtraGridFooterMenu : DevExpress.XtraBars.PopupMenu {
		
		// public function
		public XtraGridFooterMenu(DevExpress.XtraBars.BarManager manager) {
			
			Manager = manager;

			itemSum = new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuFooterSum), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedSum), 0);			
			AddItem(itemSum);			
			AddItem(new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuFooterMin), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedMin), 1));
			AddItem(new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuFooterMax), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedMax), 2));
			AddItem(new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuFooterCount), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedCount), 3));			
			itemAvr = new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuFooterAverage), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedAvr), 4);			
			AddItem(itemAvr);
			AddItem(new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuFooterNone), new DevExpress.XtraBars.ItemClickEventHandler(OnClickedNone)));
			// Indices 0 to 4 match menuItemDescription; None sits at 5, below a separator.
			ItemLinks[5].BeginGroup = true;			
		}

		/// <summary>
		/// With a collection, the first group summary whose footer column handle equals the
		/// column's handle is taken, or none if nothing matches. With a null collection, the
		/// column's own summary item is used. SumExist records whether a column was hit.
		/// </summary>
		public void InitMenu(GridColumn col, GridGroupSummaryItemCollection gsi) {
			gColumn = col;
			gsItems = gsi;
			gsItem = null;
			if (col != null) {
				if (gsi != null) {
					foreach(GridGroupSummaryItem g in gsi) {
						if (g.ShowInGroupColumnFooter != null && g.ShowInGroupColumnFooter.ColumnHandle == col.ColumnHandle) {
							gsItem = g;
							break;
						}
					}
				}
				else {
					gsItem = col.SummaryItem;
				}
				SumExist = true;
			}
			else {
				SumExist = false;
			}
			InitMenuEx();
		}

		/// <summary>
		/// Sum and Average are offered only for value-type columns, such as int or decimal, and not
		/// for string.
		/// </summary>
		bool SumEnabled(Type t) { return t.IsValueType; }
		
		void InitMenuEx() {
			for(int i = 0; i < ItemLinks.Count; i++) {
				DevExpress.XtraBars.BarButtonItem btn = (DevExpress.XtraBars.BarButtonItem)ItemLinks[i].Item;
				btn.Down = false;
				// Every button is enabled only when a column was hit, and none stays pressed from
				// the previous popup.
				ItemLinks[i].Item.Enabled = SumExist;
			}
			if (gColumn != null) {
				bool enabled = SumEnabled(gColumn.ColumnType);
				itemSum.Enabled = enabled;
				itemAvr.Enabled = enabled;
			}
			int index = -1;
			if (gsItem != null) {
				// Maps the current summary type to its button index. A type absent from the list,
				// such as None, gives -1 and so presses None at index 5.
				index = menuItemDescription.IndexOf(gsItem.SummaryType);
			}
			if (index == -1) index = 5;

			DevExpress.XtraBars.BarButtonItem curBtn = (DevExpress.XtraBars.BarButtonItem)ItemLinks[ index ].Item;
			curBtn.Down = true;
		}

		// privates
		GridSummaryItem gsItem;
		GridGroupSummaryItemCollection gsItems;
		GridColumn gColumn;
		XtraGridMenuItem itemSum;
		XtraGridMenuItem itemAvr;
		bool SumExist = false;
		
		static ArrayList menuItemDescription;
		
		static XtraGridFooterMenu() {
			menuItemDescription = new ArrayList(new object[] {SummaryItemType.Sum, SummaryItemType.Min, SummaryItemType.Max, SummaryItemType.Count, SummaryItemType.Average});
		}
	
		/// <summary>
		/// With no existing item, a new one is added to gsItems and taken as the last element;
		/// otherwise only its type changes. Either way the display format is set. SumExist is then
		/// cleared, so a further click before the next InitMenu changes nothing.
		/// </summary>
		void SetSummaryType(GridSummaryItem i, SummaryItemType type, string s) {
			if (SumExist) {
				if (i == null) {
					gsItems.Add(type, gColumn.FieldName, gColumn);
					i = gsItems[gsItems.Count - 1];
				}else {
					i.SummaryType = type;
				}	
				i.DisplayFormat = s;
			}
			SumExist = false;
		}

		void OnClickedSum(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			DoMenuClick(gsItem, SummaryItemType.Sum, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuFooterSumFormat), new MenuItem(e.Item.Caption));
		}
		void OnClickedMin(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			DoMenuClick(gsItem, SummaryItemType.Min, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuFooterMinFormat), new MenuItem(e.Item.Caption));
		}
		void OnClickedMax(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			DoMenuClick(gsItem, SummaryItemType.Max, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuFooterMaxFormat), new MenuItem(e.Item.Caption));
		}
		void OnClickedCount(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			DoMenuClick(gsItem, SummaryItemType.Count, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuFooterCountFormat), new MenuItem(e.Item.Caption));
		}
		void OnClickedAvr(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			DoMenuClick(gsItem, SummaryItemType.Average, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuFooterAvgFormat), new MenuItem(e.Item.Caption));
		}
		void OnClickedNone(object sender, DevExpress.XtraBars.ItemClickEventArgs e) {
			// None carries an empty display format.
			DoMenuClick(gsItem, SummaryItemType.None, "", new MenuItem(e.Item.Caption));
		}

		/// <summary>
		/// Only a column in a GridView raises the event. The summary item, type and format applied
		/// afterwards are read back from the args, so a subscriber can alter them without setting
		/// Handled.
		/// </summary>
		void DoMenuClick(GridSummaryItem item, SummaryItemType type, string format, MenuItem mitem) {
			if (gColumn != null && gColumn.View is GridView) {
				GridView view = gColumn.View as GridView;
				GridMenuItemClickEventArgs e = new GridMenuItemClickEventArgs(gColumn, gsItems, item, type, format, GridMenuType.Footer, mitem);
				view.InvokeMenuItemClick(e);
				if (!e.Handled) 
					SetSummaryType(e.SummaryItem, e.SummaryType, e.SummaryFormat);
			}
		}
	}
}
