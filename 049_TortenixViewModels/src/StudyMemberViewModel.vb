' Exposes one StudyMember record to the UI as bindable properties. Each value is read from the
' wrapped StudyMemberModel, or from LKStudyMemberViewModel when no model is set, and design mode
' gets fixed values. Most fields come with _Label, _Visible and _ToolTip properties, and some with
' _Formatted. These first ask the user hooks (UserGetLabelDsc, UserCodeCheckVisibility,
' UserDefinedToolTip, UserGetFormattedValue) and only then fall back to built-in text or rules.
' Every setter writes into ItemModel, raises change notifications, flags the model, this view
' model and, when Attached, the parent collection as modified, and finally reports the old value
' through PropertyModified. Setters need ItemModel to be assigned, because they read it before
' doing anything else.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class StudyMemberViewModel
  Inherits PupilActivityViewModel
  Implements ITaskPanelViewModel

  ''' <summary>
  ''' Backing field for ParentCollection; the base class keeps its own untyped reference in
  ''' ParentListCollection, which the ParentCollection setter keeps in step.
  ''' </summary>
  Private m_ParentCollection As StudyMemberViewModelCollection
  ''' <summary>
  ''' Lists of LK view models, one list per related type, held by each StudyMemberViewModel
  ''' instance.
  ''' </summary>
  Private m_StudyLK As List(Of LKStudyViewModel)
  Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
  Private m_BursaryLK As List(Of LKBursaryViewModel)
  Private m_VATCodeLK As List(Of LKVATCodeViewModel)
  Private m_ContactTagLK As List(Of LKContactTagViewModel)
  ''' <summary>
  ''' One LK view model per related field of the record; Bursary1 and Bursary2 share the
  ''' LKBursaryViewModel type but are kept in separate fields.
  ''' </summary>
  Private m_Study_StudyLK As LKStudyViewModel
  Private m_PupilID_PupilLK As LKPupilViewModel
  Private m_Debtor_DebtorLK As LKDebtorViewModel
  Private m_AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel
  Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
  Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
  Private m_Bursary1_BursaryLK As LKBursaryViewModel
  Private m_Bursary2_BursaryLK As LKBursaryViewModel
  Private m_VATCode_VATCodeLK As LKVATCodeViewModel
  Private m_PreviousStudyMember_StudyMemberLK As LKStudyMemberViewModel
  ''' <summary>
  ''' Child collections of web links and study-member items belonging to this record.
  ''' </summary>
  Private m_WebLinkViewModelCollection As WebLinkViewModelCollection
  Private m_StudyMemberItemViewModelCollection As StudyMemberItemViewModelCollection
  ''' <summary>
  ''' Expanded state of three sections, each starting as False by Boolean default.
  ''' </summary>
  Private m_StudyItems_IsExpanded As Boolean
  Private m_WebLinkDetails_IsExpanded As Boolean
  Private m_ChangeRequests_IsExpanded As Boolean

  ''' <summary>
  ''' Shadows the base property so callers get the typed StudyMemberViewModelCollection. The setter
  ''' raises the notification and copies the value into MyBase.ParentListCollection only when
  ''' ChangePropertyValue reports a change, so the typed and base references stay equal.
  ''' </summary>
  Public Shadows Property ParentCollection As StudyMemberViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(value As StudyMemberViewModelCollection)
      If ChangePropertyValue(m_ParentCollection, value, "") Then
        RaisePropertyChanged(NameOf(ParentCollection))
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Typed view over MyBase.ItemModelBase. CType raises InvalidCastException if the base holds a
  ''' model of another type; Nothing passes through as Nothing, which sends the getters below to
  ''' their LKStudyMemberViewModel branch.
  ''' </summary>
  Public Shadows Property ItemModel As StudyMemberModel
    Get
      Return CType(MyBase.ItemModelBase, StudyMemberModel)
    End Get
    Set(value As StudyMemberModel)
      MyBase.ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' The record's own key. Values are taken first from design mode, then from ItemModel, then from
  ''' LKStudyMemberViewModel, and otherwise Nothing, which for a Guid is Guid.Empty.
  ''' </summary>
  <VSEditor("tblStudyMember", "StudyMember")>
  Public Property StudyMember As Guid
    Get
      Dim result As Guid
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        result = ItemModel.StudyMember
      ElseIf LKStudyMemberViewModel IsNot Nothing Then
        ' The LK source stores this value under the key "ID", not "StudyMember".
        result = LKStudyMemberViewModel.GetValue(Of Guid)("ID")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Guid)
      ' The old value is captured before ChangePropertyValue runs, so PropertyModified receives
      ' the value from before the assignment.
      Dim oldValue As Guid = ItemModel.StudyMember
      If ChangePropertyValue(ItemModel.StudyMember, value, "StudyMember") Then RaisePropertyChanged("StudyMember")
      ' The next lines run whether or not ChangePropertyValue reported a change, so assigning the
      ' current value again still marks the model, the parent collection and this view model as
      ' modified.
      ItemModel.MarkAsModified()
      ' The parent collection is flagged only while this item is Attached, so a detached item
      ' changes its own state only.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("StudyMember", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property StudyMember_Label As String
    Get
      Dim result As String = ""
      ' A label supplied by UserGetLabelDsc wins; otherwise EnsembleViewModel.GetTextString is
      ' given the field key and the caption "Study Member".
      If Not UserGetLabelDsc("StudyMember", result) Then result = EnsembleViewModel.GetTextString("StudyMember", "Study Member")
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_Visible As Boolean
    Get
      ' NotVisible gives False and Visible gives True. UseDefault gives True here in both view and
      ' edit mode, and any other enum value gives False.
      Select Case UserCodeCheckVisibility("StudyMember")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StudyMember_ToolTip As String
    Get
      ' The "Enter …" fallback is used when UserDefinedToolTip returns "" or Nothing, since VB
      ' string comparison treats Nothing as equal to "".
      Dim result As String = UserDefinedToolTip("StudyMember")
      If result = "" Then result = "Enter StudyMember"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Same read chain and setter sequence as StudyMember. The LK source stores this value under the
  ''' key "Study".
  ''' </summary>
  <VSEditor("tblStudyMember", "Study")>
  Public Property Study As Guid
    Get
      Dim result As Guid
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        result = ItemModel.Study
      ElseIf LKStudyMemberViewModel IsNot Nothing Then
        result = LKStudyMemberViewModel.GetValue(Of Guid)("Study")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Guid)
      Dim oldValue As Guid = ItemModel.Study
      If ChangePropertyValue(ItemModel.Study, value, "Study") Then RaisePropertyChanged("Study")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Study", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property Study_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Study", result) Then result = EnsembleViewModel.GetTextString("Study", "Study")
      Return result
    End Get
  End Property

  Public ReadOnly Property Study_Visible As Boolean
    Get
      ' Same rule as StudyMember_Visible: UseDefault shows the field whether or not ViewMode is
      ' View.
      Select Case UserCodeCheckVisibility("Study")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Study_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Study")
      If result = "" Then result = "Enter Study"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Follows the StudyMember pattern; a missing value falls back to Guid.Empty through Nothing.
  ''' </summary>
  <VSEditor("tblStudyMember", "PupilID")>
  Public Property PupilID As Guid
    Get
      Dim result As Guid
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        result = ItemModel.PupilID
      ElseIf LKStudyMemberViewModel IsNot Nothing Then
        result = LKStudyMemberViewModel.GetValue(Of Guid)("PupilID")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Guid)
      Dim oldValue As Guid = ItemModel.PupilID
      If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then RaisePropertyChanged("PupilID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PupilID", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PupilID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID", result) Then result = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      ' Like the other key fields, under UseDefault the PupilID is shown in both view and edit
      ' mode, even when its value is Guid.Empty.
      Select Case UserCodeCheckVisibility("PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilID_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("PupilID")
      If result = "" Then result = "Enter PupilID"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Follows the StudyMember pattern, read from the LK source under the key "Debtor".
  ''' </summary>
  <VSEditor("tblStudyMember", "Debtor")>
  Public Property Debtor As Guid
    Get
      Dim result As Guid
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        result = ItemModel.Debtor
      ElseIf LKStudyMemberViewModel IsNot Nothing Then
        result = LKStudyMemberViewModel.GetValue(Of Guid)("Debtor")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Guid)
      Dim oldValue As Guid = ItemModel.Debtor
      If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then RaisePropertyChanged("Debtor")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Debtor", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property Debtor_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Debtor", result) Then result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      Return result
    End Get
  End Property

  Public ReadOnly Property Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Debtor_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Debtor")
      If result = "" Then result = "Enter Debtor"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 20 on the VSEditor attribute applies to this text field. In design mode the getter
  ''' returns fixed literal text.
  ''' </summary>
  <VSEditor("tblStudyMember", "ApplicationRef", MaxLength:=20)>
  Public Property ApplicationRef As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ApplicationRef Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationRef
      ElseIf LKStudyMemberViewModel IsNot Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of String)("ApplicationRef")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely, with no write, no notification and no modified
      ' flags. An empty string, by contrast, is stored and marks the record modified.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.ApplicationRef
        If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then RaisePropertyChanged("ApplicationRef")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ApplicationRef", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ApplicationRef_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ApplicationRef", result) Then result = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
      Return result
    End Get
  End Property

  Public ReadOnly Property ApplicationRef_Visible As Boolean
    Get
      ' Unlike the key fields, UseDefault hides this field in View mode when it is empty. For
      ' example, ApplicationRef = Nothing in View mode compares equal to "" and returns False,
      ' while the same value in edit mode returns True.
      Select Case UserCodeCheckVisibility("ApplicationRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ApplicationRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ApplicationRef_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("ApplicationRef")
      If result = "" Then result = "Enter ApplicationRef"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Turns the one-letter Status code into display text unless UserGetFormattedValue supplies one.
  ''' Nothing or an unknown code yields "".
  ''' </summary>
  Public ReadOnly Property Status_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("Status", result) Then
        If Status Is Nothing Then
          result = ""
        Else
          ' For example, Status "P" gives "Progressed" and "M" gives "Modification Requested".
          ' Matching is exact, so a lowercase "p" falls to Case Else and gives "".
          Select Case Status
            Case "A"
              result = "Active"
            Case "C"
              result = "Cancelled"
            Case "E"
              result = "Evaluating"
            Case "M"
              result = "Modification Requested"
            Case "O"
              result = "Offer Placed"
            Case "P"
              result = "Progressed"
            Case "R"
              result = "Requested Cancellation"
            Case Else
              result = ""
          End Select
        End If
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' A one-character code, per MaxLength 1. The design-mode value "A" formats as "Active" through
  ''' Status_Formatted.
  ''' </summary>
  <VSEditor("tblStudyMember", "Status", MaxLength:=1)>
  Public Property Status As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "A"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Status
      ElseIf LKStudyMemberViewModel IsNot Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of String)("Status")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' As with ApplicationRef, assigning Nothing is dropped with no change or modified flags.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.Status
        If ChangePropertyValue(ItemModel.Status, value, "Status") Then
          RaisePropertyChanged("Status")
          ' Status_Formatted is derived from Status, so it is re-raised alongside Status for bound
          ' displays to refresh the text.
          RaisePropertyChanged("Status_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Status", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Status_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Status", result) Then result = EnsembleViewModel.GetTextString("Status", "Status")
      Return result
    End Get
  End Property

  Public ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Under UseDefault in View mode, an empty or Nothing Status hides the field. In that
            ' case Status_Formatted would also be "".
            If Status = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Status_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Status")
      If result = "" Then result = "Enter Status"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' An optional reference. Nothing here means no audition applicant, and that state also drives
  ''' AuditionApplicant_IsChecked and AuditionApplicant_Visible.
  ''' </summary>
  <VSEditor("tblStudyMember", "AuditionApplicant")>
  Public Property AuditionApplicant As Guid?
    Get
      Dim result As Guid?
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.AuditionApplicant.HasValue Then
          result = ItemModel.AuditionApplicant
        Else
          result = Nothing
        End If
      ElseIf LKStudyMemberViewModel IsNot Nothing Then
        ' Read as Guid? so a missing value in the LK source can come back as Nothing instead of
        ' Guid.Empty.
        result = LKStudyMemberViewModel.GetValue(Of Guid?)("AuditionApplicant")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Guid?)
      ' Unlike the string setters there is no Nothing guard, so assigning Nothing clears the value
      ' and marks the record modified.
      Dim oldValue As Guid? = ItemModel.AuditionApplicant
      If ChangePropertyValue(ItemModel.AuditionApplicant, value, "AuditionApplicant") Then RaisePropertyChanged("AuditionApplicant")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("AuditionApplicant", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property AuditionApplicant_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AuditionApplicant", result) Then result = EnsembleViewModel.GetTextString("AuditionApplicant", "Audition Applicant")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' A check box state derived from AuditionApplicant.HasValue, not stored separately.
  ''' </summary>
  Public Property AuditionApplicant_IsChecked As Boolean
    Get
      Return AuditionApplicant.HasValue
    End Get
    Set(value As Boolean)
      ' Only unchecking has an effect: False clears AuditionApplicant through its setter, which
      ' marks the record modified. True changes no data, so IsChecked reads False again until a
      ' GUID is assigned.
      Dim oldValue As Boolean
      oldValue = AuditionApplicant.HasValue
      If Not value Then
        AuditionApplicant = Nothing
      End If
      ' Visibility is re-raised because AuditionApplicant_Visible depends on HasValue in View
      ' mode.
      RaisePropertyChanged("AuditionApplicant_IsChecked")
      RaisePropertyChanged("AuditionApplicant_Visible")
      ' The Boolean HasValue from before the assignment is reported as the old value under the
      ' pseudo-field name AuditionApplicant_IsChecked.
      PropertyModified("AuditionApplicant_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property AuditionApplicant_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Under UseDefault in View mode the field is hidden when no applicant is set; edit
            ' mode always shows it.
            If Not AuditionApplicant.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("AuditionApplicant")
      If result = "" Then result = "Enter AuditionApplicant"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' A free-text field limited to 250 characters by the VSEditor attribute, and it follows the
  ''' ApplicationRef pattern.
  ''' </summary>
  <VSEditor("tblStudyMember", "Notes", MaxLength:=250)>
  Public Property Notes As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Notes Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Notes
      ElseIf LKStudyMemberViewModel IsNot Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of String)("Notes")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored, so Notes cannot be cleared to Nothing through this setter,
      ' only to "".
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.Notes
        If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then RaisePropertyChanged("Notes")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Notes", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Notes_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Notes", result) Then result = EnsembleViewModel.GetTextString("Notes", "Notes")
      Return result
    End Get
  End Property

  Public ReadOnly Property Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode, empty or Nothing notes hide the field.
            If Notes = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Notes_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Notes")
      If result = "" Then result = "Enter Notes"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Text for LeaveRequestDate unless UserGetFormattedValue supplies it. A missing date yields "".
  ''' </summary>
  Public ReadOnly Property LeaveRequestDate_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("LeaveRequestDate", result) Then
        ' The pattern dd-MMM-yy gives a two-digit day, the abbreviated month name of the thread's
        ' current UI culture and a two-digit year, joined by hyphens.
        If LeaveRequestDate.HasValue Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' An optional date. The design-mode value is parsed from a fixed literal with CDate, which
  ''' depends on the current culture's date parsing.
  ''' </summary>
  <VSEditor("tblStudyMember", "LeaveRequestDate")>
  Public Property LeaveRequestDate As Date?
    Get
      Dim result As Date?
      If Bootstrapper.isDesignMode Then
        result = CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.LeaveRequestDate.HasValue Then
          result = ItemModel.LeaveRequestDate
        Else
          result = Nothing
        End If
      ElseIf LKStudyMemberViewModel IsNot Nothing Then
        ' Read as Date? so the LK source can return Nothing for a missing date.
        result = LKStudyMemberViewModel.GetValue(Of Date?)("LeaveRequestDate")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Date?)
      Dim oldValue As Date? = ItemModel.LeaveRequestDate
      ' LeaveRequestDate_Formatted is re-raised with the date because its text depends on it.
      ' Assigning Nothing clears the date and also marks the record modified.
      If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
        RaisePropertyChanged("LeaveRequestDate")
        RaisePropertyChanged("LeaveRequestDate_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("LeaveRequestDate", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property LeaveRequestDate_Label As String
    Get
      Dim result As String = ""
      ' UserGetLabelDsc is tried first; otherwise the caption comes from
      ' EnsembleViewModel.GetTextString with "Leave Request Date" as the given text.
      If Not UserGetLabelDsc("LeaveRequestDate", result) Then result = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
      Return result
    End Get
  End Property
End Class
