' Presents one issue event record to a data-bound UI by wrapping an IssueEventModel held in the
' base class, with a lighter lookup view model as a fallback source for list rows. GetItem fetches
' the model through IssueEventProxy, and Save sends it back and then pushes a sync record or a
' delete, both reporting through ServerReplyContext. Each record field has a value property plus
' Label, Visible and ToolTip companions that ask user-code hooks first and fall back to built-in
' defaults. A cached issue lookup, loaded in the background when IssueID_IssueLK is read, feeds
' the read-only IssueID_* properties. Attachments load lazily into their own collection. Every
' setter flags this item as modified and, when the item is attached, flags its parent collection
' too.
Imports System
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Linq
Imports System.Threading.Tasks
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.Collections.ObjectModel

''' <summary>
''' Usual lifecycle: construct with the owning collection, call GetItem to fill ItemModel, edit
''' through the field properties, then call Save. The field setters dereference ItemModel, so a
''' model must be assigned before any field is written.
''' </summary>
Public Class IssueEventViewModel
	Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing store for ParentCollection. The setter keeps it in step with the base class's
    ''' ParentListCollection, so the two always refer to the same collection.
    ''' </summary>
    Private m_ParentCollection As IssueEventViewModelCollection
    Public Property ParentCollection As IssueEventViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As IssueEventViewModelCollection)
            ' ChangePropertyValue returns True only when the new value differs from the stored
            ' one. Reassigning the same collection therefore raises no notification and leaves
            ' ParentListCollection untouched. A real change is mirrored into the base so
            ' base-class list logic works on the same parent.
            If ChangePropertyValue(Of IssueEventViewModelCollection)(m_ParentCollection, value) Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view over the base ItemModelBase. The CType cast throws InvalidCastException if the
    ''' base holds a model of another type. Setting assigns the base field directly and raises no
    ''' notification from here.
    ''' </summary>
    Public Property ItemModel As IssueEventModel
        Get
            Return CType(ItemModelBase, IssueEventModel)
        End Get
        Set(value As IssueEventModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Constructors"
    ''' <summary>
    ''' Order matters. ParentCollection is set through its property so the base ParentListCollection
    ''' is filled before anything else runs, and Attached is recorded before the list registration
    ''' that depends on it. When Attach is True, ParentCollection must not be Nothing, or adding to
    ''' its vmList fails.
    ''' </summary>
    Public Sub New(ParentCollection As IssueEventViewModelCollection, Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ' Initialisation runs last so the toolbar is built against an item that already knows its
        ' parent.
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Resets the tab to the first page and tags the item type for the base class. The toolbar is
    ''' built only outside design mode, so the designer never constructs menus.
    ''' </summary>
    Private Sub ViewModelInitialisation()
		Me.SelectedTabIndex = 0
		Me.ItemTypeDsc = "IssueEvents"
		If Not Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
		    'Define Toolbar (extracted to a separate function for convenience)
		    DefineMenuToolBar()
		End If
	End Sub
#End Region
#Region "Load Data and Lookups"
	''' <summary>
	''' Deliberately empty. GetItem calls it after the new model is assigned, and this item type has
	''' no linked tables to fetch.
	''' </summary>
	Protected Overrides Sub LoadLinkedTables()
	End Sub

    ''' <summary>
    ''' Creates the lookup view model with an empty lookup model and stores it in the base
    ''' LKViewModel. LKIssueEventViewModel casts it back, and the field getters fall back to it
    ''' whenever ItemModel is Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim CastViewModel = New LKIssueEventViewModel
        CastViewModel.LKIssueEventModel = New LKIssueEventModel()
        LKViewModel = CastViewModel
    End Sub

    ''' <summary>
    ''' Stores the ID first because the parameterless overload and the proxy call both read Me.ID
    ''' rather than taking an argument.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Load path: check whether a refresh is needed, load lookups when standalone, run the
    ''' BeforeGetItem hook, fetch through the proxy, then assign the model and run the follow-up
    ''' hooks. Every exit returns a ServerReplyContext, so callers test Success rather than catching
    ''' exceptions.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired says no refresh is needed, a freshly constructed reply is returned
        ' and the current model, flags and notifications are left as they were.
        If Not UpdateRequired() Then
            Return New ServerReplyContext()
        End If
        ' Items inside a collection skip lookup loading here. Only a standalone item, with no
        ' parent, loads its own lookups.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookups()
        End If
        BeforeGetItem()
        Dim Proxy As New IssueEventProxy()
        Dim ModelReplyContext As ServerModelReplyContext(Of IssueEventModel) = Await Proxy.GetIssueEventAsync(ID, False)
        If ModelReplyContext.Success Then
            ' The server can report success yet return no model. That case is turned into a
            ' failure: Success is cleared, ResultInformation is blanked and an ErrorContext naming
            ' the missing ID is attached. ItemModel keeps its previous value.
            If ModelReplyContext.Model Is Nothing Then
                ModelReplyContext.ResultInformation = ""
                ModelReplyContext.Success = False
                ModelReplyContext.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("IssueEvent with ID {0} not found", ID), "", "")
                Return ModelReplyContext.ToServerReplyContext()
            End If
            ' The model is assigned before LoadLinkedTables and AfterGetItem so both hooks see the
            ' freshly loaded data.
            ItemModel = ModelReplyContext.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name tells WPF-style bindings that every property changed. This
            ' refreshes all the field, label, visibility and formatted getters in one
            ' notification.
            RaisePropertyChanged("")
            ' Cleared last because filling the model is a load, not a user edit. If the proxy
            ' reported failure, none of these steps run and the reply passes through unchanged.
            Modified = False
        End If
        Return ModelReplyContext.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Save runs a chain in which each step runs only if the previous one succeeded: OKToSave
    ''' validation, the BeforeUpdateUserCode hook, the server update, then the AfterUpdateUserCode
    ''' hook. The first failing reply is what the caller receives. For example, if validation fails,
    ''' nothing is sent to the server.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = OKToSave()
        If ReplyContext.Success Then
            ReplyContext = Await BeforeUpdateUserCode()
            If ReplyContext.Success Then
                Dim Proxy As New IssueEventProxy()
                ReplyContext = Await Proxy.UpdateIssueEventAsync(ItemModel, False)
                If ReplyContext.Success Then
                    ReplyContext = Await AfterUpdateUserCode()
                    If ReplyContext.Success Then
                        ' Modified is cleared only after both the server update and the
                        ' after-update hook succeed. UpdateLKData then reuses the same proxy, and
                        ' its outcome is not folded into the returned reply.
                        Modified = False
                        Await UpdateLKData(Proxy)
                    End If
                End If
            End If
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Mirrors the saved item into the sync store using the model's own change state. An added or
    ''' modified model is sent as a full sync record, and a deleted model is sent as a delete by ID.
    ''' A model in neither state sends nothing.
    ''' </summary>
    Public Async Function UpdateLKData(IssueEventProxy As Tortenix.DataProxy.IssueEventProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            ' The sync record is built from this view model's properties, which outside design
            ' mode read straight from ItemModel. It therefore reflects the values just saved.
            Dim SyncModel As New syncIssueEventModel With {
                .IssueEventID = IssueEventID,
                .IssueID = IssueID,
                .AuthorZendevioID = AuthorZendevioID,
                .AuthorName = AuthorName,
                .IssueEventDetail = IssueEventDetail,
                .IssueEventDateTime = IssueEventDateTime,
                .EventType = EventType}
            Await IssueEventProxy.UpdateIssueEventToSyncAsync(True, SyncModel, False)
        ElseIf ItemModel.WasDeleted() Then
            ' A delete needs only the event's ID, so no other field is copied for this branch.
            Await IssueEventProxy.DeleteIssueEventToSyncAsync(True, IssueEventID, False)
        End If
    End Function

    ''' <summary>
    ''' This item type has no lookups of its own. The flag is set and an already completed True is
    ''' returned, so the standalone path in GetItem costs nothing.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region
#Region "Item Model Properties"
    ''' <summary>
    ''' Every field property follows one pattern. The getter returns a fixed value in design mode,
    ''' else the ItemModel value, else the lookup view model's value, else a type default. The
    ''' setter writes to ItemModel and then runs the modification bookkeeping.
    ''' </summary>
    <VSEditor("tblIssueEvent", "IssueEventID")>
    Public Property IssueEventID As Guid
        Get
            ' The design-mode check comes first so the designer can render the form without any
            ' model loaded.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IssueEventID
            ElseIf LKIssueEventViewModel IsNot Nothing Then
                Return LKIssueEventViewModel.GetValue(Of Guid)("ID")
            Else
                ' For a Guid, Nothing yields the type's default value rather than a null
                ' reference.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The old value is captured before the change so PropertyModified can report both
            ' sides. The setter dereferences ItemModel with no null check, so a model must already
            ' be assigned.
            Dim OldValue As Guid = ItemModel.IssueEventID
            ' ChangePropertyValue writes the value into the model and returns True only if it
            ' actually changed. Only then is a change notification raised.
            If ChangePropertyValue(Of Guid)(ItemModel.IssueEventID, value, "IssueEventID") Then
                RaisePropertyChanged("IssueEventID")
            End If
            ' These bookkeeping steps run even when the value was unchanged, so assigning the
            ' current value again still marks the model and the view model as modified.
            ItemModel.MarkAsModified()
            ' An attached item also dirties its collection, so a save at collection level knows
            ' one of its rows changed.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("IssueEventID", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc lets user code supply the label through its ByRef argument. When it returns
    ''' False, EnsembleViewModel.GetTextString looks up the text key, falling back to the English
    ''' default given as the second argument.
    ''' </summary>
    Public ReadOnly Property IssueEventID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueEventID", Label) Then Label = EnsembleViewModel.GetTextString("IssueEventID", "Issue Event ID")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Visibility rules: user code can force Hidden or Visible. Automatic defers to the field, and
    ''' any other result hides it. For this field, Automatic returns True whether or not the view
    ''' mode is View, so the field is always shown in that case.
    ''' </summary>
    Public ReadOnly Property IssueEventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A tooltip from user code wins. An empty result falls back to a fixed prompt naming the
    ''' field.
    ''' </summary>
    Public ReadOnly Property IssueEventID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueEventID")
            If ToolTip = "" Then ToolTip = "Enter IssueEventID"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Changing IssueID does not itself reload the issue lookup. The next read of IssueID_IssueLK
    ''' sees that the cached lookup's ID no longer matches and starts a background reload.
    ''' </summary>
    <VSEditor("tblIssueEvent", "IssueID")>
    Public Property IssueID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IssueID
            ElseIf LKIssueEventViewModel IsNot Nothing Then
                Return LKIssueEventViewModel.GetValue(Of Guid)("IssueID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Same setter bookkeeping as IssueEventID. The old ID is captured for PropertyModified
            ' before the model is overwritten.
            Dim OldValue As Guid = ItemModel.IssueID
            If ChangePropertyValue(Of Guid)(ItemModel.IssueID, value, "IssueID") Then
                RaisePropertyChanged("IssueID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("IssueID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property IssueID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID", Label) Then Label = EnsembleViewModel.GetTextString("IssueID", "Issue ID")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Automatic visibility shows the issue ID in every view mode, because both branches return
    ''' True.
    ''' </summary>
    Public ReadOnly Property IssueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueID")
            If ToolTip = "" Then ToolTip = "Enter IssueID"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read precedence as the other fields: design value, model, lookup view model, then the
    ''' Guid default.
    ''' </summary>
    <VSEditor("tblIssueEvent", "AuthorZendevioID")>
    Public Property AuthorZendevioID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AuthorZendevioID
            ElseIf LKIssueEventViewModel IsNot Nothing Then
                Return LKIssueEventViewModel.GetValue(Of Guid)("AuthorZendevioID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Same unconditional bookkeeping as the other setters, so reassigning an equal Guid
            ' still sets Modified.
            Dim OldValue As Guid = ItemModel.AuthorZendevioID
            If ChangePropertyValue(Of Guid)(ItemModel.AuthorZendevioID, value, "AuthorZendevioID") Then
                RaisePropertyChanged("AuthorZendevioID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("AuthorZendevioID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuthorZendevioID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("AuthorZendevioID", Label) Then Label = EnsembleViewModel.GetTextString("AuthorZendevioID", "Author Zendevio ID")
            Return Label
        End Get
    End Property

    Public ReadOnly Property AuthorZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuthorZendevioID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AuthorZendevioID")
            If ToolTip = "" Then ToolTip = "Enter AuthorZendevioID"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength on the attribute caps the editor at 50 characters. The setter itself does not
    ''' truncate or check length.
    ''' </summary>
    <VSEditor("tblIssueEvent", "AuthorName", MaxLength:=50)>
    Public Property AuthorName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AuthorName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AuthorName
            ElseIf LKIssueEventViewModel IsNot Nothing Then
                Return LKIssueEventViewModel.GetValue(Of String)("AuthorName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely: no change, no notification and no modified
            ' flag. An empty string, by contrast, is stored and marks the record dirty, so the
            ' only way to clear the name through this property is an empty string.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.AuthorName
                If ChangePropertyValue(Of String)(ItemModel.AuthorName, value, "AuthorName") Then
                    RaisePropertyChanged("AuthorName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("AuthorName", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuthorName_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("AuthorName", Label) Then Label = EnsembleViewModel.GetTextString("AuthorName", "Author Name")
            Return Label
        End Get
    End Property

    Public ReadOnly Property AuthorName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty name hides the field. VB string equality treats
                        ' Nothing as equal to "", so an unset name is hidden as well. In edit
                        ' modes the field stays visible so it can be filled in.
                        If AuthorName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuthorName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AuthorName")
            If ToolTip = "" Then ToolTip = "Enter AuthorName"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' The editor limit is 4000 characters. As with AuthorName, the limit is metadata only and is
    ''' not enforced by the setter.
    ''' </summary>
    <VSEditor("tblIssueEvent", "IssueEventDetail", MaxLength:=4000)>
    Public Property IssueEventDetail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(IssueEventDetail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IssueEventDetail
            ElseIf LKIssueEventViewModel IsNot Nothing Then
                Return LKIssueEventViewModel.GetValue(Of String)("IssueEventDetail")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here too, so the detail can be cleared only by assigning an empty
            ' string.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.IssueEventDetail
                If ChangePropertyValue(Of String)(ItemModel.IssueEventDetail, value, "IssueEventDetail") Then
                    RaisePropertyChanged("IssueEventDetail")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("IssueEventDetail", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueEventDetail_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueEventDetail", Label) Then Label = EnsembleViewModel.GetTextString("IssueEventDetail", "Issue Event Detail")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueEventDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a blank or Nothing detail hides the field. Otherwise it is
                        ' shown.
                        If IssueEventDetail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueEventDetail_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueEventDetail")
            If ToolTip = "" Then ToolTip = "Enter IssueEventDetail"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' A user-code formatter can replace the text. Otherwise the date is rendered with a two-digit
    ''' day, the current UI culture's abbreviated month name and a two-digit year, separated by
    ''' hyphens. The time of day is dropped.
    ''' </summary>
    Public ReadOnly Property IssueEventDateTime_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("IssueEventDateTime", Formatted) Then Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueEventDateTime)
            Return Formatted
        End Get
    End Property

    <VSEditor("tblIssueEvent", "IssueEventDateTime")>
    Public Property IssueEventDateTime As Date
        Get
            If Bootstrapper.isDesignMode Then
                ' CDate parses the literal at run time using the current culture's rules. This
                ' value is returned only in design mode.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IssueEventDateTime
            ElseIf LKIssueEventViewModel IsNot Nothing Then
                Return LKIssueEventViewModel.GetValue(Of Date)("IssueEventDateTime")
            Else
                ' Date.MinValue stands for "no value" here. IssueEventDateTime_Visible tests for
                ' exactly that value in View mode.
                Return Date.MinValue
            End If
        End Get
        Set(value As Date)
            Dim OldValue As Date = ItemModel.IssueEventDateTime
            ' The formatted companion is notified alongside the raw value because bindings to
            ' IssueEventDateTime_Formatted have no other way to learn the text changed.
            If ChangePropertyValue(Of Date)(ItemModel.IssueEventDateTime, value, "IssueEventDateTime") Then
                RaisePropertyChanged("IssueEventDateTime")
                RaisePropertyChanged("IssueEventDateTime_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date)("IssueEventDateTime", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property IssueEventDateTime_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueEventDateTime", Label) Then Label = EnsembleViewModel.GetTextString("IssueEventDateTime", "Issue Event Date Time")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueEventDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a date equal to Date.MinValue, the getter's no-data
                        ' fallback, hides the field.
                        If IssueEventDateTime = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueEventDateTime_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueEventDateTime")
            If ToolTip = "" Then ToolTip = "Enter IssueEventDateTime"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter event code into display text unless user code supplies its own. Nothing
    ''' and any unlisted code both give an empty string. For example, "N" becomes "Help Desk
    ''' Internal Note" and "X" becomes "".
    ''' </summary>
    Public ReadOnly Property EventType_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("EventType", Formatted) Then
                If EventType Is Nothing Then
                    Formatted = ""
                Else
                    ' Select Case compares the whole string, so a lowercase "p" or a two-character
                    ' value falls through to Case Else and yields an empty string.
                    Select Case EventType
                        Case "A"
                            Formatted = "Progress Acknowledged"
                        Case "H"
                            Formatted = "Help Desk Post"
                        Case "N"
                            Formatted = "Help Desk Internal Note"
                        Case "P"
                            Formatted = "Help Desk Progress"
                        Case "T"
                            Formatted = "Help Desk Transfer"
                        Case "U"
                            Formatted = "UserPost"
                        Case Else
                            Formatted = ""
                    End Select
                End If
            End If
            Return Formatted
        End Get
    End Property

    ''' <summary>
    ''' The one-character limit matches the single-letter codes decoded by EventType_Formatted and
    ''' EventTypeIconName.
    ''' </summary>
    <VSEditor("tblIssueEvent", "EventType", MaxLength:=1)>
    Public Property EventType As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "A"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventType
            ElseIf LKIssueEventViewModel IsNot Nothing Then
                Return LKIssueEventViewModel.GetValue(Of String)("EventType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so an unset code can be written only as an empty string.
            ' EventType_Formatted maps that empty string to an empty label.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.EventType
                If ChangePropertyValue(Of String)(ItemModel.EventType, value, "EventType") Then
                    ' Both the raw code and its formatted text are notified, so a label bound to
                    ' EventType_Formatted updates together with the code.
                    RaisePropertyChanged("EventType")
                    RaisePropertyChanged("EventType_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("EventType", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EventType_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("EventType", Label) Then Label = EnsembleViewModel.GetTextString("EventType", "Event Type")
            Return Label
        End Get
    End Property

    Public ReadOnly Property EventType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty or Nothing code hides the field.
                        If EventType = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventType_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("EventType")
            ' The fallback tooltip here is a descriptive phrase rather than the "Enter ..." prompt
            ' the other fields use.
            If ToolTip = "" Then ToolTip = "Issue Event Type"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' A positive width from user code wins. Zero or a negative value falls back to the built-in
    ''' 800. For example, an override of 0 gives 800, while 1024 gives 1024. UserGetFormWidth is
    ''' called a second time to fetch the value, so it should return the same result on both calls.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FormWidth, with 410 as the fallback when user code returns zero or less.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 410
            End If
        End Get
    End Property
#End Region
#Region "Lookup Tables"
    ''' <summary>
    ''' Fetches the issue lookup for the current IssueID and caches it in m_IssueID_IssueLK. It can
    ''' be awaited directly, and the IssueID_IssueLK getter also starts it in the background.
    ''' </summary>
    Public Async Function EnsureIssueID_IssueLKLoaded() As Task
        ' The server is called only when nothing is cached or the cached lookup belongs to a
        ' different issue. A matching cache makes the call a no-op.
        If m_IssueID_IssueLK Is Nothing OrElse m_IssueID_IssueLK.ID <> Me.IssueID Then
            Dim Proxy As New IssueProxy()
            Dim LKReplyContext As ServerLKModelReplyContext(Of LKIssueModel) = Await Proxy.IssueLookupItemAsync(Me.IssueID, False)
            ' On failure the error is shown to the user and the previous cached lookup, possibly
            ' Nothing or for another issue, is left in place.
            If Not LKReplyContext.Success Then
                DisplayErrorMessage("Lookup Issue", LKReplyContext.ErrorContext)
            Else
                ' The reply model is wrapped in a new lookup view model. Notifications go out for
                ' the lookup object and its display name, and LookupPopulated tells the base class
                ' which lookup filled.
                m_IssueID_IssueLK = New LKIssueViewModel With {.LKIssueModel = LKReplyContext.Model}
                RaisePropertyChanged("IssueID_IssueLK")
                RaisePropertyChanged("IssueID_DisplayName")
                LookupPopulated("IssueID_IssueLK")
            End If
        End If
    End Function
#End Region
	Private Property vmLK As ObservableCollection(Of ILKIssueEventViewModel)

    ''' <summary>
    ''' Typed access to the base LKViewModel created in InitLookupViewModel. The field getters use
    ''' it as their fallback source when no ItemModel is loaded.
    ''' </summary>
    Public ReadOnly Property LKIssueEventViewModel As LKIssueEventViewModel
        Get
            Return CType(LKViewModel, LKIssueEventViewModel)
        End Get
    End Property 

    ''' <summary>
    ''' Reaches the record card through the owning collection. A standalone item with no collection
    ''' returns Nothing.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same delegation as ParentRecordCardViewModel, returning Nothing when the item has no
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Cached issue lookup for the current IssueID. It is filled by EnsureIssueID_IssueLKLoaded or
    ''' the IssueID_IssueLK setter and read by every IssueID_* derived property.
    ''' </summary>
    Private m_IssueID_IssueLK As LKIssueViewModel
    Public Property IssueID_IssueLK() As LKIssueViewModel
        Get
            ' The lookup is requested only when IssueID is not Nothing, that is, not the Guid
            ' default. Otherwise the getter just returns whatever is cached.
            If Me.IssueID <> Nothing Then
                If m_IssueID_IssueLK Is Nothing OrElse m_IssueID_IssueLK.ID <> Me.IssueID Then
                    ' Task.Run starts the load without awaiting it, so the getter returns at once
                    ' with the current cache, which may be Nothing or stale. When the load
                    ' finishes, EnsureIssueID_IssueLKLoaded raises IssueID_IssueLK so bindings
                    ' read the property again and find a matching cache.
                    Task.Run(Async Function()
                                 Await Me.EnsureIssueID_IssueLKLoaded()
                             End Function)
                End If
            End If
            Return m_IssueID_IssueLK
        End Get
        Set(value As LKIssueViewModel)
            ' The cache is replaced first. If the new lookup names a different issue, IssueID is
            ' updated through its own setter, which runs the usual modified bookkeeping. Assigning
            ' Nothing only clears the cache and leaves IssueID unchanged.
            m_IssueID_IssueLK = value
            If Not (m_IssueID_IssueLK Is Nothing) AndAlso Me.IssueID <> m_IssueID_IssueLK.ID Then
                Me.IssueID = m_IssueID_IssueLK.ID
                ' After copying the ID, an attached item dirties its collection and a detached
                ' item dirties itself. The IssueID setter has already set both flags where
                ' applicable.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads through IssueID_IssueLK, so a first read can start the background load. It returns
    ''' Nothing until the lookup arrives, and the load raises this property when done.
    ''' </summary>
    Public ReadOnly Property IssueID_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.DisplayName
                End If
            End If
        End Get
    End Property
  
    ''' <summary>
    ''' brief description
    ''' </summary>
    <VSEditor("tblIssue", "IssueSummary", MaxLength:=100)> _
    Public ReadOnly Property IssueID_IssueSummary() As String
        Get
            ' Like every IssueID_* derived property, this returns a fixed design-mode value,
            ' otherwise reads the cached lookup through IssueID_IssueLK. Reading it can trigger
            ' the background load, and it returns Nothing until the lookup is cached. No change
            ' notification for this property is raised when the load completes.
            If Bootstrapper.isDesignMode Then
                Return "(IssueSummary Value)"
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.IssueSummary
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSummary_Label As String
        Get
            Dim Label As String = ""
            ' The label key is the plain column name, while the user-code hook receives the
            ' prefixed property name. User overrides therefore target "IssueID_IssueSummary" and
            ' shared texts target "IssueSummary".
            If Not UserGetLabelDsc("IssueID_IssueSummary", Label) Then Label = EnsembleViewModel.GetTextString("IssueSummary", "Issue Summary")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSummary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueSummary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a blank or not-yet-loaded summary hides the field.
                        If IssueID_IssueSummary = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 until the lookup is cached, so 0 doubles as "not loaded".
    ''' </summary>
    <VSEditor("tblIssue", "IssueNo")>
    Public ReadOnly Property IssueID_IssueNo() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return 0
                Else
                    Return lkVM.IssueNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueNo_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_IssueNo", Label) Then Label = EnsembleViewModel.GetTextString("IssueNo", "Issue No")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an issue number of 0, which includes the not-yet-loaded
                        ' case, hides the field.
                        If IssueID_IssueNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable because the issue may have no customer. Without a cached lookup the result is
    ''' Nothing rather than a default Guid.
    ''' </summary>
    <VSEditor("tblIssue", "CustomerID")>
    Public ReadOnly Property IssueID_CustomerID() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.CustomerID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_CustomerID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_CustomerID", Label) Then Label = EnsembleViewModel.GetTextString("CustomerID", "Customer ID")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_CustomerID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_CustomerID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden when the customer ID has no value,
                        ' whether because the issue has no customer or because the lookup has not
                        ' loaded.
                        If Not IssueID_CustomerID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date.MinValue is returned until the lookup is cached, matching the MinValue test in
    ''' IssueID_IssueDateTime_Visible.
    ''' </summary>
    <VSEditor("tblIssue", "IssueDateTime")>
    Public ReadOnly Property IssueID_IssueDateTime() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Date.MinValue
                Else
                    Return lkVM.IssueDateTime
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueDateTime_Formatted As String
        Get
            Dim Formatted As String = ""
            ' Uses the same day-month-year pattern and UI culture as IssueEventDateTime_Formatted,
            ' unless user code supplies the text.
            If Not UserGetFormattedValue("IssueID_IssueDateTime", Formatted) Then Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueID_IssueDateTime)
            Return Formatted
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueDateTime_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_IssueDateTime", Label) Then Label = EnsembleViewModel.GetTextString("IssueDateTime", "Issue Date Time")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If IssueID_IssueDateTime = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same MinValue convention as IssueID_IssueDateTime when no lookup is cached.
    ''' </summary>
    <VSEditor("tblIssue", "LastUpdateDateTime")>
    Public ReadOnly Property IssueID_LastUpdateDateTime() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Date.MinValue
                Else
                    Return lkVM.LastUpdateDateTime
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_LastUpdateDateTime_Formatted As String
        Get
            Dim Formatted As String = ""
            ' Formatted like the other dates, with the time of day dropped.
            If Not UserGetFormattedValue("IssueID_LastUpdateDateTime", Formatted) Then Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueID_LastUpdateDateTime)
            Return Formatted
        End Get
    End Property

    Public ReadOnly Property IssueID_LastUpdateDateTime_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_LastUpdateDateTime", Label) Then Label = EnsembleViewModel.GetTextString("LastUpdateDateTime", "Last Update Date Time")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_LastUpdateDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_LastUpdateDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If IssueID_LastUpdateDateTime = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A single-letter status code decoded by IssueID_IssueStatus_Formatted. It is Nothing until
    ''' the lookup is cached.
    ''' </summary>
    <VSEditor("tblIssue", "IssueStatus", MaxLength:=1)>
    Public ReadOnly Property IssueID_IssueStatus() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "A"
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.IssueStatus
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the status letter to display text unless user code overrides it. For example, "R" gives
    ''' "Resolved" and "T" gives "With Technical Team". Nothing or any unlisted letter gives an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property IssueID_IssueStatus_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("IssueID_IssueStatus", Formatted) Then
                If IssueID_IssueStatus Is Nothing Then
                    Formatted = ""
                Else
                    Select Case IssueID_IssueStatus
                        Case "A"
                            Formatted = "Awaiting Software Release"
                        Case "C"
                            Formatted = "Closed"
                        Case "H"
                            Formatted = "With Help Desk"
                        Case "R"
                            Formatted = "Resolved"
                        Case "T"
                            Formatted = "With Technical Team"
                        Case "U"
                            Formatted = "With User"
                        Case Else
                            Formatted = ""
                    End Select
                End If
            End If
            Return Formatted
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_IssueStatus", Label) Then Label = EnsembleViewModel.GetTextString("IssueStatus", "Issue Status")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty or Nothing status hides the field.
                        If IssueID_IssueStatus = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, so an uncached lookup yields the Guid default rather than Nothing.
    ''' </summary>
    <VSEditor("tblIssue", "IssueSeverity")>
    Public ReadOnly Property IssueID_IssueSeverity() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.IssueSeverity
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSeverity_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_IssueSeverity", Label) Then Label = EnsembleViewModel.GetTextString("IssueSeverity", "Issue Severity")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSeverity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueSeverity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Automatic visibility shows severity in every view mode, because both
                    ' branches return True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so an issue without a classification and an uncached lookup both give Nothing.
    ''' </summary>
    <VSEditor("tblIssue", "IssueClassification")>
    Public ReadOnly Property IssueID_IssueClassification() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.IssueClassification
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueClassification_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_IssueClassification", Label) Then Label = EnsembleViewModel.GetTextString("IssueClassification", "Issue Classification")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueClassification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueClassification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden whenever the classification has no
                        ' value.
                        If Not IssueID_IssueClassification.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable team reference, Nothing when there is no team or no cached lookup.
    ''' </summary>
    <VSEditor("tblIssue", "IssueTeam")>
    Public ReadOnly Property IssueID_IssueTeam() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.IssueTeam
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueTeam_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_IssueTeam", Label) Then Label = EnsembleViewModel.GetTextString("IssueTeam", "Issue Team")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueTeam_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueTeam")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an issue with no team, or no loaded lookup, hides the
                        ' field.
                        If Not IssueID_IssueTeam.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable reference to the raiser, Nothing when absent or not yet loaded.
    ''' </summary>
    <VSEditor("tblIssue", "RaisedByZendevioID")>
    Public ReadOnly Property IssueID_RaisedByZendevioID() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.RaisedByZendevioID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_RaisedByZendevioID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_RaisedByZendevioID", Label) Then Label = EnsembleViewModel.GetTextString("RaisedByZendevioID", "Raised By Zendevio ID")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_RaisedByZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_RaisedByZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden whenever the raiser reference has no
                        ' value.
                        If Not IssueID_RaisedByZendevioID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The raiser's name string from the cached lookup, or Nothing before it arrives.
    ''' </summary>
    <VSEditor("tblIssue", "RaisedByName", MaxLength:=50)>
    Public ReadOnly Property IssueID_RaisedByName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(RaisedByName Value)"
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.RaisedByName
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_RaisedByName_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_RaisedByName", Label) Then Label = EnsembleViewModel.GetTextString("RaisedByName", "Raised By Name")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_RaisedByName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_RaisedByName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a blank or Nothing name hides the field.
                        If IssueID_RaisedByName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, so without a cached lookup the getter returns the Guid default.
    ''' </summary>
    <VSEditor("tblIssue", "IssueArea")>
    Public ReadOnly Property IssueID_IssueArea() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.IssueArea
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueArea_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_IssueArea", Label) Then Label = EnsembleViewModel.GetTextString("IssueArea", "Issue Area")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Automatic visibility shows the area in every view mode, because both
                    ' branches return True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable because an issue may be unresolved. The design-mode value is a parsed date literal
    ''' widened to Date?.
    ''' </summary>
    <VSEditor("tblIssue", "ResolvedDate")>
    Public ReadOnly Property IssueID_ResolvedDate() As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.ResolvedDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_ResolvedDate_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("IssueID_ResolvedDate", Formatted) Then
                ' Text is produced only when the date has a value. An unresolved issue or an
                ' uncached lookup leaves the empty string.
                If IssueID_ResolvedDate.HasValue Then Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueID_ResolvedDate)
            End If
            Return Formatted
        End Get
    End Property

    Public ReadOnly Property IssueID_ResolvedDate_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_ResolvedDate", Label) Then Label = EnsembleViewModel.GetTextString("ResolvedDate", "Resolved Date")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_ResolvedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_ResolvedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden until the issue has a resolved date.
                        If Not IssueID_ResolvedDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable allocation reference, Nothing for unallocated issues or before the lookup loads.
    ''' </summary>
    <VSEditor("tblIssue", "AllocatedToZendevioID")>
    Public ReadOnly Property IssueID_AllocatedToZendevioID() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.AllocatedToZendevioID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_AllocatedToZendevioID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_AllocatedToZendevioID", Label) Then Label = EnsembleViewModel.GetTextString("AllocatedToZendevioID", "Allocated To Zendevio ID")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_AllocatedToZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_AllocatedToZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unallocated issue, or one whose lookup is not cached,
                        ' hides the field.
                        If Not IssueID_AllocatedToZendevioID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte value, 0 until the lookup is cached. Rating_Visible does not test it, so 0 is still
    ''' shown.
    ''' </summary>
    <VSEditor("tblIssue", "Rating")>
    Public ReadOnly Property IssueID_Rating() As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return 0
                Else
                    Return lkVM.Rating
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_Rating_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_Rating", Label) Then Label = EnsembleViewModel.GetTextString("Rating", "Rating")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_Rating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_Rating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Automatic visibility shows the rating in every view mode, because both
                        ' branches return True.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns False both for a non-archived issue and before the lookup loads. Callers cannot tell
    ''' those two cases apart from this property.
    ''' </summary>
    <VSEditor("tblIssue", "Archive")>
    Public ReadOnly Property IssueID_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return False
                Else
                    Return lkVM.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_Archive_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_Archive", Label) Then Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Automatic visibility shows the archive flag in every view mode, because
                        ' both branches return True.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A description joined in from the severity table through the issue lookup, Nothing until it
    ''' loads.
    ''' </summary>
    <VSEditor("tblIssueSeverity", "IssueSeverityDsc", MaxLength:=50)>
    Public ReadOnly Property IssueID_IssueSeverityDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(IssueSeverityDsc Value)"
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.IssueSeverityDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSeverityDsc_Label As String
        Get
            Dim Label As String = ""
            ' The default label matches the severity Guid's label, so on screen the description
            ' reads as the severity itself.
            If Not UserGetLabelDsc("IssueID_IssueSeverityDsc", Label) Then Label = EnsembleViewModel.GetTextString("IssueSeverityDsc", "Issue Severity")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSeverityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueSeverityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If IssueID_IssueSeverityDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte importance from the severity table, 0 until the lookup is cached. Its Visible property
    ''' does not hide 0.
    ''' </summary>
    <VSEditor("tblIssueSeverity", "IssueSeverityImportance")>
    Public ReadOnly Property IssueID_IssueSeverityImportance() As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return 0
                Else
                    Return lkVM.IssueSeverityImportance
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSeverityImportance_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_IssueSeverityImportance", Label) Then Label = EnsembleViewModel.GetTextString("IssueSeverityImportance", "Issue Severity Importance")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSeverityImportance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueSeverityImportance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Automatic visibility shows importance in every view mode, because both
                        ' branches return True.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Area description from the joined area table, Nothing until the lookup is cached.
    ''' </summary>
    <VSEditor("tblIssueArea", "IssueAreaDsc", MaxLength:=30)>
    Public ReadOnly Property IssueID_IssueAreaDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(IssueAreaDsc Value)"
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.IssueAreaDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueAreaDsc_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_IssueAreaDsc", Label) Then Label = EnsembleViewModel.GetTextString("IssueAreaDsc", "Issue Area")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueAreaDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueAreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a blank or missing area description hides the field.
                        If IssueID_IssueAreaDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Classification description, Nothing until the lookup loads or when the issue has no
    ''' classification.
    ''' </summary>
    <VSEditor("tblIssueClassification", "IssueClassificationDsc", MaxLength:=30)>
    Public ReadOnly Property IssueID_IssueClassificationDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(IssueClassificationDsc Value)"
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.IssueClassificationDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueClassificationDsc_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_IssueClassificationDsc", Label) Then Label = EnsembleViewModel.GetTextString("IssueClassificationDsc", "Issue Classification")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueClassificationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueClassificationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a blank or missing classification description hides the
                        ' field.
                        If IssueID_IssueClassificationDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Team description from the joined team table, Nothing before the lookup is cached.
    ''' </summary>
    <VSEditor("tblIssueTeam", "IssueTeamDsc", MaxLength:=30)>
    Public ReadOnly Property IssueID_IssueTeamDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(IssueTeamDsc Value)"
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.IssueTeamDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueTeamDsc_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_IssueTeamDsc", Label) Then Label = EnsembleViewModel.GetTextString("IssueTeamDsc", "Issue Team")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_IssueTeamDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_IssueTeamDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a blank or missing team description hides the field.
                        If IssueID_IssueTeamDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The customer name read from the cached lookup, with the editor limited to 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "CustomerName", MaxLength:=100)>
    Public ReadOnly Property IssueID_CustomerName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.CustomerName
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_CustomerName_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_CustomerName", Label) Then Label = EnsembleViewModel.GetTextString("CustomerName", "Customer Name")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_CustomerName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_CustomerName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an issue with no customer name, or none loaded yet, hides
                        ' the field.
                        If IssueID_CustomerName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names no table for this column. The value comes only from the cached lookup's
    ''' AllocatedToName.
    ''' </summary>
    <VSEditor("", "AllocatedToName", MaxLength:=61)>
    Public ReadOnly Property IssueID_AllocatedToName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AllocatedToName Value)"
            Else
                Dim lkVM As LKIssueViewModel = IssueID_IssueLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.AllocatedToName
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property IssueID_AllocatedToName_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("IssueID_AllocatedToName", Label) Then Label = EnsembleViewModel.GetTextString("AllocatedToName", "Allocated To Name")
            Return Label
        End Get
    End Property

    Public ReadOnly Property IssueID_AllocatedToName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID_AllocatedToName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a blank or Nothing allocated name hides the field.
                        If IssueID_AllocatedToName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh instance on every read for designer binding, backed by an empty model.
    ''' </summary>
    Public Shared ReadOnly Property IssueEventViewModel_DesignMode() As IssueEventViewModel
        Get
            ' Attach is True, so the constructor adds the instance to the new collection's vmList.
            ' The empty IssueEventModel is then assigned directly to ItemModelBase.
            Dim ViewModel = New IssueEventViewModel(New IssueEventViewModelCollection, True)
            Dim Model = New IssueEventModel()
            ViewModel.ItemModelBase = Model
            Return ViewModel
        End Get
    End Property

    ''' <summary>
    ''' Maps the event code to an icon resource name. Nothing and any unlisted code return an empty
    ''' string, which callers can treat as "no icon".
    ''' </summary>
    Public ReadOnly Property EventTypeIconName As String
        Get
            If EventType Is Nothing Then
                Return ""
            Else
                ' Codes are matched case-sensitively on the whole string, like
                ' EventType_Formatted.
                Select Case EventType
                    Case "T"
                        Return "IssueEventTransfer"  'Event Trans
                    Case "U"
                        Return "IssueEventAcknowledged" 'Event Acknowldged
                    Case "C"
                        Return "IssueEventPost"  'Event Post
                    Case "P"
                        Return "IssueEventProgress"  'Event Progress
                    Case "N"
                        Return "IssueEventNote"  'Event Note
                    Case "H"
                        Return "Assistance"  'Event Help Desk
                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property
    ''' <summary>
    ''' Backing store for the lazily created attachment collection. It stays Nothing until
    ''' LoadAttachments first runs.
    ''' </summary>
    Private m_IssueEventAttachmentViewModelCollection As IssueEventAttachmentViewModelCollection


    ''' <summary>
    ''' Creates and fills the attachment collection only on the first call. Any later call returns
    ''' at once, because the collection is assigned before the server load and stays assigned
    ''' whether or not that load succeeded.
    ''' </summary>
    Public Async Function LoadAttachments(OperationMode As TortenixEnums.OperationModeEnum) As Task
        If IssueEventAttachmentViewModelCollection Is Nothing Then
            ' The collection receives the operation mode and this view model as its owner.
            ' ParentViewModel is then set explicitly as well.
            IssueEventAttachmentViewModelCollection = New IssueEventAttachmentViewModelCollection(OperationMode, Me)
            IssueEventAttachmentViewModelCollection.ParentViewModel = Me
            ' Attachments are fetched by this event's IssueEventID, so the item should be loaded
            ' before this is called.
            Dim ServerReplyContext = Await IssueEventAttachmentViewModelCollection.LoadLookupEventAttachmentsAsync(IssueEventID)
            If Not ServerReplyContext.Success Then
                ' A failed load is shown to the user. The partly filled collection stays in place.
                DisplayErrorMessage("Get Attachments", ServerReplyContext)
            Else
                ' After a successful load the parent collection's previous/next attachment
                ' visibility is re-evaluated. ParentCollection must not be Nothing at this point.
                ParentCollection.RaisePropertyChanged("PreviousAttachmentVisible")
                ParentCollection.RaisePropertyChanged("NextAttachmentVisible")
            End If
        End If
    End Function

    Public Property IssueEventAttachmentViewModelCollection As IssueEventAttachmentViewModelCollection
        Get
            Return m_IssueEventAttachmentViewModelCollection
        End Get
        Set(value As IssueEventAttachmentViewModelCollection)
            ' Notification is raised only when a different collection is assigned. Reassigning the
            ' same instance is silent.
            If ChangePropertyValue(Of IssueEventAttachmentViewModelCollection)(m_IssueEventAttachmentViewModelCollection, value) Then
                RaisePropertyChanged("IssueEventAttachmentViewModelCollection")
            End If
        End Set
    End Property
End Class
