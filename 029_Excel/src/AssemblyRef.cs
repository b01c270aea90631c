/// <summary>
/// Holds constant assembly name, product and description strings for the Olap Excel library.
/// </summary>
internal class AssemblyRef
{
    internal const string AssemblyName = "Infragistics.WPF.Olap.Excel";

    internal const string AssemblyProduct = "Infragistics Ultimate";

    internal const string AssemblyDescriptionBase = "Olap Excel Library for WPF";

}
