' Partial view model for one teacher contract year record. It exposes one editable field,
' Week53Hours, and read-only fields of the academic year the record points to, which it resolves
' through lookup lists. Getters read the loaded ItemModel first, then fall back to the lookup view
' model, and return placeholder values in design mode. Labels, tooltips, visibility and form size
' first ask the user hooks and use built-in defaults when the hooks give nothing. Lookup lists
' come from the parent collection when there is one, otherwise from the item's own fields. GetItem
' loads lookups when needed, fetches the model through the proxy, refreshes all bindings and
' clears Modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports System.Collections.ObjectModel

Partial Public Class TeacherContractYearViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Model Properties"

    ''' <summary>
    ''' The getter checks in order: design mode (1), the loaded ItemModel, the lookup view model's
    ''' "Week53Hours" value, and finally Nothing, which a Byte returns as 0. The setter reads
    ''' ItemModel.Week53Hours without a null check, so ItemModel must be assigned before this
    ''' property is written.
    ''' </summary>
    <VSEditor("tblTeacherContractYear", "Week53Hours")>
    Public Property Week53Hours() As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Week53Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week53Hours")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Byte)
            ' The old value is captured before ChangePropertyValue runs, so PropertyModified can
            ' receive both the previous and the new value.
            Dim oldValue = ItemModel.Week53Hours
            If ChangePropertyValue(ItemModel.Week53Hours, value, "Week53Hours") Then
                RaisePropertyChanged("Week53Hours")
                ' The model and the screen are marked modified only when ChangePropertyValue
                ' reports a change, so assigning the same value leaves the record as it was.
                ItemModel.MarkAsModified()
                ' ParentCollection is set even for detached items, so the Attached test is what
                ' decides whether the collection is flagged.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Byte)("Week53Hours", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A user-supplied label returned through the ByRef argument wins. Otherwise GetTextString
    ''' looks up the key "Week53Hours" with "Week 53Hours" as the default text.
    ''' </summary>
    Public ReadOnly Property Week53Hours_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("Week53Hours", UserLabelDsc) Then
                UserLabelDsc = GetTextString("Week53Hours", "Week 53Hours")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The user hook decides first: Invisible gives False, Visible gives True, and any unlisted
    ''' result gives False. For Normal both view-mode branches return True, so the field shows
    ''' whenever the hook leaves it to the defaults.
    ''' </summary>
    Public ReadOnly Property Week53Hours_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week53Hours")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Normal
                    Select Case ViewMode
                        Case ViewModeEnum.All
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
    ''' In VB, comparing with "" is also true for a Nothing string, so a hook that returns Nothing
    ''' falls back to the default tooltip as well.
    ''' </summary>
    Public ReadOnly Property Week53Hours_ToolTip As String
        Get
            Dim UserToolTip = UserDefinedToolTip("Week53Hours")
            If UserToolTip = "" Then
                UserToolTip = "Enter Week53Hours"
            End If
            Return UserToolTip
        End Get

    End Property

    ''' <summary>
    ''' The hook is called twice, once to test and once to return. Only a positive width is used.
    ''' For example, a hook result of 0 or -1 gives 800, while 1024 gives 1024.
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
    ''' Same rule as FormWidth: a positive hook value wins, and zero or negative gives 2000.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 2000
            End If
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKTeacherContractYearViewModel)
#End Region

#Region "Constructors"

    ''' <summary>
    ''' Casts the base LKViewModel that InitLookupViewModel assigns. DirectCast returns Nothing when
    ''' LKViewModel is Nothing and throws InvalidCastException when it holds another type.
    ''' </summary>
    Public ReadOnly Property LKTeacherContractYearViewModel() As LKTeacherContractYearViewModel
        Get
            Return DirectCast(LKViewModel, LKTeacherContractYearViewModel)
        End Get
    End Property
