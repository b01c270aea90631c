' Loads a per-venue application summary for an academic year from the server and exposes each
' returned row as a bindable item view model. GetItemsAsync calls the activity proxy, and
' LoadListAsync then rebuilds the collection's VmList from a successful reply. Each item adds
' itself to its parent's VmList from its own constructor when it is created attached. Item
' properties read and write through the wrapped model, and each setter also flags the model, the
' item and, when attached, the parent collection as modified. The CLIENTAPP compile symbol picks
' which proxy namespace is imported, so ActivityProxy resolves differently in client and server
' builds.
#If CLIENTAPP Then
Imports Tortenix.Xperios.DataProxy.Client
Imports Tortenix.Xperios.WASM.CommsServer
#Else

Imports Tortenix.Xperios.DataProxy

#End If

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


''' <summary>
''' List view model whose VmList holds one Activity_SelectApplicationSummaryByVenueViewModel per
''' summary row returned by the server.
''' </summary>
Public Class Activity_SelectApplicationSummaryByVenueViewModelCollection
    Inherits ListBaseViewModelCollection(Of Activity_SelectApplicationSummaryByVenueViewModel)

    ''' <summary>
    ''' Leaves every parent reference unset and skips initialisation; the design-mode item property
    ''' uses it to get a throwaway parent collection.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Used when the list hangs only off a container, so both parent view model references are
    ''' cleared and the list is marked as not being a dependency view model.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)

        ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel, so both
    ''' references point at the same object unless a separate one is passed.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub


    ''' <summary>
    ''' Because the new item is built with Attach set to True, its constructor has already appended
    ''' it to VmList, so no explicit list insert is needed here. The With initializer assigns
    ''' ItemModel only after the constructor, including its InitialiseViewModel call, has run.
    ''' </summary>
    Public Overloads Function Add(Activity_SelectApplicationSummaryByVenueModel As Activity_SelectApplicationSummaryByVenueModel) As Activity_SelectApplicationSummaryByVenueViewModel

        Dim Activity_SelectApplicationSummaryByVenueViewModel = New Activity_SelectApplicationSummaryByVenueViewModel(Me, True) With {
            .ItemModel = Activity_SelectApplicationSummaryByVenueModel}

        Return Activity_SelectApplicationSummaryByVenueViewModel

    End Function

    '''<summary>
    ''' Refresh Modified Item in list
    '''</summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub

    ''' <summary>
    ''' Returns the raw server reply so the caller can check Success or read the model list itself,
    ''' after the view models have been rebuilt from it.
    ''' </summary>
    Public Async Function GetItemsAsync(VenueID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Activity_SelectApplicationSummaryByVenueModel))

        ' UseMaster is passed through from the base class to choose the data source; the second
        ' argument is always False here.
        Dim ActivityProxy = New ActivityProxy(UseMaster, False)
        Dim ServerReply = Await ActivityProxy.SelectApplicationSummaryByVenueAsync(VenueID, AcademicYear)

        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function

    ''' <summary>
    ''' On a successful reply VmList is cleared and repopulated in server order; on failure the
    ''' existing items are kept. In both cases the current record is reset to the first one.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Activity_SelectApplicationSummaryByVenueModel)) As Task

        '' Load List Model into View Models

        If ServerReply.Success Then

            VmList.Clear()

            For Each loopModel In ServerReply.ModelList

                ' Constructing with Attach True adds the item to VmList, so the loop body does not
                ' add it itself.
                Dim vm = New Activity_SelectApplicationSummaryByVenueViewModel(Me, True) With {.ItemModel = loopModel}

                ' Each item's data load is awaited before the next item is created, so items
                ' initialise one at a time in list order.
                Await vm.InitialiseDataloadAsync()

            Next

            RaisePropertyChanged("vmList")

        End If

        ' Runs even when the reply failed, so the current-record position is reset to the first
        ' item of whatever list remains.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

End Class


