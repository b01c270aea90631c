' Exposes read-only display properties that surface fields of a related record reached through
' HireID_HireLK, each field given as a value getter, a label getter and a visibility getter, plus
' a formatted-text getter for two of them. Value getters return fixed placeholders in design mode
' and otherwise read through the null-conditional operator, so an absent lookup yields Nothing or
' a coalesced default. Label getters ask UserGetLabelDsc first and fall back to a localized string
' from XperiosLanguage. Visibility getters ask UserCodeCheckVisibility first and consult ViewMode
' only when it answers Notspecified; in Add mode several fields hide themselves when empty. No
' fields are declared here, so every getter recomputes on each read and follows the current
' HireID_HireLK and ViewMode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SLAHistoryViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Caption for the VATCode field; this pair has only a label and a visibility getter here, with
    ''' no value getter alongside them.
    ''' </summary>
    Public ReadOnly Property HireID_VATCode_Label As String
        Get
            ' Starts as "" so a definite string exists before the user-label lookup runs.
            Dim ret_val As String = ""
            ' The user-defined label under the key "HireID_VATCode" wins; only when
            ' UserGetLabelDsc returns False is the text replaced by XperiosLanguage, with
            ' "VATCode" as the lookup key and the second argument as the English text passed
            ' alongside it. Every label getter in this class follows this same two-step order.
            If UserGetLabelDsc("HireID_VATCode", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_VATCode_Visible As Boolean
        Get
            ' A user-code override is checked first, so Hide or Show decides the result regardless
            ' of ViewMode.
            Select Case UserCodeCheckVisibility("HireID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Only Notspecified falls through to the mode-based default below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only Case Else, so when nothing is specified the field
                    ' is visible in every view mode, Add included.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                ' Any enum value other than Hide, Show or Notspecified hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the FirstName column of tblContact with a maximum length
    ''' of 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property HireID_FirstName As String
        Get
            ' In design mode a fixed placeholder string is returned and HireID_HireLK is never
            ' read.
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            ' The null-conditional returns Nothing when HireID_HireLK is Nothing instead of
            ' throwing.
            Return HireID_HireLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property HireID_FirstName_Label As String
        Get
            Dim ret_val As String = ""
            ' Same label pattern: the user-defined text first, otherwise the "FirstName" localized
            ' string with "First Name" passed alongside it.
            If UserGetLabelDsc("HireID_FirstName", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_FirstName_Visible As Boolean
        Get
            ' Override first; Hide and Show are final.
            Select Case UserCodeCheckVisibility("HireID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Add mode the field shows only when a first name exists. VB string
                        ' comparison treats Nothing as equal to "", so when the lookup is absent,
                        ' HireID_FirstName is Nothing, Nothing <> "" is False, and the field is
                        ' hidden.
                        Case ViewModeEnum.Add : Return HireID_FirstName <> ""
                        Case Else : Return True
                    End Select
                ' Unrecognised override values hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to the LastName column of tblContact with a maximum length of 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property HireID_LastName As String
        Get
            ' Design-mode placeholder; the lookup is skipped.
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            ' Nothing when there is no lookup record.
            Return HireID_HireLK?.LastName
        End Get
    End Property

    Public ReadOnly Property HireID_LastName_Label As String
        Get
            Dim ret_val As String = ""
            ' Falls back to the "LastName" localized string when no user label is defined.
            If UserGetLabelDsc("HireID_LastName", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Same Add-mode rule as the first name: a Nothing or empty last name hides
                        ' the field, and every other mode shows it.
                        Case ViewModeEnum.Add : Return HireID_LastName <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' No MaxLength is given because the column is a flag.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property HireID_BlockAllCommunication As Boolean?
        Get
            ' In design mode this returns False rather than a placeholder string.
            If Bootstrapper.IsDesignMode = True Then Return False
            ' Kept as Boolean? so an absent lookup surfaces as Nothing, unlike HireID_Individual,
            ' which coalesces to False.
            Return HireID_HireLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property HireID_BlockAllCommunication_Label As String
        Get
            Dim ret_val As String = ""
            ' Falls back to the "BlockAllCommunication" localized string.
            If UserGetLabelDsc("HireID_BlockAllCommunication", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Add-mode test here, so a Nothing flag does not hide the field;
                    ' Notspecified shows it in every mode.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property HireID_Individual As Boolean
        Get
            ' The design-mode value is False.
            If Bootstrapper.IsDesignMode = True Then Return False
            ' If() coalesces a Nothing lookup result to False, so callers always get a plain
            ' Boolean.
            Return If(HireID_HireLK?.Individual, False)
        End Get
    End Property

    Public ReadOnly Property HireID_Individual_Label As String
        Get
            Dim ret_val As String = ""
            ' The localized key and the English text are both "Individual".
            If UserGetLabelDsc("HireID_Individual", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visible in all view modes when no override applies.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor name field on tblContact with a maximum length of 30.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property HireID_DebtorFirstName As String
        Get
            ' Reuses the same placeholder text as HireID_FirstName, so the two look identical in a
            ' designer.
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            ' Nothing when HireID_HireLK is Nothing.
            Return HireID_HireLK?.DebtorFirstName
        End Get
    End Property

    Public ReadOnly Property HireID_DebtorFirstName_Label As String
        Get
            Dim ret_val As String = ""
            ' Falls back to the "DebtorFirstName" localized string.
            If UserGetLabelDsc("HireID_DebtorFirstName", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Add mode hides it when the debtor first name is Nothing or "", by the
                        ' same VB comparison rule as HireID_FirstName_Visible.
                        Case ViewModeEnum.Add : Return HireID_DebtorFirstName <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property HireID_DebtorLastName As String
        Get
            ' The design-mode placeholder matches HireID_LastName.
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            ' Nothing when there is no lookup record.
            Return HireID_HireLK?.DebtorLastName
        End Get
    End Property

    Public ReadOnly Property HireID_DebtorLastName_Label As String
        Get
            Dim ret_val As String = ""
            ' Falls back to the "DebtorLastName" localized string.
            If UserGetLabelDsc("HireID_DebtorLastName", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in Add mode when Nothing or empty; otherwise shown.
                        Case ViewModeEnum.Add : Return HireID_DebtorLastName <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Allows up to 100 characters, longer than the 30 used by the name parts.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property HireID_DebtorContactName As String
        Get
            ' Design-mode placeholder for the contact name.
            If Bootstrapper.IsDesignMode = True Then Return "(ContactName Value)"
            ' Nothing when there is no lookup record.
            Return HireID_HireLK?.DebtorContactName
        End Get
    End Property

    Public ReadOnly Property HireID_DebtorContactName_Label As String
        Get
            Dim ret_val As String = ""
            ' Falls back to the "DebtorContactName" localized string.
            If UserGetLabelDsc("HireID_DebtorContactName", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in Add mode when the contact name is Nothing or "".
                        Case ViewModeEnum.Add : Return HireID_DebtorContactName <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared as Boolean, not Boolean? as the non-debtor flag is, so Nothing never reaches the
    ''' view.
    ''' </summary>
    <VSEditor("tblContact", "DebtorBlockAllCommunication")>
    Public ReadOnly Property HireID_DebtorBlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            ' An absent lookup or a Nothing flag both become False through If().
            Return If(HireID_HireLK?.DebtorBlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property HireID_DebtorBlockAllCommunication_Label As String
        Get
            Dim ret_val As String = ""
            ' Falls back to the "DebtorBlockAllCommunication" localized string.
            If UserGetLabelDsc("HireID_DebtorBlockAllCommunication", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_DebtorBlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DebtorBlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Add-mode test: shown in every mode unless overridden.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblResourceGroup rather than tblContact, with a maximum length of 100.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property HireID_ResourceGroupDsc As String
        Get
            ' Design-mode placeholder description.
            If Bootstrapper.IsDesignMode = True Then Return "(ResourceGroupDsc Value)"
            ' Nothing when there is no lookup record.
            Return HireID_HireLK?.ResourceGroupDsc
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroupDsc_Label As String
        Get
            Dim ret_val As String = ""
            ' The fallback caption is "Resource Group", not the column name.
            If UserGetLabelDsc("HireID_ResourceGroupDsc", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in Add mode when the description is Nothing or "".
                        Case ViewModeEnum.Add : Return HireID_ResourceGroupDsc <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblServiceType with a maximum length of 100.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property HireID_ServiceTypeDsc As String
        Get
            ' Design-mode placeholder description.
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeDsc Value)"
            ' Nothing when there is no lookup record.
            Return HireID_HireLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceTypeDsc_Label As String
        Get
            Dim ret_val As String = ""
            ' The fallback caption is "Service Type".
            If UserGetLabelDsc("HireID_ServiceTypeDsc", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in Add mode when the description is Nothing or "".
                        Case ViewModeEnum.Add : Return HireID_ServiceTypeDsc <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Byte-valued category column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property HireID_ServiceTypeCategory As Byte
        Get
            ' Returns 1 in design mode.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' If() turns an absent lookup into 0, so 0 means either no record or a stored 0, and
            ' callers cannot tell the two apart.
            Return If(HireID_HireLK?.ServiceTypeCategory, 0)
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceTypeCategory_Label As String
        Get
            Dim ret_val As String = ""
            ' Falls back to the "ServiceTypeCategory" localized string.
            If UserGetLabelDsc("HireID_ServiceTypeCategory", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Add-mode test because a Byte always has a value; shown in every mode.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid column of tblHire.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedTo")>
    Public ReadOnly Property HireID_ProgressedTo As Guid?
        Get
            ' In design mode a fixed Guid is parsed so the designer receives a non-Nothing value.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the lookup is absent or the column is empty.
            Return HireID_HireLK?.ProgressedTo
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedTo_Label As String
        Get
            Dim ret_val As String = ""
            ' Falls back to the "ProgressedTo" localized string.
            If UserGetLabelDsc("HireID_ProgressedTo", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Guid? cannot be compared with "", so Add mode tests HasValue instead:
                        ' an absent link hides the field.
                        Case ViewModeEnum.Add : Return HireID_ProgressedTo.HasValue
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid column of tblHire.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedFrom")>
    Public ReadOnly Property HireID_ProgressedFrom As Guid?
        Get
            ' Same fixed design-mode Guid as HireID_ProgressedTo.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the lookup is absent or the column is empty.
            Return HireID_HireLK?.ProgressedFrom
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedFrom_Label As String
        Get
            Dim ret_val As String = ""
            ' Falls back to the "ProgressedFrom" localized string.
            If UserGetLabelDsc("HireID_ProgressedFrom", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Add mode shows it only when a Guid is present.
                        Case ViewModeEnum.Add : Return HireID_ProgressedFrom.HasValue
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Date column of tblHire.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedNotification")>
    Public ReadOnly Property HireID_ProgressedNotification As Date?
        Get
            ' Design mode returns a fixed parsed date.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' Nothing when the lookup is absent or the column is empty.
            Return HireID_HireLK?.ProgressedNotification
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date; it returns "" when there is no date and no user formatter.
    ''' </summary>
    Public ReadOnly Property HireID_ProgressedNotification_Formatted As String
        Get
            Dim ret_val As String = ""
            ' A user-supplied format wins; the built-in formatting runs only when
            ' UserGetFormattedValue returns False.
            If UserGetFormattedValue("HireID_ProgressedNotification", ret_val) = False Then
                ' The HasValue guard leaves ret_val as "" for a Nothing date instead of formatting
                ' it.
                If HireID_ProgressedNotification.HasValue = True Then
                    ' Formats as a two-digit day, an abbreviated month name and a two-digit year,
                    ' with the month name taken from the current UI culture, so the text varies
                    ' with the user's language.
                    ret_val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_ProgressedNotification)
                End If
            End If
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedNotification_Label As String
        Get
            Dim ret_val As String = ""
            ' Falls back to the "ProgressedNotification" localized string.
            If UserGetLabelDsc("HireID_ProgressedNotification", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Add mode the field shows only when a date is present.
                        Case ViewModeEnum.Add : Return HireID_ProgressedNotification.HasValue
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A single-character status code from tblTuitionApplicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionStatus", MaxLength:=1)>
    Public ReadOnly Property HireID_TuitionStatus As String
        Get
            ' Design mode returns "A", which the formatted getter maps to "Active".
            If Bootstrapper.IsDesignMode = True Then Return "A"
            ' Nothing when there is no lookup record.
            Return HireID_HireLK?.TuitionStatus
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_Formatted As String
        Get
            Dim ret_val As String = ""
            ' A user-supplied format wins over the built-in code table below.
            If UserGetFormattedValue("HireID_TuitionStatus", ret_val) = False Then
                ' The Nothing test runs before the Select so an absent status gives "".
                If HireID_TuitionStatus Is Nothing Then
                    ret_val = ""
                Else
                    ' Maps each known one-letter code to display text; for example, "W" becomes
                    ' "Waiting List".
                    Select Case HireID_TuitionStatus
                        Case "A" : ret_val = "Active"
                        Case "C" : ret_val = "Cancelled Application"
                        Case "D" : ret_val = "Offer Declined"
                        Case "E" : ret_val = "Evaluating"
                        Case "L" : ret_val = "Considering"
                        Case "M" : ret_val = "Modification Requested"
                        Case "O" : ret_val = "Offered"
                        Case "R" : ret_val = "RequestedCancellation"
                        Case "V" : ret_val = "Validation Required"
                        Case "W" : ret_val = "Waiting List"
                        ' Any code outside the listed letters, including "", yields "".
                        Case Else : ret_val = ""
                    End Select
                End If
            End If
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_Label As String
        Get
            Dim ret_val As String = ""
            ' Falls back to the "TuitionStatus" localized string.
            If UserGetLabelDsc("HireID_TuitionStatus", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("TuitionStatus", "Tuition Status")
            Return ret_val
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in Add mode when the code is Nothing or "".
                        Case ViewModeEnum.Add : Return HireID_TuitionStatus <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One visibility flag per status choice, keyed "HireID_TuitionStatus_" plus a suffix; unlike
    ''' the field getters, there is no ViewMode step.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override the choice is shown in every mode.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The same override-then-show rule, under the "_Cancelled" key.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The same rule, under the "_OfferDeclined" key.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The same rule, under the "_Evaluating" key.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The same rule, under the "_Considering" key.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The same rule, under the "_ModificationRequested" key.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The same rule, under the "_Offered" key; as with the others, Hide returns False, Show or
    ''' Notspecified returns True, and anything else returns False.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
