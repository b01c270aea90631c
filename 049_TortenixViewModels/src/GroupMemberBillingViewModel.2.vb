#Region "Imports"

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports System.Linq

#End Region

Partial Public Class GroupMemberBillingViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Lookup lists"

  ''' <summary>
  ''' Reads the parent collection's remission list whenever one is attached, so each row sees the
  ''' same list as the collection. The private field only serves rows with no ParentCollection.
  ''' </summary>
  Public Property RemissionLK() As List(Of LKRemissionViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.RemissionLK
      Else
        Return m_RemissionLK
      End If
    End Get
    Set(ByVal value As List(Of LKRemissionViewModel))
      ' The setter always writes the private field, even on an attached row whose getter keeps
      ' returning the parent's list. The "Remission" notification goes out only when
      ' ChangePropertyValue returns True.
      If Me.ChangePropertyValue(m_RemissionLK, value, "") Then Me.RaisePropertyChanged("Remission")
    End Set
  End Property

#End Region 'Lookup lists

#Region "Standard Enabled / Visible / Static Properties"

#Region "GroupMemberID Lookup Related"

  ''' <summary>
  ''' Resolves the group membership this billing line points to. Every GroupMemberID_* property
  ''' below reads through this getter, so each of them repeats the checks and the possible search.
  ''' </summary>
  Public Property GroupMemberID_GroupMemberLK() As LKGroupMemberViewModel
    Get
      ' The parent record card must be exactly GroupMemberViewModel, since GetType() Is matches
      ' no subclass. Then its own lookup item is returned as it stands, and GroupMemberID and
      ' the cache below are not consulted.
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(GroupMemberViewModel) Then
        Return DirectCast(ParentCollection.ParentRecordCardViewModel, GroupMemberViewModel).LKGroupMemberViewModel
      ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.GroupMemberLK Is Nothing Then
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso GroupMemberLK Is Nothing Then
        Return Nothing
      Else
        ' The cached item is kept while its ID still equals GroupMemberID, so the linear search
        ' runs only after GroupMemberID changes or the cache is cleared.
        If m_GroupMemberID_GroupMemberLK Is Nothing OrElse m_GroupMemberID_GroupMemberLK.ID <> GroupMemberID Then
          m_GroupMemberID_GroupMemberLK = Nothing
          If ParentCollection IsNot Nothing Then
            ' The search stops at the first ID match, so with duplicate IDs in the list the
            ' earlier entry wins.
            For Each lkItem As LKGroupMemberViewModel In ParentCollection.GroupMemberLK
              If lkItem.ID = GroupMemberID Then
                m_GroupMemberID_GroupMemberLK = lkItem
                Exit For
              End If
            Next
          Else
            For Each lkItem As LKGroupMemberViewModel In GroupMemberLK
              If lkItem.ID = GroupMemberID Then
                m_GroupMemberID_GroupMemberLK = lkItem
                Exit For
              End If
            Next
          End If
        End If
        Return m_GroupMemberID_GroupMemberLK
      End If
    End Get
    Set(ByVal value As LKGroupMemberViewModel)
      ' The field is assigned before the comparison, so setting Nothing clears the cache but
      ' leaves GroupMemberID as it was. The next read then searches the list again.
      m_GroupMemberID_GroupMemberLK = value
      ' GroupMemberID and the modified flag change only for a non-null item whose ID differs.
      ' Re-assigning the current item marks nothing modified.
      If m_GroupMemberID_GroupMemberLK IsNot Nothing AndAlso GroupMemberID <> m_GroupMemberID_GroupMemberLK.ID Then
        GroupMemberID = m_GroupMemberID_GroupMemberLK.ID
        ' An attached row reports the change on its ParentCollection rather than on itself.
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property GroupMemberID_DisplayName() As String
    Get
      ' In design mode fixed sample values are returned here and in the getters below, so no
      ' lookup is touched while a designer renders the screen.
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Nothing when no lookup item is resolved.
        Return GroupMemberID_GroupMemberLK?.DisplayName
      End If
    End Get
  End Property

  <VSEditor("tblGroupMember", "GroupID")>
  Public Overloads ReadOnly Property GroupMemberID_GroupID() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim lkItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
        ' GroupID is a non-nullable Guid, so Guid.Empty is returned when no lookup item is
        ' resolved.
        If lkItem Is Nothing Then Return Guid.Empty
        Return lkItem.GroupID
      End If
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_GroupID_Label() As String
    Get
      Dim strLabel As String = ""
      ' A label supplied by UserGetLabelDsc wins. Otherwise EnsembleViewModel.GetTextString is
      ' asked with the column key and the default caption. The same order holds for every _Label
      ' property below.
      If Not Me.UserGetLabelDsc("GroupMemberID_GroupID", strLabel) Then strLabel = EnsembleViewModel.GetTextString("GroupID", "Group ID")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_GroupID_Visible() As Boolean
    Get
      ' UserCodeCheckVisibility can force Hidden or Visible. Standard falls through to the
      ' built-in rule, and any other result hides the field. The same order holds for every
      ' _Visible property below.
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_GroupID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          ' Under Standard, GroupID is shown in every view mode, since both paths return True.
          ' PupilID behaves the same way.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "PupilID")>
  Public Overloads ReadOnly Property GroupMemberID_PupilID() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim lkItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
        If lkItem Is Nothing Then Return Guid.Empty
        Return lkItem.PupilID
      End If
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_PupilID_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_PupilID", strLabel) Then strLabel = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_PupilID_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
  Public ReadOnly Property GroupMemberID_Status() As String 'size:1
    Get
      If Bootstrapper.isDesignMode Then
        Return "A"
      Else
        Return GroupMemberID_GroupMemberLK?.Status
      End If
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Status_Formatted() As String
    Get
      Dim strFormat As String = ""
      ' A value from UserGetFormattedValue wins. When that call returns False, the built-in
      ' mapping below applies.
      If Not Me.UserGetFormattedValue("GroupMemberID_Status", strFormat) Then
        If GroupMemberID_Status Is Nothing Then
          strFormat = ""
        Else
          ' Status is a single-character code. Only A, C, R and W get a caption, and any other
          ' code shows as an empty string.
          Select Case GroupMemberID_Status
            Case "A"
              strFormat = "Active"
            Case "C"
              strFormat = "Cancelled"
            Case "R"
              strFormat = "Requested Cancellation"
            Case "W"
              strFormat = "Waiting List"
            Case Else
              strFormat = ""
          End Select
        End If
      End If
      Return strFormat
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Status_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_Status", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Status", "Status")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Status_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In VB, Nothing = "" is True, so a missing lookup item and an empty status both
            ' hide the field in View mode. The same comparison applies to Part, MemberNo, Notes
            ' and ApplicationRef.
            If GroupMemberID_Status = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "StartDate")>
  Public Overloads ReadOnly Property GroupMemberID_StartDate() As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return GroupMemberID_GroupMemberLK?.StartDate
      End If
    End Get
  End Property

  Public Overloads ReadOnly Property GroupMemberID_StartDate_Formatted() As String
    Get
      Dim strFormat As String = ""
      If Not Me.UserGetFormattedValue("GroupMemberID_StartDate", strFormat) Then
        ' Only a date that has a value is formatted. Without one the result stays "", and the
        ' View-mode rule below hides the field.
        If GroupMemberID_StartDate.HasValue Then
          ' The month abbreviation comes from CurrentUICulture rather than CurrentCulture. Under
          ' English, 01-Jan-2000 gives "01-Jan-00".
          strFormat = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_StartDate)
        End If
      End If
      Return strFormat
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_StartDate_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_StartDate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("StartDate", "Start Date")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_StartDate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an absent start date hides the field. In other modes it stays visible
            ' so a value can be seen as missing.
            If Not GroupMemberID_StartDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "FinishDate")>
  Public Overloads ReadOnly Property GroupMemberID_FinishDate() As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return GroupMemberID_GroupMemberLK?.FinishDate
      End If
    End Get
  End Property

  Public Overloads ReadOnly Property GroupMemberID_FinishDate_Formatted() As String
    Get
      Dim strFormat As String = ""
      If Not Me.UserGetFormattedValue("GroupMemberID_FinishDate", strFormat) Then
        If GroupMemberID_FinishDate.HasValue Then
          ' Same format and culture as the start date.
          strFormat = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_FinishDate)
        End If
      End If
      Return strFormat
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_FinishDate_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_FinishDate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_FinishDate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_FinishDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not GroupMemberID_FinishDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "Subject")>
  Public Overloads ReadOnly Property GroupMemberID_Subject() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Subject is nullable, so a missing lookup item gives Nothing, and its Visible rule uses
        ' HasValue rather than an empty-string test.
        Return GroupMemberID_GroupMemberLK?.Subject
      End If
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Subject_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_Subject", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Subject", "Subject")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Subject_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_Subject")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not GroupMemberID_Subject.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
  Public Overloads ReadOnly Property GroupMemberID_Part() As String 'size:50
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Part Value)"
      Else
        ' Null-conditional access gives Nothing when there is no item. The Visible rule treats
        ' that like "".
        Return GroupMemberID_GroupMemberLK?.Part
      End If
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Part_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_Part", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Part", "Part")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Part_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_Part")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If GroupMemberID_Part = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
  Public Overloads ReadOnly Property GroupMemberID_MemberNo() As String 'size:20
    Get
      If Bootstrapper.isDesignMode Then
        Return "(MemberNo Value)"
      Else
        Return GroupMemberID_GroupMemberLK?.MemberNo
      End If
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_MemberNo_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_MemberNo", strLabel) Then strLabel = EnsembleViewModel.GetTextString("MemberNo", "Member No")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_MemberNo_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_MemberNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If GroupMemberID_MemberNo = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
  Public Overloads ReadOnly Property GroupMemberID_Notes() As String 'size:255
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Notes Value)"
      Else
        Return GroupMemberID_GroupMemberLK?.Notes
      End If
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Notes_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_Notes", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Notes", "Notes")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Notes_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If GroupMemberID_Notes = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "Booker")>
  Public Overloads ReadOnly Property GroupMemberID_Booker() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Booker is nullable and resolves to Nothing when there is no lookup item.
        Return GroupMemberID_GroupMemberLK?.Booker
      End If
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Booker_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_Booker", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Booker", "Booker")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_Booker_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_Booker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not GroupMemberID_Booker.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "LeaveReason")>
  Public Overloads ReadOnly Property GroupMemberID_LeaveReason() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' LeaveReason is nullable, so without a lookup item it is Nothing and is hidden in View
        ' mode.
        Return GroupMemberID_GroupMemberLK?.LeaveReason
      End If
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_LeaveReason_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_LeaveReason", strLabel) Then strLabel = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_LeaveReason_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_LeaveReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not GroupMemberID_LeaveReason.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "ApplicationDateTime")>
  Public Overloads ReadOnly Property GroupMemberID_ApplicationDateTime() As Date 'mapped date [$$$ NOT nullable $$$] 
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Dim lkItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
        ' ApplicationDateTime is not nullable, so Date.MinValue marks that no lookup item was
        ' found. The View-mode visibility rule below keys on that value.
        If lkItem Is Nothing Then Return Date.MinValue
        Return lkItem.ApplicationDateTime
      End If
    End Get
  End Property

  Public Overloads ReadOnly Property GroupMemberID_ApplicationDateTime_Formatted() As String
    Get
      Dim strFormat As String = ""
      If Not Me.UserGetFormattedValue("GroupMemberID_ApplicationDateTime", strFormat) Then
        ' Unlike the nullable dates, this formats whatever the getter returned, with no HasValue
        ' check. In design mode that is 01-Jan-2000, shown as 01-Jan-00.
        strFormat = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_ApplicationDateTime)
      End If
      Return strFormat
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_ApplicationDateTime_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_ApplicationDateTime", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_ApplicationDateTime_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_ApplicationDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Date.MinValue is the no-item marker from the getter, so in View mode the field is
            ' hidden rather than showing that date.
            If GroupMemberID_ApplicationDateTime = Date.MinValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "ApplicationRef", MaxLength:=20)>
  Public Overloads ReadOnly Property GroupMemberID_ApplicationRef() As String 'size:20
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ApplicationRef Value)"
      Else
        ' Resolves to Nothing when there is no lookup item, which the View-mode rule treats like
        ' "".
        Return GroupMemberID_GroupMemberLK?.ApplicationRef
      End If
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_ApplicationRef_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_ApplicationRef", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_ApplicationRef_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_ApplicationRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If GroupMemberID_ApplicationRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "AdditionalInformationForm")>
  Public Overloads ReadOnly Property GroupMemberID_AdditionalInformationForm() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Resolves to Nothing without a lookup item. Visibility tests HasValue.
        Return GroupMemberID_GroupMemberLK?.AdditionalInformationForm
      End If
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_AdditionalInformationForm", strLabel) Then strLabel = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
      Return strLabel
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not GroupMemberID_AdditionalInformationForm.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "AdditionalInformationXML", MaxLength:=10000)>
  Public Overloads ReadOnly Property GroupMemberID_AdditionalInformationXML() As String 'size:10000
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AdditionalInformationXML Value)"
      Else
        Return GroupMemberID_GroupMemberLK?.AdditionalInformationXML
      End If
    End Get
  End Property

  Public Overloads ReadOnly Property GroupMemberID_AdditionalInformationXML_Formatted() As String
    Get
      Dim strFormat As String = ""
      If Not Me.UserGetFormattedValue("GroupMemberID_AdditionalInformationXML", strFormat) Then
        ' The raw XML is passed through CoreFunctions.FormatXMLContent only when
        ' UserGetFormattedValue returns False.
        strFormat = CoreFunctions.FormatXMLContent(GroupMemberID_AdditionalInformationXML)
      End If
      Return strFormat
    End Get
  End Property

  Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Label() As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("GroupMemberID_AdditionalInformationXML", strLabel) Then strLabel = EnsembleViewModel.GetTextString("AdditionalInformationXML", "Additional Information XML")
      Return strLabel
    End Get
  End Property

#End Region 'GroupMemberID Lookup Related

#End Region 'Standard Enabled / Visible / Static Properties

End Class 'GroupMemberBillingViewModel
