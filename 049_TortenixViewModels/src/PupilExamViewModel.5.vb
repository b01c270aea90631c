' Exposes read-only columns for a pupil-exam row that mirror fields of three related records: the
' pupil (through PupilID_PupilLK), the exam board and the teacher. ExamBoard_ExamBoardLK and
' TeacherID_TeacherLK turn the row's ExamBoard and TeacherID keys into lookup view models, and
' cache the result in m_ExamBoard_ExamBoardLK and m_TeacherID_TeacherLK. Each value property reads
' through its lookup with ?., so a missing lookup gives Nothing, False or 0 instead of throwing.
' The matching _Label, _Visible and _Formatted properties then read those value properties and
' first ask user-code hooks before using built-in text or rules. In design mode every value
' property returns a fixed placeholder and never touches the lookups.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class PupilExamViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Include Views for the PupilID_PupilLK"

    ''' <summary>
    ''' Every _Visible property in this class follows this pattern: UserCodeCheckVisibility gets the
    ''' first say, and the built-in rule runs only when it answers UseStandardLogic.
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            ' The key is the property name without the _Visible suffix, and it matches the key the
            ' label property passes to UserGetLabelDsc.
            retVal = UserCodeCheckVisibility("PupilID_CountryCode")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                ' Standard logic: in Read mode a blank value hides the field; in any other
                ' ViewMode the field is shown whatever its value.
                If ViewMode = ViewModeEnum.Read Then
                    ' VB string equality treats Nothing as equal to "", so a pupil lookup that
                    ' resolves to nothing also hides the field in Read mode.
                    If PupilID_CountryCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                ' Any enum value other than the three handled above hides the field.
                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute records the tblContact Email column and a 100-character limit; the
    ''' property has no setter and only mirrors the pupil lookup.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String

        Get
            ' In design mode a fixed placeholder is returned, so the designer shows text without
            ' resolving any lookup.
            If Bootstrapper.isDesignMode Then

                Return "(Email Value)"

            Else

                ' Returns Nothing when PupilID_PupilLK is Nothing, and the visibility rule below
                ' then treats that as blank.
                Return PupilID_PupilLK?.Email

            End If

        End Get

    End Property

    ''' <summary>
    ''' Label text is resolved in two steps: the UserGetLabelDsc hook first, and only when it
    ''' returns False the text for key "Email", with "Email" passed as the default.
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Label As String
        Get

            Dim txt As String = ""

            ' A True result means the hook supplied txt, and that text is returned as it is.
            If UserGetLabelDsc("PupilID_Email", txt) = False Then
                txt = EnsembleViewModel.GetTextString("Email", "Email")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Under standard logic, Read mode hides this field when PupilID_Email is Nothing or "".
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("PupilID_Email")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    If PupilID_Email = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' Mirrors the pupil's Mobile1 from tblContact, with a 20-character editor limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String

        Get
            If Bootstrapper.isDesignMode Then

                Return "(Mobile1 Value)"

            Else

                Return PupilID_PupilLK?.Mobile1

            End If

        End Get

    End Property

    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("PupilID_Mobile1", txt) = False Then
                ' The key "Mobile1" and the default text "Mobile 1" differ; only the key
                ' identifies the text entry.
                txt = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Same hook-first rule; under standard logic, Read mode hides an empty or missing Mobile1.
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("PupilID_Mobile1")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    If PupilID_Mobile1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' Mirrors the pupil's LandLine1 from tblContact, with a 20-character limit.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String

        Get
            If Bootstrapper.isDesignMode Then

                Return "(LandLine1 Value)"

            Else

                Return PupilID_PupilLK?.LandLine1

            End If

        End Get

    End Property

    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("PupilID_LandLine1", txt) = False Then
                txt = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Under standard logic, Read mode hides this field when LandLine1 compares equal to "", which
    ''' includes Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("PupilID_LandLine1")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    If PupilID_LandLine1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid keeps "no contact id" apart from any real id, so visibility tests HasValue
    ''' rather than a default value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?

        Get
            If Bootstrapper.isDesignMode Then

                ' Design mode returns a Guid parsed from a constant string instead of reading the
                ' lookup.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else

                ' A missing pupil lookup and a pupil with no id both give a Guid? without a value.
                Return PupilID_PupilLK?.ZendevioContactID

            End If

        End Get

    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("PupilID_ZendevioContactID", txt) = False Then
                txt = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return txt

        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("PupilID_ZendevioContactID")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    ' Emptiness of a Guid? is tested with HasValue, so Read mode hides the field
                    ' only when there is no id at all.
                    If Not PupilID_ZendevioContactID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' Boolean columns have no "empty" state; a missing lookup is read as False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean

        Get
            If Bootstrapper.isDesignMode Then

                Return False

            Else

                ' ?. makes the expression Boolean?, and GetValueOrDefault maps Nothing to False,
                ' so with no pupil resolved the value is False.
                Return (PupilID_PupilLK?.BlockAllCommunication).GetValueOrDefault()

            End If

        End Get

    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("PupilID_BlockAllCommunication", txt) = False Then
                txt = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' For this Boolean column the standard branch shows the field in every mode, so only the hook
    ''' can hide it and a False value is still displayed.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("PupilID_BlockAllCommunication")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                ' Both branches return True; the ViewMode test does not change the outcome for
                ' Boolean columns.
                If ViewMode = ViewModeEnum.Read Then
                    Return True
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' Archive is read from tblPupil, while the columns above come from tblContact, but all of them
    ''' go through the same pupil lookup item.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean

        Get
            If Bootstrapper.isDesignMode Then

                Return False

            Else

                ' As with BlockAllCommunication, no resolved pupil gives False.
                Return (PupilID_PupilLK?.Archive).GetValueOrDefault()

            End If

        End Get

    End Property

    Public ReadOnly Property PupilID_Archive_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("PupilID_Archive", txt) = False Then
                txt = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Like BlockAllCommunication_Visible, this field is shown under standard logic whatever its
    ''' value.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("PupilID_Archive")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    Return True
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

