// Stand-in for the WinForms control suite: DevExpress.XtraBars. Bars become Windows Forms menu strips, tool strips
// and status strips placed in the form's bar dock controls; items become strip items, and a popup menu a context menu.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars {
	public enum BarButtonStyle { Default, Check, DropDown }
	[Flags]
	public enum BarCanDockStyle { Floating = 1, Left = 2, Top = 4, Right = 8, Bottom = 16, All = 31 }
	public enum BarDockStyle { None, Left, Top, Right, Bottom }
	public enum BarItemPaintStyle { Standard, Caption, CaptionInMenu, CaptionGlyph }
	public enum BarItemVisibility { Always, Never, OnlyInToolbars }
	[Flags]
	public enum BarLinkUserDefines { None = 0, Caption = 1, Glyph = 2, PaintStyle = 4, Width = 8 }
	public enum BarStaticItemSize { None, Content, Spring }

	public class AppearanceOptions {
		public bool UseForeColor { get; set; }
	}
	public class AppearanceObject {
		public Color ForeColor { get; set; }
		public AppearanceOptions Options { get; } = new AppearanceOptions();
	}
	public class DockingAppearances {
		public AppearanceObject FloatSite { get; } = new AppearanceObject();
	}
	public class BarAndDockingController : Component, ISupportInitialize {
		public DockingAppearances AppearancesDocking { get; } = new DockingAppearances();
		public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
		public string PaintStyleName { get; set; }
		public void BeginInit() {
		}
		public void EndInit() {
		}
	}
	public class DefaultBarAndDockingController : Component {
		public DefaultBarAndDockingController(IContainer container) {
			if(container != null) container.Add(this);
		}
		public BarAndDockingController Controller { get; } = new BarAndDockingController();
	}
	public class BarOptions {
		public bool AllowDelete { get; set; }
		public bool AllowQuickCustomization { get; set; }
		public bool DisableClose { get; set; }
		public bool DisableCustomization { get; set; }
		public bool DrawDragBorder { get; set; }
		public bool DrawSizeGrip { get; set; }
		public bool MultiLine { get; set; }
		public bool RotateWhenVertical { get; set; }
		public bool UseWholeRow { get; set; }
	}
	public class BarManagerCategory {
		/// <summary>
		/// The name and guid are dropped in this stub, which keeps nothing; a DevExpress category
		/// keeps them as its Name and Guid.
		/// </summary>
		public BarManagerCategory(string name, Guid guid) {
		}
	}
	public class BarManagerCategoryCollection : CollectionBase {
		public void AddRange(BarManagerCategory[] categories) {
			foreach(BarManagerCategory c in categories) List.Add(c);
		}
	}

	public class ItemClickEventArgs : EventArgs {
		public ItemClickEventArgs(BarItem item, BarItemLink link) {
			Item = item;
			Link = link;
		}
		public BarItem Item { get; private set; }
		public BarItemLink Link { get; private set; }
	}
	public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

	public class BarItemLink {
		public BarItemLink(BarItem item) {
			Item = item;
		}
		public BarItem Item { get; private set; }
		public bool BeginGroup { get; set; }
	}
	public class BarItemLinkCollection : CollectionBase {
		internal int Add(BarItemLink link) {
			return List.Add(link);
		}
		public BarItemLink this[int index] {
			get { return (BarItemLink)List[index]; }
		}
	}

	/// <summary>A link of a bar, sub-menu or popup menu to an item, as the designer writes it.</summary>
	public class LinkPersistInfo {
		public LinkPersistInfo(BarItem item) : this(item, false) {
		}
		public LinkPersistInfo(BarItem item, bool beginGroup) {
			Item = item;
			BeginGroup = beginGroup;
			Visible = true;
		}
		/// <summary>
		/// This stub uses only beginGroup, visible and, when the Width flag and useWidth are both
		/// set, width. The caption argument is ignored, unlike DevExpress, where a link whose user
		/// defines include Caption shows that caption instead of the item's own.
		/// </summary>
		public LinkPersistInfo(BarLinkUserDefines userDefines, BarItem item, string caption, bool beginGroup, bool visible, bool useWidth, int width)
			: this(item, beginGroup) {
			Visible = visible;
			if((userDefines & BarLinkUserDefines.Width) != 0 && useWidth) Width = width;
		}
		internal BarItem Item { get; private set; }
		internal bool BeginGroup { get; private set; }
		internal bool Visible { get; private set; }
		internal int Width { get; private set; }
	}
	public class LinksInfo : NotifyingCollection {
		public int Add(LinkPersistInfo info) {
			return List.Add(info);
		}
		public void AddRange(LinkPersistInfo[] infos) {
			foreach(LinkPersistInfo info in infos) List.Add(info);
		}
		public LinkPersistInfo this[int index] {
			get { return (LinkPersistInfo)List[index]; }
		}
	}

	public class BarItem : Component {
		string caption = "";
		bool enabled = true;
		Image glyph;
		string hint;
		int imageIndex = -1;
		BarItemVisibility visibility;
		BarItemPaintStyle paintStyle;
		/// <summary>The strip items now showing this item.</summary>
		internal readonly List<ToolStripItem> Views = new List<ToolStripItem>();
		public event ItemClickEventHandler ItemClick;
		internal BarManager Manager { get; set; }
		public string Name { get; set; }
		public int Id { get; set; }
		public Guid CategoryGuid { get; set; }
		public string Caption {
			get { return caption; }
			set { caption = value ?? ""; Refresh(); }
		}
		public bool Enabled {
			get { return enabled; }
			set { enabled = value; Refresh(); }
		}
		public Image Glyph {
			get { return glyph; }
			set { glyph = value; Refresh(); }
		}
		public string Hint {
			get { return hint; }
			set { hint = value; Refresh(); }
		}
		public int ImageIndex {
			get { return imageIndex; }
			set { imageIndex = value; Refresh(); }
		}
		public BarItemVisibility Visibility {
			get { return visibility; }
			set { visibility = value; Refresh(); }
		}
		public BarItemPaintStyle PaintStyle {
			get { return paintStyle; }
			set { paintStyle = value; Refresh(); }
		}
		protected internal virtual void OnClick(BarItemLink link) {
			if(ItemClick != null) ItemClick(this, new ItemClickEventArgs(this, link));
		}
		internal ToolStripItem CreateView(bool inMenu, int width, BarManager manager) {
			if(Manager == null) Manager = manager;
			ToolStripItem view = CreateViewCore(inMenu, width);
			view.Tag = this;
			Views.Add(view);
			UpdateView(view);
			return view;
		}
		protected virtual ToolStripItem CreateViewCore(bool inMenu, int width) {
			ToolStripItem view = inMenu ? (ToolStripItem)new ToolStripMenuItem() : new ToolStripButton();
			// A click raises ItemClick with a null Link in this stub, whereas DevExpress passes
			// the link that was clicked.
			view.Click += delegate { OnClick(null); };
			return view;
		}
		protected static bool IsInMenu(ToolStripItem view) {
			return view is ToolStripMenuItem;
		}
		protected virtual void UpdateView(ToolStripItem view) {
			bool inMenu = IsInMenu(view);
			view.Enabled = enabled;
			view.ToolTipText = hint;
			view.Visible = visibility == BarItemVisibility.Always || (visibility == BarItemVisibility.OnlyInToolbars && !inMenu);
			if(view is ToolStripControlHost) return;
			view.Text = caption;
			Image image = glyph;
			// Only an ImageList set as the manager's Images resolves ImageIndex here. DevExpress
			// also accepts its own image collections as Images, which this stub ignores, so those
			// items show no image.
			ImageList images = Manager == null ? null : Manager.Images as ImageList;
			if(image == null && images != null && imageIndex >= 0 && imageIndex < images.Images.Count) image = images.Images[imageIndex];
			view.Image = image;
			if(!inMenu)
				view.DisplayStyle = paintStyle == BarItemPaintStyle.CaptionGlyph ? ToolStripItemDisplayStyle.ImageAndText
					: image != null && paintStyle == BarItemPaintStyle.Standard ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.Text;
		}
		protected void Refresh() {
			foreach(ToolStripItem view in Views.ToArray()) UpdateView(view);
		}

		/// <summary>Replaces the strip items of <paramref name="target"/> by views of the given links.</summary>
		internal static void Fill(ToolStripItemCollection target, IEnumerable links, bool inMenu, BarManager manager) {
			Release(target);
			target.Clear();
			foreach(object o in links) {
				LinkPersistInfo info = o as LinkPersistInfo;
				BarItemLink link = o as BarItemLink;
				BarItem item = info != null ? info.Item : link.Item;
				if(item == null || (info != null && !info.Visible)) continue;
				if((info != null ? info.BeginGroup : link.BeginGroup) && target.Count > 0) target.Add(new ToolStripSeparator());
				ToolStripItem view = item.CreateView(inMenu, info != null ? info.Width : 0, manager);
				target.Add(view);
			}
		}
		internal static void Release(ToolStripItemCollection items) {
			foreach(ToolStripItem view in items) {
				BarItem item = view.Tag as BarItem;
				if(item != null) item.Views.Remove(view);
				ToolStripDropDownItem drop = view as ToolStripDropDownItem;
				if(drop != null) Release(drop.DropDownItems);
			}
		}
	}

	public class BarButtonItem : BarItem {
		bool down;
		BarButtonStyle buttonStyle;
		public BarButtonStyle ButtonStyle {
			get { return buttonStyle; }
			set { buttonStyle = value; Refresh(); }
		}
		public int GroupIndex { get; set; }
		/// <summary>The pressed state of a check button; one button of a group (GroupIndex above 0) is down at a time.</summary>
		public bool Down {
			get { return down; }
			set {
				if(down == value) return;
				down = value;
				if(down && GroupIndex > 0 && Manager != null) {
					foreach(BarItem item in Manager.Items) {
						BarButtonItem other = item as BarButtonItem;
						if(other != null && other != this && other.GroupIndex == GroupIndex) other.Down = false;
					}
				}
				Refresh();
			}
		}
		protected internal override void OnClick(BarItemLink link) {
			if(buttonStyle == BarButtonStyle.Check) Down = GroupIndex > 0 || !Down;
			base.OnClick(link);
		}
		protected override void UpdateView(ToolStripItem view) {
			base.UpdateView(view);
			bool check = buttonStyle == BarButtonStyle.Check && down;
			if(view is ToolStripButton) ((ToolStripButton)view).Checked = check;
			if(view is ToolStripMenuItem) ((ToolStripMenuItem)view).Checked = check;
		}
	}

	public class BarSubItem : BarItem {
		public BarSubItem() {
			LinksPersistInfo.Changed += delegate { Refresh(); };
		}
		public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
		protected override ToolStripItem CreateViewCore(bool inMenu, int width) {
			return inMenu ? (ToolStripItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
		}
		protected override void UpdateView(ToolStripItem view) {
			base.UpdateView(view);
			Fill(((ToolStripDropDownItem)view).DropDownItems, LinksPersistInfo, true, Manager);
		}
	}

	public class BarStaticItem : BarItem {
		public BarStaticItemSize AutoSize { get; set; } = BarStaticItemSize.Content;
		public BorderStyles Border { get; set; }
		public int RightIndent { get; set; }
		public StringAlignment TextAlignment { get; set; }
		public int Width { get; set; }
		protected override ToolStripItem CreateViewCore(bool inMenu, int width) {
			if(inMenu) return new ToolStripMenuItem();
			ToolStripStatusLabel label = new ToolStripStatusLabel();
			label.Spring = AutoSize == BarStaticItemSize.Spring;
			label.TextAlign = TextAlignment == StringAlignment.Near ? ContentAlignment.MiddleLeft
				: TextAlignment == StringAlignment.Far ? ContentAlignment.MiddleRight : ContentAlignment.MiddleCenter;
			if(AutoSize == BarStaticItemSize.None) {
				label.AutoSize = false;
				label.Width = width > 0 ? width : Width;
			}
			return label;
		}
	}

	/// <summary>A bar item holding an editor made from its repository item (Edit); EditValue follows the editor.</summary>
	public class BarEditItem : BarItem {
		object editValue;
		RepositoryItem edit;
		public event EventHandler EditValueChanged;
		public RepositoryItem Edit {
			get { return edit; }
			set { edit = value; Refresh(); }
		}
		public int EditHeight { get; set; }
		public bool IEBehavior { get; set; }
		public bool VisibleWhenVertical { get; set; }
		public int Width { get; set; } = 100;
		public object EditValue {
			get { return editValue; }
			set {
				if(Equals(editValue, value)) return;
				editValue = value;
				foreach(ToolStripItem view in Views) {
					BaseEdit editor = ((EditPanel)((ToolStripControlHost)view).Control).Editor;
					if(editor != null) editor.EditValue = value;
				}
				if(EditValueChanged != null) EditValueChanged(this, EventArgs.Empty);
			}
		}
		class EditPanel : Panel {
			public readonly Label Label = new Label();
			public BaseEdit Editor;
			public RepositoryItem Item;
			public int LinkWidth;
			public EditPanel() {
				Label.Dock = DockStyle.Left;
				Label.AutoSize = true;
				Label.TextAlign = ContentAlignment.MiddleLeft;
				Controls.Add(Label);
				Height = 21;
			}
			public override Size GetPreferredSize(Size proposedSize) {
				return Size;
			}
		}
		protected override ToolStripItem CreateViewCore(bool inMenu, int width) {
			EditPanel panel = new EditPanel();
			panel.LinkWidth = width;
			ToolStripControlHost host = new ToolStripControlHost(panel);
			GC.SuppressFinalize(host);
			host.AutoSize = false;
			host.Overflow = ToolStripItemOverflow.Never;
			return host;
		}
		protected override void UpdateView(ToolStripItem view) {
			ToolStripControlHost host = (ToolStripControlHost)view;
			EditPanel panel = (EditPanel)host.Control;
			base.UpdateView(view);
			panel.Label.Text = Caption;
			panel.Label.Visible = Caption.Length > 0;
			if(panel.Item != edit) {
				if(panel.Editor != null) panel.Editor.Dispose();
				panel.Item = edit;
				panel.Editor = edit == null ? null : edit.CreateEditor();
				if(panel.Editor != null) {
					panel.Editor.Dock = DockStyle.Fill;
					panel.Editor.EditValue = editValue;
					panel.Editor.EditValueChanged += delegate(object s, EventArgs e) { EditValue = ((BaseEdit)s).EditValue; };
					panel.Controls.Add(panel.Editor);
					panel.Editor.BringToFront();
				}
			}
			int w = panel.LinkWidth > 0 ? panel.LinkWidth : Width;
			panel.Size = new Size((panel.Label.Visible ? panel.Label.PreferredWidth : 0) + (panel.Editor != null ? w : 0), panel.Height);
			host.Size = panel.Size;
		}
	}

	public class Bar {
		public Bar() {
			LinksPersistInfo.Changed += delegate { Rebuild(); };
		}
		public string BarName { get; set; }
		public string Text { get; set; }
		public BarCanDockStyle CanDockStyle { get; set; }
		public int DockCol { get; set; }
		public int DockRow { get; set; }
		public BarDockStyle DockStyle { get; set; } = BarDockStyle.Top;
		public Point FloatLocation { get; set; }
		public Size FloatSize { get; set; }
		public BarOptions OptionsBar { get; } = new BarOptions();
		public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
		internal BarManager Manager { get; set; }
		internal ToolStrip Strip;
		internal ToolStrip CreateStrip() {
			bool menu = Manager.MainMenu == this;
			Strip = menu ? new MenuStrip() : DockStyle == BarDockStyle.Bottom ? new StatusStrip() : new ToolStrip();
			Strip.Text = Text;
			Strip.Font = Control.DefaultFont;
			Rebuild();
			return Strip;
		}
		void Rebuild() {
			if(Strip != null) BarItem.Fill(Strip.Items, LinksPersistInfo, Strip is MenuStrip, Manager);
		}
	}
	public class Bars : CollectionBase {
		readonly BarManager manager;
		internal Bars(BarManager manager) {
			this.manager = manager;
		}
		public void AddRange(Bar[] bars) {
			foreach(Bar bar in bars) {
				bar.Manager = manager;
				List.Add(bar);
			}
		}
		public Bar this[int index] {
			get { return (Bar)List[index]; }
		}
	}
	public class BarItems : CollectionBase {
		readonly BarManager manager;
		internal BarItems(BarManager manager) {
			this.manager = manager;
		}
		public int Add(BarItem item) {
			item.Manager = manager;
			return List.Add(item);
		}
		public void AddRange(BarItem[] items) {
			foreach(BarItem item in items) Add(item);
		}
		public BarItem this[int index] {
			get { return (BarItem)List[index]; }
		}
	}

	/// <summary>A strip of the form's edge (top, bottom, left or right, in the order the manager receives them) holding bars.</summary>
	public class BarDockControl : Control {
		protected override Size DefaultSize {
			get { return Size.Empty; }
		}
		protected override void OnControlAdded(ControlEventArgs e) {
			base.OnControlAdded(e);
			if(e.Control is ToolStrip) e.Control.SizeChanged += delegate { Fit(); };
			Fit();
		}
		internal void Fit() {
			if(Dock != DockStyle.Top && Dock != DockStyle.Bottom) return;
			int h = 0;
			foreach(Control c in Controls) h += c is ToolStrip ? c.Height : 0;
			Height = h;
		}
	}
	public class BarDockControls : CollectionBase {
		static readonly DockStyle[] sides = { DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right };
		public int Add(BarDockControl control) {
			if(Count < sides.Length) control.Dock = sides[Count];
			return List.Add(control);
		}
		public BarDockControl this[int index] {
			get { return (BarDockControl)List[index]; }
		}
	}

	public class BarManager : Component, ISupportInitialize {
		int initCount;
		public BarManager() {
			Bars = new Bars(this);
			Items = new BarItems(this);
		}
		public bool AllowCustomization { get; set; }
		public bool AllowMoveBarOnToolbar { get; set; }
		public bool AllowQuickCustomization { get; set; }
		public bool AllowShowToolbarsPopup { get; set; }
		public int MaxItemId { get; set; }
		public BarAndDockingController Controller { get; set; }
		public BarManagerCategoryCollection Categories { get; } = new BarManagerCategoryCollection();
		public Bars Bars { get; private set; }
		public BarItems Items { get; private set; }
		public BarDockControls DockControls { get; } = new BarDockControls();
		public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
		public bool DockingEnabled { get; set; } = true;
		public Control Form { get; set; }
		public object Images { get; set; }
		public Bar MainMenu { get; set; }
		public void BeginInit() {
			initCount++;
		}
		/// <summary>
		/// Strips are built only here, and only for bars that have none yet, so a bar added after
		/// the last EndInit is never shown in this stub. A bar with DockStyle None is docked at the
		/// top, not floated as in DevExpress.
		/// </summary>
		public void EndInit() {
			if(initCount > 0 && --initCount > 0) return;
			List<Bar> bars = new List<Bar>();
			foreach(Bar bar in Bars) if(bar.Strip == null) bars.Add(bar);
			// The strip added last lies outermost, so row 0 comes last.
			bars.Sort(delegate(Bar a, Bar b) { return a.DockRow != b.DockRow ? b.DockRow - a.DockRow : b.DockCol - a.DockCol; });
			foreach(Bar bar in bars) {
				Control target = DockTarget(bar.DockStyle);
				if(target == null) continue;
				ToolStrip strip = bar.CreateStrip();
				strip.Dock = bar.DockStyle == BarDockStyle.Bottom ? DockStyle.Bottom : bar.DockStyle == BarDockStyle.Left ? DockStyle.Left
					: bar.DockStyle == BarDockStyle.Right ? DockStyle.Right : DockStyle.Top;
				target.Controls.Add(strip);
			}
		}
		/// <summary>The dock control of that side, or the form when there is none.</summary>
		internal Control DockTarget(BarDockStyle side) {
			DockStyle dock = side == BarDockStyle.Bottom ? DockStyle.Bottom : side == BarDockStyle.Left ? DockStyle.Left
				: side == BarDockStyle.Right ? DockStyle.Right : DockStyle.Top;
			foreach(BarDockControl c in DockControls) if(c.Dock == dock) return c;
			return Form;
		}
		/// <summary>A right click on <paramref name="control"/> opens <paramref name="menu"/>.</summary>
		public void SetPopupContextMenu(Control control, PopupMenu menu) {
			// Each call adds another handler in this stub, so a control given two menus opens
			// both. In DevExpress the call sets the control's single popup menu and replaces any
			// earlier one.
			control.MouseUp += delegate(object s, MouseEventArgs e) {
				if(e.Button == MouseButtons.Right) menu.ShowPopup(Control.MousePosition);
			};
		}
	}

	public class PopupMenu : Component, ISupportInitialize {
		ContextMenuStrip strip;
		public BarManager Manager { get; set; }
		public string Name { get; set; }
		public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
		public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
		public BarItemLink AddItem(BarItem item) {
			BarItemLink link = new BarItemLink(item);
			ItemLinks.Add(link);
			return link;
		}
		public void BeginInit() {
		}
		public void EndInit() {
		}
		/// <summary>Opens the menu at a point of the screen.</summary>
		public void ShowPopup(Point point) {
			if(strip != null) {
				BarItem.Release(strip.Items);
				strip.Dispose();
			}
			strip = new ContextMenuStrip();
			strip.Font = Control.DefaultFont;
			ArrayList links = new ArrayList(LinksPersistInfo);
			links.AddRange(ItemLinks);
			BarItem.Fill(strip.Items, links, true, Manager);
			strip.Show(point);
		}
	}

	/// <summary>A docked panel (DockStyle) that the program shows and hides; its caption sits above it.</summary>
	public class BarDockWindow : Panel, ISupportInitialize {
		int initCount;
		bool visible = true;
		int dockWidth;
		BarManager manager;
		readonly Label caption = new Label();
		public BarDockWindow() {
			caption.Dock = System.Windows.Forms.DockStyle.Top;
			caption.Height = 18;
			caption.TextAlign = ContentAlignment.MiddleLeft;
			caption.BackColor = SystemColors.ActiveCaption;
			caption.ForeColor = SystemColors.ActiveCaptionText;
		}
		public BarCanDockStyle CanDockStyle { get; set; }
		public string DockCaption {
			get { return caption.Text; }
			set { caption.Text = value; }
		}
		public int DockCol { get; set; }
		public int DockRow { get; set; }
		public BarDockStyle DockStyle { get; set; }
		public Color DockedBorderColor { get; set; }
		public Point FloatLocation { get; set; }
		public bool ShowCloseButton { get; set; }
		public BarManager Manager {
			get { return manager; }
			set { manager = value; Place(); }
		}
		public bool DockWindowVisible {
			get { return visible; }
			set { visible = value; Place(); }
		}
		public void ShowDockWindow() {
			DockWindowVisible = true;
		}
		public void HideDockWindow() {
			DockWindowVisible = false;
		}
		public void BeginInit() {
			initCount++;
		}
		public void EndInit() {
			if(initCount > 0) initCount--;
			Place();
		}
		void Place() {
			if(initCount > 0 || manager == null) return;
			Control target = manager.DockTarget(DockStyle);
			if(target == null) return;
			if(Parent != target) {
				dockWidth = Width;
				if(target is BarDockControl) {
					Dock = System.Windows.Forms.DockStyle.Fill;
					target.Controls.Add(this);
					target.Controls.Add(caption);
				} else {
					Dock = DockStyle == BarDockStyle.Left ? System.Windows.Forms.DockStyle.Left : System.Windows.Forms.DockStyle.Right;
					target.Controls.Add(this);
				}
			}
			Visible = caption.Visible = visible;
			if(target is BarDockControl) target.Width = visible ? dockWidth : 0;
		}
	}
}
