' Exposes each column of one exam record to a data-bound view. Values are read from the typed
' ExamRecordModel when one is attached, otherwise from the LKExamRecordViewModel row, and fixed
' values are returned in design mode. Each editable column uses the same setter shape: write
' through ChangePropertyValue, raise change notifications, mark the model, this view model and
' (while Attached) the ParentCollection as modified, then pass the old value to PropertyModified.
' Companion _Label, _ToolTip, _Visible, _IsChecked and _Formatted properties let user code supply
' text or visibility first, falling back to XperiosLanguage strings and ViewMode rules. Every
' setter here does nothing while ItemModel is Nothing, so a model must be attached before edits
' are kept.
#Region "Imports"


Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.SQLDataProxy
Imports Tortenix.Xperios.Models
#End Region 'Imports
Partial Public Class ExamRecordViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Declarations"
    ''' <summary>
    ''' Per-instance lists of LK view models, one list for each related column that offers choices:
    ''' Activity, ExamBoard, ExamBoardGrade, Subject and Teacher.
    ''' </summary>
    Private m_ActivityLK As List(Of LKActivityViewModel)
    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Private m_TeacherLK As List(Of LKTeacherViewModel)

    ''' <summary>
    ''' Per-instance single LK view models, one for each related column; each field name pairs the
    ''' column with its LK type.
    ''' </summary>
    Private m_Activity_ActivityLK As LKActivityViewModel
    Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel
    Private m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Private m_ExamSessionApplicant_ExamSessionApplicantLK As LKExamSessionApplicantViewModel
    Private m_ExamBoardSubject_ExamSessionSubjectLK As LKExamSessionSubjectViewModel
    Private m_GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
    Private m_PupilID_PupilLK As LKPupilViewModel
    Private m_Subject_SubjectLK As LKSubjectViewModel
    Private m_TeacherID_TeacherLK As LKTeacherViewModel
    Private m_TuitionApplicant_TuitionApplicantLK As LKTuitionApplicantViewModel
