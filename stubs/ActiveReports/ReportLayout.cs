// Stands in for the report engine of DataDynamics.ActiveReports: lays a report's sections out into pages. Each page
// starts with the page header and ends with the page footer at its bottom margin; between them come, for each row of
// the data source, the footers of the groups that end and the headers of the groups that start (a group ends when its
// header's DataField value changes), then the detail. A section that does not fit on the page goes to the next one.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using DataDynamics.ActiveReports.Document;

namespace DataDynamics.ActiveReports {
	internal class ReportLayout {
		static readonly Graphics measure = Graphics.FromImage(new Bitmap(1, 1));
		readonly ActiveReport report;
		readonly List<Page> pages = new List<Page>();
		readonly List<TextItem> pageCounts = new List<TextItem>();
		readonly Dictionary<TextBox, double> summaries = new Dictionary<TextBox, double>();
		readonly PageHeader pageHeader;
		readonly PageFooter pageFooter;
		Page page;
		float y, bodyTop;
		object lastRow;
		public ReportLayout(ActiveReport report) {
			this.report = report;
			pageHeader = report.Sections.OfType<PageHeader>().Find(s => s.Visible);
			pageFooter = report.Sections.OfType<PageFooter>().Find(s => s.Visible);
			foreach(Section section in report.Sections)
				foreach(ARControl control in section.Controls) {
					TextBox textBox = control as TextBox;
					if(textBox != null && textBox.SummaryType == SummaryType.Sum)
						summaries[textBox] = 0;
				}
		}
		// Lengths on a page are in hundredths of an inch.
		float Bottom { get { return (report.PaperHeight - report.BottomMargin) * 100 - (pageFooter == null ? 0 : pageFooter.Height * 100); } }
		public DataDynamics.ActiveReports.Document.Document Run() {
			List<GroupHeader> groups = report.Sections.OfType<GroupHeader>();
			List<GroupFooter> footers = report.Sections.OfType<GroupFooter>();
			footers.Reverse();
			Detail detail = report.Sections.OfType<Detail>().Find(s => true);
			NewPage();
			object previous = null;
			object[] previousKeys = null;
			foreach(object row in report.Rows) {
				object[] keys = groups.ConvertAll(g => Value(row, g.DataField)).ToArray();
				int level = 0;
				if(previousKeys != null) {
					while(level < keys.Length && Equals(keys[level], previousKeys[level]))
						level++;
					CloseGroups(footers, level, groups.Count, previous);
				}
				for(int i = level; i < groups.Count; i++) {
					foreach(TextBox textBox in new List<TextBox>(summaries.Keys))
						if(textBox.SummaryGroup == groups[i].Name)
							summaries[textBox] = 0;
					Emit(groups[i], row);
				}
				foreach(TextBox textBox in new List<TextBox>(summaries.Keys)) {
					object value = Value(row, textBox.DataField);
					if(value != null && value != DBNull.Value)
						summaries[textBox] += Convert.ToDouble(value, CultureInfo.CurrentCulture);
				}
				if(detail != null)
					Emit(detail, row);
				previous = row;
				previousKeys = keys;
			}
			if(previousKeys != null)
				CloseGroups(footers, 0, groups.Count, previous);
			EndPage();
			foreach(TextItem item in pageCounts)
				item.Text = pages.Count.ToString(CultureInfo.CurrentCulture);
			return new DataDynamics.ActiveReports.Document.Document(pages);
		}
		// Group footers pair with the headers mirrored: footers (reversed) [i] closes groups [i].
		void CloseGroups(List<GroupFooter> footers, int level, int count, object row) {
			for(int i = count - 1; i >= level; i--)
				if(i < footers.Count)
					Emit(footers[i], row);
		}
		void NewPage() {
			page = new Page(report.PaperWidth, report.PaperHeight);
			pages.Add(page);
			y = report.TopMargin * 100;
			if(pageHeader != null)
				y += Render(pageHeader, lastRow, y);
			bodyTop = y;
		}
		void EndPage() {
			if(pageFooter != null)
				Render(pageFooter, lastRow, (report.PaperHeight - report.BottomMargin) * 100 - Measure(pageFooter, lastRow));
		}
		void Emit(Section section, object row) {
			if(!section.Visible)
				return;
			lastRow = row;
			if(y + Measure(section, row) > Bottom && y > bodyTop) {
				EndPage();
				NewPage();
			}
			y += Render(section, row, y);
		}
		float Measure(Section section, object row) {
			float height = section.Height * 100;
			foreach(ARControl control in section.Controls) {
				TextBox textBox = control as TextBox;
				if(textBox != null)
					height = Math.Max(height, textBox.Top * 100 + TextHeight(textBox, Text(textBox, row)));
			}
			return height;
		}
		float TextHeight(ARControl control, string text) {
			if(text.Length == 0)
				return 0;
			using(Font font = TextStyle.Parse(control.Style).CreateFont())
				return measure.MeasureString(text, font, (int)Math.Ceiling(control.Width * 100)).Height;
		}
		// Draws the section's controls with its top at y; returns the height it took.
		float Render(Section section, object row, float top) {
			float height = Measure(section, row), left = report.LeftMargin * 100;
			foreach(ARControl control in section.Controls) {
				RectangleF bounds = new RectangleF(left + control.Left * 100, top + control.Top * 100, control.Width * 100, control.Height * 100);
				TextBox textBox = control as TextBox;
				Line line = control as Line;
				if(control is Label)
					page.Items.Add(new TextItem(bounds, ((Label)control).Text, TextStyle.Parse(control.Style)));
				else if(textBox != null) {
					string text = Text(textBox, row);
					bounds.Height = Math.Max(bounds.Height, TextHeight(textBox, text));
					TextItem item = new TextItem(bounds, text, TextStyle.Parse(control.Style));
					page.Items.Add(item);
					if(textBox.SummaryType == SummaryType.PageCount)
						pageCounts.Add(item);
				} else if(line != null)
					page.Items.Add(new LineItem(new PointF(left + line.X1 * 100, top + line.Y1 * 100),
						new PointF(left + line.X2 * 100, top + line.Y2 * 100), line.LineWeight * 100 / 72));
			}
			return height;
		}
		string Text(TextBox textBox, object row) {
			switch(textBox.SummaryType) {
				case SummaryType.PageNumber:
					return pages.Count.ToString(CultureInfo.CurrentCulture);
				case SummaryType.PageCount:
					return String.Empty;
				case SummaryType.Sum:
					return Format(summaries[textBox], textBox.OutputFormat);
			}
			return String.IsNullOrEmpty(textBox.DataField) ? textBox.Text ?? String.Empty : Format(Value(row, textBox.DataField), textBox.OutputFormat);
		}
		static string Format(object value, string format) {
			if(value == null || value == DBNull.Value)
				return String.Empty;
			IFormattable formattable = value as IFormattable;
			if(!String.IsNullOrEmpty(format) && formattable != null)
				return formattable.ToString(format, CultureInfo.CurrentCulture);
			return Convert.ToString(value, CultureInfo.CurrentCulture);
		}
		// The row's value of field: a DataRowView's column, or a property of any other row object.
		static object Value(object row, string field) {
			if(row == null || String.IsNullOrEmpty(field))
				return null;
			PropertyDescriptor property = TypeDescriptor.GetProperties(row).Find(field, true);
			if(property == null)
				throw new ReportException("The data source has no field named '" + field + "'.");
			return property.GetValue(row);
		}
	}

