// Stand-in for the control suite's grid: what lies under a point of a grid view.
using System;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo {
	/// <summary>
	/// Names the grid view region under a point, along with the column and row handle found there.
	/// </summary>
	public enum GridHitTest { None, GroupPanel, GroupPanelColumn, ColumnPanel, Column, ColumnFilterButton, ColumnEdge, RowCell, GroupRow, EmptyRow, Footer, GroupFooter }

	public class GridHitInfo {
		public GridHitTest HitTest { get; internal set; }
		public GridColumn Column { get; internal set; }
		public int RowHandle { get; internal set; }
		public bool InRow { get { return HitTest == GridHitTest.RowCell || HitTest == GridHitTest.GroupRow; } }
		public bool InColumn { get { return HitTest == GridHitTest.Column || HitTest == GridHitTest.ColumnFilterButton || HitTest == GridHitTest.ColumnEdge; } }
		public bool InColumnPanel { get { return InColumn || HitTest == GridHitTest.ColumnPanel; } }
		public bool InGroupColumn { get { return HitTest == GridHitTest.GroupPanelColumn; } }
	}
}
