' Exposes the linked audition applicant record's fields as read-only properties on the group
' member view model for binding. Each field gets up to four members: the value, formatted text, a
' label and a visibility flag. Values come from AuditionApplicant_AuditionApplicantLK through a
' null-conditional read, and design mode returns fixed values without touching that record. Each
' formatted, label and visibility getter first calls a user hook (UserGetFormattedValue,
' UserGetLabelDsc or UserCodeCheckVisibility) keyed by the prefixed property name, and uses its
' built-in behaviour only when the hook declines. Most visibility getters combine ViewMode with
' the value getters, and nothing is cached.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models


' These Models should be custom coded within expanded paritial classes

Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' Every visibility getter follows one pattern. The hook's verdict decides first: Hide returns
    ''' False and Show returns True. PaddleCheck shows the field outside Display mode, and in
    ''' Display mode shows it only when it holds a value. Any other verdict hides it. Here an empty
    ''' value means AuditionApplicant_InvoiceTransID Is Nothing.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Visible As Boolean
        Get
            ' The hook is called again on every read, so a change in ViewMode or in the underlying
            ' value shows up the next time a binding reads this property.
            Select Case UserCodeCheckVisibility("AuditionApplicant_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    ' Only Display mode tests the value. In any other ViewMode the getter returns
                    ' True even when the field is empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If AuditionApplicant_InvoiceTransID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                ' A verdict outside the three handled values hides the field, so any new member of
                ' the visibility enum defaults to hidden unless a Case is added here.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute binds the property to the Status column of tblAuditionApplicant with MaxLength
    ''' 1, which fits the one-letter codes that AuditionApplicant_Status_Formatted translates.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property AuditionApplicant_Status As String
        Get
            ' In design mode this returns "A" without reading the lookup record, so the designer's
            ' formatted text shows "Active".
            If Bootstrapper.IsDesignMode Then Return "A"
            ' If the lookup record is Nothing, the null-conditional read yields Nothing instead of
            ' throwing. The formatted getter then returns "" and the visibility getter treats the
            ' status as empty.
            Return AuditionApplicant_AuditionApplicantLK?.Status
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Formatted As String
        Get
            ' R starts empty and is passed ByRef to the hook, which fills it when it supplies its
            ' own text.
            Dim R As String = ""
            ' When the hook returns True, its text replaces the built-in code mapping completely,
            ' even for codes that mapping knows.
            If UserGetFormattedValue("AuditionApplicant_Status", R) Then Return R
            If AuditionApplicant_Status Is Nothing Then Return ""
            ' Translates the one-letter code into fixed English text. For example "G" becomes
            ' "Transferred to Group" and "M" becomes "Modification Requested".
            Select Case AuditionApplicant_Status
                Case "A" : Return "Active"
                Case "C" : Return "Cancelled"
                Case "E" : Return "Transferred to Event"
                Case "G" : Return "Transferred to Group"
                Case "I" : Return "Invited"
                Case "M" : Return "Modification Requested"
                Case "R" : Return "Requested Cancellation"
                Case "S" : Return "Transferred to Study"
            End Select
            ' Any code not listed, such as "X", yields an empty string rather than the raw code. A
            ' new status letter must get a Case above, or it displays as blank.
            Return ""
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Label As String
        Get
            Dim R As String = ""
            ' The label hook gets the prefixed name "AuditionApplicant_Status". The language
            ' lookup below uses only the bare column name.
            If UserGetLabelDsc("AuditionApplicant_Status", R) Then Return R
            ' The language string is requested under the key "Status", with "Status" passed as the
            ' accompanying English text.
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' VB string equality treats Nothing as equal to "", so in Display mode
                        ' both a missing lookup record and a blank status hide the field.
                        If AuditionApplicant_Status = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each status option has its own visibility flag, keyed by the option's name. With PaddleCheck
    ''' there is no value to test, so these flags ignore both ViewMode and the current Status and
    ''' show the option.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    ' Unlike the field-level getters, PaddleCheck always returns True here.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_TransferEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_TransferGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Invited_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Invited")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is the last of eight option flags, one for each code mapped in
    ''' AuditionApplicant_Status_Formatted. Adding a status code means adding both a Case there and
    ''' a flag of this shape here.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_TransferStudy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferStudy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime As Date
        Get
            ' Design mode returns a fixed date from CDate, so the designer has a value to format
            ' without a lookup record.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return AuditionApplicant_AuditionApplicantLK?.ApplicationDateTime
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Formatted As String
        Get
            Dim R As String = ""
            If UserGetFormattedValue("AuditionApplicant_ApplicationDateTime", R) Then Return R
            ' The current UI culture is passed explicitly, so the month abbreviation follows the
            ' user's interface language. The pattern gives a two-digit day, an abbreviated month
            ' and a two-digit year, and drops the time of day.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ApplicationDateTime)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Label As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("AuditionApplicant_ApplicationDateTime", R) Then Return R
            Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' For a Date, = Nothing compares against the default Date value. Only that
                        ' default hides the field in Display mode, and any other stored date is
                        ' shown.
                        If AuditionApplicant_ApplicationDateTime = Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property AuditionApplicant_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            Return AuditionApplicant_AuditionApplicantLK?.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationRef_Label As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("AuditionApplicant_ApplicationRef", R) Then Return R
            Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' As with Status, Nothing and "" compare equal here, so a missing record
                        ' or a blank reference both hide the field in Display mode.
                        If AuditionApplicant_ApplicationRef = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "Fee")>
    Public ReadOnly Property AuditionApplicant_Fee As Decimal
        Get
            ' Design mode returns 1, so the designer shows one currency unit in the formatted
            ' property.
            If Bootstrapper.IsDesignMode Then Return 1
            Return AuditionApplicant_AuditionApplicantLK?.Fee
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Fee_Formatted As String
        Get
            Dim R As String = ""
            If UserGetFormattedValue("AuditionApplicant_Fee", R) Then Return R
            ' The "c" format with no provider uses the current culture, not the UI culture used
            ' for the date. The currency symbol and decimal places therefore follow regional
            ' settings. For example, 12.5 under a culture with two currency decimals renders as
            ' the symbol plus 12.50.
            Return String.Format("{0:c}", AuditionApplicant_Fee)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Fee_Label As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("AuditionApplicant_Fee", R) Then Return R
            Return XperiosLanguage.GetLanguageString("Fee", "Fee")
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Fee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' For a Decimal, = Nothing means equal to zero. In Display mode a fee of 0
                        ' is hidden, while 12.50 or any negative amount is shown.
                        If AuditionApplicant_Fee = Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public ReadOnly Property AuditionApplicant_DiscountCodeID As Guid?
        Get
            ' The design-mode Guid is not Nothing, so the Is Nothing test in the visibility getter
            ' lets the field show in the designer.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.DiscountCodeID
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Label As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("AuditionApplicant_DiscountCodeID", R) Then Return R
            Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Only a null id hides the field in Display mode. Any Guid value that is
                        ' present, whatever its content, counts as a value and keeps the field
                        ' visible.
                        If AuditionApplicant_DiscountCodeID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "DiscountCodeAmt")>
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return AuditionApplicant_AuditionApplicantLK?.DiscountCodeAmt
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Formatted As String
        Get
            Dim R As String = ""
            If UserGetFormattedValue("AuditionApplicant_DiscountCodeAmt", R) Then Return R
            ' This is formatted with the current culture's currency pattern, like the fee, so the
            ' fee and discount amounts always share the same symbol and decimal places.
            Return String.Format("{0:c}", AuditionApplicant_DiscountCodeAmt)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Label As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("AuditionApplicant_DiscountCodeAmt", R) Then Return R
            Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A discount amount of zero counts as empty and is hidden in Display mode.
                        ' A discount code id can therefore be visible while its amount is not.
                        If AuditionApplicant_DiscountCodeAmt = Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "Bursary1")>
    Public ReadOnly Property AuditionApplicant_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.Bursary1
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1_Label As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary1", R) Then Return R
            Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Each bursary id and its amount are checked on their own. An id with a
                        ' zero amount shows the id but hides the amount in Display mode, and an
                        ' amount with a null id shows only the amount.
                        If AuditionApplicant_Bursary1 Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "Bursary2")>
    Public ReadOnly Property AuditionApplicant_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.Bursary2
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2_Label As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary2", R) Then Return R
            Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If AuditionApplicant_Bursary2 Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return AuditionApplicant_AuditionApplicantLK?.Bursary1Amt
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim R As String = ""
            If UserGetFormattedValue("AuditionApplicant_Bursary1Amt", R) Then Return R
            ' This uses the same current-culture currency formatting as the other amounts. The
            ' user hook can still replace the text per field through the prefixed name
            ' "AuditionApplicant_Bursary1Amt".
            Return String.Format("{0:c}", AuditionApplicant_Bursary1Amt)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Label As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary1Amt", R) Then Return R
            Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A zero Bursary1Amt compares equal to Nothing and is hidden in Display
                        ' mode, the same as a record with no first bursary amount.
                        If AuditionApplicant_Bursary1Amt = Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return AuditionApplicant_AuditionApplicantLK?.Bursary2Amt
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim R As String = ""
            If UserGetFormattedValue("AuditionApplicant_Bursary2Amt", R) Then Return R
            Return String.Format("{0:c}", AuditionApplicant_Bursary2Amt)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Label As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary2Amt", R) Then Return R
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' This applies the same zero test to the second bursary amount,
                        ' independently of Bursary1Amt. Either amount can be hidden while the
                        ' other shows.
                        If AuditionApplicant_Bursary2Amt = Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "VATCode")>
    Public ReadOnly Property AuditionApplicant_VATCode As Guid?
        Get
            ' Like the other Guid fields, design mode returns a non-null Guid instead of reading
            ' the lookup record.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.VATCode
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_VATCode_Label As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("AuditionApplicant_VATCode", R) Then Return R
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PaddleCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' This is the same null test as the other Guid fields. The VAT code
                        ' disappears in Display mode only when the lookup yields no id, including
                        ' when the lookup record itself is Nothing.
                        If AuditionApplicant_VATCode Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
