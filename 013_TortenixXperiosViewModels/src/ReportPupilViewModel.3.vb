' Exposes the fields of one audition applicant record to a report view, each as a read-only value,
' and for most fields also a label and a visibility flag, with a formatted string for the amount
' and date fields. Every value property reads from the object held in
' AuditionApplicant_AuditionApplicantLK through a null-conditional access, or returns a fixed
' sample while Bootstrapper.IsDesignMode is set. The label, formatted and visibility properties
' first ask a user hook (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility), keyed
' by a string equal to the field's base property name, and fall back to built-in rules only when
' the hook gives no answer. The built-in visibility rule depends on ViewMode, so the same empty
' field can be hidden in view mode and shown in any other mode.
Imports Tortenix.Xperios.Core

Partial Public Class ReportPupilViewModel

    ''' <summary>
    ''' The attribute tags the property with a table name and a column name. The getter reads the
    ''' second bursary amount from the lookup object. In design mode it returns 1, which the
    ''' _Visible rule treats as non-zero, so the field shows there.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1D
            Return AuditionApplicant_AuditionApplicantLK?.Bursary2Amt
        End Get
    End Property
    ''' <summary>
    ''' Text from the formatting hook is returned as is when the hook reports success. Otherwise the
    ''' amount is formatted with the "c" currency specifier. No format provider is passed, so the
    ''' current culture decides the symbol and separators; for example, 1500.5 under British English
    ''' gives £1,500.50.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim result As String = ""
            ' This key, like the keys passed in the _Label and _Visible properties, is the field's
            ' base property name. Renaming the property without changing these strings leaves the
            ' hooks answering for the old name.
            If (Not UserGetFormattedValue("AuditionApplicant_Bursary2Amt", result)) Then
                result = String.Format("{0:c}", AuditionApplicant_Bursary2Amt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' When the label hook reports success, the text it wrote into result is used. Otherwise the
    ''' language lookup is called with the column name as its key and a readable English caption as
    ''' the second argument, so a hook always takes precedence over the language table.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_Bursary2Amt", result)) Then
                result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in three tiers: an explicit Hide or Show from the hook wins. With
    ''' Notspecified, the field is hidden only in View mode when the amount is exactly 0, and shown
    ''' in every other mode. For example, an amount of 0 gives False in View mode and True in any
    ''' other mode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_Bursary2Amt = 0D Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' This line is reached only when the hook returns a value other than the three handled
            ' cases, and such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The property is nullable, so when the lookup object is Nothing, the null-conditional access
    ''' yields Nothing instead of throwing. The visibility rule below relies on that Nothing to hide
    ''' the field in View mode.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "InterestSource")>
    Public ReadOnly Property AuditionApplicant_InterestSource As Guid?
        Get
            ' Guid.Parse returns a real value, not Nothing, so in design mode this field counts as
            ' present and its _Visible rule shows it.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.InterestSource
        End Get
    End Property

    ''' <summary>
    ''' The hook wins when it reports success. Otherwise the language lookup gives the caption,
    ''' keyed by the bare column name rather than the prefixed property name that is passed to the
    ''' hook.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_InterestSource_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_InterestSource", result)) Then
                result = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same three-tier rule as for the bursary amount. With Notspecified in View mode, the
    ''' emptiness test here is Is Nothing, because the value is a nullable Guid.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_InterestSource_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Any non-Nothing Guid counts as filled; the test never looks at the
                        ' Guid's content.
                        If AuditionApplicant_InterestSource Is Nothing Then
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

    ''' <summary>
    ''' A nullable reference read from the lookup object. It is Nothing whenever that object is
    ''' absent.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")>
    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_AdditionalInformationForm", result)) Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown outright on the hook's Show. In View mode with no hook decision, it is hidden while
    ''' the reference is Nothing.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_AdditionalInformationForm Is Nothing Then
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

    ''' <summary>
    ''' Design mode returns a string literal that is implicitly converted to Date on return. That
    ''' narrowing conversion compiles only with Option Strict off.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property AuditionApplicant_LeaveRequestDate As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000"
            Return AuditionApplicant_AuditionApplicantLK?.LeaveRequestDate
        End Get
    End Property

    ''' <summary>
    ''' With no hook text and a present date, the date is written as a two-digit day, an abbreviated
    ''' month name and a two-digit year. The month name comes from the current UI culture, not the
    ''' current culture, so the two can differ. A missing date leaves the result as an empty string.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim result As String = ""
            If (Not UserGetFormattedValue("AuditionApplicant_LeaveRequestDate", result)) Then
                ' (X Is Nothing) = False is a not-Nothing test. It keeps result empty for a
                ' missing date instead of formatting it.
                If (AuditionApplicant_LeaveRequestDate Is Nothing) = False Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_LeaveRequestDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_LeaveRequestDate", result)) Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode without a hook decision, a missing date hides the field. In edit or any other
    ''' mode, the field stays visible, so an empty date can still be filled in.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_LeaveRequestDate Is Nothing Then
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

    ''' <summary>
    ''' Returns Nothing when the lookup object is absent. The MaxLength in the attribute is only
    ''' metadata here; the getter does not truncate or check the length.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(LeaveRequestInfo Value)"
            Return AuditionApplicant_AuditionApplicantLK?.LeaveRequestInfo
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_LeaveRequestInfo", result)) Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified in View mode, the field is hidden when the text is empty.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visual Basic's = comparison with "" is also True for Nothing, so an
                        ' absent lookup object, a Nothing value and an empty string all hide the
                        ' field.
                        If AuditionApplicant_LeaveRequestInfo = "" Then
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

    ''' <summary>
    ''' A nullable reference like InterestSource, which becomes Nothing when the lookup object is
    ''' absent.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveReason")>
    Public ReadOnly Property AuditionApplicant_LeaveReason As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.LeaveReason
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReason_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_LeaveReason", result)) Then
                result = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other nullable references: the hook's decision first, then hidden in View
    ''' mode only when the value is Nothing.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LeaveReason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_LeaveReason Is Nothing Then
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

    ''' <summary>
    ''' Free text limited by the attribute to 255 characters, returned as stored, or Nothing when
    ''' the lookup object is absent.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(LeaveReasonInfo Value)"
            Return AuditionApplicant_AuditionApplicantLK?.LeaveReasonInfo
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_LeaveReasonInfo", result)) Then
                result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The "" comparison below catches both Nothing and empty text.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_LeaveReasonInfo = "" Then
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

    ''' <summary>
    ''' Handled the same way as LeaveRequestDate: a design-mode literal converted to Date, and
    ''' otherwise the lookup value or Nothing.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "FinishDate")>
    Public ReadOnly Property AuditionApplicant_FinishDate As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000"
            Return AuditionApplicant_AuditionApplicantLK?.FinishDate
        End Get
    End Property

    ''' <summary>
    ''' Uses the same day, short-month and short-year pattern with the UI culture. Under a French UI
    ''' culture, for example, the month abbreviation appears in French.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_FinishDate_Formatted As String
        Get
            Dim result As String = ""
            If (Not UserGetFormattedValue("AuditionApplicant_FinishDate", result)) Then
                If (AuditionApplicant_FinishDate Is Nothing) = False Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_FinishDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_FinishDate", result)) Then
                result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A missing finish date is hidden only in View mode with no hook decision.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_FinishDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_FinishDate Is Nothing Then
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

    ''' <summary>
    ''' A nullable date from the lookup object, Nothing when that object is absent.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000"
            Return AuditionApplicant_AuditionApplicantLK?.ChangeRequestDate
        End Get
    End Property

    ''' <summary>
    ''' The hook text is used if it is supplied. Otherwise a present date is formatted with the UI
    ''' culture, and a missing date yields an empty string rather than Nothing.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Formatted As String
        Get
            Dim result As String = ""
            If (Not UserGetFormattedValue("AuditionApplicant_ChangeRequestDate", result)) Then
                If (AuditionApplicant_ChangeRequestDate Is Nothing) = False Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ChangeRequestDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_ChangeRequestDate", result)) Then
                result = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The hook's Hide or Show wins. Otherwise the field is hidden in View mode while the date is
    ''' missing.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_ChangeRequestDate Is Nothing Then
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

    ''' <summary>
    ''' Longer free text, with a MaxLength of 1000 in the attribute. The getter still returns the
    ''' stored value unchanged.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(ChangeRequestInfo Value)"
            Return AuditionApplicant_AuditionApplicantLK?.ChangeRequestInfo
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_ChangeRequestInfo", result)) Then
                result = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode without a hook decision, empty or Nothing text hides the field.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_ChangeRequestInfo = "" Then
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

    ''' <summary>
    ''' The attribute allows up to 10000 characters. The value comes straight from the lookup
    ''' object.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Reason", MaxLength:=10000)>
    Public ReadOnly Property AuditionApplicant_Reason As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(Reason Value)"
            Return AuditionApplicant_AuditionApplicantLK?.Reason
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Reason_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_Reason", result)) Then
                result = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode with no hook decision when the text is empty or Nothing. Shown in every
    ''' other mode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Reason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_Reason = "" Then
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

    ''' <summary>
    ''' Another long text field (MaxLength 10000), read in the same way as Reason.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Experience", MaxLength:=10000)>
    Public ReadOnly Property AuditionApplicant_Experience As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(Experience Value)"
            Return AuditionApplicant_AuditionApplicantLK?.Experience
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Experience_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_Experience", result)) Then
                result = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same text rule: the hook first, then hidden in View mode when the text is empty.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Experience_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_Experience = "" Then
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

    ''' <summary>
    ''' Declared as a non-nullable Guid, unlike the Guid? fields above, so the value is converted to
    ''' Guid on return. As a result, its visibility rule cannot test for Nothing.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "VATCode")>
    Public ReadOnly Property AuditionApplicant_VATCode As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATCode_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_VATCode", result)) Then
                result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both the View branch and the other branch return True, so with Notspecified the field is
    ''' always shown. Only the hook's Hide, or a hook value outside the three handled cases, hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblAudition rather than tblAuditionApplicant, yet the value is read from
    ''' the same lookup object, which exposes this column as well.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property AuditionApplicant_AuditionDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(AuditionDsc Value)"
            Return AuditionApplicant_AuditionApplicantLK?.AuditionDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AuditionDsc_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_AuditionDsc", result)) Then
                ' The language key is the column name, but the English caption passed is
                ' "Audition", not a spaced form of the key.
                result = XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AuditionDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_AuditionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_AuditionDsc = "" Then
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

    ''' <summary>
    ''' A non-nullable Guid tagged with tblAudition and read from the same lookup object.
    ''' </summary>
    <VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property AuditionApplicant_ServiceType As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceType_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_ServiceType", result)) Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified, it is shown in every mode; the value is never tested for emptiness.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Description text tagged with tblServiceType and read from the same lookup object. It returns
    ''' Nothing when that object is absent.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(ServiceTypeDsc Value)"
            Return AuditionApplicant_AuditionApplicantLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_ServiceTypeDsc", result)) Then
                ' The English caption here is the same as ServiceType's ("Service Type"), so both
                ' fields show the same caption unless a language entry or the hook tells them
                ' apart.
                result = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_ServiceTypeDsc = "" Then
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

    ''' <summary>
    ''' A Byte value. Design mode returns 1, which is implicitly widened from Integer to Byte.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory As Byte
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1
            Return AuditionApplicant_AuditionApplicantLK?.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_ServiceTypeCategory", result)) Then
                result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Like the other non-nullable fields, it is always visible with Notspecified, whatever the
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid tagged with tblAudition. Its visibility rule below shows it in every
    ''' mode unless the hook says otherwise.
    ''' </summary>
    <VSEditor("tblAudition", "AcademicYear")>
    Public ReadOnly Property AuditionApplicant_AcademicYear As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.AcademicYear
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AcademicYear_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("AuditionApplicant_AcademicYear", result)) Then
                result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Only the hook can hide this field, through Hide or through a value outside the three handled
    ''' cases.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tagged with tblContact and a MaxLength of 30, yet read from the same lookup object as the
    ''' applicant fields. It returns Nothing when that object is absent.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_FirstName As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(FirstName Value)"
            Return AuditionApplicant_AuditionApplicantLK?.FirstName
        End Get
    End Property

End Class
