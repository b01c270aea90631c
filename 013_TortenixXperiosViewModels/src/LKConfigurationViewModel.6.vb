' Exposes a block of configuration settings held by LKConfigurationModel to the view as read-only
' properties, most paired with a _Label text and a _Visible flag. Each value getter returns a
' fixed placeholder when Bootstrapper.IsDesignMode is set or the model is Nothing. Otherwise it
' reads the model on every call, because nothing is cached in these properties. Label getters let
' UserGetLabelDsc supply the text first and fall back to XperiosLanguage with the same key and an
' English phrase. Visible getters obey an explicit Hide or Show from UserCodeCheckVisibility; for
' Notspecified they either always show or show only a non-default value. AssignWaitingListTo also
' has a _Formatted display text and one visibility switch per selectable code.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DelegateCommands
Imports Tortenix.Xperios.Interfaces
Imports Tortenix.Xperios.Core

Partial Public Class LKConfigurationViewModel
    Inherits LKBaseViewModel
    Implements ILKConfigurationViewModel

#Region "Properties"

    ''' <summary>
    ''' UserCodeCheckVisibility is asked with the key "DebtorReminderPeriod". Only the Notspecified
    ''' result looks at the setting's value. Any enum value other than the three named cases falls
    ''' to Case Else and hides the field.
    ''' </summary>
    Public ReadOnly Property DebtorReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' = Nothing compares DebtorReminderPeriod with the default value of its type.
                    ' A setting still at that default is hidden unless Show was returned.
                    If DebtorReminderPeriod = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Integer setting. The placeholder 1, used in design mode or when no model is assigned, is
    ''' non-zero, so the Notspecified branch of DebtorOrganisationReminderPeriod_Visible shows the
    ''' field while designing.
    ''' </summary>
    Public ReadOnly Property DebtorOrganisationReminderPeriod As Integer Implements ILKConfigurationViewModel.DebtorOrganisationReminderPeriod
        Get
            ' OrElse short-circuits, so the model is never touched in design mode. The Is Nothing
            ' test keeps the getter from dereferencing a model that has not been assigned.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return 1
            Else
                Return LKConfigurationModel.DebtorOrganisationReminderPeriod
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the first chance at the caption. When it returns True, the ByRef result
    ''' already holds the text and is returned unchanged.
    ''' </summary>
    Public ReadOnly Property DebtorOrganisationReminderPeriod_Label As String
        Get
            Dim result = ""
            ' Only when UserGetLabelDsc returns False is result replaced by
            ' XperiosLanguage.GetLanguageString, called with the same key plus an English phrase.
            If Not UserGetLabelDsc("DebtorOrganisationReminderPeriod", result) Then
                result = XperiosLanguage.GetLanguageString("DebtorOrganisationReminderPeriod", "Debtor Organisation Reminder Period")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show from UserCodeCheckVisibility override the value entirely. For example, Show
    ''' displays the field even when the period is 0.
    ''' </summary>
    Public ReadOnly Property DebtorOrganisationReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorOrganisationReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For an Integer, = Nothing is the same as = 0. A period of 0 hides the field
                    ' under Notspecified, while a period of 30 shows it.
                    If DebtorOrganisationReminderPeriod = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean setting. Both the design-time value and the no-model value are False.
    ''' </summary>
    Public ReadOnly Property BillSchoolsByFinancialYear As Boolean Implements ILKConfigurationViewModel.BillSchoolsByFinancialYear
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return False
            Else
                Return LKConfigurationModel.BillSchoolsByFinancialYear
            End If
        End Get
    End Property
    ''' <summary>
    ''' The key passed to UserGetLabelDsc and to XperiosLanguage is identical, so one identifier
    ''' links a user override and a translation to this caption.
    ''' </summary>
    Public ReadOnly Property BillSchoolsByFinancialYear_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("BillSchoolsByFinancialYear", result) Then
                result = XperiosLanguage.GetLanguageString("BillSchoolsByFinancialYear", "Bill Schools By Financial Year")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified the field is shown whatever the flag holds, so a False setting stays
    ''' visible. Only Hide or an unrecognised enum result hides it.
    ''' </summary>
    Public ReadOnly Property BillSchoolsByFinancialYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BillSchoolsByFinancialYear")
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
    ''' Both design mode and a missing model yield 1. The model's value is passed through with no
    ''' range check in this getter.
    ''' </summary>
    Public ReadOnly Property FinancialYearStartMonth As Integer Implements ILKConfigurationViewModel.FinancialYearStartMonth
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return 1
            Else
                Return LKConfigurationModel.FinancialYearStartMonth
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the start month. An empty string returned by UserGetLabelDsc together with True
    ''' is still used as the label.
    ''' </summary>
    Public ReadOnly Property FinancialYearStartMonth_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("FinancialYearStartMonth", result) Then
                result = XperiosLanguage.GetLanguageString("FinancialYearStartMonth", "Financial Year Start Month")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows the same three-way rule as the other Integer settings and reads
    ''' FinancialYearStartMonth afresh.
    ''' </summary>
    Public ReadOnly Property FinancialYearStartMonth_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinancialYearStartMonth")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A start month of 0 counts as unset and hides the field. With the design
                    ' value 1, 1 = 0 is False, so the field shows.
                    If FinancialYearStartMonth = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Integer setting with the same fallback of 1. The getter returns whatever number the model
    ''' stores, without validating it against any list of categories.
    ''' </summary>
    Public ReadOnly Property PublishCalendarContactCategory As Integer Implements ILKConfigurationViewModel.PublishCalendarContactCategory
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return 1
            Else
                Return LKConfigurationModel.PublishCalendarContactCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' The English phrase is handed to XperiosLanguage only on the fallback path, after the
    ''' user-level lookup has declined.
    ''' </summary>
    Public ReadOnly Property PublishCalendarContactCategory_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("PublishCalendarContactCategory", result) Then
                result = XperiosLanguage.GetLanguageString("PublishCalendarContactCategory", "Publish Calendar Contact Category")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Hidden by an explicit Hide, by an unrecognised result, or under Notspecified when the
    ''' category is 0.
    ''' </summary>
    Public ReadOnly Property PublishCalendarContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PublishCalendarContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A category of 0 hides the field under Notspecified, while a category of 4
                    ' shows it.
                    If PublishCalendarContactCategory = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean setting with a False fallback. Each read goes back to LKConfigurationModel.
    ''' </summary>
    Public ReadOnly Property AllowTwoTierEvents As Boolean Implements ILKConfigurationViewModel.AllowTwoTierEvents
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return False
            Else
                Return LKConfigurationModel.AllowTwoTierEvents
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption text for AllowTwoTierEvents, resolved on every read rather than stored.
    ''' </summary>
    Public ReadOnly Property AllowTwoTierEvents_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("AllowTwoTierEvents", result) Then
                result = XperiosLanguage.GetLanguageString("AllowTwoTierEvents", "Allow Two Tier Events")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Because a Boolean has no unset state in these rules, Notspecified simply shows the field.
    ''' </summary>
    Public ReadOnly Property AllowTwoTierEvents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowTwoTierEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both True and False settings reach this branch, so neither one hides the
                    ' checkbox.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean setting. A missing model reads as False, the same as a model that stores False.
    ''' </summary>
    Public ReadOnly Property AllowSchoolConnections As Boolean Implements ILKConfigurationViewModel.AllowSchoolConnections
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return False
            Else
                Return LKConfigurationModel.AllowSchoolConnections
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption follows the user-override-then-language order used by every _Label property here.
    ''' </summary>
    Public ReadOnly Property AllowSchoolConnections_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("AllowSchoolConnections", result) Then
                result = XperiosLanguage.GetLanguageString("AllowSchoolConnections", "Allow School Connections")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Always visible unless UserCodeCheckVisibility returns Hide or a value outside Hide, Show and
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property AllowSchoolConnections_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowSchoolConnections")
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
    ''' Boolean setting. In design mode it returns False even when a model is present, because
    ''' IsDesignMode is checked first.
    ''' </summary>
    Public ReadOnly Property ManagePayClaims As Boolean Implements ILKConfigurationViewModel.ManagePayClaims
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return False
            Else
                Return LKConfigurationModel.ManagePayClaims
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for ManagePayClaims.
    ''' </summary>
    Public ReadOnly Property ManagePayClaims_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("ManagePayClaims", result) Then
                result = XperiosLanguage.GetLanguageString("ManagePayClaims", "Manage Pay Claims")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The Boolean visibility rule applies here: Notspecified always shows the field.
    ''' </summary>
    Public ReadOnly Property ManagePayClaims_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ManagePayClaims")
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
    ''' String setting. The design-time placeholder "(DBSInfoText Value)" is non-empty, so the field
    ''' is visible in design mode under Notspecified.
    ''' </summary>
    Public ReadOnly Property DBSInfoText As String Implements ILKConfigurationViewModel.DBSInfoText
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return "(DBSInfoText Value)"
            Else
                Return LKConfigurationModel.DBSInfoText
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the user lookup returns False, the text comes from XperiosLanguage under the key
    ''' "DBSInfoText".
    ''' </summary>
    Public ReadOnly Property DBSInfoText_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("DBSInfoText", result) Then
                result = XperiosLanguage.GetLanguageString("DBSInfoText", "DBSInfo Text")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' String visibility rule: Hide and Show decide outright, and Notspecified depends on whether
    ''' any text is present.
    ''' </summary>
    Public ReadOnly Property DBSInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Visual Basic string = operator treats Nothing as equal to "". Both a
                    ' missing text and an empty text therefore hide the field under Notspecified.
                    If DBSInfoText = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Guid setting. In design mode or with no model, it returns the result of Guid.Parse on a
    ''' constant string, parsed again on every call.
    ''' </summary>
    Public ReadOnly Property ExemptVATCode As Guid Implements ILKConfigurationViewModel.ExemptVATCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKConfigurationModel.ExemptVATCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for ExemptVATCode. The key has no separator before "Code", and user overrides must
    ''' match it exactly.
    ''' </summary>
    Public ReadOnly Property ExemptVATCode_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("ExemptVATCode", result) Then
                result = XperiosLanguage.GetLanguageString("ExemptVATCode", "Exempt VATCode")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' No test is made on the Guid value. The field's visibility depends only on
    ''' UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property ExemptVATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExemptVATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the field whatever identifier the model holds.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' String setting whose placeholder is shown while designing. At run time a model value of
    ''' Nothing is returned as is.
    ''' </summary>
    Public ReadOnly Property StandardInvoiceHeading As String Implements ILKConfigurationViewModel.StandardInvoiceHeading
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return "(StandardInvoiceHeading Value)"
            Else
                Return LKConfigurationModel.StandardInvoiceHeading
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for StandardInvoiceHeading.
    ''' </summary>
    Public ReadOnly Property StandardInvoiceHeading_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("StandardInvoiceHeading", result) Then
                result = XperiosLanguage.GetLanguageString("StandardInvoiceHeading", "Standard Invoice Heading")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The heading is re-read through the StandardInvoiceHeading getter each time visibility is
    ''' evaluated.
    ''' </summary>
    Public ReadOnly Property StandardInvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StandardInvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A heading of Nothing or "" hides the field under Notspecified; a heading of
                    ' "Invoice" shows it.
                    If StandardInvoiceHeading = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Integer number of days with a design and no-model value of 1.
    ''' </summary>
    Public ReadOnly Property IndividualInvoiceDueDays As Integer Implements ILKConfigurationViewModel.IndividualInvoiceDueDays
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return 1
            Else
                Return LKConfigurationModel.IndividualInvoiceDueDays
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for IndividualInvoiceDueDays, with a user override taking precedence.
    ''' </summary>
    Public ReadOnly Property IndividualInvoiceDueDays_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("IndividualInvoiceDueDays", result) Then
                result = XperiosLanguage.GetLanguageString("IndividualInvoiceDueDays", "Individual Invoice Due Days")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Integer visibility rule applied to the individual due-day count.
    ''' </summary>
    Public ReadOnly Property IndividualInvoiceDueDays_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IndividualInvoiceDueDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero due days hides the field under Notspecified; 14 due days shows it.
                    If IndividualInvoiceDueDays = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Integer number of days for organisations. It has the same placeholder of 1 and no range
    ''' check.
    ''' </summary>
    Public ReadOnly Property OrganisationInvoiceDueDays As Integer Implements ILKConfigurationViewModel.OrganisationInvoiceDueDays
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return 1
            Else
                Return LKConfigurationModel.OrganisationInvoiceDueDays
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for OrganisationInvoiceDueDays.
    ''' </summary>
    Public ReadOnly Property OrganisationInvoiceDueDays_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("OrganisationInvoiceDueDays", result) Then
                result = XperiosLanguage.GetLanguageString("OrganisationInvoiceDueDays", "Organisation Invoice Due Days")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the organisation due days. It is evaluated independently of
    ''' IndividualInvoiceDueDays.
    ''' </summary>
    Public ReadOnly Property OrganisationInvoiceDueDays_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrganisationInvoiceDueDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A value of 0 hides the field under Notspecified; 30 shows it.
                    If OrganisationInvoiceDueDays = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean setting with a False fallback in design mode and when no model is assigned.
    ''' </summary>
    Public ReadOnly Property SchoolsConfirmDiary As Boolean Implements ILKConfigurationViewModel.SchoolsConfirmDiary
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return False
            Else
                Return LKConfigurationModel.SchoolsConfirmDiary
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for SchoolsConfirmDiary.
    ''' </summary>
    Public ReadOnly Property SchoolsConfirmDiary_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("SchoolsConfirmDiary", result) Then
                result = XperiosLanguage.GetLanguageString("SchoolsConfirmDiary", "Schools Confirm Diary")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Always shown under Notspecified, whether the flag is True or False.
    ''' </summary>
    Public ReadOnly Property SchoolsConfirmDiary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolsConfirmDiary")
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
    ''' Integer frequency value with a design and no-model value of 1. The getter gives the number
    ''' no unit or meaning of its own.
    ''' </summary>
    Public ReadOnly Property SchoolsConfirmEmailFrequency As Integer Implements ILKConfigurationViewModel.SchoolsConfirmEmailFrequency
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return 1
            Else
                Return LKConfigurationModel.SchoolsConfirmEmailFrequency
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for SchoolsConfirmEmailFrequency.
    ''' </summary>
    Public ReadOnly Property SchoolsConfirmEmailFrequency_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("SchoolsConfirmEmailFrequency", result) Then
                result = XperiosLanguage.GetLanguageString("SchoolsConfirmEmailFrequency", "Schools Confirm Email Frequency")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The frequency is shown only when explicitly allowed, or when unspecified and non-zero.
    ''' </summary>
    Public ReadOnly Property SchoolsConfirmEmailFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolsConfirmEmailFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A frequency of 0 hides the field under Notspecified; 7 shows it.
                    If SchoolsConfirmEmailFrequency = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' String setting. Its design placeholder "(SLAChangeText Value)" keeps the field visible while
    ''' designing.
    ''' </summary>
    Public ReadOnly Property SLAChangeText As String Implements ILKConfigurationViewModel.SLAChangeText
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return "(SLAChangeText Value)"
            Else
                Return LKConfigurationModel.SLAChangeText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for SLAChangeText. The fallback English phrase has no space after "SLA".
    ''' </summary>
    Public ReadOnly Property SLAChangeText_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("SLAChangeText", result) Then
                result = XperiosLanguage.GetLanguageString("SLAChangeText", "SLAChange Text")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' String visibility rule applied to SLAChangeText.
    ''' </summary>
    Public ReadOnly Property SLAChangeText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLAChangeText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the field under Notspecified, because string =
                    ' treats them alike.
                    If SLAChangeText = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean setting with a False fallback.
    ''' </summary>
    Public ReadOnly Property InsistOnRegisterKeys As Boolean Implements ILKConfigurationViewModel.InsistOnRegisterKeys
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return False
            Else
                Return LKConfigurationModel.InsistOnRegisterKeys
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for InsistOnRegisterKeys.
    ''' </summary>
    Public ReadOnly Property InsistOnRegisterKeys_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("InsistOnRegisterKeys", result) Then
                result = XperiosLanguage.GetLanguageString("InsistOnRegisterKeys", "Insist On Register Keys")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Notspecified shows the field regardless of the flag. Only Hide or an unrecognised result
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property InsistOnRegisterKeys_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InsistOnRegisterKeys")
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
    ''' Single-letter code. The design and no-model value "F" is one of the four codes that
    ''' AssignWaitingListTo_Formatted maps, so previews show a named choice.
    ''' </summary>
    Public ReadOnly Property AssignWaitingListTo As String Implements ILKConfigurationViewModel.AssignWaitingListTo
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return "F"
            Else
                Return LKConfigurationModel.AssignWaitingListTo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the code. UserGetFormattedValue can supply its own text; otherwise the
    ''' built-in mapping below is used.
    ''' </summary>
    Public ReadOnly Property AssignWaitingListTo_Formatted As String
        Get
            Dim result = ""
            ' result is filled through ByRef only when UserGetFormattedValue returns True. In that
            ' case the mapping is skipped entirely.
            If Not UserGetFormattedValue("AssignWaitingListTo", result) Then
                ' A Nothing code returns "" before the Select Case. The Case Else below also
                ' yields "" for any code outside the four known letters.
                If AssignWaitingListTo Is Nothing Then Return ""
                ' Maps the codes to labels, so "L" yields "Line Manager" and "X" yields "". These
                ' English labels are not passed through XperiosLanguage.
                Select Case AssignWaitingListTo
                    Case "F"
                        Return "Faculty Manager"
                    Case "L"
                        Return "Line Manager"
                    Case "N"
                        Return "None"
                    Case "V"
                        Return "Venue Manager"
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when UserGetFormattedValue returned True, because every branch of the
            ' mapping returns directly.
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Caption for the field itself. It is separate from the per-option visibility keys below.
    ''' </summary>
    Public ReadOnly Property AssignWaitingListTo_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("AssignWaitingListTo", result) Then
                result = XperiosLanguage.GetLanguageString("AssignWaitingListTo", "Assign Waiting List To")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the whole field, as distinct from the individual options that follow.
    ''' </summary>
    Public ReadOnly Property AssignWaitingListTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignWaitingListTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified an empty or Nothing code hides the field, while the
                    ' design value "F" shows it.
                    If AssignWaitingListTo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' One visibility switch exists per selectable code, keyed as AssignWaitingListTo_ followed by
    ''' the option name. Notspecified shows the option whatever code is currently stored.
    ''' </summary>
    Public ReadOnly Property AssignWaitingListTo_FacultyManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignWaitingListTo_FacultyManager")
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
    ''' Switch for the "L" option. Only an explicit Hide or an unrecognised result hides it.
    ''' </summary>
    Public ReadOnly Property AssignWaitingListTo_LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignWaitingListTo_LineManager")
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
    ''' Switch for the "N" option. It does not depend on the current value of AssignWaitingListTo.
    ''' </summary>
    Public ReadOnly Property AssignWaitingListTo_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignWaitingListTo_None")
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
    ''' Switch for the "V" option. It follows the same rule as the other three option switches.
    ''' </summary>
    Public ReadOnly Property AssignWaitingListTo_VenueManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignWaitingListTo_VenueManager")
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
    ''' String setting for a reply address. The model's value is returned without any format check.
    ''' </summary>
    Public ReadOnly Property FinanceReplyEmailIndividual As String Implements ILKConfigurationViewModel.FinanceReplyEmailIndividual
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return "(FinanceReplyEmailIndividual Value)"
            Else
                Return LKConfigurationModel.FinanceReplyEmailIndividual
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for FinanceReplyEmailIndividual.
    ''' </summary>
    Public ReadOnly Property FinanceReplyEmailIndividual_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("FinanceReplyEmailIndividual", result) Then
                result = XperiosLanguage.GetLanguageString("FinanceReplyEmailIndividual", "Finance Reply Email Individual")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' String visibility rule applied to the individual reply address.
    ''' </summary>
    Public ReadOnly Property FinanceReplyEmailIndividual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinanceReplyEmailIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing or empty address hides the field under Notspecified; any non-empty
                    ' text shows it, whether or not it is a valid address.
                    If FinanceReplyEmailIndividual = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' String setting for the organisation reply address, with its own design-time placeholder.
    ''' </summary>
    Public ReadOnly Property FinanceReplyEmailOrganisation As String Implements ILKConfigurationViewModel.FinanceReplyEmailOrganisation
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return "(FinanceReplyEmailOrganisation Value)"
            Else
                Return LKConfigurationModel.FinanceReplyEmailOrganisation
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for FinanceReplyEmailOrganisation.
    ''' </summary>
    Public ReadOnly Property FinanceReplyEmailOrganisation_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("FinanceReplyEmailOrganisation", result) Then
                result = XperiosLanguage.GetLanguageString("FinanceReplyEmailOrganisation", "Finance Reply Email Organisation")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Evaluated independently of the individual reply address, so either field can be visible
    ''' alone.
    ''' </summary>
    Public ReadOnly Property FinanceReplyEmailOrganisation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinanceReplyEmailOrganisation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and "" hide the field under Notspecified, because string = treats
                    ' them alike.
                    If FinanceReplyEmailOrganisation = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Byte setting with a fallback of 1. The value is limited to the range 0 to 255 by its type.
    ''' </summary>
    Public ReadOnly Property AnonymisePupilAfterActiveYears As Byte Implements ILKConfigurationViewModel.AnonymisePupilAfterActiveYears
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return 1
            Else
                Return LKConfigurationModel.AnonymisePupilAfterActiveYears
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for AnonymisePupilAfterActiveYears.
    ''' </summary>
    Public ReadOnly Property AnonymisePupilAfterActiveYears_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("AnonymisePupilAfterActiveYears", result) Then
                result = XperiosLanguage.GetLanguageString("AnonymisePupilAfterActiveYears", "Anonymise Pupil After Active Years")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Unlike the Integer settings, this Byte field has no value test under Notspecified.
    ''' </summary>
    Public ReadOnly Property AnonymisePupilAfterActiveYears_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AnonymisePupilAfterActiveYears")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown even when the stored number of years is 0.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Byte setting with a fallback of 1 in design mode and when no model is assigned.
    ''' </summary>
    Public ReadOnly Property AnonymiseDebtorAfterActiveYears As Byte Implements ILKConfigurationViewModel.AnonymiseDebtorAfterActiveYears
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return 1
            Else
                Return LKConfigurationModel.AnonymiseDebtorAfterActiveYears
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for AnonymiseDebtorAfterActiveYears.
    ''' </summary>
    Public ReadOnly Property AnonymiseDebtorAfterActiveYears_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("AnonymiseDebtorAfterActiveYears", result) Then
                result = XperiosLanguage.GetLanguageString("AnonymiseDebtorAfterActiveYears", "Anonymise Debtor After Active Years")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Notspecified shows the field whatever number of years is stored, including 0.
    ''' </summary>
    Public ReadOnly Property AnonymiseDebtorAfterActiveYears_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AnonymiseDebtorAfterActiveYears")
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
    ''' Byte setting with the same fallback of 1 as the other two anonymise settings.
    ''' </summary>
    Public ReadOnly Property AnonymiseTeacherAfterActiveYears As Byte Implements ILKConfigurationViewModel.AnonymiseTeacherAfterActiveYears
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return 1
            Else
                Return LKConfigurationModel.AnonymiseTeacherAfterActiveYears
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for AnonymiseTeacherAfterActiveYears.
    ''' </summary>
    Public ReadOnly Property AnonymiseTeacherAfterActiveYears_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("AnonymiseTeacherAfterActiveYears", result) Then
                result = XperiosLanguage.GetLanguageString("AnonymiseTeacherAfterActiveYears", "Anonymise Teacher After Active Years")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Only an explicit Hide or an unrecognised result hides this field.
    ''' </summary>
    Public ReadOnly Property AnonymiseTeacherAfterActiveYears_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AnonymiseTeacherAfterActiveYears")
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
    ''' String setting. It returns the placeholder "(TwitterFeed Value)" while designing or when no
    ''' model is present.
    ''' </summary>
    Public ReadOnly Property TwitterFeed As String Implements ILKConfigurationViewModel.TwitterFeed
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return "(TwitterFeed Value)"
            Else
                Return LKConfigurationModel.TwitterFeed
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for TwitterFeed, resolved from a user override first and then from XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property TwitterFeed_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("TwitterFeed", result) Then
                result = XperiosLanguage.GetLanguageString("TwitterFeed", "Twitter Feed")
            End If
            Return result
        End Get
    End Property

#End Region

End Class
