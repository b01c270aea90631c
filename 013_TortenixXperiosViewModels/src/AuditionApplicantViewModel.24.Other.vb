Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
            Case 1
                Task.Run(AddressOf LoadFirstTabAsync)
            Case 2
                Task.Run(AddressOf LoadSecondTabAsync)
            Case 3
                Task.Run(AddressOf LoadThirdTabAsync)
                Exit Select

End Class
