Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel



#Region "Term5InvoiceLineID->DLInvoiceLine"

    ''' <summary>
    ''' Is Term5InvoiceLineID_LedgerCode_Visible vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Visible() As Boolean
        Get
            ' ReadOnly hides the field here, and any result not listed below also hides it, so
            ' only Visible and Checked make it appear.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Checked shows the field in every build. In a CLIENT build the view-mode test
                ' returns True early, and the following line returns True for the read-only view
                ' too.
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
#If CLIENT Then
                    If Not ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
#Else
                            Return True
#End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term5InvoiceLineID_ServiceType() As Guid
        Get
            ' The designer gets a fixed value so the property never reaches the invoice-line
            ' lookup at design time.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The value is read through the Term5 lookup and is never set here, because this view
            ' model only displays invoice-line details.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.ServiceType

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Label() As String
        Get
            Dim strValue As String = ""
            ' A label configured for this user takes priority. Otherwise the language string keyed
            ' "ServiceType" is used, with "Service Type" as the fallback text.
            If UserGetLabelDsc("Term5InvoiceLineID_ServiceType", strValue) Then Return strValue
            Return Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_ServiceType vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
#If CLIENT Then
                    If Not ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
#Else
                            Return True
#End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term5InvoiceLineID_SourceType() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 0

            ' The raw byte is returned here. Term5InvoiceLineID_SourceType_Formatted turns it into
            ' the display name.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SourceType

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SourceType_Formatted() As String
        Get
            Dim strValue As String = ""
            ' A user-defined formatted value takes priority over the built-in names below.
            If UserGetFormattedValue("Term5InvoiceLineID_SourceType", strValue) Then Return strValue

            ' The byte is matched against Term5InvoiceLineSourceTypeEnum. A value with no case
            ' here, including one not defined in the enum, is shown as an empty string rather than
            ' raising an error.
            Select Case Term5InvoiceLineID_SourceType
                Case Term5InvoiceLineSourceTypeEnum.Manual
                    Return "Manual"
                Case Term5InvoiceLineSourceTypeEnum.TuitionCharge
                    Return "Tuition Charge"
                Case Term5InvoiceLineSourceTypeEnum.Audition
                    Return "Audition"
                Case Term5InvoiceLineSourceTypeEnum.EventCharge
                    Return "Event Charge"
                Case Term5InvoiceLineSourceTypeEnum.StudyCharge
                    Return "Study Charge"
                Case Term5InvoiceLineSourceTypeEnum.ExamSessionCharge
                    Return "Exam Session Charge"
                Case Term5InvoiceLineSourceTypeEnum.GroupMembershipExtra
                    Return "Group Membership Extra"
                Case Term5InvoiceLineSourceTypeEnum.EventExtra
                    Return "Event Extra"
                Case Term5InvoiceLineSourceTypeEnum.ExamSessionAccompanist
                    Return "Exam Session Accompanist"
                Case Term5InvoiceLineSourceTypeEnum.DeliveryCharge
                    Return "Delivery Charge"
                Case Term5InvoiceLineSourceTypeEnum.GroupMembership
                    Return "Group Membership"
                Case Term5InvoiceLineSourceTypeEnum.HireCharge
                    Return "Hire Charge"
                Case Term5InvoiceLineSourceTypeEnum.SchoolContract
                    Return "School Contract"
                Case Term5InvoiceLineSourceTypeEnum.TuitionSubsidy

                    Return "Tuition Subsidy"
                Case Term5InvoiceLineSourceTypeEnum.HireSubsidy

                    Return "Hire Subsidy"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SourceType_Label() As String
        Get
            Dim strValue As String = ""
            ' The user label wins, else the "SourceType" language string with "Source Type" as its
            ' fallback.
            If UserGetLabelDsc("Term5InvoiceLineID_SourceType", strValue) Then Return strValue
            Return Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SourceType", "Source Type")
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
#If CLIENT Then
                    If Not ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
#Else
                            Return True
