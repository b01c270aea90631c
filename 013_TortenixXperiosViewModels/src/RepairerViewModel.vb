' Holds the editing state for one repairer record in SQLite builds, and connects the record card
' base class to RepairerProxy for loading, saving and lookups. A record is loaded by setting ID
' and calling GetItemAsync. That fills ItemModel, which the RepairerID and display properties
' read. SaveDataAsync then sends the changes through the proxy, runs the user-code hooks in a
' fixed order, and keeps a sync record and the console's lookup list in step. When the model is
' built with IncludeContact, a ContactViewModel shares its root and parent view models and
' supplies the names and communication details.
#If TARGET_DB = "SQLITE" Then
Imports System.Data.Common
Imports Azure.Storage.Blobs
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports System.Text.Json
Imports System.ComponentModel

''' <summary>
''' Record card for repairers; the contact category it reports is fixed to Repairer.
''' </summary>
Public Class RepairerViewModel
    Inherits RecordCardBaseViewModel(Of RepairerModel)
    Implements IContactTypeViewModel

    ''' <summary>
    ''' Set only when IncludeContact is true, or through the ContactViewModel property; code that
    ''' reads it checks it for Nothing.
    ''' </summary>
    Private _ContactViewModel As ContactViewModel
    Private _IncludeContact As Boolean
    ''' <summary>
    ''' Leaves IncludeContact false and creates no contact view model, so every communication tool
    ''' check returns False except AddJournalEntry.
    ''' </summary>
    Public Sub New()
    End Sub

    Private _ParentExtractViewModel As RepairerViewModel

    ''' <summary>
    ''' Root, parent and complex flags are set before the contact view model is created, so it gets
    ''' the same ones, and before InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(IncludeContact As Boolean, RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        Me.IncludeContact = IncludeContact
        If IncludeContact Then
            ContactViewModel = New ContactViewModel(RootViewModel, ParentViewModel, ComplexViewModel)
        End If
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Repairers have no lookup values to set, so this reports success at once.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub
    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' Goes through the RepairerID setter, so nothing is written while ItemModel is Nothing.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.RepairerID = ID
    End Sub

    ''' <summary>
    ''' Repairers get no toolbar items of their own; the shared list is cleared and handed back
    ''' empty.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ToolBarItems.Clear()

        Return ToolBarItems
    End Function

    ''' <summary>
    ''' When a deleted repairer belongs to a contact card, the Repairer flag is masked out of that
    ''' contact's category bitmask and the other flags stay. For example, Repairer Or Supplier
    ''' becomes Supplier.
    ''' </summary>
    Public Overrides Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        If ItemModel.WasDeleted AndAlso TypeOf Me.RootViewModel Is ContactViewModel Then
            With CType(RootViewModel, ContactViewModel)
                .LKContactViewModel.LKContactModel.ContactCategory = .LKContactViewModel.ContactCategory And Not ContactCategory
            End With
        End If
        Return MyBase.AfterUpdateUserCodeAsync()
    End Function

    ''' <summary>
    ''' Returns Nothing for unrecognised keys, so no answer is given for them. For SendSMS, an empty
    ''' Mobile1 with a filled Mobile2 still gives True.
    ''' </summary>
    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "SendMail"
                Return ContactViewModel IsNot Nothing AndAlso ContactViewModel.Email <> ""
            Case "SendSMS"
                Return ContactViewModel IsNot Nothing AndAlso (ContactViewModel.Mobile1 <> "" Or ContactViewModel.Mobile2 <> "")
            Case "Messaging"
                Return ContactViewModel IsNot Nothing AndAlso ContactViewModel.ZendevioContactID.HasValue AndAlso XperiosViewModel.IsMessagingAvailable
            Case "SecureMessage"
                Return ContactViewModel IsNot Nothing AndAlso ContactViewModel.ZendevioContactID.HasValue
            Case "AddJournalEntry"
                Return True
            Case Else
                Return Nothing
        End Select
    End Function

    <VSEditor("tblRepairer", "RepairerID")>
    Public Property RepairerID As Guid
        Get
            ' Precedence: the design-mode placeholder, then the loaded ItemModel, then the
            ' lookup's "ID" value, and Guid.Empty when neither is loaded.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel Is Nothing, If(LKRepairerViewModel Is Nothing, Guid.Empty, Me.LKRepairerViewModel.GetValue(Of Guid)("ID")), ItemModel.RepairerID))
        End Get
        Set(value As Guid)
            ' With no ItemModel loaded, the value is dropped.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.RepairerID
                ' Both the plain property and its RepairerID_RepairerIDLK form are raised, so
                ' bound lookup displays refresh too. PropertyModified runs even when the value did
                ' not change.
                If ChangePropertyValue(ItemModel.RepairerID, value, "RepairerID") Then
                    RaisePropertyChanged("RepairerID")
                    RaisePropertyChanged("RepairerID_RepairerIDLK")
                End If
                PropertyModified("RepairerID", OldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property RepairerID_Label As String
        Get
            Dim Value = ""
            ' A user-defined label wins; otherwise the language string is used, with "Repairer ID"
            ' as its default.
            If Not UserGetLabelDsc("RepairerID", Value) Then
                Value = XperiosLanguage.GetLanguageString("RepairerID", "Repairer ID")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property RepairerID_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified gives True in every view mode,
            ' and any other result gives False.
            Select Case UserCodeCheckVisibility("RepairerID") 'ViewModel based check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RepairerID_ToolTip As String
        Get
            ' An empty user tooltip falls back to the language string.
            Dim Value = UserDefinedToolTip("RepairerID")
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("RepairerID_ToolTip", "Enter Repairer ID")
            End If
            Return Value
        End Get
    End Property

    Public Property ContactViewModel As ContactViewModel
        Get
            Return _ContactViewModel
        End Get
        Set
            _ContactViewModel = Value
        End Set
    End Property

    ''' <summary>
    ''' Fallback chain: the custom abbreviation, then the lookup's abbreviation, then one built from
    ''' DisplayName; design mode always shows "AB".
    ''' </summary>
    Public Overloads ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                Dim Value = GetAbbrv()
                If Value = "" Then
                    If LKViewModel Is Nothing Then
                        Value = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        Value = LKViewModel.AbbrvDsc
                    End If
                End If
                Return Value
            End If

        End Get
    End Property

    ''' <summary>
    ''' Fallback chain: custom name, lookup name, then contact name. A newly added record with no
    ''' name shows "Adding New Record", and anything else gives "".
    ''' </summary>
    Public Overloads Overrides ReadOnly Property DisplayName As String
        Get
            Dim Value = GetDisplayName()
            If Value = "" Then
                If LKViewModel Is Nothing Then
                    Value = If(ContactViewModel?.ContactName Is Nothing, "", ContactViewModel.ContactName)
                    If Value = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then Value = "Adding New Record"
                Else
                    Value = LKViewModel.DisplayName
                End If
            End If
            Return Value
        End Get
    End Property

    Public Property IncludeContact As Boolean
        Get
            Return _IncludeContact
        End Get
        Set
            _IncludeContact = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed view of the base LKViewModel; it is filled by GetLookupItemAsync.
    ''' </summary>
    Public ReadOnly Property LKRepairerViewModel As LKRepairerViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property
    Private Property ParentExtractViewModel As RepairerViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(ByVal Value As RepairerViewModel)
            _ParentExtractViewModel = Value
        End Set
    End Property

    ''' <summary>
    ''' Fixed value; AfterUpdateUserCodeAsync uses it to clear this category from a parent contact.
    ''' </summary>
    Public ReadOnly Property ContactCategory As XperiosEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            Return XperiosEnums.ContactCategoryEnum.Repairer
        End Get
    End Property
    ''' <summary>
    ''' The ID is stored first because the overload below reads Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Steps: remember the mask, stop early when no update is needed, load lookups, run
    ''' BeforeGetItem, then fetch the repairer together with its contact when IncludeContact is set.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        Dim ServerModelReplyContext As ServerModelReplyContext(Of RepairerModel)
        ' An empty reply context is returned here, and ItemModel is left as it was.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        ServerModelReplyContext = Await New RepairerProxy(UseMaster, False).GetRepairerModelAsync(ID, IncludeContact)
        If ServerModelReplyContext.Success Then
            ' A successful call with no model is turned into a failure that names the missing ID.
            If ServerModelReplyContext.Model Is Nothing Then
                ServerModelReplyContext.ResultInformation = ""
                ServerModelReplyContext.Success = False
                ServerModelReplyContext.ErrorContext = New ErrorContext($"Repairer with ID {ID} not found", "", "")
                Return ServerModelReplyContext.ToServerReplyContext
            End If


            ItemModel = ServerModelReplyContext.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared last, so values assigned while loading do not leave the record flagged as
            ' edited.
            Modified = False
        End If

        Return ServerModelReplyContext.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' A loaded lookup is cached; to refresh it, LKViewModel must be cleared first.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext 'Already loaded
        Dim ServerLKModelReplyContext As ServerLKModelReplyContext(Of LKRepairerModel)
        Using Proxy As New RepairerProxy(UseMaster, False)
            ServerLKModelReplyContext = Await Proxy.RepairerLookupItemAsync(ID)
            If ServerLKModelReplyContext.Success Then 'restricted to ensure that success is returned and all needed data is entered
                ' The lookup model is wrapped only on success; a failed reply is returned and
                ' LKViewModel stays Nothing.
                LKViewModel = New LKRepairerViewModel With {.LKRepairerModel = ServerLKModelReplyContext.Model}
                Await LoadLookupsAsync()
            End If

            Return ServerLKModelReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Repairers have no linked tables; this completes with an empty reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function
    ''' <summary>
    ''' Order: before-process hook, then, only for a changed record, the before-update hook, the
    ''' proxy update, the after-update hook and the lookup sync, and finally the after-process hook.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If ServerReplyContext.Success = False Then Return ServerReplyContext

        Dim Proxy As New RepairerProxy(UseMaster, False)
        ' An unchanged record skips the proxy and the lookup sync completely.
        If ItemModel.IsAddedOrModifiedOrDeleted Then
            ServerReplyContext = Await BeforeUpdateUserCodeAsync()
            ' One stage is counted before the call and progress is added after it, so a progress
            ' display can track the save.
            UpdateStages += 1
            ServerReplyContext = Await Proxy.UpdateRepairerModelAsync(ItemModel)
            UpdateProgress += 1
            If ServerReplyContext.Success Then
                ServerReplyContext = Await AfterUpdateUserCodeAsync()
                If ServerReplyContext.Success Then
                    Modified = False
                    Dim LKVMC As LKRepairerViewModelCollection = Nothing
                    ' The console's collection is reused only when it holds repairer lookups;
                    ' otherwise only the sync record is updated.
                    If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKRepairerViewModelCollection Then
                        LKVMC = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                    End If
                    Await UpdateLKDataAsync(Proxy, LKVMC)
                    If LKVMC IsNot Nothing Then LKVMC.RefreshLookupList()
                    RaisePropertyChanged("LKViewModel")
                    ' UpdateLKDataAsync reads the WasAdded, WasAddedOrModified and WasDeleted
                    ' states, so changes are accepted only after it has run.
                    ItemModel.AcceptAllChanges()
                End If
            End If
        End If
        ' Runs even when there was nothing to save, as long as no earlier step failed.
        If ServerReplyContext.Success Then ServerReplyContext = Await AfterUpdateProcessUserCodeAsync()

        Return ServerReplyContext
    End Function

    ''' <summary>
    ''' Writes a sync record carrying only RepairerID and Archive, then refreshes the lookup
    ''' collection from the server: an added repairer is appended and made current, and a modified
    ''' one has its lookup model replaced in place.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(RepairerProxy As RepairerProxy, LKRepairerViewModelCollection As LKRepairerViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            Dim Rep = New RepairerModel With {.RepairerID = RepairerID}
            Rep.Archive = Archive
            Await RepairerProxy.UpdateRepairerToSyncAsync(True, Rep)
            If LKRepairerViewModelCollection IsNot Nothing Then
                Dim ServerLKModelReplyContext = Await RepairerProxy.RepairerLookupItemAsync(RepairerID)
                ' The list is left untouched when the lookup fetch fails or returns no model.
                If ServerLKModelReplyContext.Success AndAlso ServerLKModelReplyContext.Model IsNot Nothing Then
                    Dim LKModel = ServerLKModelReplyContext.Model
                    If ItemModel.WasAdded Then
                        If LKRepairerViewModelCollection.VMLK IsNot Nothing Then
                            Dim VMLK = New LKRepairerViewModel With {.LKRepairerModel = LKModel}
                            LKRepairerViewModelCollection.VMLK.Add(VMLK)
                            Await LKRepairerViewModelCollection.SetCurrentLKViewModelAsync(VMLK)
                        End If
                    Else
                        If LKRepairerViewModelCollection IsNot Nothing AndAlso LKRepairerViewModelCollection.VMLK IsNot Nothing Then
                            Dim VMLK = LKRepairerViewModelCollection.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
                            If VMLK IsNot Nothing Then
                                VMLK.LKRepairerModel = LKModel
                            End If
                        End If

                    End If

                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' The deleted entry is taken out of the collection. If the filtered list is then
            ' empty, the current item is cleared; otherwise the selection is reset to -1. The
            ' delete is sent to sync last.
            Dim VMLK As LKRepairerViewModel = Nothing
            If LKRepairerViewModelCollection IsNot Nothing Then
                VMLK = LKRepairerViewModelCollection.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
                Dim DeletedModel = VMLK?.LKRepairerModel
                LKRepairerViewModelCollection.VMLK.Remove(VMLK)
                If LKRepairerViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKRepairerViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKRepairerViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            Await RepairerProxy.DeleteRepairerToSyncAsync(True, RepairerID)
        End If
    End Function

    ''' <summary>
    ''' Same sync step as the overload above, without changing any lookup collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(RepairerProxy As RepairerProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim Rep = New RepairerModel With {.RepairerID = RepairerID}
            Rep.Archive = Archive
            Await RepairerProxy.UpdateRepairerToSyncAsync(True, Rep)
        ElseIf ItemModel.WasDeleted Then
            Await RepairerProxy.DeleteRepairerToSyncAsync(True, RepairerID)
        End If
    End Function
    ''' <summary>
    ''' Repairers have no lookups, so this only marks them as loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
#End If
