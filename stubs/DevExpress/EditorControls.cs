// Stand-in for the WinForms control suite: DevExpress.XtraEditors.Controls (editor buttons, combo and radio items,
// popup events, the localizer and the editors' enums).
using System;
using System.Collections;

namespace DevExpress.XtraEditors.Controls {
	/// <summary>
	/// PictureSizeMode here has only Clip, Stretch and Zoom; the suite's enum also has Squeeze,
	/// StretchHorizontal and StretchVertical.
	/// </summary>
	public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
	public enum ButtonPredefines { Ellipsis, Close, Right, Left, Up, Down, OK, Plus, Minus, Combo, Glyph, Delete }
	public enum PictureSizeMode { Clip, Stretch, Zoom }
	public enum PopupBorderStyles { Default, NoBorder, Simple, Flat, Style3D }
	public enum ShowDropDown { SingleClick, DoubleClick, Never }
	public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
	public enum TimeFormat { HourMinSec, HourMin, Hour, Short }
	/// <summary>
	/// StringId names only the two texts this stub's date editor asks for, while the suite's enum
	/// names many texts across its editors.
	/// </summary>
	public enum StringId { DateEditToday, DateEditClear }

	/// <summary>A collection whose owner hears of every change.</summary>
	public class NotifyingCollection : CollectionBase {
		internal event EventHandler Changed;
		protected void Changes() {
			if(Changed != null) Changed(this, EventArgs.Empty);
		}
		protected override void OnInsertComplete(int index, object value) { Changes(); }
		protected override void OnRemoveComplete(int index, object value) { Changes(); }
		protected override void OnSetComplete(int index, object oldValue, object newValue) { Changes(); }
		protected override void OnClearComplete() { Changes(); }
	}

	public class ComboBoxItem {
		public ComboBoxItem() {
		}
		public ComboBoxItem(object value) {
			Value = value;
		}
		public object Value { get; set; }
		public override string ToString() {
			return Value == null ? "" : Value.ToString();
		}
	}
	public class ComboBoxItemCollection : NotifyingCollection {
		public int Add(object item) {
			return List.Add(item);
		}
		public void AddRange(object[] items) {
			foreach(object item in items) List.Add(item);
		}
		public object this[int index] {
			get { return List[index]; }
			set { List[index] = value; }
		}
	}

	public class EditorButton {
		public EditorButton() {
		}
		/// <summary>
		/// The kind is ignored and nothing is stored, unlike the suite, whose constructor sets the
		/// button's Kind.
		/// </summary>
		public EditorButton(ButtonPredefines kind) {
		}
	}
	public class EditorButtonCollection : NotifyingCollection {
		public void AddRange(EditorButton[] buttons) {
			foreach(EditorButton b in buttons) List.Add(b);
		}
	}

	public class RadioGroupItem {
		public RadioGroupItem(object value, string description) {
			Value = value;
			Description = description;
		}
		public object Value { get; set; }
		public string Description { get; set; }
	}
	public class RadioGroupItemCollection : NotifyingCollection {
		public void AddRange(RadioGroupItem[] items) {
			foreach(RadioGroupItem item in items) List.Add(item);
		}
		public RadioGroupItem this[int index] {
			get { return (RadioGroupItem)List[index]; }
		}
	}

	public class QueryResultValueEventArgs : EventArgs {
		public QueryResultValueEventArgs(object value) {
			Value = value;
		}
		public object Value { get; set; }
	}
	public delegate void QueryResultValueEventHandler(object sender, QueryResultValueEventArgs e);
	public class QueryDisplayTextEventArgs : EventArgs {
		public QueryDisplayTextEventArgs(object editValue, string displayText) {
			EditValue = editValue;
			DisplayText = displayText;
		}
		public object EditValue { get; private set; }
		public string DisplayText { get; set; }
	}
	public delegate void QueryDisplayTextEventHandler(object sender, QueryDisplayTextEventArgs e);

	/// <summary>Texts the editors show; a program replaces Active with its own subclass to translate them.</summary>
	public class Localizer {
		static Localizer active;
		public static Localizer Active {
			get { return active ?? (active = new Localizer()); }
			set { active = value; }
		}
		public virtual string GetLocalizedString(StringId id) {
			switch(id) {
				case StringId.DateEditToday: return "Today";
				case StringId.DateEditClear: return "Clear";
			}
			return id.ToString();
		}
	}
}
