/*
 * Builds a popup menu for a grid view's group panel, with items to expand all groups, collapse all
 * groups or clear grouping. InitMenu binds the target view and must run before the menu is shown.
 * Each click goes through DoMenuClick, and the built-in action runs only if no handler marks the
 * click handled.
 */
using System.ComponentModel;
using Collections = System.Collections;
using System.Windows.Forms;

using DevExpress.XtraBars;

using DevExpress.Data;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Menu;
using DevExpress.XtraGrid.Localization;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid.Menu {
	[ToolboxItem(false)]
	class XtraGridGroupPanelMenu : PopupMenu {
		GridView sGridView;
		public XtraGridGroupPanelMenu(BarManager manager) {
			this.Manager = manager;
			AddItem(new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuGroupPanelFullExpand),
				new ItemClickEventHandler(this.OnClickedFullExpand), 12, false));
			AddItem(new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuGroupPanelFullCollapse),
				new ItemClickEventHandler(this.OnClickedFullCollapse), 13, false));
			AddItem(new XtraGridMenuItem(manager, GridLocalizer.Active.GetLocalizedString(GridStringId.MenuGroupPanelClearGrouping),
				new ItemClickEventHandler(this.OnClickedClearGrouping), 14, false));
			// BeginGroup on the third link separates Clear Grouping from the expand and collapse
			// items.
			this.ItemLinks[2].BeginGroup = true;
		}
		public void InitMenu(GridView sView) {
			this.sGridView = sView;
			for(int i = 0; i < ItemLinks.Count; i++)
				ItemLinks[i].Item.Enabled = (sGridView != null);
			if(sGridView != null)
				for(int i = 0; i < ItemLinks.Count; i++)
					ItemLinks[i].Item.Enabled =(sGridView.GroupedColumns.Count == 0 ? false : true);
		}
		void OnClickedFullExpand(object sender, ItemClickEventArgs e) {
			if(DoMenuClick(new MenuItem(e.Item.Caption))) return;
			sGridView.ExpandAllGroups();
		}
		void OnClickedFullCollapse(object sender, ItemClickEventArgs e) {
			if(DoMenuClick(new MenuItem(e.Item.Caption))) return;
			sGridView.CollapseAllGroups();
		}
		void OnClickedClearGrouping(object sender, ItemClickEventArgs e) {
			if(DoMenuClick(new MenuItem(e.Item.Caption))) return;
			sGridView.ClearGrouping();
		}
		bool DoMenuClick(MenuItem mitem) {
			if(sGridView != null) {
				// The click is raised as a Group menu event, carrying only the item's caption.
				GridMenuItemClickEventArgs args = new GridMenuItemClickEventArgs(null, null, null, DevExpress.Data.SummaryItemType.Custom, "", GridMenuType.Group, mitem);
				sGridView.InvokeMenuItemClick(args);
				return args.Handled;
			}
			// With no bound view the click counts as handled, so the handlers return before
			// touching the null view.
			return true;
		}
	}
}
