Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Core.ViewModels

Public Class RepairerViewModel
    Inherits RecordCardBaseViewModel(Of RepairerModel)
    Implements IContactTypeViewModel


#Region "Model - Properties"

    <VSEditor("tblRepairer", "RepairerID")>
    Public Property RepairerID As Guid
        Get
            Dim retVal As Guid
            ' Order of precedence: design mode, then the loaded model, then the lookup row. When
            ' none of these exists the result is an empty Guid.
            If isDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                retVal = ItemModel.RepairerID
            ElseIf LKRepairerViewModel IsNot Nothing Then
                retVal = LKRepairerViewModel.GetValue(Of Guid)("ID")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid)
            ' The old value is captured before the change so PropertyModified gets the previous
            ' value. PropertyModified is called even when the value is unchanged. ItemModel must
            ' be assigned before this setter runs.
            Dim oldValue As Guid = ItemModel.RepairerID
            If ChangePropertyValue(Of Guid)(ItemModel.RepairerID, value, "RepairerID") Then RaisePropertyChanged("RepairerID")
            PropertyModified(Of Guid)("RepairerID", oldValue, True)
        End Set
    End Property 'RepairerID

    Public ReadOnly Property RepairerID_Label As String
        Get
            Dim retString As String = ""
            If Not UserGetLabelDsc("RepairerID", retString) Then retString = EnsembleViewModel.GetTextString("RepairerID", "Repairer ID")
            Return retString
        End Get
    End Property 'RepairerID_Label

    Public ReadOnly Property RepairerID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                ' Any other visibility result hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property 'RepairerID_Visible

    Public ReadOnly Property RepairerID_ToolTip As String
        Get
            Dim retString As String = UserDefinedToolTip("RepairerID")
            If retString = "" Then retString = "Enter RepairerID"
            Return retString
        End Get
    End Property 'RepairerID_ToolTip

    Public ReadOnly Property ArchivedDate_Formatted As String
        Get
            Dim retString As String = ""
            ' When user code supplies a format, its string is used as it stands, even if the date
            ' is empty.
            If Not UserGetFormattedValue("ArchivedDate", retString) Then
                ' This gives a two-digit day, a month name abbreviated in the current UI culture
                ' and a two-digit year. An empty date gives an empty string.
                If ArchivedDate.HasValue Then retString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ArchivedDate)
            End If
            Return retString
        End Get
    End Property 'ArchivedDate_Formatted

    <VSEditor("tblRepairer", "ArchivedDate")>
    Public Property ArchivedDate As Date?
        Get
            Dim retVal As Date?
            If isDesignMode Then
                retVal = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ArchivedDate.HasValue Then
                    retVal = ItemModel.ArchivedDate
                Else
                    retVal = Nothing
                End If
            ElseIf LKRepairerViewModel IsNot Nothing Then
                retVal = LKRepairerViewModel.GetValue(Of Date?)("ArchivedDate")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Date?)
            Dim oldValue As Date? = ItemModel.ArchivedDate
            If ChangePropertyValue(Of Date?)(ItemModel.ArchivedDate, value, "ArchivedDate") Then
                RaisePropertyChanged("ArchivedDate")
                ' The formatted text is derived from ArchivedDate, so it is refreshed whenever the
                ' date changes.
                RaisePropertyChanged("ArchivedDate_Formatted")
            End If
            PropertyModified(Of Date?)("ArchivedDate", oldValue, True)
        End Set
    End Property 'ArchivedDate

    Public ReadOnly Property ArchivedDate_Label As String
        Get
            Dim retString As String = ""
            If Not UserGetLabelDsc("ArchivedDate", retString) Then retString = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
            Return retString
        End Get
    End Property 'ArchivedDate_Label

    Public Property ArchivedDate_IsChecked As Boolean
        Get
            Return ArchivedDate.HasValue
        End Get
        Set(value As Boolean)
            ' Ticking the box sets today's date with no time part, replacing any existing date.
            ' Unticking it clears the date.
            Dim oldValue As Boolean = ArchivedDate.HasValue
            If Not value Then
                ArchivedDate = Nothing
            Else
                ArchivedDate = Date.Now.Date
            End If
            RaisePropertyChanged("ArchivedDate_IsChecked")
            ' ArchivedDate_Visible depends on whether a date is set in ViewOnly mode, so it must
            ' be refreshed too.
            RaisePropertyChanged("ArchivedDate_Visible")
            PropertyModified(Of Boolean)("ArchivedDate_IsChecked", oldValue, True)
        End Set
    End Property 'ArchivedDate_IsChecked

    Public ReadOnly Property ArchivedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In ViewOnly mode an empty archive date is hidden. In edit modes it is shown
                    ' so that it can be set.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Not ArchivedDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ArchivedDate_Visible

    Public ReadOnly Property ArchivedDate_ToolTip As String
        Get
            Dim retString As String = UserDefinedToolTip("ArchivedDate")
            If retString = "" Then retString = "Enter ArchivedDate"
            Return retString
        End Get
    End Property 'ArchivedDate_ToolTip

