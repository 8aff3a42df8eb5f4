// Stands in for DataDynamics.ActiveReports (ActiveReport, its sections and controls): a report loads its layout
// (LayoutLoader.cs), and Run binds the rows of its DataSource to the text boxes' DataFields, breaks them into the
// group headers' groups, and lays the sections out into the pages of its Document.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using DataDynamics.ActiveReports.Document;

namespace DataDynamics.ActiveReports {
	public class ReportException : Exception {
		public ReportException(string message) : base(message) {
		}
	}
	public enum SummaryType { None, Sum, PageNumber, PageCount }

	/// <summary>
	/// A control of a section. Positions and sizes are in inches from the section's top left corner.
	/// </summary>
	public abstract class ARControl {
		public string Name { get; set; }
		public float Left { get; set; }
		public float Top { get; set; }
		public float Width { get; set; }
		public float Height { get; set; }
		internal string Style { get; set; }
	}
	public class Label : ARControl {
		public string Text { get; set; }
	}
	public class TextBox : ARControl {
		public string Text { get; set; }
		public string DataField { get; set; }
		public string OutputFormat { get; set; }
		public SummaryType SummaryType { get; set; }
		public string SummaryGroup { get; set; }
	}
	public class Line : ARControl {
		public float X1 { get; set; }
		public float Y1 { get; set; }
		public float X2 { get; set; }
		public float Y2 { get; set; }
		public float LineWeight { get; set; } = 1;
	}
	public class Picture : ARControl {
	}
	public class ControlCollection : IEnumerable {
		readonly List<ARControl> list = new List<ARControl>();
		internal void Add(ARControl control) {
			list.Add(control);
		}
		public int Count { get { return list.Count; } }
		public ARControl this[int index] { get { return list[index]; } }
		public IEnumerator GetEnumerator() {
			return list.GetEnumerator();
		}
	}

	public abstract class Section {
		readonly ControlCollection controls = new ControlCollection();
		public string Name { get; set; }
		public float Height { get; set; }
		public bool Visible { get; set; } = true;
		public ControlCollection Controls { get { return controls; } }
	}
	public class PageHeader : Section {
	}
	public class PageFooter : Section {
	}
	public class Detail : Section {
	}
	public class GroupHeader : Section {
		public string DataField { get; set; }
	}
	public class GroupFooter : Section {
	}
	public class SectionCollection : IEnumerable {
		readonly List<Section> list = new List<Section>();
		internal void Add(Section section) {
			list.Add(section);
		}
		internal void Clear() {
			list.Clear();
		}
		public int Count { get { return list.Count; } }
		public Section this[int index] { get { return list[index]; } }
		public Section this[string name] {
			get {
				Section section = list.Find(s => s.Name == name);
				if(section == null)
					throw new ReportException("The layout has no section named '" + name + "'.");
				return section;
			}
		}
		internal List<T> OfType<T>() where T : Section {
			return list.FindAll(s => s is T).ConvertAll(s => (T)s);
		}
		public IEnumerator GetEnumerator() {
			return list.GetEnumerator();
		}
	}

	public class ActiveReport {
		readonly SectionCollection sections = new SectionCollection();
		DataDynamics.ActiveReports.Document.Document document = new DataDynamics.ActiveReports.Document.Document(new List<Page>());
		internal float LeftMargin = 1, RightMargin = 1, TopMargin = 1, BottomMargin = 1, PaperWidth = 8.5f, PaperHeight = 11;
		public event EventHandler ReportStart;
		public SectionCollection Sections { get { return sections; } }
		/// <summary>
		/// The rows: a DataView, a DataTable or any list whose items have the DataFields as properties.
		/// </summary>
		public object DataSource { get; set; }
		/// <summary>
		/// The pages of the last Run.
		/// </summary>
		public DataDynamics.ActiveReports.Document.Document Document { get { return document; } }
		/// <summary>
		/// Reads the .rpx layout embedded under resourceName in the assembly of type.
		/// </summary>
		public void LoadLayout(Type type, string resourceName) {
			using(Stream stream = type.Assembly.GetManifestResourceStream(resourceName)) {
				if(stream == null)
					throw new ReportException("The assembly " + type.Assembly.GetName().Name + " holds no resource named '" + resourceName + "'.");
				LayoutLoader.Load(this, stream);
			}
		}
		/// <summary>
		/// Raises ReportStart and lays the report out into Document's pages; syncDocument is accepted and the run is
		/// always complete when Run returns.
		/// </summary>
		public void Run(bool syncDocument) {
			if(ReportStart != null)
				ReportStart(this, EventArgs.Empty);
			document = new ReportLayout(this).Run();
		}
		internal IEnumerable Rows {
			get {
				IListSource source = DataSource as IListSource;
				return source != null ? source.GetList() : DataSource as IEnumerable ?? new object[0];
			}
		}
	}
}