#End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_Manual vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Manual_Visible() As Boolean
        Get
            ' Each per-source-type flag follows the user setting only. Visible and Checked both
            ' show the entry, while ReadOnly or any other result hides it.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_TuitionCharge vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_TuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_Audition vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_EventCharge vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_StudyCharge vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_StudyCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_ExamSessionCharge vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_GroupMembershipExtra vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_GroupMembershipExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_EventExtra vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_ExamSessionAccompanist vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionAccompanist_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_DeliveryCharge vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_DeliveryCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_GroupMembership vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_GroupMembership_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_HireCharge vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_HireCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_SchoolContract vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_SchoolContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_TuitionSubsidy vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceType_HireSubsidy vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_HireSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SourceID [Program Schema Version 5] if SourceType is DeliveryCharge then this value will be the DeliveryID
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term5InvoiceLineID_SourceID() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' For a DeliveryCharge source type this holds the DeliveryID, as the summary above
            ' states. A line with no lookup loaded yields no value.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SourceID

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SourceID_Label() As String
        Get
            Dim strValue As String = ""
            ' The user label wins, else the "SourceID" language string with "Source ID" as its
            ' fallback.
            If UserGetLabelDsc("Term5InvoiceLineID_SourceID", strValue) Then Return strValue
            Return Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SourceID", "Source ID")
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_SourceID vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
#If CLIENT Then
                    ' In editable client views the field is always shown. In a read-only view it
                    ' is shown only when the line carries a SourceID.
                    If Not ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        If Not Term5InvoiceLineID_SourceID.HasValue Then Return False

                        Return True
                    End If
#Else
                            Return True
#End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Term5InvoiceLineID_DLInvoiceLineLK?.ActivityRate

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_ActivityRate_Label() As String
        Get
            Dim strValue As String = ""
            ' The user label wins, else the "ActivityRate" language string with "Activity Rate" as
            ' its fallback.
            If UserGetLabelDsc("Term5InvoiceLineID_ActivityRate", strValue) Then Return strValue
            Return Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_ActivityRate vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
#If CLIENT Then
                    ' Same rule as SourceID: in a read-only client view the rate is hidden when
                    ' the line has none.
                    If Not ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        If Not Term5InvoiceLineID_ActivityRate.HasValue Then Return False

                        Return True
                    End If
#Else
                            Return True
#End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pupil ID [Program Schema Version 2] the pupil concerned in this transaction.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term5InvoiceLineID_PupilID() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Term5InvoiceLineID_DLInvoiceLineLK?.PupilID

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_PupilID_Label() As String
        Get
            Dim strValue As String = ""
            ' The user label wins, else the "PupilID" language string with "Pupil ID" as its
            ' fallback.
            If UserGetLabelDsc("Term5InvoiceLineID_PupilID", strValue) Then Return strValue
            Return Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_PupilID vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
#If CLIENT Then
                    ' Same rule as SourceID: in a read-only client view the pupil is hidden when
                    ' the line names none.
                    If Not ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        If Not Term5InvoiceLineID_PupilID.HasValue Then Return False

                        Return True
                    End If
#Else
                            Return True
#End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PaidValue [Program Schema 4.3] the amount paid for the activity
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term5InvoiceLineID_PaidValue() As Decimal
        Get
            ' Design mode returns 1 so the designer shows a formatted currency value without
            ' loading an invoice line.
            If Bootstrapper.IsDesignMode Then Return Decimal.One

            Return Term5InvoiceLineID_DLInvoiceLineLK?.PaidValue

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_PaidValue_Formatted() As String
        Get
            Dim strValue As String = ""
            ' A user-defined formatted value replaces the currency text when one is configured.
            If UserGetFormattedValue("Term5InvoiceLineID_PaidValue", strValue) Then Return strValue

            ' The "c" format uses the current culture's currency symbol and decimal places. For
            ' example, 12.5 shows as £12.50 under en-GB and as $12.50 under en-US.
            Return String.Format("{0:c}", Term5InvoiceLineID_PaidValue)
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_PaidValue_Label() As String
        Get
            Dim strValue As String = ""
            ' The user label wins, else the "PaidValue" language string with "Paid Value" as its
            ' fallback.
            If UserGetLabelDsc("Term5InvoiceLineID_PaidValue", strValue) Then Return strValue
            Return Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_PaidValue vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
#If CLIENT Then
                    If Not ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        ' In a read-only client view a zero paid amount is hidden, so a line with
                        ' nothing paid shows no value rather than a zero currency amount.
                        If Term5InvoiceLineID_PaidValue = 0 Then Return False

                        Return True
                    End If
#Else
                            Return True
#End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This can be the invoice or reference for the transaction line
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term5InvoiceLineID_Reference() As [String]
        Get
            ' Design mode shows placeholder text. At run time the value comes from the Term5 line
            ' and is limited to 100 characters by its editor attribute.
            If Bootstrapper.IsDesignMode Then Return "(Reference Value)"

            Return Term5InvoiceLineID_DLInvoiceLineLK?.Reference

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Reference_Label() As String
        Get
            Dim strValue As String = ""
            ' The user label wins, else the "Reference" language string, which has the same
            ' fallback text.
            If UserGetLabelDsc("Term5InvoiceLineID_Reference", strValue) Then Return strValue
            Return Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Reference", "Reference")
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_Reference vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Reference_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
#If CLIENT Then
                    If Not ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        ' VB string equality treats Nothing as equal to "", so a missing Reference
                        ' hides the field in a read-only client view as well as an empty one.
                        If Term5InvoiceLineID_Reference = "" Then Return False

                        Return True
                    End If
