' Holds construction, list loading, lookup properties and design-time data for the allowance
' collection. A dependency collection (the default for the parameterized constructor) reads its
' lookup lists from ParentViewModel by property name, while a standalone one keeps its own lists
' filled by LoadLookups. LoadList and LoadDependantList fill vmList and then select an item.
' IncrementUpdateStages and UpdateListAsync apply the same pending-change test, so a stage is
' counted only when a batch will be sent.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class TeacherContractYearAllowanceViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherContractYearAllowanceViewModel)

#Region "Constructors"
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' ParentViewModel falls back to ParentRecordCardViewModel when omitted. IsDependancyViewModel
    ''' defaults to True, so callers must pass False to get a collection that loads its own lookups.
    ''' </summary>
    Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If IsNothing(ParentViewModel) Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region

    ''' <summary>
    ''' A failed reply leaves vmList as it was, but the selection step below still runs, so existing
    ''' items are reselected.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of Models.TeacherContractYearAllowanceModel))
        If ServerReply.Success Then
            ' Create a new LIST object
            vmList.Clear()
            ' Populate the ViewModels
            For Each M As Models.TeacherContractYearAllowanceModel In ServerReply.ModelList
                Dim NewTeacherContractYearAllowanceViewModel As New TeacherContractYearAllowanceViewModel(Me, True)
                NewTeacherContractYearAllowanceViewModel.ItemModelBase = M

            Next

            ' Update the BINDING property so that the UI can be update. 
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        'Set the current item to be the first item in the list
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
    End Sub
    ''' <summary>
    ''' Works from models already in memory, with no server call. It replaces vmList with a new
    ''' collection instead of clearing it, which is why the change notifications at the end are
    ''' needed for bindings.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of Models.TeacherContractYearAllowanceModel))

        vmList = New ObjectModel.ObservableCollection(Of TeacherContractYearAllowanceViewModel)

        ' Populate the ViewModels
        For Each M As Models.TeacherContractYearAllowanceModel In ItemList
            Dim NewTeacherContractYearAllowanceViewModel As New TeacherContractYearAllowanceViewModel(Me, True) With {.ItemModel = M}
        Next
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub
    Public Function Add(TeacherContractYearAllowanceModel As TeacherContractYearAllowanceModel) As TeacherContractYearAllowanceViewModel
        ' This method is called when the user clicks on the ADD button
        ' A new ViewModel is created around a new Model. The user will then enter details about 
        ' the new object. 
        Dim NewTeacherContractYearAllowanceViewModel As New TeacherContractYearAllowanceViewModel(Me, True)
        ' RefreshModifiedItem finds items by this ID, so it holds the model's own ID value.
        NewTeacherContractYearAllowanceViewModel.ID = TeacherContractYearAllowanceModel.TeacherContractYearAllowance
        NewTeacherContractYearAllowanceViewModel.ItemModelBase = TeacherContractYearAllowanceModel

        Return NewTeacherContractYearAllowanceViewModel
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Refreshes only the first item with that ID. The null-conditional makes an unknown ID a
        ' no-op.
        vmList.Where(Function(x) x.ID = ID).FirstOrDefault?.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Adds one stage to the parent record card when at least one item has a pending add, change or
    ''' delete. It does nothing without a parent record card.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not IsNothing(ParentRecordCardViewModel) Then
            If vmList.Where(Function(x) (Not IsNothing(x.ItemModelBase) AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())).Count <> 0 Then

                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If


    End Sub
#Region "Lookup List Handling"

    Private m_ActivityLK As List(Of LKActivityViewModel)
    ''' <summary>
    ''' In dependency mode the getter reads the parent's ActivityLK by name and ignores the private
    ''' field, so a value set here is only seen when IsDependancyViewModel is False.
    ''' </summary>
    Public Property ActivityLK As List(Of LKActivityViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("ActivityLK")
            Else
                Return m_ActivityLK
            End If
        End Get
        Set(value As List(Of LKActivityViewModel))
            m_ActivityLK = value
        End Set
    End Property
    ''' <summary>
    ''' Drops archived entries and builds a new list on each read. In standalone mode ActivityLK
    ''' must be set first, which LoadLookups does on both success and failure.
    ''' </summary>
    Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("AvailableActivityLK")
            Else
                Return ActivityLK.Where(Function(x) Not x.Archive).ToList
            End If
        End Get
    End Property
    Private m_TeacherContractYearLK As List(Of LKTeacherContractYearViewModel)
    Public Property TeacherContractYearLK As List(Of LKTeacherContractYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherContractYearViewModel))("TeacherContractYearLK")
            Else
                Return m_TeacherContractYearLK
            End If
        End Get
        Set(value As List(Of LKTeacherContractYearViewModel))
            m_TeacherContractYearLK = value
        End Set
    End Property
    ''' <summary>
    ''' Applies the same archive filter and standalone precondition as AvailableActivityLK, to
    ''' contract years.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherContractYearLK As List(Of LKTeacherContractYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherContractYearViewModel))("AvailableTeacherContractYearLK")
            Else
                Return TeacherContractYearLK.Where(Function(x) Not x.Archive).ToList
            End If
        End Get
    End Property

#End Region

#Region "Design Mode support"

    ''' <summary>
    ''' Each read builds a new collection with one design-time item, using the parameterless
    ''' constructor so no parents are set.
    ''' </summary>
    Public Shared ReadOnly Property TeacherContractYearAllowanceViewModelCollection_DesignMode As TeacherContractYearAllowanceViewModelCollection
        Get
            Dim DesignMode As New TeacherContractYearAllowanceViewModelCollection

            DesignMode.vmList.Add(TeacherContractYearAllowanceViewModel.TeacherContractYearAllowanceViewModel_DesignMode)

            Return DesignMode

        End Get
    End Property
#End Region
End Class
