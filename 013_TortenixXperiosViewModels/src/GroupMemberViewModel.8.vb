Imports Tortenix.Xperios.Core
Imports System.Threading
Partial Public Class GroupMemberViewModel
Inherits PupilActivityViewModel 

''' <summary>
''' Get/Set AuditionApplicant.Status 
''' </summary>
''' <value>[A]ctive, [C]ancelled, [E]Transferred to Event, [G]Transferred to Group, [I]Invited, [M]odification Requested, [R]equested Cancellation, [S]Transferred to Study</value>
''' <remarks>


''' OriginalDBName: Status
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_Status_Formatted() As String
    Get
        Dim RetVal As String = ""
        ' A user-level override comes first. When UserGetFormattedValue reports that it supplied a
        ' value, RetVal is returned as that call left it, and the code table below is skipped.
        If Not UserGetFormattedValue("AuditionApplicant_Status", RetVal) Then
            ' Each stored single-letter code maps to one display text. The status option
            ' properties further down carry one visibility key per code.
            Select Case AuditionApplicant_Status
                Case "A"
                    RetVal = "Active"
                Case "C"
                    RetVal = "Cancelled"
                Case "E"
                    RetVal = "Transferred to Event"
                Case "G"
                    RetVal = "Transferred to Group"
                Case "I"
                    RetVal = "Invited"
                Case "M"
                    RetVal = "Modification Requested"
                Case "R"
                    RetVal = "Requested Cancellation"
                Case "S"
                    RetVal = "Transferred to Study"
                Case Else
                    ' Any other code, an empty status or Nothing falls here and yields "", since
                    ' none of the Case strings match.
                    RetVal = ""
            End Select
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.Status 
''' </summary>
''' <value>Status</value>
''' <remarks>

''' OriginalDBName: Status
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_Status_Label() As String
    Get
        Dim RetVal As String = ""
        ' The user-setting key carries the AuditionApplicant_ prefix, while the language lookup
        ' below uses the bare column name. A rename has to keep both keys in step with the stored
        ' settings and language entries; the same holds for every label property in this class.
        If Not UserGetLabelDsc("AuditionApplicant_Status", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("Status", "Status")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_Status Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_Status_Visible() As Boolean
    Get
        ' Order of precedence: an explicit Hide or Show from user code wins. Only Notspecified
        ' falls through to the built-in rule, and any other result hides the field. Every Visible
        ' property in this class follows this order.
        Select Case UserCodeCheckVisibility("AuditionApplicant_Status")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' Only the form view hides empty fields. Every other view mode shows the field
                ' even when it has no value.
                If ViewMode = ViewModeEnum.FormView Then
                    ' Visual Basic's string = treats Nothing as equal to "", so a null status
                    ' hides the field here just as an empty one does.
                    If Me.AuditionApplicant_Status = "" Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            ' A result outside the three known values hides the field rather than showing it.
            Case Else
                Return False
        End Select
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_Status_Active Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_Status_Active_Visible() As Boolean
    Get
        ' The status option keys default to visible. With no user setting, each one shows
        ' regardless of view mode or the current status, unlike the field rules, which hide empty
        ' values in form view. The key string must match the user-setting name exactly.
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
''' Get/Set AuditionApplicant_Status_Cancelled Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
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
''' Get/Set AuditionApplicant_Status_TransferEvent Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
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
''' Get/Set AuditionApplicant_Status_TransferGroup Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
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
''' Get/Set AuditionApplicant_Status_Invited Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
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
''' Get/Set AuditionApplicant_Status_ModificationRequested Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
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
''' Get/Set AuditionApplicant_Status_RequestedCancellation Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_Status_RequestedCancellation_Visible() As Boolean
    Get
        ' Same default-visible rule as the other status options. The key spells out
        ' RequestedCancellation in full, unlike the single letter R used for the stored code.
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
''' Get/Set AuditionApplicant_Status_TransferStudy Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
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
 
''' <summary>
''' Get/Set AuditionApplicant.ApplicationDateTime Date/Time when the application was created
''' </summary>
''' <value>Date/Time when the application was created</value>
''' <remarks>
''' OriginalDBName: ApplicationDateTime
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "ApplicationDateTime")> _
Public ReadOnly Property AuditionApplicant_ApplicationDateTime() As Date
    Get
        If Bootstrapper.IsDesignMode Then
            ' Design-time placeholder. Visual Basic's implicit conversion turns this string into a
            ' Date, parsing it with the current culture.
            Return "01-Jan-2000"
        End If
        ' Read once into a local, so the null check and the field read use the same object.
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            ' In a Date property, Return Nothing gives the Date default (January 1st of year 1),
            ' not an empty value. The formatted property then shows that day, e.g. "01-Jan-01"
            ' under an English UI culture, and the Visible rule treats it as no value.
            Return Nothing
        End If
        Return LKObject.ApplicationDateTime
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.ApplicationDateTime Date/Time when the application was created
''' </summary>
''' <value>Application Date Time</value>
''' <remarks>

''' OriginalDBName: ApplicationDateTime
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Formatted() As String
    Get
        ' Same override-first pattern as the status text. The built-in date format is used only
        ' when no user value is supplied.
        Dim RetVal As String = ""
        If Not UserGetFormattedValue("AuditionApplicant_ApplicationDateTime", RetVal) Then
            ' Formatted with the UI culture, so the month abbreviation follows the user's
            ' interface language. The bursary amounts use the current culture instead. The pattern
            ' always yields a two-digit day, an abbreviated month and a two-digit year.
            RetVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ApplicationDateTime)
        End If
        Return RetVal
    End Get
End Property


''' <summary>
''' Get/Set AuditionApplicant.ApplicationDateTime Date/Time when the application was created
''' </summary>
''' <value>Application Date Time</value>
''' <remarks>

''' OriginalDBName: ApplicationDateTime
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_ApplicationDateTime", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_ApplicationDateTime Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_ApplicationDateTime")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' Comparing with Nothing compares with the Date default (year 1). This hides a
                    ' missing applicant record and also a stored value equal to that default; any
                    ' other date shows.
                    If AuditionApplicant_ApplicationDateTime = Nothing Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.ApplicationRef Application Reference
''' </summary>
''' <value>Application Reference</value>
''' <remarks>
''' OriginalDBName: ApplicationRef
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)> _
Public ReadOnly Property AuditionApplicant_ApplicationRef() As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(ApplicationRef Value)"
        End If
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            Return Nothing
        End If
        Return LKObject.ApplicationRef
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.ApplicationRef Application Reference
''' </summary>
''' <value>Application Ref</value>
''' <remarks>

''' OriginalDBName: ApplicationRef
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_ApplicationRef_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_ApplicationRef", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_ApplicationRef Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_ApplicationRef_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_ApplicationRef")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' Nothing equals "" under Visual Basic's string =. The Nothing returned when
                    ' there is no applicant record therefore hides the field in form view, just
                    ' like an empty reference.
                    If Me.AuditionApplicant_ApplicationRef = "" Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.DiscountCodeID The discount code that was used to gain the reduced fee
''' </summary>
''' <value>The discount code that was used to gain the reduced fee</value>
''' <remarks>
''' OriginalDBName: DiscountCodeID
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "DiscountCodeID")> _
Public ReadOnly Property AuditionApplicant_DiscountCodeID() As GUID?
    Get
        If Bootstrapper.IsDesignMode Then
            ' Design-time placeholder, returned before the applicant record is looked up.
            Return GUID.Parse("00000000-0000-0000-0000-000000000000")
        End If
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            Return Nothing
        End If
        Return LKObject.DiscountCodeID
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.DiscountCodeID The discount code that was used to gain the reduced fee
''' </summary>
''' <value>Discount Code ID</value>
''' <remarks>

''' OriginalDBName: DiscountCodeID
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_DiscountCodeID_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_DiscountCodeID", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_DiscountCodeID Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_DiscountCodeID_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_DiscountCodeID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' IsNothing boxes the Nullable(Of Guid), and a nullable without a value boxes
                    ' to Nothing. This is therefore true exactly when there is no key: either the
                    ' column is empty or the applicant record is missing.
                    If IsNothing(AuditionApplicant_DiscountCodeID) Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.Bursary1 The bursary awarded for the first time awarded
''' </summary>
''' <value>The bursary awarded for the first time awarded</value>
''' <remarks>
''' OriginalDBName: Bursary1
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "Bursary1")> _
Public ReadOnly Property AuditionApplicant_Bursary1() As GUID?
    Get
        If Bootstrapper.IsDesignMode Then
            Return GUID.Parse("00000000-0000-0000-0000-000000000000")
        End If
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            Return Nothing
        End If
        Return LKObject.Bursary1
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.Bursary1 The bursary awarded for the first time awarded
''' </summary>
''' <value>Bursary 1</value>
''' <remarks>

''' OriginalDBName: Bursary1
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_Bursary1_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_Bursary1", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_Bursary1 Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_Bursary1_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary1")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' Same nullable check as DiscountCodeID: true only when there is no key.
                    If IsNothing(AuditionApplicant_Bursary1) Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.Bursary2 The bursary awarded for the second time awarded
''' </summary>
''' <value>The bursary awarded for the second time awarded</value>
''' <remarks>
''' OriginalDBName: Bursary2
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "Bursary2")> _
Public ReadOnly Property AuditionApplicant_Bursary2() As GUID?
    Get
        If Bootstrapper.IsDesignMode Then
            Return GUID.Parse("00000000-0000-0000-0000-000000000000")
        End If
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            Return Nothing
        End If
        Return LKObject.Bursary2
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.Bursary2 The bursary awarded for the second time awarded
''' </summary>
''' <value>Bursary 2</value>
''' <remarks>

''' OriginalDBName: Bursary2
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_Bursary2_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_Bursary2", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_Bursary2 Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_Bursary2_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary2")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' Same nullable check as DiscountCodeID: true only when there is no key.
                    If IsNothing(AuditionApplicant_Bursary2) Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.Bursary1Amt The monetary value of the first bursary awarded
''' </summary>
''' <value>The monetary value of the first bursary awarded</value>
''' <remarks>
''' OriginalDBName: Bursary1Amt
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "Bursary1Amt")> _
Public ReadOnly Property AuditionApplicant_Bursary1Amt() As Decimal
    Get
        If Bootstrapper.IsDesignMode Then
            ' Design-time placeholder. Because it is nonzero, the form-view check below treats it
            ' as a value.
            Return Decimal.One
        End If
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            ' In a Decimal property, Return Nothing gives 0, so a missing applicant record reads
            ' as a zero amount. The formatted value shows zero in currency form, and the form-view
            ' rule hides the field exactly as it would a recorded zero.
            Return Nothing
        End If
        Return LKObject.Bursary1Amt
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.Bursary1Amt The monetary value of the first bursary awarded
''' </summary>
''' <value>Bursary 1 Amt</value>
''' <remarks>


''' OriginalDBName: Bursary1Amt
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_Bursary1Amt_Formatted() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetFormattedValue("AuditionApplicant_Bursary1Amt", RetVal) Then
            ' No format provider is passed, so "c" uses the thread's current culture, not the UI
            ' culture used for dates. That culture sets the symbol, separators and decimal places:
            ' 1500.5 shows as "$1,500.50" under en-US.
            RetVal = String.Format("{0:c}", AuditionApplicant_Bursary1Amt)
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.Bursary1Amt The monetary value of the first bursary awarded
''' </summary>
''' <value>Bursary 1 Amt</value>
''' <remarks>

''' OriginalDBName: Bursary1Amt
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_Bursary1Amt_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_Bursary1Amt", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_Bursary1Amt Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_Bursary1Amt_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary1Amt")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' Zero counts as no value here. In form view an amount of exactly 0 is hidden,
                    ' as is a missing record; a negative amount still shows.
                    If AuditionApplicant_Bursary1Amt = 0 Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.Bursary2Amt The monetary value of the second bursary awarded
''' </summary>
''' <value>The monetary value of the second bursary awarded</value>
''' <remarks>
''' OriginalDBName: Bursary2Amt
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "Bursary2Amt")> _
Public ReadOnly Property AuditionApplicant_Bursary2Amt() As Decimal
    Get
        If Bootstrapper.IsDesignMode Then
            ' Nonzero design-time placeholder, so the form-view check treats it as a value.
            Return Decimal.One
        End If
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            ' As with Bursary1Amt, Nothing becomes 0 here and cannot be told apart from a stored
            ' zero amount.
            Return Nothing
        End If
        Return LKObject.Bursary2Amt
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.Bursary2Amt The monetary value of the second bursary awarded
''' </summary>
''' <value>Bursary 2 Amt</value>
''' <remarks>


''' OriginalDBName: Bursary2Amt
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_Bursary2Amt_Formatted() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetFormattedValue("AuditionApplicant_Bursary2Amt", RetVal) Then
            ' Same currency formatting as Bursary1Amt, using the current culture rather than the
            ' UI culture.
            RetVal = String.Format("{0:c}", AuditionApplicant_Bursary2Amt)
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.Bursary2Amt The monetary value of the second bursary awarded
''' </summary>
''' <value>Bursary 2 Amt</value>
''' <remarks>

''' OriginalDBName: Bursary2Amt
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_Bursary2Amt_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_Bursary2Amt", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_Bursary2Amt Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_Bursary2Amt_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary2Amt")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' As for Bursary1Amt, an amount of exactly 0 hides the field in form view, and
                    ' any nonzero amount shows it.
                    If AuditionApplicant_Bursary2Amt = 0 Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.InterestSource 
''' </summary>
''' <value></value>
''' <remarks>
''' OriginalDBName: InterestSource
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "InterestSource")> _
Public ReadOnly Property AuditionApplicant_InterestSource() As GUID?
    Get
        If Bootstrapper.IsDesignMode Then
            Return GUID.Parse("00000000-0000-0000-0000-000000000000")
        End If
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            Return Nothing
        End If
        Return LKObject.InterestSource
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.InterestSource 
''' </summary>
''' <value>Interest Source</value>
''' <remarks>

''' OriginalDBName: InterestSource
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_InterestSource_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_InterestSource", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_InterestSource Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_InterestSource_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_InterestSource")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' Same nullable check as DiscountCodeID: true only when there is no key.
                    If IsNothing(AuditionApplicant_InterestSource) Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.AdditionalInformationForm The form containing additional makrketing information
''' </summary>
''' <value>The form containing additional makrketing information</value>
''' <remarks>
''' OriginalDBName: AdditionalInformationForm
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "AdditionalInformationForm")> _
Public ReadOnly Property AuditionApplicant_AdditionalInformationForm() As GUID?
    Get
        If Bootstrapper.IsDesignMode Then
            Return GUID.Parse("00000000-0000-0000-0000-000000000000")
        End If
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            Return Nothing
        End If
        Return LKObject.AdditionalInformationForm
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.AdditionalInformationForm The form containing additional makrketing information
''' </summary>
''' <value>Additional Information Form</value>
''' <remarks>

''' OriginalDBName: AdditionalInformationForm
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_AdditionalInformationForm", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_AdditionalInformationForm Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_AdditionalInformationForm")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' Same nullable check as DiscountCodeID: true only when there is no key.
                    If IsNothing(AuditionApplicant_AdditionalInformationForm) Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.LeaveRequestDate The date the activity was requested to be modified
''' </summary>
''' <value>The date the activity was requested to be modified</value>
''' <remarks>
''' OriginalDBName: LeaveRequestDate
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "LeaveRequestDate")> _
Public ReadOnly Property AuditionApplicant_LeaveRequestDate() As Date?
    Get
        If Bootstrapper.IsDesignMode Then
            ' Same design-time placeholder as ApplicationDateTime. It is converted from the string
            ' to Date and then wrapped in the nullable.
            Return "01-Jan-2000"
        End If
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            ' Unlike ApplicationDateTime, the nullable return type keeps Nothing as "no value".
            ' The formatter and the Visible rule below therefore see a missing date rather than
            ' year 1.
            Return Nothing
        End If
        Return LKObject.LeaveRequestDate
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.LeaveRequestDate The date the activity was requested to be modified
''' </summary>
''' <value>Leave Request Date</value>
''' <remarks>


''' OriginalDBName: LeaveRequestDate
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Formatted() As String
    Get
        ' Stays "" when neither the override nor a stored date supplies text.
        Dim RetVal As String = ""
        If Not UserGetFormattedValue("AuditionApplicant_LeaveRequestDate", RetVal) Then
            ' With no date the result stays "" rather than a formatted default.
            If Not AuditionApplicant_LeaveRequestDate Is Nothing Then
                ' When a value is present, the nullable boxes to its Date, so dd-MMM-yy applies as
                ' it does for ApplicationDateTime.
                RetVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_LeaveRequestDate)
            End If
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.LeaveRequestDate The date the activity was requested to be modified
''' </summary>
''' <value>Leave Request Date</value>
''' <remarks>

''' OriginalDBName: LeaveRequestDate
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_LeaveRequestDate", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_LeaveRequestDate Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveRequestDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' The Date? is boxed, so this is true when there is no date, including when
                    ' the applicant record is missing.
                    If IsNothing(AuditionApplicant_LeaveRequestDate) Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.LeaveRequestInfo Information about the activity modification request
''' </summary>
''' <value>Information about the activity modification request</value>
''' <remarks>
''' OriginalDBName: LeaveRequestInfo
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)> _
Public ReadOnly Property AuditionApplicant_LeaveRequestInfo() As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(LeaveRequestInfo Value)"
        End If
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            ' A null string. The Visible rule for this field treats it the same as "".
            Return Nothing
        End If
        Return LKObject.LeaveRequestInfo
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.LeaveRequestInfo Information about the activity modification request
''' </summary>
''' <value>Leave Request Info</value>
''' <remarks>

''' OriginalDBName: LeaveRequestInfo
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_LeaveRequestInfo", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_LeaveRequestInfo Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveRequestInfo")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' As for ApplicationRef, Nothing and "" both count as no value here.
                    If Me.AuditionApplicant_LeaveRequestInfo = "" Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.LeaveReason The reason the activity modification was requested
''' </summary>
''' <value>The reason the activity modification was requested</value>
''' <remarks>
''' OriginalDBName: LeaveReason
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "LeaveReason")> _
Public ReadOnly Property AuditionApplicant_LeaveReason() As GUID?
    Get
        If Bootstrapper.IsDesignMode Then
            Return GUID.Parse("00000000-0000-0000-0000-000000000000")
        End If
        ' A missing applicant record yields no reason key, which the Visible rule below treats as
        ' empty.
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            Return Nothing
        End If
        Return LKObject.LeaveReason
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.LeaveReason The reason the activity modification was requested
''' </summary>
''' <value>Leave Reason</value>
''' <remarks>

''' OriginalDBName: LeaveReason
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_LeaveReason_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_LeaveReason", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
        End If
        Return RetVal
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant_LeaveReason Visible 
''' </summary>
''' <value>
''' </value>
''' <remarks>
''' </remarks>
Public ReadOnly Property AuditionApplicant_LeaveReason_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveReason")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = ViewModeEnum.FormView Then
                    ' Same nullable check as DiscountCodeID: true only when there is no key.
                    If IsNothing(AuditionApplicant_LeaveReason) Then 'No Value and in form mode
                        Return False
                    Else 'Has Value and in form mode
                        Return True
                    End If
                Else
                    Return True 'Not in Form View Mode Always Visible
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
 
''' <summary>
''' Get/Set AuditionApplicant.LeaveReasonInfo Information about the activity modification reason
''' </summary>
''' <value>Information about the activity modification reason</value>
''' <remarks>
''' OriginalDBName: LeaveReasonInfo
''' OriginalTableName: tblAuditionApplicant
''' </remarks>
<VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)> _
Public ReadOnly Property AuditionApplicant_LeaveReasonInfo() As String
    Get
        ' Design-time placeholder, returned before the applicant record is looked up.
        If Bootstrapper.IsDesignMode Then
            Return "(LeaveReasonInfo Value)"
        End If
        Dim LKObject = AuditionApplicant_AuditionApplicantLK
        If LKObject Is Nothing Then
            Return Nothing
        End If
        Return LKObject.LeaveReasonInfo
    End Get
End Property

''' <summary>
''' Get/Set AuditionApplicant.LeaveReasonInfo Information about the activity modification reason
''' </summary>
''' <value>Leave Reason Info</value>
''' <remarks>

''' OriginalDBName: LeaveReasonInfo
''' OriginalTableName: tblAuditionApplicant</remarks>
Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Label() As String
    Get
        Dim RetVal As String = ""
        If Not UserGetLabelDsc("AuditionApplicant_LeaveReasonInfo", RetVal) Then
            RetVal = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
        End If
        Return RetVal
    End Get
End Property
 
End Class