#Region "LK Holders"

    ''' <summary>
    ''' Returns Nothing for a standalone item. Otherwise the parent collection's record card is
    ''' returned.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same delegation as ParentRecordCardViewModel, but for the container view model.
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
    ''' The collection is stored whether or not Attach is set. Only attached items are added to
    ''' vmList, so only they appear among the collection's items.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As TeacherContractYearViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' The toolbar is skipped in design mode, which keeps the designer instance from building
    ''' menus.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "TeacherContractYears"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

    ''' <summary>
    ''' Left empty on purpose in this class, but GetItem still calls it after each successful load,
    ''' so linked-table loading added here runs at that point.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' Creates the lookup view model with a new empty lookup model. The typed
    ''' LKTeacherContractYearViewModel property and the Week53Hours fallback both read it through
    ''' LKViewModel.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vm = New LKTeacherContractYearViewModel()
        vm.LKTeacherContractYearModel = New LKTeacherContractYearModel
        LKViewModel = vm
    End Sub

    ''' <summary>
    ''' Unlike AcademicYearLK, the getter throws when a parent collection exists instead of
    ''' delegating to it. The setter passes an empty property name to ChangePropertyValue and raises
    ''' "TeacherContract" itself.
    ''' </summary>
    Public Property TeacherContractLK() As List(Of LKTeacherContractViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Throw New Exception("You cannot refer to TeacherContractLK When using this model with a parent collection")
            Else
                Return m_TeacherContractLK
            End If
        End Get
        Set(value As List(Of LKTeacherContractViewModel))
            If ChangePropertyValue(m_TeacherContractLK, value, "") Then
                RaisePropertyChanged("TeacherContract")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The result of GetAvailableLK takes precedence and is copied into a new list. Otherwise
    ''' archived entries are filtered out; for example, 3 contracts with 1 archived yield 2. When
    ''' GetAvailableLK returns Nothing on an item with a parent collection, reading
    ''' TeacherContractLK here throws.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherContractLK() As List(Of LKTeacherContractViewModel)
        Get
            Dim availableLK = GetAvailableLK(Of LKTeacherContractViewModel)()
            If availableLK IsNot Nothing Then
                Return availableLK.ToList
            End If

            If TeacherContractLK IsNot Nothing Then
                Return TeacherContractLK.Where(Function(s) Not s.Archive).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Items in a collection share the collection's list. The setter writes only m_AcademicYearLK,
    ''' so a value set on an item with a parent collection is not what the getter returns.
    ''' </summary>
    Public Property AcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.AcademicYearLK
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            If ChangePropertyValue(m_AcademicYearLK, value, "") Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same precedence as AvailableTeacherContractLK. For example, 5 years with 2 archived return
    ''' 3, and with no list and no available lookup the result is Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            Dim availableLK = GetAvailableLK(Of LKAcademicYearViewModel)()
            If availableLK IsNot Nothing Then
                Return availableLK.ToList
            End If

            If AcademicYearLK IsNot Nothing Then
                Return AcademicYearLK.Where(Function(s) Not s.Archive).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Cases are tested in order. First, a parent record card whose exact type is
    ''' AcademicYearViewModel supplies its own lookup, regardless of the AcademicYear field; GetType
    ''' Is does not match subclasses. Next, a missing list on the collection or on a standalone item
    ''' gives Nothing. Only then is the cached or searched entry used.
    ''' </summary>
    Public Property AcademicYear_AcademicYearLK() As LKAcademicYearViewModel
        Get
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(AcademicYearViewModel) Then
                Return DirectCast(ParentCollection.ParentRecordCardViewModel, AcademicYearViewModel).LKAcademicYearViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing Then
                Return Nothing
            Else
                ' The cache is reused only while its ID still equals AcademicYear. For example,
                ' after AcademicYear changes from A to B, the cached A is dropped and the list is
                ' searched for B. If no entry matches, the result stays Nothing.
                If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                    m_AcademicYear_AcademicYearLK = Nothing
                    If ParentCollection IsNot Nothing Then
                        ' Linear search through the collection's shared list. The first entry with
                        ' a matching ID wins.
                        For Each LKitem In ParentCollection.AcademicYearLK
                            If LKitem.ID = AcademicYear Then
                                m_AcademicYear_AcademicYearLK = LKitem
                                Exit For
                            End If
                        Next
                    Else
                        ' Same search through the item's own list for a standalone item.
                        For Each LKitem In AcademicYearLK
                            If LKitem.ID = AcademicYear Then
                                m_AcademicYear_AcademicYearLK = LKitem
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_AcademicYear_AcademicYearLK
            End If
        End Get
        Set(value As LKAcademicYearViewModel)
            ' The value is cached before any checks. Assigning Nothing clears the cache but leaves
            ' AcademicYear unchanged, so the next read resolves the entry again from the
            ' AcademicYear ID.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                ' AcademicYear is written only when the ID differs, so picking the already
                ' selected year does not flag anything as modified.
                If AcademicYear <> m_AcademicYear_AcademicYearLK.ID Then
                    AcademicYear = m_AcademicYear_AcademicYearLK.ID
                    ' An attached item flags only its parent collection here, while a detached
                    ' item flags itself. This differs from the Week53Hours setter, which
                    ' flags both on a change.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads DisplayName through the resolved lookup. It is Nothing when no academic year can be
    ''' resolved.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Dim vm = AcademicYear_AcademicYearLK
                If vm Is Nothing Then
                    Return Nothing
                Else
                    Return vm.DisplayName
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' This and the academic year properties below read through AcademicYear_AcademicYearLK, so
    ''' each one changes when the selected year changes.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                Dim vm = AcademicYear_AcademicYearLK
                If vm Is Nothing Then
                    Return Nothing
                Else
                    Return vm.AcademicYearDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user hook is keyed by the composite name "AcademicYear_AcademicYearDsc", while the text
    ''' lookup uses the bare key "AcademicYearDsc".
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", UserLabelDsc) Then
                UserLabelDsc = GetTextString("AcademicYearDsc", "Academic Year")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In All view mode an empty description hides the field. Because VB treats Nothing as equal to
    ''' "", an unresolved academic year hides it too.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Normal
                    Select Case ViewMode
                        Case ViewModeEnum.All
                            If AcademicYear_AcademicYearDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An unresolved lookup returns Nothing, which an Integer returns as 0.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim vm = AcademicYear_AcademicYearLK
                If vm Is Nothing Then
                    Return Nothing
                Else
                    Return vm.AcademicYearNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", UserLabelDsc) Then
                UserLabelDsc = GetTextString("AcademicYearNo", "Academic Year No")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Normal
                    Select Case ViewMode
                        Case ViewModeEnum.All
                            ' A year number of 0, including the unresolved case, hides the field
                            ' in All view mode.
                            If AcademicYear_AcademicYearNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The design placeholder is parsed by CDate. An unresolved lookup returns Nothing, which a
    ''' Date returns as its default value rather than an empty value.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim vm = AcademicYear_AcademicYearLK
                If vm Is Nothing Then
                    Return Nothing
                Else
                    Return vm.DefaultFirstSession
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' A value from the user formatting hook wins. Otherwise the date is formatted as dd-MMM-yy
    ''' using the UI culture, so month abbreviations follow the user's language. An unresolved
    ''' lookup shows the default Date formatted this way, not a blank.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", value) Then
                value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return value
        End Get
    End Property


    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", UserLabelDsc) Then
                UserLabelDsc = GetTextString("DefaultFirstSession", "Default First Session")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Normal
                    Select Case ViewMode
                        Case ViewModeEnum.All
                            ' Comparing a Date with Nothing compares it with the default Date, so
                            ' an unresolved academic year hides this field in All view mode.
                            If AcademicYear_DefaultFirstSession = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unresolved lookups read as 0 because Nothing becomes the Byte default.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions() As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim vm = AcademicYear_AcademicYearLK
                If vm Is Nothing Then
                    Return Nothing
                Else
                    Return vm.DefaultSessions
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", UserLabelDsc) Then
                UserLabelDsc = GetTextString("DefaultSessions", "Default Sessions")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Both view-mode branches return True, so only the user hook can hide this field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Normal
                    Select Case ViewMode
                        Case ViewModeEnum.All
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
    ''' Unresolved lookups read as 0.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultMaxSessions")>
    Public ReadOnly Property AcademicYear_DefaultMaxSessions() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim vm = AcademicYear_AcademicYearLK
                If vm Is Nothing Then
                    Return Nothing
                Else
                    Return vm.DefaultMaxSessions
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultMaxSessions_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultMaxSessions", UserLabelDsc) Then
                UserLabelDsc = GetTextString("DefaultMaxSessions", "Default Max Sessions")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultMaxSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultMaxSessions")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Normal
                    Select Case ViewMode
                        Case ViewModeEnum.All
                            ' For an Integer, "= Nothing" means "= 0", so a maximum of 0 hides the
                            ' field in All view mode just as an unresolved lookup does.
                            If AcademicYear_DefaultMaxSessions = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Both design mode and an unresolved lookup return Nothing, which a Boolean returns as False.
    ''' </summary>
    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            Else
                Dim vm = AcademicYear_AcademicYearLK
                If vm Is Nothing Then
                    Return Nothing
                Else
                    Return vm.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_Archive", UserLabelDsc) Then
                UserLabelDsc = GetTextString("Archive", "Archive")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Only the user hook can hide this field. Normal visibility shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Normal
                    Select Case ViewMode
                        Case ViewModeEnum.All
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds a throwaway instance attached to a new empty collection, so the instance is added to
    ''' that collection's vmList. It is then given an empty TeacherContractYearModel so model-backed
    ''' getters have something to read.
    ''' </summary>
    Public Shared ReadOnly Property TeacherContractYearViewModel_DesignMode() As TeacherContractYearViewModel
        Get
            Dim tmpVM As New TeacherContractYearViewModel(New TeacherContractYearViewModelCollection, True)
            Dim tmpModel As New TeacherContractYearModel()
            tmpVM.ItemModelBase = tmpModel
            Return tmpVM
        End Get
    End Property


    ''' <summary>
    ''' The ID must be set first because the other overload reads Me.ID for the proxy call.
    ''' </summary>
    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Order of steps: record the dependants mask, skip if no update is needed, load lookups for
    ''' standalone items, fetch the model, then assign it, load linked tables, run AfterGetItem,
    ''' notify bindings and clear Modified.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired is false, an empty ServerReplyContext is returned without a server
        ' call, and the current model is left untouched.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If
        ' Items in a collection skip this step because their lookup lists come from the
        ' collection, as AcademicYearLK shows.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookups()
        End If

        BeforeGetItem()
        Dim proxy = New TeacherContractYearProxy
        Dim reply = Await proxy.GetTeacherContractYearAsync(Me.ID, False)
        If reply.Success Then
            ' A successful reply with no model is turned into a failure with a not-found message,
            ' so callers only need to check Success.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("TeacherContractYear with ID {0} not found", Me.ID), "", "")
                Return reply.ToServerReplyContext
            End If
            ' This code runs only on success. A failed reply leaves ItemModel and Modified as they
            ' were and is returned unchanged below.
            ItemModel = reply.Model
            LoadLinkedTables()
            AfterGetItem()
            RaisePropertyChanged("") ' this raises the property changed for ALL properties in a viewmodel - as the underlying model has changed.
            ' Modified is cleared last, after AfterGetItem and the refresh, so a freshly loaded
            ' record starts out unmodified.
            Modified = False
        End If
        Return reply.ToServerReplyContext
    End Function

End Class
