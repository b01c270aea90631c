' Exposes fields of the hire record reached through HireID_HireLK as read-only properties on the
' applicant view model, grouped per field into a value property and, for most fields, label,
' visibility and sometimes formatted-text properties. Value properties read through the
' null-conditional operator, so a missing lookup yields Nothing or the type's default, and in
' design mode they return fixed values without touching the lookup. Label, formatted and
' visibility properties first call the base-class hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility with the field's name and apply built-in rules only when the hook does
' not decide. Nothing is cached: each visibility or formatted read re-reads its value property, so
' results follow ViewMode and HireID_HireLK as they are at that moment.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Galsania.Shared.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "LeaveRequestDate"

    ''' <summary>
    ''' Decides whether the notification-date control shows. An explicit Hide or Show from the hook
    ''' wins outright. Under Normal, Browse mode hides the control when the date is Nothing, and
    ''' every other view mode shows it whatever the value.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Visible As Boolean
        Get
            ' The key passed here is the property's field name, so a hook that answers per field
            ' must use this exact string.
            Select Case UserCodeCheckVisibility("HireID_LeaveRequestNotificationDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    ' Worked cases: Browse with no date gives False, Browse with a date gives
                    ' True, and any non-Browse mode with no date still gives True.
                    If ViewMode = ViewModeEnum.Browse Then
                        If HireID_LeaveRequestNotificationDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value other than Hide, Show or Normal, so any
            ' unrecognised answer hides the control.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the hire's leave request date, or Nothing when HireID_HireLK is Nothing, because the
    ''' null-conditional read stops there. The formatted and visibility properties below both treat
    ''' Nothing as "no date". The attribute names the tblHire table and its LeaveRequestDate column.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestDate")> Public ReadOnly Property HireID_LeaveRequestDate As Date?
        Get
            ' Design mode returns a fixed date and never reads the lookup, so designers render
            ' without a loaded hire.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return HireID_HireLK?.LeaveRequestDate
        End Get
    End Property

    ''' <summary>
    ''' Produces the display text for the leave request date. The hook may fill myValue by reference
    ''' and return True to take over. Otherwise the text stays empty for a missing date or gets the
    ''' built-in date pattern.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestDate_Formatted As String
        Get
            'Default the control formatting to an empty string.
            Dim myValue As String = ""
            ' When the hook returns True, its text is returned unchanged, even if it is empty.
            If Not UserGetFormattedValue("HireID_LeaveRequestDate", myValue) Then
                'Normal Formatting action, if required, goes here:
                If HireID_LeaveRequestDate IsNot Nothing Then
                    ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                    ' year. The culture is passed explicitly as CurrentUICulture, so month names
                    ' follow the display language, unlike the currency and number properties
                    ' below, which use CurrentCulture through string interpolation.
                    myValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_LeaveRequestDate)
                End If
            End If
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Returns the caption for the leave request date control. The UserGetLabelDsc hook can supply
    ''' it by reference. Otherwise the caption comes from GalsaniaLanguage using the column key and
    ''' the literal text beside it.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestDate_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            ' A True return means the hook has set myLabelCaption, and the language lookup is
            ' skipped entirely.
            If Not UserGetLabelDsc("HireID_LeaveRequestDate", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            ' If the hook returns True without setting the caption, the empty default is what the
            ' control receives.
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Uses the same Hide, Show and Normal rule as the notification-date visibility above. It tests
    ''' HireID_LeaveRequestDate, so a missing lookup hides this control in Browse mode.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_LeaveRequestDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    ' Only Browse mode hides an empty date. In other modes the control stays
                    ' visible, so a value can still be shown there.
                    If ViewMode = ViewModeEnum.Browse Then
                        If HireID_LeaveRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' This fallback hides the control for any hook result that the Select Case does not
            ' list.
            Return False
        End Get
    End Property

#End Region


#Region "LeaveRequestInfo"

    ''' <summary>
    ''' Returns the leave request text from the hire, or Nothing when HireID_HireLK is Nothing. The
    ''' attribute records column LeaveRequestInfo with a maximum length of 1000.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestInfo", MaxLength:=1000)> Public ReadOnly Property HireID_LeaveRequestInfo As String
        Get
            ' Design mode returns a fixed literal instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            Return HireID_HireLK?.LeaveRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook when it returns True, otherwise from the language lookup
    ''' keyed "LeaveRequestInfo".
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestInfo_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_LeaveRequestInfo", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Controls visibility of the leave request text with the usual hook-first rule. It has no
    ''' formatted variant, so the raw string is what binds.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_LeaveRequestInfo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        ' In Visual Basic, comparing a String with "" treats Nothing as equal to
                        ' "". Both a missing lookup and an empty column therefore hide the control
                        ' in Browse mode.
                        If HireID_LeaveRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' An unlisted hook result falls through to here and hides the control.
            Return False
        End Get
    End Property

#End Region


#Region "LeaveReasonInfo"

    ''' <summary>
    ''' Returns the leave reason text, or Nothing when there is no hire lookup. The attribute gives
    ''' column LeaveReasonInfo with a maximum length of 1000.
    ''' </summary>
    <VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)> Public ReadOnly Property HireID_LeaveReasonInfo As String
        Get
            ' This fixed design-mode text avoids dereferencing HireID_HireLK.
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            Return HireID_HireLK?.LeaveReasonInfo
        End Get
    End Property

    ''' <summary>
    ''' The caption is built the same way as the other labels, keyed "LeaveReasonInfo" for the
    ''' language lookup.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveReasonInfo_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_LeaveReasonInfo", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the leave reason text under the same Hide, Show and Normal rule.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_LeaveReasonInfo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        ' A string of only spaces is not equal to "", so it still shows in Browse
                        ' mode. Only Nothing or a zero-length string hides.
                        If HireID_LeaveReasonInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ActivityRate"

    ''' <summary>
    ''' Returns the hire's ActivityRate as a nullable Guid. It is Nothing when HireID_HireLK is
    ''' Nothing or the column holds no value.
    ''' </summary>
    <VSEditor("tblHire", "ActivityRate")> Public ReadOnly Property HireID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return HireID_HireLK?.ActivityRate
        End Get
    End Property

    ''' <summary>
    ''' Caption for the activity rate, hook first, then the language string keyed "ActivityRate".
    ''' </summary>
    Public ReadOnly Property HireID_ActivityRate_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_ActivityRate", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' In Browse mode the activity rate hides only when the Guid? has no value.
    ''' </summary>
    Public ReadOnly Property HireID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ActivityRate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        ' Is Nothing on a Guid? tests only whether a value is present; it does not
                        ' look at what the value is.
                        If HireID_ActivityRate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "VATCode"

    ''' <summary>
    ''' Returns the hire's VATCode as a nullable Guid, read the same way as ActivityRate.
    ''' </summary>
    <VSEditor("tblHire", "VATCode")> Public ReadOnly Property HireID_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return HireID_HireLK?.VATCode
        End Get
    End Property

    ''' <summary>
    ''' The language key and the literal are both "VATCode", with no space added, unlike most other
    ''' captions here.
    ''' </summary>
    Public ReadOnly Property HireID_VATCode_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_VATCode", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Hook-first visibility; in Browse mode, an absent VATCode hides the control.
    ''' </summary>
    Public ReadOnly Property HireID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_VATCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        If HireID_VATCode Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "VATRate"

    ''' <summary>
    ''' Returns the hire's VAT rate as a Single. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblHire", "VATRate")> Public ReadOnly Property HireID_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then Return CSng(1)
            Return HireID_HireLK?.VATRate
        End Get
    End Property

    ''' <summary>
    ''' Text for the VAT rate. The hook may override it; otherwise the number is written with no
    ''' format specifier.
    ''' </summary>
    Public ReadOnly Property HireID_VATRate_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("HireID_VATRate", myValue) Then
                ' Interpolation without a format uses the default Single text in CurrentCulture.
                ' For example, 0.2 becomes "0.2" under en-US and "0,2" under de-DE, with no
                ' percent sign or fixed decimals.
                myValue = $"{HireID_VATRate}"
            End If
            Return myValue
        End Get
    End Property

    Public ReadOnly Property HireID_VATRate_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_VATRate", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Controls VAT rate visibility. Because the value is a plain Single, Browse mode can only test
    ''' it against zero.
    ''' </summary>
    Public ReadOnly Property HireID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_VATRate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        ' Only an exact zero hides. For example, 0.0001 or a negative rate still
                        ' shows in Browse mode.
                        If HireID_VATRate = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Fee"

    ''' <summary>
    ''' Returns the hire's fee as a Decimal. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblHire", "Fee")> Public ReadOnly Property HireID_Fee As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return CDec(1)
            Return HireID_HireLK?.Fee
        End Get
    End Property

    ''' <summary>
    ''' Text for the fee, taken from the hook when it answers, otherwise built with the currency
    ''' format.
    ''' </summary>
    Public ReadOnly Property HireID_Fee_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("HireID_Fee", myValue) Then
                ' The "c" format uses CurrentCulture's currency symbol, grouping and decimals. For
                ' example, 1234.5 becomes "$1,234.50" under en-US and "1.234,50 €" under de-DE.
                myValue = $"{HireID_Fee:c}"
            End If
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' The fee caption, from the hook or from the language key "Fee".
    ''' </summary>
    Public ReadOnly Property HireID_Fee_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_Fee", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Hook-first visibility for the fee control.
    ''' </summary>
    Public ReadOnly Property HireID_Fee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Fee")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        ' A zero fee hides the control in Browse mode, but a negative fee is
                        ' shown.
                        If HireID_Fee = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Remission"

    ''' <summary>
    ''' Returns the hire's Remission reference as a nullable Guid, or Nothing when the lookup or the
    ''' column is empty.
    ''' </summary>
    <VSEditor("tblHire", "Remission")> Public ReadOnly Property HireID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return HireID_HireLK?.Remission
        End Get
    End Property

    ''' <summary>
    ''' Caption for the remission reference, from the hook or the language key "Remission".
    ''' </summary>
    Public ReadOnly Property HireID_Remission_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_Remission", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' In Browse mode the remission reference hides when it has no value, following the same rule
    ''' as the other Guid? fields.
    ''' </summary>
    Public ReadOnly Property HireID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Remission")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        If HireID_Remission Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "RemissionAmt"

    ''' <summary>
    ''' Returns the hire's remission amount as a Decimal. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblHire", "RemissionAmt")> Public ReadOnly Property HireID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return CDec(1)
            Return HireID_HireLK?.RemissionAmt
        End Get
    End Property

    ''' <summary>
    ''' Remission amount text: the hook first, then the culture currency format.
    ''' </summary>
    Public ReadOnly Property HireID_RemissionAmt_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("HireID_RemissionAmt", myValue) Then
                ' This uses the same CurrentCulture currency formatting as the fee, so a negative
                ' amount follows the culture's negative currency pattern.
                myValue = $"{HireID_RemissionAmt:c}"
            End If
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the remission amount, from the hook or the language key "RemissionAmt".
    ''' </summary>
    Public ReadOnly Property HireID_RemissionAmt_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_RemissionAmt", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Hook-first visibility for the remission amount.
    ''' </summary>
    Public ReadOnly Property HireID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_RemissionAmt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        ' A zero amount hides in Browse mode, so a remission reference can be
                        ' visible while its amount is hidden.
                        If HireID_RemissionAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Bursary1"

    ''' <summary>
    ''' Returns the first bursary reference on the hire as a nullable Guid.
    ''' </summary>
    <VSEditor("tblHire", "Bursary1")> Public ReadOnly Property HireID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return HireID_HireLK?.Bursary1
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first bursary, from the hook or the language key "Bursary1".
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_Bursary1", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' In Browse mode the first bursary control hides when its Guid? has no value.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Bursary1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        If HireID_Bursary1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Bursary2"

    ''' <summary>
    ''' Returns the second bursary reference, read the same way as Bursary1 but from its own column.
    ''' </summary>
    <VSEditor("tblHire", "Bursary2")> Public ReadOnly Property HireID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return HireID_HireLK?.Bursary2
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second bursary, keyed "Bursary2".
    ''' </summary>
    Public ReadOnly Property HireID_Bursary2_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_Bursary2", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the second bursary is independent of the first, so either can show without
    ''' the other.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Bursary2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        If HireID_Bursary2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Bursary1Amt"

    ''' <summary>
    ''' Returns the first bursary amount as a Decimal. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblHire", "Bursary1Amt")> Public ReadOnly Property HireID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return CDec(1)
            Return HireID_HireLK?.Bursary1Amt
        End Get
    End Property

    ''' <summary>
    ''' Text for the first bursary amount, from the hook or the culture currency format.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1Amt_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("HireID_Bursary1Amt", myValue) Then
                myValue = $"{HireID_Bursary1Amt:c}"
            End If
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first bursary amount, keyed "Bursary1Amt" for the language lookup.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1Amt_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_Bursary1Amt", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Hook-first visibility for the first bursary amount.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Bursary1Amt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        ' A zero amount hides in Browse mode, whether or not HireID_Bursary1 holds
                        ' a value.
                        If HireID_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Bursary2Amt"

    ''' <summary>
    ''' Returns the second bursary amount as a Decimal. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblHire", "Bursary2Amt")> Public ReadOnly Property HireID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return CDec(1)
            Return HireID_HireLK?.Bursary2Amt
        End Get
    End Property

    ''' <summary>
    ''' Text for the second bursary amount, formatted the same way as the first.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary2Amt_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("HireID_Bursary2Amt", myValue) Then
                myValue = $"{HireID_Bursary2Amt:c}"
            End If
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second bursary amount, keyed "Bursary2Amt".
    ''' </summary>
    Public ReadOnly Property HireID_Bursary2Amt_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_Bursary2Amt", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Hook-first visibility for the second bursary amount.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Bursary2Amt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        ' In Browse mode only an exact zero hides the amount.
                        If HireID_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Subsidy"

    ''' <summary>
    ''' Returns the hire's Subsidy reference as a nullable Guid.
    ''' </summary>
    <VSEditor("tblHire", "Subsidy")> Public ReadOnly Property HireID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return HireID_HireLK?.Subsidy
        End Get
    End Property

    ''' <summary>
    ''' Caption for the subsidy reference, keyed "Subsidy".
    ''' </summary>
    Public ReadOnly Property HireID_Subsidy_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_Subsidy", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' In Browse mode the subsidy reference hides when the Guid? has no value.
    ''' </summary>
    Public ReadOnly Property HireID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Subsidy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        If HireID_Subsidy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SubsidyAmt"

    ''' <summary>
    ''' Returns the subsidy amount as a Decimal. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblHire", "SubsidyAmt")> Public ReadOnly Property HireID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return CDec(1)
            Return HireID_HireLK?.SubsidyAmt
        End Get
    End Property

    ''' <summary>
    ''' Subsidy amount text, from the hook or the culture currency format.
    ''' </summary>
    Public ReadOnly Property HireID_SubsidyAmt_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("HireID_SubsidyAmt", myValue) Then
                myValue = $"{HireID_SubsidyAmt:c}"
            End If
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the subsidy amount, keyed "SubsidyAmt".
    ''' </summary>
    Public ReadOnly Property HireID_SubsidyAmt_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_SubsidyAmt", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Hook-first visibility for the subsidy amount.
    ''' </summary>
    Public ReadOnly Property HireID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_SubsidyAmt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        ' A zero subsidy amount hides in Browse mode, while the subsidy reference
                        ' above is judged on its own.
                        If HireID_SubsidyAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "DiscountDsc"

    ''' <summary>
    ''' Returns the hire's discount description text, or Nothing when there is no lookup. The
    ''' attribute records a maximum length of 255.
    ''' </summary>
    <VSEditor("tblHire", "DiscountDsc", MaxLength:=255)> Public ReadOnly Property HireID_DiscountDsc As String
        Get
            ' Design mode returns a fixed literal for the description.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Return HireID_HireLK?.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' Caption for the description. The language key is "DiscountDsc", but the literal passed
    ''' alongside it is "Discount".
    ''' </summary>
    Public ReadOnly Property HireID_DiscountDsc_Label As String
        Get
            'Default the control label to an empty string.
            Dim myLabelCaption As String = ""
            If Not UserGetLabelDsc("HireID_DiscountDsc", myLabelCaption) Then
                'Normal Caption handling action, if required, goes here: 
                myLabelCaption = GalsaniaLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return myLabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Hook-first visibility for the discount description.
    ''' </summary>
    Public ReadOnly Property HireID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DiscountDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Browse Then
                        ' Both Nothing and "" hide the description in Browse mode, because Visual
                        ' Basic treats them as equal when comparing strings.
                        If HireID_DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Discount"

    ''' <summary>
    ''' Returns the hire's discount as a Decimal. Design mode returns 1. In this region only the
    ''' value property is declared, with no label, formatted or visibility property beside it.
    ''' </summary>
    <VSEditor("tblHire", "Discount")> Public ReadOnly Property HireID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return CDec(1)
            Return HireID_HireLK?.Discount
        End Get
    End Property

#End Region


End Class
End Namespace
