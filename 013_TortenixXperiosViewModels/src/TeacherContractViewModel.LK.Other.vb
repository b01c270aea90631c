Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.LookupDomainModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks

Partial Public Class TeacherContractViewModel
            If activity.AcademicYearCollectionLoaded = False Then
                Await activity.TeacherViewModel.LoadYearCollectionAsync(activity.AcademicYear)
                Exit For
            Else
                Exit For

            End If

End Class
