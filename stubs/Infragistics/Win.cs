// Stand-in for the control suite's shared types and simple controls (appearances, enums, explorer bar,
// tool tips, masked and numeric editors, button, calendar combo, schedule task, calc manager), written
// only from how the program's screens call them. Each control derives from the nearest Windows Forms control.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Shared
{
    /// <summary>Base of the objects that a collection finds by a string key.</summary>
    public abstract class KeyedSubObjectBase { public virtual string Key { get; set; } }
}

namespace Infragistics.Win
{
    public enum DefaultableBoolean { Default, True, False }
    public enum UIElementBorderStyle { Default, None, Solid, Dotted }
    public enum GradientStyle { Default, None, Vertical, Horizontal, ForwardDiagonal }
    public enum GradientAlignment { Default, Element }
    public enum HeaderStyle { Default, XPThemed, WindowsXPCommand }
    public enum TextTrimming { Default, EllipsisCharacter }
    public enum ButtonDisplayStyle { Always, OnMouseEnter }

    /// <summary>Colours and image of an element; applied where a Windows Forms control can show them.</summary>
    public class Appearance
    {
        public Color BackColor { get; set; }
        public Color BackColor2 { get; set; }
        public GradientStyle BackGradientStyle { get; set; }
        public GradientAlignment BackGradientAlignment { get; set; }
        public Color BorderColor { get; set; }
        public Color ForeColor { get; set; }
        public object Image { get; set; }
        public string TextHAlignAsString { get; set; }
        public TextTrimming TextTrimming { get; set; }
    }

    /// <summary>A list that maps a stored value to the text shown for it.</summary>
    public interface IValueList { string GetText(object dataValue, ref int index); }

    /// <summary>Base of the editors a grid column can use.</summary>
    public abstract class EmbeddableEditorBase { }
    /// <summary>Check box editor: a column using it shows its values as check boxes.</summary>
    public class CheckEditor : EmbeddableEditorBase { public ContentAlignment CheckAlign { get; set; } }

    /// <summary>A piece of a control's surface; finds the element under a point and the objects it shows.</summary>
    public class UIElement
    {
        readonly Func<Point, UIElement> hitTest; readonly object[] contexts;
        public UIElement(Func<Point, UIElement> hitTest, params object[] contexts) { this.hitTest = hitTest; this.contexts = contexts ?? new object[0]; }
        public UIElement ElementFromPoint(Point point) => hitTest?.Invoke(point) ?? this;
        public object GetContext(Type type) => contexts.FirstOrDefault(c => c != null && type.IsInstanceOfType(c));
    }
}

namespace Infragistics.Win.Misc
{
    public class UltraButton : Button { }
}

namespace Infragistics.Win.UltraWinToolTip
{
    /// <summary>Tool tip text for a control.</summary>
    public class UltraToolTipInfo { }

    /// <summary>Tool tip provider of a form (the program sets no tool tips on it).</summary>
    public class UltraToolTipManager : Component
    {
        public UltraToolTipManager(IContainer container) { container?.Add(this); }
        public Control ContainingControl { get; set; }
    }
}

namespace Infragistics.Win.UltraWinMaskedEdit
{
    public enum MaskMode { Raw, IncludeLiterals }
    public enum EditAsType { UseSpecifiedMask, String, Integer, Double }

    /// <summary>Masked text box. A numeric input mask (n digits, literals $ , . %) lets only digits,
    /// the decimal point and a minus sign be typed; other settings are kept.</summary>
    public class UltraMaskedEdit : MaskedTextBox
    {
        public MaskMode DataMode { get; set; }
        public MaskMode DisplayMode { get; set; }
        public EditAsType EditAs { get; set; }
        public string InputMask { get; set; }
        public int NonAutoSizeHeight { get; set; }
        public string NullText { get; set; }
        public bool Nullable { get; set; } = true;
        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            bool numeric = !string.IsNullOrEmpty(InputMask) && InputMask.All(c => "n#$,.%-".IndexOf(c) >= 0);
            if (numeric && !char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar)
                && !(e.KeyChar == '.' && InputMask.Contains('.')) && e.KeyChar != '-') e.Handled = true;
            base.OnKeyPress(e);
        }
    }
}

namespace Infragistics.Win.UltraWinEditors
{
    public enum NumericType { Integer, Double, Decimal }

