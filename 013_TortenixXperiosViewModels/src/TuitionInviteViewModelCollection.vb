Imports Tortenix.Xperios.Core

''' <summary>
''' The list that holds TuitionInviteViewModel items (their ParentCollection).
''' </summary>
Public Class TuitionInviteViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionInviteViewModel)

    Public Sub New()
        Me.IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    Public Sub New(RootViewModel As IUpdateableViewModel,
                   ParentViewModel As IUpdateableViewModel)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region "Lookup Lists"

    ' The lists the items share (TuitionInviteViewModel reads them through ParentCollection).
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)

    Public Property RemissionLK As List(Of LKRemissionViewModel)

    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)

    Public Property SubjectLK As List(Of LKSubjectViewModel)

    Public Property SubsidyLK As List(Of LKSubsidyViewModel)

#End Region

End Class
