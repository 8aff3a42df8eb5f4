// Stand-in for the WinForms control suite: DevExpress.XtraEditors.Repository, the editors' settings ("repository
// items"). One item may be shared by a stand-alone editor, a grid column and a bar item; CreateEditor makes an editor
// that works on it.
using System;
using System.Collections;
using System.ComponentModel;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository {
	public class RepositoryItem : Component, ISupportInitialize {
		int initCount;
		/// <summary>Raised after EndInit and after a change that the editors show.</summary>
		internal event EventHandler Changed;
		public RepositoryItem() {
		}
		public string Name { get; set; }
		public bool AllowFocused { get; set; } = true;
		public bool AutoHeight { get; set; } = true;
		public BorderStyles BorderStyle { get; set; }
		public ViewStyle Style { get; set; }
		public FormatInfo DisplayFormat { get; } = new FormatInfo();
		public FormatInfo EditFormat { get; } = new FormatInfo();
		public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
		public void BeginInit() {
			initCount++;
		}
		public void EndInit() {
			if(initCount > 0) initCount--;
			OnChanged();
		}
		protected internal void OnChanged() {
			if(initCount == 0 && Changed != null) Changed(this, EventArgs.Empty);
		}
		/// <summary>The text shown for <paramref name="value"/> when the editor is not editing it.</summary>
		public virtual string GetDisplayText(object value) {
			return DisplayFormat.Format(value);
		}
		/// <summary>A new editor control working on this item (used in place by grids and bars).</summary>
		public virtual BaseEdit CreateEditor() {
			return Attach(new TextEdit());
		}
		protected BaseEdit Attach(BaseEdit edit) {
			edit.SetProperties(this);
			return edit;
		}
	}

	public class RepositoryItemTextEdit : RepositoryItem {
		int maxLength;
		public int MaxLength {
			get { return maxLength; }
			set { maxLength = value; OnChanged(); }
		}
		public bool HideSelection { get; set; } = true;
	}
	public class RepositoryItemMemoEdit : RepositoryItemTextEdit {
		public override BaseEdit CreateEditor() {
			return Attach(new MemoEdit());
		}
	}
	public class RepositoryItemButtonEdit : RepositoryItemTextEdit {
		TextEditStyles textEditStyle;
		public RepositoryItemButtonEdit() {
			Buttons.Changed += delegate { OnChanged(); };
		}
		public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
		public TextEditStyles TextEditStyle {
			get { return textEditStyle; }
			set { textEditStyle = value; OnChanged(); }
		}
	}
	public class RepositoryItemPopupBase : RepositoryItemButtonEdit {
		public bool CloseOnOuterMouseClick { get; set; } = true;
		public PopupBorderStyles PopupBorderStyle { get; set; }
		public bool PopupSizeable { get; set; }
		public ShowDropDown ShowDropDown { get; set; }
	}
	public class RepositoryItemComboBox : RepositoryItemPopupBase {
		public RepositoryItemComboBox() {
			Items.Changed += delegate { OnChanged(); };
		}
		public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();
		public bool AutoComplete { get; set; } = true;
		public bool CycleOnDblClick { get; set; } = true;
		public int DropDownRows { get; set; } = 7;
		public override BaseEdit CreateEditor() {
			return Attach(new ComboBoxEdit());
		}
	}
	public class RepositoryItemDateEdit : RepositoryItemPopupBase {
		public bool ShowClear { get; set; } = true;
		public override string GetDisplayText(object value) {
			if(value is DateTime && string.IsNullOrEmpty(DisplayFormat.FormatString)) return ((DateTime)value).ToShortDateString();
			return base.GetDisplayText(value);
		}
		public override BaseEdit CreateEditor() {
			return Attach(new DateEdit());
		}
	}
	public class RepositoryItemImageEdit : RepositoryItemPopupBase {
	}
	public class RepositoryItemPopupContainerEdit : RepositoryItemPopupBase {
		public PopupContainerControl PopupControl { get; set; }
		public override BaseEdit CreateEditor() {
			return Attach(new PopupContainerEdit());
		}
	}
	public class RepositoryItemSpinEdit : RepositoryItemButtonEdit {
		public decimal Increment { get; set; } = 1;
		public decimal MinValue { get; set; }
		public decimal MaxValue { get; set; }
		public bool UseCtrlIncrement { get; set; }
		/// <summary>The value held within the limits (none when both are zero).</summary>
		internal decimal Limit(decimal value) {
			if(MinValue == 0 && MaxValue == 0) return value;
			return Math.Max(MinValue, Math.Min(MaxValue, value));
		}
		public override BaseEdit CreateEditor() {
			return Attach(new SpinEdit());
		}
	}
	public class RepositoryItemTimeEdit : RepositoryItemButtonEdit {
		TimeFormat timeFormat;
		public TimeFormat TimeFormat {
			get { return timeFormat; }
			set { timeFormat = value; OnChanged(); }
		}
		public bool UseCtrlIncrement { get; set; }
		public override string GetDisplayText(object value) {
			if(value is DateTime && string.IsNullOrEmpty(DisplayFormat.FormatString))
				return ((DateTime)value).ToString(TimeFormat == TimeFormat.HourMinSec ? "T" : "t");
			return base.GetDisplayText(value);
		}
		public override BaseEdit CreateEditor() {
			return Attach(new TimeEdit());
		}
	}
	public class RepositoryItemCheckEdit : RepositoryItem {
		string caption = "";
		public string Caption {
			get { return caption; }
			set { caption = value; OnChanged(); }
		}
		/// <summary>Check edits of one parent with the same index (0 or more) act as radio buttons.</summary>
		public int RadioGroupIndex { get; set; } = -1;
		public override string GetDisplayText(object value) {
			return value is bool ? ((bool)value ? "Checked" : "Unchecked") : base.GetDisplayText(value);
		}
		public override BaseEdit CreateEditor() {
			return Attach(new CheckEdit());
		}
	}
	public class RepositoryItemPictureEdit : RepositoryItem {
		public bool ShowMenu { get; set; } = true;
		public PictureSizeMode SizeMode { get; set; }
		public override string GetDisplayText(object value) {
			return "";
		}
		public override BaseEdit CreateEditor() {
			return Attach(new PictureEdit());
		}
	}
	public class RepositoryItemProgressBar : RepositoryItem {
		public int Step { get; set; } = 10;
		public override BaseEdit CreateEditor() {
			return Attach(new ProgressBarControl());
		}
	}
	public class RepositoryItemRadioGroup : RepositoryItem {
		public RepositoryItemRadioGroup() {
			Items.Changed += delegate { OnChanged(); };
		}
		public RadioGroupItemCollection Items { get; } = new RadioGroupItemCollection();
		public override BaseEdit CreateEditor() {
			return Attach(new RadioGroup());
		}
	}

	public class RepositoryItemCollection : CollectionBase {
		public int Add(RepositoryItem item) {
			return List.Add(item);
		}
		public void AddRange(RepositoryItem[] items) {
			foreach(RepositoryItem item in items) List.Add(item);
		}
		public RepositoryItem this[int index] {
			get { return (RepositoryItem)List[index]; }
		}
	}

	/// <summary>A component holding repository items for several editors.</summary>
	public class PersistentRepository : Component, ISupportInitialize {
		public RepositoryItemCollection Items { get; } = new RepositoryItemCollection();
		public void BeginInit() {
		}
		public void EndInit() {
		}
	}
}
