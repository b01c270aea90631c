' Wraps one group member record for data binding and editing, and supplies the label, formatted
' text, visibility and tooltip for each editable field. Labels, visibility and tooltips go to user
' hooks first, then fall back to fixed defaults. Each editable setter changes the wrapped model
' through ChangePropertyValue, raises change events for itself and any dependent properties, then
' flags the model, this item and an attached parent collection as modified. GetItemAsync loads the
' record through ZendevioGroupMemberProxy and clears Modified. SaveDataAsync runs the
' before-update hook, then the proxy update, then the after-update hook, and stops at the first
' failure.
Option Strict On


Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models
''' <summary>
''' View model for one group member row, wrapping a ZendevioGroupMemberModel held in ItemModelBase.
''' Each data property writes straight into that model and flags the model, this item and, when
''' attached, the parent collection as modified.
''' </summary>
Public Class ZendevioGroupMemberViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel
#Region "Properties"
    ''' <summary>
    ''' Each read rebuilds the role list from the enum with CoreFunctions.GetEnumList and sorts it
    ''' by display text rather than by numeric value. SelectedMemberRole calls this on every get.
    ''' </summary>
    Public ReadOnly Property MemberRoleEnums As IEnumerable(Of KeyValuePair(Of ZendevioGroupMemberModel.MemberRoleEnum, String))
        Get
            Dim e As List(Of KeyValuePair(Of ZendevioGroupMemberModel.MemberRoleEnum, String)) = CoreFunctions.GetEnumList(Of ZendevioGroupMemberModel.MemberRoleEnum)()
            Return e.OrderBy(Function(x) x.Value)
        End Get
    End Property
    Public Property SelectedMemberRole As KeyValuePair(Of ZendevioGroupMemberModel.MemberRoleEnum, String)
        Get
            ' Finds the pair whose enum key, as an integer, equals MemberRole. When MemberRole is
            ' Nothing or matches no key, FirstOrDefault gives the default KeyValuePair, whose
            ' Value is Nothing.
            Return MemberRoleEnums.Where(Function(x) Me.MemberRole.HasValue AndAlso CInt(x.Key) = Me.MemberRole.Value).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of ZendevioGroupMemberModel.MemberRoleEnum, String))
            ' A KeyValuePair key can never be Nothing, so choosing an entry always goes through
            ' the full MemberRole setter, including the modified flags.
            MemberRole = CInt(value.Key)
        End Set
    End Property
    Public Overloads ReadOnly Property ParentCollection As ZendevioGroupMemberViewModelCollection
        Get
            ' DirectCast gives Nothing when no parent list was set. It throws if the base holds a
            ' collection of another type.
            Return DirectCast(MyBase.ParentListCollection, ZendevioGroupMemberViewModelCollection)
        End Get
    End Property

    Public Overloads Property ItemModel() As ZendevioGroupMemberModel
        Get
            ' The constructor accepts any IBaseModel, but this cast throws unless the stored model
            ' is a ZendevioGroupMemberModel or Nothing.
            Return DirectCast(MyBase.ItemModelBase, ZendevioGroupMemberModel)
        End Get
        Set(ByVal value As ZendevioGroupMemberModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property MemberRole_Formatted As String
        Get
            Dim s As String = ""
            ' A user hook can supply the text first. Otherwise the text is fixed English and not
            ' taken from ZendevioLanguage, and any value other than Owner or Member gives an empty
            ' string.
            If Not UserGetFormattedValue("MemberRole", s) Then
                If Me.MemberRole = ZendevioGroupMemberModel.MemberRoleEnum.Owner Then
                    s = "Owner"
                ElseIf Me.MemberRole = ZendevioGroupMemberModel.MemberRoleEnum.Member Then
                    s = "Member"
                Else
                    s = ""
                End If
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' The getter returns 1 in design mode. Outside design mode it returns Nothing when no model is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblZendevioGroupMember", "MemberRole")>
    Public Property MemberRole As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.MemberRole
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' A Nothing value is ignored, so the role cannot be cleared through this setter.
            ' MembershipStarted, by contrast, accepts Nothing.
            If value Is Nothing = False Then
                If Me.ItemModel Is Nothing = False Then
                    Dim oldValue As Integer? = Nothing
                    oldValue = Me.ItemModel.MemberRole
                    ' ChangePropertyValue writes into the model's MemberRole. Change events for
                    ' the value and for MemberRole_Formatted are raised only when it returns True.
                    If ChangePropertyValue(Me.ItemModel.MemberRole, value.Value, "MemberRole") Then
                        MyBase.RaisePropertyChanged("MemberRole")
                        MyBase.RaisePropertyChanged("MemberRole_Formatted")
                    End If
                    ' These flags are set even when ChangePropertyValue reports no change, so
                    ' assigning the current value still marks the model, the item and an attached
                    ' collection as modified.
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    ' Passes the value captured before the write, so PropertyModified receives
                    ' both the old value and the new state.
                    PropertyModified("MemberRole", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property MemberRole_Label As String
        Get
            Dim s As String = ""
            ' A user hook can supply the label. Otherwise the text comes from ZendevioLanguage,
            ' with "Member Role" as the fallback text for the key.
            If Not UserGetLabelDsc("MemberRole", s) Then
                s = ZendevioLanguage.GetLanguageString("MemberRole", "Member Role")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property MemberRole_Visible As Boolean
        Get
            ' Hidden and Visible are final. VisibleInModes depends on ViewMode, and any other
            ' result falls through to the False at the end.
            Select Case UserCodeCheckVisibility("MemberRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInModes
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a role of 0 hides the field. When the role is Nothing
                            ' the comparison also gives Nothing, which If treats as False, so it
                            ' picks the True branch and the field stays visible.
                            Return If(Me.MemberRole = 0, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property MemberRole_Owner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MemberRole_Owner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInModes
                    ' The Owner option has no mode rule, so VisibleInModes shows it just as
                    ' Visible does. MemberRole_Member_Visible below follows the same pattern.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property MemberRole_Member_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MemberRole_Member")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInModes
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property MemberRole_ToolTip() As String
        Get
            ' An empty result from UserDefinedToolTip, or Nothing, since VB compares Nothing equal
            ' to "", falls back to a fixed English prompt. Every tooltip property below uses the
            ' same fallback.
            Dim s As String = UserDefinedToolTip("MemberRole")
            If s = "" Then
                s = "Enter MemberRole"
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property MembershipStarted_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("MembershipStarted", s) Then
                ' Uses a two-digit day, an abbreviated month name from the current UI culture, and
                ' a two-digit year, so the month text changes with the UI language. A Nothing date
                ' gives "".
                If Me.MembershipStarted Is Nothing = False Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.MembershipStarted)
            End If
            Return s
        End Get
    End Property
    <VSEditor("tblZendevioGroupMember", "MembershipStarted")>
    Public Property MembershipStarted As Date?
        Get
            ' Design mode returns a fixed sample date without reading ItemModel.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.MembershipStarted Is Nothing Then Return Nothing
                Return Me.ItemModel.MembershipStarted
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If Me.ItemModel Is Nothing = False Then
                Dim oldValue As Date? = Nothing
                oldValue = Me.ItemModel.MembershipStarted
                ' Unlike MemberRole, this setter passes Nothing through, which clears the date.
                ' MembershipStarted_Visible is raised too because View-mode visibility depends on
                ' whether a date is set.
                If ChangePropertyValue(Me.ItemModel.MembershipStarted, value, "MembershipStarted") Then
                    MyBase.RaisePropertyChanged("MembershipStarted")
                    MyBase.RaisePropertyChanged("MembershipStarted_Formatted")
                    MyBase.RaisePropertyChanged("MembershipStarted_Visible")

                End If
                ' As with MemberRole, the modified flags are set even when the value did not
                ' change.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("MembershipStarted", oldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property MembershipStarted_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("MembershipStarted", s) Then
                s = ZendevioLanguage.GetLanguageString("MembershipStarted", "Membership Started")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Lets a check box stand for whether a start date exists. It is True exactly when
    ''' MembershipStarted is not Nothing.
    ''' </summary>
    Public Property MembershipStarted_IsChecked As Boolean
        Get
            Return Me.MembershipStarted Is Nothing = False
        End Get
        Set(value As Boolean)
            Dim old As Boolean = Me.MembershipStarted Is Nothing = False
            ' Unchecking clears the date. Checking always sets today's date with no time part,
            ' replacing any earlier date. Both go through the MembershipStarted setter, so its
            ' events and modified flags run before the events raised here.
            If value = False Then
                Me.MembershipStarted = Nothing
            Else
                MembershipStarted = Date.Now.Date
            End If
            MyBase.RaisePropertyChanged("MembershipStarted_IsChecked")
            MyBase.RaisePropertyChanged("MembershipStarted_Visible")
            ' The value passed is the checked state from before the change, not the date.
            PropertyModified("MembershipStarted_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property MembershipStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MembershipStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInModes
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when no start date is set. In every
                            ' other mode it is shown.
                            If Me.MembershipStarted Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property MembershipStarted_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("MembershipStarted")
            If s = "" Then
                s = "Enter MembershipStarted"
            End If
            Return s
        End Get
    End Property
    <VSEditor("tblZendevioGroupMember", "ZendevioGroup")>
    Public Property ZendevioGroup() As Guid
        Get
            ' Design mode returns a fixed Guid without reading ItemModel.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.ZendevioGroup
            End If
            ' Nothing converts to the default Guid value, so callers cannot tell a missing model
            ' from a stored default Guid.
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel Is Nothing = False Then
                Dim oldValue As Guid
                oldValue = Me.ItemModel.ZendevioGroup
                ' Only the ZendevioGroup change event is raised. No formatted or visibility
                ' property depends on this value.
                If ChangePropertyValue(Me.ItemModel.ZendevioGroup, value, "ZendevioGroup") Then MyBase.RaisePropertyChanged("ZendevioGroup")
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ZendevioGroup", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioGroup_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ZendevioGroup", s) Then
                s = ZendevioLanguage.GetLanguageString("ZendevioGroup", "Zendevio Group")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ZendevioGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInModes
                    ' The inner Select has only Case Else, so VisibleInModes behaves like Visible
                    ' for this field. The same holds for ZendevioGroupMember_Visible and
                    ' ZendevioID_Visible.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ZendevioGroup_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("ZendevioGroup")
            If s = "" Then
                s = "Enter ZendevioGroup"
            End If
            Return s
        End Get
    End Property
    <VSEditor("tblZendevioGroupMember", "ZendevioGroupMember")>
    Public Property ZendevioGroupMember() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.ZendevioGroupMember
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel Is Nothing = False Then
                Dim oldValue As Guid
                oldValue = Me.ItemModel.ZendevioGroupMember
                ' This value is the key that GetItemAsync() without an ID uses to reload the
                ' record. The setter follows the same pattern as ZendevioGroup.
                If ChangePropertyValue(Me.ItemModel.ZendevioGroupMember, value, "ZendevioGroupMember") Then MyBase.RaisePropertyChanged("ZendevioGroupMember")
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ZendevioGroupMember", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioGroupMember_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ZendevioGroupMember", s) Then
                s = ZendevioLanguage.GetLanguageString("ZendevioGroupMember", "Zendevio Group Member")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ZendevioGroupMember_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioGroupMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInModes
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ZendevioGroupMember_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("ZendevioGroupMember")
            If s = "" Then
                s = "Enter ZendevioGroupMember"
            End If
            Return s
        End Get
    End Property
    <VSEditor("tblZendevioGroupMember", "ZendevioID")>
    Public Property ZendevioID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.ZendevioID
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel Is Nothing = False Then
                Dim oldValue As Guid
                oldValue = Me.ItemModel.ZendevioID
                ' The setter follows the same pattern as ZendevioGroup: one change event, then the
                ' modified flags, then PropertyModified with the old value.
                If ChangePropertyValue(Me.ItemModel.ZendevioID, value, "ZendevioID") Then MyBase.RaisePropertyChanged("ZendevioID")
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ZendevioID", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ZendevioID", s) Then
                s = ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ZendevioID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInModes
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ZendevioID_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("ZendevioID")
            If s = "" Then
                s = "Enter ZendevioID"
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing when the item has no parent collection. Otherwise it delegates to
            ' that collection. ParentContainerViewModel below works the same way.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property


#End Region
#Region "Constructors"
    Sub New(ByVal ParentCollection As ZendevioGroupMemberViewModelCollection,
            ByVal Attach As Boolean,
            ByVal ItemModel As IBaseModel,
            Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
            Optional ByVal ComplexViewModel As Boolean = True)

        ' The parent list and the model are stored before the item is added to the list and before
        ' InitialiseViewModel and DefineMenuToolBar run, so those steps can already see both.
        MyBase.ParentListCollection = ParentCollection
        MyBase.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' When Attach is True a parent collection is required, since VmList is read through
        ' ParentCollection.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        MyBase.ItemTypeDsc = "ZendevioGroupMembers"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Shared ReadOnly Property ZendevioGroupMemberViewModel_DesignMode As ZendevioGroupMemberViewModel
        Get
            ' Builds an attached item in a fresh collection with no model, then assigns an empty
            ' model afterwards. InitialiseViewModel therefore runs while the model is still
            ' Nothing.
            Dim VM As New ZendevioGroupMemberViewModel(New ZendevioGroupMemberViewModelCollection, True, Nothing, Nothing, True)
            Dim M As New ZendevioGroupMemberModel
            VM.ItemModelBase = M
            Return VM
        End Get
    End Property
#End Region
#Region "Interface Implementations"
    Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            ' With no model loaded, GetItemAsync(0) takes its key from ZendevioGroupMember, which
            ' returns its no-model value.
            Return Await Me.GetItemAsync(0)
        Else
            Return New ServerReplyContext
        End If
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads the record by the current ZendevioGroupMember key, passing the dependants mask
        ' through.
        Return Await Me.GetItemAsync(Me.ZendevioGroupMember, IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before UpdateRequiredAsync runs, so the base class sees the requested
        ' mask even when it decides to skip the load.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Await MyBase.UpdateRequiredAsync = False Then Return New ServerReplyContext
        ' Lookups are loaded here only for an item that stands alone, with no parent collection.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Me.BeforeGetItem()
        Dim MR As ServerModelReplyContext(Of ZendevioGroupMemberModel)
        Dim P As New ZendevioGroupMemberProxy(MyBase.UseMaster)
        MR = Await P.GetZendevioGroupMemberAsync(ID)
        If MR.Success = False Then Return MR.ToServerReplyContext
        ' A successful reply without a model is turned into a failure carrying a not-found error,
        ' so callers only need to check Success.
        If MR.Model Is Nothing Then
            MR.ResultInformation = ""
            MR.Success = False
            MR.ErrorContext = New ErrorContext($"ZendevioGroupMember with ID {ID} not found", "", "")
            Return MR.ToServerReplyContext
        End If
        Me.ItemModel = MR.Model
        Await Me.LoadLinkedTablesAsync()
        Await Me.AfterGetItemAsync()
        ' An empty property name signals that every property may have changed, so bindings refresh
        ' all labels, values and visibility at once.
        Me.RaisePropertyChanged("")
        ' Cleared last, after the model is replaced and the hooks have run, so the freshly loaded
        ' item starts out unmodified.
        MyBase.Modified = False
        Return MR.ToServerReplyContext
    End Function
    Protected Overloads Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables are loaded for this item, so this method and LoadLinkedTablesAsync both
        ' return a new reply without any server call.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' A failing before-update hook stops the save before the proxy is called.
        Dim ReplyContext As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If ReplyContext.Success = False Then Return ReplyContext
        ReplyContext = Await New ZendevioGroupMemberProxy(MyBase.UseMaster).UpdateZendevioGroupMemberAsync(Me.ItemModel)
        If ReplyContext.Success = False Then Return ReplyContext
        ReplyContext = Await Me.AfterUpdateUserCodeAsync
        ' Modified is cleared on this item only when the update and the after-update hook both
        ' succeed. The model's own flag and the parent collection's flag are left unchanged.
        If ReplyContext.Success Then
            Me.Modified = False
        End If
        Return ReplyContext
    End Function
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' This item has no lookups to fetch, so it just marks them as loaded and reports True.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region
End Class
