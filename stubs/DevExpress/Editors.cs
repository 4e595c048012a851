// Stand-in for the DevExpress WinForms suite (XtraEditors), not the real library: plain Windows Forms controls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public enum ImageLocation { TopLeft, MiddleCenter }

    public class XtraForm : Form
    {
        public XtraForm() { Appearance = new AppearanceObject(this); }
        public AppearanceObject Appearance { get; }
        // Mono scales the outer Size of a form with AutoScaleMode Font, cutting off the bottom; keep the client area in step.
        protected override void ScaleControl(SizeF factor, BoundsSpecified specified)
        {
            var cs = ClientSize;
            base.ScaleControl(factor, specified);
            ClientSize = new Size((int)Math.Round(cs.Width * factor.Width), (int)Math.Round(cs.Height * factor.Height));
        }
    }

    public class LabelControl : Label
    {
        public LabelControl() { AutoSize = true; Appearance = new AppearanceObject(this); }
        public AppearanceObject Appearance { get; }
    }

    public class SimpleButtonImageOptions
    {
        readonly Button b;
        internal SimpleButtonImageOptions(Button b) { this.b = b; }
        public Image Image { get => b.Image; set => b.Image = value; }
        public ImageLocation Location { get; set; }
        public ImageCollection ImageList { get; set; }
    }

    public class SimpleButton : Button
    {
        static readonly ToolTip tips = new ToolTip();
        string tip;
        public SimpleButton() { ImageOptions = new SimpleButtonImageOptions(this); }
        public SimpleButtonImageOptions ImageOptions { get; }
        public string ToolTip { get => tip; set { tip = value; tips.SetToolTip(this, value); } }
    }

    public class TextEdit : TextBox
    {
        public TextEdit() { Properties = new RepositoryItemTextEdit(this); }
        public RepositoryItemTextEdit Properties { get; }
    }

    public class ComboBoxEdit : ComboBox
    {
        internal object value;
        public ComboBoxEdit() { Properties = new RepositoryItemComboBox(this); }
        public RepositoryItemComboBox Properties { get; }
        public object EditValue { get => SelectedItem ?? value; set { this.value = value; SelectedItem = value; } }
    }

    public class DateEdit : DateTimePicker
    {
        public DateEdit() { Format = DateTimePickerFormat.Short; Properties = new RepositoryItemDateEdit(); }
        public RepositoryItemDateEdit Properties { get; }
        public DateTime DateTime { get => Value; set => Value = value; }
        public object EditValue { get => Value; set => Value = Convert.ToDateTime(value); }
    }

    public class CheckEdit : CheckBox
    {
        public CheckEdit() { Properties = new RepositoryItemCheckEdit(this); }
        public RepositoryItemCheckEdit Properties { get; }
        public object EditValue { get => Checked; set => Checked = Convert.ToBoolean(value); }
    }

    public class PictureEdit : PictureBox
    {
        public PictureEdit() { SizeMode = PictureBoxSizeMode.Zoom; Properties = new RepositoryItemPictureEdit(this); }
        public RepositoryItemPictureEdit Properties { get; }
        public object EditValue { get => Image; set => Image = value as Image; }
    }

    // A read-only box showing the checked items' descriptions; clicking it drops a menu of check items.
    public class CheckedComboBoxEdit : TextBox
    {
        object value;
        readonly ContextMenuStrip menu = new ContextMenuStrip();
        public CheckedComboBoxEdit()
        {
            ReadOnly = true;
            Properties = new RepositoryItemCheckedComboBoxEdit();
            menu.Closing += (s, a) => { if (a.CloseReason == ToolStripDropDownCloseReason.ItemClicked) a.Cancel = true; };
        }
        public RepositoryItemCheckedComboBoxEdit Properties { get; }
        public event EventHandler EditValueChanged;
        public object EditValue
        {
            get => value;
            set
            {
                if (Equals(this.value, value)) return;
                this.value = value; ShowChecked();
                if (!Properties.Initializing) EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        void ShowChecked() => Text = string.Join(", ", Properties.Items.Where(i => i.CheckState == CheckState.Checked).Select(i => i.Description));
        protected override void OnCreateControl() { base.OnCreateControl(); ShowChecked(); }
        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            menu.Items.Clear();
            foreach (var it in Properties.Items)
            {
                var mi = new ToolStripMenuItem(it.Description) { CheckOnClick = true, Checked = it.CheckState == CheckState.Checked };
                mi.CheckedChanged += (s, a) =>
                {
                    it.CheckState = mi.Checked ? CheckState.Checked : CheckState.Unchecked;
                    EditValue = string.Join(", ", Properties.Items.Where(i => i.CheckState == CheckState.Checked).Select(i => i.Value));
                };
                menu.Items.Add(mi);
            }
            menu.Show(this, 0, Height);
        }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { Office2003, NoBorder }
    public enum ButtonPredefines { Combo }
    public enum TextEditStyles { Standard, DisableTextEditor }
    public enum CameraMenuItemVisibility { Auto }

    public class EditorButton
    {
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; }
    }

    public class ListBoxItem
    {
        public object Value { get; set; }
    }

    public class CheckedListBoxItem : ListBoxItem
    {
        public CheckedListBoxItem(object value, string description, CheckState state) { Value = value; Description = description; CheckState = state; }
        public string Description { get; set; }
        public CheckState CheckState { get; set; }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItem : ISupportInitialize
    {
        internal bool Initializing;
        public BorderStyles BorderStyle { get; set; }
        public List<EditorButton> Buttons { get; } = new List<EditorButton>();
        public virtual void BeginInit() { Initializing = true; }
        public virtual void EndInit() { Initializing = false; }
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        readonly TextBox t;
        internal RepositoryItemTextEdit(TextBox t) { this.t = t; }
        public CharacterCasing CharacterCasing { get => t.CharacterCasing; set => t.CharacterCasing = value; }
    }

    public class RepositoryItemComboBox : RepositoryItem
    {
        readonly ComboBoxEdit c;
        TextEditStyles style;
        internal RepositoryItemComboBox(ComboBoxEdit c) { this.c = c; }
        public ComboBox.ObjectCollection Items => c.Items;
        public TextEditStyles TextEditStyle
        {
            get => style;
            set { style = value; c.DropDownStyle = value == TextEditStyles.DisableTextEditor ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; }
        }
        public override void EndInit() { base.EndInit(); if (c.value != null) c.SelectedItem = c.value; }
    }

    public class RepositoryItemDateEdit : RepositoryItem
    {
        public RepositoryItemCalendar CalendarTimeProperties { get; } = new RepositoryItemCalendar();
    }

    public class RepositoryItemCalendar : RepositoryItem
    {
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public FormatInfo EditFormat { get; } = new FormatInfo();
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        readonly CheckBox c;
        internal RepositoryItemCheckEdit(CheckBox c) { this.c = c; }
        public string Caption { get => c.Text; set => c.Text = value; }
    }

    public class RepositoryItemPictureEdit : RepositoryItem
    {
        internal RepositoryItemPictureEdit(Control c) { Appearance = new AppearanceObject(c); }
        public AppearanceObject Appearance { get; }
        public CameraMenuItemVisibility ShowCameraMenuItem { get; set; }
    }

    public class RepositoryItemCheckedComboBoxEdit : RepositoryItem
    {
        public List<CheckedListBoxItem> Items { get; } = new List<CheckedListBoxItem>();
    }
}
