' Wraps a single academic year record for editing and display, together with its list of academic
' year terms. Each field property reads first from the loaded full record (ItemModel), then from a
' lighter lookup record, and writes only into the full record, reporting every change to the base
' class. GetItem loads the record and its terms, and Save writes them back. After a save,
' UpdateLKData pushes the values to a sync store and refreshes the shared lookup list.
' GetLookupByAcademicYearNo is a separate path that fills only the lookup record, found by year
' number, and its term lookups.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports System.Collections.ObjectModel
Imports System.ComponentModel.DataAnnotations.Schema

''' <summary>
''' The base class supplies ItemModel, LKViewModel, ViewMode, Modified and the User* hooks used
''' below. Each editable field has a set of _Label, _Visible and _ToolTip properties, so a form can
''' bind caption, visibility and hint by naming convention.
''' </summary>
Public Class AcademicYearViewModel : Inherits RecordCardBaseViewModel(Of AcademicYearModel)

    ''' <summary>
    ''' Backing store for CurrentAcademicYearTermViewModel, the term currently selected in the
    ''' embedded child list.
    ''' </summary>
    Private m_CurrentAcademicYearTermViewModel As AcademicYearTermViewModel

    '******************************************************************************************************************
    'The Primary Key Property
    '******************************************************************************************************************

    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear As System.Guid
        Get
            ' At design time no data exists, so the getter returns a fixed value and the form
            ' designer can render the field.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A full record takes priority over the lookup record. A view model filled only by
            ' GetLookupItem or GetLookupByAcademicYearNo still shows its key through the lookup's
            ' "ID" column.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            ElseIf LKAcademicYearViewModel IsNot Nothing Then
                Return LKAcademicYearViewModel.GetValue(Of Guid)("ID")
            Else
                ' With neither source loaded the property has its type's default value, because
                ' Nothing converts to a value type's default.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The setter dereferences ItemModel without a check, so it needs a loaded or new full
            ' record. The old value is captured before the change so that PropertyModified can
            ' report it. PropertyModified runs even when ChangePropertyValue finds the value
            ' unchanged.
            Dim OldValue As Guid = ItemModel.AcademicYear
            If ChangePropertyValue(ItemModel.AcademicYear, value, NameOf(AcademicYear)) Then RaisePropertyChanged(NameOf(AcademicYear))
            PropertyModified(NameOf(AcademicYear), OldValue, True)
        End Set
    End Property
    Public Readonly Property AcademicYear_Label As String
        Get
            Dim sOut As String = ""
            ' A label supplied by user code wins; otherwise the shared text table is asked for the
            ' property's caption, with "Academic Year" as the fallback text.
            If Not UserGetLabelDsc(NameOf(AcademicYear), sOut) Then sOut = EnsembleViewModel.GetTextString(NameOf(AcademicYear), "Academic Year")
            Return sOut
        End Get
    End Property
    Public Readonly Property AcademicYear_Visible As Boolean
        Get
            ' The user-code hook picks the visibility rule per field, and any rule not handled
            ' here hides the field.
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                ' For the key field the VisibleIfPopulated rule shows it in record view and in
                ' every other view mode alike, so its value is never tested.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Record Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property AcademicYear_ToolTip As String
        Get
            ' An empty user tooltip falls back to a fixed "Enter <field>" prompt.
            Dim sOut As String = Me.UserDefinedToolTip(NameOf(AcademicYear))
            If sOut = "" Then sOut = "Enter AcademicYear"
            Return sOut
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public Property AcademicYearDsc As System.String
        Get
            If Bootstrapper.isDesignMode Then Return "(AcademicYearDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYearDsc
            ElseIf LKAcademicYearViewModel IsNot Nothing Then
                Return LKAcademicYearViewModel.GetValue(Of String)("AcademicYearDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: the model is not touched, no event is raised
            ' and PropertyModified is not called.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.AcademicYearDsc
                If ChangePropertyValue(ItemModel.AcademicYearDsc, value, NameOf(AcademicYearDsc)) Then RaisePropertyChanged(NameOf(AcademicYearDsc))
                PropertyModified(NameOf(AcademicYearDsc), OldValue, True)
            End If
        End Set
    End Property
    Public Readonly Property AcademicYearDsc_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc(NameOf(AcademicYearDsc), sOut) Then sOut = EnsembleViewModel.GetTextString(NameOf(AcademicYearDsc), "Academic Year")
            Return sOut
        End Get
    End Property
    Public Readonly Property AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Record Then
                        ' In Visual Basic, Nothing compares equal to "", so a description that is
                        ' missing and one that is empty both hide the field in record view.
                        If AcademicYearDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property AcademicYearDsc_ToolTip As String
        Get
            Dim sOut As String = Me.UserDefinedToolTip(NameOf(AcademicYearDsc))
            If sOut = "" Then sOut = "Enter AcademicYearDsc"
            Return sOut
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo As System.Int32
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYearNo
            ElseIf LKAcademicYearViewModel IsNot Nothing Then
                Return LKAcademicYearViewModel.GetValue(Of Integer)("AcademicYearNo")
            Else
                ' Nothing here becomes 0, which AcademicYearNo_Visible then treats as "not
                ' populated".
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            Dim OldValue As Integer = ItemModel.AcademicYearNo
            If ChangePropertyValue(ItemModel.AcademicYearNo, value, NameOf(AcademicYearNo)) Then RaisePropertyChanged(NameOf(AcademicYearNo))
            PropertyModified(NameOf(AcademicYearNo), OldValue, True)
        End Set
    End Property
    Public Readonly Property AcademicYearNo_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc(NameOf(AcademicYearNo), sOut) Then sOut = EnsembleViewModel.GetTextString(NameOf(AcademicYearNo), "Academic Year No")
            Return sOut
        End Get
    End Property
    Public Readonly Property AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Record Then
                        ' In record view a year number of 0 counts as empty and hides the field.
                        ' For example, with no record loaded the getter yields 0, so the field is
                        ' hidden.
                        If AcademicYearNo = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property AcademicYearNo_ToolTip As String
        Get
            Dim sOut As String = Me.UserDefinedToolTip(NameOf(AcademicYearNo))
            If sOut = "" Then sOut = "Enter AcademicYearNo"
            Return sOut
        End Get
    End Property
    Public Readonly Property DefaultFirstSession_Formatted As String
        Get
            Dim sOut As String = ""
            ' Without a user-formatted value, the date is shown as two-digit day, abbreviated
            ' month name and two-digit year, using the current UI culture for the month name.
            If Not UserGetFormattedValue(NameOf(DefaultFirstSession), sOut) Then sOut = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DefaultFirstSession)
            Return sOut
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public Property DefaultFirstSession As System.DateTime
        Get
            ' CDate parses this text with the current culture, giving a fixed placeholder date for
            ' the designer.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.DefaultFirstSession
            ElseIf LKAcademicYearViewModel IsNot Nothing Then
                Return LKAcademicYearViewModel.GetValue(Of DateTime)("DefaultFirstSession")
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            Dim OldValue As DateTime = ItemModel.DefaultFirstSession
            ' The formatted companion property depends on this value, so both change notifications
            ' are raised together, and only when the value actually changed.
            If ChangePropertyValue(ItemModel.DefaultFirstSession, value, NameOf(DefaultFirstSession)) Then
                RaisePropertyChanged(NameOf(DefaultFirstSession))
                RaisePropertyChanged(NameOf(DefaultFirstSession_Formatted))
            End If
            PropertyModified(NameOf(DefaultFirstSession), OldValue, True)
        End Set
    End Property
    Public Readonly Property DefaultFirstSession_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc(NameOf(DefaultFirstSession), sOut) Then sOut = EnsembleViewModel.GetTextString(NameOf(DefaultFirstSession), "Default First Session")
            Return sOut
        End Get
    End Property
    Public Readonly Property DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DefaultFirstSession))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Record Then
                        ' DateTime.MinValue is what the getter returns when neither record is
                        ' loaded, so it stands for "no date" and hides the field in record view.
                        If DefaultFirstSession = DateTime.MinValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property DefaultFirstSession_ToolTip As String
        Get
            Dim sOut As String = Me.UserDefinedToolTip(NameOf(DefaultFirstSession))
            If sOut = "" Then sOut = "Enter DefaultFirstSession"
            Return sOut
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public Property DefaultSessions As System.Byte
        Get
            ' DefaultSessions is a Byte, so values are limited to 0–255, and an out-of-range
            ' Integer assigned to it would overflow.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.DefaultSessions
            ElseIf LKAcademicYearViewModel IsNot Nothing Then
                Return LKAcademicYearViewModel.GetValue(Of Byte)("DefaultSessions")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            Dim OldValue As Byte = ItemModel.DefaultSessions
            If ChangePropertyValue(ItemModel.DefaultSessions, value, NameOf(DefaultSessions)) Then RaisePropertyChanged(NameOf(DefaultSessions))
            PropertyModified(NameOf(DefaultSessions), OldValue, True)
        End Set
    End Property
    Public Readonly Property DefaultSessions_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc(NameOf(DefaultSessions), sOut) Then sOut = EnsembleViewModel.GetTextString(NameOf(DefaultSessions), "Default Sessions")
            Return sOut
        End Get
    End Property
    Public Readonly Property DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DefaultSessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Record Then
                        ' As with the key field, VisibleIfPopulated shows DefaultSessions in every
                        ' view mode; a value of 0 does not hide it.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property DefaultSessions_ToolTip As String
        Get
            Dim sOut As String = Me.UserDefinedToolTip(NameOf(DefaultSessions))
            If sOut = "" Then sOut = "Enter DefaultSessions"
            Return sOut
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultMaxSessions")>
    Public Property DefaultMaxSessions As System.Int32
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.DefaultMaxSessions
            ElseIf LKAcademicYearViewModel IsNot Nothing Then
                Return LKAcademicYearViewModel.GetValue(Of Integer)("DefaultMaxSessions")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            Dim OldValue As Integer = ItemModel.DefaultMaxSessions
            If ChangePropertyValue(ItemModel.DefaultMaxSessions, value, NameOf(DefaultMaxSessions)) Then RaisePropertyChanged(NameOf(DefaultMaxSessions))
            PropertyModified(NameOf(DefaultMaxSessions), OldValue, True)
        End Set
    End Property
    Public Readonly Property DefaultMaxSessions_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc(NameOf(DefaultMaxSessions), sOut) Then sOut = EnsembleViewModel.GetTextString(NameOf(DefaultMaxSessions), "Default Max Sessions")
            Return sOut
        End Get
    End Property
    Public Readonly Property DefaultMaxSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DefaultMaxSessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Record Then
                        ' DefaultMaxSessions of 0 is treated as unpopulated in record view.
                        If DefaultMaxSessions = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property DefaultMaxSessions_ToolTip As String
        Get
            Dim sOut As String = Me.UserDefinedToolTip(NameOf(DefaultMaxSessions))
            If sOut = "" Then sOut = "Enter DefaultMaxSessions"
            Return sOut
        End Get
    End Property

    Public Readonly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "AB"
            ' The abbreviation comes, in order, from the user-code hook, then from the lookup
            ' record, then from an abbreviation of DisplayName. An empty string at each stage
            ' moves on to the next.
            Dim sOut As String = GetAbbrv()
            If sOut = "" Then
                If LKViewModel Is Nothing Then
                    sOut = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    sOut = LKViewModel.AbbrvDsc
                End If
            End If
            Return sOut
        End Get
    End Property

    Public Readonly Property DisplayName As String
        Get
            Dim sOut As String = GetDisplayName()
            If sOut = "" Then
                If LKViewModel Is Nothing Then
                    ' The description is the display name when no lookup record is loaded, and IIf
                    ' turns a Nothing description into "".
                    sOut = CoreFunctions.IIf(AcademicYearDsc Is Nothing, "", AcademicYearDsc)
                    If sOut = "" Then
                        If ItemModel IsNot Nothing Then
                            ' A new record with no description yet shows "Adding New Record"; an
                            ' existing record with no description shows an empty name.
                            If ItemModel.IsAdded Then
                                sOut = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    sOut = LKViewModel.DisplayName
                End If
            End If
            Return sOut
        End Get
    End Property
#Region "Linked Tables"


    ''' <summary>
    ''' Child term view models. The collection is created in DefineDependantViewModels, filled by
    ''' LoadLinkedTables and replaced in GetLookupByAcademicYearNo.
    ''' </summary>
    Public Property AcademicYearTermViewModelCollection As AcademicYearTermViewModelCollection

#End Region
#Region "Embeddec Child Tables"

    Public Property CurrentAcademicYearTermViewModel As AcademicYearTermViewModel
        Get
            Return m_CurrentAcademicYearTermViewModel
        End Get
        Set(value As AcademicYearTermViewModel)
            ' ChangePropertyValue is passed an empty property name, so the notification for this
            ' property is raised explicitly, and only when the reference changed.
            Dim RaiseEvent_Current = ChangePropertyValue(m_CurrentAcademicYearTermViewModel, value, "")
            If RaiseEvent_Current Then RaisePropertyChanged(NameOf(CurrentAcademicYearTermViewModel))
        End Set
    End Property

#End Region
#Region "Lookup Tables"



#End Region

    Public Readonly Property FormWidth As Integer
        Get
            ' A positive user-defined size wins; zero or a negative value falls back to the
            ' default. For example, 0 gives 800 and 950 gives 950. The hook is called twice, once
            ' to test and once to return.
            If Me.UserGetFormWidth() > 0 Then Return Me.UserGetFormWidth() Else Return 800
        End Get
    End Property
    Public Readonly Property FormHeight As Integer
        Get
            ' The same rule applies to height, with 410 as the fallback.
            If Me.UserGetFormHeight() > 0 Then Return Me.UserGetFormHeight() Else Return 410
        End Get
    End Property
    Private Property vmLK As ObservableCollection(Of ILKAcademicYearViewModel)
    Public ReadOnly Property LKAcademicYearViewModel As LKAcademicYearViewModel
        Get
            ' Typed view of the base LKViewModel. The cast fails if LKViewModel holds a different
            ' lookup type, and it returns Nothing when none is set.
            Return CType(LKViewModel, LKAcademicYearViewModel)
        End Get
    End Property

    Public Sub New() 'Parameterless constructor
    End Sub

    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As Tortenix.Core.ViewModels.ICommonViewModel = Nothing)
        ' Stores the parent links used by child and container logic in the base class.
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no separate view model is passed, the parent record card also serves as the general
        ' parent view model.
        If ViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ViewModel

    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' The collection is given this view model as its parent record card and its parent view
        ' model.
        AcademicYearTermViewModelCollection = New AcademicYearTermViewModelCollection(Me, ParentContainerViewModel, Me, True)
        ' Adds and removals in the child term list are routed to the base class's linked-table
        ' handler, so it can react to edits of child rows.
        AddHandler AcademicYearTermViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged

    End Sub
    Protected Overrides Function SetLookupValues() As Boolean
        Dim bOut As Boolean = True
        ' This record has no lookup lists of its own, so resetting lookups only empties the term
        ' collection and always reports success.
        AcademicYearTermViewModelCollection.ClearCollection()
        SetLookupValues = bOut
    End Function
    Protected Overrides Sub ClearDependencyLists()

        AcademicYearTermViewModelCollection.ClearCollection()
    End Sub
    Protected Overrides Sub LoadLinkedTables()
        ' The collection may not exist yet, but ItemModel must be loaded, because its
        ' AcademicYearTermModels list feeds the child view models.
        If AcademicYearTermViewModelCollection IsNot Nothing Then AcademicYearTermViewModelCollection.LoadDependantList(ItemModel.AcademicYearTermModels)
    End Sub

    Public Function AddAcademicYearTerm() As AcademicYearTermViewModel
        ' The new term model is created by the parent model, so it belongs to this record's term
        ' list before being wrapped in a view model.
        Dim ItemModel As AcademicYearTermModel = Me.ItemModel.AddAcademicYearTerm
        Dim ItemViewModel As AcademicYearTermViewModel = AcademicYearTermViewModelCollection.Add(ItemModel)
        ' Adding a term marks the year as modified, so the parent record counts as having unsaved
        ' changes.
        Modified = True
        Return ItemViewModel
    End Function
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Routed through the AcademicYear setter, so the key change raises notifications and is
        ' reported to PropertyModified; ItemModel must already exist.
        AcademicYear = ID
    End Sub

    Public Shared ReadOnly Property AcademicYearViewModel_DesignMode() As AcademicYearViewModel
        Get
            ' Builds a view model with empty full and lookup records, so designer bindings resolve
            ' against real objects instead of Nothing.
            Dim viewModel As New AcademicYearViewModel
            Dim model As New AcademicYearModel
            viewModel.ItemModel = model
            Dim lkmodel As New LKAcademicYearModel
            Dim lkviewModel As New LKAcademicYearViewModel
            lkviewModel.LKAcademicYearModel = lkmodel
            viewModel.LKViewModel = lkviewModel
            Return viewModel
        End Get
    End Property

    Public Overrides Async Function GetItem(ByVal ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' Sets the base ID first, because the parameterless overload and the proxy call read it.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' The dependants mask is stored before the UpdateRequired check. If no update is needed,
        ' the method returns a new reply without contacting the server.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not UpdateRequired() Then Return New ServerReplyContext
        LookupsLoaded = Await LoadLookups()
        ' Lookups are loaded and the BeforeGetItem hook runs before the fetch, so both are ready
        ' by the time the record arrives.
        BeforeGetItem()

        Dim DataProxy As New AcademicYearProxy
        Dim ReplyContext As ServerModelReplyContext(Of Tortenix.Models.AcademicYearModel) = Await DataProxy.GetAcademicYearAsync(ID, Me.IncludeDependantsMask, False)
        If ReplyContext.Success Then
            ' A successful call that returns no model is turned into a failed reply with a "not
            ' found" error, so callers only need to test Success.
            If ReplyContext.Model Is Nothing Then
                ReplyContext.ResultInformation = ""
                ReplyContext.Success = False
                ReplyContext.ErrorContext = New ErrorContext($"AcademicYear with ID {ID} not found", "", "")
                Return ReplyContext.ToServerReplyContext
            Else
                ItemModel = ReplyContext.Model
                ' Children are loaded only after ItemModel is assigned, because LoadLinkedTables
                ' reads the model's term list.
                LoadLinkedTables()

                AfterGetItem()
                ' An empty property name asks bound views to refresh every property at once.
                RaisePropertyChanged("")
                ' Modified is cleared last, so loading the record does not leave it marked as
                ' changed.
                Modified = False
            End If
        End If
        Return ReplyContext.ToServerReplyContext
    End Function
    Public Overrides Async Function GetLookupItem() As System.Threading.Tasks.Task(Of ServerReplyContext)
        'Based on a Lookup Item - Get the Foreign Keys to relocate the correct ViewModel
        If LKViewModel Is Nothing Then
            ' The lookup record is fetched only when none is loaded yet; otherwise the method
            ' returns a new reply without a server call.
            Using DataProxy As New AcademicYearProxy
                Dim ReplyContext As ServerLKModelReplyContext(Of LKAcademicYearModel) = Await DataProxy.AcademicYearLookupItemAsync(ID, False)
                If ReplyContext.Success Then
                    ' A lookup view model is created only on success, and the reply is returned
                    ' whether or not the call succeeded.
                    LKViewModel = New LKAcademicYearViewModel With {.LKAcademicYearModel = ReplyContext.Model}
                    Await LoadLookups()
                End If
                Return ReplyContext
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Overrides Async Function Save() As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' Nothing happens unless OKToSave passes. Once it passes, EndScreenUpdate runs at the end
        ' whatever the outcome of the later steps.
        Dim ReplyContext As ServerReplyContext = OKToSave()
        If ReplyContext.Success Then
            ' DisplayName is read at this point, so the progress caption shows the name as edited.
            StartScreenUpdate("Updating " & DisplayName(), 0)
            ReplyContext = Await BeforeUpdateUserCode()
            If ReplyContext.Success Then
                Dim DataProxy As New AcademicYearProxy
                ' The server update is skipped when the record has no pending add, change or
                ' delete, and the reply from BeforeUpdateUserCode is returned.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' One update stage is counted and its progress step advanced around the single
                    ' proxy call.
                    UpdateStages += 1
                    ReplyContext = Await DataProxy.UpdateAcademicYearAsync(ItemModel, False)
                    UpdateProgress += 1
                    If ReplyContext.Success Then
                        Dim LKAcademicYearViewModelCollection As LKAcademicYearViewModelCollection = Nothing
                        ' The console's lookup list is refreshed only when the displayed
                        ' collection holds academic year lookups; otherwise the variable stays
                        ' Nothing and the lookup refresh below is skipped.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKAcademicYearViewModelCollection Then
                            LKAcademicYearViewModelCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKAcademicYearViewModelCollection)
                        End If
                        ReplyContext = Await AfterUpdateUserCode()
                        If ReplyContext.Success Then
                            ' Modified is cleared only after both the server update and the
                            ' after-update user code succeed.
                            Modified = False
                            ' The sync step runs before AcceptAllChanges, so it still sees the
                            ' model's added, modified or deleted state.
                            Await UpdateLKData(DataProxy, LKAcademicYearViewModelCollection)
                            If LKAcademicYearViewModelCollection IsNot Nothing Then
                                LKAcademicYearViewModelCollection.RefreshLookupList()

                                Dim AcademicYearTermProxy As New AcademicYearTermProxy

                                ' Each visible child term with a full record sends its own sync
                                ' data, and the child list is then refreshed, but only when the
                                ' lookup collection was found above.
                                For Each AcademicYearTerm As AcademicYearTermViewModel In AcademicYearTermViewModelCollection.vmFilteredList
                                    If AcademicYearTerm.ItemModel IsNot Nothing Then Await AcademicYearTerm.UpdateLKData(AcademicYearTermProxy)
                                Next
                                AcademicYearTermViewModelCollection.RefreshDependantList()
                            End If

                            ' Notifying LKViewModel lets bindings that read through the lookup
                            ' record re-read it after the list refresh.
                            RaisePropertyChanged(NameOf(LKViewModel))
                            ItemModel.AcceptAllChanges()

                        End If
                    End If
                End If
            End If
            EndScreenUpdate()
        End If
        Return ReplyContext
    End Function

    Public Async Function UpdateLKData(ByVal AcademicYearProxy As AcademicYearProxy, ByVal LKAcademicYearViewModelCollection As LKAcademicYearViewModelCollection) As System.Threading.Tasks.Task

        ' The sync record is built from the view-model properties, so each value goes through its
        ' getter's order of sources.
        If ItemModel.WasAddedOrModified Then
            Dim M2 = New syncAcademicYearModel With {
             .AcademicYear = AcademicYear,
                    .AcademicYearDsc = AcademicYearDsc,
                    .AcademicYearNo = AcademicYearNo,
                    .DefaultFirstSession = DefaultFirstSession,
                    .DefaultSessions = DefaultSessions,
                    .DefaultMaxSessions = DefaultMaxSessions,
                    .Archive = Archive
            }
            Await AcademicYearProxy.UpdateAcademicYearToSyncAsync(True, M2, False)
            If LKAcademicYearViewModelCollection IsNot Nothing Then
                ' After syncing, the lookup row is fetched again so the shared list shows the
                ' stored values.
                Dim ReplyContextLK As ServerLKModelReplyContext(Of Models.LKAcademicYearModel) = Await AcademicYearProxy.AcademicYearLookupItemAsync(AcademicYear, False)
                If ReplyContextLK.Success Then
                    If ReplyContextLK.Model IsNot Nothing Then
                        Dim LKAcademicYearModel = ReplyContextLK.Model
                        ' A newly added record gets a new entry in the lookup list. An existing
                        ' one has its model swapped in the entry whose ID matches the key, and no
                        ' new entry is added.
                        If ItemModel.WasAdded Then
                            If LKAcademicYearViewModelCollection.vmLK IsNot Nothing Then
                                LKAcademicYearViewModelCollection.vmLK.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = LKAcademicYearModel})
                            End If
                        Else
                            Dim ExistingLK As LKAcademicYearViewModel = LKAcademicYearViewModelCollection.vmLK.Where(Function(lk) lk.ID = AcademicYear).FirstOrDefault
                            If ExistingLK IsNot Nothing Then ExistingLK.LKAcademicYearModel = LKAcademicYearModel
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim OldModel As LKAcademicYearModel = Nothing
            Dim OldLK As LKAcademicYearViewModel = Nothing
            ' For a deleted record the matching lookup entry is removed first, then the sync store
            ' is told to delete the key.
            If LKAcademicYearViewModelCollection IsNot Nothing Then
                'Remove from LKViewModelCollection
                OldLK = LKAcademicYearViewModelCollection.vmLK.Where(Function(lk) lk.ID = AcademicYear).FirstOrDefault
                OldModel = OldLK.LKAcademicYearModel
                LKAcademicYearViewModelCollection.vmLK.Remove(OldLK)
            End If
            Await AcademicYearProxy.DeleteAcademicYearToSyncAsync(True, AcademicYear, False)
        End If
    End Function

    Public Async Function UpdateLKData(ByVal AcademicYearProxy As AcademicYearProxy) As System.Threading.Tasks.Task

        ' Same sync as the overload above, but without touching any lookup list. It serves callers
        ' that have no lookup collection to refresh.
        If ItemModel.WasAddedOrModified Then
            Dim M2 = New syncAcademicYearModel With {
             .AcademicYear = AcademicYear,
                    .AcademicYearDsc = AcademicYearDsc,
                    .AcademicYearNo = AcademicYearNo,
                    .DefaultFirstSession = DefaultFirstSession,
                    .DefaultSessions = DefaultSessions,
                    .DefaultMaxSessions = DefaultMaxSessions,
                    .Archive = Archive
            }
            Await AcademicYearProxy.UpdateAcademicYearToSyncAsync(True, M2, False)

        ElseIf ItemModel.WasDeleted Then
            Await AcademicYearProxy.DeleteAcademicYearToSyncAsync(True, AcademicYear, False)
        End If
    End Function


    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' This record has no lookup lists to fetch, so loading lookups only sets the flag and
        ' always returns True.
        LookupsLoaded = True

        Return Await Task.FromResult(True)
    End Function

    Public Async Function GetLookupByAcademicYearNo(ByVal AcademicYearNo As Integer) As Task(Of ServerReplyContext)
        ' ItemModel is cleared so every property getter falls through to the lookup record found
        ' below.
        ItemModel = Nothing
        Using DataProxy As New AcademicYearProxy
            Dim ReplyContext As ServerModelListReplyContext(Of LKAcademicYearModel) = Await DataProxy.AcademicYearLookupByAcademicYearNoAsync(AcademicYearNo, False)
            If ReplyContext.Success Then
                ' The first matching lookup is used. When there is no match, LKViewModel is
                ' Nothing, and properties such as AcademicYear then return their type's default.
                If ReplyContext.ModelList.Count > 0 Then
                    LKViewModel = New LKAcademicYearViewModel With {.LKAcademicYearModel = ReplyContext.ModelList(0)}
                Else
                    LKViewModel = Nothing
                End If
            Else
                ' A failed year lookup is returned at once, before any term lookup is attempted.
                Return ReplyContext
            End If
        End Using

        ' A fresh collection replaces the one from DefineDependantViewModels, and the
        ' CollectionChanged handler is not attached to it.
        AcademicYearTermViewModelCollection = New AcademicYearTermViewModelCollection

        Using DataProxy As New AcademicYearTermProxy
            ' Terms are queried by the key read through the lookup record just loaded, so this
            ' call depends on the lookup step above.
            Dim ReplyContext As ServerModelListReplyContext(Of LKAcademicYearTermModel) = Await DataProxy.AcademicYearTermLookupByAcademicYearAsync(AcademicYear, False)
            If ReplyContext.Success Then
                For Each LKAcademicYearTermModel As LKAcademicYearTermModel In ReplyContext.ModelList
                    Dim LKViewModel As New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = LKAcademicYearTermModel}
                    ' Each term lookup is wrapped in a term view model created with the new
                    ' collection and True, carrying only lookup data.
                    Dim ItemViewModel As New AcademicYearTermViewModel(AcademicYearTermViewModelCollection, True) With {.LKViewModel = LKViewModel}
                Next
            Else
                Return ReplyContext
            End If
        End Using
        ' A new reply is returned once both queries have succeeded.
        Return New ServerReplyContext
    End Function

End Class