#End Region 'Declarations
#Region "Visual Studio Generated Code do not remove"

    ''' <summary>
    ''' Casts the base class's ParentListCollection to this item's collection type. Every use in the
    ''' setters below is guarded by Attached, so a detached item never reaches this cast from them.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ExamRecordViewModelCollection
        Get
            Return CType(Me.ParentListCollection, ExamRecordViewModelCollection)
        End Get
    End Property

    ''' <summary>Exam Record</summary>
    Public Overloads Property ItemModel() As ExamRecordModel
        Get
            ' Typed view of ItemModelBase. CType raises InvalidCastException if the base holds
            ' another model type, and passes Nothing through so the getters can test ItemModel
            ' IsNot Nothing.
            Return CType(Me.ItemModelBase, ExamRecordModel)
        End Get
        Set(value As ExamRecordModel)
            ' Storing through ItemModelBase keeps the base class and this typed property on one
            ' shared object.
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Activity
    ''' </summary>
    <VSEditor("tblExamRecord", "Activity")>
    Public Property Activity As Guid?
        Get
            ' Source order used by the value getters: design mode first, then the attached
            ' ItemModel, then the LKExamRecordViewModel row, and Nothing when neither exists.
            ' Design mode returns a fixed value so a designer can render without data.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The HasValue test hands back either the model value or Nothing, so an empty
                ' column stays a Guid? without a value.
                If ItemModel.Activity.HasValue Then
                    Return ItemModel.Activity
                Else
                    Return Nothing
                End If
            ElseIf Me.LKExamRecordViewModel IsNot Nothing Then
                ' GetValue reads the column by its name string, so this text must match the column
                ' name in the LK row exactly.
                Return Me.LKExamRecordViewModel.GetValue(Of System.Nullable(Of System.Guid))("Activity")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)

            ' With no ItemModel the assignment is dropped silently: no notification is raised and
            ' no modified flag changes.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified at the end
                ' receives the value that was in place before this assignment.
                Dim currValue As Guid? = ItemModel.Activity
                ' Notifications fire only when ChangePropertyValue returns True. Activity_Visible
                ' and Activity_ActivityLK are raised as well because both are derived from this
                ' value.
                If Me.ChangePropertyValue(ItemModel.Activity, value, "Activity") Then
                    RaisePropertyChanged("Activity")
                    RaisePropertyChanged("Activity_Visible")
                    RaisePropertyChanged("Activity_ActivityLK")
                End If
                ' These flags are set on every assignment that reaches this point, whether or not
                ' ChangePropertyValue reported a change. The collection flag is set only while the
                ' item is Attached.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Called after the model is updated, so a handler sees the new value in ItemModel
                ' and the previous one in currValue.
                Me.PropertyModified("Activity", currValue, True)
            End If

        End Set
    End Property


    ''' <summary>
    ''' Activity
    ''' </summary>
    Public ReadOnly Property Activity_Label As String
        Get
            ' UserGetLabelDsc may fill langDesc and return True to override the label. Otherwise
            ' the language string keyed "Activity" is used, with "Activity" as its default text.
            Dim langDesc As String = ""
            If UserGetLabelDsc("Activity", langDesc) = False Then
                langDesc = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return langDesc
        End Get
    End Property

    ''' <summary>
    ''' Activity
    ''' </summary>
    Public Property Activity_IsChecked As Boolean
        Get
            ' Checked simply means a value is present, so clearing Activity unchecks the box and
            ' assigning any Guid checks it.
            Return Me.Activity.HasValue
        End Get
        Set(value As Boolean)
            ' Previous checked state, passed to PropertyModified once the change has been applied.
            Dim currValue As Boolean = Me.Activity.HasValue
            ' Unchecking clears the column through the Activity setter, which raises its own
            ' notifications and sets the modified flags.
            If value = False Then
                Me.Activity = Nothing
            ElseIf Me.AvailableActivityLK.Count = 0 Then
                DisplayMessage("Select " & Me.Activity_Label, "No 'Activitys' found. Please close this form and define at least one 'Activity' in order to select this option")
            Else
                ' Checking assigns the first entry of AvailableActivityLK to Activity_ActivityLK,
                ' so the entry picked depends on that list's order.
                Me.Activity_ActivityLK = Me.AvailableActivityLK(0)
                Me.RaisePropertyChanged("Activity_ActivityLK")
            End If
            ' Raised on every path, including the message path, so a bound checkbox rereads the
            ' getter and shows the real state.
            Me.RaisePropertyChanged("Activity_IsChecked")
            Me.RaisePropertyChanged("Activity_Visible")
            Me.PropertyModified("Activity_IsChecked", currValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Activity
    ''' </summary>
    Public ReadOnly Property Activity_Visible As Boolean
        Get
            ' User code decides first. Hide and Show are final, and only Notspecified falls
            ' through to the ViewMode rule.
            Dim userDefinedVisible As CheckVisibilityEnum = Me.UserCodeCheckVisibility("Activity")
            Select Case userDefinedVisible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    'check permissions (depends on implementation of viewmode in details view and screens marked as details).
                    If Me.ViewMode = ViewModeEnum.EditView Then
                        ' In EditView an empty value hides the field. For example, EditView with
                        ' Activity = Nothing gives False, while any other ViewMode gives True
                        ' whatever the value.
                        If Me.Activity.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for a CheckVisibilityEnum value other than the three handled cases, and
            ' such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Activity
    ''' </summary>
    Public ReadOnly Property Activity_ToolTip As String
        Get
            ' A user-defined tooltip takes priority. In VB a Nothing string compares equal to "",
            ' so a Nothing result also falls back to the language string keyed "Activity_ToolTip".
            Dim toolTipstr As String = Me.UserDefinedToolTip("Activity")
            If toolTipstr = "" Then toolTipstr = XperiosLanguage.GetLanguageString("Activity_ToolTip", "Enter Activity")
            Return toolTipstr
        End Get
    End Property
    ''' <summary>
    ''' Read-only text form of DatePassed. It refreshes whenever the DatePassed setter raises
    ''' "DatePassed_Formatted" after a real change.
    ''' </summary>
    Public ReadOnly Property DatePassed_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' UserGetFormattedValue may supply the text. Otherwise the pattern gives a two-digit
            ' day, the abbreviated month name and a two-digit year joined by hyphens, using the
            ' current UI culture rather than the current culture.
            If Me.UserGetFormattedValue("DatePassed", formattedValue) = False Then
                formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DatePassed)
            End If
            Return formattedValue
        End Get
    End Property
    ''' <summary>
    ''' Date Passed
    ''' </summary>
    <VSEditor("tblExamRecord", "DatePassed")>
    Public Property DatePassed As Date
        Get
            ' Same source order as Activity, but DatePassed is a non-nullable Date, so there is no
            ' HasValue branch.
            If Bootstrapper.IsDesignMode Then
                Return CType("01-Jan-2000", Date)
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DatePassed
            ElseIf Me.LKExamRecordViewModel IsNot Nothing Then
                Return Me.LKExamRecordViewModel.GetValue(Of System.DateTime)("DatePassed")
            Else
                ' Returning Nothing from a Date property yields Date.MinValue, which
                ' DatePassed_Visible treats as no date.
                Return Nothing
            End If
        End Get
        Set(value As Date)

            If ItemModel IsNot Nothing Then
                Dim currValue As Date = ItemModel.DatePassed
                ' A real change raises DatePassed and DatePassed_Formatted together, so a bound
                ' picker and a bound text display stay in step.
                If Me.ChangePropertyValue(ItemModel.DatePassed, value, "DatePassed") Then
                    RaisePropertyChanged("DatePassed")
                    RaisePropertyChanged("DatePassed_Formatted")
                End If
                ' As with Activity, the model, view model and collection flags are set even when
                ' the new date equals the old one.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("DatePassed", currValue, True)
            End If

        End Set
    End Property


    ''' <summary>
    ''' Date Passed
    ''' </summary>
    Public ReadOnly Property DatePassed_Label As String
        Get
            Dim langDesc As String = ""
            ' The label override is checked first; the default text "Date Passed" comes from the
            ' language table only when no user label is supplied.
            If UserGetLabelDsc("DatePassed", langDesc) = False Then
                langDesc = XperiosLanguage.GetLanguageString("DatePassed", "Date Passed")
            End If
            Return langDesc
        End Get
    End Property

    ''' <summary>
    ''' Date Passed
    ''' </summary>
    Public ReadOnly Property DatePassed_Visible As Boolean
        Get
            Dim userDefinedVisible As CheckVisibilityEnum = Me.UserCodeCheckVisibility("DatePassed")
            Select Case userDefinedVisible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    'check permissions (depends on implementation of viewmode in details view and screens marked as details).
                    If Me.ViewMode = ViewModeEnum.EditView Then
                        ' Date.MinValue counts as empty here. In EditView, an unset DatePassed, or
                        ' one read with neither a model nor an LK row, hides the field.
                        If Me.DatePassed = Date.MinValue Then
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

    ''' <summary>
    ''' Date Passed
    ''' </summary>
    Public ReadOnly Property DatePassed_ToolTip As String
        Get
            Dim toolTipstr As String = Me.UserDefinedToolTip("DatePassed")
            ' An empty or Nothing user tooltip falls back to the "DatePassed_ToolTip" language
            ' entry, with "Enter Date Passed" as the default.
            If toolTipstr = "" Then toolTipstr = XperiosLanguage.GetLanguageString("DatePassed_ToolTip", "Enter Date Passed")
            Return toolTipstr
        End Get
    End Property

    ''' <summary>
    ''' Exam Board
    ''' </summary>
    <VSEditor("tblExamRecord", "ExamBoard")>
    Public Property ExamBoard As Guid?
        Get
            ' ExamBoard uses the same source order as Activity: design mode, ItemModel, LK row,
            ' then Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ExamBoard.HasValue Then
                    Return ItemModel.ExamBoard
                Else
                    Return Nothing
                End If
            ElseIf Me.LKExamRecordViewModel IsNot Nothing Then
                Return Me.LKExamRecordViewModel.GetValue(Of System.Nullable(Of System.Guid))("ExamBoard")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)

            If ItemModel IsNot Nothing Then
                Dim currValue As Guid? = ItemModel.ExamBoard
                ' On a real change the value, its visibility and ExamBoard_ExamBoardLK are raised,
                ' since both companions depend on the stored Guid.
                If Me.ChangePropertyValue(ItemModel.ExamBoard, value, "ExamBoard") Then
                    RaisePropertyChanged("ExamBoard")
                    RaisePropertyChanged("ExamBoard_Visible")
                    RaisePropertyChanged("ExamBoard_ExamBoardLK")
                End If
                ' Runs outside the change test, so assigning the same board still marks the model
                ' and, when Attached, the collection as modified.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ExamBoard", currValue, True)
            End If

        End Set
    End Property


    ''' <summary>
    ''' Exam Board
    ''' </summary>
    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim langDesc As String = ""
            If UserGetLabelDsc("ExamBoard", langDesc) = False Then
                langDesc = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return langDesc
        End Get
    End Property

    ''' <summary>
    ''' Exam Board
    ''' </summary>
    Public Property ExamBoard_IsChecked As Boolean
        Get
            ' True exactly when an exam board Guid is stored; the getter reads through ExamBoard,
            ' so in design mode it reports a value.
            Return Me.ExamBoard.HasValue
        End Get
        Set(value As Boolean)
            Dim currValue As Boolean = Me.ExamBoard.HasValue
            If value = False Then
                ' Clearing goes through the ExamBoard setter, so the column's own notifications
                ' and modified flags fire before the checkbox ones below.
                Me.ExamBoard = Nothing
            ElseIf Me.AvailableExamBoardLK.Count = 0 Then
                DisplayMessage("Select " & Me.ExamBoard_Label, "No 'Exam Boards' found. Please close this form and define at least one 'Exam Board' in order to select this option")
            Else
                ' Picks the first available exam board; the stored value then comes from whatever
                ' ExamBoard_ExamBoardLK does with that entry.
                Me.ExamBoard_ExamBoardLK = Me.AvailableExamBoardLK(0)
                Me.RaisePropertyChanged("ExamBoard_ExamBoardLK")
            End If
            Me.RaisePropertyChanged("ExamBoard_IsChecked")
            Me.RaisePropertyChanged("ExamBoard_Visible")
            ' The recorded old value is the previous checked state, not the previous Guid.
            Me.PropertyModified("ExamBoard_IsChecked", currValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Exam Board
    ''' </summary>
    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get
            Dim userDefinedVisible As CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamBoard")
            Select Case userDefinedVisible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    'check permissions (depends on implementation of viewmode in details view and screens marked as details).
                    If Me.ViewMode = ViewModeEnum.EditView Then
                        ' In EditView a record without an exam board hides this field; outside
                        ' EditView the field always shows unless user code hides it.
                        If Me.ExamBoard.HasValue = False Then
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

    ''' <summary>
    ''' Exam Board
    ''' </summary>
    Public ReadOnly Property ExamBoard_ToolTip As String
        Get
            Dim toolTipstr As String = Me.UserDefinedToolTip("ExamBoard")
            If toolTipstr = "" Then toolTipstr = XperiosLanguage.GetLanguageString("ExamBoard_ToolTip", "Enter Exam Board")
            Return toolTipstr
        End Get
    End Property

    ''' <summary>
    ''' Exam Board Grade
    ''' </summary>
    <VSEditor("tblExamRecord", "ExamBoardGrade")>
    Public Property ExamBoardGrade As Guid?
        Get
            ' ExamBoardGrade reads the same three sources in the same order as ExamBoard.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ExamBoardGrade.HasValue Then
                    Return ItemModel.ExamBoardGrade
                Else
                    Return Nothing
                End If
            ElseIf Me.LKExamRecordViewModel IsNot Nothing Then
                Return Me.LKExamRecordViewModel.GetValue(Of System.Nullable(Of System.Guid))("ExamBoardGrade")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)

            If ItemModel IsNot Nothing Then
                Dim currValue As Guid? = ItemModel.ExamBoardGrade
                ' A real change also refreshes ExamBoardGrade_Visible and
                ' ExamBoardGrade_ExamBoardGradeLK, both derived from this Guid.
                If Me.ChangePropertyValue(ItemModel.ExamBoardGrade, value, "ExamBoardGrade") Then
                    RaisePropertyChanged("ExamBoardGrade")
                    RaisePropertyChanged("ExamBoardGrade_Visible")
                    RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ExamBoardGrade", currValue, True)
            End If

        End Set
    End Property


    ''' <summary>
    ''' Exam Board Grade
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Label As String
        Get
            Dim langDesc As String = ""
            If UserGetLabelDsc("ExamBoardGrade", langDesc) = False Then
                langDesc = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            End If
            Return langDesc
        End Get
    End Property

    ''' <summary>
    ''' Exam Board Grade
    ''' </summary>
    Public Property ExamBoardGrade_IsChecked As Boolean
        Get
            Return Me.ExamBoardGrade.HasValue
        End Get
        Set(value As Boolean)
            Dim currValue As Boolean = Me.ExamBoardGrade.HasValue
            If value = False Then
                ' Unchecking routes through the ExamBoardGrade setter, so the grade is cleared on
                ' the model and flagged as modified there.
                Me.ExamBoardGrade = Nothing
            ElseIf Me.AvailableExamBoardGradeLK.Count = 0 Then
                DisplayMessage("Select " & Me.ExamBoardGrade_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
            Else
                ' The first grade in AvailableExamBoardGradeLK becomes the selection, so list
                ' order decides the default grade.
                Me.ExamBoardGrade_ExamBoardGradeLK = Me.AvailableExamBoardGradeLK(0)
                Me.RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
            End If
            Me.RaisePropertyChanged("ExamBoardGrade_IsChecked")
            Me.RaisePropertyChanged("ExamBoardGrade_Visible")
            Me.PropertyModified("ExamBoardGrade_IsChecked", currValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Exam Board Grade
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Visible As Boolean
        Get
            Dim userDefinedVisible As CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamBoardGrade")
            Select Case userDefinedVisible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    'check permissions (depends on implementation of viewmode in details view and screens marked as details).
                    If Me.ViewMode = ViewModeEnum.EditView Then
                        ' In EditView an unset grade hides the field; e.g. EditView with
                        ' ExamBoardGrade = Nothing returns False.
                        If Me.ExamBoardGrade.HasValue = False Then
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

    ''' <summary>
    ''' Exam Board Grade
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ToolTip As String
        Get
            Dim toolTipstr As String = Me.UserDefinedToolTip("ExamBoardGrade")
            ' Falls back to the "ExamBoardGrade_ToolTip" language entry when user code returns no
            ' tooltip text.
            If toolTipstr = "" Then toolTipstr = XperiosLanguage.GetLanguageString("ExamBoardGrade_ToolTip", "Enter Exam Board Grade")
            Return toolTipstr
        End Get
    End Property

    ''' <summary>
    ''' Exam Board Subject
    ''' </summary>
    <VSEditor("tblExamRecord", "ExamBoardSubject")>
    Public Property ExamBoardSubject As Guid?
        Get
            ' ExamBoardSubject follows the same source order as the other Guid? columns.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ExamBoardSubject.HasValue Then
                    Return ItemModel.ExamBoardSubject
                Else
                    Return Nothing
                End If
            ElseIf Me.LKExamRecordViewModel IsNot Nothing Then
                Return Me.LKExamRecordViewModel.GetValue(Of System.Nullable(Of System.Guid))("ExamBoardSubject")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)

            If ItemModel IsNot Nothing Then
                Dim currValue As Guid? = ItemModel.ExamBoardSubject
                ' On a real change, ExamBoardSubject, its visibility and the name
                ' "ExamBoardSubject_ExamBoardSubjectLK" are raised for bound controls to reread.
                If Me.ChangePropertyValue(ItemModel.ExamBoardSubject, value, "ExamBoardSubject") Then
                    RaisePropertyChanged("ExamBoardSubject")
                    RaisePropertyChanged("ExamBoardSubject_Visible")
                    RaisePropertyChanged("ExamBoardSubject_ExamBoardSubjectLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ExamBoardSubject", currValue, True)
            End If

        End Set
    End Property


    ''' <summary>
    ''' Exam Board Subject
    ''' </summary>
    Public ReadOnly Property ExamBoardSubject_Label As String
        Get
            Dim langDesc As String = ""
            If UserGetLabelDsc("ExamBoardSubject", langDesc) = False Then
                langDesc = XperiosLanguage.GetLanguageString("ExamBoardSubject", "Exam Board Subject")
            End If
            Return langDesc
        End Get
    End Property

    ''' <summary>
    ''' Exam Board Subject
    ''' </summary>
    Public Property ExamBoardSubject_IsChecked As Boolean
        Get
            Return Me.ExamBoardSubject.HasValue
        End Get
        Set(value As Boolean)
            ' Previous checked state, kept for PropertyModified.
            Dim currValue As Boolean = Me.ExamBoardSubject.HasValue
            ' Only False acts here, by clearing ExamBoardSubject. True assigns nothing, so the
            ' getter still reports whether a subject was already set.
            If value = False Then
                Me.ExamBoardSubject = Nothing
            End If
            ' Raised on both paths, so a True that stored nothing makes a bound checkbox reread
            ' the getter and revert.
            Me.RaisePropertyChanged("ExamBoardSubject_IsChecked")
            Me.RaisePropertyChanged("ExamBoardSubject_Visible")
            Me.PropertyModified("ExamBoardSubject_IsChecked", currValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Exam Board Subject
    ''' </summary>
    Public ReadOnly Property ExamBoardSubject_Visible As Boolean
        Get
            Dim userDefinedVisible As CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamBoardSubject")
            Select Case userDefinedVisible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    'check permissions (depends on implementation of viewmode in details view and screens marked as details).
                    If Me.ViewMode = ViewModeEnum.EditView Then
                        ' In EditView a missing subject hides the field; other view modes show it
                        ' unless user code says Hide.
                        If Me.ExamBoardSubject.HasValue = False Then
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

    ''' <summary>
    ''' Exam Board Subject
    ''' </summary>
    Public ReadOnly Property ExamBoardSubject_ToolTip As String
        Get
            Dim toolTipstr As String = Me.UserDefinedToolTip("ExamBoardSubject")
            If toolTipstr = "" Then toolTipstr = XperiosLanguage.GetLanguageString("ExamBoardSubject_ToolTip", "Enter Exam Board Subject")
            Return toolTipstr
        End Get
    End Property

    ''' <summary>
    ''' Exam Code
    ''' </summary>
    <VSEditor("tblExamRecord", "ExamCode", MaxLength:=50)>
    Public Property ExamCode As String
        Get
            ' Design mode returns a fixed sample text instead of reading any data.
            If Bootstrapper.IsDesignMode Then
                Return "(ExamCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ExamCode
            ElseIf Me.LKExamRecordViewModel IsNot Nothing Then
                ' Reads the "ExamCode" column as a String from the LK row when no model is
                ' attached.
                Return Me.LKExamRecordViewModel.GetValue(Of System.String)("ExamCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)

            ' A Nothing assignment is ignored before anything else is checked, so ExamCode cannot
            ' be set to Nothing here, while an empty string is stored normally.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim currValue As String = ItemModel.ExamCode
                    ' Only ExamCode itself is raised on a change; no companion property depends on
                    ' it for notification.
                    If Me.ChangePropertyValue(ItemModel.ExamCode, value, "ExamCode") Then RaisePropertyChanged("ExamCode")
                    ' The flags and PropertyModified run on every non-Nothing assignment, even
                    ' when the text is unchanged.
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("ExamCode", currValue, True)
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Exam Code
    ''' </summary>
    Public ReadOnly Property ExamCode_Label As String
        Get
            Dim langDesc As String = ""
            If UserGetLabelDsc("ExamCode", langDesc) = False Then
                langDesc = XperiosLanguage.GetLanguageString("ExamCode", "Exam Code")
            End If
            Return langDesc
        End Get
    End Property

    ''' <summary>
    ''' Exam Code
    ''' </summary>
    Public ReadOnly Property ExamCode_Visible As Boolean
        Get
            Dim userDefinedVisible As CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamCode")
            Select Case userDefinedVisible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    'check permissions (depends on implementation of viewmode in details view and screens marked as details).
                    If Me.ViewMode = ViewModeEnum.EditView Then
                        ' In VB a Nothing string equals "", so a missing code and an empty code
                        ' both hide the field in EditView.
                        If Me.ExamCode = "" Then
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

    ''' <summary>
    ''' Exam Code
    ''' </summary>
    Public ReadOnly Property ExamCode_ToolTip As String
        Get
            Dim toolTipstr As String = Me.UserDefinedToolTip("ExamCode")
            If toolTipstr = "" Then toolTipstr = XperiosLanguage.GetLanguageString("ExamCode_ToolTip", "Enter Exam Code")
            Return toolTipstr
        End Get
    End Property

    ''' <summary>
    ''' Exam Record
    ''' </summary>
    <VSEditor("tblExamRecord", "ExamRecord")>
    Public Property ExamRecord As Guid
        Get
            ' ExamRecord is a non-nullable Guid, so there is no HasValue branch.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ExamRecord
            ElseIf Me.LKExamRecordViewModel IsNot Nothing Then
                ' The LK row holds this value under the column "ID", not "ExamRecord", so the
                ' lookup name differs from the property name.
                Return Me.LKExamRecordViewModel.GetValue(Of System.Guid)("ID")
            Else
                ' Nothing returned from a Guid property becomes the default Guid value.
                Return Nothing
            End If
        End Get
        Set(value As Guid)

            If ItemModel IsNot Nothing Then
                Dim currValue As Guid = ItemModel.ExamRecord
                ' A real change raises only ExamRecord; like the other setters, the modified flags
                ' below are set on every assignment.
                If Me.ChangePropertyValue(ItemModel.ExamRecord, value, "ExamRecord") Then RaisePropertyChanged("ExamRecord")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ExamRecord", currValue, True)
            End If

        End Set
    End Property


    ''' <summary>
    ''' Exam Record
    ''' </summary>
    Public ReadOnly Property ExamRecord_Label As String
        Get
            Dim langDesc As String = ""
            If UserGetLabelDsc("ExamRecord", langDesc) = False Then
                langDesc = XperiosLanguage.GetLanguageString("ExamRecord", "Exam Record")
            End If
            Return langDesc
        End Get
    End Property

    ''' <summary>
    ''' Exam Record
    ''' </summary>
    Public ReadOnly Property ExamRecord_Visible As Boolean
        Get
            Dim userDefinedVisible As CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamRecord")
            Select Case userDefinedVisible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    'check permissions (depends on implementation of viewmode in details view and screens marked as details).
                    If Me.ViewMode = ViewModeEnum.EditView Then
                        ' Both branches return True, so under Notspecified ExamRecord is always
                        ' shown; only user code returning Hide removes it.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Exam Record
    ''' </summary>
    Public ReadOnly Property ExamRecord_ToolTip As String
        Get
            Dim toolTipstr As String = Me.UserDefinedToolTip("ExamRecord")
            ' An empty or Nothing user tooltip falls back to the "ExamRecord_ToolTip" entry, with
            ' "Enter Exam Record" as its default.
            If toolTipstr = "" Then toolTipstr = XperiosLanguage.GetLanguageString("ExamRecord_ToolTip", "Enter Exam Record")
            Return toolTipstr
        End Get
    End Property

    ''' <summary>
    ''' Exam Session Applicant
    ''' </summary>
    <VSEditor("tblExamRecord", "ExamSessionApplicant")>
    Public Property ExamSessionApplicant As Guid?
        Get
            ' ExamSessionApplicant reads design mode, ItemModel and LK row in the same order as
            ' the other Guid? columns.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ExamSessionApplicant.HasValue Then
                    Return ItemModel.ExamSessionApplicant
                Else
                    Return Nothing
                End If
            ElseIf Me.LKExamRecordViewModel IsNot Nothing Then
                Return Me.LKExamRecordViewModel.GetValue(Of System.Nullable(Of System.Guid))("ExamSessionApplicant")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)

            If ItemModel IsNot Nothing Then
                Dim currValue As Guid? = ItemModel.ExamSessionApplicant
                ' On a real change the value, ExamSessionApplicant_Visible and
                ' ExamSessionApplicant_ExamSessionApplicantLK are raised together.
                If Me.ChangePropertyValue(ItemModel.ExamSessionApplicant, value, "ExamSessionApplicant") Then
                    RaisePropertyChanged("ExamSessionApplicant")
                    RaisePropertyChanged("ExamSessionApplicant_Visible")
                    RaisePropertyChanged("ExamSessionApplicant_ExamSessionApplicantLK")
                End If
                ItemModel.MarkAsModified()
                ' The collection flag is touched only while Attached, so a detached item never
                ' reads ParentCollection here.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ExamSessionApplicant", currValue, True)
            End If

        End Set
    End Property


    ''' <summary>
    ''' Exam Session Applicant
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Label As String
        Get
            Dim langDesc As String = ""
            If UserGetLabelDsc("ExamSessionApplicant", langDesc) = False Then
                langDesc = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
            End If
            Return langDesc
        End Get
    End Property

    ''' <summary>
    ''' Exam Session Applicant
    ''' </summary>
    Public Property ExamSessionApplicant_IsChecked As Boolean
        Get
            Return Me.ExamSessionApplicant.HasValue
        End Get
        Set(value As Boolean)
            ' Previous checked state, passed to PropertyModified at the end.
            Dim currValue As Boolean = Me.ExamSessionApplicant.HasValue
            ' As with ExamBoardSubject, only unchecking changes data; checking leaves
            ' ExamSessionApplicant as it was.
            If value = False Then
                Me.ExamSessionApplicant = Nothing
            End If
            ' Raised on both paths, so the bound checkbox is resynchronised with HasValue even
            ' when nothing was stored.
            Me.RaisePropertyChanged("ExamSessionApplicant_IsChecked")
            Me.RaisePropertyChanged("ExamSessionApplicant_Visible")
            Me.PropertyModified("ExamSessionApplicant_IsChecked", currValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Exam Session Applicant
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Visible As Boolean
        Get
            Dim userDefinedVisible As CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamSessionApplicant")
            Select Case userDefinedVisible
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    'check permissions (depends on implementation of viewmode in details view and screens marked as details).
                    If Me.ViewMode = ViewModeEnum.EditView Then
                        ' In EditView an unset applicant hides the field; any other ViewMode shows
                        ' it unless user code returns Hide.
                        If Me.ExamSessionApplicant.HasValue = False Then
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

    ''' <summary>
    ''' Exam Session Applicant
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ToolTip As String
        Get
            Dim toolTipstr As String = Me.UserDefinedToolTip("ExamSessionApplicant")
            ' Falls back to the "ExamSessionApplicant_ToolTip" language entry when user code
            ' supplies no text.
            If toolTipstr = "" Then toolTipstr = XperiosLanguage.GetLanguageString("ExamSessionApplicant_ToolTip", "Enter Exam Session Applicant")
            Return toolTipstr
        End Get
    End Property

    ''' <summary>
    ''' Group Member ID
    ''' </summary>
    <VSEditor("tblExamRecord", "GroupMemberID")>
    Public Property GroupMemberID As Guid?
        Get
            ' GroupMemberID uses the same source order: design mode, ItemModel, LK row, then
            ' Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.GroupMemberID.HasValue Then
                    Return ItemModel.GroupMemberID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKExamRecordViewModel IsNot Nothing Then
                ' The column name string "GroupMemberID" must match the LK row's column for this
                ' fallback to return a value.
                Return Me.LKExamRecordViewModel.GetValue(Of System.Nullable(Of System.Guid))("GroupMemberID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)

            If ItemModel IsNot Nothing Then
                Dim currValue As Guid? = ItemModel.GroupMemberID
                ' On a real change GroupMemberID, GroupMemberID_Visible and the name
                ' "GroupMemberID_GroupMemberIDLK" are raised for bound controls.
                If Me.ChangePropertyValue(ItemModel.GroupMemberID, value, "GroupMemberID") Then
                    RaisePropertyChanged("GroupMemberID")
                    RaisePropertyChanged("GroupMemberID_Visible")
                    RaisePropertyChanged("GroupMemberID_GroupMemberIDLK")
                End If
                ' As elsewhere, the model and view model are marked modified on every assignment
                ' made while ItemModel is set.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Reports the column name and the Guid? held before this assignment.
                Me.PropertyModified("GroupMemberID", currValue, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Group Member ID
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim langDesc As String = ""
            ' User code may replace the label; otherwise the language entry keyed "GroupMemberID"
            ' is used, defaulting to "Group Member ID".
            If UserGetLabelDsc("GroupMemberID", langDesc) = False Then
                langDesc = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return langDesc
        End Get
    End Property
#End Region
End Class
