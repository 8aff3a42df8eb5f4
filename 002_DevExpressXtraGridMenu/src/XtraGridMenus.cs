/*
 * Replaces a grid's built-in popups with bar-manager menus. Attaching a GridControl turns off the
 * column, footer and group-panel menus of its grid views and hooks its MouseDown. On a right
 * click, the handler finds the grid view under the pointer and hit-tests it. Depending on
 * MenuOptions, it then initializes and shows the footer, group-panel or column menu at the mouse
 * position. All three menus share one BarManager and one image list built in the constructor, and
 * each XtraGridMenuItem registers itself with that manager.
 */
using System;
using System.ComponentModel;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Menu;
using DevExpress.Utils.Controls;
using DevExpress.Utils.Serializing;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraGrid.Localization;
using System.Reflection;
using DevExpress.Utils.Editors;
using System.Drawing.Design;

namespace DevExpress.XtraGrid.Menu {
	public class XtraGridMenus : System.ComponentModel.Component   {
		GridControl gridControl;
		DevExpress.XtraBars.BarManager manager;
		System.Windows.Forms.ImageList imageList;
		
		XtraGridFooterMenu xFMenu;
		XtraGridGroupPanelMenu xPMenu;
		XtraGridColumnMenu xCMenu;
		
		DevExpress.XtraGrid.Views.Grid.MenuOptionsFlags menuOptions;

		public XtraGridMenus() {
			// The image list is built and attached before the menus are created, so item image
			// indices resolve against it.
			this.menuOptions = DefaultMenuOptions;
			this.gridControl = null;

			manager = new DevExpress.XtraBars.BarManager();
			this.manager.DockingEnabled = false;
			
			this.CreateImageList();
			this.manager.Images = imageList;

			xFMenu = new XtraGridFooterMenu(this.manager);
			xPMenu = new XtraGridGroupPanelMenu(this.manager);
			xCMenu = new XtraGridColumnMenu(this.manager);
		}

		protected override void Dispose(bool disposing) {
			if(disposing) {
				// Setting GridControl to null first unhooks MouseDown from the grid; only then are
				// the menus, manager and images disposed.
				GridControl = null;
				xFMenu.Dispose();
				xPMenu.Dispose();
				xCMenu.Dispose();
				manager.Dispose();
				imageList.Dispose();
			}
			base.Dispose(disposing);
		}
		
		void AddNewImagesToImageList(string name, System.Reflection.Assembly assembly, System.Windows.Forms.ImageList images) {
			// Loads a 16x16 image strip from the assembly resource and appends each image, so new
			// indices continue after those already in the list.
			System.Windows.Forms.ImageList imageListEx = ImageHelper.CreateImageListFromResources(name, assembly, new System.Drawing.Size(16, 16));
			
			for (int i = 0; i < imageListEx.Images.Count; i++) {
				images.Images.Add(imageListEx.Images[i]);
			}
		}
		
