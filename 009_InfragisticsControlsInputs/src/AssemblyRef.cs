/// <summary>
/// Holds the assembly name, product name and base description as internal string constants.
/// </summary>
internal class AssemblyRef
{
    internal const string AssemblyName = "TeldeNix.Controls.Inputs";
    internal const string AssemblyProduct = "Infragistics Ultimate";
    internal const string AssemblyDescriptionBase = "Input related components for WPF";
}
