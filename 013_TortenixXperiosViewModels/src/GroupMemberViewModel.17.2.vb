' Exposes the linked audition applicant record as read-only properties for binding, reading each
' value through InviteAuditionApplicant_AuditionApplicantLK with null-conditional access. Each
' field gets up to four related properties: the value itself, a display string, a label and a
' visibility flag, and the last three call back into the value getter. Formatted and label getters
' first let the UserGetFormattedValue or UserGetLabelDsc hook supply the text and only fall back
' to built-in formatting or a language lookup when the hook returns False. Visibility getters ask
' UserCodeCheckVisibility first and, only in Auto mode with ViewMode set to List, hide fields
' whose value is empty. In design mode the value getters return fixed placeholder values, so
' designers render without a loaded record.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class GroupMemberViewModel 

#Region "Fields: InviteAuditionApplicant.tblAuditionApplicant"

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.VATRate"

  ''' <summary>
  ''' Display text for the VAT rate, either from the formatting hook or the rate's default string
  ''' form.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_VATRate_Formatted As String
    Get
      ' Starts empty so that the result is a defined string even if the hook returns True without
      ' filling it.
      Dim strResult As String = ""
      ' When the hook returns True, whatever strResult holds after the call is returned unchanged
      ' and the default formatting below is skipped.
      If Not Me.UserGetFormattedValue("InviteAuditionApplicant_VATRate", strResult) Then
        ' No format specifier is given, so the interpolation uses the rate's plain ToString output
        ' under the current culture, with no percent sign or fixed decimals.
        strResult = $"{Me.InviteAuditionApplicant_VATRate}"
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Caption for the VAT rate field; the label hook takes priority and the language lookup is the
  ''' fallback.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_VATRate_Label As String
    Get
      Dim strResult As String = ""
      ' The key passed to the hook is the full property prefix, not the bare column name, so hook
      ' code must match on "InviteAuditionApplicant_VATRate".
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_VATRate", strResult) Then
        ' Looked up by the key "VATRate", with "VATRate" also passed as the second argument, so
        ' the caption has no space, unlike most labels below.
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("VATRate", "VATRate")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Decides whether the VAT rate control is shown. Every visibility getter in this class follows
  ''' the same three-way rule, keyed by the property prefix.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_VATRate_Visible As Boolean
    Get
      ' The hook result decides first: an explicit No or Yes wins regardless of view mode or
      ' value.
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        ' Auto defers to the data, but only in list view; in any other view mode Auto always shows
        ' the field.
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' A zero rate hides the column in list rows. For example, rate 0 in List mode gives
            ' False, while rate 0 in a detail view gives True.
            If Me.InviteAuditionApplicant_VATRate = 0 Then
              Return False
            End If
          End If
          Return True
        ' Any enum value other than No, Yes or Auto hides the field rather than showing it.
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.VATRate

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.GoodsValue"

  ''' <summary>
  ''' The attribute ties the property to the GoodsValue column of tblAuditionApplicant for the
  ''' editor.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "GoodsValue")>
  Public ReadOnly Property InviteAuditionApplicant_GoodsValue As Decimal
    Get
      ' Design mode short-circuits before the lookup object is touched, so designers see 1 without
      ' needing a record.
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If
      ' The null-conditional read produces a nullable Decimal, which is then returned through this
      ' property's non-nullable Decimal type.
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.GoodsValue
    End Get
  End Property

  ''' <summary>
  ''' Currency text for the goods value unless the formatting hook supplies its own.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_GoodsValue_Formatted As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetFormattedValue("InviteAuditionApplicant_GoodsValue", strResult) Then
        ' The "c" specifier uses the current culture's currency symbol and decimals; for example,
        ' 1234.5 under en-US becomes "$1,234.50".
        strResult = $"{Me.InviteAuditionApplicant_GoodsValue:c}"
      End If
      Return strResult
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_GoodsValue_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_GoodsValue", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Same rule as the VAT rate visibility, with zero as the empty case.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_GoodsValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_GoodsValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' Compared against Decimal.Zero, so only an exact zero hides the column; 0.001 still
            ' shows.
            If Me.InviteAuditionApplicant_GoodsValue = Decimal.Zero Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.GoodsValue

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.VATValue"

  ''' <summary>
  ''' VAT amount taken from the linked record, mapped to the VATValue column for the editor.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "VATValue")>
  Public ReadOnly Property InviteAuditionApplicant_VATValue As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If
      ' Read the same way as GoodsValue: a nullable result from the null-conditional access
      ' returned as Decimal.
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.VATValue
    End Get
  End Property

  ''' <summary>
  ''' Currency text for the VAT amount; unlike the VAT rate, this one uses the "c" specifier.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_VATValue_Formatted As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetFormattedValue("InviteAuditionApplicant_VATValue", strResult) Then
        ' Uses the current culture's currency format, the same as GoodsValue, so both amounts line
        ' up in a grid.
        strResult = $"{Me.InviteAuditionApplicant_VATValue:c}"
      End If
      Return strResult
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_VATValue_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_VATValue", strResult) Then
        ' The fallback caption is "VATValue" without a space, matching the VAT rate label rather
        ' than the spaced captions.
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("VATValue", "VATValue")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Hides a zero VAT amount in list rows when the hook answers Auto.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_VATValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_VATValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If Me.InviteAuditionApplicant_VATValue = Decimal.Zero Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.VATValue

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.InterestSource"

  ''' <summary>
  ''' Reference to the linked record's interest source, held as a nullable Guid, so no formatted
  ''' text is produced for it.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "InterestSource")>
  Public ReadOnly Property InviteAuditionApplicant_InterestSource As Guid?
    Get
      ' Returns a fixed Guid in design mode; because it is not Nothing, Auto visibility in list
      ' view still shows the field in the designer.
      If Bootstrapper.IsDesignMode Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      ' When the lookup object is Nothing, the null-conditional access yields Nothing, which the
      ' nullable Guid carries through unchanged.
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.InterestSource
    End Get
  End Property

  ''' <summary>
  ''' The caption is the only text this class provides for the interest source, as it has no
  ''' Formatted property.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_InterestSource_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_InterestSource", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' For Guid fields, the empty case in list view is Nothing rather than a zero value.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_InterestSource_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_InterestSource")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' Nothing covers both an unset column and a missing lookup object, so either hides the
            ' column in List mode.
            If Me.InviteAuditionApplicant_InterestSource Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.InterestSource

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.AdditionalInformationForm"

  ''' <summary>
  ''' Reference to the additional information form of the linked record, exposed as a nullable Guid
  ''' with no display text.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")>
  Public ReadOnly Property InviteAuditionApplicant_AdditionalInformationForm As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      ' Returns Nothing when the linked record is absent, the same as an unset column.
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.AdditionalInformationForm
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_AdditionalInformationForm_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_AdditionalInformationForm", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' In list view with Auto, the column hides when no form reference is set.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_AdditionalInformationForm_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If Me.InviteAuditionApplicant_AdditionalInformationForm Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.AdditionalInformationForm

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.LeaveRequestDate"

  ''' <summary>
  ''' Leave request date from the linked record; kept nullable, so an unset date stays distinct from
  ''' any real date.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveRequestDate")>
  Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate As Date?
    Get
      ' CDate parses the placeholder text to give a non-empty date for design-time rendering.
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.LeaveRequestDate
    End Get
  End Property

  ''' <summary>
  ''' Short date text for the leave request, or an empty string when no date is set.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate_Formatted As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetFormattedValue("InviteAuditionApplicant_LeaveRequestDate", strResult) Then
        ' The null check keeps an unset date as an empty string instead of formatting a missing
        ' value.
        If Me.InviteAuditionApplicant_LeaveRequestDate IsNot Nothing Then
          ' Formatted with CurrentUICulture rather than CurrentCulture, so month abbreviations
          ' follow the UI language: two-digit day, abbreviated month, two-digit year.
          strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InviteAuditionApplicant_LeaveRequestDate)
        End If
      End If
      Return strResult
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_LeaveRequestDate", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Hides the leave request date in list rows when it is Nothing and the hook answers Auto.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_LeaveRequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If Me.InviteAuditionApplicant_LeaveRequestDate Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.LeaveRequestDate

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.LeaveRequestInfo"

  ''' <summary>
  ''' Free-text field capped at 255 characters through the editor attribute; this getter does not
  ''' enforce the length itself.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)>
  Public ReadOnly Property InviteAuditionApplicant_LeaveRequestInfo As String
    Get
      ' The placeholder text includes the field name, so each text field can be told apart in the
      ' designer.
      If Bootstrapper.IsDesignMode Then
        Return "(LeaveRequestInfo Value)"
      End If
      ' Yields Nothing when the linked record is missing, which the visibility check below treats
      ' as empty.
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.LeaveRequestInfo
    End Get
  End Property

  ''' <summary>
  ''' Text fields have no Formatted property; the value is bound as it stands.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_LeaveRequestInfo_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_LeaveRequestInfo", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Visibility for text fields treats Nothing and the empty string alike.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_LeaveRequestInfo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_LeaveRequestInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' VB string equality counts Nothing as equal to "", so both a missing lookup and an
            ' empty value hide the column in List mode, while a single space still shows it.
            If Me.InviteAuditionApplicant_LeaveRequestInfo = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.LeaveRequestInfo

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.LeaveReason"

  ''' <summary>
  ''' Leave reason reference as a nullable Guid; only a caption and a visibility flag accompany it.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveReason")>
  Public ReadOnly Property InviteAuditionApplicant_LeaveReason As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      ' Nothing here covers both an unset reason and a missing linked record.
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.LeaveReason
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_LeaveReason_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_LeaveReason", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' The same Nothing-based rule as the other Guid references.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_LeaveReason_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_LeaveReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If Me.InviteAuditionApplicant_LeaveReason Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.LeaveReason

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.LeaveReasonInfo"

  ''' <summary>
  ''' Supplementary leave reason text, capped at 255 characters in the editor attribute.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)>
  Public ReadOnly Property InviteAuditionApplicant_LeaveReasonInfo As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LeaveReasonInfo Value)"
      End If
      ' May return Nothing rather than "" when the linked record is absent.
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.LeaveReasonInfo
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_LeaveReasonInfo_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_LeaveReasonInfo", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Hidden in list rows when the text is Nothing or empty and the hook answers Auto.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_LeaveReasonInfo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_LeaveReasonInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' Relies on VB's treatment of Nothing as "" in string comparison.
            If Me.InviteAuditionApplicant_LeaveReasonInfo = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.LeaveReasonInfo

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.FinishDate"

  ''' <summary>
  ''' Finish date from the linked record, nullable so that an open-ended record has no date.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "FinishDate")>
  Public ReadOnly Property InviteAuditionApplicant_FinishDate As Date?
    Get
      ' A fixed placeholder date, so the designer shows a formatted value.
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.FinishDate
    End Get
  End Property

  ''' <summary>
  ''' Same formatting path as the leave request date: hook first, then dd-MMM-yy under the UI
  ''' culture.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_FinishDate_Formatted As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetFormattedValue("InviteAuditionApplicant_FinishDate", strResult) Then
        ' An unset finish date leaves the result empty rather than producing formatted text.
        If Me.InviteAuditionApplicant_FinishDate IsNot Nothing Then
          strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InviteAuditionApplicant_FinishDate)
        End If
      End If
      Return strResult
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_FinishDate_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_FinishDate", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' In list view with Auto, an unset finish date hides the column.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_FinishDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_FinishDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If Me.InviteAuditionApplicant_FinishDate Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.FinishDate

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.ChangeRequestDate"

  ''' <summary>
  ''' Change request date, read through the same linked record as the other fields.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "ChangeRequestDate")>
  Public ReadOnly Property InviteAuditionApplicant_ChangeRequestDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.ChangeRequestDate
    End Get
  End Property

  ''' <summary>
  ''' Empty string for an unset date; otherwise the UI-culture short date unless the hook overrides
  ''' it.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_ChangeRequestDate_Formatted As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetFormattedValue("InviteAuditionApplicant_ChangeRequestDate", strResult) Then
        ' Without this check, an unset date would be passed to the formatter instead of leaving
        ' the result empty.
        If Me.InviteAuditionApplicant_ChangeRequestDate IsNot Nothing Then
          strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InviteAuditionApplicant_ChangeRequestDate)
        End If
      End If
      Return strResult
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_ChangeRequestDate_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_ChangeRequestDate", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Follows the nullable-date visibility rule used for the other dates.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_ChangeRequestDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_ChangeRequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If Me.InviteAuditionApplicant_ChangeRequestDate Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.ChangeRequestDate

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.ChangeRequestInfo"

  ''' <summary>
  ''' Longer free text, capped at 1000 characters in the editor attribute rather than 255.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
  Public ReadOnly Property InviteAuditionApplicant_ChangeRequestInfo As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ChangeRequestInfo Value)"
      End If
      ' Returned unchanged; no trimming or truncation happens here, so the length cap depends on
      ' the editor.
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.ChangeRequestInfo
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_ChangeRequestInfo_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_ChangeRequestInfo", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Hidden in list view only when the text is Nothing or empty and the hook answers Auto.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_ChangeRequestInfo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_ChangeRequestInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' Whitespace-only text is not treated as empty by this comparison, so the column stays
            ' visible.
            If Me.InviteAuditionApplicant_ChangeRequestInfo = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.ChangeRequestInfo

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.Reason"

  ''' <summary>
  ''' Reason text with an editor cap of 10000 characters, returned in full.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Reason", MaxLength:=10000)>
  Public ReadOnly Property InviteAuditionApplicant_Reason As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Reason Value)"
      End If
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.Reason
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_Reason_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_Reason", strResult) Then
        ' The key and the second argument are the same single word, so the caption reads "Reason"
        ' either way.
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Reason", "Reason")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' The standard rule for text fields: No, Yes, or Auto with an empty check in list view.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_Reason_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Reason")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' Nothing and "" both count as empty here, as with the other text fields.
            If Me.InviteAuditionApplicant_Reason = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.Reason

#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.Experience"

  ''' <summary>
  ''' Experience text, also capped at 10000 characters in the editor attribute.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Experience", MaxLength:=10000)>
  Public ReadOnly Property InviteAuditionApplicant_Experience As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Experience Value)"
      End If
      ' Yields Nothing when no linked applicant record is loaded.
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.Experience
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_Experience_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_Experience", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Experience", "Experience")
      End If
      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' The last field in this group, using the same visibility rule as the other text fields.
  ''' </summary>
  Public ReadOnly Property InviteAuditionApplicant_Experience_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Experience")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' An empty or missing experience text hides the list column; any other text shows it.
            If Me.InviteAuditionApplicant_Experience = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          ' Any hook result outside the three known values hides the field, as in every visibility
          ' getter here.
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.Experience


#End Region 'Fields: InviteAuditionApplicant.tblAuditionApplicant

End Class
