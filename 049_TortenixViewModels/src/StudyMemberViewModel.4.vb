' Presents one study-member record to a bound form: the editable Tags field is read from and
' written to ItemModel with change tracking, and a set of read-only Study_* fields is projected
' from the study lookup row that matches the record's Study id. Each field has companion _Label,
' _Visible, _ToolTip or _Formatted properties that ask a User* hook first and fall back to
' built-in text or rules. Lookup lists come from the parent collection when one is set, so every
' attached member shares them, and are held locally otherwise. Study_StudyLK resolves the study
' row and caches it in m_Study_StudyLK, and every Study_* getter goes through it on each read. The
' constructor attaches the item to the parent's vmList before initialisation runs.
Imports System.ComponentModel
Imports System.Data.Common
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region "Item Specific Properties"

    ''' <summary>
    ''' The getter tries sources in a fixed order: a placeholder in design mode, then ItemModel,
    ''' then the lookup view model's "Tags" value, and finally Nothing. The setter ignores Nothing,
    ''' so Tags can only be cleared by assigning an empty string.
    ''' </summary>
    <VSEditor("tblStudyMember", "Tags", MaxLength:=4000)>
    Public Property Tags As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.Tags
                Else
                    If Not LKStudyMemberViewModel Is Nothing Then Return LKStudyMemberViewModel.GetValue(Of String)("Tags")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                ' The old value is captured before ChangePropertyValue overwrites ItemModel.Tags,
                ' so PropertyModified can report it. For example, changing "red" to "blue" passes
                ' "red" as the previous value.
                Dim previousValue = ItemModel.Tags
                ' ChangePropertyValue's result only controls the change notification. The lines
                ' that follow run even when the new value equals the old one, so the record and
                ' its flags are still marked as modified.
                If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then RaisePropertyChanged("Tags")
                ItemModel.MarkAsModified()

                ' An attached item also flags its parent collection, so a save at collection level
                ' sees the edit. The item's own Modified flag is set in every case.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Tags", previousValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, the label is whatever finalValue holds after that call.
    ''' Otherwise the text lookup is asked for the "Tags" entry along with a plain caption.
    ''' </summary>
    Public ReadOnly Property Tags_Label As String
        Get
            Dim finalValue As String = ""
            If Not UserGetLabelDsc("Tags", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
            Return finalValue
        End Get

    End Property

    ''' <summary>
    ''' The visibility hook decides. CheckValue hides the field only in AmendView and only when Tags
    ''' is empty, and VB's string "=" treats Nothing as "". Any hook result other than the three
    ''' listed cases hides the field.
    ''' </summary>
    Public ReadOnly Property Tags_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AmendView Then
                        If Tags = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Tags_ToolTip As String
        Get
            ' If the hook returns "" or Nothing, both of which compare equal to "" in VB, the
            ' fixed prompt is used.
            Dim sToolTip As String = UserDefinedToolTip("Tags")
            If sToolTip = "" Then sToolTip = "Enter Tags"
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' A hook value above zero wins, and the hook is called a second time to return it. Zero or a
    ''' negative value falls back to 800, so a hook returning 0 yields 800 and one returning 1024
    ''' yields 1024.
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
    ''' Same rule as FormWidth, with a fallback of 980.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 980
            End If
        End Get

    End Property

    Private Property vmLK As ObservableCollection(Of ILKStudyMemberViewModel)

    ''' <summary>
    ''' This is a typed view of LKViewModel, which InitLookupViewModel sets to an
    ''' LKStudyMemberViewModel. It returns Nothing while LKViewModel is unset, and CType throws if
    ''' LKViewModel holds an unrelated type.
    ''' </summary>
    Public ReadOnly Property LKStudyMemberViewModel As LKStudyMemberViewModel
        Get
            Return CType(LKViewModel, LKStudyMemberViewModel)
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection and Attached are set before anything else because Tags' setter and
    ''' Study_StudyLK's setter read them to decide which modified flag to raise. Only attached items
    ''' are added to the parent's vmList.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As StudyMemberViewModelCollection, ByVal Attach As Boolean)

        Me.ParentCollection = ParentCollection
        Me.Attached = Attach

        If Attach = True Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()

    End Sub

    ''' <summary>
    ''' Each new item starts on the first tab with its item type description set. The menu toolbar
    ''' is built only outside design mode.
    ''' </summary>
    Private Sub ViewModelInitialisation()

        SelectedTabIndex = 0
        ItemTypeDsc = "StudyMembers"

        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If

    End Sub

    Protected Overrides Sub LoadLinkedTables()

    End Sub

    ''' <summary>
    ''' Creates the lookup view model with a fresh model. The LKStudyMemberViewModel cast and the
    ''' Tags getter's fallback depend on this concrete type.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim viewModel As New LKStudyMemberViewModel
        viewModel.LKStudyMemberModel = New Tortenix.Models.LKStudyMemberModel
        Me.LKViewModel = viewModel
    End Sub

    ''' <summary>
    ''' When a parent collection exists its shared list is returned and m_StudyLK is ignored. The
    ''' setter writes only m_StudyLK and raises "Study", so while attached, a value set here is not
    ''' what the getter returns.
    ''' </summary>
    Public Property StudyLK As List(Of LKStudyViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.StudyLK
            Else
                Return m_StudyLK
            End If
        End Get
        Set(value As List(Of LKStudyViewModel))
            If ChangePropertyValue(m_StudyLK, value, "") Then RaisePropertyChanged("Study")
        End Set
    End Property

    ''' <summary>
    ''' A non-Nothing result from GetAvailableLK is returned as-is, even if empty. Otherwise
    ''' archived rows are filtered out: three rows with one archived give two. When neither source
    ''' exists the result is Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableStudyLK As List(Of LKStudyViewModel)
        Get

            Dim lkList As IEnumerable(Of LKStudyViewModel) = GetAvailableLK(Of LKStudyViewModel)()
            If Not lkList Is Nothing Then
                Return lkList.ToList
            Else
                If Not StudyLK Is Nothing Then
                    Return StudyLK.Where(Function(tbl) Not tbl.Archive).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' This follows the same parent-first rule as StudyLK, and the setter raises "LeaveReason".
    ''' </summary>
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.LeaveReasonLK
            Else
                Return m_LeaveReasonLK
            End If
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            If ChangePropertyValue(m_LeaveReasonLK, value, "") Then RaisePropertyChanged("LeaveReason")
        End Set
    End Property

    ''' <summary>
    ''' This uses the same hook-then-filter fallback as AvailableStudyLK.
    ''' </summary>
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get

            Dim lkList As IEnumerable(Of LKLeaveReasonViewModel) = GetAvailableLK(Of LKLeaveReasonViewModel)()
            If Not lkList Is Nothing Then
                Return lkList.ToList
            Else
                If Not LeaveReasonLK Is Nothing Then
                    Return LeaveReasonLK.Where(Function(tbl) Not tbl.Archive).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' This follows the same parent-first rule as StudyLK, and the setter raises "Bursary".
    ''' </summary>
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.BursaryLK
            Else
                Return m_BursaryLK
            End If
        End Get
        Set(value As List(Of LKBursaryViewModel))
            If ChangePropertyValue(m_BursaryLK, value, "") Then RaisePropertyChanged("Bursary")
        End Set
    End Property

    ''' <summary>
    ''' This uses the same hook-then-filter fallback as AvailableStudyLK.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get

            Dim lkList As IEnumerable(Of LKBursaryViewModel) = GetAvailableLK(Of LKBursaryViewModel)()
            If Not lkList Is Nothing Then
                Return lkList.ToList
            Else
                If Not BursaryLK Is Nothing Then
                    Return BursaryLK.Where(Function(tbl) Not tbl.Archive).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' This follows the same parent-first rule as StudyLK, and the setter raises "VATCode".
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.VATCodeLK
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            If ChangePropertyValue(m_VATCodeLK, value, "") Then RaisePropertyChanged("VATCode")
        End Set
    End Property

    ''' <summary>
    ''' This uses the same hook-then-filter fallback as AvailableStudyLK.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get

            Dim lkList As IEnumerable(Of LKVATCodeViewModel) = GetAvailableLK(Of LKVATCodeViewModel)()
            If Not lkList Is Nothing Then
                Return lkList.ToList
            Else
                If Not VATCodeLK Is Nothing Then
                    Return VATCodeLK.Where(Function(tbl) Not tbl.Archive).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Unlike the other lookup lists, the setter assigns the field directly and raises no change
    ''' notification.
    ''' </summary>
    Public Property ContactTagLK As List(Of LKContactTagViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.ContactTagLK
            Else
                Return m_ContactTagLK
            End If
        End Get
        Set(value As List(Of LKContactTagViewModel))
            m_ContactTagLK = value
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK is not consulted here. With a parent, its AvailableContactTagLK is returned;
    ''' without one, the local list is filtered to non-archived rows.
    ''' </summary>
    Public ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.AvailableContactTagLK
            Else
                Return ContactTagLK.Where(Function(tbl) Not tbl.Archive).ToList
            End If
        End Get
    End Property

#Region "Parent Entity Study LK Look Up"

    ''' <summary>
    ''' Resolution order: if the parent record card's exact runtime type is StudyViewModel (a
    ''' subclass does not match), that study's own lookup row is returned regardless of the Study
    ''' id. Otherwise Nothing is returned when the applicable list is missing. Otherwise the cached
    ''' row is returned, after a search if needed.
    ''' </summary>
    Public Property Study_StudyLK() As LKStudyViewModel
        Get

            Dim LK As LKStudyViewModel
            Dim tmplookLK As LKStudyViewModel

            If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso
                   ParentCollection.ParentRecordCardViewModel.GetType Is GetType(StudyViewModel) Then
                tmplookLK = CType(ParentCollection.ParentRecordCardViewModel, StudyViewModel).LKStudyViewModel
                Return tmplookLK
            ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.StudyLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso StudyLK Is Nothing Then
                Return Nothing
            Else
                ' The cache is reused only while its ID still equals Study. If Study changes from
                ' A to B, the cached row with ID A fails this test and a new search runs.
                If m_Study_StudyLK Is Nothing OrElse m_Study_StudyLK.ID <> Study Then
                    ' The cache is cleared before searching so that an id with no matching row
                    ' yields Nothing rather than the stale row. A miss leaves the cache empty, so
                    ' the next read searches again.
                    m_Study_StudyLK = Nothing
                    If Not ParentCollection Is Nothing Then
                        ' This is a linear search in which the first row with a matching ID wins
                        ' and any later duplicates are ignored.
                        For Each LK In ParentCollection.StudyLK
                            If LK.ID = Study Then
                                m_Study_StudyLK = LK
                                Exit For
                            End If
                        Next
                    Else
                        For Each LK In StudyLK
                            If LK.ID = Study Then
                                m_Study_StudyLK = LK
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_Study_StudyLK
            End If
        End Get

        Set(value As LKStudyViewModel)
            ' The cache takes the value even when it is Nothing. Study and the modified flags
            ' change only for a non-Nothing row whose ID differs from Study. An attached item
            ' flags only its parent collection, whereas the Tags setter always flags the item
            ' itself too.
            m_Study_StudyLK = value
            If Not m_Study_StudyLK Is Nothing AndAlso Study <> m_Study_StudyLK.ID Then
                Study = m_Study_StudyLK.ID
                If Attached Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set

    End Property

    ''' <summary>
    ''' Like every Study_* value below, this resolves Study_StudyLK on each read and yields the
    ''' type's default when no row is found.
    ''' </summary>
    Public ReadOnly Property Study_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim LK = Study_StudyLK
            If LK Is Nothing Then Return Nothing Else Return LK.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when no study row resolves. The tblStudy/StudyDsc editor attribute describes
    ''' the source column, not a column of the member record.
    ''' </summary>
    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
    Public ReadOnly Property Study_StudyDsc() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(StudyDsc Value)"
            Dim LK = Study_StudyLK
            If LK Is Nothing Then Return Nothing Else Return LK.StudyDsc
        End Get
    End Property

    ''' <summary>
    ''' The hook key carries the "Study_" prefix, while the text lookup uses the bare column name
    ''' with the caption "Study".
    ''' </summary>
    Public ReadOnly Property Study_StudyDsc_Label As String
        Get
            Dim finalValue As String = ""
            If Not UserGetLabelDsc("Study_StudyDsc", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("StudyDsc", "Study")
            End If
            Return finalValue
        End Get

    End Property

    ''' <summary>
    ''' In AmendView an empty description, or a missing study row, hides the field because Nothing
    ''' compares equal to "".
    ''' </summary>
    Public ReadOnly Property Study_StudyDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Study_StudyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AmendView Then
                        If Study_StudyDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblStudy", "StudyCode", MaxLength:=30)>
    Public ReadOnly Property Study_StudyCode() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(StudyCode Value)"
            Dim LK = Study_StudyLK
            If LK Is Nothing Then Return Nothing Else Return LK.StudyCode
        End Get
    End Property

    ''' <summary>
    ''' This follows the same label pattern, with "Study Code" as the plain caption.
    ''' </summary>
    Public ReadOnly Property Study_StudyCode_Label As String
        Get
            Dim finalValue As String = ""
            If Not UserGetLabelDsc("Study_StudyCode", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("StudyCode", "Study Code")
            End If
            Return finalValue
        End Get

    End Property

    ''' <summary>
    ''' In AmendView the field is hidden when the code is empty or the study row is missing.
    ''' </summary>
    Public ReadOnly Property Study_StudyCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Study_StudyCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AmendView Then
                        If Study_StudyCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblStudy", "ServiceType")>
    Public ReadOnly Property Study_ServiceType() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Study_StudyLK
            ' With no study row, Nothing converts to the default value of Guid.
            If LK Is Nothing Then Return Nothing Else Return LK.ServiceType
        End Get
    End Property

    Public ReadOnly Property Study_ServiceType_Label As String
        Get
            Dim finalValue As String = ""
            If Not UserGetLabelDsc("Study_ServiceType", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return finalValue
        End Get

    End Property

    ''' <summary>
    ''' Both branches of the CheckValue case return True, so only ForceHide or an unrecognised hook
    ''' result hides this field.
    ''' </summary>
    Public ReadOnly Property Study_ServiceType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Study_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AmendView Then Return True Else Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblStudy", "StartDate")>
    Public ReadOnly Property Study_StartDate() As Date
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim LK = Study_StudyLK
            ' With no study row, Nothing converts to Date's default value (midnight, 1 January of
            ' year 1). The Visible check below compares against that value.
            If LK Is Nothing Then Return Nothing Else Return LK.StartDate
        End Get
    End Property

    ''' <summary>
    ''' Unless the hook supplies text, the date is formatted with the current UI culture as a
    ''' two-digit day, an abbreviated month name and a two-digit year. A missing study row formats
    ''' the default Date rather than a blank string.
    ''' </summary>
    Public ReadOnly Property Study_StartDate_Formatted As String
        Get

            Dim finalValue As String = ""

            If Not UserGetFormattedValue("Study_StartDate", finalValue) Then
                finalValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Study_StartDate)

            End If

            Return finalValue

        End Get
    End Property

    Public ReadOnly Property Study_StartDate_Label As String
        Get
            Dim finalValue As String = ""
            If Not UserGetLabelDsc("Study_StartDate", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            End If
            Return finalValue
        End Get

    End Property

    Public ReadOnly Property Study_StartDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Study_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AmendView Then
                        ' "= Nothing" on a Date compares with the default Date, so a study without
                        ' a start date, or no study row at all, is hidden in AmendView.
                        If Study_StartDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblStudy", "EndDate")>
    Public ReadOnly Property Study_EndDate() As Date
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim LK = Study_StudyLK
            If LK Is Nothing Then Return Nothing Else Return LK.EndDate
        End Get
    End Property

    Public ReadOnly Property Study_EndDate_Formatted As String
        Get

            Dim finalValue As String = ""

            If Not UserGetFormattedValue("Study_EndDate", finalValue) Then
                ' Same format and culture as Study_StartDate_Formatted.
                finalValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Study_EndDate)

            End If

            Return finalValue

        End Get
    End Property

    Public ReadOnly Property Study_EndDate_Label As String
        Get
            Dim finalValue As String = ""
            If Not UserGetLabelDsc("Study_EndDate", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("EndDate", "End Date")
            End If
            Return finalValue
        End Get

    End Property

    Public ReadOnly Property Study_EndDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Study_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AmendView Then
                        ' An unset end date is hidden in AmendView by the same default-Date
                        ' comparison.
                        If Study_EndDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblStudy", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property Study_Instructions() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Instructions Value)"
            Dim LK = Study_StudyLK
            ' Returns Nothing when no study row resolves, which the Visible check treats as empty.
            If LK Is Nothing Then Return Nothing Else Return LK.Instructions
        End Get
    End Property

    Public ReadOnly Property Study_Instructions_Label As String
        Get
            Dim finalValue As String = ""
            If Not UserGetLabelDsc("Study_Instructions", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("Instructions", "Instructions")
            End If
            Return finalValue
        End Get

    End Property

    Public ReadOnly Property Study_Instructions_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Study_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AmendView Then
                        If Study_Instructions = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblStudy", "StudyStatus", MaxLength:=1)>
    Public ReadOnly Property Study_StudyStatus() As String
        Get
            ' The single-character status code "L" is used as the design-time sample and is one of
            ' the two codes mapped below.
            If Bootstrapper.isDesignMode Then Return "L"
            Dim LK = Study_StudyLK
            If LK Is Nothing Then Return Nothing Else Return LK.StudyStatus
        End Get
    End Property

    ''' <summary>
    ''' Unless the hook supplies text, "L" maps to "Live" and "P" to "Pending". Nothing or any other
    ''' code, for example "X", becomes "". Each mention of Study_StudyStatus resolves the lookup row
    ''' again.
    ''' </summary>
    Public ReadOnly Property Study_StudyStatus_Formatted As String
        Get

            Dim finalValue As String = ""

            If Not UserGetFormattedValue("Study_StudyStatus", finalValue) Then
                If Study_StudyStatus Is Nothing Then
                    finalValue = ""
                Else
                    Select Case Study_StudyStatus
                        Case "L"
                            finalValue = "Live"
                        Case "P"
                            finalValue = "Pending"
                        Case Else
                            finalValue = ""
                    End Select
                End If
            End If

            Return finalValue

        End Get
    End Property

    Public ReadOnly Property Study_StudyStatus_Label As String
        Get
            Dim finalValue As String = ""
            If Not UserGetLabelDsc("Study_StudyStatus", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("StudyStatus", "Study Status")
            End If
            Return finalValue
        End Get

    End Property

    Public ReadOnly Property Study_StudyStatus_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Study_StudyStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AmendView Then
                        ' This tests the raw status code, not its formatted text, so an unmapped
                        ' code such as "X" still shows the field.
                        If Study_StudyStatus = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblStudy", "VATCode")>
    Public ReadOnly Property Study_VATCode() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Study_StudyLK
            ' This returns the study row's VATCode as a Guid, with the same default when no row is
            ' found.
            If LK Is Nothing Then Return Nothing Else Return LK.VATCode
        End Get
    End Property

    Public ReadOnly Property Study_VATCode_Label As String
        Get
            Dim finalValue As String = ""
            If Not UserGetLabelDsc("Study_VATCode", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If
            Return finalValue
        End Get

    End Property

    Public ReadOnly Property Study_VATCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Study_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' As with ServiceType, CheckValue always shows the field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AmendView Then Return True Else Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblStudy", "PaymentDueBy")>
    Public ReadOnly Property Study_PaymentDueBy() As Date
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim LK = Study_StudyLK
            If LK Is Nothing Then Return Nothing Else Return LK.PaymentDueBy
        End Get
    End Property

    Public ReadOnly Property Study_PaymentDueBy_Formatted As String
        Get

            Dim finalValue As String = ""

            If Not UserGetFormattedValue("Study_PaymentDueBy", finalValue) Then
                ' Same format and culture as the other date fields.
                finalValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Study_PaymentDueBy)

            End If

            Return finalValue

        End Get
    End Property

    Public ReadOnly Property Study_PaymentDueBy_Label As String
        Get
            Dim finalValue As String = ""
            If Not UserGetLabelDsc("Study_PaymentDueBy", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("PaymentDueBy", "Payment Due By")
            End If
            Return finalValue
        End Get

    End Property

    Public ReadOnly Property Study_PaymentDueBy_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Study_PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AmendView Then
                        ' An unset due date is hidden in AmendView by the default-Date comparison.
                        If Study_PaymentDueBy = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblStudy", "OfferInstallments")>
    Public ReadOnly Property Study_OfferInstallments() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim LK = Study_StudyLK
            ' Nothing converts to False for a Boolean, so a missing study row reads as "not
            ' offered".
            If LK Is Nothing Then Return Nothing Else Return LK.OfferInstallments
        End Get
    End Property

    Public ReadOnly Property Study_OfferInstallments_Label As String
        Get
            Dim finalValue As String = ""
            If Not UserGetLabelDsc("Study_OfferInstallments", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("OfferInstallments", "Offer Installments")
            End If
            Return finalValue
        End Get

    End Property

    Public ReadOnly Property Study_OfferInstallments_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Study_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' As with ServiceType, CheckValue always shows the field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AmendView Then Return True Else Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblStudy", "Archive")>
    Public ReadOnly Property Study_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim LK = Study_StudyLK
            ' A missing study row reads as not archived, because Nothing becomes False.
            If LK Is Nothing Then Return Nothing Else Return LK.Archive
        End Get
    End Property

    Public ReadOnly Property Study_Archive_Label As String
        Get
            Dim finalValue As String = ""
            ' The hook key is "Study_Archive", and the text lookup uses "Archive" with the same
            ' caption.
            If Not UserGetLabelDsc("Study_Archive", finalValue) Then
                finalValue = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return finalValue
        End Get

    End Property

#End Region

#End Region

#Region " Hide from Person "

    Private m_Hide As Boolean = False

#End Region

#Region "UseAs"
    ''' <summary>
    ''' Every new instance starts in the StudyMemberEntry use.
    ''' </summary>
    Private m_UseAs As UseAsEnum = UseAsEnum.StudyMemberEntry

#End Region

End Class
