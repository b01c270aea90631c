using System.Windows.Forms;

using Infragistics.Win;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGrid.ExcelExport
{
	/// <summary>
	/// Handle the static initialization of the CustomizerInstance.
	/// </summary>
	internal class ResourceCustomizerLocator
	{
	    /// <summary>
	    /// Created once in the static initializer and shared across the whole assembly, so
	    /// customizations apply everywhere.
	    /// </summary>
	    internal static readonly Infragistics.Shared.ResourceCustomizer Customizer = new Infragistics.Shared.ResourceCustomizer();
	}
}
