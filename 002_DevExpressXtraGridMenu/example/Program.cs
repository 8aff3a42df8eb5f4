/*
 * Builds a table of five bookings, shows it in a grid with four columns, a Size total in the
 * footer and short-time display for Time, then attaches XtraGridMenus to that grid and runs the
 * form.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Menu;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid.Menu.Example {
	/// <summary>
	/// A form with a grid of bookings and XtraGridMenus attached: right click a column header, the footer or the
	/// group panel to open its menu.
	/// </summary>
	class Program {
		[STAThread]
		static void Main() {
			DataTable bookings = new DataTable("Bookings");
			bookings.Columns.Add("Guest", typeof(string));
			bookings.Columns.Add("Section", typeof(string));
			bookings.Columns.Add("Size", typeof(int));
			bookings.Columns.Add("Time", typeof(DateTime));
			// Times are offsets from today's midnight: AddHours(19.5) gives 19:30.
			DateTime day = DateTime.Today;
			bookings.Rows.Add("Adams", "Terrace", 2, day.AddHours(18));
			bookings.Rows.Add("Brown", "Main Room", 6, day.AddHours(19.5));
			bookings.Rows.Add("Clark", "Terrace", 4, day.AddHours(19.5));
			bookings.Rows.Add("Evans", "Main Room", 3, day.AddHours(20));
			bookings.Rows.Add("Smith", "Bar", 2, day.AddHours(21));

			GridControl grid = new GridControl { Dock = DockStyle.Fill };
			GridView view = new GridView();
			GridColumn time = new GridColumn { Caption = "Time", FieldName = "Time" };
			time.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime;
			// "t" is the .NET short time pattern, so only hour and minute are shown.
			time.DisplayFormat.FormatString = "t";
			GridColumn size = new GridColumn { Caption = "Size", FieldName = "Size" };
			size.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum;
			// The footer total replaces {0}: 2 + 6 + 4 + 3 + 2 gives "Guests: 17".
			size.SummaryItem.DisplayFormat = "Guests: {0}";
			view.Columns.AddRange(new GridColumn[] { new GridColumn { Caption = "Guest", FieldName = "Guest" }, new GridColumn { Caption = "Section", FieldName = "Section" }, size, time });
			// Each column gets its position as VisibleIndex, so all four appear in the order they
			// were added.
			for (int i = 0; i < view.Columns.Count; i++) view.Columns[i].VisibleIndex = i;
			// Without the footer the Size summary would have nowhere to show.
			view.OptionsView.ShowFooter = true;
			grid.MainView = view;
			grid.DataSource = bookings;

			Form form = new Form { Text = "XtraGridMenus example", Size = new Size(560, 360) };
			form.Controls.Add(grid);
			XtraGridMenus menus = new XtraGridMenus();
			// The menus are attached before Application.Run, so right clicks work from the form's
			// first display.
			menus.GridControl = grid;
			Application.Run(form);
		}
	}
}
