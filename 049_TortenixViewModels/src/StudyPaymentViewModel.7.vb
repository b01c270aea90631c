' Exposes read-only display properties on the payment view model that project fields from two
' looked-up records: a study-member lookup and a card-transaction lookup. A form can bind to these
' properties directly. Each field follows one chain: the value property reads from the lookup
' object, returning a fixed placeholder in design mode and an empty default when the lookup is
' Nothing. Optional _Formatted, _Label and _Visible companions then let user code override
' formatting, caption and visibility before built-in rules apply. The card-transaction lookup is
' cached in a private field and loaded in the background when the stored CardTransaction key no
' longer matches it, so dependent properties can read Nothing or defaults until that field catches
' up. Assigning the lookup writes its ID back into CardTransaction and flags the record, or its
' parent collection, as modified.
Imports System.Data.SqlClient

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.Models

Partial Public Class StudyPaymentViewModel
  Inherits ListModifyItemBaseViewModel

  ' LKStudyMember StudyMember.

  Public ReadOnly Property StudyMember_AcceptDate_Formatted As String
    Get
      ' Starts as an empty string so a missing date yields "" rather than Nothing, which keeps
      ' bound text controls blank.
      Dim result As String = ""
      ' User code gets the first say: when UserGetFormattedValue returns True, whatever it placed
      ' in result is returned as is and the built-in date format below is skipped.
      If Not Me.UserGetFormattedValue("StudyMember_AcceptDate", result) Then
        If StudyMember_AcceptDate.HasValue Then
          ' The pattern gives a two-digit day, the abbreviated month name and a two-digit year
          ' joined by hyphens; the month text follows CurrentUICulture, not CurrentCulture.
          result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_AcceptDate)
        End If
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' A user-supplied caption wins; otherwise GetTextString is asked for the AcceptDate text, with
  ''' the English words as the fallback default.
  ''' </summary>
  Public ReadOnly Property StudyMember_AcceptDate_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("StudyMember_AcceptDate", result) Then
        result = EnsembleViewModel.GetTextString("AcceptDate", "Accept Date")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_AcceptDate_Visible As Boolean
    Get
      ' Resolution order: an explicit Hidden or Visible from user code is final, Default falls
      ' through to the built-in rule, and any other enum value hides the field.
      Select Case Me.UserCodeCheckVisibility("StudyMember_AcceptDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Emptiness only matters in View mode, where a read-only form hides a blank field; other
          ' modes keep it shown so it can be seen while editing. For example, with no accept date,
          ' View gives False and Edit gives True.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not StudyMember_AcceptDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The value comes from the study-member lookup. Design mode returns placeholder text so
  ''' designers show a sample, and a missing lookup gives Nothing, which the _Visible rule treats as
  ''' empty.
  ''' </summary>
  <VSEditor("tblStudyMember", "OfferInfo", MaxLength:=10000)>
  Public ReadOnly Property StudyMember_OfferInfo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(OfferInfo Value)"
      Else
        ' The lookup is read once into a local so the Nothing check and the member access use the
        ' same object.
        Dim item As LKStudyMemberViewModel = StudyMember_StudyMemberLK
        If item Is Nothing Then
          Return Nothing
        Else
          Return item.OfferInfo
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property StudyMember_OfferInfo_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("StudyMember_OfferInfo", result) Then
        result = EnsembleViewModel.GetTextString("OfferInfo", "Offer Info")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_OfferInfo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StudyMember_OfferInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In VB a string compared with "" is also equal when it is Nothing, so this hides the
            ' field both when no lookup is loaded and when OfferInfo is blank.
            If StudyMember_OfferInfo = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This property is nullable, so a lookup without a change request, or no lookup at all, gives no
  ''' value instead of a default date.
  ''' </summary>
  <VSEditor("tblStudyMember", "ChangeRequestDate")>
  Public ReadOnly Property StudyMember_ChangeRequestDate As Date?
    Get
      Dim result As Date?
      If Bootstrapper.isDesignMode Then
        ' Design mode gets a fixed sample value through CDate so the designer has a date to
        ' format.
        result = CDate("01-Jan-2000")
      Else
        Dim item As LKStudyMemberViewModel = StudyMember_StudyMemberLK
        If item Is Nothing Then
          result = Nothing
        Else
          result = item.ChangeRequestDate
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_ChangeRequestDate_Formatted As String
    Get
      Dim result As String = ""
      If Not Me.UserGetFormattedValue("StudyMember_ChangeRequestDate", result) Then
        ' The HasValue guard leaves result as "" when there is no change request, so nothing is
        ' formatted.
        If StudyMember_ChangeRequestDate.HasValue Then
          result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_ChangeRequestDate)
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_ChangeRequestDate_Label As String
    Get
      Dim result As String = ""
      ' Same fallback pattern as the other labels: an override through UserGetLabelDsc, otherwise
      ' the ChangeRequestDate text entry with English default wording.
      If Not Me.UserGetLabelDsc("StudyMember_ChangeRequestDate", result) Then
        result = EnsembleViewModel.GetTextString("ChangeRequestDate", "Change Request Date")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_ChangeRequestDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StudyMember_ChangeRequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an absent change-request date hides the field; in other modes it stays
            ' visible.
            If Not StudyMember_ChangeRequestDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Long free text of up to 10000 characters per the attribute, read straight from the lookup;
  ''' Nothing when no lookup is loaded.
  ''' </summary>
  <VSEditor("tblStudyMember", "ChangeRequestInfo", MaxLength:=10000)>
  Public ReadOnly Property StudyMember_ChangeRequestInfo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ChangeRequestInfo Value)"
      Else
        Dim item As LKStudyMemberViewModel = StudyMember_StudyMemberLK
        If item Is Nothing Then
          Return Nothing
        Else
          Return item.ChangeRequestInfo
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property StudyMember_ChangeRequestInfo_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("StudyMember_ChangeRequestInfo", result) Then
        result = EnsembleViewModel.GetTextString("ChangeRequestInfo", "Change Request Info")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_ChangeRequestInfo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StudyMember_ChangeRequestInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Nothing and "" both count as empty here, so View mode hides the field in either
            ' case.
            If StudyMember_ChangeRequestInfo = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This nullable Guid is passed through from the lookup. It is Nothing both when no lookup is
  ''' loaded and when the lookup holds no value, so the _Visible rule cannot tell those two cases
  ''' apart.
  ''' </summary>
  <VSEditor("tblStudyMember", "PreviousStudyMember")>
  Public ReadOnly Property StudyMember_PreviousStudyMember As Guid?
    Get
      Dim result As Guid?
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim item As LKStudyMemberViewModel = StudyMember_StudyMemberLK
        If item Is Nothing Then
          result = Nothing
        Else
          result = item.PreviousStudyMember
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_PreviousStudyMember_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("StudyMember_PreviousStudyMember", result) Then
        result = EnsembleViewModel.GetTextString("PreviousStudyMember", "Previous Study Member")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_PreviousStudyMember_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StudyMember_PreviousStudyMember")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode the field is hidden whenever the Guid? has no value, regardless of
            ' which of the two causes applies.
            If Not StudyMember_PreviousStudyMember.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute points at the study table rather than the study-member table, yet the value is
  ''' still read through the same study-member lookup as every other StudyMember_ field.
  ''' </summary>
  <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
  Public ReadOnly Property StudyMember_StudyDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(StudyDsc Value)"
      Else
        Dim item As LKStudyMemberViewModel = StudyMember_StudyMemberLK
        If item Is Nothing Then
          Return Nothing
        Else
          Return item.StudyDsc
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property StudyMember_StudyDsc_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("StudyMember_StudyDsc", result) Then
        ' The text key is StudyDsc, but the English fallback caption is just "Study".
        result = EnsembleViewModel.GetTextString("StudyDsc", "Study")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_StudyDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StudyMember_StudyDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If StudyMember_StudyDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This is a non-nullable Guid, so a missing lookup yields Guid.Empty rather than Nothing.
  ''' </summary>
  <VSEditor("tblStudy", "ServiceType")>
  Public ReadOnly Property StudyMember_ServiceType As Guid
    Get
      Dim result As Guid
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim item As LKStudyMemberViewModel = StudyMember_StudyMemberLK
        If item Is Nothing Then
          result = Guid.Empty
        Else
          result = item.ServiceType
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_ServiceType_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("StudyMember_ServiceType", result) Then
        result = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_ServiceType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StudyMember_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Both paths return True, so under Default this field shows in every mode, including
          ' View with no lookup loaded.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Up to 30 characters per the attribute; passed through unchanged and Nothing when the lookup is
  ''' absent.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property StudyMember_FirstName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FirstName Value)"
      Else
        Dim item As LKStudyMemberViewModel = StudyMember_StudyMemberLK
        If item Is Nothing Then
          Return Nothing
        Else
          Return item.FirstName
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property StudyMember_FirstName_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("StudyMember_FirstName", result) Then
        result = EnsembleViewModel.GetTextString("FirstName", "First Name")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_FirstName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StudyMember_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A Nothing first name, from a missing lookup, counts as equal to "" and is hidden in
            ' View mode.
            If StudyMember_FirstName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same pass-through as FirstName, with the same 30-character limit and the same Nothing result
  ''' when no lookup is loaded.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property StudyMember_LastName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      Else
        Dim item As LKStudyMemberViewModel = StudyMember_StudyMemberLK
        If item Is Nothing Then
          Return Nothing
        Else
          Return item.LastName
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property StudyMember_LastName_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("StudyMember_LastName", result) Then
        result = EnsembleViewModel.GetTextString("LastName", "Last Name")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_LastName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StudyMember_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when blank or when no lookup is loaded.
            If StudyMember_LastName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A missing lookup reads as False, the same as a contact whose flag is off, so callers cannot
  ''' distinguish those two cases from this property alone.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property StudyMember_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Dim item As LKStudyMemberViewModel = StudyMember_StudyMemberLK
        If item Is Nothing Then
          Return False
        Else
          Return item.BlockAllCommunication
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property StudyMember_BlockAllCommunication_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("StudyMember_BlockAllCommunication", result) Then
        result = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_BlockAllCommunication_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StudyMember_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' A Boolean has no empty state here, so under Default the checkbox field is shown in
          ' every mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Design mode gives 1 so the formatted currency has a visible sample. A missing lookup gives 0,
  ''' which the _Visible rule hides in View mode.
  ''' </summary>
  <VSEditor("", "TransValue")>
  Public ReadOnly Property StudyMember_TransValue As Decimal
    Get
      Dim result As Decimal
      If Bootstrapper.isDesignMode Then
        result = 1D
      Else
        Dim item As LKStudyMemberViewModel = StudyMember_StudyMemberLK
        If item Is Nothing Then
          result = 0D
        Else
          result = item.TransValue
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_TransValue_Formatted As String
    Get
      Dim result As String = ""
      If Not Me.UserGetFormattedValue("StudyMember_TransValue", result) Then
        ' No format provider is passed, so the thread's CurrentCulture currency pattern is used,
        ' unlike the date fields, which pass CurrentUICulture. Under en-US, 1234.5 becomes
        ' $1,234.50.
        result = String.Format("{0:c}", StudyMember_TransValue)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_TransValue_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("StudyMember_TransValue", result) Then
        ' Uses the same TransValue text key as CardTransaction_TransValue_Label, so editing that
        ' text entry renames both captions.
        result = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_TransValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StudyMember_TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Zero counts as empty: in View mode a value of 0 hides the field, while values such
            ' as -5 or 12.50 stay visible.
            If StudyMember_TransValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Read from the same study-member lookup as TransValue, with the same defaults: 1 in design mode
  ''' and 0 when no lookup is loaded.
  ''' </summary>
  <VSEditor("", "PaidValue")>
  Public ReadOnly Property StudyMember_PaidValue As Decimal
    Get
      Dim result As Decimal
      If Bootstrapper.isDesignMode Then
        result = 1D
      Else
        Dim item As LKStudyMemberViewModel = StudyMember_StudyMemberLK
        If item Is Nothing Then
          result = 0D
        Else
          result = item.PaidValue
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_PaidValue_Formatted As String
    Get
      Dim result As String = ""
      If Not Me.UserGetFormattedValue("StudyMember_PaidValue", result) Then
        ' Formatted in the current culture's currency pattern unless user code supplied its own
        ' text first.
        result = String.Format("{0:c}", StudyMember_PaidValue)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_PaidValue_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("StudyMember_PaidValue", result) Then
        result = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StudyMember_PaidValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StudyMember_PaidValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A paid value of exactly 0 is hidden in View mode, so an unpaid member shows no paid
            ' field there.
            If StudyMember_PaidValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ' LKCardTransaction CardTransaction.

  Public Property CardTransaction_CardTransactionLK As LKCardTransactionViewModel
    Get
      ' The cache is only checked when a key is set; with CardTransaction empty, the getter simply
      ' returns whatever object the field holds.
      If Me.CardTransaction.HasValue Then
        ' A reload is needed when nothing is cached or the cached item belongs to a different key.
        ' For example, if the key changes from A to B while an item with ID A is cached, the IDs
        ' differ and a load starts.
        If Me.m_CardTransaction_CardTransactionLK Is Nothing OrElse Me.m_CardTransaction_CardTransactionLK.ID <> Me.CardTransaction Then
          ' The load runs on the thread pool and this getter does not wait for it. The current
          ' read therefore returns the field as it stands, which may be Nothing or the item for
          ' the previous key, and every CardTransaction_* property below inherits that result.
          Task.Run(Function() EnsureCardTransaction_CardTransactionLKLoaded())
        End If
      End If
      ' The result can lag the key, so dependent values may change once the field is replaced.
      Return Me.m_CardTransaction_CardTransactionLK
    End Get
    Set(value As LKCardTransactionViewModel)
      ' The field is stored first even when value is Nothing; assigning Nothing leaves
      ' CardTransaction unchanged and marks nothing as modified.
      Me.m_CardTransaction_CardTransactionLK = value
      ' The key is written back only when it actually differs. With key A, assigning an item whose
      ' ID is B sets CardTransaction to B and flags a change; assigning an item whose ID already
      ' equals A only replaces the cached object.
      If Me.m_CardTransaction_CardTransactionLK IsNot Nothing AndAlso (Not Me.CardTransaction.HasValue OrElse Me.CardTransaction <> Me.m_CardTransaction_CardTransactionLK.ID) Then
        Me.CardTransaction = Me.m_CardTransaction_CardTransactionLK.ID
        ' An attached item records the change on its ParentCollection; a detached one flags
        ' itself.
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Has no editor attribute or label; it passes the lookup's DisplayName through and returns
  ''' Nothing until a lookup is available.
  ''' </summary>
  Public ReadOnly Property CardTransaction_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Reading the lookup property here can itself trigger the background load described above.
        Dim item As LKCardTransactionViewModel = CardTransaction_CardTransactionLK
        If item Is Nothing Then
          Return Nothing
        Else
          Return item.DisplayName
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' This is a non-nullable Guid, so Guid.Empty stands in when no lookup is loaded.
  ''' </summary>
  <VSEditor("tblCardTransaction", "Debtor")>
  Public ReadOnly Property CardTransaction_Debtor As Guid
    Get
      Dim result As Guid
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim item As LKCardTransactionViewModel = CardTransaction_CardTransactionLK
        If item Is Nothing Then
          result = Guid.Empty
        Else
          result = item.Debtor
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction_Debtor_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction_Debtor", result) Then
        result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction_Debtor_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Both paths return True, so under Default the debtor field is never hidden.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This is a plain Date, so a missing lookup is signalled with Date.MinValue; the _Visible rule
  ''' below uses that same value to mean empty.
  ''' </summary>
  <VSEditor("tblCardTransaction", "TransDate")>
  Public ReadOnly Property CardTransaction_TransDate As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Dim item As LKCardTransactionViewModel = CardTransaction_CardTransactionLK
        If item Is Nothing Then
          Return Date.MinValue
        Else
          Return item.TransDate
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction_TransDate_Formatted As String
    Get
      Dim result As String = ""
      If Not Me.UserGetFormattedValue("CardTransaction_TransDate", result) Then
        ' Because the value is a plain Date, this branch formats whatever it holds, including
        ' Date.MinValue when no lookup is loaded, using the UI culture's month names.
        result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction_TransDate)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction_TransDate_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction_TransDate", result) Then
        result = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction_TransDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction_TransDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Date.MinValue is the empty marker in View mode, matching the default returned when
            ' the lookup is absent.
            If CardTransaction_TransDate = Date.MinValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Design mode gives 1 and a missing lookup gives 0, the same defaults as the study-member
  ''' values.
  ''' </summary>
  <VSEditor("tblCardTransaction", "TransValue")>
  Public ReadOnly Property CardTransaction_TransValue As Decimal
    Get
      Dim result As Decimal
      If Bootstrapper.isDesignMode Then
        result = 1D
      Else
        Dim item As LKCardTransactionViewModel = CardTransaction_CardTransactionLK
        If item Is Nothing Then
          result = 0D
        Else
          result = item.TransValue
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction_TransValue_Formatted As String
    Get
      Dim result As String = ""
      If Not Me.UserGetFormattedValue("CardTransaction_TransValue", result) Then
        ' Currency text from CurrentCulture; for example, 0 from a missing lookup still formats,
        ' as $0.00 under en-US.
        result = String.Format("{0:c}", CardTransaction_TransValue)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction_TransValue_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction_TransValue", result) Then
        result = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction_TransValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction_TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A zero transaction value, whether real or from a missing lookup, is hidden in View
            ' mode.
            If CardTransaction_TransValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This is a non-nullable Guid, so Guid.Empty is returned when no lookup is loaded.
  ''' </summary>
  <VSEditor("tblCardTransaction", "InvoiceTransID")>
  Public ReadOnly Property CardTransaction_InvoiceTransID As Guid
    Get
      Dim result As Guid
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim item As LKCardTransactionViewModel = CardTransaction_CardTransactionLK
        If item Is Nothing Then
          result = Guid.Empty
        Else
          result = item.InvoiceTransID
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction_InvoiceTransID_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction_InvoiceTransID", result) Then
        result = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction_InvoiceTransID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction_InvoiceTransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Both paths return True, so under Default this field is shown in every mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A reference string of up to 100 characters per the attribute; Nothing when the lookup is
  ''' absent.
  ''' </summary>
  <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
  Public ReadOnly Property CardTransaction_CardTransRef As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CardTransRef Value)"
      Else
        Dim item As LKCardTransactionViewModel = CardTransaction_CardTransactionLK
        If item Is Nothing Then
          Return Nothing
        Else
          Return item.CardTransRef
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction_CardTransRef_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction_CardTransRef", result) Then
        result = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction_CardTransRef_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction_CardTransRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Nothing or "" hides the reference in View mode.
            If CardTransaction_CardTransRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Up to 50 characters per the attribute, passed through from the card-transaction lookup;
  ''' Nothing until a lookup is available.
  ''' </summary>
  <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
  Public ReadOnly Property CardTransaction_AuthorisationCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AuthorisationCode Value)"
      Else
        Dim item As LKCardTransactionViewModel = CardTransaction_CardTransactionLK
        If item Is Nothing Then
          Return Nothing
        Else
          Return item.AuthorisationCode
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction_AuthorisationCode_Label As String
    Get
      Dim result As String = ""
      ' Follows the same label fallback: a user override first, otherwise the AuthorisationCode
      ' text entry with English default wording.
      If Not Me.UserGetLabelDsc("CardTransaction_AuthorisationCode", result) Then
        result = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
      End If
      Return result
    End Get
  End Property
End Class