''' <summary>
''' Item view model wrapping one Activity_SelectApplicationSummaryByVenueModel, exposing each field
''' with a label, visibility flag and tooltip for binding.
''' </summary>
Public Class Activity_SelectApplicationSummaryByVenueViewModel
    Inherits ListItemBaseViewModel

    Public ReadOnly Property ParentCollection As Activity_SelectApplicationSummaryByVenueViewModelCollection
        Get
            ' Returns Nothing when the item was built in design mode, because ParentListCollection
            ' is only assigned outside design mode.
            Return DirectCast(ParentListCollection, Activity_SelectApplicationSummaryByVenueViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As Activity_SelectApplicationSummaryByVenueModel
        Get
            Return DirectCast(ItemModelBase, Activity_SelectApplicationSummaryByVenueModel)
        End Get

        Set(value As Activity_SelectApplicationSummaryByVenueModel)
            ' Stored in the base-class slot so base members that work with ItemModelBase see the
            ' same model.
            ItemModelBase = value
        End Set

    End Property

#Region " Properties "

#Region " ActivityStatus  (Activity_SelectApplicationSummaryByVenueModel)"

    <VSEditor("tblTuitionApplicant", "ActivityStatus", MaxLength:=1)>
    Public Property ActivityStatus As String
        Get
            ' Design surfaces get a fixed placeholder so the field shows text without a model.
            If Bootstrapper.IsDesignMode Then Return "(Status Value)"

            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ActivityStatus
        End Get
        Set(value As String)

            ' A Nothing value is ignored, so the status cannot be cleared through this setter.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            ' Captured before the change so PropertyModified receives the prior value.
            Dim OriginalValue = ItemModel.ActivityStatus

            If ChangePropertyValue(Of String)(ItemModel.ActivityStatus, value, "ActivityStatus") Then
                RaisePropertyChanged("ActivityStatus")
            End If

            ' The modified flags are set whether or not ChangePropertyValue reported a change, so
            ' assigning the current value still marks the item and, if attached, its parent
            ' collection as modified.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("ActivityStatus", OriginalValue, True)

        End Set
    End Property

    Public ReadOnly Property ActivityStatus_Label As String
        Get
            Dim Caption As String = ""
            ' A user-defined caption wins; otherwise the language lookup is used with the English
            ' text as its default.
            If UserGetLabelDsc("ActivityStatus", Caption) Then Return Caption
            Return XperiosLanguage.GetLanguageString("ActivityStatus", "Activity Status")
        End Get
    End Property

    Public ReadOnly Property ActivityStatus_Visible As Boolean
        Get
            ' Explicit Hidden or Make_Visible settings decide outright; any other result falls
            ' through to the view-mode check.
            Select Case UserCodeCheckVisibility("ActivityStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Make_Visible
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.GridView
                            ' In Visual Basic a Nothing string compares equal to "", so an unset
                            ' status also hides the column in grid view.
                            If ActivityStatus = "" Then     ' is Null
                                Return False

                            Else
                                Return True

                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityStatus_ToolTip As String
        Get
            ' A user-defined tooltip is used when present, otherwise a fixed default prompt.
            Dim tooltip = UserDefinedToolTip("Status")
            If tooltip = "" Then tooltip = "Enter Status"
            Return tooltip
        End Get
    End Property

#End Region
#Region " Booker  (Activity_SelectApplicationSummaryByVenueModel)"

    <VSEditor("tblTuitionApplicant", "Booker")>
    Public Property Booker As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel Is Nothing Then Return Nothing

            ' A model value of Nothing is passed on as Nothing rather than as an empty Guid.
            If ItemModel.Booker Is Nothing Then Return Nothing

            Return ItemModel.Booker
        End Get

        Set(value As System.Nullable(Of Guid))
            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue = ItemModel.Booker

            ' Booker_Visible is raised too, because grid-view visibility depends on whether Booker
            ' is Nothing.
            If ChangePropertyValue(Of Guid?)(ItemModel.Booker, value, "Booker") Then
                RaisePropertyChanged("Booker")
                RaisePropertyChanged("Booker_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("Booker", OriginalValue, True)

        End Set
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Booker", Caption) Then Return Caption
            Return XperiosLanguage.GetLanguageString("Booker", "Booker")
        End Get
    End Property

    Public Property Booker_IsChecked As Boolean
        Get
            ' True exactly when Booker holds a Guid; it is computed from Booker rather than
            ' stored.
            Return Booker.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment so PropertyModified gets the previous checked state.
            Dim OriginalValue = Booker.HasValue
            If Not value Then
                Booker = Nothing
            Else

                Booker = Nothing

            End If
            ' Raised explicitly, because the Booker setter only notifies Booker and
            ' Booker_Visible.
            RaisePropertyChanged("Booker_IsChecked")
            RaisePropertyChanged("Booker_Visible")
            PropertyModified(Of Boolean)("Booker_IsChecked", OriginalValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Make_Visible
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.GridView
                            ' In grid view an empty Booker hides the column; every other view mode
                            ' shows it.
                            If Booker Is Nothing Then
                                Return False

                            Else
                                Return True

                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property Booker_ToolTip As String
        Get
            Dim tooltip = UserDefinedToolTip("Booker")
            If tooltip = "" Then tooltip = "Enter Booker"
            Return tooltip
        End Get
    End Property

#End Region
#Region " Debtor  (Activity_SelectApplicationSummaryByVenueModel)"

    <VSEditor("tblTuitionApplicant", "Debtor")>
    Public Property Debtor As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel Is Nothing Then Return Nothing

            If ItemModel.Debtor Is Nothing Then Return Nothing

            Return ItemModel.Debtor
        End Get

        Set(value As System.Nullable(Of Guid))
            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue = ItemModel.Debtor

            ' As with Booker, Debtor_Visible is raised alongside the value because grid visibility
            ' depends on Debtor being set.
            If ChangePropertyValue(Of Guid?)(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
                RaisePropertyChanged("Debtor_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("Debtor", OriginalValue, True)

        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("Debtor", Caption) Then Return Caption
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    Public Property Debtor_IsChecked As Boolean
        Get
            ' Mirrors Booker_IsChecked: the checked state is derived from whether Debtor has a
            ' value.
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            Dim OriginalValue = Debtor.HasValue
            If Not value Then
                Debtor = Nothing
            Else

                Debtor = Nothing

            End If
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified(Of Boolean)("Debtor_IsChecked", OriginalValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Make_Visible
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.GridView
                            ' In grid view a Debtor of Nothing hides the column; other view modes
                            ' show it.
                            If Debtor Is Nothing Then
                                Return False

                            Else
                                Return True

                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim tooltip = UserDefinedToolTip("Debtor")
            If tooltip = "" Then tooltip = "Enter Debtor"
            Return tooltip
        End Get
    End Property

#End Region
#Region " ServiceTypeCategory  (Activity_SelectApplicationSummaryByVenueModel)"

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            ' For a Byte property, Return Nothing yields 0, so a missing model reads as category
            ' 0.
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ServiceTypeCategory
        End Get
        Set(value As Byte)

            ' Unlike ActivityStatus there is no Nothing guard, since a Byte value cannot be
            ' Nothing.
            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue = ItemModel.ServiceTypeCategory

            If ChangePropertyValue(Of Byte)(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                RaisePropertyChanged("ServiceTypeCategory")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Byte)("ServiceTypeCategory", OriginalValue, True)

        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", Caption) Then Return Caption
            Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Make_Visible
                    Return True
                Case Else
                    ' No view mode has its own case here, so unless user code hides the field it
                    ' is shown in grid view too, even when the value is 0.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim tooltip = UserDefinedToolTip("ServiceTypeCategory")
            If tooltip = "" Then tooltip = "Enter ServiceTypeCategory"
            Return tooltip
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Read through the parent collection, so a detached or design-mode item returns Nothing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through as ParentUpdateableViewModel, returning Nothing when there is no parent
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#Region " New / Intialise Functions "

    ''' <summary>
    ''' Outside design mode the item records its parent and Attach flag, and an attached item
    ''' appends itself to the parent's VmList. In design mode none of this happens, so
    ''' ParentCollection stays Nothing.
    ''' </summary>
    Public Sub New(ParentCollection As Activity_SelectApplicationSummaryByVenueViewModelCollection, Attach As Boolean)

        MyBase.New()

        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection

            Me.Attached = Attach


            If Attach Then Me.ParentCollection.VmList.Add(Me)

        End If

        ' Set before InitialiseViewModel and DefineMenuToolBar run, so both see the item type
        ' description.
        ItemTypeDsc = "Activity_SelectApplicationSummaryByVenues"

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    Public Shared ReadOnly Property Activity_SelectApplicationSummaryByVenueViewModel_DesignMode As Activity_SelectApplicationSummaryByVenueViewModel
        Get
            ' Each read builds a fresh item around an empty model with its own new parent
            ' collection, for use as designer sample data.
            Dim VM = New Activity_SelectApplicationSummaryByVenueViewModel(New Activity_SelectApplicationSummaryByVenueViewModelCollection, True)

            Dim ActivityModel As New Activity_SelectApplicationSummaryByVenueModel

            ' Assigned through ItemModelBase directly, which is the same slot the ItemModel setter
            ' writes to.
            VM.ItemModelBase = ActivityModel

            Return VM
        End Get
    End Property

#End Region

End Class
