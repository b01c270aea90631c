' Exposes read-only display data for an audition applicant and a debtor to the study member
' screen. Each field comes as a family of properties: the value, a label, a visibility flag and,
' for some fields, a formatted string. Values are read through
' AuditionApplicant_AuditionApplicantLK and Debtor_DebtorLK with null-conditional access, and
' design mode returns fixed sample values instead, without touching either member. Labels and
' formatted text first ask the UserGetLabelDsc and UserGetFormattedValue hooks and fall back to
' XperiosLanguage or built-in formats. Visibility first asks UserCodeCheckVisibility and only
' decides itself on Notspecified, so each _Visible getter depends on its value getter's idea of
' "empty".
Imports Tortenix.Xperios.Core

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region "Generated Data Plumbing"

#Region "AuditionApplicant"

    ' START Control ReadOnly Visible: AuditionApplicant_Reason
    Public ReadOnly Property AuditionApplicant_Reason_Visible() As Boolean
        Get
            ' Every _Visible property here resolves the same way: an explicit Hide or Show from
            ' UserCodeCheckVisibility wins outright, and Notspecified falls through to the class's
            ' own rule. A value matching no Case leaves the getter without a Return, so it yields
            ' the Boolean default, False.
            Select Case UserCodeCheckVisibility("AuditionApplicant_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only EditDetails mode hides a field for being empty; every other view mode
                    ' shows the control whatever its content.
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' VB string equality treats Nothing as equal to "", so a Nothing value
                        ' hides the control in EditDetails exactly as an empty string does.
                        If (AuditionApplicant_Reason = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_Reason

    ' START Control ReadOnly Visible: AuditionApplicant_Experience
    <VSEditor("tblAuditionApplicant", "Experience", MaxLength:=10000)> Public ReadOnly Property AuditionApplicant_Experience() As String
        Get
            ' Design mode short-circuits before any lookup is read and returns a non-empty
            ' placeholder, so in EditDetails the _Visible test below sees text and shows the
            ' control on a designer surface.
            If Bootstrapper.IsDesignMode Then
                Return "(Experience Value)"
            End If
            ' The ?. operator yields Nothing when AuditionApplicant_AuditionApplicantLK is
            ' Nothing, so with no applicant loaded this is Nothing and the visibility rule treats
            ' it as empty.
            Return AuditionApplicant_AuditionApplicantLK?.Experience
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Experience_Label() As String
        Get
            ' Starts empty and is returned unchanged after the hook call whenever the hook reports
            ' success.
            Dim result As String = ""
            ' The hook is asked first, keyed by the control name; True means its result is used as
            ' the label. False falls back to XperiosLanguage.GetLanguageString with the field key
            ' and the text passed alongside it.
            If UserGetLabelDsc("AuditionApplicant_Experience", result) = False Then
                Return XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Experience_Visible() As Boolean
        Get
            ' The key is the same control name used by the label hook, so one name governs both
            ' the label and the visibility of this control.
            Select Case UserCodeCheckVisibility("AuditionApplicant_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' Experience has a 10000-character limit in its VSEditor attribute, but
                        ' visibility only cares whether it is Nothing or "".
                        If (AuditionApplicant_Experience = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_Experience

    ' START Control ReadOnly Visible: AuditionApplicant_VATCode
    <VSEditor("tblAuditionApplicant", "VATCode")> Public ReadOnly Property AuditionApplicant_VATCode() As System.Guid
        Get
            ' Design mode returns a fixed parsed Guid instead of reading the applicant lookup.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return AuditionApplicant_AuditionApplicantLK?.VATCode
        End Get
    End Property
    ''' <summary>
    ''' Same two-step label resolution as Experience, with "VATCode" as both the key and the
    ''' fallback text.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_VATCode_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AuditionApplicant_VATCode", result) = False Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_VATCode_Visible() As Boolean
        Get
            ' Guid fields have no emptiness test, so they follow a simpler rule than the string
            ' fields above.
            Select Case UserCodeCheckVisibility("AuditionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches of this ViewMode test are empty, so Notspecified returns True
                    ' in every view mode.
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                    Else
                    End If
                    Return True
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_VATCode

    ' START Control ReadOnly Visible: AuditionApplicant_AuditionDsc
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)> Public ReadOnly Property AuditionApplicant_AuditionDsc() As String
        Get
            ' The VSEditor attribute names tblAudition, not tblAuditionApplicant, yet the value
            ' still comes through the applicant lookup, like the other AuditionApplicant_ fields.
            If Bootstrapper.IsDesignMode Then
                Return "(AuditionDsc Value)"
            End If
            Return AuditionApplicant_AuditionApplicantLK?.AuditionDsc
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_AuditionDsc_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AuditionApplicant_AuditionDsc", result) = False Then
                ' The key "AuditionDsc" is paired with the shorter text "Audition", so the label
                ' and the key differ.
                Return XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_AuditionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_AuditionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' A missing or empty audition description hides this control in
                        ' EditDetails only.
                        If (AuditionApplicant_AuditionDsc = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_AuditionDsc

    ' START Control ReadOnly Visible: AuditionApplicant_ServiceType
    <VSEditor("tblAudition", "ServiceType")> Public ReadOnly Property AuditionApplicant_ServiceType() As System.Guid
        Get
            ' Design mode returns a fixed parsed Guid; the lookup is not read.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return AuditionApplicant_AuditionApplicantLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceType_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AuditionApplicant_ServiceType", result) = False Then
                ' ServiceType and ServiceTypeDsc both pair their keys with "Service Type", so
                ' unless the hook or the language store separates them, the two controls show the
                ' same label.
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with VATCode, the ViewMode branches are empty and Notspecified always
                    ' shows the control.
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                    Else
                    End If
                    Return True
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_ServiceType

    ' START Control ReadOnly Visible: AuditionApplicant_ServiceTypeDsc
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)> Public ReadOnly Property AuditionApplicant_ServiceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If
            ' The description text sits beside the ServiceType Guid on the same lookup object.
            Return AuditionApplicant_AuditionApplicantLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AuditionApplicant_ServiceTypeDsc", result) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' An empty service type description hides its control in EditDetails while
                        ' the ServiceType Guid control above stays visible.
                        If (AuditionApplicant_ServiceTypeDsc = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_ServiceTypeDsc

    ' START Control ReadOnly Visible: AuditionApplicant_ServiceTypeCategory
    <VSEditor("tblServiceType", "ServiceTypeCategory")> Public ReadOnly Property AuditionApplicant_ServiceTypeCategory() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows category 1 without reading the lookup.
                Return 1
            End If
            Return AuditionApplicant_AuditionApplicantLK?.ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AuditionApplicant_ServiceTypeCategory", result) = False Then
                ' Fallback pairs the key "ServiceTypeCategory" with "Service Type Category".
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Byte has no "empty" test here: category 0 is shown like any other value
                    ' under Notspecified, in every view mode.
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                    Else
                    End If
                    Return True
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_ServiceTypeCategory

    ' START Control ReadOnly Visible: AuditionApplicant_AcademicYear
    <VSEditor("tblAudition", "AcademicYear")> Public ReadOnly Property AuditionApplicant_AcademicYear() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid for the academic year.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return AuditionApplicant_AuditionApplicantLK?.AcademicYear
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_AcademicYear_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AuditionApplicant_AcademicYear", result) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the other Guid fields, the academic year is shown under Notspecified
                    ' whatever ViewMode is.
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                    Else
                    End If
                    Return True
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_AcademicYear

    ' START Control ReadOnly Visible: AuditionApplicant_FirstName
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> Public ReadOnly Property AuditionApplicant_FirstName() As String
        Get
            ' The placeholder is non-empty, so the EditDetails rule shows this control in design
            ' mode.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            Return AuditionApplicant_AuditionApplicantLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_FirstName_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AuditionApplicant_FirstName", result) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' A first name of Nothing or "" hides the control in EditDetails; the
                        ' 30-character limit in the attribute has no effect on this test.
                        If (AuditionApplicant_FirstName = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_FirstName

    ' START Control ReadOnly Visible: AuditionApplicant_LastName
    <VSEditor("tblContact", "LastName", MaxLength:=30)> Public ReadOnly Property AuditionApplicant_LastName() As String
        Get
            ' Design mode returns a placeholder, like FirstName.
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Return AuditionApplicant_AuditionApplicantLK?.LastName
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_LastName_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AuditionApplicant_LastName", result) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' Same empty-string rule as FirstName, applied to the last name.
                        If (AuditionApplicant_LastName = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_LastName

    ' START Control ReadOnly Visible: AuditionApplicant_BlockAllCommunication
    <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property AuditionApplicant_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows the flag as False.
                Return False
            End If
            Return AuditionApplicant_AuditionApplicantLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AuditionApplicant_BlockAllCommunication", result) = False Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' False is not treated as empty: under Notspecified the flag control shows in
                    ' every mode whether the flag is set or not.
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                    Else
                    End If
                    Return True
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_BlockAllCommunication

    ' START Control ReadOnly Visible: AuditionApplicant_TransValue
    <VSEditor("", "TransValue")> Public ReadOnly Property AuditionApplicant_TransValue() As Decimal
        Get
            ' The design value 1 is nonzero, so in EditDetails design mode the amount stays
            ' visible.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' If(..., 0D) turns a Nothing from ?. into zero, so with no applicant loaded this
            ' returns 0. That zero is hidden by _Visible in EditDetails and formats as a zero
            ' currency amount.
            Return If(AuditionApplicant_AuditionApplicantLK?.TransValue, 0D)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_TransValue_Formatted() As String
        Get
            Dim result As String = ""
            ' A custom formatter gets first chance through UserGetFormattedValue; on success its
            ' result is returned unchanged.
            If UserGetFormattedValue("AuditionApplicant_TransValue", result) = False Then
                ' "{0:c}" formats as currency under the thread's current culture, because no
                ' provider is passed. For example, 1234.5 gives "$1,234.50" under en-US and
                ' "£1,234.50" under en-GB. This differs from the date field below, which passes
                ' CurrentUICulture.
                Return String.Format("{0:c}", AuditionApplicant_TransValue)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_TransValue_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AuditionApplicant_TransValue", result) = False Then
                Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' Zero is the Decimal field's notion of empty: in EditDetails an amount of
                        ' 0 is hidden and 0.01 is shown.
                        If (AuditionApplicant_TransValue = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_TransValue

    ' START Control ReadOnly Visible: AuditionApplicant_PaidValue
    <VSEditor("", "PaidValue")> Public ReadOnly Property AuditionApplicant_PaidValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design value 1 keeps the paid amount visible and gives _Formatted a nonzero
                ' currency string on a designer surface.
                Return 1
            End If
            Return AuditionApplicant_AuditionApplicantLK?.PaidValue
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_PaidValue_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("AuditionApplicant_PaidValue", result) = False Then
                ' Same currency formatting as TransValue: current culture, default currency
                ' pattern and decimal places.
                Return String.Format("{0:c}", AuditionApplicant_PaidValue)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_PaidValue_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AuditionApplicant_PaidValue", result) = False Then
                Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' A paid value of zero hides the control in EditDetails, matching the
                        ' TransValue rule.
                        If (AuditionApplicant_PaidValue = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: AuditionApplicant_PaidValue

#End Region

#Region "Debtor"

    ' START Control ReadOnly Visible: Debtor_AccountNo
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)> Public ReadOnly Property Debtor_AccountNo() As String
        Get
            ' Placeholder text for design mode, so the debtor controls show something without a
            ' loaded debtor.
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            End If
            ' Debtor fields read through Debtor_DebtorLK; ?. yields Nothing when no debtor is
            ' attached.
            Return Debtor_DebtorLK?.AccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Debtor_AccountNo", result) = False Then
                Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' An account number of Nothing or "" hides the control in EditDetails.
                        If (Debtor_AccountNo = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: Debtor_AccountNo

    ' START Control ReadOnly Visible: Debtor_DebtorStatus
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)> Public ReadOnly Property Debtor_DebtorStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "C" is one of the codes _Formatted maps, so design mode displays "Closed".
                Return "C"
            End If
            Return Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Debtor_DebtorStatus", result) = False Then
                ' Maps the one-character status code to fixed English text, which does not pass
                ' through XperiosLanguage. "C", "H" and "N" give Closed, Held and Normal; any
                ' other code, including Nothing or "", gives "".
                Select Case Debtor_DebtorStatus
                    Case "C"
                        Return "Closed"
                    Case "H"
                        Return "Held"
                    Case "N"
                        Return "Normal"
                    Case Else
                        Return ""
                End Select
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Debtor_DebtorStatus", result) = False Then
                Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' Visibility tests the raw code, not the mapped text. An unmapped
                        ' non-empty code stays visible in EditDetails even though _Formatted shows
                        ' it as "".
                        If (Debtor_DebtorStatus = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility, keyed by field name plus option name. Without a Show or Hide from the
    ''' hook, each option is shown in every view mode; no emptiness or ViewMode test applies.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible() As Boolean
        Get
            ' Same per-option rule as Closed, for the "Held" status option.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible() As Boolean
        Get
            ' Same per-option rule, for the "Normal" status option.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ' END Control ReadOnly Visible: Debtor_DebtorStatus

    ' START Control ReadOnly Visible: Debtor_DebtAllowanceDate
    <VSEditor("tblDebtor", "DebtAllowanceDate")> Public ReadOnly Property Debtor_DebtAllowanceDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed sample date so the formatted and visible properties
                ' have a value to work with.
                Return CDate("01-Jan-2000")
            End If
            ' Nothing when either the debtor or the stored date is missing; the Date? type carries
            ' that through.
            Return Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", result) = False Then
                ' If the hook declines and the date has no value, this branch is skipped and
                ' result, still "" unless the hook changed it, is returned.
                If Debtor_DebtAllowanceDate.HasValue Then
                    ' The date is formatted with CurrentUICulture: a two-digit day, the UI
                    ' culture's abbreviated month name, and a two-digit year, joined by hyphens.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceDate", result) = False Then
                Return XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' For a nullable date, "empty" means no value, so this uses Is Nothing
                        ' rather than a comparison with "".
                        If (Debtor_DebtAllowanceDate Is Nothing) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: Debtor_DebtAllowanceDate

    ' START Control ReadOnly Visible: Debtor_DebtAllowanceNotes
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)> Public ReadOnly Property Debtor_DebtAllowanceNotes() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            End If
            ' Notes are read through the debtor lookup and are Nothing when no debtor is attached.
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", result) = False Then
                Return XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModeEnum.EditDetails Then
                        ' Notes of Nothing or "" hide the control in EditDetails; the
                        ' 4000-character limit plays no part.
                        If (Debtor_DebtAllowanceNotes = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property
    ' END Control ReadOnly Visible: Debtor_DebtAllowanceNotes

    ' START Control ReadOnly Visible: Debtor_InstallmentOption
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)> Public ReadOnly Property Debtor_InstallmentOption() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns "A", which _Formatted maps to its application/offer text.
                Return "A"
            End If
            Return Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Debtor_InstallmentOption", result) = False Then
                ' Two codes are mapped: "A" gives "On Application Or Offer" and "I" gives "On
                ' Invoice". Anything else, including Nothing, formats as "".
                Select Case Debtor_InstallmentOption
                    Case "A"
                        Return "On Application Or Offer"
                    Case "I"
                        Return "On Invoice"
                    Case Else
                        Return ""
                End Select
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Label() As String
        Get
            Dim result As String = ""
            ' Same two-step label resolution as the other fields, with "InstallmentOption" as the
            ' key and "Installment Option" as the fallback text.
            If UserGetLabelDsc("Debtor_InstallmentOption", result) = False Then
                Return XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return result
        End Get
    End Property
#End Region
#End Region

End Class
