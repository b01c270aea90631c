/*
 * Holds compile-time string constants for the assembly's name, product and base description, with
 * CS0436 warnings suppressed around the class.
 */
#pragma warning disable CS0436
internal class AssemblyRef
{
  internal const string AssemblyName = "Infragistics.WPF.Controls.Grids.XamGrid";
  internal const string AssemblyProduct = "Infragistics Ultimate";
  internal const string AssemblyDescriptionBase = "Grid Component for WPF";
}
#pragma warning restore CS0436
