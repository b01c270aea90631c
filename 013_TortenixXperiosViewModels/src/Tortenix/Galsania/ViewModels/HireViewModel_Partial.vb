' Adds a read-only display name to HireViewModel, read from its PupilID_PupilLK object.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    Public ReadOnly Property PupilID_DisplayName() As String
        Get
            ' In design mode a fixed placeholder is returned, so the lookup is never read.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing rather than throwing when PupilID_PupilLK is Nothing.
            Return PupilID_PupilLK?.DisplayName
        End Get
    End Property





































End Class
End Namespace
