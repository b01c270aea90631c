' Exposes read-only display properties for an audition applicant on the group member view model.
' Each field has a raw value and, for most fields, a formatted string, a label and a visibility
' flag. Raw values are read on every access through AuditionApplicant_AuditionApplicantLK(). When
' that returns Nothing, each getter falls back to its type's default, and in designer mode a fixed
' design-time value is returned before any lookup. The formatted, label and visible properties
' first ask the user-code hooks UserGetFormattedValue, UserGetLabelDsc and
' UserCodeCheckVisibility, keyed by the property's base name. They use the built-in formatting,
' language strings or view-mode rule only when the hook returns anything other than True or an
' explicit Show/Hide.
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Status"

    ''' <summary>
    ''' Turns the one-letter status code into display text. A hook answer wins. Otherwise a missing
    ''' status gives an empty string, each of the eight listed codes maps to fixed English text, and
    ''' any other code also gives an empty string. For example "G" returns "Transferred to Group",
    ''' while an unlisted letter falls to Case Else. These texts are not passed through
    ''' XperiosLanguage, unlike the label below.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Formatted() As String
        Get
            Dim sValue As String = ""
            ' The hook is expected to fill sValue when it returns True. That text is returned as
            ' is, even when it is empty, so a hook can deliberately blank the value.
            If UserGetFormattedValue("AuditionApplicant_Status", sValue) = True Then
                Return sValue
            Else
                ' Guards the Select Case so a status that was never set returns an empty string
                ' before any code is matched.
                If AuditionApplicant_Status Is Nothing Then
                    Return ""
                Else
                    Select Case AuditionApplicant_Status
                        Case "A"
                            Return "Active"
                        Case "C"
                            Return "Cancelled"
                        Case "E"
                            Return "Transferred to Event"
                        Case "G"
                            Return "Transferred to Group"
                        Case "I"
                            Return "Invited"
                        Case "M"
                            Return "Modification Requested"
                        Case "R"
                            Return "Requested Cancellation"
                        Case "S"
                            Return "Transferred to Study"
                        ' Unknown codes show as blank rather than as the raw letter, so adding a
                        ' new status code needs a new Case here to appear on screen.
                        Case Else
                            Return ""
                    End Select
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook first; otherwise the text comes from XperiosLanguage using the key "Status" with the
    ''' English text "Status" passed alongside. Every Label property in this class follows this
    ''' two-step pattern with its own key.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_Status", sValue) = True Then
                Return sValue
            Else
                Return XperiosLanguage.GetLanguageString("Status", "Status")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves visibility in three steps. An explicit Hide or Show from user code decides
    ''' outright. Notspecified shows the field in every mode except read-only, where an empty status
    ''' hides it. Any other enum value hides it. So in read-only mode a status of "A" is shown and
    ''' an unset status is hidden, while in edit mode both are shown so the user can fill the field
    ''' in.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' In VB a string compared to "" with = is also True when the string is
                        ' Nothing, so this one test hides both a missing and an empty status.
                        If AuditionApplicant_Status = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the single "Active" status choice, under its own user-code key. Unlike the
    ''' field rule above, Notspecified shows it regardless of view mode or current value. Hiding
    ''' this key leaves the other choices and the status field itself untouched.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Active_Visible() As Boolean
        Get
            ' The key string must match the one user code checks; renaming it silently detaches
            ' any existing Hide/Show rule.
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Active")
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
    ''' Same rule as the Active choice, looked up under the key AuditionApplicant_Status_Cancelled.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Cancelled_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Cancelled")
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
    ''' Same rule as the Active choice, under the key AuditionApplicant_Status_TransferEvent.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_TransferEvent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferEvent")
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
    ''' Same rule as the Active choice, under the key AuditionApplicant_Status_TransferGroup.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_TransferGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferGroup")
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
    ''' Same rule as the Active choice, under the key AuditionApplicant_Status_Invited.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Invited_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Invited")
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
    ''' Same rule as the Active choice, under the key
    ''' AuditionApplicant_Status_ModificationRequested.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_ModificationRequested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_ModificationRequested")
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
    ''' Same rule as the Active choice, under the key
    ''' AuditionApplicant_Status_RequestedCancellation.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_RequestedCancellation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_RequestedCancellation")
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
    ''' Same rule as the Active choice, under the key AuditionApplicant_Status_TransferStudy.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_TransferStudy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferStudy")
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

#End Region

#Region "ApplicationDateTime"

    ''' <summary>
    ''' The attribute receives the table name tblAuditionApplicant and the column name as arguments.
    ''' Every raw-value property below carries the same pairing for its own column.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime() As Date
        Get
            ' Designer mode returns a fixed literal before any lookup, so a design surface gets a
            ' value without loading data. CDate parses the literal text under the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' Returning Nothing from a Date getter yields Date.MinValue, not an empty value.
                ' The formatted property therefore prints that minimum date, and the Visible check
                ' relies on comparing against Nothing to detect it.
                Return Nothing
            End If
            Return LK.ApplicationDateTime
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Formatted() As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("AuditionApplicant_ApplicationDateTime", sValue) = True Then
                Return sValue
            Else
                ' Formats with the UI culture of the current thread: a two-digit day, the
                ' culture's abbreviated month name and a two-digit year, separated by hyphens. The
                ' time part is dropped. The currency properties below use String.Format without a
                ' provider, so they follow the current culture instead.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ApplicationDateTime)
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_ApplicationDateTime", sValue) = True Then
                Return sValue
            Else
                ' Default label text splits the key into words: "ApplicationDateTime" becomes
                ' "Application Date Time".
                Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' Date = Nothing is a comparison with Date.MinValue. In read-only mode the
                        ' field is hidden when there is no applicant record or when the stored
                        ' value equals that minimum.
                        If AuditionApplicant_ApplicationDateTime = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=20 is passed to the attribute alongside the table and column. The getter itself
    ''' does not truncate or check length.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property AuditionApplicant_ApplicationRef() As String
        Get
            ' Designer mode returns a readable marker string so the field's position is visible on
            ' the design surface.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' A missing record gives Nothing. No Formatted property exists for this field, so
                ' bindings read the raw string.
                Return Nothing
            End If
            Return LK.ApplicationRef
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ApplicationRef_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_ApplicationRef", sValue) = True Then
                Return sValue
            Else
                Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ApplicationRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' Because Nothing equals "" here, both a missing record and an empty
                        ' reference hide the field in read-only mode.
                        If AuditionApplicant_ApplicationRef = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Fee"
    <VSEditor("tblAuditionApplicant", "Fee")>
    Public ReadOnly Property AuditionApplicant_Fee() As Decimal
        Get
            ' Designer mode returns 1, so currency formatting and the read-only non-zero test both
            ' have something to show.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' Nothing converts to 0D for a Decimal. A missing record therefore shows as a zero
                ' fee rather than as a blank.
                Return Nothing
            End If
            Return LK.Fee
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Fee_Formatted() As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("AuditionApplicant_Fee", sValue) = True Then
                Return sValue
            Else
                ' Standard currency format under the current culture. For example, 12.5 gives
                ' "$12.50" under en-US, and a missing record gives "$0.00".
                Return String.Format("{0:c}", AuditionApplicant_Fee)
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Fee_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_Fee", sValue) = True Then
                Return sValue
            Else
                Return XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Fee_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' Decimal = Nothing compares with 0. In read-only mode a fee of 0, or no
                        ' record at all, hides the field, while a fee of 15 shows it.
                        If AuditionApplicant_Fee = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID"
    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public ReadOnly Property AuditionApplicant_DiscountCodeID() As System.Guid?
        Get
            ' Designer mode returns a parsed Guid, so the nullable has a value and the read-only
            ' HasValue test passes on the design surface.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' For a nullable Guid, Nothing means no value. HasValue below is how the absence
                ' is detected.
                Return Nothing
            End If
            Return LK.DiscountCodeID
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_DiscountCodeID", sValue) = True Then
                Return sValue
            Else
                ' No Formatted property exists for this identifier, so only the label and
                ' visibility are supplied for it.
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' Read-only mode hides the field only when no Guid is present, whether
                        ' because the record is missing or the column is empty. Any present Guid
                        ' shows it.
                        If Not AuditionApplicant_DiscountCodeID.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeAmt"
    <VSEditor("tblAuditionApplicant", "DiscountCodeAmt")>
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt() As Decimal
        Get
            ' Designer mode returns 1, as for Fee.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' A missing record gives 0D, indistinguishable here from a real zero discount.
                Return Nothing
            End If
            Return LK.DiscountCodeAmt
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Formatted() As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("AuditionApplicant_DiscountCodeAmt", sValue) = True Then
                Return sValue
            Else
                ' Currency format under the current culture, the same as Fee.
                Return String.Format("{0:c}", AuditionApplicant_DiscountCodeAmt)
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_DiscountCodeAmt", sValue) = True Then
                Return sValue
            Else
                ' The default label is "Discount Code Amt", spaced from the key.
                Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' A zero discount amount hides the field in read-only mode. With an amount
                        ' of 5 it stays visible.
                        If AuditionApplicant_DiscountCodeAmt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Bursary1"
    <VSEditor("tblAuditionApplicant", "Bursary1")>
    Public ReadOnly Property AuditionApplicant_Bursary1() As System.Guid?
        Get
            ' Designer mode returns a Guid with a value, as for DiscountCodeID.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' Missing record gives a nullable with no value.
                Return Nothing
            End If
            Return LK.Bursary1
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary1_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary1", sValue) = True Then
                Return sValue
            Else
                ' Default label "Bursary 1" separates the trailing digit from the key text.
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' Read-only mode hides the field when no bursary Guid is set; edit mode
                        ' always shows it unless user code says Hide.
                        If Not AuditionApplicant_Bursary1.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Bursary2"
    <VSEditor("tblAuditionApplicant", "Bursary2")>
    Public ReadOnly Property AuditionApplicant_Bursary2() As System.Guid?
        Get
            ' Designer mode returns a Guid with a value, mirroring Bursary1.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' Missing record gives a nullable with no value.
                Return Nothing
            End If
            Return LK.Bursary2
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary2_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary2", sValue) = True Then
                Return sValue
            Else
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' Same HasValue rule as Bursary1, applied to the second bursary
                        ' independently. One can show while the other is hidden.
                        If Not AuditionApplicant_Bursary2.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Bursary1Amt"
    <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt() As Decimal
        Get
            ' Designer mode returns 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' Missing record gives 0D.
                Return Nothing
            End If
            Return LK.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Formatted() As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("AuditionApplicant_Bursary1Amt", sValue) = True Then
                Return sValue
            Else
                ' Currency format under the current culture.
                Return String.Format("{0:c}", AuditionApplicant_Bursary1Amt)
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary1Amt", sValue) = True Then
                Return sValue
            Else
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' In read-only mode a bursary amount of 0 hides the field. Showing a zero
                        ' amount requires user code to return Show for this key.
                        If AuditionApplicant_Bursary1Amt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Bursary2Amt"
    <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt() As Decimal
        Get
            ' Designer mode returns 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' Missing record gives 0D.
                Return Nothing
            End If
            Return LK.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Formatted() As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("AuditionApplicant_Bursary2Amt", sValue) = True Then
                Return sValue
            Else
                ' Currency format under the current culture, matching Bursary1Amt so both amounts
                ' line up the same way.
                Return String.Format("{0:c}", AuditionApplicant_Bursary2Amt)
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary2Amt", sValue) = True Then
                Return sValue
            Else
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' Zero hides in read-only mode, independently of Bursary1Amt.
                        If AuditionApplicant_Bursary2Amt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "VATCode"
    <VSEditor("tblAuditionApplicant", "VATCode")>
    Public ReadOnly Property AuditionApplicant_VATCode() As System.Guid?
        Get
            ' Designer mode returns a Guid with a value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' Missing record gives a nullable with no value.
                Return Nothing
            End If
            Return LK.VATCode
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATCode_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_VATCode", sValue) = True Then
                Return sValue
            Else
                ' The label key and default text are both "VATCode", with no word split, unlike
                ' most labels here.
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' Read-only mode hides the field when no VAT code Guid is present.
                        If Not AuditionApplicant_VATCode.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "VATRate"
    ''' <summary>
    ''' Stored as Single, not Decimal, so it formats and compares with floating-point rules.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "VATRate")>
    Public ReadOnly Property AuditionApplicant_VATRate() As Single
        Get
            ' Designer mode returns 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' Returns 0 explicitly; for a Single this is the same value Nothing would give, so
                ' a missing record reads as a zero rate.
                Return 0
            End If
            Return LK.VATRate
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATRate_Formatted() As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("AuditionApplicant_VATRate", sValue) = True Then
                Return sValue
            Else
                ' Plain "{0}" uses the Single's default string form with no percent sign or fixed
                ' decimals. For example 20 gives "20" and 17.5 gives "17.5", with the culture's
                ' decimal separator.
                Return String.Format("{0}", AuditionApplicant_VATRate)
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATRate_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_VATRate", sValue) = True Then
                Return sValue
            Else
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' Single = Nothing compares with 0.0. A zero rate, or no record, hides the
                        ' field in read-only mode.
                        If AuditionApplicant_VATRate = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "GoodsValue"
    <VSEditor("tblAuditionApplicant", "GoodsValue")>
    Public ReadOnly Property AuditionApplicant_GoodsValue() As Decimal
        Get
            ' Designer mode returns 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                ' Missing record gives 0D.
                Return Nothing
            End If
            Return LK.GoodsValue
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_GoodsValue_Formatted() As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("AuditionApplicant_GoodsValue", sValue) = True Then
                Return sValue
            Else
                ' Currency format under the current culture.
                Return String.Format("{0:c}", AuditionApplicant_GoodsValue)
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_GoodsValue_Label() As String
        Get
            Dim sValue As String = ""
            If UserGetLabelDsc("AuditionApplicant_GoodsValue", sValue) = True Then
                Return sValue
            Else
                Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModels.UpdateableViewModel.ViewModeEnum.Readonly Then
                        ' A goods value of 0 hides the field in read-only mode; edit mode always
                        ' shows it unless user code hides it.
                        If AuditionApplicant_GoodsValue = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "VATValue"
    ''' <summary>
    ''' Designer mode returns 1, and a missing record gives 0D, as with the other Decimal fields.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "VATValue")>
    Public ReadOnly Property AuditionApplicant_VATValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK()
            If LK Is Nothing Then
                Return Nothing
            End If
            Return LK.VATValue
        End Get
    End Property

    ''' <summary>
    ''' Hook first; otherwise currency format under the current culture. A missing record shows as a
    ''' zero amount, since the raw value is 0D.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_VATValue_Formatted() As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("AuditionApplicant_VATValue", sValue) = True Then
                Return sValue
            Else
                Return String.Format("{0:c}", AuditionApplicant_VATValue)
            End If
        End Get
    End Property

#End Region

End Class
