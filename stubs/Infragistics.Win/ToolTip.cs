// Stand-in for Infragistics Windows Forms (Infragistics.Win.UltraWinToolTip): the tooltip manager keeps
// each control's UltraToolTipInfo and shows its text through a plain WinForms ToolTip.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolTip
{
    public class UltraToolTipInfo
    {
        public UltraToolTipInfo() { }
        public UltraToolTipInfo(string toolTipText, ToolTipImage toolTipImage, string toolTipTitle, DefaultableBoolean enabled)
        { ToolTipText = toolTipText; ToolTipImage = toolTipImage; ToolTipTitle = toolTipTitle; Enabled = enabled; }
        public string ToolTipText { get; set; }
        public string ToolTipTitle { get; set; }
        public ToolTipImage ToolTipImage { get; set; }
        public DefaultableBoolean Enabled { get; set; }
    }

    public class UltraToolTipManager : Component
    {
        private readonly Dictionary<Control, UltraToolTipInfo> m_Infos = new Dictionary<Control, UltraToolTipInfo>();
        private readonly ToolTip m_ToolTip = new ToolTip();
        public UltraToolTipManager() { }
        public UltraToolTipManager(IContainer container) { if (container != null) container.Add(this); }
        public Control ContainingControl { get; set; }
        public bool Enabled { get { return m_ToolTip.Active; } set { m_ToolTip.Active = value; } }
        public void SetUltraToolTip(Control control, UltraToolTipInfo info)
        {
            m_Infos[control] = info;
            m_ToolTip.SetToolTip(control, info == null || info.Enabled == DefaultableBoolean.False ? null : info.ToolTipText);
        }
        protected override void Dispose(bool disposing) { if (disposing) m_ToolTip.Dispose(); base.Dispose(disposing); }
    }
}