    /// <summary>Numeric editor over NumericUpDown: min/max, increment and the decimal places of its mask.</summary>
    public class UltraNumericEditor : NumericUpDown
    {
        string maskInput;
        public string FormatString { get; set; }
        public Infragistics.Win.UltraWinMaskedEdit.MaskMode MaskDisplayMode { get; set; }
        public string MaskInput
        {
            get => maskInput;
            set { maskInput = value; int dot = (value ?? "").IndexOf('.'); DecimalPlaces = dot < 0 ? 0 : value.Skip(dot + 1).Count(c => c == 'n' || c == '#'); }
        }
        public object MaxValue { get => Maximum; set => Maximum = Convert.ToDecimal(value); }
        public object MinValue { get => Minimum; set => Minimum = Convert.ToDecimal(value); }
        public NumericType NumericType { get; set; }
        public char PromptChar { get; set; }
        public Infragistics.Win.ButtonDisplayStyle SpinButtonDisplayStyle { get; set; }
        public object SpinIncrement { get => Increment; set => Increment = Convert.ToDecimal(value); }
        public new object Value { get => base.Value; set => base.Value = value == null || value is DBNull ? Minimum : Convert.ToDecimal(value); }
    }
}

namespace Infragistics.Win.UltraWinExplorerBar
{
    public enum UltraExplorerBarStyle { ExplorerBar, Listbar }
    public enum GroupStyle { Default, LargeImages, LargeImagesWithText }

    public class ItemEventArgs : EventArgs { public ItemEventArgs(UltraExplorerBarItem item) { Item = item; } public UltraExplorerBarItem Item { get; } }

    public class ExplorerBarAppearances { public Appearance Appearance { get; set; } public Appearance ActiveAppearance { get; set; } }
    public class ItemSettings
    {
        public ExplorerBarAppearances AppearancesLarge { get; } = new ExplorerBarAppearances();
        public DefaultableBoolean UseDefaultImage { get; set; }
    }
    public class GroupSettings { public GroupStyle Style { get; set; } }

    /// <summary>An item of a group: shown as a button that raises the bar's ItemClick.</summary>
    public class UltraExplorerBarItem : Infragistics.Shared.KeyedSubObjectBase
    {
        internal readonly Button Button = new Button { FlatStyle = FlatStyle.Flat, Dock = DockStyle.Top, AutoSize = true, TextImageRelation = TextImageRelation.ImageAboveText };
        bool visible = true;
        public string Text { get => Button.Text; set => Button.Text = value; }
        public bool Visible { get => visible; set { visible = value; Button.Visible = value; } }
    }
    public class ItemsCollection : IEnumerable<UltraExplorerBarItem>
    {
        readonly List<UltraExplorerBarItem> list = new List<UltraExplorerBarItem>();
        internal UltraExplorerBarGroup Group;
        public void AddRange(UltraExplorerBarItem[] items) { list.AddRange(items); Group.Bar?.Rebuild(); }
        public UltraExplorerBarItem this[int index] => list[index];
        public UltraExplorerBarItem this[string key] => list.First(i => i.Key == key);
        public int Count => list.Count;
        public IEnumerator<UltraExplorerBarItem> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }
    public class UltraExplorerBarGroup : Infragistics.Shared.KeyedSubObjectBase
    {
        internal UltraExplorerBar Bar;
        public UltraExplorerBarGroup() { Items = new ItemsCollection { Group = this }; }
        public ItemsCollection Items { get; }
        public ItemSettings ItemSettings { get; } = new ItemSettings();
        public string Text { get; set; }
    }
    public class GroupsCollection : IEnumerable<UltraExplorerBarGroup>
    {
        readonly List<UltraExplorerBarGroup> list = new List<UltraExplorerBarGroup>();
        internal UltraExplorerBar Bar;
        public void AddRange(UltraExplorerBarGroup[] groups) { foreach (var g in groups) g.Bar = Bar; list.AddRange(groups); Bar.Rebuild(); }
        public UltraExplorerBarGroup this[int index] => list[index];
        public int Count => list.Count;
        public IEnumerator<UltraExplorerBarGroup> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    /// <summary>Side bar: each group is a heading with its items as buttons below it.</summary>
    public class UltraExplorerBar : Panel, ISupportInitialize
    {
        public UltraExplorerBar() { Groups = new GroupsCollection { Bar = this }; AutoScroll = true; }
        public GroupsCollection Groups { get; }
        public GroupSettings GroupSettings { get; } = new GroupSettings();
        public ItemSettings ItemSettings { get; } = new ItemSettings();
        public Size ImageSizeLarge { get; set; }
        public UltraExplorerBarStyle Style { get; set; }
        public event EventHandler<ItemEventArgs> ItemClick;
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { Rebuild(); }

