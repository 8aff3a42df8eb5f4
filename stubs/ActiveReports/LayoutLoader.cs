// Stands in for the layout loader of DataDynamics.ActiveReports (ActiveReport.LoadLayout): reads an .rpx XML layout
// embedded as a manifest resource into the report's sections and controls.
//
// The .rpx elements and attributes read (all lengths in twips, 1440 to the inch; names are case-sensitive):
//
//   <ActiveReportsLayout>                                  root element (any other root is refused)
//     <PageSettings LeftMargin="1440" RightMargin="1440" TopMargin="1440" BottomMargin="1440"
//                   PaperWidth="12240" PaperHeight="15840" />
//                                                          optional; these are the defaults (Letter, 1 inch margins)
//     <Sections>
//       <Section Type="PageHeader|GroupHeader|Detail|GroupFooter|PageFooter" Name="GroupHeader1" Height="360"
//                DataField="Date">
//                                                          Sections are kept in document order (Sections.Item(name) and
//                                                          by position). DataField: GroupHeader only, the column whose
//                                                          change starts a new group (none: one group over all rows).
//                                                          Group headers nest in document order (outermost first);
//                                                          group footers pair with them mirrored: the last footer
//                                                          closes the first header. A section grows to fit text
//                                                          boxes whose text needs more height.
//         <Control Type="AR.Label|AR.Field|AR.Line|AR.Image" Name="Label1" Left="0" Top="0" Width="1440" Height="288"
//                  Style="font-family: Arial; font-size: 10pt; font-weight: bold; text-align: left|center|right" />
//                                                          Controls are kept in document order (Controls.Item(i)).
//                                                          Types: AR.Label (Label), AR.Field (TextBox), AR.Line (Line),
//                                                          AR.Image (Picture, a place without an image).
//           Label:   Caption="text"
//           TextBox: Text="text shown when unbound", DataField="column", OutputFormat=".NET format, e.g. h:mm tt",
//                    SummaryType="None|Sum|PageNumber|PageCount", SummaryGroup="GroupHeader1" (Sum restarts when
//                    that group starts; none: over the report)
//           Line:    X1 Y1 X2 Y2 (within the section), LineWeight="1" (points); Left/Top/Width/Height not needed
//       </Section>
//     </Sections>
//   </ActiveReportsLayout>
//
// Other elements and attributes are ignored.
using System;
using System.Globalization;
using System.IO;
using System.Xml;

namespace DataDynamics.ActiveReports {
	internal static class LayoutLoader {
		const float Twips = 1440f;
		public static void Load(ActiveReport report, Stream stream) {
			XmlDocument xml = new XmlDocument();
			xml.Load(stream);
			XmlElement root = xml.DocumentElement;
			if(root.Name != "ActiveReportsLayout")
				throw new ReportException("The layout's root element is " + root.Name + ", not ActiveReportsLayout.");
			report.Sections.Clear();
			XmlElement page = root["PageSettings"];
			report.LeftMargin = Length(page, "LeftMargin", 1440);
			report.RightMargin = Length(page, "RightMargin", 1440);
			report.TopMargin = Length(page, "TopMargin", 1440);
			report.BottomMargin = Length(page, "BottomMargin", 1440);
			report.PaperWidth = Length(page, "PaperWidth", 12240);
			report.PaperHeight = Length(page, "PaperHeight", 15840);
			XmlElement sections = root["Sections"];
			if(sections == null)
				return;
			foreach(XmlElement node in sections.GetElementsByTagName("Section")) {
				Section section = NewSection(node.GetAttribute("Type"));
				section.Name = node.GetAttribute("Name");
				section.Height = Length(node, "Height", 0);
				if(section is GroupHeader)
					((GroupHeader)section).DataField = node.GetAttribute("DataField");
				foreach(XmlElement control in node.GetElementsByTagName("Control"))
					section.Controls.Add(NewControl(control));
				report.Sections.Add(section);
			}
		}
		static Section NewSection(string type) {
			switch(type) {
				case "PageHeader": return new PageHeader();
				case "PageFooter": return new PageFooter();
				case "GroupHeader": return new GroupHeader();
				case "GroupFooter": return new GroupFooter();
				case "Detail": return new Detail();
			}
			throw new ReportException("Unknown section type '" + type + "' in the layout.");
		}
		static ARControl NewControl(XmlElement node) {
			string type = node.GetAttribute("Type");
			ARControl control;
			switch(type) {
				case "AR.Label":
					control = new Label { Text = node.GetAttribute("Caption") };
					break;
				case "AR.Field":
					TextBox textBox = new TextBox { Text = node.GetAttribute("Text"), DataField = node.GetAttribute("DataField"),
						OutputFormat = node.GetAttribute("OutputFormat"), SummaryGroup = node.GetAttribute("SummaryGroup") };
					if(node.HasAttribute("SummaryType"))
						textBox.SummaryType = (SummaryType)Enum.Parse(typeof(SummaryType), node.GetAttribute("SummaryType"));
					control = textBox;
					break;
				case "AR.Line":
					control = new Line { X1 = Length(node, "X1", 0), Y1 = Length(node, "Y1", 0), X2 = Length(node, "X2", 0),
						Y2 = Length(node, "Y2", 0), LineWeight = Number(node, "LineWeight", 1) };
					break;
				case "AR.Image":
					control = new Picture();
					break;
				default:
					throw new ReportException("Unknown control type '" + type + "' in the layout.");
			}
			control.Name = node.GetAttribute("Name");
			control.Left = Length(node, "Left", 0);
			control.Top = Length(node, "Top", 0);
			control.Width = Length(node, "Width", 0);
			control.Height = Length(node, "Height", 0);
			control.Style = node.GetAttribute("Style");
			return control;
		}
		static float Number(XmlElement node, string name, float unset) {
			return node == null || !node.HasAttribute(name) ? unset : Single.Parse(node.GetAttribute(name), CultureInfo.InvariantCulture);
		}
		// Inches from twips.
		static float Length(XmlElement node, string name, float unset) {
			return Number(node, name, unset) / Twips;
		}
	}
}