#End Region

#Region "Include Views for the ExamBoard_ExamBoardLK"

    ''' <summary>
    ''' Resolves the exam board for this row's ExamBoard key in four ordered steps: a parent
    ''' exam-board card wins, a missing lookup list gives Nothing, and otherwise the cached item or
    ''' a linear search is used.
    ''' </summary>
    Public Property ExamBoard_ExamBoardLK As LKExamBoardViewModel
        Get


            ' Get the Entity from the Parent Collection....
            ' This will happen when populating the ListView..
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
                                                                        ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardViewModel) Then

                ' When the list sits under an ExamBoardViewModel card, every row returns that
                ' card's LKExamBoardViewModel regardless of its own ExamBoard value, and the cache
                ' is neither read nor written.
                Return CType(ParentCollection.ParentRecordCardViewModel, ExamBoardViewModel).LKExamBoardViewModel

            End If

            ' Do we have a Parent Collection BUT no list of Items to lookup...
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardLK Is Nothing Then

                Return Nothing

            End If

            ' Finally check for when we are creating a new Parent record...
            If ParentCollection Is Nothing AndAlso ExamBoardLK Is Nothing Then

                ' Without a parent collection the row relies on its own ExamBoardLK list; if that
                ' list is Nothing there is nothing to search.
                Return Nothing

            End If

            ' Get the Entity from the internal List of Items...
            If m_ExamBoard_ExamBoardLK Is Nothing OrElse m_ExamBoard_ExamBoardLK.ID <> ExamBoard Then

                ' Clearing before the scan means an unmatched key returns Nothing rather than the
                ' stale item for the old key.
                m_ExamBoard_ExamBoardLK = Nothing

                If ParentCollection IsNot Nothing Then

                    ' The shared list on the parent collection is searched; the first item with a
                    ' matching ID wins, so a duplicate ID resolves to the earliest item.
                    For Each o As LKExamBoardViewModel In ParentCollection.ExamBoardLK

                        If o.ID = ExamBoard Then

                            m_ExamBoard_ExamBoardLK = o
                            Exit For

                        End If

                    Next

                Else

                    ' With no parent collection, the row's own ExamBoardLK list is searched in the
                    ' same way.
                    For Each o As LKExamBoardViewModel In ExamBoardLK

                        If o.ID = ExamBoard Then

                            m_ExamBoard_ExamBoardLK = o
                            Exit For

                        End If

                    Next

                End If

            End If

            ' Return the item
            Return m_ExamBoard_ExamBoardLK

        End Get
        Set(value As LKExamBoardViewModel)

            ' The cache is replaced before the key is compared, so the getter can reuse this item
            ' at once when its ID matches.
            m_ExamBoard_ExamBoardLK = value

            ' Assigning Nothing or an item with the same ID changes neither ExamBoard nor the
            ' modified state; after Nothing, the next get searches again for the unchanged key.
            If m_ExamBoard_ExamBoardLK IsNot Nothing AndAlso ExamBoard <> m_ExamBoard_ExamBoardLK.ID Then

                ExamBoard = m_ExamBoard_ExamBoardLK.ID

                ' An attached row reports the change on its ParentCollection; a detached row marks
                ' itself through MyBase.Modified.
                If Attached Then

                    ParentCollection.Modified = True

                Else

                    MyBase.Modified = True

                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' DisplayName follows whatever ExamBoard_ExamBoardLK resolves to, including the parent card's
    ''' board, and is Nothing when nothing resolves.
    ''' </summary>
    Public ReadOnly Property ExamBoard_DisplayName As String

        Get

            If Bootstrapper.isDesignMode Then

                Return "(DisplayName)"

            Else

                Return ExamBoard_ExamBoardLK?.DisplayName

            End If

        End Get

    End Property

    ''' <summary>
    ''' Mirrors tblExamBoard.ExamBoardName with a 50-character editor limit.
    ''' </summary>
    <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
    Public ReadOnly Property ExamBoard_ExamBoardName As String

        Get
            If Bootstrapper.isDesignMode Then

                Return "(ExamBoardName Value)"

            Else

                Return ExamBoard_ExamBoardLK?.ExamBoardName

            End If

        End Get

    End Property

    Public ReadOnly Property ExamBoard_ExamBoardName_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("ExamBoard_ExamBoardName", txt) = False Then
                txt = EnsembleViewModel.GetTextString("ExamBoardName", "Exam Board Name")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Under standard logic, Read mode hides this field when the resolved board has no name or no
    ''' board resolves.
    ''' </summary>
    Public ReadOnly Property ExamBoard_ExamBoardName_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("ExamBoard_ExamBoardName")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    If ExamBoard_ExamBoardName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' This Archive is the exam board's flag from tblExamBoard, separate from PupilID_Archive; no
    ''' resolved board reads as False.
    ''' </summary>
    <VSEditor("tblExamBoard", "Archive")>
    Public ReadOnly Property ExamBoard_Archive As Boolean

        Get
            If Bootstrapper.isDesignMode Then

                Return False

            Else

                Return (ExamBoard_ExamBoardLK?.Archive).GetValueOrDefault()

            End If

        End Get

    End Property

    Public ReadOnly Property ExamBoard_Archive_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("ExamBoard_Archive", txt) = False Then
                ' Uses the same text key and default as PupilID_Archive_Label, so both labels read
                ' alike unless the hook tells them apart by their distinct label keys.
                txt = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Like the other Boolean columns, this field is shown under standard logic in every mode.
    ''' </summary>
    Public ReadOnly Property ExamBoard_Archive_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("ExamBoard_Archive")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    Return True
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

#End Region
#Region "Include Views for the TeacherID_TeacherLK"

    ''' <summary>
    ''' Resolves the teacher in the same order as ExamBoard_ExamBoardLK, but TeacherID is nullable:
    ''' with no TeacherID the getter returns Nothing before looking at any parent card or list.
    ''' </summary>
    Public Property TeacherID_TeacherLK As LKTeacherViewModel
        Get

            If TeacherID IsNot Nothing Then

                ' Get the Entity from the Parent Collection....
                ' This will happen when populating the ListView..
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
                                                                            ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TeacherViewModel) Then

                    ' Under a TeacherViewModel card, every row gets that card's teacher; this
                    ' happens only while the row has a TeacherID.
                    Return CType(ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel

                End If

                ' Do we have a Parent Collection BUT no list of Items to lookup...
                If ParentCollection IsNot Nothing AndAlso ParentCollection.TeacherLK Is Nothing Then

                    ' Returning here keeps the loops below from iterating a Nothing list.
                    Return Nothing

                End If

                ' Finally check for when we are creating a new Parent record...
                If ParentCollection Is Nothing AndAlso TeacherLK Is Nothing Then

                    Return Nothing

                End If

                ' Get the Entity from the internal List of Items...
                If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> TeacherID Then

                    ' Dropping the stale cache first means an unmatched TeacherID yields Nothing.
                    m_TeacherID_TeacherLK = Nothing

                    If ParentCollection IsNot Nothing Then

                        ' Linear scan of the shared list; the first ID match wins.
                        For Each o As LKTeacherViewModel In ParentCollection.TeacherLK

                            If o.ID = TeacherID Then

                                m_TeacherID_TeacherLK = o
                                Exit For

                            End If

                        Next

                    Else

                        ' Fallback to the row's own TeacherLK when there is no parent collection.
                        For Each o As LKTeacherViewModel In TeacherLK

                            If o.ID = TeacherID Then

                                m_TeacherID_TeacherLK = o
                                Exit For

                            End If

                        Next

                    End If

                End If

                ' Return the item
                Return m_TeacherID_TeacherLK

            Else

                Return Nothing

            End If

        End Get
        Set(value As LKTeacherViewModel)

            ' As with the exam board, the cache is replaced before the key is compared.
            m_TeacherID_TeacherLK = value

            ' When TeacherID is empty, TeacherID <> ID evaluates to Nothing, which If treats as
            ' False; the Not HasValue test is what lets a first assignment go through. For
            ' example, with TeacherID empty and an item with ID 12, the first test gives Nothing,
            ' the second gives True, so TeacherID becomes 12 and the row is flagged modified.
            If m_TeacherID_TeacherLK IsNot Nothing AndAlso (TeacherID <> m_TeacherID_TeacherLK.ID OrElse Not TeacherID.HasValue) Then

                TeacherID = m_TeacherID_TeacherLK.ID

                ' The change is flagged on the ParentCollection when attached, otherwise on the
                ' row itself.
                If Attached Then

                    ParentCollection.Modified = True

                Else

                    MyBase.Modified = True

                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' Nothing when the row has no TeacherID or no teacher matches it.
    ''' </summary>
    Public ReadOnly Property TeacherID_DisplayName As String

        Get

            If Bootstrapper.isDesignMode Then

                Return "(DisplayName)"

            Else

                Return TeacherID_TeacherLK?.DisplayName

            End If

        End Get

    End Property

    ''' <summary>
    ''' Mirrors the teacher's LastName from tblContact with a 30-character limit.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String

        Get
            If Bootstrapper.isDesignMode Then

                Return "(LastName Value)"

            Else

                Return TeacherID_TeacherLK?.LastName

            End If

        End Get

    End Property

    Public ReadOnly Property TeacherID_LastName_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("TeacherID_LastName", txt) = False Then
                txt = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Under standard logic, Read mode hides an empty or missing last name.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("TeacherID_LastName")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    If TeacherID_LastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' Nullable date, so a teacher with no start date and no teacher at all both give a Date?
    ''' without a value.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As Date?

        Get
            If Bootstrapper.isDesignMode Then

                ' The design-mode sample is a string literal that VB converts to the Date? return
                ' type.
                Return "01-Jan-2000"

            Else

                Return TeacherID_TeacherLK?.DateStarted

            End If

        End Get

    End Property

    ''' <summary>
    ''' The formatted text comes from the UserGetFormattedValue hook when it returns True; otherwise
    ''' it is built here, and stays "" when there is no date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get

            Dim txt As String = ""

            If UserGetFormattedValue("TeacherID_DateStarted", txt) = False Then

                If TeacherID_DateStarted.HasValue Then

                    ' The date is formatted as a two-digit day, an abbreviated month name taken
                    ' from the current UI culture and a two-digit year, joined by hyphens, so the
                    ' month text changes with the UI language.
                    txt = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)

                End If

            End If

            Return txt

        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("TeacherID_DateStarted", txt) = False Then
                txt = EnsembleViewModel.GetTextString("DateStarted", "Date Started")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Under standard logic, Read mode hides the field when TeacherID_DateStarted has no value.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("TeacherID_DateStarted")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    If Not TeacherID_DateStarted.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' Same shape as DateStarted, read from tblTeacher.DateFinished.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As Date?

        Get
            If Bootstrapper.isDesignMode Then

                Return "01-Jan-2000"

            Else

                Return TeacherID_TeacherLK?.DateFinished

            End If

        End Get

    End Property

    ''' <summary>
    ''' Like DateStarted_Formatted: hook first, then the culture-aware pattern, and "" when there is
    ''' no date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get

            Dim txt As String = ""

            If UserGetFormattedValue("TeacherID_DateFinished", txt) = False Then

                If TeacherID_DateFinished.HasValue Then

                    txt = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)

                End If

            End If

            Return txt

        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("TeacherID_DateFinished", txt) = False Then
                txt = EnsembleViewModel.GetTextString("DateFinished", "Date Finished")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Under standard logic, Read mode hides this field when there is no finish date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("TeacherID_DateFinished")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    If Not TeacherID_DateFinished.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' Mirrors tblTeacher.PayReference with a 20-character limit.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String

        Get
            If Bootstrapper.isDesignMode Then

                Return "(PayReference Value)"

            Else

                Return TeacherID_TeacherLK?.PayReference

            End If

        End Get

    End Property

    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("TeacherID_PayReference", txt) = False Then
                txt = EnsembleViewModel.GetTextString("PayReference", "Pay Reference")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Under standard logic, Read mode hides an empty or missing pay reference.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("TeacherID_PayReference")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    If TeacherID_PayReference = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' An integer code; GetValueOrDefault turns a missing teacher lookup into 0.
    ''' </summary>
    <VSEditor("tblTeacher", "ContractBasis")>
    Public ReadOnly Property TeacherID_ContractBasis As Integer

        Get
            If Bootstrapper.isDesignMode Then

                Return 0

            Else

                ' With no teacher resolved this returns 0, the same value as a teacher whose code
                ' is 0.
                Return (TeacherID_TeacherLK?.ContractBasis).GetValueOrDefault()

            End If

        End Get

    End Property

    ''' <summary>
    ''' Maps the code to text unless the UserGetFormattedValue hook returns True.
    ''' </summary>
    Public ReadOnly Property TeacherID_ContractBasis_Formatted As String
        Get

            Dim txt As String = ""

            If UserGetFormattedValue("TeacherID_ContractBasis", txt) = False Then

                ' Codes 0, 1 and 2 map to "Claims", "Contract" and "Sub Contract"; for example, 1
                ' gives "Contract". Because a missing teacher reads as 0, it also formats as
                ' "Claims".
                Select Case TeacherID_ContractBasis

                    Case 0

                        txt = "Claims"

                    Case 1

                        txt = "Contract"

                    Case 2

                        txt = "Sub Contract"

                    ' Any other code, such as 7 or -1, formats as "".
                    Case Else

                        txt = ""

                End Select

            End If

            Return txt

        End Get
    End Property

    Public ReadOnly Property TeacherID_ContractBasis_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("TeacherID_ContractBasis", txt) = False Then
                txt = EnsembleViewModel.GetTextString("ContractBasis", "Contract Basis")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Under standard logic, 0 counts as empty, so in Read mode a code of 0, or no resolved
    ''' teacher, hides the field even though 0 formats as "Claims".
    ''' </summary>
    Public ReadOnly Property TeacherID_ContractBasis_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("TeacherID_ContractBasis")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    If TeacherID_ContractBasis = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' Boolean teacher flag; no resolved teacher reads as False.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean

        Get
            If Bootstrapper.isDesignMode Then

                Return False

            Else

                Return (TeacherID_TeacherLK?.QualifiedTeacher).GetValueOrDefault()

            End If

        End Get

    End Property

    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("TeacherID_QualifiedTeacher", txt) = False Then
                txt = EnsembleViewModel.GetTextString("QualifiedTeacher", "Qualified Teacher")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Like the other Boolean columns, this field is shown under standard logic in every mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("TeacherID_QualifiedTeacher")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    Return True
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' Mirrors tblTeacher.DfEENo with a 12-character limit.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String

        Get
            If Bootstrapper.isDesignMode Then

                Return "(DfEENo Value)"

            Else

                Return TeacherID_TeacherLK?.DfEENo

            End If

        End Get

    End Property

    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("TeacherID_DfEENo", txt) = False Then
                txt = EnsembleViewModel.GetTextString("DfEENo", "Df EENo")
            End If

            Return txt

        End Get
    End Property

    ''' <summary>
    ''' Under standard logic, Read mode hides this field when the value is Nothing or "".
    ''' </summary>
    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get

            Dim retVal As CheckVisibilityEnum

            retVal = UserCodeCheckVisibility("TeacherID_DfEENo")

            If retVal = CheckVisibilityEnum.Hidden Then
                Return False
            ElseIf retVal = CheckVisibilityEnum.Visible Then
                Return True
            ElseIf retVal = CheckVisibilityEnum.UseStandardLogic Then

                If ViewMode = ViewModeEnum.Read Then
                    If TeacherID_DfEENo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Else

                Return False

            End If

        End Get
    End Property

    ''' <summary>
    ''' Mirrors tblTeacher.TravelBase with a 30-character limit; the class ends with its label, and
    ''' no _Visible property for this column appears here.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String

        Get
            If Bootstrapper.isDesignMode Then

                Return "(TravelBase Value)"

            Else

                Return TeacherID_TeacherLK?.TravelBase

            End If

        End Get

    End Property

    ''' <summary>
    ''' Hook first, then the text for key "TravelBase" with "Travel Base" as the default.
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get

            Dim txt As String = ""

            If UserGetLabelDsc("TeacherID_TravelBase", txt) = False Then
                txt = EnsembleViewModel.GetTextString("TravelBase", "Travel Base")
            End If

            Return txt

        End Get
    End Property

#End Region

End Class
