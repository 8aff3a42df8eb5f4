// Stands in for Infragistics.Win (shared looks: Appearance, DefaultableBoolean, HAlign, UIElementBorderStyle) and
// Infragistics.Win.UltraWinScrollBar.ScrollBarLook. Looks are accepted; Appearance.Image is drawn where a tool or
// tree node shows an image.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win {
	public enum DefaultableBoolean { Default, True, False }
	public enum HAlign { Default, Center }
	public enum UIElementBorderStyle { Default, None }
	/// <summary>
	/// Look of a tool or node. Image is an Image, or an index into the owner's image list.
	/// </summary>
	public class Appearance {
		public object Image { get; set; }
		public HAlign TextHAlign { get; set; }
		internal Image GetImage(ImageList list) {
			if(Image is Image)
				return (Image)Image;
			if(Image is int && list != null && (int)Image >= 0 && (int)Image < list.Images.Count)
				return list.Images[(int)Image];
			return null;
		}
	}
}

namespace Infragistics.Win.UltraWinScrollBar {
	public class ScrollBarLook {
		public bool MinMaxButtonsVisible { get; set; }
	}
}
