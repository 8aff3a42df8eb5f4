// Stand-in for the WinForms control suite: DevExpress.Utils (+ .Controls, .Drawing, .Editors, .Menu, .Serializing),
// DevExpress.Data and DevExpress.LookAndFeel. Styles and looks are accepted and ignored.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Reflection;
using System.Windows.Forms;

namespace DevExpress.Data {
	public enum ColumnSortOrder { None, Ascending, Descending }
	public enum SummaryItemType { Sum, Min, Max, Count, Average, Custom, None }
}

namespace DevExpress.LookAndFeel {
	public enum LookAndFeelStyle { Flat, UltraFlat, Style3D, Office2003 }
	public class UserLookAndFeel {
		public LookAndFeelStyle Style { get; set; }
		public bool UseDefaultLookAndFeel { get; set; }
		public bool UseWindowsXPTheme { get; set; }
	}
}

namespace DevExpress.Utils {
	public enum FormatType { None, Numeric, DateTime, Custom }
	public enum HorzAlignment { Default, Near, Center, Far }
	public enum VertAlignment { Default, Top, Center, Bottom }
	[Flags]
	public enum StyleOptions {
		None = 0, StyleEnabled = 1, UseBackColor = 2, UseDrawEndEllipsis = 4, UseDrawFocusRect = 8, UseFont = 16,
		UseForeColor = 32, UseHorzAlignment = 64, UseImage = 128, UseVertAlignment = 256, UseWordWrap = 512,
		StyleMergeAll = 1023
	}

	/// <summary>Display or edit format of a value: a .NET format string, or a composite one holding {0}.</summary>
	public class FormatInfo {
		public FormatType FormatType { get; set; }
		public string FormatString { get; set; } = "";
		public string Format(object value) {
			if(value == null || value is DBNull) return "";
			string f = FormatString;
			if(string.IsNullOrEmpty(f) || FormatType == FormatType.None) return Convert.ToString(value, CultureInfo.CurrentCulture);
			if(f.IndexOf('{') >= 0) return string.Format(CultureInfo.CurrentCulture, f, value);
			IFormattable fv = value as IFormattable;
			return fv != null ? fv.ToString(f, CultureInfo.CurrentCulture) : value.ToString();
		}
	}

	/// <summary>Thrown from an event handler to skip the control's own handling of that event.</summary>
	public class HideException : Exception {
	}

	/// <summary>A named style; the stand-in keeps looks out of the picture.</summary>
	public class ViewStyle {
		public ViewStyle(string name) {
		}
		public ViewStyle(string name, string parentName, Font font, string backImage, StyleOptions options, bool b1, bool b2, bool b3,
			HorzAlignment hAlignment, VertAlignment vAlignment, Image image, Color backColor, Color foreColor) {
		}
		protected ViewStyle() {
		}
	}
	public class ViewStyleEx : ViewStyle {
		public ViewStyleEx(string name, string parentName, string backImage, StyleOptions options, bool b1, bool b2, bool b3,
			HorzAlignment hAlignment, VertAlignment vAlignment, Image image, Color backColor, Color backColor2, Color foreColor, LinearGradientMode mode) {
		}
		public ViewStyleEx(string name, string parentName, Font font, string backImage, bool b1, bool b2, bool b3,
			HorzAlignment hAlignment, VertAlignment vAlignment, Image image, Color backColor, Color backColor2, Color foreColor, LinearGradientMode mode) {
		}
		public ViewStyleEx(string name, string parentName, Font font, StyleOptions options, Color backColor, Color backColor2, Color foreColor, LinearGradientMode mode) {
		}
		public ViewStyleEx(string name, string parentName, Color backColor, Color backColor2, Color foreColor, LinearGradientMode mode) {
		}
	}
	public class StyleCollection {
		Hashtable styles = new Hashtable();
		public void AddReplace(string name, ViewStyle style) {
			styles[name] = style;
		}
	}

	public class ToolTipController : Component {
		public ToolTipController() {
		}
		public ToolTipController(IContainer container) {
			if(container != null) container.Add(this);
		}
		public ViewStyle Style { get; set; }
	}
}

namespace DevExpress.Utils.Controls {
	public class ImageHelper {
		/// <summary>Cuts the bitmap strip embedded as <paramref name="name"/> into images of the given size.</summary>
		public static ImageList CreateImageListFromResources(string name, Assembly asm, Size size) {
			ImageList list = new ImageList();
			list.ColorDepth = ColorDepth.Depth32Bit;
			list.ImageSize = size;
			using(System.IO.Stream s = asm.GetManifestResourceStream(name)) {
				if(s == null) throw new ArgumentException("No resource " + name, "name");
				Bitmap strip = new Bitmap(s);
				for(int x = 0; x + size.Width <= strip.Width; x += size.Width)
					list.Images.Add(strip.Clone(new Rectangle(x, 0, size.Width, Math.Min(size.Height, strip.Height)), strip.PixelFormat));
			}
			return list;
		}
	}
}

namespace DevExpress.Utils.Drawing {
	public enum Office2003Color { Background, BorderInner, BorderOuter, Button1, Button2, Header, Header2, Text }
	/// <summary>The Office 2003 palette; any index is accepted (unknown ones give the control colour).</summary>
	public class Office2003Colors {
		static readonly Color[] palette = {
			Color.FromArgb(195, 218, 249), Color.FromArgb(0, 45, 150), Color.FromArgb(59, 97, 156), Color.FromArgb(221, 236, 254),
			Color.FromArgb(129, 169, 226), Color.FromArgb(158, 190, 245), Color.FromArgb(196, 218, 250), Color.Black,
			Color.FromArgb(255, 255, 255), Color.FromArgb(227, 239, 255), Color.FromArgb(123, 164, 224), Color.FromArgb(203, 225, 252),
			Color.FromArgb(255, 238, 194), Color.FromArgb(254, 128, 62), Color.FromArgb(216, 231, 252), Color.FromArgb(169, 199, 240)
		};
		public Color this[Office2003Color color] {
			get {
				int i = (int)color;
				return i >= 0 && i < palette.Length ? palette[i] : SystemColors.Control;
			}
		}
	}
}

namespace DevExpress.Utils.Editors {
	/// <summary>Design-time editor named by an attribute; it offers no run-time behaviour.</summary>
	public class AttributesEditor : System.Drawing.Design.UITypeEditor {
	}
}

namespace DevExpress.Utils.Menu {
	public class DXMenuItem {
		public DXMenuItem() {
		}
		public DXMenuItem(string caption) {
			Caption = caption;
		}
		public string Caption { get; set; }
	}
}

namespace DevExpress.Utils.Serializing {
	[AttributeUsage(AttributeTargets.Property)]
	public class XtraSerializablePropertyAttribute : Attribute {
	}
}
