' Exposes read-only display properties for columns of two linked lookup records, a service type
' and a study, on top of the rest of the partial view model. Most columns have a value getter that
' reads through the lookup with null-conditional access, plus _Label, _Visible and sometimes
' _Formatted companions. Each companion first asks a user hook (UserGetFormattedValue,
' UserGetLabelDsc or UserCodeCheckVisibility), keyed by the prefixed property name. It falls back
' to its built-in rule only when that hook declines. In design mode the value getters return fixed
' sample values and never touch a lookup.
Imports System.ComponentModel
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConsultationEventServiceTypeViewModel

#Region "db Column Custom Formatted value get/set"


    ''' <summary>
    ''' Turns the one-letter progress plans status code into display text. It does this only when
    ''' UserGetFormattedValue, asked with the key "ServiceType_ProgressPlansStatus", does not supply
    ''' text of its own.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim value As String = ""
            ' When the hook returns True, the text it put into value is returned unchanged and the
            ' built-in mapping below is skipped.
            If Not Me.UserGetFormattedValue("ServiceType_ProgressPlansStatus", value) Then
                Select Case Me.ServiceType_ProgressPlansStatus
                    ' Case Nothing uses VB string equality, so a null code and an empty string
                    ' both match here. For example, when there is no service type lookup the code
                    ' is Nothing and the result is "".
                    Case Nothing
                        Return ""
                    Case "C"
                        Return "Confirmed"
                    Case "P"
                        Return "Pending"
                    ' Any code other than "C" or "P" becomes an empty string rather than the raw
                    ' code. A new status letter therefore shows blank until a Case is added for
                    ' it.
                    Case Else
                        Return ""
                End Select
            Else
                Return value
            End If
        End Get

    End Property
#End Region

    ''' <summary>
    ''' Reads the text through the service type lookup. The attribute ties the property to the
    ''' RequestChangeInfoText column of tblServiceType with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            ' Design mode returns a readable sample string so a designer surface shows something
            ' without a loaded lookup.
            If Bootstrapper.IsDesignMode Then Return "(RequestChangeInfoText Value)"
            ' Yields Nothing when ServiceType_ServiceTypeLK is absent. The matching _Visible
            ' getter treats that as empty, because Nothing = "" is True in VB.
            Return Me.ServiceType_ServiceTypeLK?.RequestChangeInfoText
        End Get
    End Property

    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' If(…?.Flag, False) collapses a missing lookup to False, so the Boolean property
            ' never receives Nothing.
            Return If(Me.ServiceType_ServiceTypeLK?.SendServiceRequestAndChangeEmail, False)
        End Get
    End Property

    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup reads as False here as well, so "not allowed" and "no service type"
            ' look the same to callers.
            Return If(Me.ServiceType_ServiceTypeLK?.AllowRequestWithdrawal, False)
        End Get
    End Property

    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same rule as the other flags: no lookup means False.
            Return If(Me.ServiceType_ServiceTypeLK?.SLABased, False)
        End Get
    End Property

    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Unlike the non-nullable Guid columns below, this returns Nothing for a missing
            ' lookup or an empty column. That lets ServiceType_Area_Visible detect the gap with
            ' HasValue.
            Return Me.ServiceType_ServiceTypeLK?.Area
        End Get
    End Property

    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date?
        Get
            ' Design mode returns a fixed date, built by converting the string "01-Jan-2000" to
            ' Date.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' Stays nullable, so both a missing lookup and an empty InvoiceFrom column give
            ' Nothing. ServiceType_InvoiceFrom_Formatted relies on that.
            Return Me.ServiceType_ServiceTypeLK?.InvoiceFrom
        End Get
    End Property

    ''' <summary>
    ''' Produces the invoice-from date as text, or the hook's text. value starts as "" and is
    ''' returned as-is when neither the hook nor a date fills it.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim value As String = ""
            If Not Me.UserGetFormattedValue("ServiceType_InvoiceFrom", value) Then
                ' The HasValue guard keeps an absent date blank instead of formatting a default
                ' date.
                If Me.ServiceType_InvoiceFrom.HasValue Then
                    ' Formats with the dd-MMM-yy pattern under CurrentUICulture, so the month
                    ' abbreviation follows the UI language. For example, 5 March 2024 under an
                    ' English UI culture gives "05-Mar-24".
                    value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ServiceType_InvoiceFrom)
                End If
            End If
            Return value
        End Get
    End Property

