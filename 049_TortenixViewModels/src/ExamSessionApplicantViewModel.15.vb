' Exposes read-only fields of an exam session applicant for data binding. These come from three
' lookups: the exam centre, the exam board grade and the subject. Each field has a label and a
' visibility companion. The class also implements the pupil activity contract, so the applicant
' can appear in a generic activity list. The grade and subject lookup getters resolve a lookup
' view model from an ID, either from the parent record card or by scanning a lookup list, and
' cache the match until the ID changes. Every derived lookup field reads through those getters.
' The activity members prefer LKExamSessionApplicantViewModel when it is set, and otherwise fall
' back to the item's own fields or its invoice collection.
Option Explicit On
Option Infer On

Imports Tortenix.Extensions
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports System.Web

Partial Public Class ExamSessionApplicantViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' Reads the Archive flag through ExamCentre_ExamBoardCentreLK. It yields False in design mode
  ''' and whenever that lookup has not been resolved, so an unset centre reads as not archived.
  ''' </summary>
  <VSEditor("tblExamBoardCentre", "Archive")>
  Public ReadOnly Property ExamCentre_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If ExamCentre_ExamBoardCentreLK Is Nothing Then Return False
      Return ExamCentre_ExamBoardCentreLK.Archive
    End Get
  End Property

  Public ReadOnly Property ExamCentre_Archive_Label As String
    Get
      Dim l_DisplayName As String = ""
      ' The class-specific UserGetLabelDsc gets the first chance to supply the label. The override
      ' near the end of this class only answers DiscountCodeAmt, so this key falls through to
      ' GetTextString with text key "Archive" and default "Archive".
      If Not UserGetLabelDsc("ExamCentre_Archive", l_DisplayName) Then l_DisplayName = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return l_DisplayName
    End Get
  End Property

  Public ReadOnly Property ExamCentre_Archive_Visible As Boolean
    Get
      ' Never and Always come straight from UserCodeCheckVisibility. Under CheckState both the
      ' View branch and every other view mode return True. Any other enum value drops out of the
      ' Select and reaches the final False.
      Select Case UserCodeCheckVisibility("ExamCentre_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckState
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Default ExamBoardGrade_ExamBoardGradeLK Code for ExamSessionApplicantViewModel
  ''' This provides access to the LK Class LKExamBoardGradeViewModel
  ''' Any changes to the ExamBoardGrade field of the model class will also change ExamBoardGrade_ExamBoardGradeLK.
  ''' Any changes to ExamBoardGrade_ExamBoardGradeLK will also update the value in the ExamBoardGrade field of the model class.
  ''' </summary>
  ''' <returns>LKExamBoardGradeViewModel</returns>
    Public Property ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
        Get
            '<!--  Start Custom Code: Reset  --> 
            If ExamBoardGrade Is Nothing Then Return Nothing
            '<!--  End Custom Code: Reset  --> 
            If ParentCollection IsNot Nothing Then
                'check if the parent is a grade record card
                If ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardGradeViewModel) Then
                    ' When the collection belongs to an ExamBoardGradeViewModel record card, that
                    ' card's own lookup is returned directly. It is not compared with
                    ' ExamBoardGrade and is not cached. The GetType Is check is an exact type
                    ' match, so a subclass of ExamBoardGradeViewModel takes the scanning path
                    ' instead.
                    Return DirectCast(ParentCollection.ParentRecordCardViewModel, ExamBoardGradeViewModel).LKExamBoardGradeViewModel
                ElseIf ParentCollection.ExamBoardGradeLK Is Nothing Then
                    ' Returning here while the collection has no lookup list keeps the For Each
                    ' below from iterating a null list.
                    Return Nothing
                End If
            ElseIf ExamBoardGradeLK Is Nothing Then
                ' A detached item scans its own ExamBoardGradeLK list, so a null list must also
                ' stop here before the loop.
                Return Nothing
            End If

            ' The cached entry is reused while its ID still equals ExamBoardGrade. For example, if
            ' the cache holds ID A and ExamBoardGrade becomes B, the cache is cleared and the list
            ' is scanned for B. If no entry has ID B, Nothing is returned and the scan repeats on
            ' every later get.
            If (m_ExamBoardGrade_ExamBoardGradeLK Is Nothing OrElse m_ExamBoardGrade_ExamBoardGradeLK.ID <> ExamBoardGrade) Then
                m_ExamBoardGrade_ExamBoardGradeLK = Nothing
                If ParentCollection IsNot Nothing Then
                    ' Attached items search the list shared by the whole collection. The first
                    ' matching ID wins, so duplicate IDs resolve to the earliest entry.
                    For Each lk In ParentCollection.ExamBoardGradeLK
                        If lk.ID = ExamBoardGrade Then
                            m_ExamBoardGrade_ExamBoardGradeLK = lk
                            Exit For
                        End If
                    Next
                Else
                    For Each lk In ExamBoardGradeLK
                        If lk.ID = ExamBoardGrade Then
                            m_ExamBoardGrade_ExamBoardGradeLK = lk
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_ExamBoardGrade_ExamBoardGradeLK
        End Get
        Set(value As LKExamBoardGradeViewModel)
            ' The value is stored even when it is Nothing, but only a non-null value writes its ID
            ' back into ExamBoardGrade. Setting Nothing therefore leaves ExamBoardGrade unchanged,
            ' and the next get re-resolves the lookup from that ID.
            m_ExamBoardGrade_ExamBoardGradeLK = value
            ' If ExamBoardGrade is a null nullable value, the <> comparison yields Nothing, which
            ' If treats as false. The explicit Is Nothing test makes the first assignment still go
            ' through.
            If m_ExamBoardGrade_ExamBoardGradeLK IsNot Nothing AndAlso (ExamBoardGrade <> m_ExamBoardGrade_ExamBoardGradeLK.ID OrElse ExamBoardGrade Is Nothing) Then
                ExamBoardGrade = m_ExamBoardGrade_ExamBoardGradeLK.ID
                ' The Modified flag goes to the parent collection for attached items and to the
                ' item itself otherwise.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
  ''' <summary>
  ''' Just The DisplayName of ExamBoardGrade_ExamBoardGradeLK when ExamBoardGrade_ExamBoardGradeLK is valid.
  ''' </summary>
  ''' <returns>Returns a String</returns>
    Public ReadOnly Property ExamBoardGrade_DisplayName As String
        Get
            ' Design mode returns a placeholder so the designer never touches lookup lists.
            ' Outside design mode an unresolved lookup gives Nothing.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            '<!--  Start Custom Code: Reset  --> 
            If ExamBoardGrade_ExamBoardGradeLK Is Nothing Then Return Nothing
            '<!--  End Custom Code: Reset  --> 
            Return ExamBoardGrade_ExamBoardGradeLK.DisplayName
        End Get
    End Property
  ''' <summary>
  ''' The grade description is read through the resolved lookup and is Nothing when ExamBoardGrade
  ''' is unset or unmatched.
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
  Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ExamBoardGradeDsc Value)"
      '<!--  Start Custom Code: Reset  -->
      If ExamBoardGrade_ExamBoardGradeLK Is Nothing Then Return Nothing
      '<!--  End Custom Code: Reset  -->
      Return ExamBoardGrade_ExamBoardGradeLK.ExamBoardGradeDsc
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label As String
    Get
      Dim l_DisplayName As String = ""
      ' Label text key "ExamBoardGradeDsc", with default "Exam Board Grade" when the text lookup
      ' has no entry.
      If Not UserGetLabelDsc("ExamBoardGrade_ExamBoardGradeDsc", l_DisplayName) Then l_DisplayName = EnsembleViewModel.GetTextString("ExamBoardGradeDsc", "Exam Board Grade")
      Return l_DisplayName
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoardGradeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckState
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' The VB string = operator treats Nothing as equal to "". So in View mode the field
              ' is hidden both for an empty description and for an unresolved lookup, while edit
              ' modes still show it.
              If ExamBoardGrade_ExamBoardGradeDsc = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The grade's exam board ID, read through the same resolved grade lookup.
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "ExamBoard")>
  Public ReadOnly Property ExamBoardGrade_ExamBoard As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      '<!--  Start Custom Code: Reset  --> 
      If ExamBoardGrade_ExamBoardGradeLK Is Nothing Then Return Nothing
      '<!--  End Custom Code: Reset  --> 
      Return ExamBoardGrade_ExamBoardGradeLK.ExamBoard
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoard_Label As String
    Get
      Dim l_DisplayName As String = ""
      ' Label text key "ExamBoard", with default "Exam Board".
      If Not UserGetLabelDsc("ExamBoardGrade_ExamBoard", l_DisplayName) Then l_DisplayName = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
      Return l_DisplayName
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible As Boolean
    Get
      ' Under CheckState this field is shown in every view mode, with no emptiness test, unlike
      ' the description field.
      Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoard")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckState
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblExamBoardGrade", "Archive")>
  Public ReadOnly Property ExamBoardGrade_Archive As Boolean
    Get
      ' Design mode and an unresolved grade lookup both report not archived.
      If Bootstrapper.isDesignMode Then Return False
      If ExamBoardGrade_ExamBoardGradeLK Is Nothing Then Return False
      Return ExamBoardGrade_ExamBoardGradeLK.Archive
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_Archive_Label As String
    Get
      Dim l_DisplayName As String = ""
      ' Shares the generic "Archive" text key with the centre and subject archive labels, but its
      ' own property key lets user code label it separately.
      If Not UserGetLabelDsc("ExamBoardGrade_Archive", l_DisplayName) Then l_DisplayName = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return l_DisplayName
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_Archive_Visible As Boolean
    Get
      ' Same pattern as the other archive flags: CheckState shows it in all view modes.
      Select Case UserCodeCheckVisibility("ExamBoardGrade_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckState
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Default Subject_SubjectLK Code for ExamSessionApplicantViewModel
  ''' This provides access to the LK Class LKSubjectViewModel
  ''' Any changes to the Subject field of the model class will also change Subject_SubjectLK.
  ''' Any changes to Subject_SubjectLK will also update the value in the Subject field of the model class.
  ''' </summary>
  ''' <returns>LKSubjectViewModel</returns>
    Public Property Subject_SubjectLK As LKSubjectViewModel
        Get
            '<!--  Start Custom Code: Reset  --> 
            If Subject Is Nothing Then Return Nothing
            '<!--  End Custom Code: Reset  --> 
            If ParentCollection IsNot Nothing Then
                'check if the parent is a subject record card
                If ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(SubjectViewModel) Then
                    ' Mirrors the grade lookup. A parent SubjectViewModel record card supplies its
                    ' lookup directly, with an exact type match, no ID comparison and no caching.
                    Return DirectCast(ParentCollection.ParentRecordCardViewModel, SubjectViewModel).LKSubjectViewModel
                ElseIf ParentCollection.SubjectLK Is Nothing Then
                    ' Guard against a null shared list before the scan below.
                    Return Nothing
                End If
            ElseIf SubjectLK Is Nothing Then
                Return Nothing
            End If

            ' The cache stays valid only while its ID equals Subject. A changed Subject forces a
            ' fresh scan, and a Subject with no matching entry rescans on every get.
            If (m_Subject_SubjectLK Is Nothing OrElse m_Subject_SubjectLK.ID <> Subject) Then
                m_Subject_SubjectLK = Nothing
                If ParentCollection IsNot Nothing Then
                    ' The first matching entry in the shared collection list wins when IDs repeat.
                    For Each lk In ParentCollection.SubjectLK
                        If lk.ID = Subject Then
                            m_Subject_SubjectLK = lk
                            Exit For
                        End If
                    Next
                Else
                    For Each lk In SubjectLK
                        If lk.ID = Subject Then
                            m_Subject_SubjectLK = lk
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_Subject_SubjectLK
        End Get
        Set(value As LKSubjectViewModel)
            ' Assigning Nothing only clears the cache. Subject keeps its value and the getter
            ' rebuilds the lookup from it.
            m_Subject_SubjectLK = value
            ' The Is Nothing test covers a null Subject, where the <> comparison would not
            ' evaluate to True.
            If m_Subject_SubjectLK IsNot Nothing AndAlso (Subject <> m_Subject_SubjectLK.ID OrElse Subject Is Nothing) Then
                Subject = m_Subject_SubjectLK.ID
                ' Attached items mark the parent collection as modified; detached items mark
                ' themselves.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
  ''' <summary>
  ''' Just The DisplayName of Subject_SubjectLK when Subject_SubjectLK is valid.
  ''' </summary>
  ''' <returns>Returns a String</returns>
    Public ReadOnly Property Subject_DisplayName As String
        Get
            ' Design-time placeholder. Outside design mode the result is Nothing when Subject is
            ' unset or unmatched.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            '<!--  Start Custom Code: Reset  --> 
            If Subject_SubjectLK Is Nothing Then Return Nothing
            '<!--  End Custom Code: Reset  --> 
            Return Subject_SubjectLK.DisplayName
        End Get
    End Property
  <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
  Public ReadOnly Property Subject_SubjectDsc As String
    Get
      ' Design-time placeholder text. At run time the description comes through the resolved
      ' subject lookup.
      If Bootstrapper.isDesignMode Then Return "(SubjectDsc Value)"
      '<!--  Start Custom Code: Reset  -->
      If Subject_SubjectLK Is Nothing Then Return Nothing
      '<!--  End Custom Code: Reset  -->
      Return Subject_SubjectLK.SubjectDsc
    End Get
  End Property
  Public ReadOnly Property Subject_SubjectDsc_Label As String
    Get
      Dim l_DisplayName As String = ""
      ' Label text key "SubjectDsc", with default "Subject".
      If Not UserGetLabelDsc("Subject_SubjectDsc", l_DisplayName) Then l_DisplayName = EnsembleViewModel.GetTextString("SubjectDsc", "Subject")
      Return l_DisplayName
    End Get
  End Property
  Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckState
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In View mode an empty or Nothing description hides the field, which includes an
              ' unresolved subject. Edit modes always show it.
              If Subject_SubjectDsc = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblSubject", "SubjectImage")>
  Public ReadOnly Property Subject_SubjectImage As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      '<!--  Start Custom Code: Reset  --> 
      If Subject_SubjectLK Is Nothing Then Return Nothing
      '<!--  End Custom Code: Reset  --> 
      Return Subject_SubjectLK.SubjectImage
    End Get
  End Property
  Public ReadOnly Property Subject_SubjectImage_Label As String
    Get
      Dim l_DisplayName As String = ""
      ' Label text key "SubjectImage", with default "Subject Image".
      If Not UserGetLabelDsc("Subject_SubjectImage", l_DisplayName) Then l_DisplayName = EnsembleViewModel.GetTextString("SubjectImage", "Subject Image")
      Return l_DisplayName
    End Get
  End Property
  Public ReadOnly Property Subject_SubjectImage_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject_SubjectImage")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckState
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In View mode a null image ID hides the field, which happens both when the subject
              ' has no image and when the lookup is unresolved.
              If Subject_SubjectImage Is Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblSubject", "Archive")>
  Public ReadOnly Property Subject_Archive As Boolean
    Get
      ' Design mode and an unresolved subject lookup both read as not archived.
      If Bootstrapper.isDesignMode Then Return False
      If Subject_SubjectLK Is Nothing Then Return False
      Return Subject_SubjectLK.Archive
    End Get
  End Property
  Public ReadOnly Property Subject_Archive_Label As String
    Get
      Dim l_DisplayName As String = ""
      If Not UserGetLabelDsc("Subject_Archive", l_DisplayName) Then l_DisplayName = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return l_DisplayName
    End Get
  End Property
  Public ReadOnly Property Subject_Archive_Visible As Boolean
    Get
      ' Under CheckState the subject archive flag shows in every view mode.
      Select Case UserCodeCheckVisibility("Subject_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckState
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Builds a throwaway instance for designers, with a new empty collection and a blank
  ''' ExamSessionApplicantModel, so bindings have an object with no data.
  ''' </summary>
  Public Shared ReadOnly Property ExamSessionApplicantViewModel_DesignMode As ExamSessionApplicantViewModel
    Get
      Dim vw As New ExamSessionApplicantViewModel(New ExamSessionApplicantViewModelCollection, True)
      Dim vm As New ExamSessionApplicantModel()
      vw.ItemModelBase = vm
      Return vw
    End Get
  End Property
#Region "IPupilActivity Integration" 'combine ids, deposit ids and exam details
  Public Overrides ReadOnly Property FirstName As String
    Get
      ' Names prefer LKExamSessionApplicantViewModel and otherwise fall back to the pupil fields
      ' on this item.
      If LKExamSessionApplicantViewModel Is Nothing Then Return PupilID_FirstName
      Return LKExamSessionApplicantViewModel.FirstName
    End Get
  End Property

  Public Overrides ReadOnly Property LastName As String
    Get
      If LKExamSessionApplicantViewModel Is Nothing Then Return PupilID_LastName
      Return LKExamSessionApplicantViewModel.LastName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDsc As String
    Get
      ' Returns an empty string when the parent collection reports ParentViewIsExamSession;
      ' otherwise the session description comes from LKExamSessionApplicantViewModel.
      If ParentCollection.ParentViewIsExamSession Then Return ""
      Return LKExamSessionApplicantViewModel.ExamSessionDsc
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityTransValue As Decimal
    Get
      ' The transaction value comes from the LK when it is set, then from the current invoice in
      ' DLInvoiceViewModelCollection, and otherwise is 0.
      If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.TransValue

      If DLInvoiceViewModelCollection IsNot Nothing AndAlso DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing Then
        Return DLInvoiceViewModelCollection.CurrentListViewModel.TransValue
      End If

      Return 0
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityBalance As Decimal
    Get
      ' Balance is TransValue minus PaidValue from the same source order. For example, 120
      ' invoiced and 45 paid gives 75, and 0 is returned when neither source is available.
      If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.TransValue - LKExamSessionApplicantViewModel.PaidValue

      If DLInvoiceViewModelCollection IsNot Nothing AndAlso DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing Then
        Return DLInvoiceViewModelCollection.CurrentListViewModel.TransValue - DLInvoiceViewModelCollection.CurrentListViewModel.PaidValue
      End If
      Return 0
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityDate As Date?

    Get
      ' Prefers the LK's application date and falls back to this item's ApplicationDateTime.
      If LKExamSessionApplicantViewModel IsNot Nothing Then
        Return LKExamSessionApplicantViewModel.ApplicationDateTime
      Else
        Return ApplicationDateTime
      End If
    End Get

  End Property

  Public Overrides ReadOnly Property ActivityStatusDsc As String

    Get
      ' Prefers the LK's formatted status, which the ActivityStatus setter keeps in step with
      ' Status.
      If LKExamSessionApplicantViewModel IsNot Nothing Then
        Return LKExamSessionApplicantViewModel.Status_Formatted
      Else
        Return Status_Formatted
      End If
    End Get

  End Property
  Public Overrides ReadOnly Property ActivityType As String

    Get
      ' The activity type is a fixed language string and does not depend on this item's data.
      Return Language.GetLanguageString("ExamSession", "Exam Session")
    End Get

  End Property

  Public Overrides ReadOnly Property ActivityRef As String
    Get
      ' With no item model loaded, the reference is taken from the LK instead of this item's
      ' ApplicationRef.
      If ItemModel Is Nothing Then Return LKExamSessionApplicantViewModel.ApplicationRef

      Return ApplicationRef
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
    Get
      ' Every exam session applicant is categorised as an Exam service type.
      Return ServiceTypeModel.ServiceTypeCategoryEnum.Exam
    End Get

  End Property

  Public Overrides ReadOnly Property ActivityServiceType As Guid
    Get
      'use the pupil activity view model lk

      Return LKExamSessionApplicantViewModel.ServiceType
    End Get
  End Property


  ''' <summary>
  ''' The pupil, debtor, booker, entry and invoice members below pass this item's own fields
  ''' straight through, with no LK fallback.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityPupilID As Guid
    Get
      Return PupilID
    End Get
  End Property


  Public Overrides ReadOnly Property ActivityDebtor As Guid?
    Get
      Return Debtor
    End Get
  End Property


  Public Overrides ReadOnly Property ActivityDebtor_Individual As Boolean
    Get
      Return Debtor_Individual
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityDebtor_Title As String
    Get
      Return Debtor_Title
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityDebtor_FirstName As String
    Get
      Return Debtor_FirstName
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityDebtor_LastName As String
    Get
      Return Debtor_LastName
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityDebtor_ContactName As String
    Get
      Return Debtor_ContactName
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityDebtor_Email As String
    Get
      Return Debtor_Email
    End Get
  End Property


  Public Overrides ReadOnly Property ActivityBooker As Guid?
    Get
      Return Booker
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityEntryID As Guid
    Get
      Return ExamSessionApplicant
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityInvoiceTransID As Guid?
    Get
      Return InvoiceTransID
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityDepositInvoiceTransID As Guid?
    Get
      'No Deposit Invoice
      Return Nothing
    End Get
  End Property

  'This is the state of the activity for the status filter i.e. Active, Unfulfilled, FinishDate set so historic
  Public Overrides Property ActivityStatus As String

    Get
      Return Status
    End Get

    Set(value As String)
      ' Further work runs only when ChangePropertyValue reports a change. The LK's model status is
      ' updated so that ActivityStatusDsc, which prefers the LK, does not show the old status.
      ' Both activity property names are then notified.
      If ChangePropertyValue(Status, value, "") Then
        If LKExamSessionApplicantViewModel IsNot Nothing Then LKExamSessionApplicantViewModel.LKExamSessionApplicantModel.Status = value
        RaisePropertyChanged("ActivityStatus")
        RaisePropertyChanged("ActivityStatusDsc")
      End If
    End Set
  End Property


  Public Overrides Property ActivityLeaveReason As Guid?

    Get
      Return LeaveReason
    End Get
    Set(value As Guid?)
      ' Change notification is raised under the activity name so that bindings to the activity
      ' contract refresh.
      If ChangePropertyValue(LeaveReason, value, "") Then RaisePropertyChanged("ActivityLeaveReason")
    End Set
  End Property

  Public Overrides Property ActivityLeaveReasonInfo As String

    Get
      Return LeaveReasonInfo
    End Get
    Set(value As String)
      ' Same pattern as ActivityLeaveReason: notify under the activity name only on a real change.
      If ChangePropertyValue(LeaveReasonInfo, value, "") Then RaisePropertyChanged("ActivityLeaveReasonInfo")
    End Set
  End Property

  Public Overrides Property ActivityFinishDate As Date?

    Get
      Return FinishDate
    End Get
    Set(value As Date?)
      ' Same pattern: FinishDate is updated and ActivityFinishDate is notified only when the value
      ' changes.
      If ChangePropertyValue(FinishDate, value, "") Then RaisePropertyChanged("ActivityFinishDate")
    End Set
  End Property


  ''' <summary>
  ''' The return type is a non-nullable Date, so a missing LeaveRequestDate comes back as the
  ''' default Date value.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityLeaveRequestDate As Date
    Get
      'gets from the view model
      If LeaveRequestDate Is Nothing Then Return Nothing
      Return LeaveRequestDate
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityLeaveRequestInfo As String
    Get
      Return LeaveRequestInfo
    End Get
  End Property
#End Region


  Public ReadOnly Property ExamDetails_Header As String
    Get
      ' Section header text, key "ExamDetails_Header", with default "Exam Details".
      Return Language.GetLanguageString("ExamDetails_Header", "Exam Details")
    End Get
  End Property

  Public ReadOnly Property Finish_Label As String
    Get
      ' Caption text, key "Finish_Label", with default "Finished".
      Return Language.GetLanguageString("Finish_Label", "Finished")
    End Get
  End Property


  Public Overrides Sub SetPupilActivityParentCurrentViewModel()

    ' Skips reassignment when this item is already the current one, so CurrentListViewModel is
    ' only set when it actually changes.
    If ParentCollection.CurrentListViewModel Is Me Then Exit Sub

    ParentCollection.CurrentListViewModel = Me

  End Sub

  ''' <summary>
  ''' Only DiscountCodeAmt gets a custom label, the current discount code description. Every other
  ''' key returns False, so every _Label property in this class falls back to its GetTextString
  ''' default.
  ''' </summary>
  Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean

    Select Case PropertyName
      Case "DiscountCodeAmt"
        FormattedValue = DiscountCodeID_DiscountCodeDsc
        Return True
    End Select

    Return False
  End Function

  Public Overrides Sub InitialiseViewModel()

    ' Initialisation is handed to the base pupil activity routine, using the parent collection
    ' this item belongs to.
    PupilActivityViewModelInitialisation(ParentCollection)


  End Sub
  Private Sub PupilViewModelPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
    ' Translates a change of ContactConsentViewModelCollection on the sender into a
    ' PupilConsentDetails_Visible notification; other property names are ignored.
    Select Case e.PropertyName
      Case "ContactConsentViewModelCollection"
        RaisePropertyChanged("PupilConsentDetails_Visible")
    End Select
  End Sub


End Class
