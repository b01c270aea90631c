/*
 * Holds internal constant strings naming the assembly, its product and its base description.
 */
using System.Windows;

internal class AssemblyRef
{
    internal const string AssemblyName = "Infragistics.WPF.Controls.Charts.Olap";
    internal const string AssemblyProduct = "Infragistics Ultimate";
    internal const string AssemblyDescriptionBase = "Olap Chart Component for WPF";
}
