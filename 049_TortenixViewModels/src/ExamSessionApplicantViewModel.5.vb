' Exposes an exam session applicant record to a bound form. Each field has a value property plus
' label, visibility and tooltip companions, and some fields also have a checkbox or formatted-text
' companion. Values are read from ItemModel when it is present, otherwise from the lookup view
' model built by InitLookupViewModel. Setters write into ItemModel, raise change notifications,
' flag the item (and its parent collection when attached) as modified, and report the change
' through PropertyModified. Labels, tooltips, visibility, formatting and form size ask user-code
' hooks first and fall back to built-in defaults. Lookup lists come from the parent collection
' when there is one, so every applicant in that collection reads the same lists.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports System.Linq
Imports Tortenix.Core.Models

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Property Members"

    ''' <summary>
    ''' Visibility resolves in two stages. A user-code answer of Hidden or Visible wins outright,
    ''' only Undefined falls through to a view-mode check, and any other result hides the field.
    ''' Both view-mode branches here return True, so with no user override this field shows even in
    ''' Browse mode when it holds nothing.
    ''' </summary>
    Public ReadOnly Property PrerequisiteResult_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrerequisiteResult")

                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined

                    Select Case ViewMode

                        Case ViewModeEnum.Browse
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
    ''' A user-defined tooltip wins. An empty or Nothing result falls back to the generated hint,
    ''' because VB's = treats Nothing as equal to "". With no user tooltip this returns "Enter
    ''' PrerequisiteResult".
    ''' </summary>
    Public ReadOnly Property PrerequisiteResult_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("PrerequisiteResult")
            If value = "" Then value = "Enter PrerequisiteResult"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 4 is carried by the editor attribute for the editor infrastructure; neither
    ''' the getter nor the setter checks the length.
    ''' </summary>
    <Core.VSEditor("tblExamSessionApplicant", "PrerequisiteDate", MaxLength:=4)>
    Public Overloads Property PrerequisiteDate() As String
        Get
            ' Getter order: design mode returns a placeholder so a designer can render without
            ' data, then ItemModel is preferred, then the lookup view model is queried by field
            ' name. Nothing is returned only when neither model exists.
            If Bootstrapper.isDesignMode Then
                Return "(PrerequisiteDate Value)"
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.PrerequisiteDate
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of String)("PrerequisiteDate")
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored: the model is untouched, no notification is raised and
            ' no modified flag changes. Clearing the field through this property therefore takes
            ' an empty string rather than Nothing.
            If value IsNot Nothing Then
                ' Captured before ChangePropertyValue runs so that PropertyModified receives the
                ' prior text, e.g. "abcd" when the user replaces it with "wxyz".
                Dim oldvalue As String = ItemModel.PrerequisiteDate
                ' ChangePropertyValue reports whether the stored value differed, and only then is
                ' PropertyChanged raised. The steps after this block run on every non-Nothing
                ' assignment, so re-entering the same text still marks the item and collection
                ' modified.
                Dim isChanged As Boolean = ChangePropertyValue(ItemModel.PrerequisiteDate, value, "PrerequisiteDate")
                If isChanged Then
                    RaisePropertyChanged("PrerequisiteDate")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached instance was added to ParentCollection.vmList by the
                ' constructor, so only then is the collection flagged; a detached instance sets
                ' just its own Modified flag.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PrerequisiteDate", oldvalue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc is given value and returns whether user code supplied a label. If not, the
    ''' text comes from EnsembleViewModel.GetTextString by key, with "Prerequisite Date" as its
    ''' default.
    ''' </summary>
    Public ReadOnly Property PrerequisiteDate_Label() As String
        Get
            Dim value As String = ""
            Dim hasUserLabel As Boolean = UserGetLabelDsc("PrerequisiteDate", value)
            If Not hasUserLabel Then value = EnsembleViewModel.GetTextString("PrerequisiteDate", "Prerequisite Date")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Same two-stage rule as PrerequisiteResult_Visible, but Browse mode hides an empty field.
    ''' Because = treats Nothing as "", a field with no value at all is hidden too. In any other
    ''' view mode the field stays visible so it can be filled in.
    ''' </summary>
    Public Overloads ReadOnly Property PrerequisiteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrerequisiteDate")

                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined

                    Select Case ViewMode

                        Case ViewModeEnum.Browse
                            If PrerequisiteDate = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property
    Public ReadOnly Property PrerequisiteDate_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("PrerequisiteDate")
            If value = "" Then value = "Enter PrerequisiteDate"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string fields, this setter has no Nothing guard, so assigning Nothing clears the
    ''' grade; ExamBoardGrade_IsChecked relies on this to untick.
    ''' </summary>
    <Core.VSEditor("tblExamSessionApplicant", "ExamBoardGrade")>
    Public Overloads Property ExamBoardGrade() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.ExamBoardGrade.HasValue Then Return ItemModel.ExamBoardGrade
                Return Nothing
            End If
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of Guid))("ExamBoardGrade")
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Guid))
            Dim oldvalue As System.Nullable(Of Guid) = ItemModel.ExamBoardGrade
            Dim isChanged As Boolean = ChangePropertyValue(ItemModel.ExamBoardGrade, value, "ExamBoardGrade")
            If isChanged Then
                RaisePropertyChanged("ExamBoardGrade")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ExamBoardGrade", oldvalue, True)
        End Set
    End Property
    Public ReadOnly Property ExamBoardGrade_Label() As String
        Get
            Dim value As String = ""
            Dim hasUserLabel As Boolean = UserGetLabelDsc("ExamBoardGrade", value)
            If Not hasUserLabel Then value = EnsembleViewModel.GetTextString("ExamBoardGrade", "Exam Board Grade")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Checkbox wrapper over the nullable grade: checked means a grade is set. Unticking clears
    ''' ExamBoardGrade. Ticking assigns the first entry of AvailableExamBoardGradeLK through
    ''' ExamBoardGrade_ExamBoardGradeLK. When that list is empty, ticking only shows a message and
    ''' leaves the grade unset, so the getter keeps returning False.
    ''' </summary>
    Public Property ExamBoardGrade_IsChecked() As Boolean
        Get
            Return ExamBoardGrade.HasValue
        End Get
        Set(ByVal value As Boolean)

            ' Captured before any change so PropertyModified gets the previous checked state, e.g.
            ' False when the user ticks an empty box.
            Dim isChecked As Boolean = ExamBoardGrade.HasValue
            If Not value Then
                ExamBoardGrade = Nothing
            Else
                If AvailableExamBoardGradeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ExamBoardGrade_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
                Else
                    ' Index 0 is the first entry in the available list's order; a newly ticked box
                    ' gets that entry until the user picks another.
                    ExamBoardGrade_ExamBoardGradeLK = AvailableExamBoardGradeLK(0)
                    RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
                End If
            End If

            ' Both notifications are raised whichever branch ran. The checkbox re-reads its state
            ' and snaps back to unchecked when no grades existed, and visibility re-evaluates
            ' because its Browse-mode check depends on HasValue.
            RaisePropertyChanged("ExamBoardGrade_IsChecked")
            RaisePropertyChanged("ExamBoardGrade_Visible")

            PropertyModified("ExamBoardGrade_IsChecked", isChecked, True)

        End Set
    End Property
    ''' <summary>
    ''' Browse mode hides the field when no grade is set; other view modes show it so a grade can be
    ''' chosen.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade")

                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined

                    Select Case ViewMode

                        Case ViewModeEnum.Browse
                            If Not ExamBoardGrade.HasValue Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select


        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("ExamBoardGrade")
            If value = "" Then value = "Enter ExamBoardGrade"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Subject follows the same nullable-key pattern as ExamBoardGrade, including a setter that
    ''' accepts Nothing to clear the value.
    ''' </summary>
    <Core.VSEditor("tblExamSessionApplicant", "Subject")>
    Public Overloads Property Subject() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.Subject.HasValue Then Return ItemModel.Subject
                Return Nothing
            End If
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of Guid))("Subject")
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Guid))
            Dim oldvalue As System.Nullable(Of Guid) = ItemModel.Subject
            Dim isChanged As Boolean = ChangePropertyValue(ItemModel.Subject, value, "Subject")
            If isChanged Then
                RaisePropertyChanged("Subject")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Subject", oldvalue, True)
        End Set
    End Property
    Public ReadOnly Property Subject_Label() As String
        Get
            Dim value As String = ""
            Dim hasUserLabel As Boolean = UserGetLabelDsc("Subject", value)
            If Not hasUserLabel Then value = EnsembleViewModel.GetTextString("Subject", "Subject")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Mirrors ExamBoardGrade_IsChecked. Ticking assigns the first entry of AvailableSubjectLK via
    ''' Subject_SubjectLK, or only shows a message when that list is empty. Unticking sets Subject
    ''' to Nothing.
    ''' </summary>
    Public Property Subject_IsChecked() As Boolean
        Get
            Return Subject.HasValue
        End Get
        Set(ByVal value As Boolean)

            Dim isChecked As Boolean = Subject.HasValue
            If Not value Then
                Subject = Nothing
            Else
                If AvailableSubjectLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
                Else
                    Subject_SubjectLK = AvailableSubjectLK(0)
                    RaisePropertyChanged("Subject_SubjectLK")
                End If
            End If

            ' Raised in every branch, so a tick that found no subjects reverts to unchecked in the
            ' bound control.
            RaisePropertyChanged("Subject_IsChecked")
            RaisePropertyChanged("Subject_Visible")

            PropertyModified("Subject_IsChecked", isChecked, True)

        End Set
    End Property
    ''' <summary>
    ''' Hidden in Browse mode when Subject has no value; shown in other view modes unless user code
    ''' decides otherwise.
    ''' </summary>
    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")

                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined

                    Select Case ViewMode

                        Case ViewModeEnum.Browse
                            If Not Subject.HasValue Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select


        End Get
    End Property
    Public ReadOnly Property Subject_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Subject")
            If value = "" Then value = "Enter Subject"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Notes uses the same string pattern as PrerequisiteDate: Nothing assignments are ignored, and
    ''' the editor attribute carries a MaxLength of 1000.
    ''' </summary>
    <Core.VSEditor("tblExamSessionApplicant", "Notes", MaxLength:=1000)>
    Public Overloads Property Notes() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Notes Value)"
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.Notes
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of String)("Notes")
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldvalue As String = ItemModel.Notes
                Dim isChanged As Boolean = ChangePropertyValue(ItemModel.Notes, value, "Notes")
                If isChanged Then
                    RaisePropertyChanged("Notes")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Notes", oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Notes_Label() As String
        Get
            Dim value As String = ""
            Dim hasUserLabel As Boolean = UserGetLabelDsc("Notes", value)
            If Not hasUserLabel Then value = EnsembleViewModel.GetTextString("Notes", "Notes")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing note is hidden only in Browse mode; every other view mode shows the
    ''' field for entry.
    ''' </summary>
    Public Overloads ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")

                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined

                    Select Case ViewMode

                        Case ViewModeEnum.Browse
                            If Notes = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property
    Public ReadOnly Property Notes_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Notes")
            If value = "" Then value = "Enter Notes"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' ExamSessionGrade is a non-nullable Guid, so it has no IsChecked companion, and its
    ''' Browse-mode visibility does not test for a missing value.
    ''' </summary>
    <Core.VSEditor("tblExamSessionApplicant", "ExamSessionGrade")>
    Public Overloads Property ExamSessionGrade() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.ExamSessionGrade
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Guid)("ExamSessionGrade")
            Return Nothing
        End Get
        Set(value As Guid)
            Dim oldvalue As Guid = ItemModel.ExamSessionGrade
            Dim isChanged As Boolean = ChangePropertyValue(ItemModel.ExamSessionGrade, value, "ExamSessionGrade")
            If isChanged Then
                RaisePropertyChanged("ExamSessionGrade")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ExamSessionGrade", oldvalue, True)
        End Set
    End Property
    Public ReadOnly Property ExamSessionGrade_Label() As String
        Get
            Dim value As String = ""
            Dim hasUserLabel As Boolean = UserGetLabelDsc("ExamSessionGrade", value)
            If Not hasUserLabel Then value = EnsembleViewModel.GetTextString("ExamSessionGrade", "Exam Session Grade")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Both view-mode branches return True, so without a user override this grade is shown in every
    ''' view mode.
    ''' </summary>
    Public Overloads ReadOnly Property ExamSessionGrade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade")

                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined

                    Select Case ViewMode

                        Case ViewModeEnum.Browse
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("ExamSessionGrade")
            If value = "" Then value = "Enter ExamSessionGrade"
            Return value
        End Get
    End Property

    <Core.VSEditor("tblExamSessionApplicant", "AccompanistRequired")>
    Public Overloads Property AccompanistRequired() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.AccompanistRequired
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Boolean)("AccompanistRequired")
            ' Nothing converts to False for a Boolean, so with neither model nor lookup available
            ' the flag reads as not required.
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = ItemModel.AccompanistRequired
            Dim isChanged As Boolean = ChangePropertyValue(ItemModel.AccompanistRequired, value, "AccompanistRequired")
            If isChanged Then
                RaisePropertyChanged("AccompanistRequired")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AccompanistRequired", oldvalue, True)
        End Set
    End Property
    Public ReadOnly Property AccompanistRequired_Label() As String
        Get
            Dim value As String = ""
            Dim hasUserLabel As Boolean = UserGetLabelDsc("AccompanistRequired", value)
            If Not hasUserLabel Then value = EnsembleViewModel.GetTextString("AccompanistRequired", "Accompanist Required")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code hides it, so a False flag still appears in Browse
    ''' mode.
    ''' </summary>
    Public Overloads ReadOnly Property AccompanistRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AccompanistRequired")

                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined

                    Select Case ViewMode

                        Case ViewModeEnum.Browse
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select


        End Get
    End Property
    Public ReadOnly Property AccompanistRequired_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("AccompanistRequired")
            If value = "" Then value = "Enter AccompanistRequired"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' User code may supply the formatted text. Otherwise the amount is formatted with the "c"
    ''' currency specifier under the current culture, e.g. 12.5 becomes "$12.50" under en-US and
    ''' "12,50 €" under fr-FR.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Formatted() As String
        Get
            Dim value As String = ""
            Dim hasFormattedValue = UserGetFormattedValue("AccompanistCost", value)
            If Not hasFormattedValue Then value = String.Format("{0:c}", AccompanistCost)
            Return value
        End Get
    End Property
    <Core.VSEditor("tblExamSessionApplicant", "AccompanistCost")>
    Public Overloads Property AccompanistCost() As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.AccompanistCost
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("AccompanistCost")
            ' Nothing converts to 0 for a Decimal, so with neither model nor lookup the cost reads
            ' as zero and AccompanistCost_Visible hides it in Browse mode.
            Return Nothing
        End Get
        Set(value As Decimal)
            Dim oldvalue As Decimal = ItemModel.AccompanistCost
            Dim isChanged As Boolean = ChangePropertyValue(ItemModel.AccompanistCost, value, "AccompanistCost")
            If isChanged Then
                RaisePropertyChanged("AccompanistCost")
                ' AccompanistCost_Formatted is derived from this value, so it needs its own
                ' notification; without it a bound formatted label would keep showing the old
                ' amount.
                RaisePropertyChanged("AccompanistCost_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AccompanistCost", oldvalue, True)
        End Set
    End Property
    Public ReadOnly Property AccompanistCost_Label() As String
        Get
            Dim value As String = ""
            Dim hasUserLabel As Boolean = UserGetLabelDsc("AccompanistCost", value)
            If Not hasUserLabel Then value = EnsembleViewModel.GetTextString("AccompanistCost", "Accompanist Cost")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Browse mode hides a zero cost, and 0.00 compares equal to 0 so it is hidden too. Any
    ''' non-zero amount, including a negative one, is shown.
    ''' </summary>
    Public Overloads ReadOnly Property AccompanistCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AccompanistCost")

                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined

                    Select Case ViewMode

                        Case ViewModeEnum.Browse
                            If AccompanistCost = 0 Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property
    Public ReadOnly Property AccompanistCost_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("AccompanistCost")
            If value = "" Then value = "Enter AccompanistCost"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Tags use the string pattern with a MaxLength of 4000 on the editor attribute; Nothing
    ''' assignments are ignored as for Notes.
    ''' </summary>
    <Core.VSEditor("tblExamSessionApplicant", "Tags", MaxLength:=4000)>
    Public Overloads Property Tags() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.Tags
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of String)("Tags")
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldvalue As String = ItemModel.Tags
                Dim isChanged As Boolean = ChangePropertyValue(ItemModel.Tags, value, "Tags")
                If isChanged Then
                    RaisePropertyChanged("Tags")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Tags", oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Tags_Label() As String
        Get
            Dim value As String = ""
            Dim hasUserLabel As Boolean = UserGetLabelDsc("Tags", value)
            If Not hasUserLabel Then value = EnsembleViewModel.GetTextString("Tags", "Tags")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing tag string is hidden only in Browse mode.
    ''' </summary>
    Public Overloads ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")

                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined

                    Select Case ViewMode

                        Case ViewModeEnum.Browse
                            If Tags = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select

        End Get
    End Property
    Public ReadOnly Property Tags_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Tags")
            If value = "" Then value = "Enter Tags"
            Return value
        End Get
    End Property

#End Region


    ''' <summary>
    ''' User code can override the form width, and any result of 0 or less falls back to 800. For
    ''' example, UserGetFormWidth returning -1 gives 800 and returning 1024 gives 1024. The hook is
    ''' called twice when its first result is positive, and the second call's result is the one
    ''' returned.
    ''' </summary>
    Public ReadOnly Property FormWidth() As Integer
        Get
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()

            Return 800
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FormWidth, with a default height of 1490 when the user hook returns 0 or less.
    ''' </summary>
    Public ReadOnly Property FormHeight() As Integer
        Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()

            Return 1490
        End Get
    End Property




    Private Property vmLK As ObservableCollection(Of ILKExamSessionApplicantViewModel)

    ''' <summary>
    ''' Typed view of the base LKViewModel created in InitLookupViewModel. CType returns Nothing
    ''' when LKViewModel is Nothing, which the value getters test before calling GetValue. It throws
    ''' InvalidCastException when LKViewModel holds another type.
    ''' </summary>
    Public ReadOnly Property LKExamSessionApplicantViewModel() As LKExamSessionApplicantViewModel
        Get
            Return CType(LKViewModel, LKExamSessionApplicantViewModel)
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection and Attached are assigned first because setters and the list properties
    ''' read them. An attached instance is appended to the collection's vmList before
    ''' initialisation; a detached one is never listed there.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ExamSessionApplicantViewModelCollection, Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach

        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0 '(Note: Update index manually if tabs are re-arranged)

        ItemTypeDsc = "ExamSessionApplicants"

        ' Only runtime instances get a menu toolbar; design-mode construction skips
        ' DefineMenuToolBar.
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

    ''' <summary>
    ''' Left empty, so this view model loads no linked tables of its own.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

    ''' <summary>
    ''' Creates the lookup view model with a new, empty LKExamSessionApplicantModel. The
    ''' LKExamSessionApplicantViewModel property casts LKViewModel back to this exact type, so the
    ''' two must stay in step.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        LKViewModel = New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = New LKExamSessionApplicantModel}
    End Sub

#Region "List Property Members"

    ''' <summary>
    ''' When a parent collection exists, its shared list is returned and m_ExamSessionLK is ignored.
    ''' The setter therefore only affects reads on an instance without a parent collection.
    ''' </summary>
    Public Property ExamSessionLK() As List(Of LKExamSessionViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ExamSessionLK

            Return m_ExamSessionLK
        End Get
        Set(ByVal value As List(Of LKExamSessionViewModel))
            ' PropertyChanged for ExamSession is raised only when ChangePropertyValue reports that
            ' the list changed.
            If ChangePropertyValue(m_ExamSessionLK, value, "") Then
                RaisePropertyChanged("ExamSession")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableExamSessionLK() As List(Of LKExamSessionViewModel)
        Get

            ' A list from GetAvailableLK takes precedence. Otherwise the full list is filtered to
            ' entries not archived, and Nothing is returned when no list exists.
            Dim value = GetAvailableLK(Of LKExamSessionViewModel)()
            ' ToList copies the sequence, so each call returns a fresh list and changes to it do
            ' not reach the source.
            If value IsNot Nothing Then Return value.ToList

            If ExamSessionLK IsNot Nothing Then
                ' For example, three sessions with one archived yield a new two-item list, and
                ' ExamSessionLK itself is left unchanged.
                Return ExamSessionLK.Where(Function(i) Not i.Archive).ToList
            End If

            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Resolved the same way as ExamSessionLK: the parent collection's list wins over
    ''' m_DiscountCodeLK.
    ''' </summary>
    Public Property DiscountCodeLK() As List(Of LKDiscountCodeViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.DiscountCodeLK

            Return m_DiscountCodeLK
        End Get
        Set(ByVal value As List(Of LKDiscountCodeViewModel))
            ' DiscountCode is notified only when ChangePropertyValue reports that the backing list
            ' changed.
            If ChangePropertyValue(m_DiscountCodeLK, value, "") Then
                RaisePropertyChanged("DiscountCode")
            End If
        End Set
    End Property
#End Region
End Class
