' Serves a leave-type record to an editor screen: a description, a colour hex, an icon, a Guid key
' and two flags. Each field has a value property plus label, visibility and tooltip companions.
' Values are read from the loaded ItemModel first, then from the lighter lookup view model, and
' design mode gets placeholders. GetItemAsync fetches the full record through LeaveTypeProxy and
' clears the modified state. SaveDataAsync runs user-code hooks around the server update, then
' UpdateLKDataAsync syncs the lookup record and any in-memory lookup list. Lookups and linked
' tables are empty here and always report success.
Imports System.Threading.Tasks
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
Imports Tortenix.Xperios.Client.XperiosClient
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls
Imports SkiaSharp
Imports System.Text.Json


''' <summary>
''' Each field below uses one pattern: a value property plus _Label, _Visible and _ToolTip
''' companions, all keyed by the same field-name string passed to the user-code and language
''' lookups.
''' </summary>
Public Class LeaveTypeViewModel
    Inherits RecordCardBaseViewModel(Of LeaveTypeModel)

    ''' <summary>
    ''' Backing store for ParentExtractViewModel, which is assigned through
    ''' SetParentExtractViewModel.
    ''' </summary>
    Private _ParentExtractViewModel As LeaveTypeViewModel

#Region "Properties"

    '---Editor Layout---
    '    ---Properties---
    '        ---[ColourHex] - [ColourHex]---
    <Tortenix.Xperios.Core.VSEditor("tblLeaveType", "ColourHex", MaxLength:=9)> Public Property ColourHex As String
        Get
            ' Resolution order is design-mode placeholder, then the full ItemModel, then the
            ' lookup view model's "ColourHex" value. So a record opened from a list shows lookup
            ' data until GetItemAsync loads ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return "(ColourHex Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ColourHex
            End If

            If LKLeaveTypeViewModel IsNot Nothing Then
                Return LKLeaveTypeViewModel.GetValue(Of String)("ColourHex")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored rather than stored, so this field can be blanked with "" but
            ' never nulled through the property.
            If value Is Nothing Then
                Exit Property
            End If

            ' With only a lookup loaded and no ItemModel, the assignment is silently dropped.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value as it was before this set.
                Dim lOldValue As String = ItemModel.ColourHex
                If ChangePropertyValue(Of String)(ItemModel.ColourHex, value, "ColourHex") Then
                    RaisePropertyChanged("ColourHex")
                End If
                ' PropertyModified is called even when ChangePropertyValue reports no change,
                ' whereas the change notification is raised only on an actual change.
                PropertyModified(Of String)("ColourHex", lOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ColourHex_Label As String
        Get
            ' A user-defined label wins. Otherwise the language table is asked for key
            ' "ColourHex", with "Colour Hex" as the default text.
            Dim lLblValue As String = ""
            If Not UserGetLabelDsc("ColourHex", lLblValue) Then
                lLblValue = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            End If
            Return lLblValue
        End Get
    End Property

    Public ReadOnly Property ColourHex_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code overrides everything. With Notspecified,
            ' Browse mode hides an empty value and edit modes always show the field. For example,
            ' a Nothing value in Browse compares equal to "" in VB, so the field is hidden.
            Dim xCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility("ColourHex")
            Select Case xCheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditorViewModeEnum.Browse Then
                        If ColourHex = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value outside the three handled ones hides the field.
                Case Else
                    '    UNKNOWN
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ColourHex_ToolTip As String
        Get
            ' A user-defined tooltip is used unless it comes back as "", in which case the
            ' language string "ColourHex_ToolTip" with its default applies.
            Dim lTipValue As String = UserDefinedToolTip("ColourHex")
            If lTipValue = "" Then
                lTipValue = XperiosLanguage.GetLanguageString("ColourHex_ToolTip", "Enter Colour Hex")
            End If
            Return lTipValue
        End Get
    End Property

    '    ---Properties---
    '        ---[Icon] - [Icon]---
    <Tortenix.Xperios.Core.VSEditor("tblLeaveType", "Icon", MaxLength:=20)> Public Property Icon As String
        Get
            ' Same resolution order as ColourHex, reading the "Icon" value from the lookup when no
            ' ItemModel is loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(Icon Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Icon
            End If

            If LKLeaveTypeViewModel IsNot Nothing Then
                Return LKLeaveTypeViewModel.GetValue(Of String)("Icon")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' Like ColourHex, a Nothing assignment is ignored and a missing ItemModel drops the
            ' set.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                Dim lOldValue As String = ItemModel.Icon
                If ChangePropertyValue(Of String)(ItemModel.Icon, value, "Icon") Then
                    RaisePropertyChanged("Icon")
                End If
                PropertyModified(Of String)("Icon", lOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Icon_Label As String
        Get
            Dim lLblValue As String = ""
            If Not UserGetLabelDsc("Icon", lLblValue) Then
                lLblValue = XperiosLanguage.GetLanguageString("Icon", "Icon")
            End If
            Return lLblValue
        End Get
    End Property

    Public ReadOnly Property Icon_Visible As Boolean
        Get
            ' Same rules as ColourHex_Visible: in Browse mode with no explicit setting, an empty
            ' Icon hides the field.
            Dim xCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility("Icon")
            Select Case xCheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditorViewModeEnum.Browse Then
                        If Icon = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    '    UNKNOWN
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Icon_ToolTip As String
        Get
            Dim lTipValue As String = UserDefinedToolTip("Icon")
            If lTipValue = "" Then
                lTipValue = XperiosLanguage.GetLanguageString("Icon_ToolTip", "Enter Icon")
            End If
            Return lTipValue
        End Get
    End Property

    '    ---Properties---
    '        ---[LeaveType] - [LeaveType]---
    <Tortenix.Xperios.Core.VSEditor("tblLeaveType", "LeaveType")> Public Property LeaveType As Guid
        Get
            ' Design mode gets a fixed Guid parsed from a literal rather than a real record key.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.LeaveType
            End If

            ' The lookup fallback reads the "ID" value rather than "LeaveType", so the lookup
            ' model's identifier doubles as this key.
            If LKLeaveTypeViewModel IsNot Nothing Then
                Return LKLeaveTypeViewModel.GetValue(Of Guid)("ID")
            End If

            ' Returning Nothing from a Guid property yields the Guid default value, not a null
            ' reference.
            Return Nothing
        End Get
        Set(value As Guid)
            ' There is no Nothing guard here because Guid is a value type. SetRecordID writes
            ' through this setter, so it only takes effect once ItemModel exists.
            If ItemModel IsNot Nothing Then
                Dim lOldValue As Guid = ItemModel.LeaveType
                If ChangePropertyValue(Of Guid)(ItemModel.LeaveType, value, "LeaveType") Then
                    RaisePropertyChanged("LeaveType")
                End If
                PropertyModified(Of Guid)("LeaveType", lOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LeaveType_Label As String
        Get
            Dim lLblValue As String = ""
            If Not UserGetLabelDsc("LeaveType", lLblValue) Then
                lLblValue = XperiosLanguage.GetLanguageString("LeaveType", "Leave Type")
            End If
            Return lLblValue
        End Get
    End Property

    Public ReadOnly Property LeaveType_Visible As Boolean
        Get
            Dim xCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility("LeaveType")
            Select Case xCheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Under Notspecified both branches return True. This key field is visible in every
                ' view mode unless user code says Hide or the enum value is unrecognised.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditorViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    '    Unknown
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LeaveType_ToolTip As String
        Get
            Dim lTipValue As String = UserDefinedToolTip("LeaveType")
            If lTipValue = "" Then
                lTipValue = XperiosLanguage.GetLanguageString("LeaveType_ToolTip", "Enter Leave Type")
            End If
            Return lTipValue
        End Get
    End Property

    '    ---Properties---
    '        ---[LeaveTypeDsc] - [LeaveTypeDsc]---
    <Tortenix.Xperios.Core.VSEditor("tblLeaveType", "LeaveTypeDsc", MaxLength:=50)> Public Property LeaveTypeDsc As String
        Get
            ' Same read order as the other string fields. DisplayName relies on this value when no
            ' lookup view model is attached.
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveTypeDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.LeaveTypeDsc
            End If

            If LKLeaveTypeViewModel IsNot Nothing Then
                Return LKLeaveTypeViewModel.GetValue(Of String)("LeaveTypeDsc")
            End If

            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                Dim lOldValue As String = ItemModel.LeaveTypeDsc
                If ChangePropertyValue(Of String)(ItemModel.LeaveTypeDsc, value, "LeaveTypeDsc") Then
                    RaisePropertyChanged("LeaveTypeDsc")
                End If
                PropertyModified(Of String)("LeaveTypeDsc", lOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LeaveTypeDsc_Label As String
        Get
            Dim lLblValue As String = ""
            If Not UserGetLabelDsc("LeaveTypeDsc", lLblValue) Then
                ' The default caption "Leave Type" is the same text LeaveType_Label uses, so both
                ' fields share a caption unless a user label or language entry tells them apart.
                lLblValue = XperiosLanguage.GetLanguageString("LeaveTypeDsc", "Leave Type")
            End If
            Return lLblValue
        End Get
    End Property

    Public ReadOnly Property LeaveTypeDsc_Visible As Boolean
        Get
            Dim xCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility("LeaveTypeDsc")
            Select Case xCheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditorViewModeEnum.Browse Then
                        ' With no explicit visibility, Browse mode hides an empty description and
                        ' edit modes always show it.
                        If LeaveTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    '    UNKNOWN
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LeaveTypeDsc_ToolTip As String
        Get
            Dim lTipValue As String = UserDefinedToolTip("LeaveTypeDsc")
            If lTipValue = "" Then
                lTipValue = XperiosLanguage.GetLanguageString("LeaveTypeDsc_ToolTip", "Enter Leave Type")
            End If
            Return lTipValue
        End Get
    End Property

    '    ---Properties---
    '        ---[NeedsApproval] - [NeedsApproval]---
    <Tortenix.Xperios.Core.VSEditor("tblLeaveType", "NeedsApproval")> Public Property NeedsApproval As Boolean
        Get
            ' Design mode shows the flag unchecked.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.NeedsApproval
            End If

            If LKLeaveTypeViewModel IsNot Nothing Then
                Return LKLeaveTypeViewModel.GetValue(Of Boolean)("NeedsApproval")
            End If

            ' Returning Nothing from a Boolean yields False. With neither model nor lookup loaded,
            ' the flag reads as unset.
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Booleans cannot be Nothing, so every assignment reaches ChangePropertyValue while
            ' ItemModel is loaded.
            If ItemModel IsNot Nothing Then
                Dim lOldValue As Boolean = ItemModel.NeedsApproval
                If ChangePropertyValue(Of Boolean)(ItemModel.NeedsApproval, value, "NeedsApproval") Then
                    RaisePropertyChanged("NeedsApproval")
                End If
                PropertyModified(Of Boolean)("NeedsApproval", lOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NeedsApproval_Label As String
        Get
            Dim lLblValue As String = ""
            If Not UserGetLabelDsc("NeedsApproval", lLblValue) Then
                lLblValue = XperiosLanguage.GetLanguageString("NeedsApproval", "Needs Approval")
            End If
            Return lLblValue
        End Get
    End Property

    Public ReadOnly Property NeedsApproval_Visible As Boolean
        Get
            Dim xCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility("NeedsApproval")
            Select Case xCheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the string fields, an unset flag is not hidden in Browse mode; under
                    ' Notspecified it is shown in every mode.
                    If ViewMode = EditorViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    '    UNKNOWN
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NeedsApproval_ToolTip As String
        Get
            Dim lTipValue As String = UserDefinedToolTip("NeedsApproval")
            If lTipValue = "" Then
                lTipValue = XperiosLanguage.GetLanguageString("NeedsApproval_ToolTip", "Enter Needs Approval")
            End If
            Return lTipValue
        End Get
    End Property

    '    ---Properties---
    '        ---[TakeFromAllowance] - [TakeFromAllowance]---
    <Tortenix.Xperios.Core.VSEditor("tblLeaveType", "TakeFromAllowance")> Public Property TakeFromAllowance As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.TakeFromAllowance
            End If

            If LKLeaveTypeViewModel IsNot Nothing Then
                ' The lookup fallback reads "TakeFromAllowance", so list-only data still carries
                ' this flag.
                Return LKLeaveTypeViewModel.GetValue(Of Boolean)("TakeFromAllowance")
            End If

            Return Nothing
        End Get
        Set(value As Boolean)
            ' Same flow as NeedsApproval: capture the old value, change and notify, then always
            ' record the modification.
            If ItemModel IsNot Nothing Then
                Dim lOldValue As Boolean = ItemModel.TakeFromAllowance
                If ChangePropertyValue(Of Boolean)(ItemModel.TakeFromAllowance, value, "TakeFromAllowance") Then
                    RaisePropertyChanged("TakeFromAllowance")
                End If
                PropertyModified(Of Boolean)("TakeFromAllowance", lOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TakeFromAllowance_Label As String
        Get
            Dim lLblValue As String = ""
            If Not UserGetLabelDsc("TakeFromAllowance", lLblValue) Then
                lLblValue = XperiosLanguage.GetLanguageString("TakeFromAllowance", "Take From Allowance")
            End If
            Return lLblValue
        End Get
    End Property

    Public ReadOnly Property TakeFromAllowance_Visible As Boolean
        Get
            Dim xCheckVis As CheckVisibilityEnum = UserCodeCheckVisibility("TakeFromAllowance")
            Select Case xCheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every view mode when user code gives no explicit setting.
                    If ViewMode = EditorViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    '    UNKNOWN
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TakeFromAllowance_ToolTip As String
        Get
            Dim lTipValue As String = UserDefinedToolTip("TakeFromAllowance")
            If lTipValue = "" Then
                lTipValue = XperiosLanguage.GetLanguageString("TakeFromAllowance_ToolTip", "Enter Take From Allowance")
            End If
            Return lTipValue
        End Get
    End Property

    ''' <summary>
    ''' The abbreviation comes from GetAbbrv if that is non-empty, else from the lookup view model's
    ''' AbbrvDsc. Without a lookup it is derived from DisplayName by CoreFunctions.GetAbbreviation.
    ''' Design mode shows "AB".
    ''' </summary>
    Public ReadOnly Property AbbrvDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                Dim lAbbrv As String = GetAbbrv()
                If lAbbrv = "" Then
                    If LKViewModel Is Nothing Then
                        lAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        lAbbrv = LKViewModel.AbbrvDsc
                    End If
                End If
                Return lAbbrv
            End If
        End Get
    End Property

    ''' <summary>
    ''' A non-empty GetDisplayName result wins. When a lookup view model is attached, its
    ''' DisplayName is used even if ItemModel holds a newer description. Without a lookup, the
    ''' description is used, and a newly added record with an empty description shows "Adding New
    ''' Record".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim lDispName As String = GetDisplayName()
            If lDispName = "" Then
                If LKViewModel Is Nothing Then
                    ' A Nothing description is turned into "" so the emptiness test and the return
                    ' value are never Nothing.
                    lDispName = If(LeaveTypeDsc Is Nothing, "", LeaveTypeDsc)
                    If lDispName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then lDispName = "Adding New Record"
                Else
                    lDispName = LKViewModel.DisplayName
                End If
            End If
            Return lDispName
        End Get
    End Property

    ''' <summary>
    ''' A typed view of the base LKViewModel. It lets the field getters call GetValue on the
    ''' leave-type lookup without casting each time.
    ''' </summary>
    Public ReadOnly Property LKLeaveTypeViewModel As LKLeaveTypeViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Private Property ParentExtractViewModel As LeaveTypeViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As LeaveTypeViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

#End Region

#Region "Initialisers"
    ''' <summary>
    ''' The parameterless constructor only runs the base constructor and does not call
    ''' InitialiseViewModel.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Root, parent and complex settings are assigned before InitialiseViewModel runs, so
    ''' initialisation sees them already set.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' This record type has no lookup values to prepare, so it reports success straight away.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean


        Return True 'Success
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' No dependency lists exist for this record type, so there is nothing to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

#End Region

#Region "Command Handlers"
    ''' <summary>
    ''' The generic record ID maps onto the LeaveType key property, and so goes through its
    ''' ItemModel-guarded setter.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As System.Guid)
        Me.LeaveType = ID
    End Sub

    ''' <summary>
    ''' Stores the ID first because the parameterless overload and the proxy fetch read Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Order matters here. The mask is stored first, and then an early empty reply comes back if
    ''' UpdateRequiredAsync says no fetch is needed. After that, lookups are loaded before
    ''' BeforeGetItem and the proxy fetch. ItemModel is replaced only when the reply succeeds, so a
    ''' failed fetch leaves the current record in place.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        'Retrieve Lookup Values
        Me.LookupsLoaded = Await LoadLookupsAsync()

        'Retrieve Data
        BeforeGetItem()

        Dim lPR As New Tortenix.Xperios.DataProxy.LeaveTypeProxy(Me.UseMaster, False)
        Dim lReply As ServerModelReplyContext(Of LeaveTypeModel) = Await lPR.GetLeaveTypeModelAsync(Me.ID)
        If lReply.Success Then
            ' A successful reply with no model is turned into a failure carrying an error context
            ' that names the missing ID, so callers never get success without data.
            If lReply.Model Is Nothing Then
                '   Item Not found - Should not Happen
                lReply.ResultInformation = ""
                lReply.Success = False
                lReply.ErrorContext = New ErrorContext(String.Format("LeaveType with ID {0} not found", Me.ID), "", "")
                Return lReply.ToServerReplyContext
            End If

            ' Assigning ItemModel here switches every field getter from the lookup fallback to
            ' this full model.
            Me.ItemModel = lReply.Model

            '   Load Linked Tables
            Dim xLTReply = Await LoadLinkedTablesAsync()

            ' LoadLinkedTablesAsync has already run and its reply is not inspected. The
            ' AfterGetItemAsync hook runs after ItemModel and linked tables are in place.
            Await AfterGetItemAsync()

            ' Modified is cleared after the load hooks, so values set while loading do not leave
            ' the record marked as changed.
            Modified = False

        End If

        Return lReply.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' A lookup is fetched only when none is attached yet. Otherwise an empty reply comes back
        ' and the existing lookup is kept.
        If LKViewModel Is Nothing Then
            '    Retrieve Lookup Record
            Using lDC As New Tortenix.Xperios.DataProxy.LeaveTypeProxy(Me.UseMaster, False)
                Dim lLKReply As ServerLKModelReplyContext(Of LKLeaveTypeModel) = Await lDC.LeaveTypeLookupItemAsync(Me.ID)

                ' On success the lookup model is wrapped in a new LKLeaveTypeViewModel. The lookup
                ' reply is returned whether or not it succeeded.
                If lLKReply.Success Then
                    LKViewModel = New LKLeaveTypeViewModel With {.LKLeaveTypeModel = lLKReply.Model}

                    Dim xLoadLookups = Await LoadLookupsAsync()

                End If

                Return lLKReply
            End Using

        End If

        Return New ServerReplyContext

    End Function


    ''' <summary>
    ''' This record type has no linked tables, so an empty reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' User code can veto the save. A failed reply here returns before anything is sent to the
        ' server.
        Dim lReply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If lReply.Success = False Then
            Return lReply
        End If

        ' When the model is unchanged, the server update and lookup sync are skipped. The
        ' AfterUpdateProcess hook still runs on the reply from the first hook.
        Dim lDC As New Tortenix.Xperios.DataProxy.LeaveTypeProxy(Me.UseMaster, False)
        '    Do we need to update
        If ItemModel.IsAddedOrModifiedOrDeleted Then
            lReply = Await BeforeUpdateUserCodeAsync()

            ' UpdateStages is incremented before the call and UpdateProgress after it. Progress
            ' advances even when the update fails.
            UpdateStages += 1
            lReply = Await lDC.UpdateLeaveTypeModelAsync(ItemModel)
            UpdateProgress += 1
            ' On failure the jump skips lookup sync, AcceptAllChanges and the AfterUpdateProcess
            ' hook. Modified stays as it was, so the edits remain pending.
            If lReply.Success = False Then GoTo nextItem

            lReply = Await AfterUpdateUserCodeAsync()
            If lReply.Success = False Then GoTo nextItem

            Modified = False

            '    Update LK
            Dim lLKVML As LKLeaveTypeViewModelCollection = Nothing
            ' The display container's lookup list is used only when it holds leave types.
            ' Otherwise Nothing is passed, and UpdateLKDataAsync syncs only the server-side copy.
            If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKLeaveTypeViewModelCollection Then
                lLKVML = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
            End If

            ' This runs before AcceptAllChanges, so it inspects the added, modified or deleted
            ' state of the save just made.
            Await UpdateLKDataAsync(lDC, lLKVML)

            If lLKVML IsNot Nothing Then
                ' The list is refreshed after UpdateLKDataAsync has added, replaced or removed
                ' entries, so the visible list reflects those edits.
                lLKVML.RefreshLookupList()
            End If

            ' Notifies bindings to re-read LKViewModel, since the lookup copy of this record may
            ' have changed.
            RaisePropertyChanged("LKViewModel")
            Me.ItemModel.AcceptAllChanges()
        End If

nextItem:

        ' AfterUpdateProcess user code runs only on success. Its reply becomes the method's
        ' result.
        If lReply.Success Then

            lReply = Await AfterUpdateProcessUserCodeAsync()

        End If

        Return lReply


    End Function


    ''' <summary>
    ''' For an add or modify, a LeaveTypeModel is built from the current property values and pushed
    ''' with UpdateLeaveTypeToSyncAsync. The fresh lookup record is then fetched so a new entry can
    ''' be appended and made current, or a matching entry's model replaced. For a delete, the entry
    ''' is removed from the in-memory list before the delete is synced.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(LeaveTypeProxy As Tortenix.Xperios.DataProxy.LeaveTypeProxy, LKLeaveTypeViewModelCollection As LKLeaveTypeViewModelCollection) As Task
        '    Update Descriptions
        With Me.ItemModel
            If .WasAddedOrModified Then
                ' Values come through the properties rather than ItemModel directly, so they
                ' follow the same read order as the editor.
                Dim xLK As New LeaveTypeModel With {
                .LeaveType = Me.LeaveType,
                .LeaveTypeDsc = Me.LeaveTypeDsc,
                .ColourHex = Me.ColourHex,
                .Icon = Me.Icon,
                .TakeFromAllowance = Me.TakeFromAllowance,
                .NeedsApproval = Me.NeedsApproval
            }
                xLK.Archive = Me.Archive
                Await LeaveTypeProxy.UpdateLeaveTypeToSyncAsync(True, xLK)

                If LKLeaveTypeViewModelCollection IsNot Nothing Then
                    ' The lookup is re-read from the server rather than built locally, so the list
                    ' holds whatever lookup shape the proxy returns for this key.
                    Dim xNewLKReply As ServerLKModelReplyContext(Of LKLeaveTypeModel) = Await LeaveTypeProxy.LeaveTypeLookupItemAsync(Me.LeaveType)

                    If xNewLKReply.Success AndAlso xNewLKReply.Model IsNot Nothing Then
                        Dim xNewLKModel As LKLeaveTypeModel = xNewLKReply.Model
                        ' A newly added record is appended to VMLK and made current, then the
                        ' method exits. The match-and-replace path below is only for modified
                        ' records.
                        If Me.ItemModel.WasAdded Then
                            '    Adding Record
                            If LKLeaveTypeViewModelCollection.VMLK Is Nothing Then Exit Function

                            Dim xNewVM As New LKLeaveTypeViewModel With {.LKLeaveTypeModel = xNewLKModel}
                            LKLeaveTypeViewModelCollection.VMLK.Add(xNewVM)
                            Await LKLeaveTypeViewModelCollection.SetCurrentLKViewModelAsync(xNewVM)
                            Exit Function

                        End If
                        '   Find Record In VMLK
                        If LKLeaveTypeViewModelCollection Is Nothing OrElse _
                                LKLeaveTypeViewModelCollection.VMLK Is Nothing Then Exit Function
                        ' Entries are matched on the LeaveType key. When no entry matches, the
                        ' list is left unchanged.
                        Dim xVM As LKLeaveTypeViewModel = LKLeaveTypeViewModelCollection.VMLK.Where(Function(f) f.LKLeaveTypeModel.LeaveType = Me.LeaveType).FirstOrDefault()
                        If xVM Is Nothing Then Exit Function
                        '    Update LK Model
                        xVM.LKLeaveTypeModel = xNewLKModel

                    End If

                End If
            ElseIf .WasDeleted Then
                Dim xVM As LKLeaveTypeViewModel = Nothing
                If LKLeaveTypeViewModelCollection IsNot Nothing Then

                    ' The match is by key, so a record absent from the list is still deleted on
                    ' the server below.
                    xVM = LKLeaveTypeViewModelCollection.VMLK.Where(Function(f) f.LKLeaveTypeModel.LeaveType = Me.LeaveType).FirstOrDefault()

                    If xVM IsNot Nothing Then
                        Dim xLK As LKLeaveTypeModel = xVM.LKLeaveTypeModel

                        LKLeaveTypeViewModelCollection.VMLK.Remove(xVM)
                        ' The filtered view is checked after removal. When it becomes empty the
                        ' current item is cleared; otherwise selection is reset with -1.
                        If LKLeaveTypeViewModelCollection.VMFilteredLK.Count = 0 Then
                            Await LKLeaveTypeViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                        Else
                            Await LKLeaveTypeViewModelCollection.SetSelectedAsync(-1)
                        End If
                    End If

                End If

                ' The server-side delete runs after the local list update, and whether or not the
                ' record was found in the list.
                Await LeaveTypeProxy.DeleteLeaveTypeToSyncAsync(True, Me.LeaveType)
            End If
        End With


    End Function

    ''' <summary>
    ''' Same server sync as the overload above, but with no in-memory lookup list to add to, replace
    ''' in or remove from.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(LeaveTypeProxy As Tortenix.Xperios.DataProxy.LeaveTypeProxy) As Task
        '    Update Descriptions
        With Me.ItemModel
            If .WasAddedOrModified Then
                Dim xLK As New LeaveTypeModel With {
                .LeaveType = Me.LeaveType,
                .LeaveTypeDsc = Me.LeaveTypeDsc,
                .ColourHex = Me.ColourHex,
                .Icon = Me.Icon,
                .TakeFromAllowance = Me.TakeFromAllowance,
                .NeedsApproval = Me.NeedsApproval
            }
                xLK.Archive = Me.Archive
                Await LeaveTypeProxy.UpdateLeaveTypeToSyncAsync(True, xLK)

            ElseIf .WasDeleted Then

                Await LeaveTypeProxy.DeleteLeaveTypeToSyncAsync(True, Me.LeaveType)
            End If
        End With


    End Function

#End Region


    ''' <summary>
    ''' There are no lookups to fetch, so the flag is set and True returned. GetItemAsync assigns
    ''' that result to LookupsLoaded as well.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'Need To Know Lookup Values Are Loaded For Bind
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
