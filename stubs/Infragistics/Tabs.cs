// Stands in for Infragistics.Win.UltraWinTabControl: a tab control built on System.Windows.Forms.TabControl. Each
// UltraTab becomes a tab page that holds the tab's UltraTabPageControl; the shared controls page is kept aside.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTabControl {
	public class UltraTabPageControl : Panel {
	}
	public class UltraTabSharedControlsPage : Panel {
	}

	public class UltraTab {
		string text = String.Empty;
		UltraTabPageControl tabPage;
		internal TabPage Host;
		public string Text {
			get { return text; }
			set {
				text = value ?? String.Empty;
				if(Host != null)
					Host.Text = text;
			}
		}
		public UltraTabPageControl TabPage {
			get { return tabPage; }
			set {
				tabPage = value;
				if(Host != null)
					Attach();
			}
		}
		internal void Attach() {
			Host.Controls.Clear();
			if(tabPage != null) {
				tabPage.Dock = DockStyle.Fill;
				Host.Controls.Add(tabPage);
			}
		}
	}
	public class UltraTabsCollection : IEnumerable {
		readonly List<UltraTab> list = new List<UltraTab>();
		readonly TabControl tabControl;
		internal UltraTabsCollection(TabControl tabControl) {
			this.tabControl = tabControl;
		}
		public void Add(UltraTab tab) {
			list.Add(tab);
			tab.Host = new TabPage(tab.Text);
			tab.Attach();
			tabControl.TabPages.Add(tab.Host);
		}
		public void AddRange(UltraTab[] tabs) {
			foreach(UltraTab tab in tabs)
				Add(tab);
		}
		public int Count { get { return list.Count; } }
		public UltraTab this[int index] { get { return list[index]; } }
		public IEnumerator GetEnumerator() {
			return list.GetEnumerator();
		}
	}

	public class UltraTabControl : Control, ISupportInitialize {
		readonly TabControl tabControl = new TabControl();
		readonly UltraTabsCollection tabs;
		UltraTabSharedControlsPage sharedControlsPage;
		public UltraTabControl() {
			tabControl.Dock = DockStyle.Fill;
			Controls.Add(tabControl);
			tabs = new UltraTabsCollection(tabControl);
		}
		public UltraTabsCollection Tabs { get { return tabs; } }
		/// <summary>
		/// The shared page is only hidden in this stub, so controls placed on it never show; in
		/// Infragistics the controls on the shared page appear on every tab.
		/// </summary>
		public UltraTabSharedControlsPage SharedControlsPage {
			get { return sharedControlsPage; }
			set {
				sharedControlsPage = value;
				if(value != null)
					value.Visible = false;
			}
		}
		public void BeginInit() {
		}
		public void EndInit() {
		}
	}
}