		void CreateImageList() {
			// Footer images come first, then column images, then group-panel images; menu item
			// image indices refer to this combined order.
			this.imageList = ImageHelper.CreateImageListFromResources("DevExpress.XtraGrid.Images.GridFooterMenu.bmp", typeof(GridFooterMenu).Assembly, new System.Drawing.Size(16, 16));

			AddNewImagesToImageList("DevExpress.XtraGrid.Images.GridColumnMenu.bmp", typeof(GridColumnMenu).Assembly, imageList);
			AddNewImagesToImageList("DevExpress.XtraGrid.Images.GridGroupMenu.bmp", typeof(GridGroupPanelMenu).Assembly, imageList);
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public DevExpress.XtraBars.BarManager Manager { get { return manager; } }

		[DefaultValue(null)]
		public GridControl GridControl {
			get { return gridControl; }
			// Assigning the same grid again does nothing; otherwise the old grid is unhooked and
			// the new one configured.
			set {
				if (gridControl != value) {
					if(gridControl != null)
						gridControl.MouseDown -= new System.Windows.Forms.MouseEventHandler(gridControl_MouseDown);

					gridControl = value;
					if (gridControl != null) {
						// Only the views present in grid.Views at this moment get their built-in
						// menus switched off.
						SetGridMenuOptions(gridControl);
						// The manager's form is also set again on every right click.
						manager.Form = gridControl.FindForm();
						gridControl.MouseDown += new System.Windows.Forms.MouseEventHandler(gridControl_MouseDown);
					}
				}
			}
		}

		void SetGridMenuOptions(GridControl grid) {
			foreach(BaseView v in grid.Views) {
				if (v is DevExpress.XtraGrid.Views.Grid.GridView) {
					(v as DevExpress.XtraGrid.Views.Grid.GridView).OptionsMenu.EnableColumnMenu = false;
					(v as DevExpress.XtraGrid.Views.Grid.GridView).OptionsMenu.EnableFooterMenu = false;
					(v as DevExpress.XtraGrid.Views.Grid.GridView).OptionsMenu.EnableGroupPanelMenu = false;
				}
			}
		}
		
		DevExpress.XtraGrid.Views.Grid.MenuOptionsFlags DefaultMenuOptions { get { return DevExpress.XtraGrid.Views.Grid.MenuOptionsFlags.AllowColumnMenu | DevExpress.XtraGrid.Views.Grid.MenuOptionsFlags.AllowFooterMenu | DevExpress.XtraGrid.Views.Grid.MenuOptionsFlags.AllowGroupPanelMenu; } }
			
		/// <summary>
		/// Lets the designer serialize MenuOptions only when it differs from all three menus being
		/// allowed.
		/// </summary>
		internal bool ShouldSerializeMenuOptions() { return MenuOptions != DefaultMenuOptions; }
		[XtraSerializableProperty, Editor(typeof(AttributesEditor), typeof(UITypeEditor))]
		public DevExpress.XtraGrid.Views.Grid.MenuOptionsFlags MenuOptions {
			get { return menuOptions; }
			set { 
				if(MenuOptions != value) {
					menuOptions = value;
				}
			}
		}

		public bool IsMenuOption(DevExpress.XtraGrid.Views.Grid.MenuOptionsFlags option) {
			// True when any bit of option is set; for example, AllowFooterMenu|AllowColumnMenu
			// matches if either one is enabled.
			return (MenuOptions & option) != 0;
		}
	

		void gridControl_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e) {	
			if ((e.Button & System.Windows.Forms.MouseButtons.Right) > 0) {
				GridControl grid = sender as GridControl;
				if (grid == null) return;
				
				manager.Form = grid.FindForm();

				GridHitInfo hitInfo;
				GridView curView = null;
				// Scans the grid views whose rectangle contains the point and stops at the first
				// with a real hit. If none has a hit, the last containing view is kept.
				foreach(BaseView v in grid.Views) {
					if (v is DevExpress.XtraGrid.Views.Grid.GridView) {
						if (v.ViewRect.Contains(e.X, e.Y)) {
							curView = v as DevExpress.XtraGrid.Views.Grid.GridView;
							hitInfo = curView.CalcHitInfo(new System.Drawing.Point(e.X, e.Y));
							if (hitInfo.HitTest != GridHitTest.None) break;
						}
					}
				}
				if (curView == null) return;

				bool hide = false;
				hitInfo = curView.CalcHitInfo(new System.Drawing.Point(e.X, e.Y));

				if (IsMenuOption(MenuOptionsFlags.AllowFooterMenu)) {
					if (hitInfo.HitTest == GridHitTest.Footer) {
						// A plain footer passes a null collection, so the footer menu works on the
						// column's own summary item; a group footer passes the view's group
						// summary collection.
						xFMenu.InitMenu(hitInfo.Column, null);
						hide = true;
					}
					
					if (hitInfo.HitTest == GridHitTest.GroupFooter && IsMenuOption(MenuOptionsFlags.AllowFooterMenu)) {
						xFMenu.InitMenu(hitInfo.Column, curView.GroupSummary);
						hide = true;
					}
					if (hide) xFMenu.ShowPopup(System.Windows.Forms.Control.MousePosition);
				}
				
				if (IsMenuOption(MenuOptionsFlags.AllowGroupPanelMenu) && hitInfo.HitTest == GridHitTest.GroupPanel) {
					xPMenu.InitMenu(curView);
					xPMenu.ShowPopup(System.Windows.Forms.Control.MousePosition);
					hide = true;
				}

				if (IsMenuOption(MenuOptionsFlags.AllowColumnMenu)) {
					// Covers a column header, the column panel and a grouped column in the group
					// panel.
					if (hitInfo.InColumnPanel || hitInfo.InColumn || hitInfo.InGroupColumn) {
						xCMenu.InitMenu(hitInfo.Column, curView);
						xCMenu.ShowPopup(System.Windows.Forms.Control.MousePosition);
						hide = true;
					}
				}
				// hide records that some menu was shown; only then is HideException thrown, after
				// the popup is opened.
				if (hide) throw new DevExpress.Utils.HideException();
			}
		}
	}
	
	#region class XtraGridMenuItem
	/// <summary>
	/// Bar button that adds itself to the manager's Items when constructed and sets its caption,
	/// click handler and image index. The shorter constructors default to no handler, image -1 and
	/// Check style. Check style lets the menus set Down to show a pressed state; passing false for
	/// check gives the Default style.
	/// </summary>
	class XtraGridMenuItem : DevExpress.XtraBars.BarButtonItem {
		public XtraGridMenuItem(DevExpress.XtraBars.BarManager manager, string s): 
			this(manager, s, null, -1, true) {}

		public XtraGridMenuItem(DevExpress.XtraBars.BarManager manager, string s, DevExpress.XtraBars.ItemClickEventHandler e): 
			this(manager, s, e, -1, true) {}

		public XtraGridMenuItem(DevExpress.XtraBars.BarManager manager, string s, DevExpress.XtraBars.ItemClickEventHandler e, int imageIndex): 
			this(manager, s, e, imageIndex, true) {}

		public XtraGridMenuItem(DevExpress.XtraBars.BarManager manager, string s, DevExpress.XtraBars.ItemClickEventHandler e, int imageIndex, bool check) {
			manager.Items.Add(this);
			Caption = s;
			ItemClick += e;
			ImageIndex = imageIndex;
			ButtonStyle = check ? DevExpress.XtraBars.BarButtonStyle.Check : DevExpress.XtraBars.BarButtonStyle.Default;
		}
	}
	#endregion class XtraGridMenuItem
}
