' LeaveReasonViewModel presents one leave-reason record for binding and editing on a record card.
' Each column property reads from the fully loaded ItemModel when there is one, otherwise from the
' lightweight lookup view model, and writes only into ItemModel, where change notification and
' modification tracking happen together. Companion _Label, _Visible and _ToolTip properties let
' user-defined settings override the language-string defaults. GetItemAsync loads the full record
' and GetLookupItemAsync loads only the lookup form. SaveDataAsync wraps the proxy update in
' user-code hooks, then mirrors the result into the sync store and into any lookup list that the
' console's display container is showing.
Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LeaveReasonViewModel
    Inherits RecordCardBaseViewModel(Of LeaveReasonModel)
#Region " Table "
    ''' <summary>
    ''' Backing store for ParentExtractViewModel; it is filled only through
    ''' SetParentExtractViewModel and holds Nothing until that is called.
    ''' </summary>
    Private _ParentExtractViewModel As LeaveReasonViewModel
    ''' <summary>
    ''' Pattern shared by every column property below: the getter checks design mode, then the
    ''' loaded ItemModel, then the lookup row; the setter writes only into ItemModel.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public Property ApplyToAuditions As Boolean
        Get
            ' Order matters. Design mode is checked first, so a designer surface never touches a
            ' model. A loaded ItemModel wins over the lookup row, because edits go into ItemModel.
            ' With neither source present, Return Nothing yields False for a Boolean.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing
                Return ItemModel.ApplyToAuditions
            ElseIf LKLeaveReasonViewModel IsNot Nothing
                ' The lookup fallback reads the value by column name, so the string must match the
                ' lookup row's column exactly.
                Return LKLeaveReasonViewModel.GetValue(Of Boolean)("ApplyToAuditions")
            End If
            Return Nothing
        End Get
        Set(Value As Boolean)
            ' When only a lookup row is loaded there is nothing to write into, so the assignment
            ' is silently dropped.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, because that call
                ' receives the model member itself; PropertyModified then gets the value from
                ' before the edit.
                Dim IOrgValue As Boolean = ItemModel.ApplyToAuditions
                ' PropertyChanged is raised only when ChangePropertyValue returns True.
                ' PropertyModified is still called on every set that reaches this point, with the
                ' original value.
                If ChangePropertyValue(ItemModel.ApplyToAuditions, Value, "ApplyToAuditions") Then RaisePropertyChanged("ApplyToAuditions")
                PropertyModified("ApplyToAuditions", IOrgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplyToAuditions_Label As String
        Get
            Dim LH As String = ""
            ' UserGetLabelDsc fills LH and returns True when a user-defined label exists.
            ' Otherwise the language string keyed by the property name is used, with the English
            ' text as its default.
            If Not UserGetLabelDsc("ApplyToAuditions", LH) Then LH = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            Return LH
        End Get
    End Property
    Public ReadOnly Property ApplyToAuditions_Visible As Boolean
        Get
            ' User code decides first: Hide gives False and Show gives True. In the not-specified
            ' case the result is True in search mode and in every other mode alike. Any other enum
            ' value hides the field.
            Select Case UserCodeCheckVisibility("ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplyToAuditions_ToolTip As String
        Get
            Dim LH As String = UserDefinedToolTip("ApplyToAuditions")
            ' An empty user tooltip falls back to the language key made of the property name plus
            ' "_ToolTip".
            If LH = "" Then LH = XperiosLanguage.GetLanguageString("ApplyToAuditions_ToolTip", "Enter Apply To Auditions")
            Return LH
        End Get
    End Property

    ''' <summary>
    ''' Read, written and tracked the same way as ApplyToAuditions. The lookup fallback reads the
    ''' "ApplyToEvents" column.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public Property ApplyToEvents As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing
                Return ItemModel.ApplyToEvents
            ElseIf LKLeaveReasonViewModel IsNot Nothing
                Return LKLeaveReasonViewModel.GetValue(Of Boolean)("ApplyToEvents")
            End If
            Return Nothing
        End Get
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim IOrgValue As Boolean = ItemModel.ApplyToEvents
                If ChangePropertyValue(ItemModel.ApplyToEvents, Value, "ApplyToEvents") Then RaisePropertyChanged("ApplyToEvents")
                PropertyModified("ApplyToEvents", IOrgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplyToEvents_Label As String
        Get
            Dim LH As String = ""
            If Not UserGetLabelDsc("ApplyToEvents", LH) Then LH = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            Return LH
        End Get
    End Property
    Public ReadOnly Property ApplyToEvents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplyToEvents_ToolTip As String
        Get
            Dim LH As String = UserDefinedToolTip("ApplyToEvents")
            If LH = "" Then LH = XperiosLanguage.GetLanguageString("ApplyToEvents_ToolTip", "Enter Apply To Events")
            Return LH
        End Get
    End Property

    ''' <summary>
    ''' Same read order and change tracking as the other flags; without a model or lookup row it
    ''' reads False.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToExams")>
    Public Property ApplyToExams As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing
                Return ItemModel.ApplyToExams
            ElseIf LKLeaveReasonViewModel IsNot Nothing
                Return LKLeaveReasonViewModel.GetValue(Of Boolean)("ApplyToExams")
            End If
            Return Nothing
        End Get
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim IOrgValue As Boolean = ItemModel.ApplyToExams
                If ChangePropertyValue(ItemModel.ApplyToExams, Value, "ApplyToExams") Then RaisePropertyChanged("ApplyToExams")
                PropertyModified("ApplyToExams", IOrgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplyToExams_Label As String
        Get
            Dim LH As String = ""
            If Not UserGetLabelDsc("ApplyToExams", LH) Then LH = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            Return LH
        End Get
    End Property
    Public ReadOnly Property ApplyToExams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplyToExams_ToolTip As String
        Get
            Dim LH As String = UserDefinedToolTip("ApplyToExams")
            If LH = "" Then LH = XperiosLanguage.GetLanguageString("ApplyToExams_ToolTip", "Enter Apply To Exams")
            Return LH
        End Get
    End Property

    ''' <summary>
    ''' Same pattern. The label key here is "ApplyToGroupMemberships", while the tooltip key adds
    ''' the "_ToolTip" suffix.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public Property ApplyToGroupMemberships As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing
                Return ItemModel.ApplyToGroupMemberships
            ElseIf LKLeaveReasonViewModel IsNot Nothing
                Return LKLeaveReasonViewModel.GetValue(Of Boolean)("ApplyToGroupMemberships")
            End If
            Return Nothing
        End Get
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim IOrgValue As Boolean = ItemModel.ApplyToGroupMemberships
                If ChangePropertyValue(ItemModel.ApplyToGroupMemberships, Value, "ApplyToGroupMemberships") Then RaisePropertyChanged("ApplyToGroupMemberships")
                PropertyModified("ApplyToGroupMemberships", IOrgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplyToGroupMemberships_Label As String
        Get
            Dim LH As String = ""
            If Not UserGetLabelDsc("ApplyToGroupMemberships", LH) Then LH = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            Return LH
        End Get
    End Property
    Public ReadOnly Property ApplyToGroupMemberships_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplyToGroupMemberships_ToolTip As String
        Get
            Dim LH As String = UserDefinedToolTip("ApplyToGroupMemberships")
            If LH = "" Then LH = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships_ToolTip", "Enter Apply To Group Memberships")
            Return LH
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the other Apply flags. UpdateLKDataAsync copies this value into the sync
    ''' snapshot.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToHires")>
    Public Property ApplyToHires As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing
                Return ItemModel.ApplyToHires
            ElseIf LKLeaveReasonViewModel IsNot Nothing
                Return LKLeaveReasonViewModel.GetValue(Of Boolean)("ApplyToHires")
            End If
            Return Nothing
        End Get
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim IOrgValue As Boolean = ItemModel.ApplyToHires
                If ChangePropertyValue(ItemModel.ApplyToHires, Value, "ApplyToHires") Then RaisePropertyChanged("ApplyToHires")
                PropertyModified("ApplyToHires", IOrgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplyToHires_Label As String
        Get
            Dim LH As String = ""
            If Not UserGetLabelDsc("ApplyToHires", LH) Then LH = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            Return LH
        End Get
    End Property
    Public ReadOnly Property ApplyToHires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplyToHires_ToolTip As String
        Get
            Dim LH As String = UserDefinedToolTip("ApplyToHires")
            If LH = "" Then LH = XperiosLanguage.GetLanguageString("ApplyToHires_ToolTip", "Enter Apply To Hires")
            Return LH
        End Get
    End Property

    ''' <summary>
    ''' Same pattern. A set without a loaded ItemModel is ignored, like the other flags.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public Property ApplyToStudies As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing
                Return ItemModel.ApplyToStudies
            ElseIf LKLeaveReasonViewModel IsNot Nothing
                Return LKLeaveReasonViewModel.GetValue(Of Boolean)("ApplyToStudies")
            End If
            Return Nothing
        End Get
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim IOrgValue As Boolean = ItemModel.ApplyToStudies
                If ChangePropertyValue(ItemModel.ApplyToStudies, Value, "ApplyToStudies") Then RaisePropertyChanged("ApplyToStudies")
                PropertyModified("ApplyToStudies", IOrgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplyToStudies_Label As String
        Get
            Dim LH As String = ""
            If Not UserGetLabelDsc("ApplyToStudies", LH) Then LH = XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            Return LH
        End Get
    End Property
    Public ReadOnly Property ApplyToStudies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplyToStudies_ToolTip As String
        Get
            Dim LH As String = UserDefinedToolTip("ApplyToStudies")
            If LH = "" Then LH = XperiosLanguage.GetLanguageString("ApplyToStudies_ToolTip", "Enter Apply To Studies")
            Return LH
        End Get
    End Property

    ''' <summary>
    ''' Same pattern, for the last of the Boolean flags copied into the sync snapshot.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public Property ApplyToTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing
                Return ItemModel.ApplyToTuition
            ElseIf LKLeaveReasonViewModel IsNot Nothing
                Return LKLeaveReasonViewModel.GetValue(Of Boolean)("ApplyToTuition")
            End If
            Return Nothing
        End Get
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim IOrgValue As Boolean = ItemModel.ApplyToTuition
                If ChangePropertyValue(ItemModel.ApplyToTuition, Value, "ApplyToTuition") Then RaisePropertyChanged("ApplyToTuition")
                PropertyModified("ApplyToTuition", IOrgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplyToTuition_Label As String
        Get
            Dim LH As String = ""
            If Not UserGetLabelDsc("ApplyToTuition", LH) Then LH = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            Return LH
        End Get
    End Property
    Public ReadOnly Property ApplyToTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplyToTuition_ToolTip As String
        Get
            Dim LH As String = UserDefinedToolTip("ApplyToTuition")
            If LH = "" Then LH = XperiosLanguage.GetLanguageString("ApplyToTuition_ToolTip", "Enter Apply To Tuition")
            Return LH
        End Get
    End Property

    ''' <summary>
    ''' Record key. In the lookup fallback it comes from the "ID" column, not from a column named
    ''' LeaveReason. With no source at all, Return Nothing gives Guid.Empty.
    ''' </summary>
    <VSEditor("tblLeaveReason", "LeaveReason")>
    Public Property LeaveReason As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed Guid without touching any model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing
                Return ItemModel.LeaveReason
            ElseIf LKLeaveReasonViewModel IsNot Nothing
                Return LKLeaveReasonViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim IOrgValue As Guid = ItemModel.LeaveReason
                ' SetRecordID also writes through this setter, so a record ID reaches ItemModel
                ' only once an item is loaded.
                If ChangePropertyValue(ItemModel.LeaveReason, Value, "LeaveReason") Then RaisePropertyChanged("LeaveReason")
                PropertyModified("LeaveReason", IOrgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LeaveReason_Label As String
        Get
            Dim LH As String = ""
            If Not UserGetLabelDsc("LeaveReason", LH) Then LH = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            Return LH
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim LH As String = UserDefinedToolTip("LeaveReason")
            If LH = "" Then LH = XperiosLanguage.GetLanguageString("LeaveReason_ToolTip", "Enter Leave Reason")
            Return LH
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 30 is declared on the attribute only; the setter below does not enforce it.
    ''' </summary>
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public Property LeaveReasonDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonDsc Value)"
            ElseIf ItemModel IsNot Nothing
                Return ItemModel.LeaveReasonDsc
            ElseIf LKLeaveReasonViewModel IsNot Nothing
                Return LKLeaveReasonViewModel.GetValue(Of String)("LeaveReasonDsc")
            End If
            Return Nothing
        End Get
        Set(Value As String)
            ' Nothing is rejected before any model access, so ItemModel never receives a null
            ' description from here; an empty string is still accepted.
            If Value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim IOrgValue As String = ItemModel.LeaveReasonDsc
                If ChangePropertyValue(ItemModel.LeaveReasonDsc, Value, "LeaveReasonDsc") Then RaisePropertyChanged("LeaveReasonDsc")
                PropertyModified("LeaveReasonDsc", IOrgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LeaveReasonDsc_Label As String
        Get
            Dim LH As String = ""
            If Not UserGetLabelDsc("LeaveReasonDsc", LH) Then LH = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            Return LH
        End Get
    End Property
    Public ReadOnly Property LeaveReasonDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in View mode does an empty description hide the field. VB string
                    ' comparison treats Nothing as "", so a Nothing description also gives False,
                    ' while "Sick" gives True. In other modes the field shows even when it is
                    ' empty, so it can be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If LeaveReasonDsc = "" Then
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
    Public ReadOnly Property LeaveReasonDsc_ToolTip As String
        Get
            Dim LH As String = UserDefinedToolTip("LeaveReasonDsc")
            If LH = "" Then LH = XperiosLanguage.GetLanguageString("LeaveReasonDsc_ToolTip", "Enter Leave Reason")
            Return LH
        End Get
    End Property
    ''' <summary>
    ''' Abbreviation shown for the record. In design mode "AB" is returned.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode
                Return "AB"
            Else
                ' A value from GetAbbrv takes priority. When it is empty, the lookup view model's
                ' abbreviation is used, or, with no lookup loaded, one derived from DisplayName.
                Dim AD As String = GetAbbrv()
                If AD = "" Then
                    If LKViewModel Is Nothing Then
                        AD = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        AD = LKViewModel.AbbrvDsc
                    End If
                End If
                Return AD
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName takes priority. When it is empty, the lookup's DisplayName is used if
            ' a lookup is loaded; otherwise the description, with Nothing turned into "".
            Dim LH As String = GetDisplayName()
            If LH = "" Then
                If LKViewModel Is Nothing Then
                    LH = If(LeaveReasonDsc Is Nothing, "", LeaveReasonDsc)
                    ' The placeholder text appears only when the description is empty and the
                    ' loaded item is newly added; an existing record with an empty description
                    ' yields "".
                    If LH = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then LH = "Adding New Record"
                Else
                    LH = LKViewModel.DisplayName
                End If
            End If
            Return LH
        End Get
    End Property

#End Region

#Region " Linked ViewModels "
    ''' <summary>
    ''' Typed view of the base LKViewModel, used by the column getters as their fallback source; it
    ''' is Nothing until a lookup is loaded.
    ''' </summary>
    Public ReadOnly Property LKLeaveReasonViewModel As LKLeaveReasonViewModel
        Get
            Return LKViewModel
        End Get
    End Property
    Private Property ParentExtractViewModel As LeaveReasonViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As LeaveReasonViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property
#End Region

#Region " Constructor, Initialisation and Dispose "

    ''' <summary>
    ''' Parameterless form: no root or parent is set and InitialiseViewModel is not called here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Root, parent and complexity flag are all set before InitialiseViewModel, so initialisation
    ''' sees them.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel,
                   Optional ByVal ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

#End Region

    ''' <summary>
    ''' No lookup values need preparing for this record, so it reports success straight away.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The argument is assigned to a LeaveReasonViewModel property, so the conversion is checked at
    ''' run time, and an argument of another view model type fails with an invalid-cast error.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

#Region " Load and Save Data "
    ''' <summary>
    ''' No dependency lists exist for this record, so there is nothing to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub
    ''' <summary>
    ''' Routes through the LeaveReason setter, so this has no effect while ItemModel is Nothing.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        LeaveReason = ID
    End Sub

    ''' <summary>
    ''' Save sequence: the before-process hook, then, only if the item was added, modified or
    ''' deleted, the before-update hook, the server update, the after-update hook and the lookup
    ''' sync, and finally the after-process hook. Each later step runs only while Response reports
    ''' success.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Response As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If Response.Success Then
            ' One proxy is created per save and passed on to UpdateLKDataAsync, so the server
            ' update and the sync writes use the same UseMaster setting.
            Dim LeaveReasonProxy As New LeaveReasonProxy(UseMaster, False)
            ' An unchanged item skips the server call entirely, but the after-process hook below
            ' still runs.
            If ItemModel.IsAddedOrModifiedOrDeleted() Then
                Response = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages counts the server step before the call; UpdateProgress advances
                ' after it returns, whether or not it succeeded.
                UpdateStages += 1
                Response = Await LeaveReasonProxy.UpdateLeaveReasonModelAsync(ItemModel)
                UpdateProgress += 1
                If Response.Success Then
                    Response = Await AfterUpdateUserCodeAsync()
                    If Response.Success Then
                        ' Modified is cleared only after both the server update and the
                        ' after-update hook succeed; a failure leaves the record marked as
                        ' modified.
                        Modified = False
                        Dim LKLeaveReasonViewModelCollection As LKLeaveReasonViewModelCollection = Nothing
                        ' The console's current lookup collection is used only if it holds
                        ' leave-reason lookups; otherwise Nothing is passed, and the lookup list
                        ' is left alone.
                        If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKLeaveReasonViewModelCollection Then
                            LKLeaveReasonViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If
                        ' The lookup sync reads the item's WasAdded, WasModified and WasDeleted
                        ' state from this save, so it runs before AcceptAllChanges is called.
                        Await UpdateLKDataAsync(LeaveReasonProxy, LKLeaveReasonViewModelCollection)
                        If LKLeaveReasonViewModelCollection IsNot Nothing Then LKLeaveReasonViewModelCollection.RefreshLookupList()
                        ' Raising LKViewModel makes bindings re-read the lookup after the list may
                        ' have replaced or refreshed it.
                        RaisePropertyChanged("LKViewModel")
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            If Response.Success Then Response = Await AfterUpdateProcessUserCodeAsync()
        End If
        Return Response
    End Function

    ''' <summary>
    ''' After a save, this mirrors the record into the sync store and into the on-screen lookup
    ''' list. For an added or modified item it writes a snapshot and then fetches the fresh lookup
    ''' row from the server. For a deleted item it removes the lookup entry first, then deletes from
    ''' the sync store.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal LeaveReasonProxy As LeaveReasonProxy,
                                            ByVal LKLeaveReasonViewModelCollection As LKLeaveReasonViewModelCollection) As Task
        If ItemModel.WasAddedOrModified() Then
            ' The snapshot is built from this view model's properties, which read from ItemModel,
            ' so it carries the values just saved.
            Dim LKLeaveReasonModel As New LeaveReasonModel With
            {
                .LeaveReason = LeaveReason,
                .LeaveReasonDsc = LeaveReasonDsc,
                .ApplyToTuition = ApplyToTuition,
                .ApplyToGroupMemberships = ApplyToGroupMemberships,
                .ApplyToHires = ApplyToHires,
                .ApplyToEvents = ApplyToEvents,
                .ApplyToAuditions = ApplyToAuditions,
                .ApplyToExams = ApplyToExams,
                .ApplyToStudies = ApplyToStudies
            }
            LKLeaveReasonModel.Archive = Archive
            Await LeaveReasonProxy.UpdateLeaveReasonToSyncAsync(True, LKLeaveReasonModel)
            If LKLeaveReasonViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched again from the server rather than built locally. If
                ' the fetch fails or returns no model, the list is left unchanged.
                Dim NewLeaveReasonLookupItem As ServerLKModelReplyContext(Of LKLeaveReasonModel) =
                    Await LeaveReasonProxy.LeaveReasonLookupItemAsync(LeaveReason)
                If NewLeaveReasonLookupItem.Success AndAlso NewLeaveReasonLookupItem.Model IsNot Nothing Then
                    Dim NewLKLeaveReasonModel As LKLeaveReasonModel = NewLeaveReasonLookupItem.Model
                    ' A new record is appended to the list and made current. For an existing
                    ' record, the matching entry has its model swapped in place, so its position
                    ' and selection stay the same.
                    If ItemModel.WasAdded() Then
                        If LKLeaveReasonViewModelCollection.VMLK IsNot Nothing Then
                            Dim NewLKLeaveReasonViewModel As New LKLeaveReasonViewModel With
                            {
                                .LKLeaveReasonModel = NewLKLeaveReasonModel
                            }
                            LKLeaveReasonViewModelCollection.VMLK.Add(NewLKLeaveReasonViewModel)
                            Await LKLeaveReasonViewModelCollection.SetCurrentLKViewModelAsync(NewLKLeaveReasonViewModel)
                        End If
                    Else
                        If LKLeaveReasonViewModelCollection IsNot Nothing AndAlso LKLeaveReasonViewModelCollection.VMLK IsNot Nothing Then
                            Dim IVM As LKLeaveReasonViewModel =
                                LKLeaveReasonViewModelCollection.VMLK.Where(Function(x) x.ID = LeaveReason).FirstOrDefault()
                            If IVM IsNot Nothing Then IVM.LKLeaveReasonModel = NewLKLeaveReasonModel
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted() Then
            Dim VM As LKLeaveReasonViewModel = Nothing
            If LKLeaveReasonViewModelCollection IsNot Nothing Then
                VM = LKLeaveReasonViewModelCollection.VMLK.Where(Function(x) x.ID = LeaveReason).FirstOrDefault()
                ' Captures the lookup model of the entry about to be removed; Nothing when no
                ' entry matches.
                Dim LKLeaveReasonModel As LKLeaveReasonModel = If(VM Is Nothing, Nothing, VM.LKLeaveReasonModel)
                LKLeaveReasonViewModelCollection.VMLK.Remove(VM)
                ' The filtered list is checked after removal. When it is empty the current lookup
                ' is cleared; otherwise the selection is reset with -1.
                If LKLeaveReasonViewModelCollection.VMFilteredLK.Count() = 0 Then
                    Await LKLeaveReasonViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKLeaveReasonViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The sync-store delete runs whether or not a lookup collection was supplied.
            Await LeaveReasonProxy.DeleteLeaveReasonToSyncAsync(True, LeaveReason)
        End If

    End Function

    ''' <summary>
    ''' Overload for callers with no lookup list: it does the same sync-store writes and touches no
    ''' on-screen collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal LeaveReasonProxy As LeaveReasonProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim LKLeaveReasonModel As New LeaveReasonModel With
            {
                .LeaveReason = LeaveReason,
                .LeaveReasonDsc = LeaveReasonDsc,
                .ApplyToTuition = ApplyToTuition,
                .ApplyToGroupMemberships = ApplyToGroupMemberships,
                .ApplyToHires = ApplyToHires,
                .ApplyToEvents = ApplyToEvents,
                .ApplyToAuditions = ApplyToAuditions,
                .ApplyToExams = ApplyToExams,
                .ApplyToStudies = ApplyToStudies
            }
            LKLeaveReasonModel.Archive = Archive
            Await LeaveReasonProxy.UpdateLeaveReasonToSyncAsync(True, LKLeaveReasonModel)
        ElseIf ItemModel.WasDeleted() Then
            Await LeaveReasonProxy.DeleteLeaveReasonToSyncAsync(True, LeaveReason)
        End If
    End Function

    ''' <summary>
    ''' There are no lookups to load; it only marks them as loaded and returns an already completed
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Stores the ID first, because the other overload loads the record by the ID property.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports that no reload is needed, a new ServerReplyContext is
        ' returned and nothing is fetched.
        If Await UpdateRequiredAsync() Then
            LookupsLoaded = Await LoadLookupsAsync()
            BeforeGetItem()
            Dim GetLeaveReasonReply As ServerModelReplyContext(Of LeaveReasonModel) = Await New LeaveReasonProxy(UseMaster, False).GetLeaveReasonModelAsync(ID)
            If GetLeaveReasonReply.Success() Then
                ' A successful reply with no model is turned into a failure whose message names
                ' the requested ID, such as "LeaveReason with ID 3f2a… not found".
                If GetLeaveReasonReply.Model Is Nothing Then
                    GetLeaveReasonReply.ResultInformation = ""
                    GetLeaveReasonReply.Success = False
                    GetLeaveReasonReply.ErrorContext = New ErrorContext($"LeaveReason with ID {ID} not found", "", "")
                    Return GetLeaveReasonReply.ToServerReplyContext
                End If
                ' ItemModel is assigned before the linked tables and the after-get hook run, so
                ' they see the new record. Modified is reset last, so loading does not count as an
                ' edit.
                ItemModel = GetLeaveReasonReply.Model
                Await LoadLinkedTablesAsync()
                Await AfterGetItemAsync()
                Modified = False
            End If
            Return GetLeaveReasonReply.ToServerReplyContext
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Loads only the lookup form, and only when none is loaded yet; otherwise it returns a new
    ''' ServerReplyContext and makes no call. On failure the server reply is returned and
    ''' LKViewModel stays Nothing.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        Dim GetLKLeaveReasonModelReply As ServerLKModelReplyContext(Of LKLeaveReasonModel)
        If LKViewModel Is Nothing Then
            ' The proxy is disposed by the Using block once the reply has been read.
            Using LeaveReasonProxy As New LeaveReasonProxy(UseMaster, False)
                GetLKLeaveReasonModelReply = Await LeaveReasonProxy.LeaveReasonLookupItemAsync(ID)
                If GetLKLeaveReasonModelReply.Success Then
                    LKViewModel = New LKLeaveReasonViewModel With {.LKLeaveReasonModel = GetLKLeaveReasonModelReply.Model}
                    Await LoadLookupsAsync()
                End If
                Return GetLKLeaveReasonModelReply
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' This record has no linked tables, so it returns a new ServerReplyContext without loading
    ''' anything.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

End Class
