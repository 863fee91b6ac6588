// Stand-in for Infragistics Windows Forms (Infragistics.Win.Misc): label, button, group box and panel,
// each the matching System.Windows.Forms control keeping the Infragistics settings set on it.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public enum GroupBoxViewStyle { Default = 0, Rectangular = 1, XP = 2, Office2003 = 3, VisualStudio2005 = 4, Office2007 = 5, Excel2007 = 6, Office2010 = 7 }
    public enum GroupBoxCaptionAlignment { Default = 0, Near = 1, Center = 2, Far = 3 }
    public enum GroupBoxBorderStyle { Default = 0, None = 1, Rectangular3D = 2, RectangularSolid = 3, RectangularInset = 4, RectangularRaised = 5, RectangularDouble = 6, RectangularDoubleSolid = 7, HeaderDouble = 8, HeaderDoubleSolid = 9, HeaderSolid = 10, Rounded = 11, RoundedSolid = 12 }

    /// <summary>
    /// Appearance, BorderStyleOuter, ImageSize and UseOsThemes are only stored here, and the label
    /// draws as a plain Label, unlike Infragistics, which paints with them.
    /// </summary>
    public class UltraLabel : Label, ISupportInitialize
    {
        private AppearanceBase m_Appearance;
        public AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Appearance()); } set { m_Appearance = value; } }
        public UIElementBorderStyle BorderStyleOuter { get; set; }
        public Size ImageSize { get; set; }
        public bool UseOsThemes { get; set; }
        /// <summary>Infragistics gives the label's padding as a Size (horizontal, vertical).</summary>
        public new Size Padding { get { return new Size(base.Padding.Left, base.Padding.Top); } set { base.Padding = new System.Windows.Forms.Padding(value.Width, value.Height, value.Width, value.Height); } }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }

    public class UltraButton : Button, ISupportInitialize
    {
        private AppearanceBase m_Appearance;
        public new AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Infragistics.Win.Appearance()); } set { m_Appearance = value; } }
        public UIElementButtonStyle ButtonStyle { get; set; }
        public DefaultableBoolean UseFlatMode { get; set; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public bool ShowFocusRect { get; set; }
        public Size ImageSize { get; set; }
        public bool AcceptsFocus { get; set; } = true;
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }

    public class UltraGroupBox : GroupBox, ISupportInitialize
    {
        private AppearanceBase m_Appearance, m_ContentAreaAppearance, m_HeaderAppearance;
        public AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Appearance()); } set { m_Appearance = value; } }
        public AppearanceBase ContentAreaAppearance { get { return m_ContentAreaAppearance ?? (m_ContentAreaAppearance = new Appearance()); } set { m_ContentAreaAppearance = value; } }
        public AppearanceBase HeaderAppearance { get { return m_HeaderAppearance ?? (m_HeaderAppearance = new Appearance()); } set { m_HeaderAppearance = value; } }
        public GroupBoxViewStyle ViewStyle { get; set; }
        public GroupBoxCaptionAlignment CaptionAlignment { get; set; }
        public GroupBoxBorderStyle BorderStyle { get; set; }
        private readonly Insets m_ContentPadding = new Insets();
        public Insets ContentPadding { get { return m_ContentPadding; } }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }

    public class UltraPanel : Panel, ISupportInitialize
    {
        private AppearanceBase m_Appearance;
        public AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Appearance()); } set { m_Appearance = value; } }
        /// <summary>The panel itself holds the child controls here.</summary>
        public Panel ClientArea { get { return this; } }
        /// <summary>
        /// This hides Panel.BorderStyle, so setting it draws no border, unlike Infragistics.
        /// </summary>
        public new UIElementBorderStyle BorderStyle { get; set; }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }
}
