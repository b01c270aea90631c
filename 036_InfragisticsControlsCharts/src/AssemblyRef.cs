/*
 * Groups the assembly name, product name and base description as internal compile-time string
 * constants.
 */
using System.ComponentModel;
using System.Windows;
using System.Reflection;

/// <summary>
/// Only constants live here, so callers read them through the type without creating an instance.
/// </summary>
internal class AssemblyRef
{
	internal const string AssemblyName = "Infragistics.WPF.Controls.Charts.XamSurfaceChart3D";
	internal const string AssemblyProduct = "Infragistics Ultimate";
	internal const string AssemblyDescriptionBase = "DataChart Component for WPF";
}
