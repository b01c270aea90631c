' Exposes one group-membership record to the UI as bindable properties: each column has a value
' property with _Label and _Visible companions, most also have _ToolTip, and some add _Formatted
' or _IsChecked. Value getters return fixed sample values in design mode. Otherwise they read the
' loaded GroupMemberModel when ItemModel is set, or else look the column up by name on
' LKGroupMemberViewModel. Setters write into ItemModel through ChangePropertyValue and raise
' notifications for the property and any derived text. They then flag the model, this view model
' and, when attached, the parent collection as modified, and pass the earlier value to
' PropertyModified. Companion properties let user code override labels, tooltips, formatting and
' visibility before built-in defaults apply.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.Enums
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class GroupMemberViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' Typed link to the owning collection; the setter also copies it into the base class's
  ''' ParentListCollection so both stay in step.
  ''' </summary>
  Private m_ParentCollection As GroupMemberViewModelCollection
  Private m_GroupLK As System.Collections.Generic.List(Of LKGroupViewModel)
  Private m_SubjectLK As System.Collections.Generic.List(Of LKSubjectViewModel)
  Private m_LeaveReasonLK As System.Collections.Generic.List(Of LKLeaveReasonViewModel)
  Private m_TortenixFormLK As System.Collections.Generic.List(Of LKTortenixFormViewModel)
  Private m_ContactTagLK As System.Collections.Generic.List(Of LKContactTagViewModel)

  ''' <summary>
  ''' Selected lookup items, one field per reference column, named as column then lookup type.
  ''' </summary>
  Private m_GroupID_GroupLK As LKGroupViewModel
  Private m_PupilID_PupilLK As LKPupilViewModel
  Private m_Subject_SubjectLK As LKSubjectViewModel
  Private m_Booker_BookerLK As LKBookerViewModel
  Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
  Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
  Private m_AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel
  Private m_Debtor_DebtorLK As LKDebtorViewModel
  Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

  Private m_GroupMemberBillingViewModelCollection As GroupMemberBillingViewModelCollection

  Private m_AddedPupilDisplayName As String

  ''' <summary>
  ''' Passes an empty name to ChangePropertyValue and raises "ParentCollection" itself. Only an
  ''' actual change notifies and updates MyBase.ParentListCollection, so assigning the same
  ''' collection again does nothing.
  ''' </summary>
  Public Property ParentCollection As GroupMemberViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(value As GroupMemberViewModelCollection)
      If ChangePropertyValue(m_ParentCollection, value, "") Then
        RaisePropertyChanged("ParentCollection")
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Typed view over ItemModelBase. The value getters check this for Nothing before falling back to
  ''' the lookup row, but every setter dereferences it directly, so a model must be assigned before
  ''' any value is written.
  ''' </summary>
  Public Property ItemModel As GroupMemberModel
    Get
      Return DirectCast(ItemModelBase, GroupMemberModel)
    End Get
    Set(value As GroupMemberModel)
      ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' The attribute binds this property to the GroupMemberID column of tblGroupMember for the
  ''' editor.
  ''' </summary>
  <VSEditor("tblGroupMember", "GroupMemberID")>
  Public Property GroupMemberID As Guid
    Get
      Dim retVal As Guid
      ' Lookup order: design-time sample value, then the loaded model, then the lookup row. The
      ' lookup row stores this key under "ID", not "GroupMemberID".
      If Bootstrapper.isDesignMode Then
        retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        retVal = ItemModel.GroupMemberID
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        retVal = LKGroupMemberViewModel.GetValue(Of Guid)("ID")
      Else
        ' Assigning Nothing to a Guid yields the type's default value, not a null.
        retVal = Nothing
      End If
      Return retVal
    End Get
    Set(value As Guid)
      ' The old value is read before ChangePropertyValue writes the new one, because
      ' PropertyModified needs the prior value afterwards.
      Dim oldValue As Guid = ItemModel.GroupMemberID
      If ChangePropertyValue(ItemModel.GroupMemberID, value, "GroupMemberID") Then RaisePropertyChanged("GroupMemberID")
      ' The modified flags below are set even when ChangePropertyValue reports no change, so
      ' assigning the current value still marks the record, this view model and an attached parent
      ' collection as dirty.
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("GroupMemberID", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property GroupMemberID_Label As String
    Get
      Dim retVal As String = ""
      ' UserGetLabelDsc can supply the label through retVal. Only when it returns False does the
      ' text come from EnsembleViewModel.GetTextString, keyed by column name with the readable
      ' caption as fallback.
      If Not UserGetLabelDsc("GroupMemberID", retVal) Then retVal = EnsembleViewModel.GetTextString("GroupMemberID", "Group Member ID")
      Return retVal
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Visible As Boolean
    Get
      ' User code decides first: Hidden and Visible are final, and any unrecognised result hides
      ' the field. The Default branch shows the key in every view mode.
      Select Case UserCodeCheckVisibility("GroupMemberID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("GroupMemberID")
      ' VB string comparison treats Nothing as equal to "", so a user tooltip of either kind falls
      ' back to the generic "Enter ..." prompt.
      If retVal = "" Then retVal = "Enter GroupMemberID"
      Return retVal
    End Get
  End Property

  <VSEditor("tblGroupMember", "GroupID")>
  Public Property GroupID As Guid
    Get
      Dim retVal As Guid
      If Bootstrapper.isDesignMode Then
        retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        retVal = ItemModel.GroupID
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        ' In the lookup row this column uses the same name as the model property.
        retVal = LKGroupMemberViewModel.GetValue(Of Guid)("GroupID")
      Else
        retVal = Nothing
      End If
      Return retVal
    End Get
    Set(value As Guid)
      ' Same write sequence as GroupMemberID: capture old value, change and notify, then mark
      ' model, self and attached parent as modified.
      Dim oldValue As Guid = ItemModel.GroupID
      If ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then RaisePropertyChanged("GroupID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("GroupID", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property GroupID_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("GroupID", retVal) Then retVal = EnsembleViewModel.GetTextString("GroupID", "Group ID")
      Return retVal
    End Get
  End Property

  Public ReadOnly Property GroupID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("GroupID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property GroupID_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("GroupID")
      If retVal = "" Then retVal = "Enter GroupID"
      Return retVal
    End Get
  End Property

  <VSEditor("tblGroupMember", "PupilID")>
  Public Property PupilID As Guid
    Get
      Dim retVal As Guid
      If Bootstrapper.isDesignMode Then
        retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' When both ItemModel and LKGroupMemberViewModel are set, the model wins, so edits are
        ' visible immediately even if a lookup row is also attached.
        retVal = ItemModel.PupilID
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        retVal = LKGroupMemberViewModel.GetValue(Of Guid)("PupilID")
      Else
        retVal = Nothing
      End If
      Return retVal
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
      Dim retVal As String = ""
      If Not UserGetLabelDsc("PupilID", retVal) Then retVal = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
      Return retVal
    End Get
  End Property

  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilID_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("PupilID")
      If retVal = "" Then retVal = "Enter PupilID"
      Return retVal
    End Get
  End Property

  ''' <summary>
  ''' Turns the single-letter status code into display text unless user code supplies its own. For
  ''' example, "W" becomes "Waiting List", while Nothing or an unlisted code such as "X" gives an
  ''' empty string rather than the raw code.
  ''' </summary>
  Public ReadOnly Property Status_Formatted As String
    Get
      Dim retVal As String = ""
      If Not UserGetFormattedValue("Status", retVal) Then
        If Status Is Nothing Then
          retVal = ""
        Else
          Select Case Status
            Case "A"
              retVal = "Active"
            Case "C"
              retVal = "Cancelled"
            Case "R"
              retVal = "Requested Cancellation"
            Case "W"
              retVal = "Waiting List"
            Case Else
              retVal = ""
          End Select
        End If
      End If
      Return retVal
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 1 matches the one-character codes that Status_Formatted decodes.
  ''' </summary>
  <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
  Public Property Status As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "A"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Status
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        Return LKGroupMemberViewModel.GetValue(Of String)("Status")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely: the model keeps its value, no notification fires
      ' and nothing is marked modified.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.Status
        If ChangePropertyValue(ItemModel.Status, value, "Status") Then
          RaisePropertyChanged("Status")
          ' Status_Formatted depends on Status, so it is raised too; otherwise a bound label would
          ' keep showing the old decoded text.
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
      Dim retVal As String = ""
      If Not UserGetLabelDsc("Status", retVal) Then retVal = EnsembleViewModel.GetTextString("Status", "Status")
      Return retVal
    End Get
  End Property

  Public ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' In View mode the field is hidden when it has no status. Because of VB string equality,
          ' a Nothing status also counts as "" here.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
      Dim retVal As String = UserDefinedToolTip("Status")
      If retVal = "" Then retVal = "Enter Status"
      Return retVal
    End Get
  End Property

  Public ReadOnly Property StartDate_Formatted As String
    Get
      Dim retVal As String = ""
      If Not UserGetFormattedValue("StartDate", retVal) Then
        ' Two-digit day, abbreviated month name, two-digit year. The month name follows the
        ' current UI culture, not the formatting culture, so the same date can render differently
        ' per user language.
        If StartDate.HasValue Then retVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
      End If
      Return retVal
    End Get
  End Property

  <VSEditor("tblGroupMember", "StartDate")>
  Public Property StartDate As Date?
    Get
      Dim retVal As Date?
      If Bootstrapper.isDesignMode Then
        ' Design-time sample so the date field shows a value in the designer.
        retVal = CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        ' HasValue is tested before copying, but both branches end with the model's own value,
        ' null included.
        If ItemModel.StartDate.HasValue Then
          retVal = ItemModel.StartDate
        Else
          retVal = Nothing
        End If
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        retVal = LKGroupMemberViewModel.GetValue(Of Date?)("StartDate")
      Else
        retVal = Nothing
      End If
      Return retVal
    End Get
    Set(value As Date?)
      Dim oldValue As Date? = ItemModel.StartDate
      ' StartDate_Formatted is raised with StartDate so that formatted text stays in step with
      ' edits.
      If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
        RaisePropertyChanged("StartDate")
        RaisePropertyChanged("StartDate_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("StartDate", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property StartDate_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("StartDate", retVal) Then retVal = EnsembleViewModel.GetTextString("StartDate", "Start Date")
      Return retVal
    End Get
  End Property

  ''' <summary>
  ''' Checkbox view of the nullable date: checked means a date is present. Unchecking clears it, and
  ''' checking sets today's date with the time part removed, replacing any earlier date.
  ''' </summary>
  Public Property StartDate_IsChecked As Boolean
    Get
      Return StartDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = StartDate.HasValue
      If Not value Then
        ' This goes through the StartDate setter, so the model is marked modified and StartDate
        ' notifications fire before the checkbox notifications below.
        StartDate = Nothing
      Else
        StartDate = DateTime.Now.Date
      End If
      RaisePropertyChanged("StartDate_IsChecked")
      ' Visibility in View mode depends on HasValue, so it is re-raised whenever the checkbox
      ' toggles.
      RaisePropertyChanged("StartDate_Visible")
      PropertyModified("StartDate_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an empty date is hidden rather than shown blank. In edit modes the
            ' Default branch always shows it so a value can be entered.
            If Not StartDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StartDate_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("StartDate")
      If retVal = "" Then retVal = "Enter StartDate"
      Return retVal
    End Get
  End Property

  Public ReadOnly Property FinishDate_Formatted As String
    Get
      Dim retVal As String = ""
      If Not UserGetFormattedValue("FinishDate", retVal) Then
        ' Same culture-dependent dd-MMM-yy pattern as StartDate_Formatted; no date means empty
        ' text.
        If FinishDate.HasValue Then retVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
      End If
      Return retVal
    End Get
  End Property

  <VSEditor("tblGroupMember", "FinishDate")>
  Public Property FinishDate As Date?
    Get
      Dim retVal As Date?
      If Bootstrapper.isDesignMode Then
        retVal = CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.FinishDate.HasValue Then
          retVal = ItemModel.FinishDate
        Else
          retVal = Nothing
        End If
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        retVal = LKGroupMemberViewModel.GetValue(Of Date?)("FinishDate")
      Else
        retVal = Nothing
      End If
      Return retVal
    End Get
    Set(value As Date?)
      ' Old value is captured before the write so PropertyModified receives the pre-edit date.
      Dim oldValue As Date? = ItemModel.FinishDate
      If ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate") Then
        RaisePropertyChanged("FinishDate")
        RaisePropertyChanged("FinishDate_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("FinishDate", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property FinishDate_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("FinishDate", retVal) Then retVal = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
      Return retVal
    End Get
  End Property

  ''' <summary>
  ''' Mirrors StartDate_IsChecked: unchecking clears FinishDate, checking stamps today's date
  ''' without time, and both paths go through the FinishDate setter's modified tracking.
  ''' </summary>
  Public Property FinishDate_IsChecked As Boolean
    Get
      Return FinishDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = FinishDate.HasValue
      If Not value Then
        FinishDate = Nothing
      Else
        FinishDate = DateTime.Now.Date
      End If
      RaisePropertyChanged("FinishDate_IsChecked")
      RaisePropertyChanged("FinishDate_Visible")
      PropertyModified("FinishDate_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property FinishDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FinishDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing finish date hides the field only in View mode.
            If Not FinishDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FinishDate_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("FinishDate")
      If retVal = "" Then retVal = "Enter FinishDate"
      Return retVal
    End Get
  End Property

  <VSEditor("tblGroupMember", "Subject")>
  Public Property Subject As Guid?
    Get
      Dim retVal As Guid?
      If Bootstrapper.isDesignMode Then
        ' Design mode yields a fixed non-null value, so Subject_IsChecked appears checked in the
        ' designer.
        retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.Subject.HasValue Then
          retVal = ItemModel.Subject
        Else
          retVal = Nothing
        End If
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        retVal = LKGroupMemberViewModel.GetValue(Of Guid?)("Subject")
      Else
        retVal = Nothing
      End If
      Return retVal
    End Get
    Set(value As Guid?)
      Dim oldValue As Guid? = ItemModel.Subject
      ' Unlike the date setters, only "Subject" is raised here; the checkbox and visibility
      ' notifications come from Subject_IsChecked.
      If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then RaisePropertyChanged("Subject")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Subject", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property Subject_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("Subject", retVal) Then retVal = EnsembleViewModel.GetTextString("Subject", "Subject")
      Return retVal
    End Get
  End Property

  ''' <summary>
  ''' Checking does not set Subject directly. It selects the first entry of AvailableSubjectLK
  ''' through Subject_SubjectLK, which is then responsible for the Subject value.
  ''' </summary>
  Public Property Subject_IsChecked As Boolean
    Get
      Return Subject.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = Subject.HasValue
      If Not value Then
        Subject = Nothing
      Else
        ' With no subjects available, a message explains why and Subject stays unset. The getter
        ' still reads Subject.HasValue, so raising Subject_IsChecked below lets a bound checkbox
        ' re-read it and show unchecked again.
        If AvailableSubjectLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
        Else
          Subject_SubjectLK = AvailableSubjectLK(0)
          RaisePropertyChanged("Subject_SubjectLK")
        End If
      End If
      ' These notifications and PropertyModified run on every path, including the empty-list path
      ' where nothing changed.
      RaisePropertyChanged("Subject_IsChecked")
      RaisePropertyChanged("Subject_Visible")
      PropertyModified("Subject_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property Subject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode, a subject with no value hides the row.
            If Not Subject.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Subject_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("Subject")
      If retVal = "" Then retVal = "Enter Subject"
      Return retVal
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 50 on the Part column; the setter itself does not enforce length.
  ''' </summary>
  <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
  Public Property Part As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Part Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Part
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        Return LKGroupMemberViewModel.GetValue(Of String)("Part")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored, but an empty string is stored and marks the record modified.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.Part
        If ChangePropertyValue(ItemModel.Part, value, "Part") Then RaisePropertyChanged("Part")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Part", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Part_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("Part", retVal) Then retVal = EnsembleViewModel.GetTextString("Part", "Part")
      Return retVal
    End Get
  End Property

  Public ReadOnly Property Part_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Part")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or Nothing Part hides the field only in View mode.
            If Part = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Part_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("Part")
      If retVal = "" Then retVal = "Enter Part"
      Return retVal
    End Get
  End Property

  ''' <summary>
  ''' The editor attribute caps MemberNo at 20 characters for the tblGroupMember column.
  ''' </summary>
  <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
  Public Property MemberNo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(MemberNo Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.MemberNo
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        Return LKGroupMemberViewModel.GetValue(Of String)("MemberNo")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Same write pattern as Part: Nothing leaves the model untouched, while any other string,
      ' including an empty one, is written and tracked.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.MemberNo
        If ChangePropertyValue(ItemModel.MemberNo, value, "MemberNo") Then RaisePropertyChanged("MemberNo")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("MemberNo", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property MemberNo_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("MemberNo", retVal) Then retVal = EnsembleViewModel.GetTextString("MemberNo", "Member No")
      Return retVal
    End Get
  End Property

  Public ReadOnly Property MemberNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("MemberNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode the field is shown only when a member number is present, with Nothing
            ' treated as empty.
            If MemberNo = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

End Class
