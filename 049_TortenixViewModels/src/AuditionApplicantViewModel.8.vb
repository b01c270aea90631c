' Exposes read-only pupil contact fields and debtor account fields on the audition applicant view
' model, mostly as value, label and visibility properties for binding. Every value is read through
' a look-up view model: PupilID_PupilLK for contact data and Debtor_DebtorLK for debtor data. In
' design mode each value returns a fixed placeholder instead. Labels give user code the first
' chance to supply text and otherwise fall back to EnsembleViewModel.GetTextString. Visibility
' asks UserCodeCheckVisibility first, and in its Auto case hides empty values only in View mode;
' everything is recomputed on each get, so results follow whatever the look-ups hold at that
' moment.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class AuditionApplicantViewModel
  Inherits PupilActivityViewModel

#Region "Look-up Properties"

  ''' <summary>
  ''' Debtor look-up view model field; the Debtor_ properties below read through the Debtor_DebtorLK
  ''' member rather than touching this field directly.
  ''' </summary>
  Private m_Debtor_DebtorLK As LKDebtorViewModel

  ''' <summary>
  ''' Decides whether the pupil first-name field is shown, using the same three-way override as the
  ''' contact fields below.
  ''' </summary>
  Public ReadOnly Property PupilID_FirstName_Visible As Boolean
    Get
      ' User code can return Hide or Show to force the result; only Auto leaves the decision to
      ' the view mode and the value.
      Select Case Me.UserCodeCheckVisibility("PupilID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Auto hides the field only when the form is read-only and there is nothing to show, so an
        ' empty field stays visible for entry in any other mode.
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In VB a Nothing string compares equal to "" here, so a missing look-up hides the
            ' field just as an empty name does.
            If PupilID_FirstName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#Region "Contact Details on Pupil"

  ''' <summary>
  ''' Tags the property with table tblContact, column AddressLine1 and a length of 50; the value
  ''' itself is never written from this class.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property PupilID_AddressLine1 As String
    Get
      ' The designer gets a visible placeholder so layouts can be checked without a loaded pupil.
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine1 Value)"
      Else
        ' The null-conditional makes this return Nothing when no pupil look-up is loaded instead
        ' of raising an exception.
        Return PupilID_PupilLK?.AddressLine1
      End If
    End Get
  End Property

  ''' <summary>
  ''' Caption for the address line; recomputed on every read, so a change in user overrides or text
  ''' resources takes effect on the next binding refresh.
  ''' </summary>
  Public ReadOnly Property PupilID_AddressLine1_Label As String
    Get
      ' Starts as "" so the ByRef call below has a defined value to overwrite.
      Dim labelText As String = ""
      If Not UserGetLabelDsc("PupilID_AddressLine1", labelText) Then labelText = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the first address line, keyed by the full property name so user code can target
  ''' this field alone.
  ''' </summary>
  Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' When PupilID_AddressLine1 is Nothing because the look-up is missing, this comparison
            ' is still True and the field hides in View mode.
            If PupilID_AddressLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same contact column pattern as AddressLine1, bound to AddressLine2 with a length of 50.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property PupilID_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine2 Value)"
      Else
        ' Returns Nothing when PupilID_PupilLK is Nothing, which the visibility check below treats
        ' as empty.
        Return PupilID_PupilLK?.AddressLine2
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine2_Label As String
    Get
      Dim labelText As String = ""
      ' The text-store key "AddressLine2" is not prefixed with PupilID_, while the override key
      ' is; override keys are per property, fallback text is per column.
      If Not UserGetLabelDsc("PupilID_AddressLine2", labelText) Then labelText = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a blank second address line is hidden; in any other view mode it stays
            ' visible.
            If PupilID_AddressLine2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Town column of tblContact, length 50.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property PupilID_Town As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Town Value)"
      Else
        ' Read straight from the pupil look-up on each get; nothing here caches the town.
        Return PupilID_PupilLK?.Town
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Town_Label As String
    Get
      Dim labelText As String = ""
      ' Default text "Town" is used only if neither user code nor the text store supplies a
      ' caption.
      If Not UserGetLabelDsc("PupilID_Town", labelText) Then labelText = EnsembleViewModel.GetTextString("Town", "Town")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property PupilID_Town_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Empty or missing town hides the row only while viewing.
            If PupilID_Town = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' County column of tblContact, length 50.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property PupilID_County As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(County Value)"
      Else
        ' Nothing when there is no pupil look-up, so bindings show blank rather than failing.
        Return PupilID_PupilLK?.County
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_County_Label As String
    Get
      Dim labelText As String = ""
      ' Override key PupilID_County, fallback key County with default text County.
      If Not UserGetLabelDsc("PupilID_County", labelText) Then labelText = EnsembleViewModel.GetTextString("County", "County")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property PupilID_County_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Same View-mode emptiness rule as the other string fields.
            If PupilID_County = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' PostCode column with a length of 10, shorter than the other address lines.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property PupilID_PostCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PostCode Value)"
      Else
        ' Value flows from the pupil look-up unchanged; no formatting or trimming is applied.
        Return PupilID_PupilLK?.PostCode
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_PostCode_Label As String
    Get
      Dim labelText As String = ""
      ' Default caption "Post Code" is split into two words although the key is PostCode.
      If Not UserGetLabelDsc("PupilID_PostCode", labelText) Then labelText = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the post code, keyed as PupilID_PostCode for user overrides.
  ''' </summary>
  Public ReadOnly Property PupilID_PostCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when the post code is Nothing or "".
            If PupilID_PostCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' CountryCode column with a length of 3.
  ''' </summary>
  <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property PupilID_CountryCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CountryCode Value)"
      Else
        ' Returned as stored by the pupil look-up; no name lookup for the code happens here.
        Return PupilID_PupilLK?.CountryCode
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_CountryCode_Label As String
    Get
      Dim labelText As String = ""
      ' Fallback caption "Country Code" when no user label exists.
      If Not UserGetLabelDsc("PupilID_CountryCode", labelText) Then labelText = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_CountryCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Blank country code hides in View mode only.
            If PupilID_CountryCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Email column of tblContact, length 100.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property PupilID_Email As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Email Value)"
      Else
        ' Nothing when no pupil look-up is present.
        Return PupilID_PupilLK?.Email
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Email_Label As String
    Get
      Dim labelText As String = ""
      ' User code can rename the email caption through the PupilID_Email key.
      If Not UserGetLabelDsc("PupilID_Email", labelText) Then labelText = EnsembleViewModel.GetTextString("Email", "Email")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property PupilID_Email_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Empty email hides the row while viewing.
            If PupilID_Email = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' First mobile number, column Mobile1, length 20.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property PupilID_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Mobile1 Value)"
      Else
        ' Read through the pupil look-up each time it is bound.
        Return PupilID_PupilLK?.Mobile1
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Mobile1_Label As String
    Get
      Dim labelText As String = ""
      ' Default caption "Mobile 1" with key Mobile1.
      If Not UserGetLabelDsc("PupilID_Mobile1", labelText) Then labelText = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Blank mobile number is hidden in View mode, shown otherwise.
            If PupilID_Mobile1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' First land line, column LandLine1, length 20.
  ''' </summary>
  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property PupilID_LandLine1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LandLine1 Value)"
      Else
        ' Returns Nothing with no look-up loaded.
        Return PupilID_PupilLK?.LandLine1
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_LandLine1_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("PupilID_LandLine1", labelText) Then labelText = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Same View-mode emptiness rule applied to the land line.
            If PupilID_LandLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Nullable Guid from the ZendevioContactID column; no MaxLength is given since it is not text.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property PupilID_ZendevioContactID As Guid?
    Get
      ' Design mode returns a parsed placeholder Guid so the designer has a non-null value.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' A missing look-up or a missing stored id both give a Guid? with no value.
        Return PupilID_PupilLK?.ZendevioContactID
      End If
    End Get
  End Property

  ''' <summary>
  ''' Caption for the contact id, default text "Zendevio Contact ID".
  ''' </summary>
  Public ReadOnly Property PupilID_ZendevioContactID_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("PupilID_ZendevioContactID", labelText) Then labelText = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
    Get
      ' Visibility for the Guid field; emptiness is tested with HasValue instead of a string
      ' comparison.
      Select Case Me.UserCodeCheckVisibility("PupilID_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode the field hides when the nullable Guid has no value, whether from a
            ' missing look-up or an absent id.
            If Not PupilID_ZendevioContactID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean BlockAllCommunication column; not nullable here, so a missing look-up needs a default.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' If the look-up is Nothing the null-conditional gives a null Boolean?, and If(..., False)
        ' turns that into False, so no look-up reads as communication not blocked.
        Return If(PupilID_PupilLK?.BlockAllCommunication, False)
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("PupilID_BlockAllCommunication", labelText) Then labelText = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the flag, still subject to user Hide or Show.
  ''' </summary>
  Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' A Boolean always has a value, so Auto returns True in View mode and in every other
          ' mode alike.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Archive column taken from tblPupil, unlike the contact fields above which come from
  ''' tblContact.
  ''' </summary>
  <VSEditor("tblPupil", "Archive")>
  Public ReadOnly Property PupilID_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' Reads False when the pupil look-up is absent, the same defaulting as the communication
        ' flag.
        Return If(PupilID_PupilLK?.Archive, False)
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Archive_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("PupilID_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Archive visibility follows the Boolean rule: Auto never hides it.
  ''' </summary>
  Public ReadOnly Property PupilID_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' No emptiness test for a Boolean, so Auto shows the flag whether viewing or editing.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "Debtor Details"

  ''' <summary>
  ''' Debtor display name for captions or headers; it has no VSEditor tag, label or visibility
  ''' property.
  ''' </summary>
  Public ReadOnly Property Debtor_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Nothing when Debtor_DebtorLK is Nothing.
        Return Debtor_DebtorLK?.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' AccountNo column of tblDebtor, length 30.
  ''' </summary>
  <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
  Public ReadOnly Property Debtor_AccountNo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AccountNo Value)"
      Else
        ' Taken from the debtor look-up on every get.
        Return Debtor_DebtorLK?.AccountNo
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_AccountNo_Label As String
    Get
      Dim labelText As String = ""
      ' Fallback caption "Account No" under key AccountNo.
      If Not UserGetLabelDsc("Debtor_AccountNo", labelText) Then labelText = EnsembleViewModel.GetTextString("AccountNo", "Account No")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the account number, keyed Debtor_AccountNo for user overrides.
  ''' </summary>
  Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_AccountNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Missing debtor look-up or blank account number hides the field in View mode.
            If Debtor_AccountNo = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Single-character DebtorStatus code, length 1; the _Formatted property turns it into text.
  ''' </summary>
  <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
  Public ReadOnly Property Debtor_DebtorStatus As String
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode returns "C", which the formatter below shows as "Closed".
        Return "C"
      Else
        Return Debtor_DebtorLK?.DebtorStatus
      End If
    End Get
  End Property

  ''' <summary>
  ''' Display text for the status code; user code can supply its own text first.
  ''' </summary>
  Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
    Get
      Dim formattedValue As String = ""
      ' UserGetFormattedValue returns True when user code has set formattedValue, in which case
      ' the built-in mapping is skipped.
      If Not UserGetFormattedValue("Debtor_DebtorStatus", formattedValue) Then
        ' A Nothing status, as when no debtor look-up is loaded, maps to "".
        If Debtor_DebtorStatus Is Nothing Then
          formattedValue = ""
        Else
          ' Maps the code to a word: "C" gives "Closed", "H" gives "Held", "N" gives "Normal".
          Select Case Debtor_DebtorStatus
            Case "C"
              formattedValue = "Closed"
            Case "H"
              formattedValue = "Held"
            Case "N"
              formattedValue = "Normal"
            ' Any other code, including "", shows as blank rather than as the raw code.
            Case Else
              formattedValue = ""
          End Select
        End If
      End If
      Return formattedValue
    End Get
  End Property

  ''' <summary>
  ''' Caption for the status, default text "Debtor Status".
  ''' </summary>
  Public ReadOnly Property Debtor_DebtorStatus_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Debtor_DebtorStatus", labelText) Then labelText = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Tests the raw code, not the formatted text, so an unrecognised code such as "X" is
            ' still shown in View mode even though its formatted text is "".
            If Debtor_DebtorStatus = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean DebtAllowance column of tblDebtor.
  ''' </summary>
  <VSEditor("tblDebtor", "DebtAllowance")>
  Public ReadOnly Property Debtor_DebtAllowance As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' False when no debtor look-up is loaded.
        Return If(Debtor_DebtorLK?.DebtAllowance, False)
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowance_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Debtor_DebtAllowance", labelText) Then labelText = EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Boolean field, so Auto never hides it.
  ''' </summary>
  Public ReadOnly Property Debtor_DebtAllowance_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowance")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' Both branches of Auto return True for this Boolean.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Nullable date from the DebtAllowanceDate column.
  ''' </summary>
  <VSEditor("tblDebtor", "DebtAllowanceDate")>
  Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' No value when the debtor look-up is missing or the stored date is empty.
        Return Debtor_DebtorLK?.DebtAllowanceDate
      End If
    End Get
  End Property

  ''' <summary>
  ''' Date as display text; user-formatted text wins, otherwise a short day-month-year pattern.
  ''' </summary>
  Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
    Get
      Dim formattedValue As String = ""
      ' If user code supplies text, the culture-based format below is not applied.
      If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", formattedValue) Then
        ' Formats with the current UI culture, so month names follow the user's language; for
        ' example day 7 of February gives "07-Feb-" followed by a two-digit year in English. With
        ' no date the result stays "".
        If Debtor_DebtAllowanceDate.HasValue Then formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
      End If
      Return formattedValue
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
    Get
      Dim labelText As String = ""
      If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", labelText) Then labelText = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the allowance date, tested by HasValue rather than by the formatted text.
  ''' </summary>
  Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A date with no value hides in View mode; user text from UserGetFormattedValue does
            ' not affect this test.
            If Not Debtor_DebtAllowanceDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Free-text notes, column DebtAllowanceNotes, length 4000.
  ''' </summary>
  <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
  Public ReadOnly Property Debtor_DebtAllowanceNotes As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DebtAllowanceNotes Value)"
      Else
        ' Nothing when no debtor look-up is loaded.
        Return Debtor_DebtorLK?.DebtAllowanceNotes
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
    Get
      Dim labelText As String = ""
      ' Fallback caption "Debt Allowance Notes".
      If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", labelText) Then labelText = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Blank notes hide in View mode only.
            If Debtor_DebtAllowanceNotes = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Direct-debit sort code column, length 8.
  ''' </summary>
  <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
  Public ReadOnly Property Debtor_DDSortCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DDSortCode Value)"
      Else
        ' Returned as stored; no separators are added or removed here.
        Return Debtor_DebtorLK?.DDSortCode
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DDSortCode_Label As String
    Get
      Dim labelText As String = ""
      ' Default text "DDSort Code" is used verbatim when no override or text entry exists.
      If Not UserGetLabelDsc("Debtor_DDSortCode", labelText) Then labelText = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DDSortCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Blank sort code hides while viewing.
            If Debtor_DDSortCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Direct-debit account number column, length 8.
  ''' </summary>
  <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
  Public ReadOnly Property Debtor_DDAccountNo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DDAccountNo Value)"
      Else
        ' Nothing when Debtor_DebtorLK is Nothing.
        Return Debtor_DebtorLK?.DDAccountNo
      End If
    End Get
  End Property

  ''' <summary>
  ''' Caption for the direct-debit account number.
  ''' </summary>
  Public ReadOnly Property Debtor_DDAccountNo_Label As String
    Get
      Dim labelText As String = ""
      ' Override key Debtor_DDAccountNo, fallback key DDAccountNo with default text "DDAccount
      ' No".
      If Not UserGetLabelDsc("Debtor_DDAccountNo", labelText) Then labelText = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
      Return labelText
    End Get
  End Property

#End Region

#End Region

End Class
