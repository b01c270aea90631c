' Exposes fields of the audition reached through Audition_AuditionLK as read-only view-model
' properties, each with companion members for a display label, sometimes a formatted text, and a
' visibility flag. Every value getter returns a fixed value in design mode. Otherwise it reads the
' linked record through null-conditional access and falls back to Nothing or a default value when
' no record is linked. Label, formatted and visibility getters first ask the user hooks
' UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, keyed by the property name.
' They apply their own defaults only when those hooks decline. In Screen view mode several
' visibility getters then hide fields whose value is empty, zero or missing.
Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModel

    ''' <summary>
    ''' Visibility is resolved in two stages. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, and only Notspecified falls through to the view-mode rule. Any other enum
    ''' value hides the field. Most _Visible properties below repeat this shape.
    ''' </summary>
    Public ReadOnly Property Audition_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' In Screen mode a cost of zero hides the field, so a free audition
                            ' shows no cost row. Other view modes show the field even when the
                            ' cost is zero.
                            If (Audition_Cost = 0) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "LedgerCode")>
    Public ReadOnly Property Audition_LedgerCode As Guid
        Get
            ' In design mode a fixed value is returned and Audition_AuditionLK is never read.
            ' Every value getter in this class starts with this guard.
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The null-conditional read yields Nothing when no audition is linked, and If() turns
            ' that into Guid.Empty. Callers therefore always get a Guid, never Nothing, from this
            ' non-nullable property.
            Return If(Audition_AuditionLK?.LedgerCode, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property Audition_LedgerCode_Label As String
        Get
            Dim sVal As String = ""
            ' When the label override succeeds, whatever it left in sVal is returned as-is.
            ' Otherwise the localized string for key LedgerCode is used, with Ledger Code as its
            ' default text. Every _Label property in this class follows this fallback order.
            If (UserGetLabelDsc(NameOf(Audition_LedgerCode), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_LedgerCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with no override the ledger code is shown in
                    ' every view mode, even when it is Guid.Empty. There is no empty-value check
                    ' here, unlike Audition_Cost_Visible.
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 1, which fits the one-letter status codes that
    ''' Audition_AuditionStatus_Formatted maps.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionStatus", MaxLength:=1)>
    Public ReadOnly Property Audition_AuditionStatus As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "L"
            End If
            ' No default is substituted, unlike the value-type properties: a missing lookup
            ' returns Nothing.
            Return Audition_AuditionLK?.AuditionStatus
        End Get
    End Property
    Public ReadOnly Property Audition_AuditionStatus_Formatted As String
        Get
            Dim sVal As String = ""
            ' A user formatting override takes priority. The built-in code-to-text mapping runs
            ' only when that override returns False.
            If (UserGetFormattedValue(NameOf(Audition_AuditionStatus), sVal) = False) Then
                ' A Nothing status returns an empty string before the Select Case is reached.
                If Audition_AuditionStatus Is Nothing Then Return ""
                ' L maps to Live and P to Pending. Any other code yields an empty string rather
                ' than the raw code, so an unexpected status displays as blank.
                Select Case Audition_AuditionStatus
                    Case "L"
                        sVal = "Live"
                    Case "P"
                        sVal = "Pending"
                    Case Else
                        sVal = ""
                End Select
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_AuditionStatus_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_AuditionStatus), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("AuditionStatus", "Audition Status")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_AuditionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_AuditionStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' VB string equality treats Nothing as equal to an empty string. So in
                            ' Screen mode this hides the field both when no audition is linked and
                            ' when the status is blank.
                            If (Audition_AuditionStatus = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the single Live option rather than the whole field. The key is a
    ''' literal built from the field name plus the option name. There is no view-mode fallback, so
    ''' with no override the option is shown in every mode.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Live_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus_Live")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option whatever the view mode or the current status
                    ' value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Live option, keyed on the literal Audition_AuditionStatus_Pending.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "VATCode")>
    Public ReadOnly Property Audition_VATCode As Guid
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Falls back to Guid.Empty when no audition is linked, as Audition_LedgerCode does.
            Return If(Audition_AuditionLK?.VATCode, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property Audition_VATCode_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_VATCode), sVal) = False) Then
                ' Key and default text are both VATCode, so without a translation the label shows
                ' the bare field name.
                sVal = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the ledger code, Notspecified shows the VAT code in every view mode,
                    ' including when it is Guid.Empty.
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "AdditionalInformationForm")>
    Public ReadOnly Property Audition_AdditionalInformationForm As Guid?
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' This property is nullable. It is Nothing both when no audition is linked and when
            ' the linked record has no form, and the visibility check below cannot tell these
            ' cases apart.
            Return Audition_AuditionLK?.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property Audition_AdditionalInformationForm_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_AdditionalInformationForm), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_AdditionalInformationForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' In Screen mode a missing form hides the field. In other modes the
                            ' field is shown even when it is empty.
                            If (Audition_AdditionalInformationForm.HasValue = False) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "EvidenceRequired")>
    Public ReadOnly Property Audition_EvidenceRequired As Integer
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return 0
            End If
            ' A missing lookup falls back to 0, which the formatter below renders as Not Required.
            Return If(Audition_AuditionLK?.EvidenceRequired, 0)
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceRequired_Formatted As String
        Get
            Dim sVal As String = ""
            If (UserGetFormattedValue(NameOf(Audition_EvidenceRequired), sVal) = False) Then
                ' 0 maps to Not Required and 1 to With Application. Any other number formats as an
                ' empty string, so a stored value of 2 displays blank.
                Select Case Audition_EvidenceRequired
                    Case 0
                        sVal = "Not Required"
                    Case 1
                        sVal = "With Application"
                    Case Else
                        sVal = ""
                End Select
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceRequired_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_EvidenceRequired), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_EvidenceRequired))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' Worked through: with no linked audition the value is 0, so Screen
                            ' mode hides the field. As a result, the Not Required text appears
                            ' only in other view modes or under an explicit Show override.
                            If (Audition_EvidenceRequired = 0) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Option-level visibility for the value 0. The key uses No while the formatter's text is Not
    ''' Required, so overrides must use this literal key.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceRequired_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Option-level visibility for the value 1, keyed on Audition_EvidenceRequired_WithApplication.
    ''' With no override the option is shown.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired_WithApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 10000; the getter itself returns the text without
    ''' truncating it.
    ''' </summary>
    <VSEditor("tblAudition", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property Audition_EvidenceDsc As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(EvidenceDsc Value)"
            End If
            Return Audition_AuditionLK?.EvidenceDsc
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceDsc_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_EvidenceDsc), sVal) = False) Then
                ' The label key is EvidenceDsc, but the default text is just Evidence.
                sVal = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_EvidenceDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' Nothing compares equal to an empty string here, so a missing or
                            ' blank description hides the field in Screen mode.
                            If (Audition_EvidenceDsc = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "RequestExperience")>
    Public ReadOnly Property Audition_RequestExperience As Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return False
            End If
            ' Returns False when no audition is linked, which is indistinguishable from a record
            ' where the flag is off.
            Return If(Audition_AuditionLK?.RequestExperience, False)
        End Get
    End Property
    Public ReadOnly Property Audition_RequestExperience_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_RequestExperience), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_RequestExperience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_RequestExperience))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override the flag is shown in every view mode, including when it is
                    ' False.
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "RequestReason")>
    Public ReadOnly Property Audition_RequestReason As Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return False
            End If
            ' Same fallback as RequestExperience: False when the lookup is missing.
            Return If(Audition_AuditionLK?.RequestReason, False)
        End Get
    End Property
    Public ReadOnly Property Audition_RequestReason_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_RequestReason), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_RequestReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_RequestReason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "OpenDate")>
    Public ReadOnly Property Audition_OpenDate As Date
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                ' The string literal is implicitly converted to Date by VB's conversion rules
                ' before being returned.
                Return "01-Jan-2000"
            End If
            ' A missing lookup yields Date.MinValue. This is the same value as Nothing for a Date,
            ' and the visibility check below relies on that.
            Return If(Audition_AuditionLK?.OpenDate, Date.MinValue)
        End Get
    End Property
    Public ReadOnly Property Audition_OpenDate_Formatted As String
        Get
            Dim sVal As String = ""
            If (UserGetFormattedValue(NameOf(Audition_OpenDate), sVal) = False) Then
                ' Formats with the current UI culture, so the abbreviated month name follows the
                ' user's language. The pattern gives a two-digit day, an abbreviated month and a
                ' two-digit year, separated by hyphens. No empty check is made, so a missing
                ' lookup formats Date.MinValue instead of returning blank.
                sVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_OpenDate)
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_OpenDate_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_OpenDate), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_OpenDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_OpenDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' For a Date, Nothing means Date.MinValue. In Screen mode this hides
                            ' the field exactly when the fallback above was taken or the record
                            ' holds that minimum value.
                            If (Audition_OpenDate = Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "CloseDate")>
    Public ReadOnly Property Audition_CloseDate As Date
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "01-Jan-2000"
            End If
            ' Same Date.MinValue fallback as the open date.
            Return If(Audition_AuditionLK?.CloseDate, Date.MinValue)
        End Get
    End Property
    Public ReadOnly Property Audition_CloseDate_Formatted As String
        Get
            Dim sVal As String = ""
            If (UserGetFormattedValue(NameOf(Audition_CloseDate), sVal) = False) Then
                ' Same culture and pattern as the open date. A missing close date also formats
                ' Date.MinValue rather than blank text.
                sVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CloseDate)
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_CloseDate_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_CloseDate), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_CloseDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' Hidden in Screen mode when the close date equals Date.MinValue,
                            ' which includes the case where no audition is linked.
                            If (Audition_CloseDate = Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "CourseStartDate")>
    Public ReadOnly Property Audition_CourseStartDate As Date?
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "01-Jan-2000"
            End If
            ' This date is nullable, unlike the open and close dates. It is Nothing when no
            ' audition is linked or no start date is set.
            Return Audition_AuditionLK?.CourseStartDate
        End Get
    End Property
    Public ReadOnly Property Audition_CourseStartDate_Formatted As String
        Get
            Dim sVal As String = ""
            If (UserGetFormattedValue(NameOf(Audition_CourseStartDate), sVal) = False) Then
                ' The HasValue check leaves sVal empty for a missing date, so the text is blank
                ' rather than a minimum date. String.Format receives the boxed underlying Date, so
                ' the pattern still applies.
                If (Audition_CourseStartDate.HasValue) Then
                    sVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CourseStartDate)
                End If
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_CourseStartDate_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_CourseStartDate), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("CourseStartDate", "Course Start Date")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_CourseStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_CourseStartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' Screen mode hides a missing start date; other modes show the field
                            ' with blank formatted text.
                            If (Audition_CourseStartDate.HasValue = False) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "AuditionResultForm")>
    Public ReadOnly Property Audition_AuditionResultForm As Guid?
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when no audition is linked or the record has no result form set.
            Return Audition_AuditionLK?.AuditionResultForm
        End Get
    End Property
    Public ReadOnly Property Audition_AuditionResultForm_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_AuditionResultForm), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("AuditionResultForm", "Audition Result Form")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_AuditionResultForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_AuditionResultForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' Hidden in Screen mode when no result form is set, matching the
                            ' additional information form rule.
                            If (Audition_AuditionResultForm.HasValue = False) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "ImageExists")>
    Public ReadOnly Property Audition_ImageExists As Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return False
            End If
            ' Returns False when no audition is linked.
            Return If(Audition_AuditionLK?.ImageExists, False)
        End Get
    End Property
    Public ReadOnly Property Audition_ImageExists_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_ImageExists), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_ImageExists))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override the flag is shown in every view mode, whether it is True or
                    ' False.
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Audition_Tags As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(Tags Value)"
            End If
            ' Returned exactly as stored; the getter does no splitting or trimming of the tag
            ' text.
            Return Audition_AuditionLK?.Tags
        End Get
    End Property
    Public ReadOnly Property Audition_Tags_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Audition_Tags), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition_Tags))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' Missing or empty tags hide the field in Screen mode. Whitespace-only
                            ' text is not equal to an empty string, so it stays visible.
                            If (Audition_Tags = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive has only a label and a visibility flag, with no value getter. Both use the literal
    ''' key Audition_Archive for their overrides.
    ''' </summary>
    Public ReadOnly Property Audition_Archive_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc("Audition_Archive", sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Audition_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override Archive is shown in every view mode, since there is no
                    ' value to test for emptiness.
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