#Region " Label, DSC and Visibility for db Columns and etc. "

    ''' <summary>
    ''' Label text comes first from UserGetLabelDsc and otherwise from XperiosLanguage. Note that
    ''' the language key is the bare column name, not the prefixed property key.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPlansStatus", txt) Then
                ' Looks up the language string "ProgressPlansStatus". The second argument is the
                ' English text used when no translation is found.
                txt = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows one three-way rule used by every _Visible getter in this class. An
    ''' explicit Hide or Show from UserCodeCheckVisibility wins. Only Notspecified falls through to
    ''' the built-in rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no user decision, the field is hidden only in View mode and only when its
                ' value is empty. Any other ViewMode shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                            ' A null status also counts as empty here, since VB treats Nothing =
                            ' "" as True. For example, no service type lookup in View mode makes
                            ' this return False.
                            If Me.ServiceType_ProgressPlansStatus = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            ' Reached only if the hook returns a value outside the three handled cases, and such a
            ' value hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the single "Confirmed" choice of the status field, under its own key with a
    ''' "_Confirmed" suffix. There is no empty-value check, so it shows unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same as the Confirmed option, under the key "ServiceType_ProgressPlansStatus_Pending".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language string "RequestChangeInfoText" with the default "Request Change
    ''' Info Text" when no user label is given.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_RequestChangeInfoText", txt) Then
                txt = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                            ' Hides the text field in View mode when it is null or empty, so
                            ' read-only screens skip blank rows.
                            If Me.ServiceType_RequestChangeInfoText = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", txt) Then
                txt = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Boolean columns have no empty state. So in View mode this getter, like the other flag
    ''' getters, never hides the field on its own; only the hook can.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The label default is "Allow Request Withdrawal" under the key "AllowRequestWithdrawal".
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", txt) Then
                txt = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Shows unless the hook returns Hide, whatever the flag's value and whatever the view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SLABased", txt) Then
                ' Both the language key and the fallback text are "SLABased", so without a
                ' translation the raw column name is shown.
                txt = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Another flag: the visibility rule has no value check.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_Area", txt) Then
                ' The fallback label key "Area" is not prefixed with ServiceType.
                txt = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                            ' Uses HasValue because the Area property is a nullable Guid. It is
                            ' hidden in View mode when there is no lookup or the column is empty.
                            If Not Me.ServiceType_Area.HasValue Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_InvoiceFrom", txt) Then
                ' Falls back to the key "InvoiceFrom" with the default text "Invoice From".
                txt = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                            ' Hidden in View mode when ServiceType_InvoiceFrom is Nothing, which
                            ' matches the blank text that ServiceType_InvoiceFrom_Formatted
                            ' produces in that case.
                            If Not Me.ServiceType_InvoiceFrom.HasValue Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Label for the "ServiceType_Archive" key, resolved with the same hook-then-language order as
    ''' the other labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_Archive", txt) Then
                txt = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "ServiceType_Archive" key. In View mode it has no value check, so it
    ''' shows unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the description through Study_StudyLK, the study lookup, which is a separate lookup
    ''' from the service type one used above. The attribute gives a 50-character limit.
    ''' </summary>
    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
    Public ReadOnly Property Study_StudyDsc As String
        Get
            ' Design mode returns a sample string, so designer previews do not need a study
            ' record.
            If Bootstrapper.IsDesignMode Then Return "(StudyDsc Value)"
            Return Me.Study_StudyLK?.StudyDsc
        End Get
    End Property

    Public ReadOnly Property Study_StudyDsc_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("Study_StudyDsc", txt) Then
                ' The fallback label text is "Study", not "Study Dsc", while the key stays
                ' "StudyDsc".
                txt = XperiosLanguage.GetLanguageString("StudyDsc", "Study")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property Study_StudyDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_StudyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                            ' A missing study lookup makes the description Nothing, which counts
                            ' as "" here and hides the field in View mode.
                            If Me.Study_StudyDsc = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Study code through the study lookup, limited to 30 characters by the attribute.
    ''' </summary>
    <VSEditor("tblStudy", "StudyCode", MaxLength:=30)>
    Public ReadOnly Property Study_StudyCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(StudyCode Value)"
            Return Me.Study_StudyLK?.StudyCode
        End Get
    End Property

    Public ReadOnly Property Study_StudyCode_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("Study_StudyCode", txt) Then
                txt = XperiosLanguage.GetLanguageString("StudyCode", "Study Code")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property Study_StudyCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_StudyCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                            ' Hidden in View mode when the code is null or empty.
                            If Me.Study_StudyCode = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblStudy", "ServiceType")>
    Public ReadOnly Property Study_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Non-nullable, so a missing lookup gives Guid.Empty rather than Nothing. Callers
            ' cannot tell "no study" from a stored Guid.Empty.
            Return If(Me.Study_StudyLK?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property Study_ServiceType_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("Study_ServiceType", txt) Then
                ' The fallback label key is "ServiceType", the same bare key a service-type column
                ' called ServiceType would use.
                txt = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property Study_ServiceType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Guid columns get no empty check in View mode, so the field shows even when
                    ' it holds the Guid.Empty fallback.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblStudy", "StartDate")>
    Public ReadOnly Property Study_StartDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' A missing study lookup or empty column becomes Date.MinValue instead of Nothing,
            ' because the property type is a plain Date.
            Return If(Me.Study_StudyLK?.StartDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property Study_StartDate_Formatted As String
        Get
            Dim value As String = ""
            If Not Me.UserGetFormattedValue("Study_StartDate", value) Then
                ' There is no HasValue guard here, so a missing study is formatted too. For
                ' example, Date.MinValue under an English UI culture gives "01-Jan-01" rather than
                ' a blank.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Study_StartDate)
            Else
                Return value
            End If
        End Get
    End Property

    Public ReadOnly Property Study_StartDate_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("Study_StartDate", txt) Then
                txt = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property Study_StartDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                            ' For a Date, Nothing means Date.MinValue, so this hides exactly the
                            ' fallback value that a missing study produces. Any real date shows.
                            If Me.Study_StartDate = Nothing Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblStudy", "EndDate")>
    Public ReadOnly Property Study_EndDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' Same MinValue fallback as the start date when the study lookup is absent.
            Return If(Me.Study_StudyLK?.EndDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property Study_EndDate_Formatted As String
        Get
            Dim value As String = ""
            If Not Me.UserGetFormattedValue("Study_EndDate", value) Then
                ' As with the start date, a missing study prints as the minimum date rather than
                ' an empty string.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Study_EndDate)
            Else
                Return value
            End If
        End Get
    End Property

    Public ReadOnly Property Study_EndDate_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("Study_EndDate", txt) Then
                txt = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property Study_EndDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                            ' Hidden in View mode only when the end date equals Date.MinValue, the
                            ' fallback used when the study lookup is absent.
                            If Me.Study_EndDate = Nothing Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblStudy", "AcademicYear")>
    Public ReadOnly Property Study_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Falls back to Guid.Empty when there is no study lookup.
            Return If(Me.Study_StudyLK?.AcademicYear, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property Study_AcademicYear_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("Study_AcademicYear", txt) Then
                ' The label default is "Academic Year" under the key "AcademicYear".
                txt = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property Study_AcademicYear_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Long free text through the study lookup, limited to 10000 characters by the attribute.
    ''' </summary>
    <VSEditor("tblStudy", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property Study_Instructions As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Instructions Value)"
            Return Me.Study_StudyLK?.Instructions
        End Get
    End Property

    Public ReadOnly Property Study_Instructions_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("Study_Instructions", txt) Then
                txt = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property Study_Instructions_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                            ' Null or empty instructions are hidden in View mode.
                            If Me.Study_Instructions = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblStudy", "StudyStatus", MaxLength:=1)>
    Public ReadOnly Property Study_StudyStatus As String
        Get
            ' Design mode returns "L", a code that Study_StudyStatus_Formatted maps to "Live", so
            ' previews show a real status label.
            If Bootstrapper.IsDesignMode Then Return "L"
            Return Me.Study_StudyLK?.StudyStatus
        End Get
    End Property

    ''' <summary>
    ''' Maps the study status code: "L" gives "Live" and "P" gives "Pending". Null, empty and
    ''' unknown codes give "". A hook result from UserGetFormattedValue takes precedence.
    ''' </summary>
    Public ReadOnly Property Study_StudyStatus_Formatted As String
        Get
            Dim value As String = ""
            If Not Me.UserGetFormattedValue("Study_StudyStatus", value) Then
                Select Case Me.Study_StudyStatus
                    ' Like the service type status, Case Nothing matches both a null code and ""
                    ' because of VB string equality.
                    Case Nothing
                        Return ""
                    Case "L"
                        Return "Live"
                    Case "P"
                        Return "Pending"
                    Case Else
                        Return ""
                End Select
            Else
                Return value
            End If
        End Get

    End Property

    Public ReadOnly Property Study_StudyStatus_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("Study_StudyStatus", txt) Then
                txt = XperiosLanguage.GetLanguageString("StudyStatus", "Study Status")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property Study_StudyStatus_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_StudyStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                            ' A missing study lookup leaves the status Nothing, which hides the
                            ' field in View mode.
                            If Me.Study_StudyStatus = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the single "Live" option, under its own key. There is no value check, so only
    ''' the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Study_StudyStatus_Live_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_StudyStatus_Live")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same for the "Pending" option, under the key "Study_StudyStatus_Pending".
    ''' </summary>
    Public ReadOnly Property Study_StudyStatus_Pending_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_StudyStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblStudy", "VATCode")>
    Public ReadOnly Property Study_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing study gives Guid.Empty for the VAT code as well.
            Return If(Me.Study_StudyLK?.VATCode, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property Study_VATCode_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("Study_VATCode", txt) Then
                ' Both the key and the fallback text are "VATCode".
                txt = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property Study_VATCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblStudy", "PaymentDueBy")>
    Public ReadOnly Property Study_PaymentDueBy As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' Date.MinValue when the study lookup is absent. Study_PaymentDueBy_Visible hides
            ' exactly that value in View mode.
            Return If(Me.Study_StudyLK?.PaymentDueBy, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property Study_PaymentDueBy_Formatted As String
        Get
            Dim value As String = ""
            If Not Me.UserGetFormattedValue("Study_PaymentDueBy", value) Then
                ' Same dd-MMM-yy formatting under CurrentUICulture. For example, 30 June 2024
                ' gives "30-Jun-24" under an English UI culture.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Study_PaymentDueBy)
            Else
                Return value
            End If
        End Get
    End Property

    Public ReadOnly Property Study_PaymentDueBy_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("Study_PaymentDueBy", txt) Then
                txt = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property Study_PaymentDueBy_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Study_PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ActionEnum.View
                            ' Compares with Nothing, which for Date is Date.MinValue. So only the
                            ' missing-study fallback is hidden in View mode.
                            If Me.Study_PaymentDueBy = Nothing Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblStudy", "OfferInstallments")>
    Public ReadOnly Property Study_OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing study lookup reads as False, the same as a study that does not offer
            ' installments.
            Return If(Me.Study_StudyLK?.OfferInstallments, False)
        End Get
    End Property

    ''' <summary>
    ''' Label for the installments flag: the hook first, then the key "OfferInstallments" with the
    ''' default "Offer Installments".
    ''' </summary>
    Public ReadOnly Property Study_OfferInstallments_Label() As String
        Get
            Dim txt As String = ""
            If Not Me.UserGetLabelDsc("Study_OfferInstallments", txt) Then
                txt = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return txt
        End Get
    End Property
#End Region

End Class