#End Region

#Region "ViewModel - Singular Related Entities"


    Public Property ContactViewModel As ContactViewModel


#End Region

#Region "ViewModel - Singular Properties"

    ''' <summary>
    ''' Local property, not mapped to Model property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AbbrvDsc As String
        Get
            ' Order of precedence: user code, then the lookup's abbreviation, then an abbreviation
            ' built from DisplayName.
            If isDesignMode Then Return "AB"
            Dim retString As String = GetAbbrv()
            If retString = "" Then
                If LKViewModel Is Nothing Then
                    retString = GetAbbreviation(DisplayName)
                Else
                    retString = LKViewModel.AbbrvDsc
                End If
            End If
            Return retString
        End Get 'AbbrvDsc
    End Property 'AbbrvDsc

    Public ReadOnly Property DisplayName As String
        Get
            Dim retString As String = GetDisplayName()
            ' User code wins. Without a lookup, the contact name is used, and "Adding New Record"
            ' is shown only for an added record that has no name yet.
            If retString = "" Then
                If LKViewModel Is Nothing Then
                    retString = IIf(ContactViewModel.ContactName Is Nothing, "", ContactViewModel.ContactName)
                    If retString = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        retString = "Adding New Record"
                    End If
                Else
                    retString = LKViewModel.DisplayName
                End If
            End If
            Return retString
        End Get
    End Property 'DisplayName

    ''' <summary>
    ''' ViewModel property. No corresponding Model property
    ''' </summary>
    Public Property IncludeContact As Boolean

    ''' <summary>
    ''' If user code specifies a form width, return it otherwise return a default
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property FormWidth As Integer
        Get
            ' A width of zero or less from user code falls back to 800.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property 'FormWidth

    ''' <summary>
    ''' If user code specifies a form dimension, return it otherwise return a default
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property FormHeight As Integer
        Get
            ' A height of zero or less from user code falls back to 300.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property 'FormHeight

#End Region

#Region "ViewModel - LK"
    Private Property vmLK As ObservableCollection(Of ILKRepairerViewModel)

    Public ReadOnly Property LKRepairerViewModel As LKRepairerViewModel
        Get
            ' DirectCast passes Nothing through, but it throws if LKViewModel holds another type.
            Return DirectCast(LKViewModel, LKRepairerViewModel)
        End Get
    End Property
#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    '''  Constructor providing the ability to pass the parent record card, container, and view models instead of revying
    '''  to bootstrapper to method ParentViewModels is called.
    ''' 
    '''  The constructor will call the inheriting classes method SetLookupValues in this base class. Unless over-ridden,
    '''  SetLookupValues returns True.
    ''' </summary>
    ''' <param name="IncludeContact">Determines whether or not properties from Contact table will be exposed as part
    ''' of this viewmodel</param>
    ''' <remarks></remarks>
    Public Sub New(IncludeContact As Boolean,
                   ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ViewModel As ICommonViewModel = Nothing)
        MyBase.ParentRecordCardViewModel = ParentRecordCardViewModel
        MyBase.ParentContainerViewModel = ParentContainerViewModel
        ' When no view model is given, the parent record card is used as the parent view model.
        If ViewModel Is Nothing Then
            MyBase.ParentViewModel = ParentRecordCardViewModel
        Else
            MyBase.ParentViewModel = ViewModel
        End If
        Me.IncludeContact = IncludeContact

        ' ContactViewModel is created only when IncludeContact is True. It receives the ViewModel
        ' argument as passed, even when that is Nothing.
        If IncludeContact = True Then
            Me.ContactViewModel = New ContactViewModel(ParentRecordCardViewModel, ParentContainerViewModel, ViewModel)
        End If
    End Sub

#End Region

#Region "Methods"

    Protected Overrides Function SetLookupValues() As Boolean
        ' Nothing needs to be set here, so this always returns True.
        Dim retVal As Boolean = True

        Return retVal
    End Function 'SetLookupValues

    Protected Overrides Sub ClearDependencyLists()

    End Sub 'ClearDependencyLists

    Protected Overrides Sub LoadLinkedTables()

    End Sub 'LoadLinkedTables

    ''' <summary>
    ''' Set the record ID to the passed guid for Add Mode. High level method called when record is already open
    ''' </summary>
    ''' <param name="ID"></param>
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        ' This goes through the property setter, so the change is recorded by PropertyModified.
        RepairerID = ID
    End Sub 'SetRecordID

