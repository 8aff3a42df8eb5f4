// Stands in for Infragistics.Win.UltraWinTree: a scrolling list of tree nodes drawn on a System.Windows.Forms control,
// each node with its own style (check box or standard, from the node's Override, else the level's override), an
// optional image and text with tab stops. A click on a check box toggles the node's CheckedState; a click on a row
// (or the Up/Down keys) selects the node and raises AfterSelect.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinScrollBar;

namespace Infragistics.Win.UltraWinTree {
	public enum NodeStyle { Default, Standard, CheckBox }
	public enum NodeConnectorStyle { Default, None }

	public class Override {
		Appearance nodeAppearance;
		public NodeStyle NodeStyle { get; set; }
		public DefaultableBoolean ReserveCheckBoxSpace { get; set; }
		public DefaultableBoolean ReserveImageSpace { get; set; }
		public Appearance NodeAppearance {
			get { return nodeAppearance ?? (nodeAppearance = new Appearance()); }
			set { nodeAppearance = value; }
		}
		internal bool HasImage { get { return nodeAppearance != null && nodeAppearance.Image != null; } }
	}
	public class OverridesCollection : Collection<Override> {
	}

	/// <summary>
	/// Nodes in this stub have no children, and the tree is one flat list; an Infragistics node
	/// holds its own Nodes collection.
	/// </summary>
	public class UltraTreeNode {
		string text = String.Empty;
		CheckState checkedState;
		Override nodeOverride;
		internal UltraTree Control;
		public object Tag { get; set; }
		public string Text { get { return text; } set { text = value ?? String.Empty; Invalidate(); } }
		public CheckState CheckedState { get { return checkedState; } set { checkedState = value; Invalidate(); } }
		public Override Override { get { return nodeOverride ?? (nodeOverride = new Override()); } }
		internal Override OwnOverride { get { return nodeOverride; } }
		void Invalidate() {
			if(Control != null)
				Control.Invalidate();
		}
	}

	public class NodeEnumerator : IEnumerator {
		readonly List<UltraTreeNode> nodes;
		int index = -1;
		internal NodeEnumerator(List<UltraTreeNode> nodes) {
			this.nodes = nodes;
		}
		public bool MoveNext() {
			return ++index < nodes.Count;
		}
		public void Reset() {
			index = -1;
		}
		public UltraTreeNode Current { get { return nodes[index]; } }
		object IEnumerator.Current { get { return Current; } }
	}
	public class TreeNodesCollection : IEnumerable {
		readonly UltraTree tree;
		internal readonly List<UltraTreeNode> List = new List<UltraTreeNode>();
		internal TreeNodesCollection(UltraTree tree) {
			this.tree = tree;
		}
		public void Add(UltraTreeNode node) {
			node.Control = tree;
			List.Add(node);
			tree.NodesChanged();
		}
		public void Clear() {
			List.Clear();
			tree.NodesChanged();
		}
		public int Count { get { return List.Count; } }
		public UltraTreeNode this[int index] { get { return List[index]; } }
		public NodeEnumerator GetEnumerator() {
			return new NodeEnumerator(List);
		}
		IEnumerator IEnumerable.GetEnumerator() {
			return GetEnumerator();
		}
	}

	public class SelectedNodesCollection : ReadOnlyCollection<UltraTreeNode> {
		internal SelectedNodesCollection(IList<UltraTreeNode> nodes) : base(nodes) {
		}
	}
	public class SelectEventArgs : EventArgs {
		readonly SelectedNodesCollection newSelections;
		public SelectEventArgs(SelectedNodesCollection newSelections) {
			this.newSelections = newSelections;
		}
		public SelectedNodesCollection NewSelections { get { return newSelections; } }
	}
	public delegate void AfterNodeSelectEventHandler(object sender, SelectEventArgs e);

