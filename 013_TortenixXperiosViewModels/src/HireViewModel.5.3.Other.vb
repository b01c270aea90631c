Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

' Lines of another version moved out of HireViewModel.5.3.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

            Dim screenCode As String = Me.Parent_MultiDiscount
                Dim screenCode As String = Me.Parent_MultiDiscountType
            Dim screenCode As String = Me.Parent_MultiDiscountType
            Dim screenCode As String = Me.Parent_MultiDiscountValue
            Dim screenCode As String = Me.Parent_Narrative
            Dim screenCode As String = Me.Parent_Notes
            Dim screenCode As String = Me.Parent_OfferDate
            Dim screenCode As String = Me.Parent_ProgressedFrom

End Class