#End Region

#Region "Properties"

    ''' <summary>
    ''' Return a view model, with other view models and models initialised for design mode
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Shared ReadOnly Property RepairerViewModel_DesignMode As RepairerViewModel
        Get
            ' This builds an instance with an empty model and lookup, so the designer can bind
            ' without a server.
            Dim ItemViewModel As New RepairerViewModel
            Dim ItemModel As New RepairerModel
            ItemViewModel.ItemModel = ItemModel
            Dim LKModel As New LKRepairerModel
            Dim LKViewModel As New LKRepairerViewModel
            LKViewModel.LKRepairerModel = LKModel
            ItemViewModel.LKViewModel = LKViewModel

            Return ItemViewModel
        End Get
    End Property 'RepairerViewModel_DesignMode

#End Region

#Region "Methods and Properties for Contact Interface"


    ReadOnly Property ContactCategory As TortenixEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            Return TortenixEnums.ContactCategoryEnum.ContactCategoryRepairer
        End Get
    End Property 'ContactCategory

#End Region

#Region "Methods and Properties for Toolbar"

    ''' <summary>
    ''' Called by GetDefaultMenuToolBarItems in ICommonViewModel during the construction phase of
    ''' the view model. This method is responsible for adding toolbar items to the viewmodel's
    ''' observable collection toolbaritems.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        'Add here code to add your own toolbar buttons
        Return ToolBarItems
    End Function
#End Region ' Methods and Properties for Toolbar