#Else
                            Return True
#End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Async Function EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        ' This loads only when nothing is cached and an ID is set. A cached lookup whose ID
        ' differs from Term6InvoiceLineID is kept as it is by this method.
        If m_Term6InvoiceLineID_DLInvoiceLineLK Is Nothing AndAlso Term6InvoiceLineID IsNot Nothing Then
            Term6InvoiceLineID_DLInvoiceLineLK = Await CoreClientServices.CoreIDataProxy.GetModelAsync(Of LKDLInvoiceLineViewModel)(Term6InvoiceLineID)
        End If
    End Function

    ''' <summary>
    ''' <c>Term6InvoiceLineID_DLInvoiceLineLK</c> LKDLInvoiceLineViewModel that bocomes the Term6InvoiceLineID [Program Schema Version 5] The second term transaction lines.
    ''' </summary>
    Public Property Term6InvoiceLineID_DLInvoiceLineLK() As LKDLInvoiceLineViewModel
        Get
            If Not Term6InvoiceLineID Is Nothing Then
                ' A reload is requested when nothing is cached or the cached lookup belongs to a
                ' different line ID. A matching cached lookup is returned without going to the
                ' data proxy.
                If m_Term6InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse m_Term6InvoiceLineID_DLInvoiceLineLK.ID <> Term6InvoiceLineID Then

                    ' The load runs in the background and this getter does not wait for it, so the
                    ' first read after the ID changes returns the previously cached lookup or
                    ' Nothing. Bound views see the loaded lookup only on a later read, after the
                    ' setter has stored it.
                    Task.Run(AddressOf Me.EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync)
                End If
            Else
                ' Clearing the ID also drops the cached lookup, so DisplayName, TransID and
                ' TransLineNo read from Nothing after the line is unlinked.
                m_Term6InvoiceLineID_DLInvoiceLineLK = Nothing


            End If
            Return m_Term6InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(ByVal value As LKDLInvoiceLineViewModel)
            ' The backing field is stored before the ID is compared, so the getter called during
            ' the ID update already finds a matching lookup and does not start another load.
            m_Term6InvoiceLineID_DLInvoiceLineLK = value
            If Not m_Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then
                ' Modified is flagged only when the lookup's ID differs from the current
                ' Term6InvoiceLineID or no ID was set. Assigning the same line again changes
                ' nothing, and assigning Nothing leaves the ID untouched.
                Dim blnModified As Boolean? = If(Term6InvoiceLineID Is Nothing, True, Term6InvoiceLineID <> m_Term6InvoiceLineID_DLInvoiceLineLK.ID)
                blnModified = If(Term6InvoiceLineID Is Nothing, True, blnModified)
                If blnModified = True Then

                    Term6InvoiceLineID = m_Term6InvoiceLineID_DLInvoiceLineLK.ID
                    ' An attached member reports the change through its parent collection rather
                    ' than through its own Modified flag.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DisplayName() As String
        Get
            ' Reading the display name goes through the Term6 lookup getter, so it can start a
            ' background load and return Nothing until that load completes.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

            Return Term6InvoiceLineID_DLInvoiceLineLK?.DisplayName

        End Get
    End Property

    ''' <summary>
    ''' TransID [Program Schema 2] Links a set of transactions to this invoice.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term6InvoiceLineID_TransID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' TransID comes from the Term6 line, not the Term5 line that supplies the other fields
            ' in this region.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.TransID

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_TransID_Label() As String
        Get
            Dim strValue As String = ""
            ' The user label wins, else the "TransID" language string with "Trans ID" as its
            ' fallback.
            If UserGetLabelDsc("Term6InvoiceLineID_TransID", strValue) Then Return strValue
            Return Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("TransID", "Trans ID")
        End Get
    End Property

    ''' <summary>
    ''' Is Term6InvoiceLineID_TransID vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_TransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
                    ' This property has no CLIENT-only branch, so Checked shows the field in every
                    ' build and view mode.
                    If Not ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term6InvoiceLineID_TransLineNo() As Integer
        Get
            ' Design mode shows line number 1. At run time the number comes from the Term6 line.
            If Bootstrapper.IsDesignMode Then Return 1

            Return Term6InvoiceLineID_DLInvoiceLineLK?.TransLineNo

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_TransLineNo_Label() As String
        Get
            Dim strValue As String = ""
            ' The user label wins, else the "TransLineNo" language string with "Trans Line No" as
            ' its fallback.
            If UserGetLabelDsc("Term6InvoiceLineID_TransLineNo", strValue) Then Return strValue
            Return Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
        End Get
    End Property
#End Region
End Class
