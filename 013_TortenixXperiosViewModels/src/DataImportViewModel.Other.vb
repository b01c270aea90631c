Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ActivityEnums
Imports Tortenix.Xperios.Core.SubGridViewEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DataImportViewModel
    Private Sub DefineDirectActivity()
        Dim childProperties As New Dictionary(Of String, Type)
        childProperties.Add(NameOf(PupilActivityViewModel.ActivityRate), GetType(Guid?))
        childProperties.Add(NameOf(PupilActivityViewModel.ApplicationDateTime), GetType(Date))
        childProperties.Add(NameOf(PupilActivityViewModel.ApplicationRef), GetType(String))
        childProperties.Add(NameOf(PupilActivityViewModel.ActivityRateDsc), GetType(String))

    End Sub

End Class
