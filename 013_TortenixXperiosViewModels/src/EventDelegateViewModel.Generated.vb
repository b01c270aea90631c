Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Sections"

#Region "Booker_TeacherArchive"

    ''' <summary>
    ''' A section has no value to test, so with no user rule it is shown in every mode.
    ''' </summary>
    Public ReadOnly Property Booker_TeacherArchive_Visible As Boolean
        Get
            ' The hook key is the section name, separate from the keys of the fields inside it.
            Select Case Me.UserCodeCheckVisibility("Booker_TeacherArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim currentMode = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region


    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property Booker_BookerArchive As Boolean
        Get
            ' IsDesignMode is checked before the lookup, so the designer gets a fixed sample and
            ' never reads Booker_ContactLK.
            If Bootstrapper.IsDesignMode Then Return False
            ' When Booker_ContactLK is Nothing, the null-conditional yields Nothing, which VB
            ' converts to False for this Boolean. A missing contact reads as not archived rather
            ' than throwing.
            Return Me.Booker_ContactLK?.BookerArchive
        End Get
    End Property
    Public ReadOnly Property Booker_BookerArchive_Label As String
        Get
            Dim result As String = ""
            ' If UserGetLabelDsc returns True, its result is the caption. Otherwise the caption
            ' comes from the language key "BookerArchive" with "Booker Archive" as the fallback.
            If Me.UserGetLabelDsc("Booker_BookerArchive", result) Then Return result
            Return XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_BookerArchive_Visible As Boolean
        Get
            ' The user hook decides first, and Hide or Show is final. Any result other than the
            ' three listed values hides the field.
            Select Case Me.UserCodeCheckVisibility("Booker_BookerArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' With no user rule an archive flag shows in every view mode, even when False,
                ' because a Boolean has no empty state to test.
                Case CheckVisibilityEnum.Notspecified
                    Dim currentMode = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property Booker_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.Booker_ContactLK?.PupilArchive
        End Get
    End Property
    Public ReadOnly Property Booker_PupilArchive_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_PupilArchive", result) Then Return result
            Return XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_PupilArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_PupilArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim currentMode = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property Booker_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.Booker_ContactLK?.RepairerArchive
        End Get
    End Property
    Public ReadOnly Property Booker_RepairerArchive_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_RepairerArchive", result) Then Return result
            Return XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_RepairerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_RepairerArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim currentMode = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property Booker_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.Booker_ContactLK?.CustomerArchive
        End Get
    End Property
    Public ReadOnly Property Booker_CustomerArchive_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_CustomerArchive", result) Then Return result
            Return XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_CustomerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_CustomerArchive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim currentMode = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Booker_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            Return Me.Booker_ContactLK?.AccountNo
        End Get
    End Property
    Public ReadOnly Property Booker_AccountNo_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_AccountNo", result) Then Return result
            ' The language key "AccountNo" is shared with Debtor_AccountNo_Label, so changing its
            ' translation changes both captions. Only the override keys Booker_AccountNo and
            ' Debtor_AccountNo can set the two apart.
            Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
        End Get
    End Property
    Public ReadOnly Property Booker_AccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_AccountNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only View mode hides an empty value. Every other EditModeEnum value shows
                    ' the field even when it is empty.
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            ' In VB a Nothing string compares equal to "". So in View mode this
                            ' hides the field both when the contact is missing and when the
                            ' account number is blank.
                            If Booker_AccountNo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property Booker_CustomerNo As Integer
        Get
            ' The design-time value is non-zero, so the field passes the View-mode check in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no contact, the Nothing result converts to 0 for an Integer. A missing contact
            ' and a customer number of 0 therefore look the same, and both hide the field in View
            ' mode.
            Return Me.Booker_ContactLK?.CustomerNo
        End Get
    End Property
    Public ReadOnly Property Booker_CustomerNo_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_CustomerNo", result) Then Return result
            Return XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
        End Get
    End Property
    Public ReadOnly Property Booker_CustomerNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_CustomerNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            If Booker_CustomerNo = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property Booker_SchoolArea As Guid?
        Get
            ' The design-time value is not Nothing, so the area field passes the View-mode check
            ' in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Booker_ContactLK?.SchoolArea
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolArea_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_SchoolArea", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_SchoolArea")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            ' Nothing here covers both an unset area and a missing contact. Both
                            ' hide the field in View mode.
                            If Booker_SchoolArea Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property Booker_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Booker_ContactLK?.CentreArea
        End Get
    End Property
    Public ReadOnly Property Booker_CentreArea_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_CentreArea", result) Then Return result
            Return XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
        End Get
    End Property
    Public ReadOnly Property Booker_CentreArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_CentreArea")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            ' As for SchoolArea, an unset area and a missing contact both hide the
                            ' field in View mode.
                            If Booker_CentreArea Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property Booker_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Booker_ContactLK?.TeacherArea
        End Get
    End Property
    Public ReadOnly Property Booker_TeacherArea_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_TeacherArea", result) Then Return result
            Return XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
        End Get
    End Property
    Public ReadOnly Property Booker_TeacherArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_TeacherArea")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            If Booker_TeacherArea Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property Booker_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"
            Return Me.Booker_ContactLK?.SchoolName
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolName_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_SchoolName", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SchoolName", "School Name")
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_SchoolName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            If Booker_SchoolName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' Debtor values come from Debtor_DebtorLK. A missing debtor gives Nothing for every
            ' Debtor_ field, and blank strings then hide those fields in View mode.
            Return Me.Debtor_DebtorLK?.AccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_AccountNo", result) Then Return result
            ' This shares the "AccountNo" language key with Booker_AccountNo_Label. Use the
            ' Debtor_AccountNo override to give it a different caption.
            Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AccountNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            If Debtor_AccountNo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 1 fits the one-letter codes decoded in Debtor_DebtorStatus_Formatted.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            ' The design-time code "C" is one of the mapped codes, so the designer shows "Closed"
            ' as the formatted value.
            If Bootstrapper.IsDesignMode Then Return "C"
            Return Me.Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim result As String = ""
            ' A value supplied by UserGetFormattedValue wins over the built-in mapping, even when
            ' the status is Nothing.
            If Me.UserGetFormattedValue("Debtor_DebtorStatus", result) Then Return result
            ' With no debtor or an unset status, the result is "" before the code mapping is
            ' tried.
            If Debtor_DebtorStatus Is Nothing Then Return ""
            ' The mapped texts are fixed English strings and do not go through XperiosLanguage,
            ' unlike the label. Any code other than C, H or N, such as "X", gives "" rather than
            ' the raw letter.
            Select Case Debtor_DebtorStatus
                Case "C" : Return "Closed"
                Case "H" : Return "Held"
                Case "N" : Return "Normal"
                Case Else : Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DebtorStatus", result) Then Return result
            Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            ' A status code outside C, H and N is non-empty and keeps the field
                            ' visible, even though its formatted text is "".
                            If Debtor_DebtorStatus = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each status option has its own hook key and does not depend on the current status. With no
    ''' user rule the option is shown, and only Hide removes it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("Debtor_DebtAllowanceDate", result) Then Return result
            ' With no debtor or an unset date, the result is "" before any formatting is
            ' attempted.
            If Debtor_DebtAllowanceDate Is Nothing Then Return ""
            ' The date is formatted in the current UI culture as a two-digit day, an abbreviated
            ' month name and a two-digit year. Under an English UI culture the design-time value
            ' prints as 01-Jan-00. The month name follows CurrentUICulture, not the thread's
            ' formatting culture.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DebtAllowanceDate", result) Then Return result
            Return XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            ' In View mode a Nothing date hides the field. In other modes the
                            ' field shows with an empty formatted value.
                            If Debtor_DebtAllowanceDate Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DebtAllowanceNotes Value)"
            Return Me.Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DebtAllowanceNotes", result) Then Return result
            Return XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            ' The notes can hold up to 4000 characters. In View mode they show
                            ' only when non-empty, and a missing debtor counts as empty.
                            If Debtor_DebtAllowanceNotes = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            ' The design-time code "A" is mapped, so the designer shows "On Application Or Offer".
            If Bootstrapper.IsDesignMode Then Return "A"
            Return Me.Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("Debtor_InstallmentOption", result) Then Return result
            ' With no debtor or an unset option, the result is "" before the code mapping is
            ' tried.
            If Debtor_InstallmentOption Is Nothing Then Return ""
            Select Case Debtor_InstallmentOption
                Case "A" : Return "On Application Or Offer"
                Case "I" : Return "On Invoice"
                Case Else : Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_InstallmentOption", result) Then Return result
            Return XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            If Debtor_InstallmentOption = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' As with the status options, this is shown unless the user hook returns Hide or an unlisted
    ''' value.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
            Return Me.Debtor_DebtorLK?.DDSortCode
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DDSortCode", result) Then Return result
            Return XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDSortCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            ' The direct-debit sort code shows in View mode only when present. A
                            ' missing debtor hides it.
                            If Debtor_DDSortCode = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountNo Value)"
            Return Me.Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DDAccountNo", result) Then Return result
            Return XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            ' The direct-debit account number follows the same View-mode rule: it
                            ' is hidden when blank or when there is no debtor.
                            If Debtor_DDAccountNo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountName Value)"
            ' A missing debtor gives Nothing here, as for the other Debtor_ values.
            Return Me.Debtor_DebtorLK?.DDAccountName
        End Get
    End Property
End Class
