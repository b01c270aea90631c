' Creates the prospectus item collection either bare, as the design-time instance does, or
' attached to a parent record card and container. The full constructor uses the record card as
' ParentViewModel when none is given. It defaults IsDependancyViewModel to True, so lookups are
' read from the parent unless False is passed.
Imports Tortenix.Core
Imports Tortenix.Models
Partial Public Class ProspectusItemViewModelCollection
    Inherits Core.ViewModels.ListBaseViewModelCollection(Of ProspectusItemViewModel)
#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel,
                   Optional ByVal ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region "Design Mode"

    ''' <summary>
    ''' Builds a new collection on every read, holding one design-mode item.
    ''' </summary>
    Public Shared ReadOnly Property ProspectusItemViewModelCollection_DesignMode As ProspectusItemViewModelCollection
        Get
            Dim DesignCollection As New ProspectusItemViewModelCollection
            DesignCollection.vmList.Add(ProspectusItemViewModel.ProspectusItemViewModel_DesignMode)
            Return DesignCollection
        End Get
    End Property

#End Region

 End Class
