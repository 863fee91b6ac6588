// Stand-in for Infragistics Windows Forms (Infragistics.Shared): the resource customizer that
// replaces the controls' built-in strings.
using System.Collections.Generic;

namespace Infragistics.Shared
{
    public class ResourceCustomizer
    {
        private readonly Dictionary<string, string> m_Strings = new Dictionary<string, string>();
        public void SetCustomizedString(string name, string customizedString) { m_Strings[name] = customizedString; }
    }
}
