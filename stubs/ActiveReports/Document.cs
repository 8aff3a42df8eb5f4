// Stands in for DataDynamics.ActiveReports.Document: the pages a report run produces. A page draws itself into any
// rectangle of a Graphics (a viewer's surface or a printer page); the document prints its pages through
// System.Drawing.Printing (PrintDocument).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Drawing.Text;

namespace DataDynamics.ActiveReports.Document {
	// What a page holds, in hundredths of an inch from the page's top left corner.
	internal abstract class PageItem {
		public abstract void Draw(Graphics g);
	}
	internal class TextItem : PageItem {
		readonly RectangleF bounds;
		readonly TextStyle style;
		public string Text;
		public TextItem(RectangleF bounds, string text, TextStyle style) {
			this.bounds = bounds;
			this.style = style;
			Text = text ?? String.Empty;
		}
		public override void Draw(Graphics g) {
			using(Font font = style.CreateFont())
			using(StringFormat format = new StringFormat { Alignment = style.Alignment })
				g.DrawString(Text, font, Brushes.Black, bounds, format);
		}
	}
	internal class LineItem : PageItem {
		readonly PointF from, to;
		readonly float width;
		public LineItem(PointF from, PointF to, float width) {
			this.from = from;
			this.to = to;
			this.width = width;
		}
		public override void Draw(Graphics g) {
			using(Pen pen = new Pen(Color.Black, width))
				g.DrawLine(pen, from, to);
		}
	}

	public class Page {
		internal readonly List<PageItem> Items = new List<PageItem>();
		readonly float width, height;
		internal Page(float width, float height) {
			this.width = width;
			this.height = height;
		}
		/// <summary>
		/// Paper width in inches.
		/// </summary>
		public float Width { get { return width; } }
		/// <summary>
		/// Paper height in inches.
		/// </summary>
		public float Height { get { return height; } }
		/// <summary>
		/// Draws the page, on white, scaled to fill bounds (in g's units).
		/// </summary>
		public void Draw(Graphics g, RectangleF bounds) {
			GraphicsState state = g.Save();
			g.FillRectangle(Brushes.White, bounds);
			g.TranslateTransform(bounds.X, bounds.Y);
			g.ScaleTransform(bounds.Width / (width * 100), bounds.Height / (height * 100));
			g.SmoothingMode = SmoothingMode.AntiAlias;
			g.TextRenderingHint = TextRenderingHint.AntiAlias;
			foreach(PageItem item in Items)
				item.Draw(g);
			g.Restore(state);
		}
	}
	public class PagesCollection : IEnumerable {
		readonly List<Page> list;
		internal PagesCollection(List<Page> list) {
			this.list = list;
		}
		public int Count { get { return list.Count; } }
		public Page this[int index] { get { return list[index]; } }
		public IEnumerator GetEnumerator() {
			return list.GetEnumerator();
		}
	}

	public class Document {
		const int PrintDpi = 200;
		readonly PagesCollection pages;
		PrintDocument printDocument;
		internal Document(List<Page> pages) {
			this.pages = new PagesCollection(pages);
		}
		public PagesCollection Pages { get { return pages; } }
		/// <summary>
		/// Prints the pages, one per sheet at their own size; usable with a PrintDialog, a PrintPreviewControl or
		/// a PrintPreviewDialog.
		/// </summary>
		public PrintDocument PrintDocument {
			get {
				if(printDocument != null)
					return printDocument;
				printDocument = new PrintDocument();
				int next = 0;
				printDocument.BeginPrint += delegate { next = 0; };
				printDocument.PrintPage += (sender, e) => {
					if(next < pages.Count) {
						Page page = pages[next++];
						// Drawn into an image that is printed: Mono's printing places text drawn into a rectangle
						// elsewhere than the lines around it, or leaves it out.
						using(Bitmap image = new Bitmap((int)(page.Width * PrintDpi), (int)(page.Height * PrintDpi))) {
							image.SetResolution(PrintDpi, PrintDpi);
							using(Graphics g = Graphics.FromImage(image))
								page.Draw(g, new RectangleF(0, 0, image.Width, image.Height));
							e.Graphics.DrawImage(image, new RectangleF(0, 0, page.Width * 100, page.Height * 100));
						}
					}
					e.HasMorePages = next < pages.Count;
				};
				return printDocument;
			}
		}
	}
}
