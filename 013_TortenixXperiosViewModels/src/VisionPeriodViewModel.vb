' Wraps one vision-period record, a Guid key with description, focus and from/to dates, as a
' bindable view model built on RecordCardBaseViewModel. Each column property reads from ItemModel
' when a full record is loaded and otherwise from the lighter lookup view model, and each has
' companion label, visibility, tooltip and formatted-text properties. Those companions first ask
' user-code hooks and then fall back to language strings or built-in defaults. GetItemAsync loads
' the record through VisionPeriodProxy. SaveDataAsync runs user-code hooks around the proxy
' update, then pushes the same data to the sync store and patches the shared lookup list so other
' screens see the change.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Threading

''' <summary>
''' The generic argument fixes the type of ItemModel used by every column property below, and the
''' base class supplies the hooks and the change tracking they call.
''' </summary>
Public Class VisionPeriodViewModel
    Inherits RecordCardBaseViewModel(Of VisionPeriodModel)


#Region "View Model Variables"

#Region "Model Column List"


    ''' <summary>
    ''' The getter prefers the loaded ItemModel, then falls back to the lookup view model's "Focus"
    ''' column, so a row known only from a lookup list still shows its text; with neither it returns
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblVisionPeriod", "Focus", MaxLength:=255)> _
    Public Property Focus() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Focus Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Focus
            ElseIf LKVisionPeriodViewModel IsNot Nothing Then
                Return LKVisionPeriodViewModel.GetValue(Of String)("Focus")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value and a missing ItemModel are both ignored, so this setter cannot
            ' clear the field to Nothing, and it does nothing before a record is loaded.
            If value IsNot Nothing AndAlso (ItemModel IsNot Nothing) Then
                Dim oldValue = ItemModel.Focus
                If ChangePropertyValue(ItemModel.Focus, value, "Focus") Then
                    RaisePropertyChanged("Focus")
                End If
                ' This runs whether or not ChangePropertyValue reported a change, always passing
                ' the value held before the assignment.
                PropertyModified("Focus", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label that is used connected with the View property Focus
    ''' </summary>
    Public ReadOnly Property Focus_Label As String
        Get
            Dim s = ""
            ' UserGetLabelDsc fills s and returns True when user code supplies a label; only on
            ' False is the language table consulted, keyed by the column name with the English
            ' text as default.
            If UserGetLabelDsc("Focus", s) = False Then
                Return XperiosLanguage.GetLanguageString("Focus", "Focus")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility property that is used in connection with the visibility of the View property Focus
    ''' </summary>
    Public ReadOnly Property Focus_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code wins outright; only Notspecified falls
            ' through to the view-mode rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Focus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read-only ViewMode an empty field is hidden, while every other mode shows
                    ' it so it can be filled in.
                    Select Case ViewMode
                        Case ViewModeEnum.ViewMode
                            ' VB string comparison treats Nothing as equal to "", so a Focus of
                            ' Nothing also hides the field in ViewMode.
                            If (Focus = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ToolTip used  in connection with the View property Focus
    ''' </summary>
    Public ReadOnly Property Focus_ToolTip As String
        Get
            ' An empty user tooltip, not only a missing one, triggers the fallback to the language
            ' string.
            Dim disp = UserDefinedToolTip("Focus")
            If disp = "" Then
                disp = XperiosLanguage.GetLanguageString("Focus_ToolTip", "Enter Focus")
            End If
            Return disp
        End Get
    End Property
    ''' <summary>
    ''' FromDate_Formatted used in connection with the View property FromDate
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim s = ""
            If UserGetFormattedValue("FromDate", s) = False Then
                ' Without a user-formatted value the date is rendered as two-digit day,
                ' abbreviated month name from the current UI culture, and two-digit year.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblVisionPeriod", "FromDate")> _
    Public Property FromDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.FromDate
            ElseIf LKVisionPeriodViewModel IsNot Nothing Then
                ' DateTime.MinValue is the "no date" marker here and in FromDate_Visible, which
                ' hides the field in ViewMode when the value equals it.
                Return LKVisionPeriodViewModel.GetValue(Of DateTime)("FromDate")
            End If
            Return DateTime.MinValue
        End Get
        Set(value As DateTime)
            ' Unlike the string setters there is no Nothing check, since DateTime is a value type;
            ' the only guard is that a record is loaded.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.FromDate
                If (ChangePropertyValue(ItemModel.FromDate, value, "FromDate")) Then
                        RaisePropertyChanged("FromDate")
                        ' FromDate_Formatted is computed from FromDate, so it must be re-announced
                        ' for bound displays to refresh.
                        RaisePropertyChanged("FromDate_Formatted")
                    End If
                    PropertyModified("FromDate", oldValue, True)
                End If
        End Set
    End Property
    ''' <summary>
    ''' Label that is used connected with the View property FromDate
    ''' </summary>
    Public ReadOnly Property FromDate_Label As String
        Get
            Dim s = ""
            If UserGetLabelDsc("FromDate", s) = False Then
                Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility property that is used in connection with the visibility of the View property FromDate
    ''' </summary>
    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ViewMode
                            ' A date of DateTime.MinValue counts as empty, which is also what the
                            ' getter returns when neither model is present.
                            If (FromDate = DateTime.MinValue) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ToolTip used  in connection with the View property FromDate
    ''' </summary>
    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Dim disp = UserDefinedToolTip("FromDate")
            If disp = "" Then
                disp = XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date")
            End If
            Return disp
        End Get
    End Property
    ''' <summary>
    ''' ToDate_Formatted used in connection with the View property ToDate
    ''' </summary>
    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim s = ""
            If UserGetFormattedValue("ToDate", s) = False Then
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblVisionPeriod", "ToDate")> _
    Public Property ToDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ToDate
            ElseIf LKVisionPeriodViewModel IsNot Nothing Then
                Return LKVisionPeriodViewModel.GetValue(Of DateTime)("ToDate")
            End If
            Return DateTime.MinValue
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ToDate
                If (ChangePropertyValue(ItemModel.ToDate, value, "ToDate")) Then
                        RaisePropertyChanged("ToDate")
                        ' ToDate_Formatted depends on ToDate, so both notifications are raised
                        ' together.
                        RaisePropertyChanged("ToDate_Formatted")
                    End If
                    PropertyModified("ToDate", oldValue, True)
                End If
        End Set
    End Property
    ''' <summary>
    ''' Label that is used connected with the View property ToDate
    ''' </summary>
    Public ReadOnly Property ToDate_Label As String
        Get
            Dim s = ""
            If UserGetLabelDsc("ToDate", s) = False Then
                Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility property that is used in connection with the visibility of the View property ToDate
    ''' </summary>
    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ViewMode
                            If (ToDate = DateTime.MinValue) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ToolTip used  in connection with the View property ToDate
    ''' </summary>
    Public ReadOnly Property ToDate_ToolTip As String
        Get
            Dim disp = UserDefinedToolTip("ToDate")
            If disp = "" Then
                disp = XperiosLanguage.GetLanguageString("ToDate_ToolTip", "Enter To Date")
            End If
            Return disp
        End Get
    End Property


    ''' <summary>
    ''' The record key; when only the lookup view model is present, it is read from that model's
    ''' "ID" column rather than a column named VisionPeriod.
    ''' </summary>
    <VSEditor("tblVisionPeriod", "VisionPeriod")> _
    Public Property VisionPeriod() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionPeriod
            ElseIf LKVisionPeriodViewModel IsNot Nothing Then
                Return LKVisionPeriodViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.VisionPeriod
                If (ChangePropertyValue(ItemModel.VisionPeriod, value, "VisionPeriod")) Then
                    RaisePropertyChanged("VisionPeriod")
                End If
                PropertyModified("VisionPeriod", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label that is used connected with the View property VisionPeriod
    ''' </summary>
    Public ReadOnly Property VisionPeriod_Label As String
        Get
            Dim s = ""
            If UserGetLabelDsc("VisionPeriod", s) = False Then
                Return XperiosLanguage.GetLanguageString("VisionPeriod", "Vision Period")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility property that is used in connection with the visibility of the View property VisionPeriod
    ''' </summary>
    Public ReadOnly Property VisionPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both view-mode branches return True, so the key field is shown whenever user
                    ' code leaves visibility unspecified.
                    Select Case ViewMode
                        Case ViewModeEnum.ViewMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ToolTip used  in connection with the View property VisionPeriod
    ''' </summary>
    Public ReadOnly Property VisionPeriod_ToolTip As String
        Get
            Dim disp = UserDefinedToolTip("VisionPeriod")
            If disp = "" Then
                disp = XperiosLanguage.GetLanguageString("VisionPeriod_ToolTip", "Enter Vision Period")
            End If
            Return disp
        End Get
    End Property


    <VSEditor("tblVisionPeriod", "VisionPeriodDsc", MaxLength:=100)> _
    Public Property VisionPeriodDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VisionPeriodDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionPeriodDsc
            ElseIf LKVisionPeriodViewModel IsNot Nothing Then
                Return LKVisionPeriodViewModel.GetValue(Of String)("VisionPeriodDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with Focus, Nothing is never written and the value is only stored once ItemModel
            ' exists.
            If value IsNot Nothing AndAlso (ItemModel IsNot Nothing) Then
                Dim oldValue = ItemModel.VisionPeriodDsc
                If ChangePropertyValue(ItemModel.VisionPeriodDsc, value, "VisionPeriodDsc") Then
                    RaisePropertyChanged("VisionPeriodDsc")
                End If
                PropertyModified("VisionPeriodDsc", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label that is used connected with the View property VisionPeriodDsc
    ''' </summary>
    Public ReadOnly Property VisionPeriodDsc_Label As String
        Get
            Dim s = ""
            If UserGetLabelDsc("VisionPeriodDsc", s) = False Then
                Return XperiosLanguage.GetLanguageString("VisionPeriodDsc", "Vision Period")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility property that is used in connection with the visibility of the View property VisionPeriodDsc
    ''' </summary>
    Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriodDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ViewMode
                            ' The description is hidden in ViewMode when it is "" or Nothing.
                            If (VisionPeriodDsc = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ToolTip used  in connection with the View property VisionPeriodDsc
    ''' </summary>
    Public ReadOnly Property VisionPeriodDsc_ToolTip As String
        Get
            Dim disp = UserDefinedToolTip("VisionPeriodDsc")
            If disp = "" Then
                disp = XperiosLanguage.GetLanguageString("VisionPeriodDsc_ToolTip", "Enter Vision Period")
            End If
            Return disp
        End Get
    End Property

#End Region

#Region "Model Complex Column List"

#End Region

#End Region

#Region "Computed Properties"
    ''' <summary>
    ''' A user-supplied abbreviation wins; otherwise the lookup view model's abbreviation is used
    ''' when present, else one derived from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            End If
            Dim s = GetAbbrv()
            If s = "" Then
                If LKViewModel Is Nothing Then
                    s = Core.CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    s = LKViewModel.AbbrvDsc
                End If
            End If
            Return s
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Resolution order is the user-supplied name, then the lookup view model's name, then
            ' the description with Nothing turned into "".
            Dim s = GetDisplayName()
            If s = "" Then
                If LKViewModel Is Nothing Then
                    s = If(VisionPeriodDsc, "")

                    If s = "" Then
                        ' A new record with no description yet still gets a caption; an existing
                        ' record with no description yields "".
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                            s = "Adding New Record"
                        End If
                    End If
                Else
                    s = LKViewModel.DisplayName
                End If
            End If
            Return s
        End Get
    End Property
#End Region

#Region "Model View Model Accessors"
    ''' <summary>
    ''' Typed view of the base LKViewModel; it returns Nothing when no lookup row has been attached,
    ''' which the column getters check before using it.
    ''' </summary>
    Public ReadOnly Property LKVisionPeriodViewModel() As LKVisionPeriodViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region

#Region "Constructors"

    Public Sub New()
        'used for designer
    End Sub

    ''' <summary>
    ''' The root, parent and complex flag are all stored before InitialiseViewModel runs, so
    ''' initialisation can rely on them.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub
#End Region

#Region "Set Lookup and Parent"

    ''' <summary>
    ''' You should implement this method to set the current lookup values
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        ' There are no lookup columns to resolve, so this reports success without doing anything.
        Return True
    End Function

    ''' <summary>
    ''' Sets the parent view model that this view model derives from. Should only be called in code by one of the GetViewModels.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The argument is narrowed implicitly to VisionPeriodViewModel, so passing any other
        ' IRecordCardBaseViewModel fails at run time with a cast error.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub
#End Region

#Region "Data Properties"
    ''' <summary>
    ''' Backing field holding the parent extract view model that SetParentExtractViewModel assigns.
    ''' </summary>
    Private _ParentExtractViewModel As VisionPeriodViewModel
    ''' <summary>
    ''' We need to access the Parent property model so you can then do ParentViewModel.ItemModel.Propertyname
    ''' </summary>
    Private Property ParentExtractViewModel As VisionPeriodViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As VisionPeriodViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

#End Region

#Region "Data Access Methods"
    ''' <summary>
    ''' There are no dependent lists to reset for this record type, so the override is empty.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Going through the property setter means the key is only stored when ItemModel exists,
        ' and the change is raised and recorded like any user edit.
        VisionPeriod = ID
    End Sub

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the requested key in ID, which the parameterless overload reads when it calls the
        ' proxy.
        Me.ID = ID

        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When the base class reports no refresh is needed, an empty reply is returned and the
        ' current model is kept.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        'Use this to load the LK table view models
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        ' Lookups are loaded before this hook runs, so BeforeGetItem can use them.
        BeforeGetItem()

        ' Every Return inside the Using block disposes the proxy before the reply reaches the
        ' caller.
        Using vp As New VisionPeriodProxy(Me.UseMaster, False)
        Dim sr = Await vp.GetVisionPeriodModelAsync(Me.ID)
        If sr.Success Then
            ' A successful call that finds no row is turned into a failure with a "not found"
            ' error, so callers only need to test Success.
            If sr.Model Is Nothing Then
                sr.ResultInformation = ""
                sr.Success = False
                sr.ErrorContext = New ErrorContext(String.Format("VisionPeriod with ID {0} not found", Me.ID), "", "")
                Return sr.ToServerReplyContext
            Else
                ' Only a non-Nothing model replaces ItemModel; on a failed call the previous model
                ' stays in place.
                Me.ItemModel = sr.Model
            End If

            'Use the following code if the view model includes LK or Complex view models
            'eg View Model A includes LKA and ComplexB and ComplexB includes LKB
            'therefore within A data = B data + LKA, B data = LKB will also load
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Loading must not count as an edit, so the modified flag is cleared after the model
            ' and its linked tables are in place.
            Me.Modified = False
        End If

        Return sr.ToServerReplyContext
        End Using
    End Function

    Public Overloads Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        'Always load the LK view model from the child view models in its complex tables

        If Me.LKViewModel IsNot Nothing Then
            ' The lookup row is fetched at most once; if one is already attached, an empty reply
            ' is returned and no server call is made.
            Return New ServerReplyContext
        End If

        Using vp As New VisionPeriodProxy(Me.UseMaster, False)
            Dim lksr = Await vp.VisionPeriodLookupItemAsync(Me.ID)

            If lksr.Success Then
                ' The lookup view model wraps the fetched row, which gives the column getters
                ' their fallback source when ItemModel is Nothing.
                Me.LKViewModel = New LKVisionPeriodViewModel With {.LKVisionPeriodModel = lksr.Model}
                Await LoadLookupsAsync()
            End If

            Return lksr
        End Using
    End Function

    ''' <summary>
    ''' No lookup or complex view models are linked to this record, so an empty successful reply is
    ''' returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        'If you have LK or complex view models included, call them here

        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The pre-update hook can veto the whole save; when the model is unchanged, this reply is
        ' what reaches the final check below.
        Dim updsr = Await BeforeUpdateProcessUserCodeAsync()
        If updsr.Success = False Then Return updsr
        Using vp As New VisionPeriodProxy(Me.UseMaster, False)

        ' An unchanged record skips the proxy call and every lookup step, yet still runs the
        ' after-process hook when the pre-process reply succeeded.
        If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
            updsr = Await BeforeUpdateUserCodeAsync()
            If updsr.Success = False Then Return updsr
            ' The stage counter is raised before the proxy call and the progress counter after it,
            ' so a progress display can show one step pending and then done.
            Me.UpdateStages += 1
            updsr = Await vp.UpdateVisionPeriodModelAsync(Me.ItemModel)
            Me.UpdateProgress += 1
            If updsr.Success = False Then Return updsr

            updsr = Await AfterUpdateUserCodeAsync()
            If updsr.Success = False Then Return updsr

            Me.Modified = False

            Dim lkvml As LKVisionPeriodViewModelCollection = Nothing
            ' The shared display container's lookup list is patched only when it holds
            ' vision-period lookups; otherwise lkvml stays Nothing and only the sync store is
            ' updated.
            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKVisionPeriodViewModelCollection Then
                lkvml = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKVisionPeriodViewModelCollection)
            End If

            ' This reads the WasAdded, WasModified and WasDeleted flags, so it has to run before
            ' the existing "Call this last" step.
            Await UpdateLKDataAsync(vp, lkvml)

            If lkvml IsNot Nothing Then
                lkvml.RefreshLookupList()
            End If

            ' Raising a change on LKViewModel prompts bound lookup tables to re-read their data.
            RaisePropertyChanged("LKViewModel") 'Used to update lookup tables

            'Call this last
            Me.ItemModel.AcceptAllChanges()

        End If

        ' At this point updsr is either the successful reply from the update path or the untouched
        ' pre-process reply, so the final hook runs only after a successful path.
        If updsr.Success Then
            updsr = Await AfterUpdateProcessUserCodeAsync()
            If updsr.Success = False Then Return updsr
        End If

        Return updsr
        End Using
    End Function
    Public Async Function UpdateLKDataAsync(VisionPeriodProxy As VisionPeriodProxy, LKVisionPeriodViewModelCollection As LKVisionPeriodViewModelCollection) As Task
        ' Decides from the record's state what to push to the sync store: an added or modified
        ' record is upserted and a deleted one is removed; a record in neither state is not sent.
        If Me.ItemModel.WasAddedOrModified Then
            ' A fresh VisionPeriodModel is built from the view model's current property values, so
            ' the sync store receives the saved data and not the original ItemModel instance.
            Dim lkm As New VisionPeriodModel With {.VisionPeriod = Me.VisionPeriod, .VisionPeriodDsc = Me.VisionPeriodDsc, .FromDate = Me.FromDate, .ToDate = Me.ToDate, .Focus = Me.Focus}
            lkm.Archive = Me.Archive
            Await VisionPeriodProxy.UpdateVisionPeriodToSyncAsync(True, lkm)

            'Now update our lookup views
            If LKVisionPeriodViewModelCollection IsNot Nothing Then
                'We want to update the lookup view model if it exists, we don't add
                Dim lkmsr = Await VisionPeriodProxy.VisionPeriodLookupItemAsync(Me.VisionPeriod)
                ' The lookup row is re-read from the proxy, so the list receives the server's
                ' version of the row rather than one built locally.
                If lkmsr.Success AndAlso lkmsr.Model IsNot Nothing Then
                    Dim lkmodel As LKVisionPeriodModel = lkmsr.Model
                    ' A new record is appended and made current, while an existing one has its
                    ' model swapped in place; a modified row that is not already in the list is
                    ' not added.
                    If Me.ItemModel.WasAdded Then
                        If LKVisionPeriodViewModelCollection.VMLK IsNot Nothing Then
                            Dim nlk As New LKVisionPeriodViewModel With {.LKVisionPeriodModel = lkmodel}
                            LKVisionPeriodViewModelCollection.VMLK.Add(nlk)
                            Await LKVisionPeriodViewModelCollection.SetCurrentLKViewModelAsync(nlk) 'Need to call this if quick entry
                        End If
                    Else
                        If LKVisionPeriodViewModelCollection IsNot Nothing AndAlso LKVisionPeriodViewModelCollection.VMLK IsNot Nothing Then
                            ' The match uses the lookup entry's ID against the record key, and
                            ' only the first match is updated.
                            Dim lkvm = LKVisionPeriodViewModelCollection.VMLK.Where(Function(f) f.ID = Me.VisionPeriod).FirstOrDefault
                            If lkvm IsNot Nothing Then
                                lkvm.LKVisionPeriodModel = lkmodel

                            End If
                        End If
                    End If
                End If
            End If

        ElseIf Me.ItemModel.WasDeleted Then
            Dim lkvm As LKVisionPeriodViewModel = Nothing
            If LKVisionPeriodViewModelCollection IsNot Nothing Then
                lkvm = LKVisionPeriodViewModelCollection.VMLK.Where(Function(f) f.ID = Me.VisionPeriod).FirstOrDefault
                If lkvm IsNot Nothing Then
                    Dim lkm = lkvm.LKVisionPeriodModel
                    LKVisionPeriodViewModelCollection.VMLK.Remove(lkvm)
                End If

                ' After the removal, if the filtered list is empty the current lookup is cleared
                ' to Nothing; otherwise the selection index is set to -1.
                If LKVisionPeriodViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKVisionPeriodViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKVisionPeriodViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            ' The sync-store delete happens after the lookup list has been updated, and it runs
            ' even when no lookup collection was supplied.
            Await VisionPeriodProxy.DeleteVisionPeriodToSyncAsync(True, Me.VisionPeriod)

        End If

    End Function

    ''' <summary>
    ''' Same sync-store upsert or delete as the overload above, without touching any lookup
    ''' collection, for callers that have none.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(VisionPeriodProxy As VisionPeriodProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Dim lkm As New VisionPeriodModel With {.VisionPeriod = Me.VisionPeriod, .VisionPeriodDsc = Me.VisionPeriodDsc, .FromDate = Me.FromDate, .ToDate = Me.ToDate, .Focus = Me.Focus}
            lkm.Archive = Me.Archive
            Await VisionPeriodProxy.UpdateVisionPeriodToSyncAsync(True, lkm)

        ElseIf Me.ItemModel.WasDeleted Then
            Await VisionPeriodProxy.DeleteVisionPeriodToSyncAsync(True, Me.VisionPeriod)
        End If

    End Function

    ''' <summary>
    ''' There are no lookup tables to load, so the flag is set and True is returned immediately.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Me.LookupsLoaded = True

        'Set to True when completed loading
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
