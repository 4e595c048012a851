// Stand-in for the DevExpress WinForms suite (Utils, Images, LookAndFeel, Skins, XtraBars, splash and wait forms), not the real library.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum FormatType { DateTime, Custom }

    public class FormatInfo
    {
        public string FormatString { get; set; }
        public FormatType FormatType { get; set; }
    }

    public class AppearanceOptions
    {
        public bool UseFont { get; set; }
        public bool UseBackColor { get; set; }
        public bool UseForeColor { get; set; }
    }

    // Colours and font; when it belongs to a control, setting them sets the control's.
    public class AppearanceObject
    {
        readonly Control c;
        Color back, fore;
        Font font;
        public AppearanceObject(Control c = null) { this.c = c; }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public Color BackColor { get => back; set { back = value; if (c != null) c.BackColor = value; } }
        public Color ForeColor { get => fore; set { fore = value; if (c != null) c.ForeColor = value; } }
        public Font Font { get => font; set { font = value; if (c != null) c.Font = value; } }
    }

    public class ImageCollectionStreamer { }

    public class ImageCollectionImages : List<Image>
    {
        public Dictionary<int, string> Keys { get; } = new Dictionary<int, string>();
        public void SetKeyName(int index, string name) { Keys[index] = name; }
    }

    public class ImageCollection : Component, ISupportInitialize
    {
        public ImageCollection(IContainer container) { container.Add(this); }
        public ImageCollectionStreamer ImageStream { get; set; }
        public ImageCollectionImages Images { get; } = new ImageCollectionImages();
        public void InsertGalleryImage(string name, string path, Image image, int index) { Images.Insert(Math.Min(index, Images.Count), image); }
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.Images
{
    // There is no image gallery here: every gallery image is missing.
    public class ImageResourceCache
    {
        public static ImageResourceCache Default { get; } = new ImageResourceCache();
        public Image GetImage(string path) => null;
    }
}

namespace DevExpress.LookAndFeel
{
    public class UserLookAndFeel
    {
        public string SkinName { get; set; }
    }

    public class DefaultLookAndFeel : Component
    {
        public DefaultLookAndFeel(IContainer container) { container.Add(this); }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }
}

namespace DevExpress.Skins
{
    public static class SkinManager
    {
        public static void EnableFormSkins() { }
    }
}

namespace DevExpress.UserSkins
{
    public static class BonusSkins
    {
        public static void Register() { }
    }
}

namespace DevExpress.XtraBars
{
    public class BarManager : Component, ISupportInitialize
    {
        public BarManager(IContainer container) { container.Add(this); }
        public List<BarDockControl> DockControls { get; } = new List<BarDockControl>();
        public Control Form { get; set; }
        public int MaxItemId { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class BarDockControl : Control
    {
        public BarManager Manager { get; set; }
    }
}

namespace DevExpress.XtraWaitForm
{
    // A small borderless box whose label shows the form's Text.
    public class WaitForm : Form
    {
        readonly Label label = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter, BorderStyle = BorderStyle.FixedSingle };
        public WaitForm()
        {
            FormBorderStyle = FormBorderStyle.None;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            TopMost = true;
            ClientSize = new Size(260, 60);
            Controls.Add(label);
        }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); label.Text = Text; }
    }
}

namespace DevExpress.XtraSplashScreen
{
    public class SplashScreenManager : Component
    {
        static Form shown;
        public SplashScreenManager(Form parentForm, Type waitFormType, bool useFadeIn, bool useFadeOut) { }
        public int ClosingDelay { get; set; }

        public static void ShowForm(Type formType)
        {
            CloseForm();
            shown = (Form)Activator.CreateInstance(formType);
            shown.Show();
            shown.Refresh();
        }

        public static void CloseForm()
        {
            if (shown == null) return;
            shown.Close();
            shown.Dispose();
            shown = null;
        }
    }
}
