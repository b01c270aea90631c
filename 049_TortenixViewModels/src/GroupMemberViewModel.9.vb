' Exposes fields of a linked audition-applicant object as flat, read-only properties that a view
' can bind to. Each field has up to four properties. The value property reads from
' AuditionApplicant_AuditionApplicantLK. The _Label and _Formatted properties let a user-level
' override win and otherwise fall back to default text or formatting. The _Visible property lets a
' user-level visibility result win and otherwise decides from ViewMode and whether the value is
' empty. The value properties return placeholders in design mode, so the designer needs no linked
' object. Nothing is cached: every getter re-reads the linked object, so results follow it as it
' changes.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System.Data.SqlClient
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class GroupMemberViewModel
  Inherits PupilActivityViewModel

#Region "Audition Applicant - LK Object"

  ''' <summary>
  ''' Visibility here depends only on the override. Under Default, both ViewMode branches return
  ''' True, so the field shows in every mode and there is no emptiness test.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_VATCode_Visible As Boolean
    Get
      ' The override is checked before ViewMode. ForceHide and ForceShow therefore win even when
      ' the value is empty in ForView mode.
      Select Case UserCodeCheckVisibility("AuditionApplicant_VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Both branches return True. A ForView case that hides empty values, like those in the
          ' properties below, would go here.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              Return True
            Case Else
              Return True
          End Select
      End Select
      ' Reached only when UserCodeCheckVisibility returns a value other than ForceHide, ForceShow
      ' or Default, so any unknown result hides the field.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The attribute names the table and column behind the value. The value itself is read from the
  ''' linked object, not from that table.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "VATRate")> Public ReadOnly Property AuditionApplicant_VATRate As Single
    Get
      ' Design mode is tested first, so the designer gets 1 without touching the linked object.
      If Bootstrapper.isDesignMode Then Return 1
      ' The If operator takes its type from the Single operand, so Nothing becomes 0. A missing
      ' linked object therefore reads as 0, not as an empty value.
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.VATRate)
    End Get
  End Property

  ''' <summary>
  ''' UserGetLabelDsc gets the first chance to supply the label through ret. Only when it returns
  ''' False is ret replaced by GetTextString with the column key and default text.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_VATRate_Label As String
    Get
      Dim ret As String = ""
      ' Whatever UserGetLabelDsc wrote into ret is discarded when it returns False, because the
      ' next line overwrites it.
      If Not UserGetLabelDsc("AuditionApplicant_VATRate", ret) Then
        ret = GetTextString("VATRate", "VATRate")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Same override-then-ViewMode scheme as the other _Visible properties. The emptiness test in
  ''' ForView compares a number with Nothing.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_VATRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              ' Comparing a Single with Nothing means comparing with 0. A rate of 0, or a missing
              ' linked object, hides the field in ForView mode, while a rate of 0.2 shows it.
              If AuditionApplicant_VATRate = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A Decimal value, so a missing linked object yields 0 through the If operator, as it does for
  ''' the VAT rate.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "GoodsValue")> Public ReadOnly Property AuditionApplicant_GoodsValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then Return 1
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.GoodsValue)
    End Get
  End Property

  ''' <summary>
  ''' Formatting is overridable in the same way as labels. UserGetFormattedValue wins when it
  ''' returns True, and otherwise the value is formatted as currency.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_GoodsValue_Formatted As String
    Get
      Dim ret As String = ""
      If Not UserGetFormattedValue("AuditionApplicant_GoodsValue", ret) Then
        ' With no provider, "{0:c}" uses the current culture. A value of 1234.5 under en-US gives
        ' "$1,234.50". A missing linked object gives the zero currency string, not an empty one.
        ret = String.Format("{0:c}", AuditionApplicant_GoodsValue)
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_GoodsValue_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_GoodsValue", ret) Then
        ret = GetTextString("GoodsValue", "Goods Value")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' In ForView mode a zero goods value is treated as empty and hidden. In other view modes the
  ''' field always shows.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_GoodsValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_GoodsValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_GoodsValue = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Design mode returns 1, and a missing linked object yields 0.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "VATValue")> Public ReadOnly Property AuditionApplicant_VATValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then Return 1
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.VATValue)
    End Get
  End Property

  ''' <summary>
  ''' Same currency fallback as the goods value. It therefore follows the current culture, not the
  ''' UI culture used for the dates further down.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_VATValue_Formatted As String
    Get
      Dim ret As String = ""
      If Not UserGetFormattedValue("AuditionApplicant_VATValue", ret) Then
        ret = String.Format("{0:c}", AuditionApplicant_VATValue)
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_VATValue_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_VATValue", ret) Then
        ret = GetTextString("VATValue", "VATValue")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Zero hides the field in ForView mode because the Decimal comparison with Nothing is a
  ''' comparison with 0.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_VATValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_VATValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_VATValue = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A nullable Guid. In design mode a fixed placeholder Guid is returned so that bound controls
  ''' have a non-null value.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "InterestSource")> Public ReadOnly Property AuditionApplicant_InterestSource As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.InterestSource)
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_InterestSource_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_InterestSource", ret) Then
        ret = GetTextString("InterestSource", "Interest Source")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' For nullable Guids, ForView hides the field only when the value is null.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_InterestSource_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_InterestSource")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              ' "Is Nothing" is true only for a null Guid?. Any Guid that is present, whatever its
              ' value, keeps the field visible.
              If AuditionApplicant_InterestSource Is Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Follows the same pattern as the interest source: a nullable Guid with a placeholder Guid in
  ''' design mode.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")> Public ReadOnly Property AuditionApplicant_AdditionalInformationForm As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.AdditionalInformationForm)
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_AdditionalInformationForm", ret) Then
        ret = GetTextString("AdditionalInformationForm", "Additional Information Form")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' The field is hidden in ForView only when the form Guid is null. Other view modes always show
  ''' it.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_AdditionalInformationForm Is Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' In design mode the placeholder text is converted to a nullable Date by the VB string-to-date
  ''' conversion.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveRequestDate")> Public ReadOnly Property AuditionApplicant_LeaveRequestDate As Date?
    Get
      If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date?)
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.LeaveRequestDate)
    End Get
  End Property

  ''' <summary>
  ''' Dates fall back to a fixed short pattern when UserGetFormattedValue returns False.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Formatted As String
    Get
      Dim ret As String = ""
      If Not UserGetFormattedValue("AuditionApplicant_LeaveRequestDate", ret) Then
        ' Without this guard a null date would be formatted. With it, a missing date leaves the
        ' formatted text as "".
        If AuditionApplicant_LeaveRequestDate IsNot Nothing Then
          ' The pattern gives a two-digit day, an abbreviated month name and a two-digit year. The
          ' month name comes from CurrentUICulture, so it follows the display language rather than
          ' the regional settings.
          ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_LeaveRequestDate)
        End If
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_LeaveRequestDate", ret) Then
        ret = GetTextString("LeaveRequestDate", "Leave Request Date")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' A null date hides the field in ForView mode.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveRequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_LeaveRequestDate Is Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 255 is carried on the attribute. The getter does not enforce it and returns the
  ''' linked text as it stands.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)> Public ReadOnly Property AuditionApplicant_LeaveRequestInfo As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LeaveRequestInfo Value)"
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.LeaveRequestInfo)
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_LeaveRequestInfo", ret) Then
        ret = GetTextString("LeaveRequestInfo", "Leave Request Info")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveRequestInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              ' In VB, "=" against "" is also true for a string that is Nothing. Both a missing
              ' and an empty text hide the field in ForView mode.
              If AuditionApplicant_LeaveRequestInfo = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A nullable Guid, read and shown in the same way as the interest source.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveReason")> Public ReadOnly Property AuditionApplicant_LeaveReason As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.LeaveReason)
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_LeaveReason_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_LeaveReason", ret) Then
        ret = GetTextString("LeaveReason", "Leave Reason")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_LeaveReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_LeaveReason Is Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A string field with MaxLength 255. Design mode shows a bracketed placeholder text.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)> Public ReadOnly Property AuditionApplicant_LeaveReasonInfo As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LeaveReasonInfo Value)"
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.LeaveReasonInfo)
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_LeaveReasonInfo", ret) Then
        ret = GetTextString("LeaveReasonInfo", "Leave Reason Info")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Null and empty strings both count as empty through the VB "=" comparison with "".
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveReasonInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_LeaveReasonInfo = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A nullable date. It is formatted, labelled and shown exactly like the leave request date.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "FinishDate")> Public ReadOnly Property AuditionApplicant_FinishDate As Date?
    Get
      If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date?)
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.FinishDate)
    End Get
  End Property

  ''' <summary>
  ''' A null finish date yields "" instead of formatted text.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_FinishDate_Formatted As String
    Get
      Dim ret As String = ""
      If Not UserGetFormattedValue("AuditionApplicant_FinishDate", ret) Then
        If AuditionApplicant_FinishDate IsNot Nothing Then
          ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_FinishDate)
        End If
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_FinishDate_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_FinishDate", ret) Then
        ret = GetTextString("FinishDate", "Finish Date")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' ForView hides the field only when the date is null.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_FinishDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_FinishDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_FinishDate Is Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Another nullable date with the same design-mode placeholder conversion.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "ChangeRequestDate")> Public ReadOnly Property AuditionApplicant_ChangeRequestDate As Date?
    Get
      If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date?)
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.ChangeRequestDate)
    End Get
  End Property

  ''' <summary>
  ''' Uses the same UI-culture date pattern, so all three dates in this group render alike.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Formatted As String
    Get
      Dim ret As String = ""
      If Not UserGetFormattedValue("AuditionApplicant_ChangeRequestDate", ret) Then
        If AuditionApplicant_ChangeRequestDate IsNot Nothing Then
          ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ChangeRequestDate)
        End If
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_ChangeRequestDate", ret) Then
        ret = GetTextString("ChangeRequestDate", "Change Request Date")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_ChangeRequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_ChangeRequestDate Is Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The attribute carries a larger MaxLength of 1000 for this text. The getter still passes the
  ''' value through unchanged.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "ChangeRequestInfo", MaxLength:=1000)> Public ReadOnly Property AuditionApplicant_ChangeRequestInfo As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ChangeRequestInfo Value)"
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.ChangeRequestInfo)
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_ChangeRequestInfo", ret) Then
        ret = GetTextString("ChangeRequestInfo", "Change Request Info")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' An empty or missing change request text hides the field only in ForView mode.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_ChangeRequestInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_ChangeRequestInfo = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 10000 marks this as long free text. Visibility uses the same empty-string rule as
  ''' the shorter texts.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Reason", MaxLength:=10000)> Public ReadOnly Property AuditionApplicant_Reason As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Reason Value)"
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.Reason)
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Reason_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_Reason", ret) Then
        ret = GetTextString("Reason", "Reason")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Reason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_Reason")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_Reason = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Another long free-text field with MaxLength 10000, read from the same linked object.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Experience", MaxLength:=10000)> Public ReadOnly Property AuditionApplicant_Experience As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Experience Value)"
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.Experience)
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Experience_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_Experience", ret) Then
        ret = GetTextString("Experience", "Experience")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Experience_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_Experience")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_Experience = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The attribute names a different table from the fields above, yet the value is still read from
  ''' the same linked object.
  ''' </summary>
  <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)> Public ReadOnly Property AuditionApplicant_AuditionDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AuditionDsc Value)"
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.AuditionDsc)
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_AuditionDsc_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_AuditionDsc", ret) Then
        ' The lookup key and the default text differ here. "AuditionDsc" is the key, while
        ' "Audition" is the text passed alongside it.
        ret = GetTextString("AuditionDsc", "Audition")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_AuditionDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_AuditionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              If AuditionApplicant_AuditionDsc = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A non-nullable Guid. Unlike the Guid? fields, the result can never be null, so the visibility
  ''' below has no null test to make.
  ''' </summary>
  <VSEditor("tblAudition", "ServiceType")> Public ReadOnly Property AuditionApplicant_ServiceType As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.ServiceType)
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_ServiceType_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_ServiceType", ret) Then
        ret = GetTextString("ServiceType", "Service Type")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              ' As with the VAT code, both branches return True. The service type therefore shows
              ' in every view mode unless the override hides it.
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The attribute names a contact table with MaxLength 30. The value still comes from the linked
  ''' applicant object.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)> Public ReadOnly Property AuditionApplicant_FirstName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.FirstName)
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_FirstName_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_FirstName", ret) Then
        ret = GetTextString("FirstName", "First Name")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ForView
              ' A blank or missing first name hides the field in ForView mode.
              If AuditionApplicant_FirstName = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Read like the first name. Design mode gives a bracketed placeholder, and a missing linked
  ''' object gives Nothing.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)> Public ReadOnly Property AuditionApplicant_LastName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LastName Value)"
      Return If(AuditionApplicant_AuditionApplicantLK Is Nothing, Nothing, AuditionApplicant_AuditionApplicantLK.LastName)
    End Get
  End Property

  ''' <summary>
  ''' The label falls back to GetTextString with the "LastName" key when no user label is supplied.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_LastName_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("AuditionApplicant_LastName", ret) Then
        ret = GetTextString("LastName", "Last Name")
      End If
      Return ret
    End Get
  End Property

#End Region

End Class
