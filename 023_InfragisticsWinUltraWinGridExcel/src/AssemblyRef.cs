using System;

namespace Infragistics.Win.UltraWinGrid.ExcelExport
{
	internal class AssemblyRef
	{
		// WARNING!!!  Do not change the following value unless 
		//             you plan to change ProductResourceString.cs as well,
		//             since they share the same base name, which is
		//             located in pu_version.h (if applicable)
		public const string BaseResourceName = "Infragistics.Win.UltraWinGrid.ExcelExport.strings";

		// Put the assembly prefix into a constant
		internal const string AssemblyPrefix = "Fensarix";
		/// <summary>
		/// Same prefix as the runtime assembly.
		/// </summary>
		internal const string DesignAssemblyPrefix = AssemblyRef.AssemblyPrefix;

		/// <summary>
		/// Strong name used as a design-time reference, so version, culture and token must match
		/// the design assembly exactly.
		/// </summary>
		public const string Design = AssemblyRef.AssemblyPrefix + ".Win.v19.1.Design, Version=19.1.20191.82, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb";

		/// <summary>
		/// The v19.1 version segment is repeated here and in Design, so a version change must
		/// update both strings.
		/// </summary>
		internal const string AssemblyName = AssemblyRef.AssemblyPrefix + ".Win.UltraWinGrid" + ".ExcelExport.v19.1" + AssemblyRef.ProductTitleSuffix;

		internal const string AssemblyProduct = AssemblyRef.AssemblyPrefix + ".Win.UltraWinGrid" + ".ExcelExport";

		internal const string AssemblyDescriptionBase = "Infragistics UltraWinGrid Excel Export class library";

		internal const string Configuration = "Release";

		/// <summary>
		/// Empty suffix leaves AssemblyName ending at v19.1.
		/// </summary>
		internal const string ProductTitleSuffix = "";
	}
}
