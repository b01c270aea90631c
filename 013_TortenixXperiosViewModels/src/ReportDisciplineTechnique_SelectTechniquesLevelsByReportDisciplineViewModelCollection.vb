#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Searching
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


#End Region

Public Class ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModel)

#Region " Constructors "

#Region " CO: Bound to a Container "

    ''' <summary>
    ''' Unlike the other constructors, this one does not set the parent or container links, or
    ''' initialise the view model and its toolbar.
    ''' </summary>
    Public Sub New()

        ' Note:- used for Wizards, so no Parent provided
        '        Requires immediate processing of Container Provider to obtain control
        '        within Wizard

        MyBase.New()

    End Sub

    Public Sub New(
           ParentContainerViewModel As IContainerViewModel
       )

        MyBase.New()

        ' Bound only to a container, so there are no parent records to update or read from.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        ' This view model is not a dependency of another view model.
        MyBase.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()

        Me.DefineMenuToolBar()

    End Sub

#End Region


#Region " CO: Bound to a Parent "

    ''' <summary>
    ''' Constructor to be used when constructing TabView child classes of a Parent where
    ''' requirement is for a parent-grouping of Tabs into sections (which requires a
    ''' user-control that is bound to a ContainerViewModel)
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel">
    ''' Provides linkage to the Parent ViewModel so updates within the
    ''' Child grouping of Tabs are reflected in the Parent ViewModel Data
    ''' </param>
    ''' <param name="ParentContainerViewModel">
    ''' Provides the linkage for the Child ViewModel to the UI Container.
    ''' The Container provides notification to the Child when it's been closed etc
    ''' </param>
    ''' <param name="ParentViewModel">In most cases, ParentUpdatableViewModel 
    ''' and ParentViewModel will 
    ''' be the same Parent object.  
    ''' There are unusual circumstances where they are different; i.e. when we 
    ''' have different "record contexts".  In those cases, the ParentUpdatableViewModel
    ''' is the same Parent object as the Container, while the ParentViewModel is a
    ''' different Parent object (either ParentUpdateableViewModel or another parent
    ''' from somewhere back up the object hierarchy (grandparent, great grandparent)
    ''' </param>
    Public Sub New(
                       ParentUpdateableViewModel As IUpdateableViewModel,
                       ParentContainerViewModel As IContainerViewModel,
                       Optional ParentViewModel As IUpdateableViewModel = Nothing
                   )

        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When no separate ParentViewModel is given, both parent links point to the same
        ' object, which is the usual case.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()

        Me.DefineMenuToolBar()

    End Sub

#End Region

#End Region

#Region " Add a Model "

    Public Overloads Function Add(ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel As ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel) As ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModel

        Return New ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModel(Me, True) With {.ItemModel = ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel}

    End Function

#End Region

#Region " GetItems "

    ''' <summary>
    ''' The list is reloaded before the reply is returned.
    ''' </summary>
    Public Async Function GetItemsAsync(ReportDiscipline As System.Guid) As Task(Of ServerModelListReplyContext(Of ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel))

        Dim ServerReply As ServerModelListReplyContext(Of ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel) _
            = Await New ReportDisciplineTechniqueProxy(Me.UseMaster, False).
                            SelectTechniquesLevelsByReportDisciplineAsync(ReportDiscipline)

        Await LoadListAsync(ServerReply)

        ' The reply is returned so the caller can check Success and act on a failed load.
        Return ServerReply

    End Function

#End Region

#Region " LoadList "

    Private Async Function LoadListAsync(
                     ServerReply As ServerModelListReplyContext(Of ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel)
                 ) As Task

        If ServerReply.Success Then

            ' The list is cleared only on a successful reply, so a failed call keeps the
            ' previous items rather than showing an empty list.
            Me.VmList.Clear()

            For Each ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel As ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel In ServerReply.ModelList

                Dim vm As New ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModel(Me, True) _
                        With {.ItemModel = ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel}

                ' Each item's data load is awaited in turn, so items are prepared one after
                ' another in server order, and a failure on one item stops the rest.
                Await vm.InitialiseDataloadAsync()

            Next

            Me.RaisePropertyChanged("vmList")

        End If

        ' Runs whether or not the reply succeeded, so a failed load refreshes the screen with
        ' the items that were already in the list, and no item is selected.
        Me.RefreshCollectionList(SetCurrentRecordEnum.NoSelection)

    End Function

#End Region

End Class
