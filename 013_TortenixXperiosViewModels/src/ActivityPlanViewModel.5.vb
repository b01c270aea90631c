' Exposes read-only display properties for an activity plan's linked audition record and centre
' record, with values read through the Audition_AuditionLK and CentreID_CentreLK lookup objects.
' Fields repeat one pattern: a value property that returns a fixed placeholder under
' Bootstrapper.IsDesignMode, a _Label property, sometimes a _Formatted property, and usually a
' _Visible property. Label and formatted properties let UserGetLabelDsc or UserGetFormattedValue
' fill the text through a ByRef argument first, and fall back to a localized string or a default
' format only when that call returns False. Visibility properties ask UserCodeCheckVisibility
' first, so Show and Hide always win, and only Notspecified reaches the built-in rules, several of
' which hide empty values when ViewMode is View.
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports SQLitePCL
Partial Public Class ActivityPlanViewModel


#Region "tblAudition"


    ''' <summary>
    ''' Lets customer code force the AgeFrom field on or off by name. When it gives no answer, the
    ''' field is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Audition_AgeFrom_Visible As Boolean
        Get
            ' Show returns True and Hide returns False. Notspecified falls through to the default
            ' rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Audition_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' This branch reads ViewMode but never uses it in the decision, so it returns True
                ' in both view and edit modes.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute maps this property to the AgeTo column of tblAudition. Design mode
    ''' returns 1 so the designer shows a sample value instead of reading the lookup.
    ''' </summary>
    <VSEditor("tblAudition", "AgeTo")>
    Public ReadOnly Property Audition_AgeTo As Byte
        Get
            ' Outside design mode the value comes from the audition lookup through the
            ' null-conditional operator, so nothing is dereferenced when no lookup is loaded.
            If Bootstrapper.IsDesignMode Then : Return 1
            Else : Return Audition_AuditionLK?.AgeTo
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to supply the caption through lbl. Only when it
    ''' returns False is the "AgeTo" language key used, with "Age To" as its default text.
    ''' </summary>
    Public ReadOnly Property Audition_AgeTo_Label As String
        Get
            Dim lbl = ""
            ' A True result keeps whatever text the call wrote into lbl. That text can still be
            ' the empty string lbl started with if the call did not change it.
            If Not Me.UserGetLabelDsc("Audition_AgeTo", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Follows the same Show, Hide and Notspecified rules as AgeFrom. The age bound stays visible
    ''' by default even when it is zero in view mode.
    ''' </summary>
    Public ReadOnly Property Audition_AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to tblAudition.Cost. Design mode returns 1 so currency formatting has something to
    ''' display in the designer.
    ''' </summary>
    <VSEditor("tblAudition", "Cost")>
    Public ReadOnly Property Audition_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then : Return 1
            Else : Return Audition_AuditionLK?.Cost
            End If
        End Get
    End Property
    ''' <summary>
    ''' Customer code can replace the text. Otherwise the "c" format specifier renders the cost as
    ''' currency, and because no culture is passed, String.Format uses the current thread culture
    ''' for the symbol and separators.
    ''' </summary>
    Public ReadOnly Property Audition_Cost_Formatted As String
        Get
            Dim lbl = ""
            ' When UserGetFormattedValue returns False, any text it left in lbl is overwritten by
            ' the default currency string.
            If Not Me.UserGetFormattedValue("Audition_Cost", lbl) Then
                lbl = String.Format("{0:c}", Audition_Cost)
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Audition_Cost_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_Cost", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Cost has a value-based default, unlike the age fields. In view mode a zero cost hides the
    ''' field so read-only screens skip a meaningless amount, while edit mode keeps it visible so
    ''' the cost can still be entered.
    ''' </summary>
    Public ReadOnly Property Audition_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    ' Worked case: in View mode, a cost of 0 returns False and a cost of 12.50
                    ' returns True. Any other view mode returns True whatever the cost.
                    If m = ViewModeEnum.View Then
                        If Me.Audition_Cost = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to tblAudition.LedgerCode as a non-nullable Guid, in contrast with the nullable Guid
    ''' form fields further down.
    ''' </summary>
    <VSEditor("tblAudition", "LedgerCode")>
    Public ReadOnly Property Audition_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else : Return Audition_AuditionLK?.LedgerCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the ledger code, keyed "LedgerCode" with the default text "Ledger Code" when no
    ''' user label is supplied.
    ''' </summary>
    Public ReadOnly Property Audition_LedgerCode_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_LedgerCode", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Ledger code stays visible by default in every view mode. Only an explicit Hide from
    ''' UserCodeCheckVisibility removes it.
    ''' </summary>
    Public ReadOnly Property Audition_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A one-character status code from tblAudition, limited by MaxLength:=1. Design mode returns
    ''' "L" so the designer shows the Live wording.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionStatus", MaxLength:=1)>
    Public ReadOnly Property Audition_AuditionStatus As String
        Get
            If Bootstrapper.IsDesignMode Then : Return "L"
            Else : Return Audition_AuditionLK?.AuditionStatus
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the single-letter status into display text unless customer code formats it. The
    ''' fallback branches return straight away instead of filling lbl, so lbl is only returned when
    ''' UserGetFormattedValue succeeded.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Formatted As String
        Get
            Dim lbl = ""
            If Not Me.UserGetFormattedValue("Audition_AuditionStatus", lbl) Then
                ' A missing status, for example when the lookup has no status or is not loaded,
                ' returns an empty string before the Select Case is reached.
                If Audition_AuditionStatus Is Nothing Then : Return ""
                Else
                    ' Worked cases: "L" gives "Live", "P" gives "Pending", and any other code,
                    ' including an empty string, gives "".
                    Select Case Audition_AuditionStatus
                        Case "L" : Return "Live"
                        Case "P" : Return "Pending"
                        Case Else : Return ""
                    End Select
                End If
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed "AuditionStatus", with the default text "Audition Status".
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_AuditionStatus", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("AuditionStatus", "Audition Status")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' In view mode the status field is hidden when it has no value. Edit mode always shows it so a
    ''' status can be chosen.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    If m = ViewModeEnum.View Then
                        ' The VB = operator treats a Nothing string as equal to "", so both a
                        ' missing status and an empty one hide the field here.
                        If Me.Audition_AuditionStatus = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Controls the separate Live option for the status field. There is no view-mode rule, so it
    ''' shows unless customer code says Hide.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Live_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus_Live")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Controls the Pending option in the same way as Live: shown by default, with
    ''' UserCodeCheckVisibility as the only way to hide it.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to tblAudition.VATCode as a non-nullable Guid taken from the audition lookup.
    ''' </summary>
    <VSEditor("tblAudition", "VATCode")>
    Public ReadOnly Property Audition_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else : Return Audition_AuditionLK?.VATCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' The default caption for the VAT code is "VATCode", the same text as its language key.
    ''' </summary>
    Public ReadOnly Property Audition_VATCode_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_VATCode", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' The VAT code has no empty-value rule, so it shows in both view and edit modes unless it is
    ''' explicitly hidden.
    ''' </summary>
    Public ReadOnly Property Audition_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid, so a plan with no additional information form gives Nothing rather than a
    ''' default Guid.
    ''' </summary>
    <VSEditor("tblAudition", "AdditionalInformationForm")>
    Public ReadOnly Property Audition_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else : Return Audition_AuditionLK?.AdditionalInformationForm
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AdditionalInformationForm_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_AdditionalInformationForm", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' In view mode the field is hidden when no form is linked, that is when the nullable value has
    ''' no Guid. Edit mode still shows it so a form can be picked.
    ''' </summary>
    Public ReadOnly Property Audition_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    If m = ViewModeEnum.View Then
                        ' The Is Nothing test works because the property is Guid?. A missing
                        ' lookup and a lookup with no form both give Nothing here.
                        If Me.Audition_AdditionalInformationForm Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An integer code saying when evidence is needed. Design mode returns 0, which the formatter
    ''' shows as "Not Required".
    ''' </summary>
    <VSEditor("tblAudition", "EvidenceRequired")>
    Public ReadOnly Property Audition_EvidenceRequired As Integer
        Get
            If Bootstrapper.IsDesignMode Then : Return 0
            Else : Return Audition_AuditionLK?.EvidenceRequired
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the evidence code to fixed English text unless UserGetFormattedValue supplies its own.
    ''' Like the status formatter, the fallback returns directly without using lbl.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceRequired_Formatted As String
        Get
            Dim lbl = ""
            If Not Me.UserGetFormattedValue("Audition_EvidenceRequired", lbl) Then
                ' Worked cases: 0 gives "Not Required", 1 gives "With Application", and any other
                ' number, such as 2, gives an empty string.
                Select Case Audition_EvidenceRequired
                    Case 0 : Return "Not Required"
                    Case 1 : Return "With Application"
                    Case Else : Return ""
                End Select
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceRequired_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_EvidenceRequired", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Evidence is hidden in view mode when the code is 0. That is the "Not Required" case, so
    ''' read-only screens omit it, while edit mode keeps the choice visible.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    If m = ViewModeEnum.View Then
                        ' Only 0 hides the field. A code of 1, or any other non-zero value that
                        ' formats as "", still leaves it visible in view mode.
                        If Me.Audition_EvidenceRequired = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "No" option that matches code 0. It shows unless customer code returns
    ''' Hide, with no dependence on view mode.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceRequired_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "With Application" option that matches code 1, following the same rule as
    ''' the "No" option.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired_WithApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free-text evidence description limited to 10000 characters by the VSEditor attribute. Design
    ''' mode returns placeholder text so the designer can lay out the field.
    ''' </summary>
    <VSEditor("tblAudition", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property Audition_EvidenceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then : Return "(EvidenceDsc Value)"
            Else : Return Audition_AuditionLK?.EvidenceDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' The default caption is "Evidence", not the column name, under the language key
    ''' "EvidenceDsc".
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceDsc_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_EvidenceDsc", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' In view mode the description is hidden when it is empty. In edit mode it is always shown.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    If m = ViewModeEnum.View Then
                        ' Because VB string equality treats Nothing as "", a description that was
                        ' never set also hides the field in view mode.
                        If Me.Audition_EvidenceDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the audition lookup. Design mode returns False.
    ''' </summary>
    <VSEditor("tblAudition", "RequestExperience")>
    Public ReadOnly Property Audition_RequestExperience As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False
            Else : Return Audition_AuditionLK?.RequestExperience
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed "RequestExperience", with the default text "Request Experience".
    ''' </summary>
    Public ReadOnly Property Audition_RequestExperience_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_RequestExperience", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' The flag is shown by default whether it is True or False. Only customer code can hide it.
    ''' </summary>
    Public ReadOnly Property Audition_RequestExperience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A second Boolean flag from tblAudition. Design mode returns False.
    ''' </summary>
    <VSEditor("tblAudition", "RequestReason")>
    Public ReadOnly Property Audition_RequestReason As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False
            Else : Return Audition_AuditionLK?.RequestReason
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed "RequestReason", with the default text "Request Reason".
    ''' </summary>
    Public ReadOnly Property Audition_RequestReason_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_RequestReason", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Same default as RequestExperience: visible in every view mode unless UserCodeCheckVisibility
    ''' returns Hide.
    ''' </summary>
    Public ReadOnly Property Audition_RequestReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Opening date of the audition. In design mode the placeholder string is converted implicitly
    ''' to a DateTime.
    ''' </summary>
    <VSEditor("tblAudition", "OpenDate")>
    Public ReadOnly Property Audition_OpenDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then : Return "01-Jan-2000"
            Else : Return Audition_AuditionLK?.OpenDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Customer code can format the date. Otherwise it uses a day, abbreviated month and two-digit
    ''' year pattern with hyphens, and the month name follows the current UI culture passed in.
    ''' </summary>
    Public ReadOnly Property Audition_OpenDate_Formatted As String
        Get
            Dim lbl = ""
            ' The UI culture, not the formatting culture, is passed explicitly, so month
            ' abbreviations match the language of the user interface.
            If Not Me.UserGetFormattedValue("Audition_OpenDate", lbl) Then : lbl = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_OpenDate)
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed "OpenDate", with the default text "Open Date".
    ''' </summary>
    Public ReadOnly Property Audition_OpenDate_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_OpenDate", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' In view mode the open date is hidden when it holds the default DateTime value. Edit mode
    ''' always shows it.
    ''' </summary>
    Public ReadOnly Property Audition_OpenDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    If m = ViewModeEnum.View Then
                        ' Comparing a DateTime with Nothing in VB compares it with the default
                        ' DateTime (MinValue), so an unset date reads as empty.
                        If Me.Audition_OpenDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Closing date of the audition. It has the same design-mode placeholder and lookup source as
    ''' the open date.
    ''' </summary>
    <VSEditor("tblAudition", "CloseDate")>
    Public ReadOnly Property Audition_CloseDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then : Return "01-Jan-2000"
            Else : Return Audition_AuditionLK?.CloseDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formats the close date the same way as the open date: a user override first, then the
    ''' hyphenated short pattern in the current UI culture.
    ''' </summary>
    Public ReadOnly Property Audition_CloseDate_Formatted As String
        Get
            Dim lbl = ""
            ' Any text left in lbl by a failed UserGetFormattedValue call is replaced by the
            ' default date string.
            If Not Me.UserGetFormattedValue("Audition_CloseDate", lbl) Then : lbl = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CloseDate)
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Audition_CloseDate_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_CloseDate", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Mirrors OpenDate visibility: hidden in view mode only when the date equals the default
    ''' DateTime value.
    ''' </summary>
    Public ReadOnly Property Audition_CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    If m = ViewModeEnum.View Then
                        ' As with the open date, = Nothing checks for DateTime.MinValue, not for a
                        ' missing value.
                        If Me.Audition_CloseDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the open and close dates, this one is nullable, so a course with no start date gives
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblAudition", "CourseStartDate")>
    Public ReadOnly Property Audition_CourseStartDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then : Return "01-Jan-2000"
            Else : Return Audition_AuditionLK?.CourseStartDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' With no user format, an empty start date leaves lbl as "". A present date is formatted with
    ''' the same short UI-culture pattern as the other dates.
    ''' </summary>
    Public ReadOnly Property Audition_CourseStartDate_Formatted As String
        Get
            Dim lbl = ""
            If Not Me.UserGetFormattedValue("Audition_CourseStartDate", lbl) Then
                ' The empty Then branch is the null case, and lbl keeps its initial empty string.
                If Me.Audition_CourseStartDate Is Nothing Then
                Else
                    lbl = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CourseStartDate)
                End If
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Audition_CourseStartDate_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_CourseStartDate", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("CourseStartDate", "Course Start Date")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Hidden in view mode when the nullable start date has no value. Edit mode keeps it visible so
    ''' a date can be entered.
    ''' </summary>
    Public ReadOnly Property Audition_CourseStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_CourseStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    If m = ViewModeEnum.View Then
                        If Me.Audition_CourseStartDate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid for the results form. It is Nothing when no form is linked.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionResultForm")>
    Public ReadOnly Property Audition_AuditionResultForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else : Return Audition_AuditionLK?.AuditionResultForm
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed "AuditionResultForm", with the default text "Audition Result Form".
    ''' </summary>
    Public ReadOnly Property Audition_AuditionResultForm_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_AuditionResultForm", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("AuditionResultForm", "Audition Result Form")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Follows the AdditionalInformationForm rule: in view mode it is hidden when no result form
    ''' Guid is present.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionResultForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionResultForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    If m = ViewModeEnum.View Then
                        If Me.Audition_AuditionResultForm Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean taken from the audition lookup. Design mode returns False.
    ''' </summary>
    <VSEditor("tblAudition", "ImageExists")>
    Public ReadOnly Property Audition_ImageExists As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False
            Else : Return Audition_AuditionLK?.ImageExists
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed "ImageExists", with the default text "Image Exists".
    ''' </summary>
    Public ReadOnly Property Audition_ImageExists_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_ImageExists", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' The image flag is visible by default in every view mode, whatever its value.
    ''' </summary>
    Public ReadOnly Property Audition_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tag text limited to 4000 characters by the VSEditor attribute. Design mode returns
    ''' placeholder text.
    ''' </summary>
    <VSEditor("tblAudition", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Audition_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then : Return "(Tags Value)"
            Else : Return Audition_AuditionLK?.Tags
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed "Tags", with the default text "Tags".
    ''' </summary>
    Public ReadOnly Property Audition_Tags_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_Tags", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' In view mode the tags are hidden when the text is empty or Nothing. Edit mode keeps them
    ''' visible.
    ''' </summary>
    Public ReadOnly Property Audition_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    If m = ViewModeEnum.View Then
                        ' VB string equality makes a Nothing tags value equal to "", so both cases
                        ' return False.
                        If Me.Audition_Tags = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only a caption and a visibility rule are defined here for Archive, and no value is read from
    ''' the lookup.
    ''' </summary>
    Public ReadOnly Property Audition_Archive_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("Audition_Archive", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Archive is visible in all view modes unless customer code explicitly returns Hide.
    ''' </summary>
    Public ReadOnly Property Audition_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


#End Region

#Region "tblContact"

    ''' <summary>
    ''' The contact name is read from the centre lookup CentreID_CentreLK, not from the audition
    ''' lookup. It is limited to 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CentreID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then : Return "(ContactName Value)"
            Else : Return CentreID_CentreLK?.ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed "ContactName", with the default text "Contact Name".
    ''' </summary>
    Public ReadOnly Property CentreID_ContactName_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("CentreID_ContactName", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' In view mode the contact name is hidden when it is empty or Nothing. Edit mode always shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property CentreID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m = Me.ViewMode 'Read the ViewMode from the Normal Thread 
                    If m = ViewModeEnum.View Then
                        ' As with the other string fields, a Nothing contact name compares equal
                        ' to "" and hides the field in view mode.
                        If Me.CentreID_ContactName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblCentre"

    ''' <summary>
    ''' Nullable area Guid taken from the centre lookup. It is Nothing when the centre has no area
    ''' or the lookup is not loaded.
    ''' </summary>
    <VSEditor("tblCentre", "Area")>
    Public ReadOnly Property CentreID_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else : Return CentreID_CentreLK?.Area
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the centre's area. UserGetLabelDsc can override it, and otherwise the "Area"
    ''' language key is used with "Area" as its default text.
    ''' </summary>
    Public ReadOnly Property CentreID_Area_Label As String
        Get
            Dim lbl = ""
            If Not Me.UserGetLabelDsc("CentreID_Area", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return lbl
        End Get
    End Property

#End Region

End Class
