// Stand-in for Infragistics Windows Forms (Infragistics.Win.FormattedLinkLabel): the formatted text editor
// as a RichTextBox whose Value is its text.
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.FormattedLinkLabel
{
    public class UltraFormattedTextEditor : RichTextBox, ISupportInitialize
    {
        private AppearanceBase m_Appearance;
        public AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Infragistics.Win.Appearance()); } set { m_Appearance = value; } }
        public new UIElementBorderStyle BorderStyle { get; set; }
        /// <summary>Infragistics gives the padding as a Size (horizontal, vertical).</summary>
        public new System.Drawing.Size Padding { get { return new System.Drawing.Size(base.Padding.Left, base.Padding.Top); } set { base.Padding = new Padding(value.Width, value.Height, value.Width, value.Height); } }
        public DefaultableBoolean UseOsThemes { get; set; }
        public object Value { get { return Text; } set { Text = value == null ? string.Empty : value.ToString(); } }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }
}
