' Wraps one RoomMemberModel record so a bound form can read, edit, load and save it, with label,
' tooltip, visibility and formatted-text properties beside each value. Every editable value
' property reads from and writes to ItemModel. Each setter then flags the model, this item and,
' when attached, the parent RoomMemberViewModelCollection as modified, and reports the old value
' through PropertyModified. The companion properties first ask user hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) and fall back to built-in
' defaults. GetItemAsync fetches the record by ID through RoomMemberProxy and then runs the
' linked-table and after-load steps, while SaveDataAsync chains the before-update hook, the proxy
' update and the after-update hook.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy

Partial Public Class RoomMemberViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Builds the member type choices from the enum on every read and sorts them by display text
    ''' rather than by numeric value, so the list order follows the captions.
    ''' </summary>
    Public ReadOnly Property MemberTypeEnums As IEnumerable(Of KeyValuePair(Of RoomMemberModel.MemberTypeEnum, String))
        Get
            Dim l = Tortenix.Core.CoreFunctions.GetEnumList(Of RoomMemberModel.MemberTypeEnum)()

            Return l.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Picks the pair whose key equals the current MemberType. When MemberType is Nothing or
    ''' matches no key, the Where finds nothing and FirstOrDefault yields the default KeyValuePair.
    ''' </summary>
    Public ReadOnly Property SelectedMemberType As KeyValuePair(Of RoomMemberModel.MemberTypeEnum, String)
        Get
            Return MemberTypeEnums.Where(Function(x) x.Key = Me.MemberType).FirstOrDefault
        End Get
    End Property

    ''' <summary>
    ''' Narrows the base ParentListCollection to the room member collection type, so a base
    ''' collection of another type makes CType throw. With no parent the result is Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As RoomMemberViewModelCollection
        Get
            Return CType(Me.ParentListCollection, RoomMemberViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed view of the base ItemModelBase. Every value property below reads and writes through
    ''' it, so assigning a new model swaps the whole record under this view model.
    ''' </summary>
    Shadows Property ItemModel As RoomMemberModel
        Get
            Return CType(MyBase.ItemModelBase, RoomMemberModel)
        End Get
        Set(value As RoomMemberModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute ties the property to the ConnectionID column of tblRoomMember with a
    ''' 64-character limit; this setter itself does not check the length.
    ''' </summary>
    <VSEditor("tblRoomMember", "ConnectionID", MaxLength:=64)>
    Public Property ConnectionID As String
        Get
            ' Design mode returns fixed sample text so the designer has something to show.
            ' Otherwise the value comes from the model, and with no model the getter yields
            ' Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(ConnectionID Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ConnectionID
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so this property cannot set the connection ID to
            ' Nothing, while an empty string still goes through.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' can report what the field held before the edit.
                Dim OldValue As String = ItemModel.ConnectionID
                ' The change notification is raised only when ChangePropertyValue returns True.
                If ChangePropertyValue(Of String)(ItemModel.ConnectionID, value, "ConnectionID") Then
                    RaisePropertyChanged("ConnectionID")
                End If
                ' These flags are set whether or not the value differed, so any assignment through
                ' the setter marks the model, the item and, when attached, the parent collection
                ' as modified.
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("ConnectionID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConnectionID_Label As String
        Get
            Dim i As String = ""
            ' User code may supply the label through i. Only when it returns False is the language
            ' lookup used, keyed by the property name, with the English caption passed as the
            ' second argument.
            If Not Me.UserGetLabelDsc("ConnectionID", i) Then
                i = ZendevioLanguage.GetLanguageString("ConnectionID", "Connection ID")
            End If
            Return i
        End Get
    End Property

    Public ReadOnly Property ConnectionID_Visible As Boolean
        Get
            ' Hide and Show from user code force the result and UseDefault applies the built-in
            ' rule; any other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility("ConnectionID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty connection ID hides the field, and because VB
                        ' string equality treats Nothing as equal to "", a missing model hides it
                        ' too. In any other mode the field shows.
                        If ConnectionID = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ConnectionID_ToolTip As String
        Get
            ' A user-defined tooltip wins. When it comes back empty, and VB's = also matches
            ' Nothing here, the fixed prompt is used.
            Dim i As String = UserDefinedToolTip("ConnectionID")
            If i = "" Then
                i = "Enter ConnectionID"
            End If
            Return i
        End Get
    End Property

    <VSEditor("tblRoomMember", "InvitedByZendevioID")>
    Public Property InvitedByZendevioID As Guid
        Get
            ' Design mode parses a constant Guid. With no model, Nothing becomes the Guid type's
            ' default value.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InvitedByZendevioID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Unlike ConnectionID, this setter has no null check on the value because a Guid
            ' cannot be Nothing; only a missing model skips the update.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.InvitedByZendevioID
                If ChangePropertyValue(Of Guid)(ItemModel.InvitedByZendevioID, value, "InvitedByZendevioID") Then
                    RaisePropertyChanged("InvitedByZendevioID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid)("InvitedByZendevioID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvitedByZendevioID_Label As String
        Get
            Dim i As String = ""
            If Not Me.UserGetLabelDsc("InvitedByZendevioID", i) Then
                i = ZendevioLanguage.GetLanguageString("InvitedByZendevioID", "Invited By Zendevio ID")
            End If
            Return i
        End Get
    End Property

    Public ReadOnly Property InvitedByZendevioID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvitedByZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so under UseDefault this field shows in every
                    ' view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvitedByZendevioID_ToolTip As String
        Get
            Dim i As String = UserDefinedToolTip("InvitedByZendevioID")
            If i = "" Then
                i = "Enter InvitedByZendevioID"
            End If
            Return i
        End Get
    End Property

    <VSEditor("tblRoomMember", "InvitedDate")>
    Public Property InvitedDate As DateTimeOffset
        Get
            ' For DateTimeOffset, both design mode and the no-model case return Nothing, which VB
            ' turns into the type's default value.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InvitedDate
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTimeOffset)
            If ItemModel IsNot Nothing Then
                Dim OldValue As DateTimeOffset = ItemModel.InvitedDate
                If ChangePropertyValue(Of DateTimeOffset)(ItemModel.InvitedDate, value, "InvitedDate") Then
                    RaisePropertyChanged("InvitedDate")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old value goes out typed as DateTimeOffset, matching the property type, as
                ' each setter does for its own type.
                PropertyModified(Of DateTimeOffset)("InvitedDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvitedDate_Label As String
        Get
            Dim i As String = ""
            If Not Me.UserGetLabelDsc("InvitedDate", i) Then
                i = ZendevioLanguage.GetLanguageString("InvitedDate", "Invited Date")
            End If
            Return i
        End Get
    End Property

    Public ReadOnly Property InvitedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvitedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvitedDate_ToolTip As String
        Get
            Dim i As String = UserDefinedToolTip("InvitedDate")
            If i = "" Then
                i = "Enter InvitedDate"
            End If
            Return i
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the member type: user code may supply it first, otherwise the numeric
    ''' code maps to a caption. For example, MemberType 2 gives "Attendee", while Nothing or an
    ''' unlisted code such as 4 gives "".
    ''' </summary>
    Public ReadOnly Property MemberType_Formatted As String
        Get
            Dim i As String = ""
            If Not Me.UserGetFormattedValue("MemberType", i) Then
                ' With a Byte? operand, Nothing never equals 1, 2 or 3, so it falls through to
                ' Case Else.
                Select Case MemberType
                    Case 1
                        i = "Leader"
                    Case 2
                        i = "Attendee"
                    Case 3
                        i = "Observer"
                    Case Else
                        i = ""
                End Select
            End If
            Return i
        End Get
    End Property

    <VSEditor("tblRoomMember", "MemberType")>
    Public Property MemberType As Byte?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is code 1, which MemberType_Formatted renders as
                ' "Leader".
                Return CByte(1)
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MemberType
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte?)
            ' A value is required: assigning Nothing leaves the stored type unchanged. value.Value
            ' is passed to ChangePropertyValue as a plain Byte.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As Byte? = ItemModel.MemberType
                If ChangePropertyValue(Of Byte)(ItemModel.MemberType, value.Value, "MemberType") Then
                    RaisePropertyChanged("MemberType")
                    ' MemberType_Formatted is derived from MemberType, so its change is raised too
                    ' and bound captions refresh along with the code.
                    RaisePropertyChanged("MemberType_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old value is reported as Byte? so it can carry a model value of Nothing.
                PropertyModified(Of Byte?)("MemberType", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MemberType_Label As String
        Get
            Dim i As String = ""
            If Not Me.UserGetLabelDsc("MemberType", i) Then
                i = ZendevioLanguage.GetLanguageString("MemberType", "Member Type")
            End If
            Return i
        End Get
    End Property

    Public ReadOnly Property MemberType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MemberType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Leader option within the member type choices. Under UseDefault it shows
    ''' regardless of view mode, unlike the field-level rules that branch on ViewMode.
    ''' </summary>
    Public ReadOnly Property MemberType_Leader_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MemberType_Leader")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MemberType_Attendee_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MemberType_Attendee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MemberType_Observers_Visible As Boolean
        Get
            ' The key passed here is "MemberType_Observers", so user visibility code must use that
            ' exact name to control this option.
            Select Case Me.UserCodeCheckVisibility("MemberType_Observers")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MemberType_ToolTip As String
        Get
            Dim i As String = UserDefinedToolTip("MemberType")
            ' Same fallback as the other tooltips. The prompt text uses the raw property name, not
            ' the localized label.
            If i = "" Then
                i = "Enter MemberType"
            End If
            Return i
        End Get
    End Property

    ''' <summary>
    ''' Room holds a Guid from the Room column of tblRoomMember, and it is edited the same way as
    ''' the other Guid fields.
    ''' </summary>
    <VSEditor("tblRoomMember", "Room")>
    Public Property Room As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Room
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.Room
                ' The notification fires only on an actual change, but lines below still mark the
                ' item modified for an equal value.
                If ChangePropertyValue(Of Guid)(ItemModel.Room, value, "Room") Then
                    RaisePropertyChanged("Room")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid)("Room", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Room_Label As String
        Get
            Dim i As String = ""
            If Not Me.UserGetLabelDsc("Room", i) Then
                i = ZendevioLanguage.GetLanguageString("Room", "Room")
            End If
            Return i
        End Get
    End Property

    Public ReadOnly Property Room_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Room")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Room_ToolTip As String
        Get
            Dim i As String = UserDefinedToolTip("Room")
            If i = "" Then
                i = "Enter Room"
            End If
            Return i
        End Get
    End Property

    ''' <summary>
    ''' RoomMember holds this record's own ID. GetItemAsync without an ID argument fetches using
    ''' this value, so changing it redirects the next reload.
    ''' </summary>
    <VSEditor("tblRoomMember", "RoomMember")>
    Public Property RoomMember As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RoomMember
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.RoomMember
                If ChangePropertyValue(Of Guid)(ItemModel.RoomMember, value, "RoomMember") Then
                    RaisePropertyChanged("RoomMember")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reporting the old ID lets PropertyModified handlers see which record the item
                ' referred to before the change.
                PropertyModified(Of Guid)("RoomMember", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RoomMember_Label As String
        Get
            Dim i As String = ""
            If Not Me.UserGetLabelDsc("RoomMember", i) Then
                i = ZendevioLanguage.GetLanguageString("RoomMember", "Room Member")
            End If
            Return i
        End Get
    End Property

    Public ReadOnly Property RoomMember_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RoomMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RoomMember_ToolTip As String
        Get
            Dim i As String = UserDefinedToolTip("RoomMember")
            If i = "" Then
                i = "Enter RoomMember"
            End If
            Return i
        End Get
    End Property

    ''' <summary>
    ''' ZendevioID follows the same Guid pattern as Room and InvitedByZendevioID: design-mode
    ''' constant, model value, or the Guid default when there is no model.
    ''' </summary>
    <VSEditor("tblRoomMember", "ZendevioID")>
    Public Property ZendevioID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ZendevioID
                If ChangePropertyValue(Of Guid)(ItemModel.ZendevioID, value, "ZendevioID") Then
                    RaisePropertyChanged("ZendevioID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid)("ZendevioID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim i As String = ""
            If Not Me.UserGetLabelDsc("ZendevioID", i) Then
                i = ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            End If
            Return i
        End Get
    End Property

    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim i As String = UserDefinedToolTip("ZendevioID")
            If i = "" Then
                i = "Enter ZendevioID"
            End If
            Return i
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the parent collection's updateable view model. A standalone item with no
    ''' collection gets Nothing instead of an exception.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same forwarding as ParentUpdateableViewModel, for the container view model.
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

    Public Sub New(ParentCollection As RoomMemberViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        ' The base parent is set first because Me.ParentCollection, used a few lines down to reach
        ' VmList, reads it.
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached items add themselves to the collection's VmList. A detached item stays out
        ' of the list, and its setters leave the collection's Modified flag alone.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar run, so both
        ' see it.
        Me.ItemTypeDsc = "RoomMembers"
        InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Design-time instance: attached to a fresh empty collection, then given a blank model so the
    ''' ItemModel checks find a model.
    ''' </summary>
    Public Shared ReadOnly Property RoomMemberViewModel_DesignMode As RoomMemberViewModel
        Get
            Dim vm As New RoomMemberViewModel(New RoomMemberViewModelCollection(), True, Nothing, Nothing, True)
            Dim model As New RoomMemberModel()
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property

    ''' <summary>
    ''' Fetches only when no model is present, using dependents mask 0. An item that already holds a
    ''' model gets a new reply and makes no server call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        Else
            Return New ServerReplyContext()
        End If
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses the current RoomMember value as the ID, so this reloads the record the item already
        ' points at.
        Return Await GetItemAsync(Me.RoomMember, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the UpdateRequiredAsync check, so that hook and the later load
        ' steps can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync returns False, the fetch is skipped and a new reply returned,
        ' leaving the current model in place.
        If Not Await Me.UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If
        ' Lookups load here only for a standalone item with no parent collection. The result is
        ' stored in LookupsLoaded.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' BeforeGetItem runs after the update and lookup checks and before the proxy call.
        BeforeGetItem()
        ' UseMaster is handed to the proxy constructor, and a new proxy is created for each fetch.
        Dim Reply As ServerModelReplyContext(Of RoomMemberModel) = Await New RoomMemberProxy(Me.UseMaster).GetRoomMemberAsync(ID)
        If Reply.Success Then
            ' A successful reply with no model becomes a failure with a not-found message naming
            ' the ID, so callers see Success False rather than a null model.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("RoomMember with ID {0} not found", ID), "", "")
                Return Reply.ToServerReplyContext()
            End If
            ' The model is replaced only on success. Then come linked tables, the after-load hook
            ' and the notification, in that order. On failure the previous model and the Modified
            ' flag stay as they were.
            Me.ItemModel = Reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' An empty property name is the INotifyPropertyChanged convention for all properties,
            ' so bindings re-read every value after the model swap.
            RaisePropertyChanged("")
            ' Cleared last so the load itself does not leave the item marked as edited.
            Me.Modified = False
        End If
        Return Reply.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' There are no linked tables for a room member, so this returns a new reply at once.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Also a no-op, so the load step in GetItemAsync adds no server calls.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each of the three steps runs only if the one before it succeeded. The reply returned
        ' comes from the first failing step or from the after-update hook.
        Dim Reply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If Reply.Success Then
            ' The whole ItemModel is sent, not only the fields changed since the load.
            Reply = Await New RoomMemberProxy(Me.UseMaster).UpdateRoomMemberAsync(Me.ItemModel)
            If Reply.Success Then
                Reply = Await AfterUpdateUserCodeAsync()
                ' Modified is cleared only when all three steps succeed, so a failed save keeps
                ' the item flagged as edited.
                If Reply.Success Then
                    Me.Modified = False
                End If
            End If
        End If
        Return Reply
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookup lists, so this marks lookups loaded and returns True at once. The
        ' standalone branch of GetItemAsync therefore always sets LookupsLoaded to True.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
