Imports Tortenix.Xperios.ViewModels
Imports System.Threading
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models
#Disable Warning
Namespace Global.Tortenix.Galsania.ViewModels
Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Each bound field has a value property, an optional _Formatted text, a _Label caption and a
    ''' _Visible flag. All of them look up user overrides under the same literal key, here
    ''' "Booker_CentreArea", and those literals do not follow a rename of the property.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property Booker_CentreArea As Guid?
        Get
            ' The design-mode check comes first, so the designer gets a fixed placeholder without
            ' reading Booker_ContactLK.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The null-conditional gives Nothing when the booker lookup is Nothing, instead of
            ' throwing.
            Return Booker_ContactLK?.CentreArea
        End Get
    End Property
    Public ReadOnly Property Booker_CentreArea_Label As String
        Get
            Dim strCaption As String = ""
            ' A user caption override wins. Otherwise the caption comes from the language string
            ' keyed by the column name, with the English text as the default.
            If UserGetLabelDsc("Booker_CentreArea", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Booker_CentreArea_Visible As Boolean
        Get
            ' An explicit user Hide or Show wins. Only when none is set does ViewMode decide, and
            ' outside AlreadySelected the field is always shown, even when empty.
            Select Case UserCodeCheckVisibility("Booker_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Guid? with no value Is Nothing, so in AlreadySelected mode the area
                        ' shows only when the booker lookup exists and carries an area.
                        Case ViewMode.AlreadySelected : Return Not Booker_CentreArea Is Nothing
                        Case Else : Return True
                    End Select
                ' Any visibility result other than the three handled ones hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property Booker_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Booker_ContactLK?.TeacherArea
        End Get
    End Property
    Public ReadOnly Property Booker_TeacherArea_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Booker_TeacherArea", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Booker_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' This follows the same rule as the centre area: the field is hidden in
                        ' AlreadySelected mode when the booker lookup or its teacher area is
                        ' missing.
                        Case ViewMode.AlreadySelected : Return Not Booker_TeacherArea Is Nothing
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property Booker_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            End If
            Return Booker_ContactLK?.SchoolName
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolName_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Booker_SchoolName", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Visual Basic a Nothing string compares equal to "", so a school name
                        ' that is Nothing or empty is hidden in AlreadySelected mode.
                        Case ViewMode.AlreadySelected : Return Booker_SchoolName <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ' GENERATED FOR NON IDENTITY PARENT
    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
    End Function

    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            ' In design mode a fixed placeholder is returned without reading Debtor_DebtorLK.
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            End If
            ' When the debtor lookup is Nothing this returns Nothing, which the formatted and
            ' visibility properties treat as empty.
            Return Debtor_DebtorLK?.AccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_AccountNo", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A missing debtor lookup gives Nothing, which counts as "" here, so the
                        ' account number is hidden as well.
                        Case ViewMode.AlreadySelected : Return Debtor_AccountNo <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The length of 1 matches the single-character codes mapped in Debtor_DebtorStatus_Formatted.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design placeholder is one of the mapped codes, so the designer shows a
                ' non-empty formatted status.
                Return "C"
            End If
            Return Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' A user-supplied formatted value takes precedence, and the built-in mapping runs only
            ' when the call reports none.
            If UserGetFormattedValue("Debtor_DebtorStatus", strFormatted) = False Then
                If Debtor_DebtorStatus Is Nothing Then
                    strFormatted = ""
                Else
                    ' Only the three listed single-character codes are mapped. Any other code
                    ' formats as an empty string rather than as the raw code.
                    Select Case Debtor_DebtorStatus
                        Case "C" : strFormatted = "Closed"
                        Case "H" : strFormatted = "Held"
                        Case "N" : strFormatted = "Normal"
                        Case Else : strFormatted = ""
                    End Select
                End If
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_DebtorStatus", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Nothing or "" status is hidden in AlreadySelected mode. An
                        ' unrecognised code is still shown, even though its formatted text is
                        ' empty.
                        Case ViewMode.AlreadySelected : Return Debtor_DebtorStatus <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The per-option flags for Closed, Held and Normal ignore ViewMode and the current status.
    ''' Unless a user setting hides one, it is shown.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            ' This is reached only for a visibility result other than Hide, Show or Notspecified.
            Return False
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim strFormatted As String = ""
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", strFormatted) = False Then
                ' The date is formatted with the UI culture, so the month abbreviation follows the
                ' user's interface language and the year has two digits. A null date leaves the
                ' text as "".
                If Debtor_DebtAllowanceDate.HasValue Then strFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceDate", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The date is shown in AlreadySelected mode only when the debtor lookup
                        ' exists and the date has a value.
                        Case ViewMode.AlreadySelected : Return Not Debtor_DebtAllowanceDate Is Nothing
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            End If
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewMode.AlreadySelected : Return Debtor_DebtAllowanceNotes <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The length of 1 matches the single-character codes mapped in
    ''' Debtor_InstallmentOption_Formatted.
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design placeholder is one of the mapped codes, so the designer shows a
                ' non-empty formatted option.
                Return "A"
            End If
            Return Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim strFormatted As String = ""
            If UserGetFormattedValue("Debtor_InstallmentOption", strFormatted) = False Then
                ' A Nothing option formats as "", and an unrecognised code gives the same result
                ' through Case Else.
                If Debtor_InstallmentOption Is Nothing Then
                    strFormatted = ""
                Else
                    Select Case Debtor_InstallmentOption
                        Case "A" : strFormatted = "On Application Or Offer"
                        Case "I" : strFormatted = "On Invoice"
                        Case Else : strFormatted = ""
                    End Select
                End If
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_InstallmentOption", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Nothing or "" option is hidden in AlreadySelected mode, but an
                        ' unrecognised code stays visible with empty formatted text.
                        Case ViewMode.AlreadySelected : Return Debtor_InstallmentOption <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Like the status option flags, these ignore ViewMode and the debtor's current option.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDSortCode Value)"
            End If
            Return Debtor_DebtorLK?.DDSortCode
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_DDSortCode", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewMode.AlreadySelected : Return Debtor_DDSortCode <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountNo Value)"
            End If
            Return Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_DDAccountNo", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewMode.AlreadySelected : Return Debtor_DDAccountNo <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountName Value)"
            End If
            Return Debtor_DebtorLK?.DDAccountName
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_DDAccountName", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewMode.AlreadySelected : Return Debtor_DDAccountName <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' The design placeholder is non-zero, so the amount stays visible in AlreadySelected
            ' mode in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' A missing debtor lookup or a null amount gives 0 rather than Nothing, so the
            ' formatted text and the visibility check treat absence as zero.
            Return If(Debtor_DebtorLK?.DDAmount, 0D)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim strFormatted As String = ""
            If UserGetFormattedValue("Debtor_DDAmount", strFormatted) = False Then
                ' No format provider is passed, so the currency symbol and separators come from
                ' the thread's CurrentCulture, not the CurrentUICulture used for the dates. For
                ' example, 12.5 under en-GB gives "£12.50". A missing amount shows as a formatted
                ' zero, not a blank.
                strFormatted = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_DDAmount", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Debtor_DDAmount has already turned a null amount into 0, so in
                        ' AlreadySelected mode a missing amount and a real zero amount are both
                        ' hidden.
                        Case ViewMode.AlreadySelected : Return Debtor_DDAmount <> 0
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDRef Value)"
            End If
            Return Debtor_DebtorLK?.DDRef
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_DDRef", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewMode.AlreadySelected : Return Debtor_DDRef <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim strFormatted As String = ""
            If UserGetFormattedValue("Debtor_DDStartDate", strFormatted) = False Then
                ' This uses the same UI-culture dd-MMM-yy format as the allowance date, and a null
                ' start date gives "".
                If Debtor_DDStartDate.HasValue Then strFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_DDStartDate", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewMode.AlreadySelected : Return Not Debtor_DDStartDate Is Nothing
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim strFormatted As String = ""
            If UserGetFormattedValue("Debtor_DDNextPaymentDate", strFormatted) = False Then
                ' This uses the same UI-culture dd-MMM-yy format, and a null next payment date
                ' gives "".
                If Debtor_DDNextPaymentDate.HasValue Then strFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_DDNextPaymentDate", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewMode.AlreadySelected : Return Not Debtor_DDNextPaymentDate Is Nothing
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Null becomes 0D here for the same reason as DDAmount, so callers never see Nothing
            ' for this amount.
            Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim strFormatted As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedAmount", strFormatted) = False Then
                ' This uses CurrentCulture, as the DDAmount text does, so a null submitted amount
                ' shows as a zero currency value, not as an empty string.
                strFormatted = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedAmount", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return strCaption
        End Get
    End Property
End Class
End Namespace
#Enable Warning