	/// <summary>
	/// A control's Style: font-family, font-size (pt), font-weight and text-align.
	/// </summary>
	internal class TextStyle {
		public string Family = "Arial";
		public float Size = 10;
		public FontStyle FontStyle = FontStyle.Regular;
		public StringAlignment Alignment = StringAlignment.Near;
		public static TextStyle Parse(string style) {
			TextStyle result = new TextStyle();
			foreach(string declaration in (style ?? String.Empty).Split(';')) {
				int colon = declaration.IndexOf(':');
				if(colon < 0)
					continue;
				string name = declaration.Substring(0, colon).Trim().ToLowerInvariant(), value = declaration.Substring(colon + 1).Trim();
				switch(name) {
					case "font-family":
						result.Family = value.Trim('\'', '"');
						break;
					case "font-size":
						result.Size = Single.Parse(value.Replace("pt", String.Empty).Trim(), CultureInfo.InvariantCulture);
						break;
					case "font-weight":
						if(value == "bold")
							result.FontStyle |= FontStyle.Bold;
						break;
					case "text-align":
						result.Alignment = value == "center" ? StringAlignment.Center : value == "right" ? StringAlignment.Far : StringAlignment.Near;
						break;
				}
			}
			return result;
		}
		// Sized in world units of a hundredth of an inch, so that it scales with the page.
		public Font CreateFont() {
			return new Font(Family, Size * 100 / 72, FontStyle, GraphicsUnit.World);
		}
	}
}