	public class UltraTree : ScrollableControl, ISupportInitialize {
		const int BoxSize = 16;
		readonly TreeNodesCollection nodes;
		readonly OverridesCollection nodeLevelOverrides = new OverridesCollection();
		UltraTreeNode selected;
		public UltraTree() {
			nodes = new TreeNodesCollection(this);
			AutoScroll = true;
			BackColor = SystemColors.Window;
			SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.Selectable, true);
		}
		public event AfterNodeSelectEventHandler AfterSelect;
		public TreeNodesCollection Nodes { get { return nodes; } }
		public OverridesCollection NodeLevelOverrides { get { return nodeLevelOverrides; } }
		/// <summary>
		/// This stub stores these display settings but never reads them, so no lines, connectors or
		/// indent are drawn, and the selection highlight always spans the full row width.
		/// </summary>
		public UIElementBorderStyle BorderStyle { get; set; }
		public bool FullRowSelect { get; set; }
		public bool HideSelection { get; set; }
		public int Indent { get; set; }
		public NodeConnectorStyle NodeConnectorStyle { get; set; }
		public ScrollBarLook ScrollBarLook { get; set; }
		public bool ShowLines { get; set; }
		public bool ShowRootLines { get; set; }
		public void BeginInit() {
		}
		public void EndInit() {
		}
		int RowHeight { get { return Math.Max(Font.Height, BoxSize) + 4; } }
		internal void NodesChanged() {
			if(selected != null && !nodes.List.Contains(selected))
				selected = null;
			AutoScrollMinSize = new Size(0, nodes.Count * RowHeight);
			Invalidate();
		}
		// Node settings win over the level's (NodeLevelOverrides[0] holds the root level).
		T Resolve<T>(UltraTreeNode node, Func<Override, T> get, T unset) {
			if(node.OwnOverride != null && !get(node.OwnOverride).Equals(unset))
				return get(node.OwnOverride);
			// Only the first level override is consulted here, which matches this stub's flat list
			// of nodes.
			return nodeLevelOverrides.Count > 0 ? get(nodeLevelOverrides[0]) : unset;
		}
		bool HasCheckBox(UltraTreeNode node) {
			return Resolve(node, o => o.NodeStyle, NodeStyle.Default) == NodeStyle.CheckBox;
		}
		protected override void OnPaint(PaintEventArgs e) {
			base.OnPaint(e);
			Graphics g = e.Graphics;
			int rowHeight = RowHeight;
			for(int i = 0; i < nodes.Count; i++) {
				UltraTreeNode node = nodes[i];
				int y = i * rowHeight + AutoScrollPosition.Y;
				if(y + rowHeight < 0 || y > Height)
					continue;
				bool isSelected = node == selected && (Focused || !HideSelection);
				Color textColor = isSelected ? SystemColors.HighlightText : ForeColor;
				if(isSelected)
					using(Brush brush = new SolidBrush(SystemColors.Highlight))
						g.FillRectangle(brush, 0, y, ClientSize.Width, rowHeight);
				int x = 2, top = y + (rowHeight - BoxSize) / 2;
				if(HasCheckBox(node)) {
					ControlPaint.DrawCheckBox(g, x, top, BoxSize - 2, BoxSize - 2,
						node.CheckedState == CheckState.Checked ? ButtonState.Checked | ButtonState.Flat : ButtonState.Flat);
					x += BoxSize + 2;
				} else if(Resolve(node, o => o.ReserveCheckBoxSpace, DefaultableBoolean.Default) == DefaultableBoolean.True)
					x += BoxSize + 2;
				Override withImage = node.OwnOverride != null && node.OwnOverride.HasImage ? node.OwnOverride
					: nodeLevelOverrides.Count > 0 && nodeLevelOverrides[0].HasImage ? nodeLevelOverrides[0] : null;
				Image image = withImage == null ? null : withImage.NodeAppearance.GetImage(null);
				if(image != null) {
					g.DrawImage(image, x, top, BoxSize, BoxSize);
					x += BoxSize + 2;
				} else if(Resolve(node, o => o.ReserveImageSpace, DefaultableBoolean.Default) == DefaultableBoolean.True)
					x += BoxSize + 2;
				TextRenderer.DrawText(g, node.Text, Font, new Point(x, y + (rowHeight - Font.Height) / 2), textColor,
					TextFormatFlags.ExpandTabs | TextFormatFlags.NoPrefix);
			}
		}
		protected override void OnMouseDown(MouseEventArgs e) {
			base.OnMouseDown(e);
			Focus();
			int index = (e.Y - AutoScrollPosition.Y) / RowHeight;
			if(index < 0 || index >= nodes.Count)
				return;
			UltraTreeNode node = nodes[index];
			if(e.X < BoxSize + 4 && HasCheckBox(node))
				Toggle(node);
			Select(node);
		}
		protected override bool IsInputKey(Keys keyData) {
			return keyData == Keys.Up || keyData == Keys.Down || base.IsInputKey(keyData);
		}
		protected override void OnKeyDown(KeyEventArgs e) {
			base.OnKeyDown(e);
			int index = selected == null ? -1 : nodes.List.IndexOf(selected);
			if(e.KeyCode == Keys.Down && index + 1 < nodes.Count)
				Select(nodes[index + 1]);
			else if(e.KeyCode == Keys.Up && index > 0)
				Select(nodes[index - 1]);
			else if(e.KeyCode == Keys.Space && selected != null && HasCheckBox(selected))
				Toggle(selected);
		}
		protected override void OnGotFocus(EventArgs e) {
			base.OnGotFocus(e);
			Invalidate();
		}
		protected override void OnLostFocus(EventArgs e) {
			base.OnLostFocus(e);
			Invalidate();
		}
		/// <summary>
		/// A toggle in this stub raises no event; Infragistics raises AfterCheck when a node's
		/// CheckedState changes.
		/// </summary>
		void Toggle(UltraTreeNode node) {
			node.CheckedState = node.CheckedState == CheckState.Checked ? CheckState.Unchecked : CheckState.Checked;
		}
		void Select(UltraTreeNode node) {
			if(node == selected)
				return;
			selected = node;
			Invalidate();
			if(AfterSelect != null)
				AfterSelect(this, new SelectEventArgs(new SelectedNodesCollection(new[] { node })));
		}
	}
}
