' Exposes, for a teacher record, the looked-up faculty, teacher contract and line manager as
' view-model objects. It also exposes read-only values drawn from each looked-up object, each with
' its own caption and show/hide rule. Each lookup property resolves the record's stored ID against
' its lookup list and caches the match in a backing field. Every derived value reads through that
' lookup property, so the derived values follow the stored ID without further bookkeeping.
' Captions come from UserGetLabelDsc, falling back to GetTextString. Visibility lets
' UserCodeCheckVisibility decide first and otherwise falls back to ViewMode, and in design mode
' values return fixed placeholders instead of touching lookups.
Imports System.Data.SqlClient
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class TeacherViewModel
  Inherits RecordCardBaseViewModel(Of TeacherModel)
  Implements IContactTypeViewModel

#Region "Properties"

#Region "Record Properties"

  ''' <summary>
  ''' Resolves the stored Faculty ID to its entry in FacultyLK. The cached m_Faculty_FacultyLK is
  ''' reused while its ID still matches Faculty; otherwise the list is scanned and the first entry
  ''' with that ID is cached. Nothing is returned when Faculty is empty, when the list is not
  ''' loaded, or when no entry has the ID. In that last case the cache stays Nothing, so every read
  ''' scans the list again.
  ''' </summary>
  Public Property Faculty_FacultyLK As LKFacultyViewModel
    Get
      ' The unset case is handled first, so the ID comparisons below only run against a Faculty
      ' that has a value.
      If Me.Faculty.HasValue = True Then
        If Me.FacultyLK Is Nothing Then
          Return Nothing
        Else
          ' The ID check keeps a stale cache from leaking out. If Faculty changes from 3 to 7
          ' while the cache still holds the entry with ID 3, the mismatch forces a fresh search
          ' for 7.
          If m_Faculty_FacultyLK Is Nothing OrElse m_Faculty_FacultyLK.ID <> Me.Faculty Then
            ' Cleared before the scan, so an ID missing from the list yields Nothing rather than
            ' the previously cached entry.
            m_Faculty_FacultyLK = Nothing
            For Each obj As LKFacultyViewModel In Me.FacultyLK
              If obj.ID = Me.Faculty Then
                m_Faculty_FacultyLK = obj
                Exit For
              End If
            Next
          End If
          Return m_Faculty_FacultyLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKFacultyViewModel)
      ' The chosen entry is cached first, then its ID is copied into Faculty. Assigning Nothing
      ' only clears the cache and leaves Faculty as it was, so the next read resolves the same
      ' entry again from the list.
      m_Faculty_FacultyLK = value
      ' In VB, comparing a nullable that has no value gives Nothing, which If treats as False. The
      ' explicit Is Nothing test is therefore what lets the first selection on an empty Faculty
      ' through. Re-selecting the entry already stored changes nothing and leaves Modified
      ' untouched.
      If m_Faculty_FacultyLK IsNot Nothing AndAlso (Me.Faculty <> m_Faculty_FacultyLK.ID OrElse Me.Faculty Is Nothing) Then
        Me.Faculty = m_Faculty_FacultyLK.ID
        ' The record is flagged as changed only when the stored ID actually moved.
        Modified = True
      End If
    End Set
  End Property

  '  Adapted from this calculated field property ... 
  '      LKFaculty.DisplayName = Faculty.LookupDsc()

  Public ReadOnly Property Faculty_DisplayName As String
    Get
      ' Design mode returns a fixed text, so no lookup list is needed to render the binding.
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' The null-conditional read gives Nothing when no faculty resolves, instead of throwing.
        Return Faculty_FacultyLK?.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' Reads the faculty description through the resolved lookup entry. The attribute carries the
  ''' table, column and maximum length of 50 that go with this value.
  ''' </summary>
  <VSEditor("tblFaculty", "FacultyDsc", MaxLength:=50)>
  Public ReadOnly Property Faculty_FacultyDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FacultyDsc Value)"
      Else
        Return Faculty_FacultyLK?.FacultyDsc
      End If
    End Get
  End Property

  Public ReadOnly Property Faculty_FacultyDsc_Label As String
    Get
      Dim sLabel As String = ""
      ' A caption from UserGetLabelDsc takes priority. When that call returns False, the caption
      ' comes from GetTextString with the field key and default text.
      If UserGetLabelDsc("Faculty_FacultyDsc", sLabel) = False Then sLabel = GetTextString("FacultyDsc", "Faculty")
      Return sLabel
    End Get
  End Property

  ''' <summary>
  ''' Three-way rule: UserCodeCheckVisibility can force the field hidden (No) or shown (Yes). Only
  ''' UseDefaults leaves the choice to the current ViewMode.
  ''' </summary>
  Public ReadOnly Property Faculty_FacultyDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Faculty_FacultyDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' VB string comparison treats Nothing as equal to "". The description is therefore
              ' hidden in view mode both when it is blank and when no faculty resolves at all.
              If Faculty_FacultyDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      ' Reached for any visibility result or view mode not matched above, which hides the field.
      Return False
    End Get
  End Property

  <VSEditor("tblFaculty", "Archive")>
  Public ReadOnly Property Faculty_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing faculty reads as not archived, because If turns the Nothing from the
        ' null-conditional into False.
        Return If(Faculty_FacultyLK?.Archive, False)
      End If
    End Get
  End Property

  Public ReadOnly Property Faculty_Archive_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("Faculty_Archive", sLabel) = False Then sLabel = GetTextString("Archive", "Archive")
      Return sLabel
    End Get
  End Property

  ''' <summary>
  ''' Unlike the description, the archive flag is shown in View, NewRecord and EditRecord under
  ''' UseDefaults, so a False flag is still displayed.
  ''' </summary>
  Public ReadOnly Property Faculty_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Faculty_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same resolve-and-cache pattern as Faculty_FacultyLK, but matching TeacherContract against the
  ''' TeacherContractLK list and caching in m_TeacherContract_TeacherContractLK. An empty ID, a
  ''' missing list or no match gives Nothing.
  ''' </summary>
  Public Property TeacherContract_TeacherContractLK As LKTeacherContractViewModel
    Get
      If Me.TeacherContract.HasValue = True Then
        If Me.TeacherContractLK Is Nothing Then
          Return Nothing
        Else
          ' A cached entry whose ID no longer equals TeacherContract is dropped, and the list is
          ' searched again for the current ID.
          If m_TeacherContract_TeacherContractLK Is Nothing OrElse m_TeacherContract_TeacherContractLK.ID <> Me.TeacherContract Then
            m_TeacherContract_TeacherContractLK = Nothing
            For Each obj As LKTeacherContractViewModel In Me.TeacherContractLK
              If obj.ID = Me.TeacherContract Then
                m_TeacherContract_TeacherContractLK = obj
                Exit For
              End If
            Next
          End If
          Return m_TeacherContract_TeacherContractLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKTeacherContractViewModel)
      ' Setting caches the entry and copies its ID into TeacherContract. Modified is raised only
      ' when the ID differs or TeacherContract had no value; the Is Nothing test covers the case
      ' where the nullable comparison itself gives Nothing.
      m_TeacherContract_TeacherContractLK = value
      If m_TeacherContract_TeacherContractLK IsNot Nothing AndAlso (Me.TeacherContract <> m_TeacherContract_TeacherContractLK.ID OrElse Me.TeacherContract Is Nothing) Then
        Me.TeacherContract = m_TeacherContract_TeacherContractLK.ID
        Modified = True
      End If
    End Set
  End Property

  '  Adapted from this calculated field property ... 
  '      LKTeacherContract.DisplayName = TeacherContract.LookupDsc()

  Public ReadOnly Property TeacherContract_DisplayName As String
    Get
      ' The design-mode placeholder avoids resolving the contract lookup.
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        Return TeacherContract_TeacherContractLK?.DisplayName
      End If
    End Get
  End Property

  <VSEditor("tblTeacherContract", "TeacherContractDsc", MaxLength:=50)>
  Public ReadOnly Property TeacherContract_TeacherContractDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TeacherContractDsc Value)"
      Else
        ' Gives Nothing when no contract resolves, which the visibility rule below treats as
        ' blank.
        Return TeacherContract_TeacherContractLK?.TeacherContractDsc
      End If
    End Get
  End Property

  Public ReadOnly Property TeacherContract_TeacherContractDsc_Label As String
    Get
      Dim sLabel As String = ""
      ' Uses the same caption fallback as the other labels, keyed on this field's name.
      If UserGetLabelDsc("TeacherContract_TeacherContractDsc", sLabel) = False Then sLabel = GetTextString("TeacherContractDsc", "Teacher Contract")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property TeacherContract_TeacherContractDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherContract_TeacherContractDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' A blank or unresolved contract description hides the field in view mode, because
              ' Nothing compares equal to "" in VB.
              If TeacherContract_TeacherContractDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacherContract", "Archive")>
  Public ReadOnly Property TeacherContract_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' An unresolved contract reads as not archived rather than Nothing.
        Return If(TeacherContract_TeacherContractLK?.Archive, False)
      End If
    End Get
  End Property

  Public ReadOnly Property TeacherContract_Archive_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("TeacherContract_Archive", sLabel) = False Then sLabel = GetTextString("Archive", "Archive")
      Return sLabel
    End Get
  End Property

  ''' <summary>
  ''' Shown in View, NewRecord and EditRecord under UseDefaults, whatever the flag's value.
  ''' </summary>
  Public ReadOnly Property TeacherContract_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherContract_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The line manager is another teacher. LineManager holds an ID resolved against the TeacherLK
  ''' list, with the same cache-and-rescan rule as the other lookups. Every LineManager_ value below
  ''' reads through this property, so changing LineManager changes all of them on their next read.
  ''' </summary>
  Public Property LineManager_TeacherLK As LKTeacherViewModel
    Get
      If Me.LineManager.HasValue = True Then
        If Me.TeacherLK Is Nothing Then
          Return Nothing
        Else
          ' A cached manager whose ID differs from LineManager is discarded before searching, so a
          ' changed ID never returns the old person.
          If m_LineManager_TeacherLK Is Nothing OrElse m_LineManager_TeacherLK.ID <> Me.LineManager Then
            m_LineManager_TeacherLK = Nothing
            For Each obj As LKTeacherViewModel In Me.TeacherLK
              If obj.ID = Me.LineManager Then
                m_LineManager_TeacherLK = obj
                Exit For
              End If
            Next
          End If
          Return m_LineManager_TeacherLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKTeacherViewModel)
      ' Setting caches the chosen teacher and copies its ID into LineManager. Modified is raised
      ' only on a real change, including the first assignment to an empty LineManager.
      m_LineManager_TeacherLK = value
      If m_LineManager_TeacherLK IsNot Nothing AndAlso (Me.LineManager <> m_LineManager_TeacherLK.ID OrElse Me.LineManager Is Nothing) Then
        Me.LineManager = m_LineManager_TeacherLK.ID
        Modified = True
      End If
    End Set
  End Property

  '  Adapted from this calculated field property ... 
  '      LKTeacher.DisplayName = LineManager.LookupDsc()

  Public ReadOnly Property LineManager_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        Return LineManager_TeacherLK?.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' The last name is read from the resolved line manager entry. The attribute names a different
  ''' table from the tblTeacher fields below, with a maximum length of 30.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property LineManager_LastName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      Else
        Return LineManager_TeacherLK?.LastName
      End If
    End Get
  End Property

  Public ReadOnly Property LineManager_LastName_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("LineManager_LastName", sLabel) = False Then sLabel = GetTextString("LastName", "Last Name")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property LineManager_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LineManager_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' The last name is hidden in view mode when blank or when no line manager resolves.
              If LineManager_LastName = "" Then
                Return False
              Else
                Return True
              End If
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacher", "DateStarted")>
  Public ReadOnly Property LineManager_DateStarted As Date?
    Get
      ' Design mode returns a fixed placeholder date so the date binding has something to show.
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' Gives an empty Date? when no line manager resolves, which the formatting and visibility
        ' below both test with HasValue.
        Return LineManager_TeacherLK?.DateStarted
      End If
    End Get
  End Property

  ''' <summary>
  ''' A formatted text supplied by UserGetFormattedValue takes priority. Otherwise a present date is
  ''' written as a two-digit day, a month abbreviation and a two-digit year, and an empty date
  ''' leaves "".
  ''' </summary>
  Public ReadOnly Property LineManager_DateStarted_Formatted As String
    Get
      Dim sFormatted As String = ""
      If UserGetFormattedValue("LineManager_DateStarted", sFormatted) = False Then
        ' Formatting with CurrentUICulture makes the month abbreviation follow the user interface
        ' language, not a fixed culture.
        If LineManager_DateStarted.HasValue = True Then sFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_DateStarted)
      End If
      Return sFormatted
    End Get
  End Property

  Public ReadOnly Property LineManager_DateStarted_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("LineManager_DateStarted", sLabel) = False Then sLabel = GetTextString("DateStarted", "Date Started")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property LineManager_DateStarted_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LineManager_DateStarted")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Date fields test HasValue rather than comparing with "", so an empty or unresolved
              ' date is hidden in view mode.
              If LineManager_DateStarted.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacher", "DateFinished")>
  Public ReadOnly Property LineManager_DateFinished As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' Empty when no line manager resolves.
        Return LineManager_TeacherLK?.DateFinished
      End If
    End Get
  End Property

  Public ReadOnly Property LineManager_DateFinished_Formatted As String
    Get
      Dim sFormatted As String = ""
      If UserGetFormattedValue("LineManager_DateFinished", sFormatted) = False Then
        ' Same culture-dependent short date format as DateStarted, applied only when a date is
        ' present.
        If LineManager_DateFinished.HasValue = True Then sFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_DateFinished)
      End If
      Return sFormatted
    End Get
  End Property

  Public ReadOnly Property LineManager_DateFinished_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("LineManager_DateFinished", sLabel) = False Then sLabel = GetTextString("DateFinished", "Date Finished")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property LineManager_DateFinished_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LineManager_DateFinished")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Hidden in view mode when the finish date is empty, including when there is no line
              ' manager.
              If LineManager_DateFinished.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
  Public ReadOnly Property LineManager_PayReference As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PayReference Value)"
      Else
        ' Nothing when no line manager resolves, which the view-mode rule treats as blank.
        Return LineManager_TeacherLK?.PayReference
      End If
    End Get
  End Property

  Public ReadOnly Property LineManager_PayReference_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("LineManager_PayReference", sLabel) = False Then sLabel = GetTextString("PayReference", "Pay Reference")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property LineManager_PayReference_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LineManager_PayReference")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' A blank or unresolved pay reference is hidden in view mode.
              If LineManager_PayReference = "" Then
                Return False
              Else
                Return True
              End If
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacher", "ContractBasis")>
  Public ReadOnly Property LineManager_ContractBasis As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 0
      Else
        ' An unresolved line manager reads as 0, the same value as a stored basis of 0.
        Return If(LineManager_TeacherLK?.ContractBasis, 0)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Maps the integer basis to display text when UserGetFormattedValue supplies none: 0 gives
  ''' Claims, 1 gives Contract, 2 gives Sub Contract, and any other value gives "". Because an
  ''' unresolved manager reads as 0, a record without a line manager also formats as Claims.
  ''' </summary>
  Public ReadOnly Property LineManager_ContractBasis_Formatted As String
    Get
      Dim sFormatted As String = ""
      If UserGetFormattedValue("LineManager_ContractBasis", sFormatted) = False Then
        Select Case LineManager_ContractBasis
          Case 0
            sFormatted = "Claims"
          Case 1
            sFormatted = "Contract"
          Case 2
            sFormatted = "Sub Contract"
          Case Else
            sFormatted = ""
        End Select
      End If
      Return sFormatted
    End Get
  End Property

  Public ReadOnly Property LineManager_ContractBasis_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("LineManager_ContractBasis", sLabel) = False Then sLabel = GetTextString("ContractBasis", "Contract Basis")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property LineManager_ContractBasis_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LineManager_ContractBasis")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In view mode the field is hidden when the value is 0. A basis of 0 (shown as
              ' Claims) and a missing line manager are therefore both hidden, while 1 and 2 are
              ' shown.
              If LineManager_ContractBasis = 0 Then
                Return False
              Else
                Return True
              End If
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacher", "QualifiedTeacher")>
  Public ReadOnly Property LineManager_QualifiedTeacher As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' An unresolved line manager reads as False.
        Return If(LineManager_TeacherLK?.QualifiedTeacher, False)
      End If
    End Get
  End Property

  Public ReadOnly Property LineManager_QualifiedTeacher_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("LineManager_QualifiedTeacher", sLabel) = False Then sLabel = GetTextString("QualifiedTeacher", "Qualified Teacher")
      Return sLabel
    End Get
  End Property

  ''' <summary>
  ''' Shown in View, NewRecord and EditRecord under UseDefaults, even when the flag is False.
  ''' </summary>
  Public ReadOnly Property LineManager_QualifiedTeacher_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LineManager_QualifiedTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
  Public ReadOnly Property LineManager_DfEENo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DfEENo Value)"
      Else
        ' Nothing when no line manager resolves.
        Return LineManager_TeacherLK?.DfEENo
      End If
    End Get
  End Property

  Public ReadOnly Property LineManager_DfEENo_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("LineManager_DfEENo", sLabel) = False Then sLabel = GetTextString("DfEENo", "Df EENo")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property LineManager_DfEENo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LineManager_DfEENo")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Blank or unresolved values are hidden in view mode, since Nothing equals "" in VB.
              If LineManager_DfEENo = "" Then
                Return False
              Else
                Return True
              End If
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
  Public ReadOnly Property LineManager_TravelBase As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TravelBase Value)"
      Else
        ' Read through the resolved line manager; Nothing when none resolves.
        Return LineManager_TeacherLK?.TravelBase
      End If
    End Get
  End Property

  Public ReadOnly Property LineManager_TravelBase_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("LineManager_TravelBase", sLabel) = False Then sLabel = GetTextString("TravelBase", "Travel Base")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property LineManager_TravelBase_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LineManager_TravelBase")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Hidden in view mode when blank or when there is no line manager.
              If LineManager_TravelBase = "" Then
                Return False
              Else
                Return True
              End If
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)>
  Public ReadOnly Property LineManager_StdPayCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(StdPayCode Value)"
      Else
        ' Nothing when no line manager resolves.
        Return LineManager_TeacherLK?.StdPayCode
      End If
    End Get
  End Property

  Public ReadOnly Property LineManager_StdPayCode_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("LineManager_StdPayCode", sLabel) = False Then sLabel = GetTextString("StdPayCode", "Std Pay Code")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property LineManager_StdPayCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LineManager_StdPayCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' A blank or unresolved pay code is hidden in view mode.
              If LineManager_StdPayCode = "" Then
                Return False
              Else
                Return True
              End If
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)>
  Public ReadOnly Property LineManager_BackPayCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(BackPayCode Value)"
      Else
        ' Nothing when no line manager resolves.
        Return LineManager_TeacherLK?.BackPayCode
      End If
    End Get
  End Property

  Public ReadOnly Property LineManager_BackPayCode_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("LineManager_BackPayCode", sLabel) = False Then sLabel = GetTextString("BackPayCode", "Back Pay Code")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property LineManager_BackPayCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LineManager_BackPayCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' A blank or unresolved back pay code is hidden in view mode.
              If LineManager_BackPayCode = "" Then
                Return False
              Else
                Return True
              End If
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)>
  Public ReadOnly Property LineManager_SickPayCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(SickPayCode Value)"
      Else
        ' Read through the resolved line manager like the other pay codes; Nothing when none
        ' resolves.
        Return LineManager_TeacherLK?.SickPayCode
      End If
    End Get
  End Property

#End Region

#End Region

#Region "Field Security"

  ''' <summary>
  ''' Caption for the Area_Archive field, using the same UserGetLabelDsc-then-GetTextString fallback
  ''' and the shared Archive text key.
  ''' </summary>
  Public ReadOnly Property Area_Archive_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("Area_Archive", sLabel) = False Then sLabel = GetTextString("Archive", "Archive")
      Return sLabel
    End Get
  End Property

  ''' <summary>
  ''' Under UseDefaults this field is shown in View, NewRecord and EditRecord. It is hidden only
  ''' when UserCodeCheckVisibility returns No, or when the view mode matches none of those three.
  ''' </summary>
  Public ReadOnly Property Area_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Area_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case TortenixCoreEnums.ViewModeEnum.NewRecord
              Return True
            Case TortenixCoreEnums.ViewModeEnum.EditRecord
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

#End Region

End Class
