' Presents one pupil-exam record to a form: each editable column has a value property plus Label,
' Visible and ToolTip companions that check user overrides before falling back to built-in text
' and rules. Values are read from ItemModel when it is loaded and otherwise from the lookup view
' model built by InitLookupViewModel. Writes go to ItemModel, raise change notification and flag
' the item as modified, and also the parent collection when the item is attached. Exam-board and
' teacher lookup lists come from the parent collection when there is one. The linked pupil is
' loaded in the background by PupilID_PupilLK, and its cached result feeds the read-only pupil
' fields.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports System.Data
Imports Zendevio.Models

Imports Tortenix.ViewModels.EnsembleViewModel

Partial Public Class PupilExamViewModel
    Inherits ListModifyItemBaseViewModel
    'ItemViewModelCode

    Private WithEvents vmLK As ObservableCollection(Of ILKPupilExamViewModel)


    ''' <summary>
    ''' Resolves visibility from the user setting for Notes. Invisible hides and Visible shows.
    ''' VisibleIfData shows in every mode except Edit, where it shows only when Notes has text.
    ''' Every _Visible property below follows this three-way rule and differs only in what counts as
    ''' data.
    ''' </summary>
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' VB's string = treats Nothing and "" as equal, so a null note and an
                        ' empty note both hide the field in Edit mode.
                        If Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached when the setting matches none of the three cases, which hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property Notes_ToolTip As String
        Get
            ' A user-defined tooltip wins; an empty or null one falls back to the built-in prompt.
            Dim ToolTip = UserDefinedToolTip("Notes")
            If ToolTip = "" Then
                ToolTip = "Enter Notes"
            End If
            Return ToolTip
        End Get
    End Property

    'LKViewModelCode

    Public ReadOnly Property LKPupilExamViewModel As LKPupilExamViewModel
        Get
            ' Exposes the lookup view model stored by InitLookupViewModel; the value getters read
            ' from it whenever ItemModel is Nothing.
            Return LKViewModel
        End Get
    End Property


