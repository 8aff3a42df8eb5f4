// Stand-in for the WinForms control suite: DevExpress.XtraEditors, the editor controls. Each editor is a control
// holding a real Windows Forms control (text box, combo box, check box, ...) and keeps EditValue in step with it.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors {
	/// <summary>
	/// BeginInit and EndInit do nothing here, and editors that name this controller take none of
	/// its look and feel, unlike the suite, where linked editors take the controller's appearance.
	/// </summary>
	public class StyleController : Component, ISupportInitialize {
		public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
		public void BeginInit() {
		}
		public void EndInit() {
		}
	}

	/// <summary>
	/// Derives from the Windows Forms Button, unlike the suite's SimpleButton, which is the suite's
	/// own button control; LookAndFeel, Style and StyleController are only held here and never
	/// change how the button is drawn.
	/// </summary>
	public class SimpleButton : Button {
		public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
		public ViewStyle Style { get; set; }
		public StyleController StyleController { get; set; }
		/// <summary>Mono draws a button's caption 4 pixels in from each edge and leaves out a line that does not fit
		/// whole, so a button lower than a line and those 8 pixels showed no caption; the suite's draws it.</summary>
		protected override void OnPaint(PaintEventArgs e) {
			base.OnPaint(e);
			if(TextRenderer.MeasureText(Text, Font).Height > ClientSize.Height - 8)
				TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, Enabled ? ForeColor : SystemColors.GrayText,
					TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine);
		}
	}

	/// <summary>Base of the editors: an EditValue shown by an inner control, settings in a repository item.
	/// A panel, as Mono lays out docked children of a bare Control at their default height.</summary>
	public class BaseEdit : Panel {
		RepositoryItem properties;
		object editValue;
		protected Control inner;
		public BaseEdit() {
			SetStyle(ControlStyles.Selectable, false);
		}
		protected void SetInner(Control control) {
			inner = control;
			inner.Dock = DockStyle.Fill;
			inner.KeyPress += delegate(object s, KeyPressEventArgs e) { OnKeyPress(e); };
			inner.KeyDown += delegate(object s, KeyEventArgs e) { OnKeyDown(e); };
			inner.Leave += delegate { CommitText(); };
			Controls.Add(inner);
		}
		protected virtual RepositoryItem CreateRepositoryItem() {
			return new RepositoryItem();
		}
		internal RepositoryItem PropertiesCore {
			get {
				if(properties == null) SetProperties(CreateRepositoryItem());
				return properties;
			}
		}
		internal void SetProperties(RepositoryItem item) {
			if(properties != null) properties.Changed -= PropertiesChanged;
			properties = item;
			item.Changed += PropertiesChanged;
			ApplyProperties();
		}
		void PropertiesChanged(object sender, EventArgs e) {
			ApplyProperties();
		}
		/// <summary>Shows the repository item's settings; called after its EndInit and its changes.</summary>
		protected virtual void ApplyProperties() {
			UpdateDisplay();
		}
		public StyleController StyleController { get; set; }
		public event EventHandler EditValueChanged;
		public virtual object EditValue {
			get { return editValue; }
			set { SetEditValue(value, true); }
		}
		protected void SetEditValue(object value, bool display) {
			if(Equals(editValue, value)) return;
			editValue = value;
			if(display) UpdateDisplay();
			OnEditValueChanged(EventArgs.Empty);
		}
		protected virtual void OnEditValueChanged(EventArgs e) {
			if(EditValueChanged != null) EditValueChanged(this, e);
		}
		/// <summary>Puts EditValue into the inner control.</summary>
		protected virtual void UpdateDisplay() {
		}
		/// <summary>Takes what the user typed into EditValue (when the editor is left or Enter is pressed).</summary>
		protected virtual void CommitText() {
		}
		protected virtual string DisplayText {
			get { return PropertiesCore.GetDisplayText(EditValue); }
		}
		public new bool Focus() {
			return inner != null ? inner.Focus() : base.Focus();
		}
		protected override void OnKeyDown(KeyEventArgs e) {
			if(e.KeyCode == Keys.Enter) CommitText();
			base.OnKeyDown(e);
		}
		protected override Size DefaultSize {
			get { return new Size(100, 20); }
		}
	}

	public class TextEdit : BaseEdit {
		bool syncing;
		public TextEdit() {
			SetInner(CreateTextControl());
			inner.TextChanged += InnerTextChanged;
		}
		protected virtual Control CreateTextControl() {
			TextBox box = new TextBox();
			box.AutoSize = false;
			return box;
		}
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemTextEdit();
		}
		public RepositoryItemTextEdit Properties {
			get { return (RepositoryItemTextEdit)PropertiesCore; }
		}
		public override string Text {
			get { return inner == null ? base.Text : inner.Text; }
			set {
				if(inner == null) base.Text = value;
				else inner.Text = value ?? "";
			}
		}
		/// <summary>True where EditValue is the text as typed; editors of typed values parse it in CommitText.</summary>
		protected virtual bool EditValueFollowsText {
			get { return true; }
		}
		void InnerTextChanged(object sender, EventArgs e) {
			OnTextChanged(e);
			if(!syncing && EditValueFollowsText) SetEditValue(inner.Text, false);
		}
		protected override void ApplyProperties() {
			TextBox box = inner as TextBox;
			if(box != null) {
				// A MaxLength of 0 gives the Windows Forms text box limit of 32767 characters
				// here, while in the suite 0 means the text has no length limit.
				box.MaxLength = Properties.MaxLength > 0 ? Properties.MaxLength : 32767;
				RepositoryItemButtonEdit button = Properties as RepositoryItemButtonEdit;
				box.ReadOnly = button != null && button.TextEditStyle != TextEditStyles.Standard;
				box.BackColor = SystemColors.Window;
			}
			base.ApplyProperties();
		}
		protected override void UpdateDisplay() {
			syncing = true;
			try {
				inner.Text = DisplayText;
			} finally {
				syncing = false;
			}
		}
		protected override string DisplayText {
			get { return EditValue is string ? (string)EditValue : base.DisplayText; }
		}
	}

	public class MemoEdit : TextEdit {
		protected override Control CreateTextControl() {
			TextBox box = new TextBox();
			box.Multiline = true;
			box.AutoSize = false;
			box.AcceptsReturn = true;
			box.ScrollBars = ScrollBars.Vertical;
			return box;
		}
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemMemoEdit();
		}
		/// <summary>Lines end in "\r\n", as on Windows; Mono's text box ends typed lines in "\n".</summary>
		public override string Text {
			get { return base.Text.Replace("\r\n", "\n").Replace("\n", "\r\n"); }
			set { base.Text = value; }
		}
		public new RepositoryItemMemoEdit Properties {
			get { return (RepositoryItemMemoEdit)PropertiesCore; }
		}
	}

	/// <summary>A small button drawn as an arrow, beside an editor's text.</summary>
	class EditorArrowButton : Control {
		readonly ScrollButton kind;
		bool pressed;
		public EditorArrowButton(ScrollButton kind, EventHandler click) {
			this.kind = kind;
			Click += click;
			SetStyle(ControlStyles.Selectable | ControlStyles.StandardDoubleClick, false);
			Width = 17;
		}
		protected override void OnMouseDown(MouseEventArgs e) {
			pressed = true;
			Invalidate();
			base.OnMouseDown(e);
		}
		protected override void OnMouseUp(MouseEventArgs e) {
			pressed = false;
			Invalidate();
			base.OnMouseUp(e);
		}
		protected override void OnPaint(PaintEventArgs e) {
			ControlPaint.DrawScrollButton(e.Graphics, ClientRectangle, kind, pressed ? ButtonState.Pushed : (Enabled ? ButtonState.Normal : ButtonState.Inactive));
		}
	}

	public class ButtonEdit : TextEdit {
		public ButtonEdit() {
			CreateButtons();
		}
		protected virtual void CreateButtons() {
		}
		protected void AddDropButton(EventHandler click) {
			EditorArrowButton b = new EditorArrowButton(ScrollButton.Down, click);
			b.Dock = DockStyle.Right;
			Controls.Add(b);
		}
		/// <summary>Up and down buttons that call Spin(+1 / -1), also on the arrow keys.</summary>
		protected void AddSpinButtons() {
			Panel p = new Panel();
			p.Dock = DockStyle.Right;
			p.Width = 15;
			EditorArrowButton up = new EditorArrowButton(ScrollButton.Up, delegate { CommitText(); Spin(1); });
			EditorArrowButton down = new EditorArrowButton(ScrollButton.Down, delegate { CommitText(); Spin(-1); });
			up.Dock = DockStyle.Top;
			down.Dock = DockStyle.Fill;
			p.Controls.Add(down);
			p.Controls.Add(up);
			p.Resize += delegate { up.Height = p.Height / 2; };
			Controls.Add(p);
			inner.KeyDown += delegate(object s, KeyEventArgs e) {
				if(e.KeyCode == Keys.Up || e.KeyCode == Keys.Down) {
					CommitText();
					Spin(e.KeyCode == Keys.Up ? 1 : -1);
					e.Handled = true;
				}
			};
		}
		protected virtual void Spin(int direction) {
		}
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemButtonEdit();
		}
		public new RepositoryItemButtonEdit Properties {
			get { return (RepositoryItemButtonEdit)PropertiesCore; }
		}
	}

	public class SpinEdit : ButtonEdit {
		public SpinEdit() {
			EditValue = 0m;
		}
		protected override void CreateButtons() {
			AddSpinButtons();
		}
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemSpinEdit();
		}
		public new RepositoryItemSpinEdit Properties {
			get { return (RepositoryItemSpinEdit)PropertiesCore; }
		}
		public decimal Value {
			get { return EditValue == null || EditValue is DBNull ? 0m : Convert.ToDecimal(EditValue); }
			set { EditValue = Properties.Limit(value); }
		}
		public override object EditValue {
			get { return base.EditValue; }
			set { base.EditValue = value == null || value is DBNull || value is decimal ? value : Convert.ToDecimal(value); }
		}
		protected override bool EditValueFollowsText {
			get { return false; }
		}
		protected override void Spin(int direction) {
			Value += direction * Properties.Increment;
		}
		protected override void CommitText() {
			Match m = Regex.Match(Text, @"-?\d+([.,]\d+)?");
			decimal d;
			if(m.Success && decimal.TryParse(m.Value, NumberStyles.Number, CultureInfo.CurrentCulture, out d)) Value = d;
			UpdateDisplay();
		}
	}

	public class TimeEdit : ButtonEdit {
		protected override void CreateButtons() {
			AddSpinButtons();
		}
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemTimeEdit();
		}
		public new RepositoryItemTimeEdit Properties {
			get { return (RepositoryItemTimeEdit)PropertiesCore; }
		}
		public DateTime Time {
			get { return EditValue is DateTime ? (DateTime)EditValue : DateTime.MinValue; }
			set { EditValue = value; }
		}
		protected override bool EditValueFollowsText {
			get { return false; }
		}
		/// <summary>Steps the hour when the caret is in it, otherwise the minute.</summary>
		protected override void Spin(int direction) {
			TextBox box = (TextBox)inner;
			int colon = box.Text.IndexOf(':');
			int caret = box.SelectionStart;
			Time = Time.AddMinutes(colon < 0 || caret <= colon ? 60 * direction : direction);
			box.SelectionStart = Math.Min(caret, box.Text.Length);
		}
		protected override void CommitText() {
			DateTime t;
			if(DateTime.TryParse(Text, CultureInfo.CurrentCulture, DateTimeStyles.NoCurrentDateDefault, out t)) Time = Time.Date + t.TimeOfDay;
			UpdateDisplay();
		}
	}

	/// <summary>An editor whose button opens a drop-down holding a control.</summary>
	public class PopupBaseEdit : ButtonEdit {
		ToolStripDropDown dropDown;
		Control hosted;
		protected override void CreateButtons() {
			AddDropButton(delegate { ShowPopup(); });
			inner.KeyDown += delegate(object s, KeyEventArgs e) {
				if(e.KeyCode == Keys.F4 || (e.Alt && e.KeyCode == Keys.Down)) ShowPopup();
			};
		}
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemPopupBase();
		}
		protected override bool EditValueFollowsText {
			get { return false; }
		}
		/// <summary>The control shown in the drop-down, made ready for this edit.</summary>
		protected virtual Control GetPopupControl() {
			return null;
		}
		bool IsPopupOpen {
			get { return dropDown != null && dropDown.Visible; }
		}
		public void ShowPopup() {
			Control c = GetPopupControl();
			if(c == null || IsPopupOpen) return;
			if(hosted != c || c.Parent != dropDown) {
				dropDown = new ToolStripDropDown();
				dropDown.Padding = Padding.Empty;
				dropDown.Font = Font;
				ToolStripControlHost host = new ToolStripControlHost(c);
				// Mono's host finalizer disposes the hosted control off the UI thread, which ends the process.
				GC.SuppressFinalize(host);
				c.Location = Point.Empty;
				host.Margin = Padding.Empty;
				host.Padding = Padding.Empty;
				host.AutoSize = false;
				dropDown.Items.Add(host);
				dropDown.Closed += PopupClosed;
				hosted = c;
			}
			Size size = new Size(Math.Max(c.Width, Width), c.Height);
			dropDown.Items[0].Size = size;
			dropDown.AutoSize = false;
			dropDown.Size = size + new Size(2, 2);
			dropDown.Show(this, new Point(0, Height));
			c.Focus();
		}
		void PopupClosed(object sender, ToolStripDropDownClosedEventArgs e) {
			OnPopupClosed(e.CloseReason != ToolStripDropDownCloseReason.Keyboard);
		}
		protected virtual void OnPopupClosed(bool accept) {
		}
		public void ClosePopup() {
			if(IsPopupOpen) dropDown.Close(ToolStripDropDownCloseReason.CloseCalled);
		}
	}

	public class DateEdit : PopupBaseEdit {
		Panel popup;
		MonthCalendar calendar;
		Button today, clear;
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemDateEdit();
		}
		public new RepositoryItemDateEdit Properties {
			get { return (RepositoryItemDateEdit)PropertiesCore; }
		}
		public DateTime DateTime {
			get { return EditValue is DateTime ? (DateTime)EditValue : DateTime.MinValue; }
			set { EditValue = value; }
		}
		protected override void CommitText() {
			DateTime d;
			if(Text.Trim().Length == 0) EditValue = null;
			else if(DateTime.TryParseExact(Text, Properties.EditFormat.FormatString, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, out d)
				|| DateTime.TryParseExact(Text, Properties.DisplayFormat.FormatString, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, out d)
				|| DateTime.TryParse(Text, CultureInfo.CurrentCulture, DateTimeStyles.None, out d)) DateTime = d;
			UpdateDisplay();
		}
		protected override Control GetPopupControl() {
			if(popup == null) {
				popup = new Panel();
				calendar = new MonthCalendar();
				calendar.MaxSelectionCount = 1;
				calendar.Location = Point.Empty;
				calendar.DateSelected += delegate(object s, DateRangeEventArgs e) { Pick(e.Start.Date); };
				today = new Button();
				today.Click += delegate { Pick(DateTime.Today); };
				clear = new Button();
				clear.Click += delegate { Pick(null); };
				popup.Controls.AddRange(new Control[] { calendar, today, clear });
			}
			// Mono's month calendar draws no days in fonts below 11 points.
			calendar.Font = new Font(Font.FontFamily, Math.Max(11f, Font.Size));
			calendar.Size = calendar.SingleMonthSize;
			Size cs = calendar.Size;
			today.Text = Localizer.Active.GetLocalizedString(StringId.DateEditToday);
			clear.Text = Localizer.Active.GetLocalizedString(StringId.DateEditClear);
			today.SetBounds(4, cs.Height + 4, 70, 23);
			clear.SetBounds(cs.Width - 74, cs.Height + 4, 70, 23);
			clear.Visible = Properties.ShowClear;
			popup.Size = new Size(cs.Width, cs.Height + 31);
			if(EditValue is DateTime) calendar.SetDate(DateTime);
			return popup;
		}
		void Pick(object date) {
			EditValue = date;
			ClosePopup();
		}
	}

	public class PopupContainerControl : Panel {
		/// <summary>The edit currently showing this control in its drop-down.</summary>
		public PopupContainerEdit OwnerEdit { get; internal set; }
	}

	public class PopupContainerEdit : PopupBaseEdit {
		public event QueryResultValueEventHandler QueryResultValue;
		public event QueryDisplayTextEventHandler QueryDisplayText;
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemPopupContainerEdit();
		}
		public new RepositoryItemPopupContainerEdit Properties {
			get { return (RepositoryItemPopupContainerEdit)PropertiesCore; }
		}
		protected override Control GetPopupControl() {
			PopupContainerControl c = Properties.PopupControl;
			if(c != null) c.OwnerEdit = this;
			return c;
		}
		protected override void OnPopupClosed(bool accept) {
			if(!accept) return;
			QueryResultValueEventArgs e = new QueryResultValueEventArgs(EditValue);
			if(QueryResultValue != null) QueryResultValue(this, e);
			EditValue = e.Value;
			UpdateDisplay();
		}
		protected override string DisplayText {
			get {
				QueryDisplayTextEventArgs e = new QueryDisplayTextEventArgs(EditValue, base.DisplayText);
				if(QueryDisplayText != null) QueryDisplayText(this, e);
				return e.DisplayText;
			}
		}
	}

	/// <summary>A combo box; EditValue is the chosen item (or the typed text where typing is allowed).</summary>
	public class ComboBoxEdit : PopupBaseEdit {
		bool syncing;
		int lastIndex = -1;
		public event EventHandler SelectedIndexChanged;
		public event EventHandler SelectedValueChanged;
		ComboBox Combo {
			get { return (ComboBox)inner; }
		}
		/// <summary>Enter and Escape in the open list close the list only: the form does not take them for its buttons.</summary>
		class ListCombo : ComboBox {
			protected override bool IsInputKey(Keys keyData) {
				return DroppedDown && (keyData == Keys.Enter || keyData == Keys.Escape) || base.IsInputKey(keyData);
			}
		}
		protected override Control CreateTextControl() {
			ComboBox combo = new ListCombo();
			combo.DropDownStyle = ComboBoxStyle.DropDown;
			combo.SelectedIndexChanged += ComboIndexChanged;
			combo.TextChanged += delegate {
				if(!syncing && !ListOnly && Combo.SelectedIndex < 0) SetEditValue(Combo.Text, false);
			};
			combo.KeyPress += delegate(object s, KeyPressEventArgs e) { if(ListOnly) e.Handled = true; };
			combo.MouseDown += delegate { if(ListOnly && !Combo.DroppedDown) Combo.DroppedDown = true; };
			return combo;
		}
		protected override void CreateButtons() {
		}
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemComboBox();
		}
		public new RepositoryItemComboBox Properties {
			get { return (RepositoryItemComboBox)PropertiesCore; }
		}
		bool ListOnly {
			get { return Properties.TextEditStyle != TextEditStyles.Standard; }
		}
		protected override bool EditValueFollowsText {
			get { return false; }
		}
		protected override void ApplyProperties() {
			syncing = true;
			try {
				Combo.BeginUpdate();
				Combo.Items.Clear();
				foreach(object item in Properties.Items) Combo.Items.Add(item);
				Combo.EndUpdate();
				if(Properties.DropDownRows > 0) Combo.MaxDropDownItems = Properties.DropDownRows;
			} finally {
				syncing = false;
			}
			UpdateDisplay();
		}
		int IndexOfValue(object value) {
			if(value == null) return -1;
			for(int i = 0; i < Properties.Items.Count; i++) {
				object item = Properties.Items[i];
				if(item == value || Equals(item, value)) return i;
			}
			string s = value as string;
			for(int i = 0; s != null && i < Properties.Items.Count; i++) {
				if(Convert.ToString(Properties.Items[i]) == s) return i;
			}
			return -1;
		}
		protected override void UpdateDisplay() {
			syncing = true;
			try {
				int i = IndexOfValue(EditValue);
				if(i < Combo.Items.Count) Combo.SelectedIndex = i;
				if(i < 0) Combo.Text = DisplayText;
			} finally {
				syncing = false;
			}
			RaiseIndexChanged();
		}
		void ComboIndexChanged(object sender, EventArgs e) {
			if(syncing) return;
			if(Combo.SelectedIndex >= 0) SetEditValue(Properties.Items[Combo.SelectedIndex], false);
			RaiseIndexChanged();
		}
		void RaiseIndexChanged() {
			if(Combo.SelectedIndex == lastIndex) return;
			lastIndex = Combo.SelectedIndex;
			if(SelectedIndexChanged != null) SelectedIndexChanged(this, EventArgs.Empty);
			if(SelectedValueChanged != null) SelectedValueChanged(this, EventArgs.Empty);
		}
		/// <summary>Setting the text chooses the item of that text, or holds the text itself as the value.</summary>
		public override string Text {
			get { return base.Text; }
			set {
				if(inner == null) base.Text = value;
				else EditValue = value;
			}
		}
		public int SelectedIndex {
			get { return Combo.SelectedIndex; }
			set { EditValue = value >= 0 && value < Properties.Items.Count ? Properties.Items[value] : null; }
		}
		public object SelectedItem {
			get { return Combo.SelectedIndex >= 0 ? Properties.Items[Combo.SelectedIndex] : null; }
			set { EditValue = value; }
		}
	}

	public class CheckEdit : BaseEdit {
		bool syncing;
		public event EventHandler CheckStateChanged;
		public CheckEdit() {
			CheckBox box = new CheckBox();
			box.CheckStateChanged += BoxChanged;
			box.CheckedChanged += BoxChanged;
			box.Click += delegate { if(Properties.RadioGroupIndex >= 0) Checked = true; };
			SetInner(box);
			EditValue = false;
		}
		CheckBox Box {
			get { return (CheckBox)inner; }
		}
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemCheckEdit();
		}
		public RepositoryItemCheckEdit Properties {
			get { return (RepositoryItemCheckEdit)PropertiesCore; }
		}
		protected override void ApplyProperties() {
			Box.Text = Properties.Caption;
			Box.AutoCheck = Properties.RadioGroupIndex < 0;
			base.ApplyProperties();
		}
		public CheckState CheckState {
			get { return Box.CheckState; }
			set { Box.CheckState = value; }
		}
		bool Checked {
			get { return Box.Checked; }
			set { Box.CheckState = value ? CheckState.Checked : CheckState.Unchecked; }
		}
		public override object EditValue {
			get { return base.EditValue; }
			set { base.EditValue = value is DBNull ? null : value; }
		}
		protected override void UpdateDisplay() {
			syncing = true;
			try {
				Box.CheckState = EditValue == null ? CheckState.Indeterminate : (Convert.ToBoolean(EditValue) ? CheckState.Checked : CheckState.Unchecked);
			} finally {
				syncing = false;
			}
			AfterCheck();
		}
		void BoxChanged(object sender, EventArgs e) {
			if(!syncing) SetEditValue(Box.CheckState == CheckState.Indeterminate ? null : (object)Box.Checked, false);
			AfterCheck();
		}
		CheckState last = CheckState.Unchecked;
		void AfterCheck() {
			if(Box.CheckState == last) return;
			last = Box.CheckState;
			if(Box.Checked && Properties.RadioGroupIndex >= 0 && Parent != null) {
				foreach(Control c in Parent.Controls) {
					CheckEdit other = c as CheckEdit;
					if(other != null && other != this && other.Properties.RadioGroupIndex == Properties.RadioGroupIndex) other.Checked = false;
				}
			}
			if(CheckStateChanged != null) CheckStateChanged(this, EventArgs.Empty);
		}
	}

	public class RadioGroup : BaseEdit {
		int selectedIndex = -1;
		public event EventHandler SelectedIndexChanged;
		public RadioGroup() {
			SetInner(new Panel());
		}
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemRadioGroup();
		}
		public RepositoryItemRadioGroup Properties {
			get { return (RepositoryItemRadioGroup)PropertiesCore; }
		}
		protected override void ApplyProperties() {
			inner.Controls.Clear();
			int n = Properties.Items.Count;
			for(int i = 0; i < n; i++) {
				RadioButton b = new RadioButton();
				b.Text = Properties.Items[i].Description;
				b.AutoCheck = false;
				int index = i;
				b.Click += delegate { SelectedIndex = index; };
				b.SetBounds(4, 2 + i * Math.Max(18, (Height - 4) / n), Math.Max(20, Width - 8), 18);
				inner.Controls.Add(b);
			}
			ShowSelection();
			UpdateDisplay();
		}
		void ShowSelection() {
			for(int i = 0; i < inner.Controls.Count; i++) ((RadioButton)inner.Controls[i]).Checked = i == selectedIndex;
		}
		public int SelectedIndex {
			get { return selectedIndex; }
			set {
				if(value == selectedIndex) return;
				selectedIndex = value;
				ShowSelection();
				SetEditValue(value >= 0 && value < Properties.Items.Count ? Properties.Items[value].Value : null, false);
				if(SelectedIndexChanged != null) SelectedIndexChanged(this, EventArgs.Empty);
			}
		}
		protected override void UpdateDisplay() {
			for(int i = 0; i < Properties.Items.Count; i++) {
				if(Equals(Properties.Items[i].Value, EditValue)) {
					SelectedIndex = i;
					return;
				}
			}
		}
	}

	public class PictureEdit : BaseEdit {
		public PictureEdit() {
			SetInner(new PictureBox());
		}
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemPictureEdit();
		}
		public RepositoryItemPictureEdit Properties {
			get { return (RepositoryItemPictureEdit)PropertiesCore; }
		}
		protected override void ApplyProperties() {
			((PictureBox)inner).SizeMode = Properties.SizeMode == PictureSizeMode.Clip ? PictureBoxSizeMode.Normal
				: Properties.SizeMode == PictureSizeMode.Stretch ? PictureBoxSizeMode.StretchImage : PictureBoxSizeMode.Zoom;
			base.ApplyProperties();
		}
		protected override void UpdateDisplay() {
			Image image = EditValue as Image;
			byte[] bytes = EditValue as byte[];
			if(image == null && bytes != null && bytes.Length > 0) {
				try {
					image = Image.FromStream(new System.IO.MemoryStream(bytes));
				} catch(ArgumentException) {
				}
			}
			((PictureBox)inner).Image = image;
		}
	}

	public class ProgressBarControl : BaseEdit {
		public ProgressBarControl() {
			SetInner(new ProgressBar());
			EditValue = 0;
		}
		protected override RepositoryItem CreateRepositoryItem() {
			return new RepositoryItemProgressBar();
		}
		public RepositoryItemProgressBar Properties {
			get { return (RepositoryItemProgressBar)PropertiesCore; }
		}
		public int Position {
			get { return ((ProgressBar)inner).Value; }
			set { EditValue = value; }
		}
		protected override void UpdateDisplay() {
			int v = 0;
			try {
				v = Convert.ToInt32(EditValue, CultureInfo.InvariantCulture);
			} catch(FormatException) {
			} catch(InvalidCastException) {
			}
			((ProgressBar)inner).Value = Math.Max(0, Math.Min(100, v));
		}
	}
}