        internal void Rebuild()
        {
            SuspendLayout(); Controls.Clear();
            // Docked Top controls stack from the last added, so groups and items are added in reverse.
            foreach (var g in Groups.Reverse())
            {
                foreach (var item in g.Items.Reverse())
                {
                    var img = (ItemSettings.AppearancesLarge.Appearance?.Image ?? ItemSettings.AppearancesLarge.ActiveAppearance?.Image) as Image;
                    if (img != null && GroupSettings.Style != GroupStyle.Default)
                        item.Button.Image = ImageSizeLarge.IsEmpty ? img : new Bitmap(img, ImageSizeLarge);
                    item.Button.Click -= ItemButton_Click; item.Button.Click += ItemButton_Click; item.Button.Tag = item;
                    Controls.Add(item.Button);
                }
                Controls.Add(new Label { Text = g.Text, Dock = DockStyle.Top, Font = new Font(Font, FontStyle.Bold), Height = 24, TextAlign = ContentAlignment.MiddleLeft, BackColor = SystemColors.ControlDark, ForeColor = SystemColors.ControlLightLight });
            }
            ResumeLayout();
        }
        void ItemButton_Click(object sender, EventArgs e) => ItemClick?.Invoke(this, new ItemEventArgs((UltraExplorerBarItem)((Control)sender).Tag));
    }
}

namespace Infragistics.Win.UltraWinSchedule
{
    public enum DayOfWeekEnum { Sunday, Monday, Tuesday, Wednesday, Thursday, Friday, Saturday }
    public enum DayOfWeekCaptionStyle { Default, SingleLetter, ShortDescription, LongDescription }

    /// <summary>A weekday of the calendar; a disabled weekday can't be chosen.</summary>
    public class DayOfWeek
    {
        bool enabled = true; internal UltraCalendarInfo Info;
        public DayOfWeekEnum DayOfTheWeek { get; internal set; }
        public bool Enabled { get => enabled; set { enabled = value; Info.OnDaysChanged(); } }
    }
    public class DaysOfWeekCollection
    {
        internal readonly DayOfWeek[] Days;
        internal DaysOfWeekCollection(UltraCalendarInfo info) { Days = Enumerable.Range(0, 7).Select(i => new DayOfWeek { DayOfTheWeek = (DayOfWeekEnum)i, Info = info }).ToArray(); }
        public IEnumerable<DayOfWeek> All => Days;
    }
    public class UltraCalendarInfo
    {
        internal event EventHandler DaysChanged;
        public UltraCalendarInfo() { DaysOfWeek = new DaysOfWeekCollection(this); }
        public DaysOfWeekCollection DaysOfWeek { get; }
        internal void OnDaysChanged() => DaysChanged?.Invoke(this, EventArgs.Empty);
        internal bool IsEnabled(DateTime d) => DaysOfWeek.Days[(int)d.DayOfWeek].Enabled;
    }
    public class UltraCalendarLook { }

    /// <summary>Date drop-down over DateTimePicker. A date on a disabled weekday moves back to the
    /// nearest earlier enabled day, so only enabled weekdays can be chosen.</summary>
    public class UltraCalendarCombo : DateTimePicker, ISupportInitialize
    {
        bool adjusting;
        public UltraCalendarCombo() { Format = DateTimePickerFormat.Short; CalendarInfo.DaysChanged += (s, e) => Snap(); }
        public UltraCalendarInfo CalendarInfo { get; } = new UltraCalendarInfo();
        public UltraCalendarLook CalendarLook { get; } = new UltraCalendarLook();
        public DayOfWeekCaptionStyle DayOfWeekCaptionStyle { get; set; }
        public List<CalendarCombo.DateButton> DateButtons { get; } = new List<CalendarCombo.DateButton>();
        public int NonAutoSizeHeight { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        protected override void OnValueChanged(EventArgs e) { Snap(); base.OnValueChanged(e); }
        void Snap()
        {
            if (adjusting || !CalendarInfo.DaysOfWeek.Days.Any(d => d.Enabled)) return;
            var v = Value;
            while (!CalendarInfo.IsEnabled(v)) v = v.AddDays(-1);
            if (v != Value) { adjusting = true; try { Value = v; } finally { adjusting = false; } }
        }
    }

    /// <summary>A scheduled piece of work: its name, start, length and how far it has got.</summary>
    public class Task
    {
        public string Name { get; set; }
        public float PercentComplete { get; set; }
        public DateTime StartDateTime { get; set; }
        public TimeSpan Duration { get; set; }
    }
}

namespace Infragistics.Win.UltraWinSchedule.CalendarCombo
{
    /// <summary>A button of the calendar drop-down (kept only).</summary>
    public class DateButton { }
}

namespace Infragistics.Win.CalcEngine
{
    /// <summary>Flags of the formula engine; the grid's formulas are evaluated with Excel-style rules either way.</summary>
    public static class UltraCalcValue
    {
        public static bool UseExcelFunctionCompatibility { get; set; }
        public static bool UseExcelValueCompatibility { get; set; }
    }
}

namespace Infragistics.Win.UltraWinCalcManager
{
    /// <summary>Turns on formula evaluation for the grids it is set on.</summary>
    public class UltraCalcManager : Component, ISupportInitialize
    {
        public UltraCalcManager(IContainer container) { container?.Add(this); }
        public static bool UseExcelFormulaCompatibility { get; set; }
        public Control ContainingControl { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}