#Region "Generated Code Section - Do not modify"

    <VSEditor("tblPupilExam", "Accepted")>
    Public Property Accepted As Boolean
        Get
            ' Design mode returns a fixed sample so the designer never touches the model or the
            ' lookup.
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            ' ItemModel takes precedence, and the lookup row is consulted only when no item model
            ' is loaded. With neither source the getter returns Nothing, which for a Boolean is
            ' False.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Accepted
            ElseIf LKPupilExamViewModel IsNot Nothing Then
                Return LKPupilExamViewModel.GetValue(Of Boolean)("Accepted")
            End If

            Return Nothing
        End Get
        Set(value As Boolean)

            ' The old value is captured before ChangePropertyValue writes the field, so
            ' PropertyModified reports the pre-edit value, e.g. False when the user ticks the box.
            Dim OldValue = ItemModel.Accepted

            ' PropertyChanged is raised only when ChangePropertyValue reports a change. The
            ' modified flags below are set on every assignment, even when the same value is
            ' assigned again.
            If ChangePropertyValue(ItemModel.Accepted, value, "Accepted") Then
                RaisePropertyChanged("Accepted")
            End If
            ItemModel.MarkAsModified()
            ' Only an attached item passes its dirty state to the parent collection; a detached
            ' one flags just itself.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified("Accepted", OldValue, True)

        End Set
    End Property

    Public ReadOnly Property Accepted_Label As String
        Get
            Dim strDsc As String = ""

            ' UserGetLabelDsc fills strDsc and returns True when a user label exists. Otherwise
            ' the ensemble text table is asked for the key, with the literal as its default.
            If Not UserGetLabelDsc("Accepted", strDsc) Then
                strDsc = EnsembleViewModel.GetTextString("Accepted", "Accepted")
            End If

            Return strDsc
        End Get
    End Property


    Public ReadOnly Property Accepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Accepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' A Boolean has no empty state, so VisibleIfData shows the checkbox in Edit mode
                ' as well as in the other modes.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Accepted_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("Accepted")
            If ToolTip = "" Then
                ToolTip = "Enter Accepted"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblPupilExam", "LevelAchieved", MaxLength:=20)>
    Public Property LevelAchieved As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LevelAchieved Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.LevelAchieved
            ElseIf LKPupilExamViewModel IsNot Nothing Then
                Return LKPupilExamViewModel.GetValue(Of String)("LevelAchieved")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored: the stored value stays as it was, and no
            ' notification or modified flag is raised.
            If value IsNot Nothing Then

                Dim OldValue = ItemModel.LevelAchieved

                If ChangePropertyValue(ItemModel.LevelAchieved, value, "LevelAchieved") Then
                    RaisePropertyChanged("LevelAchieved")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified("LevelAchieved", OldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property LevelAchieved_Label As String
        Get
            Dim strDsc As String = ""

            If Not UserGetLabelDsc("LevelAchieved", strDsc) Then
                strDsc = EnsembleViewModel.GetTextString("LevelAchieved", "Level Achieved")
            End If

            Return strDsc
        End Get
    End Property


    Public ReadOnly Property LevelAchieved_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LevelAchieved")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing and "" both count as no data here, so an unset level is hidden
                        ' in Edit mode.
                        If LevelAchieved = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LevelAchieved_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("LevelAchieved")
            If ToolTip = "" Then
                ToolTip = "Enter LevelAchieved"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblPupilExam", "LastLetter")>
    Public Property LastLetter As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.LastLetter
            ElseIf LKPupilExamViewModel IsNot Nothing Then
                Return LKPupilExamViewModel.GetValue(Of Integer)("LastLetter")
            End If

            ' Returning Nothing from an Integer getter yields 0.
            Return Nothing
        End Get
        Set(value As Integer)

            Dim OldValue = ItemModel.LastLetter

            If ChangePropertyValue(ItemModel.LastLetter, value, "LastLetter") Then
                RaisePropertyChanged("LastLetter")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified("LastLetter", OldValue, True)

        End Set
    End Property

    Public ReadOnly Property LastLetter_Label As String
        Get
            Dim strDsc As String = ""

            If Not UserGetLabelDsc("LastLetter", strDsc) Then
                strDsc = EnsembleViewModel.GetTextString("LastLetter", "Last Letter")
            End If

            Return strDsc
        End Get
    End Property


    Public ReadOnly Property LastLetter_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastLetter")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Comparing an Integer with Nothing compares it with 0. A LastLetter of 0
                        ' therefore counts as no data and is hidden in Edit mode, while 1 or more
                        ' shows it.
                        If LastLetter = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LastLetter_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("LastLetter")
            If ToolTip = "" Then
                ToolTip = "Enter LastLetter"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblPupilExam", "PupilID")>
    Public Property PupilID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilID
            ElseIf LKPupilExamViewModel IsNot Nothing Then
                Return LKPupilExamViewModel.GetValue(Of Guid)("PupilID")
            End If

            ' When neither source is available, Nothing converts to the default Guid.
            Return Nothing
        End Get
        Set(value As Guid)

            Dim OldValue = ItemModel.PupilID

            If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                RaisePropertyChanged("PupilID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified("PupilID", OldValue, True)

        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim strDsc As String = ""

            If Not UserGetLabelDsc("PupilID", strDsc) Then
                strDsc = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If

            Return strDsc
        End Get
    End Property


    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    ' PupilID and ExamBoard are non-nullable, so VisibleIfData never hides them.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("PupilID")
            If ToolTip = "" Then
                ToolTip = "Enter PupilID"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblPupilExam", "ExamBoard")>
    Public Property ExamBoard As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ExamBoard
            ElseIf LKPupilExamViewModel IsNot Nothing Then
                Return LKPupilExamViewModel.GetValue(Of Guid)("ExamBoard")
            End If

            Return Nothing
        End Get
        Set(value As Guid)

            Dim OldValue = ItemModel.ExamBoard

            If ChangePropertyValue(ItemModel.ExamBoard, value, "ExamBoard") Then
                RaisePropertyChanged("ExamBoard")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified("ExamBoard", OldValue, True)

        End Set
    End Property

    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim strDsc As String = ""

            If Not UserGetLabelDsc("ExamBoard", strDsc) Then
                strDsc = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
            End If

            Return strDsc
        End Get
    End Property


    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ExamBoard_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("ExamBoard")
            If ToolTip = "" Then
                ToolTip = "Enter ExamBoard"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblPupilExam", "TeacherID")>
    Public Property TeacherID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' TeacherID is optional; a missing teacher is passed through as Nothing rather
                ' than converted to a Guid.
                If ItemModel.TeacherID IsNot Nothing Then
                    Return ItemModel.TeacherID
                Else
                    Return Nothing
                End If
            ElseIf LKPupilExamViewModel IsNot Nothing Then
                ' GetValue is asked for Guid?, so a lookup row without a teacher also comes back
                ' as Nothing.
                Return LKPupilExamViewModel.GetValue(Of Guid?)("TeacherID")
            End If

            Return Nothing
        End Get
        Set(value As Guid?)

            Dim OldValue = ItemModel.TeacherID

            If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                RaisePropertyChanged("TeacherID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified("TeacherID", OldValue, True)

        End Set
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim strDsc As String = ""

            If Not UserGetLabelDsc("TeacherID", strDsc) Then
                strDsc = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
            End If

            Return strDsc
        End Get
    End Property


    ''' <summary>
    ''' Drives an optional-teacher checkbox, which is checked exactly when TeacherID has a value.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Captured before any change, so PropertyModified receives the checkbox state from
            ' before this click.
            Dim OldValue As Boolean = TeacherID IsNot Nothing
            If value = False Then
                ' Unchecking clears the teacher, and TeacherID's own setter marks the item and
                ' attached collection modified.
                TeacherID = Nothing
            Else
                ' When no teachers are available, checking only shows a message. TeacherID stays
                ' Nothing, so the getter still reports the box as unchecked.
                If AvailableTeacherLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " + TeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    ' Otherwise the first available teacher is picked through TeacherID_TeacherLK,
                    ' and its notification lets a bound picker show that choice.
                    TeacherID_TeacherLK = AvailableTeacherLK(0)
                    RaisePropertyChanged("TeacherID_TeacherLK")
                End If
            End If

            ' These notifications are raised in every branch. TeacherID_Visible depends on whether
            ' TeacherID is set, and after a refused check the view must reread the box to untick
            ' it.
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified("TeacherID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An unset teacher hides the field in Edit mode under VisibleIfData.
                        If TeacherID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("TeacherID")
            If ToolTip = "" Then
                ToolTip = "Enter TeacherID"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblPupilExam", "Grade", MaxLength:=2)>
    Public Property Grade As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Grade Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Grade
            ElseIf LKPupilExamViewModel IsNot Nothing Then
                Return LKPupilExamViewModel.GetValue(Of String)("Grade")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' As with LevelAchieved, a Nothing assignment leaves Grade untouched.
            If value IsNot Nothing Then

                Dim OldValue = ItemModel.Grade

                If ChangePropertyValue(ItemModel.Grade, value, "Grade") Then
                    RaisePropertyChanged("Grade")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified("Grade", OldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Grade_Label As String
        Get
            Dim strDsc As String = ""

            If Not UserGetLabelDsc("Grade", strDsc) Then
                strDsc = EnsembleViewModel.GetTextString("Grade", "Grade")
            End If

            Return strDsc
        End Get
    End Property


    Public ReadOnly Property Grade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Grade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Grade = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Grade_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("Grade")
            If ToolTip = "" Then
                ToolTip = "Enter Grade"
            End If
            Return ToolTip
        End Get
    End Property
#End Region

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user-defined width wins, and zero or a negative value falls back to 800.
            ' The user width is read twice: once to test it and once to return it.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If

            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth, with a default height of 710.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If

            Return 710
        End Get
    End Property

    Public Sub New(ParentCollection As PupilExamViewModelCollection, Attach As Boolean)
        ' Set first because Attached, the lookup lists and the parent view-model properties all
        ' read ParentCollection.
        Me.ParentCollection = ParentCollection
        Attached = Attach
        ' Attaching adds the item to the collection's vmList. A detached item is not listed there,
        ' and its edits set only its own Modified flag.
        If Attach Then
            ParentCollection.vmList.Add(Me)
        End If
        ' Runs after the parent and attachment are set, so initialisation sees their final state.
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()

        SelectedTabIndex = 0
        ItemTypeDsc = "PupilExams"

        ' The toolbar is built only at run time; the designer skips it.
        If Not Bootstrapper.isDesignMode Then

            DefineMenuToolBar()

        End If

    End Sub

    ''' <summary>
    ''' Nothing is preloaded here; the linked pupil is fetched on demand by PupilID_PupilLK.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

    Protected Overrides Sub InitLookupViewModel()

        ' A fresh lookup view model with a new model is stored in LKViewModel, which
        ' LKPupilExamViewModel exposes to the value getters.
        Dim vmLK As New LKPupilExamViewModel
        vmLK.LKPupilExamModel = New LKPupilExamModel()
        LKViewModel = vmLK

    End Sub

#Region "User Defined"

#Region "List Views Lookup Lists"

    'ExamBoard Lookup Code

    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            ' An item inside a collection shares the collection's exam-board list, so all rows use
            ' one list. m_ExamBoardLK is read only when there is no parent.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ExamBoardLK
            End If
            Return m_ExamBoardLK
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            ' The setter writes only m_ExamBoardLK, which the getter ignores while
            ' ParentCollection is set. On a change, ExamBoard is re-notified so bound controls
            ' resolve against the new list.
            If ChangePropertyValue(m_ExamBoardLK, value, "") Then
                RaisePropertyChanged("ExamBoard")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            ' A list from GetAvailableLK takes precedence and is copied into a new List, so
            ' callers can change the result without touching the source list.
            Dim lst = GetAvailableLK(Of LKExamBoardViewModel)()
            If lst IsNot Nothing Then
                Return New List(Of LKExamBoardViewModel)(lst)
            Else
                ' When neither source has a list, the result is Nothing.
                If ExamBoardLK IsNot Nothing Then
                    ' Without a pre-filtered list, only entries that are not archived are
                    ' offered.
                    Return ExamBoardLK.Where(Function(L) Not L.Archive).ToList()
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property


    'Teacher Lookup Code

    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            ' Same sharing rule as ExamBoardLK: when there is a parent, its teacher list is used.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TeacherLK
            End If
            Return m_TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            If ChangePropertyValue(m_TeacherLK, value, "") Then
                ' Raises a notification for Teacher on change; the getter ignores m_TeacherLK
                ' while ParentCollection is set.
                RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            ' TeacherID_IsChecked takes item 0 of this result as the default teacher, so the order
            ' of this list decides which teacher is preselected.
            Dim lst = GetAvailableLK(Of LKTeacherViewModel)()
            If lst IsNot Nothing Then
                Return New List(Of LKTeacherViewModel)(lst)
            Else
                If TeacherLK IsNot Nothing Then
                    ' Only teachers that are not archived are offered.
                    Return TeacherLK.Where(Function(L) Not L.Archive).ToList()
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

#End Region


#Region "Linked Table"

    'PupilLK

    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            ' An unset PupilID starts no load and just returns the cached field.
            If PupilID <> Nothing Then
                ' A load is needed only when nothing is cached or the cache holds a different
                ' pupil, e.g. after PupilID is switched from one pupil to another.
                If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
                    ' The read is started but not awaited, so this call returns the current cache.
                    ' That is Nothing on first access, or the previous pupil right after PupilID
                    ' changes. The result lands in the field later with its change notification.
                    Task.Run(Function() EnsurePupilID_PupilLKLoaded())
                End If
            End If
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            m_PupilID_PupilLK = value
            ' Picking a pupil copies its ID into PupilID when they differ. Selecting the pupil
            ' already linked, or assigning Nothing, changes only the cache.
            If m_PupilID_PupilLK IsNot Nothing AndAlso PupilID <> m_PupilID_PupilLK.ID Then
                PupilID = m_PupilID_PupilLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' Stays Nothing until the background load has filled the cache.
            Return PupilID_PupilLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            ' Reads 0 while the pupil is not loaded yet.
            Return If(PupilID_PupilLK?.PupilNo, 0)
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Label() As String
        Get
            Dim strDsc As String = ""

            If Not UserGetLabelDsc("PupilID_PupilNo", strDsc) Then
                ' The override key is PupilID_PupilNo but the text key is PupilNo, so this label
                ' shares its default text with the pupil's own PupilNo field.
                strDsc = EnsembleViewModel.GetTextString("PupilNo", "Pupil No")
            End If

            Return strDsc
        End Get
    End Property


    Public ReadOnly Property PupilID_PupilNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' PupilNo is compared with 0 here. In Edit mode the field is therefore
                        ' hidden while the pupil is still loading or when its number is 0.
                        If PupilID_PupilNo = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If
            ' Stays Nothing until loaded, and PupilID_LastName_Visible treats that like an empty
            ' name.
            Return PupilID_PupilLK?.LastName
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Label() As String
        Get
            Dim strDsc As String = ""

            If Not UserGetLabelDsc("PupilID_LastName", strDsc) Then
                strDsc = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If

            Return strDsc
        End Get
    End Property


    Public ReadOnly Property PupilID_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If PupilID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DietaryNeeds Value)"
            End If
            ' Read-only value from the linked pupil; nothing in this class writes dietary needs
            ' back.
            Return PupilID_PupilLK?.DietaryNeeds
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label() As String
        Get
            Dim strDsc As String = ""

            If Not UserGetLabelDsc("PupilID_DietaryNeeds", strDsc) Then
                strDsc = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")
            End If

            Return strDsc
        End Get
    End Property


#End Region

    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' An item created without a parent has no record card or container, so both of these
            ' properties return Nothing.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

End Class
