// Stand-in for the control suite's grid: the grid's localizer and its string ids.
using System;

namespace DevExpress.XtraGrid.Localization {
	public enum GridStringId {
		MenuColumnSortAscending, MenuColumnSortDescending, MenuColumnGroup, MenuColumnUnGroup, MenuColumnColumnCustomization,
		MenuColumnBestFit, MenuColumnFilterEditor, MenuColumnClearFilter, MenuColumnBestFitAllColumns, MenuColumnGroupBox,
		MenuFooterSum, MenuFooterMin, MenuFooterMax, MenuFooterCount, MenuFooterAverage, MenuFooterNone,
		MenuFooterSumFormat, MenuFooterMinFormat, MenuFooterMaxFormat, MenuFooterCountFormat, MenuFooterAvgFormat,
		MenuGroupPanelFullExpand, MenuGroupPanelFullCollapse, MenuGroupPanelClearGrouping,
		GroupPanelText, FilterShowAll, FilterCustom, FilterBlanks, FilterNonBlanks, CustomizationCaption
	}

	/// <summary>Texts the grid and its menus show. Active may be replaced by a subclass.</summary>
	public class GridLocalizer {
		static GridLocalizer active = new GridLocalizer();
		public static GridLocalizer Active {
			get { return active; }
			set { active = value ?? new GridLocalizer(); }
		}

		static readonly string[] texts = {
			"Sort Ascending", "Sort Descending", "Group By This Column", "UnGroup", "Runtime Column Customization",
			"Best Fit", "Filter Editor...", "Clear Filter", "Best Fit (all columns)", "Group By Box",
			"Sum", "Min", "Max", "Count", "Average", "None",
			"SUM={0:0.##}", "MIN={0}", "MAX={0}", "{0}", "AVG={0:0.##}",
			"Full Expand", "Full Collapse", "Clear Grouping",
			"Drag a column header here to group by that column", "(All)", "(Custom)", "(Blanks)", "(Non blanks)", "Customization"
		};

		public virtual string GetLocalizedString(GridStringId id) { return texts[(int)id]; }
	}
}
