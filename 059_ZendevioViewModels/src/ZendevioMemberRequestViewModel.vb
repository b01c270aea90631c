' Exposes one member-request record to a bound UI by wrapping a ZendevioMemberRequestModel held in
' the base class's ItemModelBase. Each column gets a value property plus Label, Visible and
' ToolTip companions, and some also get Formatted or IsChecked. Value setters write into the
' model, then mark the model, the item and, when attached, the parent collection as modified, and
' report the old value through PropertyModified. Companion properties ask user-code hooks first
' and fall back to built-in defaults. GetItemAsync fetches a record by ID through
' ZendevioMemberRequestProxy and then refreshes every binding, while SaveDataAsync wraps the proxy
' update in before and after user-code steps.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy

Partial Public Class ZendevioMemberRequestViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Casts the base class's stored list collection, so it yields Nothing for an item built
    ''' without a collection; CType throws if the stored collection is of another type.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ZendevioMemberRequestViewModelCollection
        Get
            Return CType(ParentListCollection, ZendevioMemberRequestViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over the base's ItemModelBase; assigning here swaps the wrapped record but raises
    ''' no notifications and leaves Modified alone, so callers such as GetItemAsync raise those
    ''' themselves.
    ''' </summary>
    Public Property ItemModel() As ZendevioMemberRequestModel
        Get
            Return CType(MyBase.ItemModelBase, ZendevioMemberRequestModel)
        End Get
        Set(ByVal value As ZendevioMemberRequestModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable column, so a request that has not been handled holds no value here.
    ''' </summary>
    <VSEditor("tblZendevioMemberRequest", "ProcessedByZendevioID")>
    Public Property ProcessedByZendevioID() As Guid?
        Get
            ' In the designer a fixed sample value is returned so bound controls have something to
            ' show without a loaded record.
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.ProcessedByZendevioID Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ProcessedByZendevioID
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' With no record wrapped, the assignment is dropped without changing any flag or
            ' raising any notification.
            If (ItemModel Is Nothing) Then
                Exit Property 'Do not allow setting values when row is null
            End If

            ' The prior value is captured before the write so PropertyModified can report what it
            ' changed from.
            Dim oldValue As Guid? = ItemModel.ProcessedByZendevioID
            If ChangePropertyValue(ItemModel.ProcessedByZendevioID, value, "ProcessedByZendevioID") Then
                RaisePropertyChanged()
                ' In EndUser view mode, ProcessedByZendevioID_Visible depends on whether a value
                ' is present, so it must be re-evaluated whenever the value changes.
                RaisePropertyChanged("ProcessedByZendevioID_Visible")
            End If
            ' These flag updates run whatever ChangePropertyValue returns, so assigning the value
            ' already held still marks the model, the item and an attached parent collection as
            ' modified.
            ItemModel.MarkAsModified()
            ' Only attached items push dirtiness up to the collection, matching the constructor,
            ' which registers only attached items in VmList.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ProcessedByZendevioID", oldValue)
        End Set
    End Property

    Public ReadOnly Property ProcessedByZendevioID_Label() As String
        Get
            Dim ValueDsc As String = ""
            ' UserGetLabelDsc fills ValueDsc and returns True when user code supplies a label;
            ' otherwise the language table is looked up by the column name, with the readable
            ' caption given as the second argument.
            If UserGetLabelDsc("ProcessedByZendevioID", ValueDsc) = False Then
                Return ZendevioLanguage.GetLanguageString("ProcessedByZendevioID", "Processed By Zendevio ID")
            Else
                Return ValueDsc
            End If
        End Get
    End Property

    Public Property ProcessedByZendevioID_IsChecked() As Boolean
        Get
            Return ProcessedByZendevioID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ProcessedByZendevioID.HasValue
            ' Unchecking clears the value through the ProcessedByZendevioID setter, so the usual
            ' modified flags and its own notifications fire; checking assigns nothing, so the
            ' value stays empty until one is entered.
            If value = False Then
                ProcessedByZendevioID = Nothing
            Else
            End If
            RaisePropertyChanged()
            RaisePropertyChanged("ProcessedByZendevioID_Visible")
            ' Reports the previous checked state, taken from HasValue before any change.
            PropertyModified("ProcessedByZendevioID_IsChecked", oldValue)
        End Set
    End Property

    Public ReadOnly Property ProcessedByZendevioID_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility lets user code force the field shown or hidden; only Default
            ' applies the built-in rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("ProcessedByZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' In EndUser mode an empty field is hidden; every other view mode shows it
                    ' whether or not it has a value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EndUser Then
                        If ProcessedByZendevioID.HasValue = False Then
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

    Public ReadOnly Property ProcessedByZendevioID_ToolTip() As String
        Get
            ' An empty result, or Nothing, which VB string equality treats as equal to "", means
            ' no custom tooltip, so the generic prompt is shown.
            Dim ToolTipStr As String = UserDefinedToolTip("ProcessedByZendevioID")
            If ToolTipStr = "" Then
                Return "Enter ProcessedByZendevioID"
            Else
                Return ToolTipStr
            End If
        End Get
    End Property

    Public ReadOnly Property ProcessedDate_Formatted() As String
        Get
            Dim UserValue As String = ""
            ' User code can supply the whole display string; otherwise a missing date shows as an
            ' empty string.
            If UserGetFormattedValue("ProcessedDate", UserValue) = False Then
                If ProcessedDate Is Nothing Then
                    Return ""
                Else
                    ' Shows a two-digit day, the UI culture's abbreviated month name and a
                    ' two-digit year, with no time part; the UI culture, not the formatting
                    ' culture, chooses the month names.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessedDate)
                End If
            Else
                Return UserValue
                End If
        End Get
    End Property

    <VSEditor("tblZendevioMemberRequest", "ProcessedDate")>
    Public Property ProcessedDate() As Date?
        Get
            ' The string literal is converted implicitly to a Date to serve as the designer
            ' sample.
            If (Bootstrapper.IsDesignMode = True) Then
                Return "01-Jan-2000"
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.ProcessedDate Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ProcessedDate
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If (ItemModel Is Nothing) Then
                Exit Property 'Do not allow setting values when row is null
            End If

            Dim oldValue As Date? = ItemModel.ProcessedDate
            If ChangePropertyValue(ItemModel.ProcessedDate, value, "ProcessedDate") Then
                RaisePropertyChanged()
                ' ProcessedDate_Formatted and ProcessedDate_Visible are both derived from this
                ' value, so they are re-announced whenever it actually changes.
                RaisePropertyChanged("ProcessedDate_Formatted")
                RaisePropertyChanged("ProcessedDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ProcessedDate", oldValue)
        End Set
    End Property

    Public ReadOnly Property ProcessedDate_Label() As String
        Get
            Dim ValueDsc As String = ""
            If UserGetLabelDsc("ProcessedDate", ValueDsc) = False Then
                Return ZendevioLanguage.GetLanguageString("ProcessedDate", "Processed Date")
            Else
                Return ValueDsc
            End If
        End Get
    End Property

    Public Property ProcessedDate_IsChecked() As Boolean
        Get
            Return ProcessedDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ProcessedDate.HasValue
            If value = False Then
                ProcessedDate = Nothing
            Else
                ' Checking the box stamps today's local date with the time cut to midnight,
                ' assigned through the ProcessedDate setter so it is tracked like any other edit.
                ProcessedDate = Now.Date
            End If
            RaisePropertyChanged()
            RaisePropertyChanged("ProcessedDate_Visible")
            PropertyModified("ProcessedDate_IsChecked", oldValue)
        End Set
    End Property

    Public ReadOnly Property ProcessedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProcessedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' End users see the field only once a processed date exists; other view modes
                    ' always show it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EndUser Then
                        If ProcessedDate.HasValue = False Then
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

    Public ReadOnly Property ProcessedDate_ToolTip() As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("ProcessedDate")
            If ToolTipStr = "" Then
                Return "Enter ProcessedDate"
            Else
                Return ToolTipStr
            End If
        End Get
    End Property

    Public ReadOnly Property RequestDateTime_Formatted() As String
        Get
            Dim UserValue As String = ""
            If UserGetFormattedValue("RequestDateTime", UserValue) = False Then
                ' RequestDateTime is not nullable, so there is no empty case here; the pattern
                ' keeps only the date part even though the column can carry a time.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDateTime)
            Else
                Return UserValue
                End If
        End Get
    End Property

    <VSEditor("tblZendevioMemberRequest", "RequestDateTime")>
    Public Property RequestDateTime() As Date
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "01-Jan-2000"
            End If

            ' Without a record the getter returns Nothing, which for a Date is the type's default
            ' value rather than a null.
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestDateTime
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            ' Unlike the nullable columns, this setter always receives a concrete Date, so an edit
            ' can replace the timestamp but never clear it.
            If (ItemModel Is Nothing) Then
                Exit Property 'Do not allow setting values when row is null
            End If

            Dim oldValue As Date = ItemModel.RequestDateTime
            If ChangePropertyValue(ItemModel.RequestDateTime, value, "RequestDateTime") Then
                RaisePropertyChanged()
                RaisePropertyChanged("RequestDateTime_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("RequestDateTime", oldValue)
        End Set
    End Property

    Public ReadOnly Property RequestDateTime_Label() As String
        Get
            Dim ValueDsc As String = ""
            If UserGetLabelDsc("RequestDateTime", ValueDsc) = False Then
                Return ZendevioLanguage.GetLanguageString("RequestDateTime", "Request Date Time")
            Else
                Return ValueDsc
            End If
        End Get
    End Property

    Public ReadOnly Property RequestDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EndUser Then
                        ' Comparing to Nothing tests for Date's default value, so an end user sees
                        ' the field only when a real timestamp is present.
                        If RequestDateTime = Nothing Then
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

    Public ReadOnly Property RequestDateTime_ToolTip() As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("RequestDateTime")
            If ToolTipStr = "" Then
                Return "Enter RequestDateTime"
            Else
                Return ToolTipStr
            End If
        End Get
    End Property

    Public ReadOnly Property RequestStatus_Formatted() As String
        Get
            Dim UserValue As String = ""
            If UserGetFormattedValue("RequestStatus", UserValue) = False Then
                If RequestStatus Is Nothing Then
                    Return ""
                Else
                    ' Maps the one-character status codes to display text, for example "R" gives
                    ' "Rejected"; any code other than A, N or R shows as an empty string rather
                    ' than the raw code.
                    Select Case RequestStatus
                        Case "A"
                            Return "Accepted"
                        Case "N"
                            Return "New Request"
                        Case "R"
                            Return "Rejected"
                        Case Else
                            Return ""
                    End Select
                End If
            Else
                Return UserValue
                End If
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 fits the single-character codes decoded in RequestStatus_Formatted.
    ''' </summary>
    <VSEditor("tblZendevioMemberRequest", "RequestStatus", MaxLength:=1)>
    Public Property RequestStatus() As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                ' Design mode shows the "A" code so the designer renders a status.
                Return "A"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestStatus
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is rejected before the record check, so this property can never clear the
            ' status; an empty string is still accepted and passed on.
            If (value Is Nothing) Then
                Exit Property 'Don't allow to set not nullable property to nothing
            End If
            If (ItemModel Is Nothing) Then
                Exit Property 'Do not allow setting values when row is null
            End If

            Dim oldValue As String = ItemModel.RequestStatus
            If ChangePropertyValue(ItemModel.RequestStatus, value, "RequestStatus") Then
                RaisePropertyChanged()
                ' The display text depends on the code, so it is re-announced with every real
                ' change.
                RaisePropertyChanged("RequestStatus_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("RequestStatus", oldValue)
        End Set
    End Property

    Public ReadOnly Property RequestStatus_Label() As String
        Get
            Dim ValueDsc As String = ""
            If UserGetLabelDsc("RequestStatus", ValueDsc) = False Then
                Return ZendevioLanguage.GetLanguageString("RequestStatus", "Request Status")
            Else
                Return ValueDsc
            End If
        End Get
    End Property

    Public ReadOnly Property RequestStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EndUser Then
                        ' VB compares Nothing as equal to "", so both a missing and an empty
                        ' status hide the field for end users.
                        If RequestStatus = "" Then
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

    ''' <summary>
    ''' Per-option visibility for the three status choices, each keyed as RequestStatus_ plus the
    ''' option name so user code can hide a single choice; under Default the option is shown in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property RequestStatus_Accepted_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestStatus_Accepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Accepted option, for the "N" status choice.
    ''' </summary>
    Public ReadOnly Property RequestStatus_NewRequest_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestStatus_NewRequest")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule again, for the "R" status choice.
    ''' </summary>
    Public ReadOnly Property RequestStatus_Rejected_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestStatus_Rejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestStatus_ToolTip() As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("RequestStatus")
            If ToolTipStr = "" Then
                Return "Enter RequestStatus"
            Else
                Return ToolTipStr
            End If
        End Get
    End Property

    <VSEditor("tblZendevioMemberRequest", "ZendevioGroup")>
    Public Property ZendevioGroup() As Guid
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' Outside design mode the value comes straight from the model; only a missing
                ' record yields Nothing, which for a Guid is the type's default value.
                Return ItemModel.ZendevioGroup
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If (ItemModel Is Nothing) Then
                Exit Property 'Do not allow setting values when row is null
            End If

            Dim oldValue As Guid = ItemModel.ZendevioGroup
            If ChangePropertyValue(ItemModel.ZendevioGroup, value, "ZendevioGroup") Then
                ' Nothing else derives from this column, so only its own change is announced.
                RaisePropertyChanged()
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ZendevioGroup", oldValue)
        End Set
    End Property

    Public ReadOnly Property ZendevioGroup_Label() As String
        Get
            Dim ValueDsc As String = ""
            If UserGetLabelDsc("ZendevioGroup", ValueDsc) = False Then
                Return ZendevioLanguage.GetLanguageString("ZendevioGroup", "Zendevio Group")
            Else
                Return ValueDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Both branches return True, so under Default the field is shown in every view
                    ' mode whether or not a value is set.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EndUser Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioGroup_ToolTip() As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("ZendevioGroup")
            If ToolTipStr = "" Then
                Return "Enter ZendevioGroup"
            Else
                Return ToolTipStr
            End If
        End Get
    End Property

    <VSEditor("tblZendevioMemberRequest", "ZendevioID")>
    Public Property ZendevioID() As Guid
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioID
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If (ItemModel Is Nothing) Then
                Exit Property 'Do not allow setting values when row is null
            End If

            Dim oldValue As Guid = ItemModel.ZendevioID
            If ChangePropertyValue(ItemModel.ZendevioID, value, "ZendevioID") Then
                RaisePropertyChanged()
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ZendevioID", oldValue)
        End Set
    End Property

    Public ReadOnly Property ZendevioID_Label() As String
        Get
            Dim ValueDsc As String = ""
            If UserGetLabelDsc("ZendevioID", ValueDsc) = False Then
                Return ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            Else
                Return ValueDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' As with ZendevioGroup, the Default rule never hides this field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EndUser Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioID_ToolTip() As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("ZendevioID")
            If ToolTipStr = "" Then
                Return "Enter ZendevioID"
            Else
                Return ToolTipStr
            End If
        End Get
    End Property

    ''' <summary>
    ''' This column is the key the parameterless GetItemAsync passes to the proxy when reloading the
    ''' record.
    ''' </summary>
    <VSEditor("tblZendevioMemberRequest", "ZendevioMemberRequest")>
    Public Property ZendevioMemberRequest() As Guid
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioMemberRequest
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If (ItemModel Is Nothing) Then
                Exit Property 'Do not allow setting values when row is null
            End If

            Dim oldValue As Guid = ItemModel.ZendevioMemberRequest
            If ChangePropertyValue(ItemModel.ZendevioMemberRequest, value, "ZendevioMemberRequest") Then
                RaisePropertyChanged()
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ZendevioMemberRequest", oldValue)
        End Set
    End Property

    Public ReadOnly Property ZendevioMemberRequest_Label() As String
        Get
            Dim ValueDsc As String = ""
            If UserGetLabelDsc("ZendevioMemberRequest", ValueDsc) = False Then
                Return ZendevioLanguage.GetLanguageString("ZendevioMemberRequest", "Zendevio Member Request")
            Else
                Return ValueDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioMemberRequest_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioMemberRequest")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EndUser Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioMemberRequest_ToolTip() As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("ZendevioMemberRequest")
            If ToolTipStr = "" Then
                Return "Enter ZendevioMemberRequest"
            Else
                Return ToolTipStr
            End If
        End Get
    End Property

    ''' <summary>
    ''' Passes through to the parent collection; a standalone item with no collection answers
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through as ParentUpdateableViewModel, for the container view model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' ParentListCollection is stored first because the ParentCollection property read a few lines
    ''' later only casts it. When Attach is True the collection passed in must not be Nothing, since
    ''' the item adds itself to its VmList.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ZendevioMemberRequestViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel,
                     Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                     Optional ByVal ComplexViewModel As Boolean = True)
        MyBase.New()
        MyBase.ParentListCollection = ParentCollection
        MyBase.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Inside the constructor the parameter shadows the property, so Me.ParentCollection here
        ' reads the collection just stored in the base.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, which happen
        ' last, once the collection, model, lookup view model and flags are all in place.
        ItemTypeDsc = "ZendevioMemberRequests"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property ZendevioMemberRequestViewModel_DesignMode() As ZendevioMemberRequestViewModel
        Get
            ' Because Attach is True the throwaway collection receives the item in its VmList; the
            ' model starts as Nothing and is then replaced by a new empty model so designer
            ' bindings have a record to read.
            Dim vm As New ZendevioMemberRequestViewModel(New ZendevioMemberRequestViewModelCollection(), True, Nothing, Nothing, True)
            Dim md As New ZendevioMemberRequestModel()
            vm.ItemModelBase = md
            Return vm
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Fetches only when no record is wrapped; a loaded record is kept and a fresh
        ' ServerReplyContext is returned without a server call.
        If ItemModel Is Nothing Then
            ' With no model, the parameterless GetItemAsync reads ZendevioMemberRequest, whose
            ' getter then returns Nothing, so the lookup runs with the Guid type's default value
            ' as the ID.
            Return Await GetItemAsync()
        End If
        Return New ServerReplyContext
    End Function

    ' This procedure get record from the data base
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID comes from the currently held record's ZendevioMemberRequest value.
        Return Await GetItemAsync(ZendevioMemberRequest, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The dependants mask is stored before anything else so later steps in the load can read
        ' it; if UpdateRequiredAsync says no fetch is needed, an empty reply returns and the
        ' current record stays.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If

        ' A standalone item loads its own lookups; an item inside a collection skips this step
        ' here.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        ' A new proxy is built for each fetch, with UseMaster passed to its constructor.
        Dim sr = Await New ZendevioMemberRequestProxy(UseMaster).GetZendevioMemberRequestAsync(ID)

        If sr.Success Then
            ' A successful call that finds no record is turned into a failure whose ErrorContext
            ' names the missing ID, and the wrapped record is left as it was.
            If sr.Model Is Nothing Then
                sr.ResultInformation = ""
                sr.Success = False
                sr.ErrorContext = New ErrorContext($"ZendevioMemberRequest with ID {ID} not found", "", "")
                Return sr.ToServerReplyContext
            Else
                ItemModel = sr.Model
            End If

            ' Linked tables load, and the after-hook runs, only once the new model is in place.
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' An empty property name follows the INotifyPropertyChanged convention that every
            ' property changed, which is needed because assigning ItemModel raises nothing itself.
            RaisePropertyChanged(String.Empty)
            ' A freshly fetched record matches the store, so the item is marked clean; the parent
            ' collection's Modified flag is not touched.
            Modified = False
        End If

        ' On failure the reply is passed through unchanged and ItemModel keeps its previous value.
        Return sr.ToServerReplyContext

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables exist for this record, so a fresh reply is returned at once.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Called by GetItemAsync after each successful fetch; with nothing linked it completes
        ' immediately.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ' This procedure save the data in the database
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each stage runs only when the one before succeeded, and the first failing stage's reply
        ' is returned as is.
        Dim Sr As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If Sr.Success Then
            ' The whole wrapped ItemModel is sent to the proxy update.
            Sr = Await New ZendevioMemberRequestProxy(UseMaster).UpdateZendevioMemberRequestAsync(ItemModel)
            If Sr.Success Then
                Sr = Await AfterUpdateUserCodeAsync()
                If Sr.Success Then
                    ' Modified is cleared only after the after-update hook also succeeds, so a
                    ' failure there leaves the item flagged even though the server update already
                    ' went through.
                    Modified = False
                End If
            End If
        End If

        Return Sr
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' No lookups exist here, so the flag is set and True is returned at once; GetItemAsync
        ' also stores that result in LookupsLoaded.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
