' Binds one IssueEvent_SelectIssueEventsByIssueModel row into its list collection, giving typed
' ParentCollection and ItemModel views over base-class storage. The constructor links the
' collection only outside design mode, then always runs InitialiseViewModel and DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class IssueEvent_SelectIssueEventsByIssueViewModel
Inherits ListItemBaseViewModel

    Public ReadOnly Property ParentCollection As IssueEvent_SelectIssueEventsByIssueViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    Public Property ItemModel As IssueEvent_SelectIssueEventsByIssueModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As IssueEvent_SelectIssueEventsByIssueModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    Public Sub New(ByVal ParentCollection As IssueEvent_SelectIssueEventsByIssueViewModelCollection, ByVal Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                ' Attached and VmList membership are set together here, which the property setters
                ' rely on when they flag ParentCollection.Modified.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        Me.ItemTypeDsc = "IssueEvent_SelectIssueEventsByIssues"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' This function is exclusively for DesignMode
    ''' </summary>
    Public Shared ReadOnly Property IssueEvent_SelectIssueEventsByIssueViewModel_DesignMode() As IssueEvent_SelectIssueEventsByIssueViewModel
        Get
            Dim vm As New IssueEvent_SelectIssueEventsByIssueViewModel(New IssueEvent_SelectIssueEventsByIssueViewModelCollection, True)
            ' The design-mode instance then has its model replaced with a fresh, empty model.
            Dim mdl As New IssueEvent_SelectIssueEventsByIssueModel
            'replace the installed model with our models for ui design
            vm.ItemModelBase = mdl

            Return vm
        End Get
    End Property

End Class
