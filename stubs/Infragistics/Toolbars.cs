// Stands in for Infragistics.Win.UltraWinToolbars: a toolbars manager that shows its toolbars as a MenuStrip (the
// main menu bar) and ToolStrips in its top docking area, with buttons, state buttons in option sets, popup menus and
// labels. Tools placed on toolbars and menus are instances of the root tools of the same Key in the manager's Tools;
// they share the root's SharedProps and Checked state. Clicking a tool, or setting a state button's Checked, raises
// ToolClick with the tool (and so its Key).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars {
	public enum DockedPosition { Left, Right, Top, Bottom }
	public enum ToolbarStyle { Default, Office2003 }
	public enum GrabHandleStyle { Default, Hidden }
	public enum ToolDisplayStyle { Default, ImageOnlyOnToolbars, ImageAndText, TextOnlyAlways }

	public class ToolClickEventArgs : EventArgs {
		readonly ToolBase tool;
		public ToolClickEventArgs(ToolBase tool) {
			this.tool = tool;
		}
		public ToolBase Tool { get { return tool; } }
	}
	public delegate void ToolClickEventHandler(object sender, ToolClickEventArgs e);

	public class AppearancesSmall {
		Appearance appearance;
		internal SharedProps Owner;
		public Appearance Appearance {
			get { return appearance; }
			set { appearance = value; Owner.Changed(); }
		}
	}
	/// <summary>
	/// Properties shared by every instance of a tool Key.
	/// </summary>
	public class SharedProps {
		readonly ToolBase owner;
		string caption = String.Empty, toolTipText = String.Empty;
		bool enabled = true;
		ToolDisplayStyle displayStyle;
		internal SharedProps(ToolBase owner) {
			this.owner = owner;
			AppearancesSmall = new AppearancesSmall { Owner = this };
		}
		internal void Changed() {
			if(owner.Manager != null)
				owner.Manager.RefreshItems();
		}
		public AppearancesSmall AppearancesSmall { get; private set; }
		public string Caption { get { return caption; } set { caption = value ?? String.Empty; Changed(); } }
		public bool Enabled { get { return enabled; } set { enabled = value; Changed(); } }
		public ToolDisplayStyle DisplayStyle { get { return displayStyle; } set { displayStyle = value; Changed(); } }
		public string ToolTipText { get { return toolTipText; } set { toolTipText = value ?? String.Empty; Changed(); } }
		public string Category { get; set; }
		/// <summary>
		/// Spring is stored but never applied to items in this stub, so a springing tool keeps its
		/// normal width; in Infragistics such a tool stretches to fill the toolbar's free space.
		/// </summary>
		public bool Spring { get; set; }
	}
	/// <summary>
	/// Properties of one placement of a tool.
	/// </summary>
	public class InstanceProps {
		public bool IsFirstInGroup { get; set; }
		public int Width { get; set; }
	}

	public abstract class ToolBase {
		readonly string key;
		readonly SharedProps sharedProps;
		readonly InstanceProps instanceProps = new InstanceProps();
		internal UltraToolbarsManager Manager;
		protected ToolBase(string key) {
			this.key = key;
			sharedProps = new SharedProps(this);
		}
		public string Key { get { return key; } }
		/// <summary>
		/// The root tool of this Key in the manager's Tools, or this tool when it has none.
		/// </summary>
		internal ToolBase Root {
			get {
				ToolBase root = Manager == null ? null : Manager.Tools.Find(key);
				return root != null && root.GetType() == GetType() ? root : this;
			}
		}
		public SharedProps SharedProps { get { return Root.sharedProps; } }
		public InstanceProps InstanceProps { get { return instanceProps; } }
	}
	public class ButtonTool : ToolBase {
		public ButtonTool(string key) : base(key) {
		}
	}
	public class LabelTool : ToolBase {
		public LabelTool(string key) : base(key) {
		}
	}
	public class PopupMenuTool : ToolBase {
		readonly ToolsCollection tools = new ToolsCollection(null);
		public PopupMenuTool(string key) : base(key) {
		}
		public ToolsCollection Tools { get { return tools; } }
	}
	public class StateButtonTool : ButtonTool {
		bool isChecked;
		public StateButtonTool(string key) : base(key) {
		}
		public StateButtonTool(string key, string optionSetKey) : base(key) {
			OptionSetKey = optionSetKey;
		}
		public string OptionSetKey { get; set; }
		public bool Checked {
			get { return ((StateButtonTool)Root).isChecked; }
			set { SetChecked(value, true); }
		}
		internal void SetChecked(bool value, bool raiseToolClick) {
			StateButtonTool root = (StateButtonTool)Root;
			if(root.isChecked == value)
				return;
			root.isChecked = value;
			if(Manager != null) {
				if(value && OptionSetKey != null)
					foreach(ToolBase tool in Manager.Tools) {
						StateButtonTool other = tool as StateButtonTool;
						if(other != null && other != root && other.OptionSetKey == OptionSetKey)
							other.isChecked = false;
					}
				Manager.RefreshItems();
				if(raiseToolClick)
					Manager.OnToolClick(this);
			}
		}
	}

	public class ToolsCollection : IEnumerable {
		readonly List<ToolBase> list = new List<ToolBase>();
		readonly UltraToolbarsManager manager;
		internal ToolsCollection(UltraToolbarsManager manager) {
			this.manager = manager;
		}
		public void Add(ToolBase tool) {
			list.Add(tool);
			if(manager != null)
				tool.Manager = manager;
		}
		public void AddRange(ToolBase[] tools) {
			foreach(ToolBase tool in tools)
				Add(tool);
		}
		public int Count { get { return list.Count; } }
		public ToolBase this[int index] { get { return list[index]; } }
		public ToolBase this[string key] {
			get {
				ToolBase tool = Find(key);
				if(tool == null)
					throw new ArgumentException("Key not found: " + key, "key");
				return tool;
			}
		}
		internal ToolBase Find(string key) {
			return list.Find(t => t.Key == key);
		}
		public IEnumerator GetEnumerator() {
			return list.GetEnumerator();
		}
	}

	public class OptionSet {
		readonly string key;
		public OptionSet(string key) {
			this.key = key;
			AllowAllUp = true;
		}
		public string Key { get { return key; } }
		public bool AllowAllUp { get; set; }
	}
	public class OptionSetsCollection {
		readonly List<OptionSet> list = new List<OptionSet>();
		public void Add(OptionSet optionSet) {
			list.Add(optionSet);
		}
		public OptionSet this[string key] { get { return list.Find(o => o.Key == key); } }
	}

	/// <summary>
	/// This stub stores these settings but nothing reads them, so toolbars cannot be docked
	/// elsewhere, floated, hidden or customized by the user; in Infragistics these settings govern
	/// those actions.
	/// </summary>
	public class ToolbarSettings {
		public DefaultableBoolean AllowCustomize { get; set; }
		public DefaultableBoolean AllowDockBottom { get; set; }
		public DefaultableBoolean AllowDockLeft { get; set; }
		public DefaultableBoolean AllowDockRight { get; set; }
		public DefaultableBoolean AllowFloating { get; set; }
		public DefaultableBoolean AllowHiding { get; set; }
		public DefaultableBoolean FillEntireRow { get; set; }
		public GrabHandleStyle GrabHandleStyle { get; set; }
	}
	public class UltraToolbar {
		readonly string key;
		readonly ToolsCollection tools = new ToolsCollection(null);
		readonly ToolbarSettings settings = new ToolbarSettings();
		public UltraToolbar(string key) {
			this.key = key;
		}
		public string Key { get { return key; } }
		public int DockedColumn { get; set; }
		public int DockedRow { get; set; }
		public bool IsMainMenuBar { get; set; }
		public string Text { get; set; }
		public ToolsCollection Tools { get { return tools; } }
		public ToolbarSettings Settings { get { return settings; } }
	}
	public class ToolbarsCollection : IEnumerable {
		readonly List<UltraToolbar> list = new List<UltraToolbar>();
		public void AddRange(UltraToolbar[] toolbars) {
			list.AddRange(toolbars);
		}
		public int Count { get { return list.Count; } }
		public UltraToolbar this[int index] { get { return list[index]; } }
		public IEnumerator GetEnumerator() {
			return list.GetEnumerator();
		}
	}

	/// <summary>
	/// An edge of the form that holds the toolbars docked there.
	/// </summary>
	public class UltraToolbarsDockArea : Control {
		DockedPosition dockedPosition;
		UltraToolbarsManager toolbarsManager;
		public DockedPosition DockedPosition {
			get { return dockedPosition; }
			set {
				dockedPosition = value;
				Dock = value == DockedPosition.Left ? DockStyle.Left : value == DockedPosition.Right ? DockStyle.Right
					: value == DockedPosition.Bottom ? DockStyle.Bottom : DockStyle.Top;
			}
		}
		public UltraToolbarsManager ToolbarsManager {
			get { return toolbarsManager; }
			set {
				toolbarsManager = value;
				if(value != null)
					value.DockAreas.Add(this);
			}
		}
	}

	public class UltraToolbarsManager : Component, ISupportInitialize {
		readonly ToolsCollection tools;
		readonly ToolbarsCollection toolbars = new ToolbarsCollection();
		readonly OptionSetsCollection optionSets = new OptionSetsCollection();
		readonly ToolbarSettings toolbarSettings = new ToolbarSettings();
		readonly List<ToolStripItem> items = new List<ToolStripItem>();
		internal readonly List<UltraToolbarsDockArea> DockAreas = new List<UltraToolbarsDockArea>();
		public UltraToolbarsManager() {
			tools = new ToolsCollection(this);
		}
		public UltraToolbarsManager(IContainer container) : this() {
			container.Add(this);
		}
		public event ToolClickEventHandler ToolClick;
		public Control DockWithinContainer { get; set; }
		public ImageList ImageListSmall { get; set; }
		/// <summary>
		/// ShowFullMenusDelay and Style are stored but ignored in this stub, so every toolbar is
		/// drawn as a plain ToolStrip; in Infragistics, Style changes how the toolbars are drawn.
		/// </summary>
		public int ShowFullMenusDelay { get; set; }
		public ToolbarStyle Style { get; set; }
		public ToolsCollection Tools { get { return tools; } }
		public ToolbarsCollection Toolbars { get { return toolbars; } }
		public OptionSetsCollection OptionSets { get { return optionSets; } }
		public ToolbarSettings ToolbarSettings { get { return toolbarSettings; } }
		public void BeginInit() {
		}
		/// <summary>
		/// Builds the toolbars, by DockedRow, into the top docking area.
		/// </summary>
		public void EndInit() {
			// Only the top docking area is filled in this stub, and only here, so toolbars never
			// appear on other edges, and toolbars or tools added after EndInit stay unseen until
			// it runs again; Infragistics can dock toolbars on any edge and shows tools as they
			// are added.
			UltraToolbarsDockArea area = DockAreas.Find(a => a.DockedPosition == DockedPosition.Top);
			if(area == null)
				return;
			area.Controls.Clear();
			items.Clear();
			List<UltraToolbar> rows = new List<UltraToolbar>();
			foreach(UltraToolbar toolbar in toolbars)
				rows.Add(toolbar);
			rows.Sort((a, b) => a.DockedRow != b.DockedRow ? a.DockedRow.CompareTo(b.DockedRow) : a.DockedColumn.CompareTo(b.DockedColumn));
			int height = 0;
			for(int i = rows.Count - 1; i >= 0; i--) {
				ToolStrip strip = rows[i].IsMainMenuBar ? new MenuStrip() : new ToolStrip();
				// Grips are always hidden in this stub, whatever GrabHandleStyle is set to;
				// Infragistics shows grab handles by default.
				strip.GripStyle = ToolStripGripStyle.Hidden;
				strip.Dock = DockStyle.Top;
				foreach(ToolBase tool in rows[i].Tools)
					AddItem(strip.Items, tool, rows[i].IsMainMenuBar);
				area.Controls.Add(strip);
				height += strip.Height;
				if(strip is MenuStrip && DockWithinContainer is Form)
					((Form)DockWithinContainer).MainMenuStrip = (MenuStrip)strip;
			}
			area.Height = height;
			RefreshItems();
		}
		void AddItem(ToolStripItemCollection into, ToolBase tool, bool inMenu) {
			tool.Manager = this;
			if(tool.InstanceProps.IsFirstInGroup && into.Count > 0)
				into.Add(new ToolStripSeparator());
			ToolStripItem item;
			PopupMenuTool popup = tool.Root as PopupMenuTool;
			if(popup != null) {
				ToolStripDropDownItem dropDown = inMenu ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
				foreach(ToolBase child in popup.Tools)
					AddItem(dropDown.DropDownItems, child, true);
				item = dropDown;
			} else if(tool is LabelTool)
				item = new ToolStripLabel();
			else {
				item = inMenu ? (ToolStripItem)new ToolStripMenuItem() : new ToolStripButton();
				item.Click += delegate { OnItemClick(tool); };
			}
			if(tool.InstanceProps.Width > 0) {
				item.AutoSize = false;
				item.Width = tool.InstanceProps.Width;
			}
			item.Tag = tool;
			into.Add(item);
			items.Add(item);
		}
		/// <summary>
		/// Shows each placed tool with its root's caption, image, tip, enabled and checked state.
		/// </summary>
		internal void RefreshItems() {
			foreach(ToolStripItem item in items) {
				ToolBase tool = (ToolBase)item.Tag;
				SharedProps props = tool.SharedProps;
				Image image = props.AppearancesSmall.Appearance == null ? null : props.AppearancesSmall.Appearance.GetImage(ImageListSmall);
				item.Text = props.Caption;
				item.ToolTipText = props.ToolTipText;
				item.Enabled = props.Enabled;
				item.Image = image;
				bool textOnly = image == null || props.DisplayStyle == ToolDisplayStyle.TextOnlyAlways;
				if(item is ToolStripMenuItem || item is ToolStripLabel)
					item.DisplayStyle = textOnly ? ToolStripItemDisplayStyle.Text : ToolStripItemDisplayStyle.ImageAndText;
				else
					item.DisplayStyle = textOnly ? ToolStripItemDisplayStyle.Text : props.DisplayStyle == ToolDisplayStyle.ImageAndText
						? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Image;
				StateButtonTool state = tool as StateButtonTool;
				if(state != null && item is ToolStripButton)
					((ToolStripButton)item).Checked = state.Checked;
				if(state != null && item is ToolStripMenuItem)
					((ToolStripMenuItem)item).Checked = state.Checked;
			}
		}
		void OnItemClick(ToolBase tool) {
			StateButtonTool state = tool as StateButtonTool;
			if(state != null) {
				OptionSet optionSet = state.OptionSetKey == null ? null : optionSets[state.OptionSetKey];
				if(!state.Checked || optionSet == null || optionSet.AllowAllUp)
					state.SetChecked(!state.Checked, false);
			}
			OnToolClick(tool);
		}
		internal void OnToolClick(ToolBase tool) {
			if(ToolClick != null)
				ToolClick(this, new ToolClickEventArgs(tool));
		}
	}
}
