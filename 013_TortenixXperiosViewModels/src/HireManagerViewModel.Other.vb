Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.DateTime
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core 'Xperios Client Core 
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models.DatasetRecord

' Lines of another version moved out of HireManagerViewModel.vb (out of the build, see the vbproj)
Partial Public Class HireManagerViewModel

    ' From LoadDebtorActivityAsync, an unused local of a type that stands nowhere.
    Dim sbpParams As SPB_SelectPupilActivityForHire

End Class