#Region "Methods and Properties for Create, Read, Update & Delete "


    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The other overload reads ID, so ID must be assigned before the call.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)

    End Function


    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, an empty reply is returned at once and neither lookups nor
        ' the record are loaded.
        If UpdateRequired() = False Then
            Return New ServerReplyContext
        Else
            LookupsLoaded = Await LoadLookups()
        End If

        BeforeGetItem()

        Dim proxy As New RepairerProxy
        ' IncludeContact is passed to the server so that contact data is fetched only when it is
        ' exposed here.
        Dim modelReply As ServerModelReplyContext(Of RepairerModel) = Await proxy.GetRepairerAsync(ID, IncludeContact, False)
        If modelReply.Success Then
            ' A successful reply with no model is turned into a failure that carries a not-found
            ' message for this ID.
            If modelReply.Model Is Nothing Then
                modelReply.ResultInformation = ""
                modelReply.Success = False
                modelReply.ErrorContext = New ErrorContext($"Repairer with ID {ID} not found", "", "")
                Return modelReply.ToServerReplyContext
            Else
                'Update the model returned from the Server
                Me.ItemModel = modelReply.Model
                'Load nested fields into viewmodels and assign them from the 'Included' list
                LoadLinkedTables()
                AfterGetItem()
                RaisePropertyChanged("")
                ' This is cleared last, after AfterGetItem and the change notification, so the
                ' freshly loaded values do not count as edits.
                Me.Modified = False 'Needed to track whether model has been updated
            End If
        End If
        Return modelReply.ToServerReplyContext
    End Function


    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' If a lookup is already loaded, nothing is fetched and an empty reply is returned.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        Using proxy As New RepairerProxy
            Dim modelReply As ServerLKModelReplyContext(Of LKRepairerModel) = Await proxy.RepairerLookupItemAsync(ID, False)
            If modelReply.Success Then
                'Set the LKViewModel with the new data
                LKViewModel = New LKRepairerViewModel With {.LKRepairerModel = modelReply.Model}
                Await LoadLookups()
            End If
            Return modelReply
        End Using
    End Function


    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim retVal As ServerReplyContext = OKToSave()
        If retVal.Success = True Then
            StartScreenUpdate("Updating " & DisplayName, 0)
            retVal = Await BeforeUpdateUserCode()
            If retVal.Success = True Then
                Dim proxy As New RepairerProxy
                ' When nothing was added, modified or deleted, no server call is made and the
                ' result from BeforeUpdateUserCode is returned as it stands.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' UpdateStages is raised before the call and UpdateProgress after it, so the
                    ' progress indicator counts this save as one stage.
                    UpdateStages += 1 'For progress indicator
                    retVal = Await proxy.UpdateRepairerAsync(ItemModel, False)
                    UpdateProgress += 1
                    If retVal.Success Then
                        'Retain a reference to the LKContainerVeiwModel before UpdateLKData is called
                        Dim lkc As LKRepairerViewModelCollection = Nothing
                        ' The collection is kept only when the console's current list holds
                        ' repairers; for any other list lkc stays Nothing, and both the pick-list
                        ' update and the refresh are skipped.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKRepairerViewModelCollection Then
                            lkc = DirectCast(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKRepairerViewModelCollection)
                        End If
                        retVal = Await AfterUpdateUserCode()
                        If retVal.Success Then
                            ' Modified is cleared only when both the server update and
                            ' AfterUpdateUserCode succeed; after any failure the record stays
                            ' marked as modified.
                            Modified = False
                            Await UpdateLKData(proxy, lkc)
                            If lkc IsNot Nothing Then
                                lkc.RefreshLookupList()
                            End If
                            'Even though the record card's icon hasn't changed, we fire the property anyway
                            'to force a reload of the same icon from the file
                            RaisePropertyChanged("LKViewModel")
                            ' This runs after UpdateLKData, which branches on the model's
                            ' WasAddedOrModified and WasDeleted state, so UpdateLKData sees the
                            ' changes just saved.
                            ItemModel.AcceptAllChanges()
                        End If 'AfterUpdateUserCode was successful
                    End If 'Update was successful from the server
                End If 'ItemModel was modified
            End If 'BeforeUpdateUserCode was successful
            ' This pairs with StartScreenUpdate above and runs whether or not the inner steps
            ' succeeded, but only when OKToSave passed.
            EndScreenUpdate()
        End If 'OKToSave was successful
        Return retVal
    End Function

    Public Overloads Async Function UpdateLKData(ByVal RepairerProxy As RepairerProxy, ByVal LKRepairerViewModelCollection As LKRepairerViewModelCollection) As Task
        'update all items without checking if they are deleted or not
        'The assumption is that if an item was modified, it is still possible it could be deleted in the row
        'at the same time - so we either do an Add / Mod or a Delete

        If ItemModel.WasAddedOrModified Then
            Dim syncModel As New syncRepairerModel
            syncModel.RepairerID = RepairerID
            syncModel.Archive = Archive
            syncModel.ArchivedDate = ArchivedDate

            ' The sync record carries only the ID, Archive and ArchivedDate.
            Await RepairerProxy.UpdateRepairerToSyncAsync(True, syncModel, False)
            If LKRepairerViewModelCollection IsNot Nothing Then
                Dim lkModelReply = Await RepairerProxy.RepairerLookupItemAsync(RepairerID, False)
                ' The pick-list is touched only when the server returns a lookup model; a failed
                ' lookup reply is ignored.
                If lkModelReply.Success Then
                    If lkModelReply.Model IsNot Nothing Then
                        Dim LKModel As LKRepairerModel = lkModelReply.Model
                        'Update the observable collection
                        'Find the corresponding lookup record and update it with the returned data
                        If ItemModel.WasAdded Then
                            ' A new record is added to the pick-list only when the collection's
                            ' list exists.
                            If LKRepairerViewModelCollection.vmLK IsNot Nothing Then
                                LKRepairerViewModelCollection.vmLK.Add(New LKRepairerViewModel With {.LKRepairerModel = LKModel})
                            End If
                        Else
                            ' If no entry in the pick-list has this ID, the list is left
                            ' unchanged; with duplicates only the first match is updated.
                            Dim vmLK = LKRepairerViewModelCollection.vmLK.Where(Function(lk) lk.ID = RepairerID).FirstOrDefault
                            'Ensure nothing bad happened with the update of LK
                            If vmLK IsNot Nothing Then
                                vmLK.LKRepairerModel = LKModel
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            'Delete from observablecollection
            Dim LKVM As LKRepairerViewModel = Nothing
            Dim deletedModel As LKRepairerModel
            ' The pick-list entry is removed before the sync delete is sent, and the sync delete
            ' still runs when there is no collection.
            If LKRepairerViewModelCollection Is Nothing = False Then
                LKVM = LKRepairerViewModelCollection.vmLK.Where(Function(lk) lk.ID = RepairerID).FirstOrDefault
                If LKVM IsNot Nothing Then
                    deletedModel = LKVM.LKRepairerModel
                    'Remove the model from the LK observable collection
                    LKRepairerViewModelCollection.vmLK.Remove(LKVM)
                End If
            End If

            Await RepairerProxy.DeleteRepairerToSyncAsync(True, RepairerID, False)

        End If
    End Function

    ''' <summary>
    ''' Same sync update or delete as the other overload, but without changing any pick-list.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(ByVal RepairerProxy As RepairerProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim syncModel As New syncRepairerModel
            syncModel.RepairerID = RepairerID
            syncModel.Archive = Archive
            syncModel.ArchivedDate = ArchivedDate

            Await RepairerProxy.UpdateRepairerToSyncAsync(True, syncModel, False)
        ElseIf ItemModel.WasDeleted Then
            Await RepairerProxy.DeleteRepairerToSyncAsync(True, RepairerID, False)
        End If
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' There are no lookups to load, so this always reports success.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function


#End Region

End Class
