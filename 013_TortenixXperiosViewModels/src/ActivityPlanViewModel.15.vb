' Exposes read-only display data taken from three lookup records (the group's service type, the
' ledger code and the school) on the activity plan view model. Each value has a label, a
' visibility flag and, for coded values, a formatted text. Values are read through
' null-conditional access on the lookup properties, and fixed values are returned when
' Bootstrapper.IsDesignMode is set. Labels, visibility and formatting each ask a user hook first
' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue), and fall back to built-in
' rules only when that hook gives no answer. Nothing is cached, so every getter reflects the
' lookups and ViewMode at the moment it is read.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class ActivityPlanViewModel

#Region "Service Type"
    ''' <summary>
    ''' Caption for the over-capacity option group. A user-defined label wins, and otherwise the
    ''' language table supplies the text.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_Label As String
        Get
            ' Starts empty and is passed to UserGetLabelDsc under this property's key. When that
            ' call returns True, the title as it stands after the call is returned unchanged.
            Dim DefaultTitle As String = ""
            ' Only a False result, meaning no user label, triggers the language lookup below. The
            ' two keys differ: the hook uses "GroupID_OverCapacityOption" and the language table
            ' uses "OverCapacityOption".
            If UserGetLabelDsc("GroupID_OverCapacityOption", DefaultTitle) = False Then
                ' The second argument is the English text handed to GetLanguageString along with
                ' the key.
                DefaultTitle = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If

            ' Returns either the user label or the language text. This method never combines the
            ' two.
            Return DefaultTitle
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the over-capacity option group. The user hook overrides, and otherwise the
    ''' ViewMode rules below apply.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_Visible As Boolean
        Get

            ' Hide and Show from the hook are final, and ViewMode is never consulted for them.
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Only this branch defers to ViewMode, when no user rule exists for the key.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        ' Edit, Read, ListView and Case Else have empty bodies. A VB Case does not
                        ' fall into the next Case, so these exit the Select and reach the Return
                        ' True after it.
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read


                        Case ViewModeEnum.ListView


                        ' Modify returns directly. In effect every mode shows the group when the
                        ' hook reports Notspecified.
                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    ' Reached by Edit, Read, ListView and any unlisted mode.
                    Return True
                ' Any hook result other than the three named values hides the group.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-choice visibility for the DontAllow option. Unlike the field-level flags, it never looks
    ''' at ViewMode, so Notspecified simply shows it.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_DontAllow_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_DontAllow")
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
    ''' Same rule as the DontAllow flag, keyed "GroupID_OverCapacityOption_Allow". Hide is the only
    ''' named result that removes it.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_Allow_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_Allow")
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
    ''' Visibility of the waiting-list choice. Only Hide or an unlisted hook result returns False.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_AddToWaitingList_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_AddToWaitingList")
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
    ''' The attribute arguments name tblServiceType.ServiceTypeDsc with MaxLength 100 for this
    ''' property.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property GroupID_ServiceTypeDsc As String
        Get
            ' In design mode a fixed string is returned and GroupID_GroupLK is never touched.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                ' The null-conditional yields Nothing when GroupID_GroupLK is Nothing, instead of
                ' throwing.
                Return GroupID_GroupLK?.ServiceTypeDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label keyed "GroupID_ServiceTypeDsc" for the hook and "ServiceTypeDsc" for the language
    ''' table, with "Service Type" as the fallback.
    ''' </summary>
    Public ReadOnly Property GroupID_ServiceTypeDsc_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("GroupID_ServiceTypeDsc", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Field visibility, where Read mode additionally depends on the description having content.
    ''' </summary>
    Public ReadOnly Property GroupID_ServiceTypeDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("GroupID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' ViewMode is consulted only when the hook has no rule.
                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' VB string = treats Nothing as equal to "". A missing group lookup
                            ' and an empty description both hide the field in Read mode, and any
                            ' non-empty text shows it.
                            If GroupID_ServiceTypeDsc = "" Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        ' Modify always shows the field, even when it is blank, unlike Read.
                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    ' Edit, ListView and unlisted modes land here and show the field regardless of
                    ' its value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 1 in the attribute marks this as a single-character code from tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property GroupID_InvoiceFrequency As String
        Get
            ' Design mode returns fixed text without reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceFrequency Value)"
            Else
                ' Nothing when the group lookup is absent, which the Read-mode check below treats
                ' as blank.
                Return GroupID_GroupLK?.InvoiceFrequency
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the invoice frequency, falling back to the language key "InvoiceFrequency".
    ''' </summary>
    Public ReadOnly Property GroupID_InvoiceFrequency_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("GroupID_InvoiceFrequency", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Read mode hides a blank frequency, while Modify, Edit, ListView and unlisted modes show it.
    ''' </summary>
    Public ReadOnly Property GroupID_InvoiceFrequency_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("GroupID_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' A Nothing result from a missing lookup compares equal to "" here, so
                            ' it is hidden too.
                            If GroupID_InvoiceFrequency = "" Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Ledger Code"
    ''' <summary>
    ''' The attribute arguments point at tblLedgerCode.LedgerCodeDsc, MaxLength 50.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            ' Design mode skips LedgerCode_LedgerCodeLK entirely.
            If Bootstrapper.IsDesignMode Then
                Return "(LedgerCodeDsc Value)"
            Else
                ' Nothing when no ledger code lookup is loaded.
                Return LedgerCode_LedgerCodeLK?.LedgerCodeDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label with key "LedgerCode_LedgerCodeDsc", defaulting through "LedgerCodeDsc" to "Ledger
    ''' Code".
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeDsc", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Shown unless the hook says Hide, or unless Read mode finds the description blank.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' Nothing and "" both count as blank under VB string comparison.
                            If LedgerCode_LedgerCodeDsc = "" Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The ledger reference, tblLedgerCode.LedgerCodeRef, MaxLength 50 per the attribute.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LedgerCodeRef Value)"
            Else
                ' Yields Nothing when the lookup is absent.
                Return LedgerCode_LedgerCodeLK?.LedgerCodeRef
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language fallback for this label is "Ledger Code Ref".
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeRef", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Same visibility rules as the description, applied to the reference.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' A reference of Nothing or "" hides the field in Read mode.
                            If LedgerCode_LedgerCodeRef = "" Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer code from tblLedgerCode. The Formatted property below turns it into text.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public ReadOnly Property LedgerCode_LedgerCodeType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 10, which the Formatted mapping renders as "Asset" unless
                ' the hook formats it.
                Return 10
            Else
                ' Reads the type from the ledger code lookup when not in design mode.
                Return LedgerCode_LedgerCodeLK?.LedgerCodeType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric type into display text, letting UserGetFormattedValue override the
    ''' built-in mapping.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted As String
        Get
            ' Starts empty. When the hook returns True, the value as it stands after that call is
            ' returned.
            Dim _FormattedValue As String = ""

            ' A False result means the hook supplied nothing, so the fixed mapping runs.
            If UserGetFormattedValue("LedgerCode_LedgerCodeType", _FormattedValue) = False Then
                ' Reads LedgerCode_LedgerCodeType once, which in turn honours design mode.
                Select Case LedgerCode_LedgerCodeType

                    ' 10 maps to "Asset".
                    Case 10

                        _FormattedValue = "Asset"

                    ' 60 maps to "Income". For example, a type of 30 matches neither case and
                    ' falls to Else.
                    Case 60

                        _FormattedValue = "Income"

                    ' Unknown codes produce an empty string rather than the number.
                    Case Else

                        _FormattedValue = ""

                End Select
            End If

            Return _FormattedValue

        End Get
    End Property

    ''' <summary>
    ''' Label for the type, falling back to "Ledger Code Type".
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeType", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the type field, where Read mode treats a zero type as absent.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' Comparing an Integer with Nothing compares it with 0. A type of 0 is
                            ' hidden in Read mode, while 10 or 60 shows.
                            If LedgerCode_LedgerCodeType = Nothing Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Asset choice, matching the 10 case of the mapping. It is independent of
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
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
    ''' Visibility of the Income choice, matching the 60 case. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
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
    ''' Label keyed "LedgerCode_Archive". The language key and the fallback are both "Archive".
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("LedgerCode_Archive", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' The Archive flag has no Read-mode value check, so when the hook reports Notspecified it
    ''' shows in every mode.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only Modify returns inside this Select. The other modes reach the Return
                    ' True below.
                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read


                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "School"
    ''' <summary>
    ''' The school's contact name, tblContact.ContactName, MaxLength 100 per the attribute.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property SchoolID_ContactName As String
        Get
            ' Design mode bypasses SchoolID_SchoolLK.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' The ContactName is taken from the school lookup. The result is Nothing if that
                ' lookup is missing.
                Return SchoolID_SchoolLK?.ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label falling back to "Contact Name".
    ''' </summary>
    Public ReadOnly Property SchoolID_ContactName_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("SchoolID_ContactName", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Read mode hides an empty or missing contact name, and all other modes show it.
    ''' </summary>
    Public ReadOnly Property SchoolID_ContactName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' The VB = operator equates Nothing with "", so an absent school
                            ' lookup hides the field.
                            If SchoolID_ContactName = "" Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The school's DFENumber, MaxLength 20 per the attribute.
    ''' </summary>
    <VSEditor("tblSchool", "DFENumber", MaxLength:=20)>
    Public ReadOnly Property SchoolID_DFENumber As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DFENumber Value)"
            Else
                ' Nothing when there is no school lookup.
                Return SchoolID_SchoolLK?.DFENumber
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key and the fallback text are both "DFENumber".
    ''' </summary>
    Public ReadOnly Property SchoolID_DFENumber_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("SchoolID_DFENumber", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("DFENumber", "DFENumber")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Same Read-mode blank check as the contact name, applied to DFENumber.
    ''' </summary>
    Public ReadOnly Property SchoolID_DFENumber_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_DFENumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' Hidden in Read mode when DFENumber is Nothing or "".
                            If SchoolID_DFENumber = "" Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character billing code. The Formatted property below maps it to text.
    ''' </summary>
    <VSEditor("tblSchool", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property SchoolID_BillingMethod As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns "E", which the Formatted property turns into "Invoiced".
                Return "E"
            Else
                ' Nothing when the school lookup is absent.
                Return SchoolID_SchoolLK?.BillingMethod
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the billing code, with the user hook taking precedence.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Formatted As String
        Get
            Dim _FormattedValue As String = ""

            ' The built-in mapping runs only when UserGetFormattedValue returns False.
            If UserGetFormattedValue("SchoolID_BillingMethod", _FormattedValue) = False Then
                ' Nothing is handled first. It ends as "", the same text the Else branch gives an
                ' unknown code.
                If SchoolID_BillingMethod Is Nothing Then

                    _FormattedValue = ""

                Else
                    ' The string match is exact, so "e" does not match "E" under the default
                    ' binary comparison.
                    Select Case SchoolID_BillingMethod

                        ' "E" maps to "Invoiced".
                        Case "E"

                            _FormattedValue = "Invoiced"

                        ' "I" maps to "Internal".
                        Case "I"

                            _FormattedValue = "Internal"

                        ' Any other code, such as "X", gives an empty string.
                        Case Else

                            _FormattedValue = ""

                    End Select
                End If
            End If

            Return _FormattedValue

        End Get
    End Property
    ''' <summary>
    ''' Label for the billing method, defaulting to "Billing Method".
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("SchoolID_BillingMethod", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Field visibility, where Read mode hides a blank code.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' Nothing and "" both count as blank here.
                            If SchoolID_BillingMethod = "" Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Invoiced" choice, tied to code "E". It ignores ViewMode.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Invoiced_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod_Invoiced")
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
    ''' Visibility of the "Internal" choice, tied to code "I". Only Hide or an unlisted result
    ''' removes it.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Internal_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod_Internal")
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
    ''' A nullable Guid, so a missing value stays distinguishable from any real key.
    ''' </summary>
    <VSEditor("tblSchool", "Area")>
    Public ReadOnly Property SchoolID_Area As Guid?
        Get
            ' Design mode returns a fixed parsed Guid rather than Nothing, so design-time Read
            ' checks see a value.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional keeps Guid? intact, giving Nothing when the lookup is
                ' absent or the column is empty.
                Return SchoolID_SchoolLK?.Area
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label with the language key and fallback both "Area".
    ''' </summary>
    Public ReadOnly Property SchoolID_Area_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("SchoolID_Area", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("Area", "Area")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Read mode hides the area only when it has no value.
    ''' </summary>
    Public ReadOnly Property SchoolID_Area_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' The Is Nothing test on a Guid? is True for both a missing school
                            ' lookup and an empty Area.
                            If SchoolID_Area Is Nothing Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the neighbouring keys, this one is declared as a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolType")>
    Public ReadOnly Property SchoolID_SchoolType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reads SchoolType from the school lookup.
                Return SchoolID_SchoolLK?.SchoolType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label falling back to "School Type".
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolType_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("SchoolID_SchoolType", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("SchoolType", "School Type")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Because SchoolType cannot be Nothing, Read mode has no value check, and Notspecified shows
    ''' it in every mode.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_SchoolType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        ' This Read branch is empty, so it exits to the Return True below.
                        Case ViewModeEnum.Read


                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the funding reference on the school.
    ''' </summary>
    <VSEditor("tblSchool", "Funding")>
    Public ReadOnly Property SchoolID_Funding As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no lookup or no funding value.
                Return SchoolID_SchoolLK?.Funding
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label with key and fallback "Funding".
    ''' </summary>
    Public ReadOnly Property SchoolID_Funding_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("SchoolID_Funding", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the funding field, where Read mode requires a value.
    ''' </summary>
    Public ReadOnly Property SchoolID_Funding_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' Hidden in Read mode when Funding has no value.
                            If SchoolID_Funding Is Nothing Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the school's local authority.
    ''' </summary>
    <VSEditor("tblSchool", "LocalAuthority")>
    Public ReadOnly Property SchoolID_LocalAuthority As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Passes Guid? through unchanged, so Nothing signals an absent value.
                Return SchoolID_SchoolLK?.LocalAuthority
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label falling back to "Local Authority".
    ''' </summary>
    Public ReadOnly Property SchoolID_LocalAuthority_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("SchoolID_LocalAuthority", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("LocalAuthority", "Local Authority")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Read mode shows the field only when LocalAuthority has a value.
    ''' </summary>
    Public ReadOnly Property SchoolID_LocalAuthority_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_LocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' Is Nothing covers both a missing lookup and an empty column.
                            If SchoolID_LocalAuthority Is Nothing Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the school's ward.
    ''' </summary>
    <VSEditor("tblSchool", "Ward")>
    Public ReadOnly Property SchoolID_Ward As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing propagates from a missing school lookup.
                Return SchoolID_SchoolLK?.Ward
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label whose key and fallback are both "Ward".
    ''' </summary>
    Public ReadOnly Property SchoolID_Ward_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("SchoolID_Ward", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("Ward", "Ward")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Same Read-mode rule as the other nullable keys on the school.
    ''' </summary>
    Public ReadOnly Property SchoolID_Ward_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_Ward")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' Hidden in Read mode when Ward is Nothing.
                            If SchoolID_Ward Is Nothing Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid for the school category.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolCategory")>
    Public ReadOnly Property SchoolID_SchoolCategory As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when no category is set or no school lookup exists.
                Return SchoolID_SchoolLK?.SchoolCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label falling back to "School Category".
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolCategory_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("SchoolID_SchoolCategory", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the school category, where Read mode requires a value.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolCategory_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_SchoolCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        Case ViewModeEnum.Read
                            ' Is Nothing applies to the Guid? result of the property.
                            If SchoolID_SchoolCategory Is Nothing Then Return False Else Return True

                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte code, which the Formatted property maps to 0, 1 or 2 text.
    ''' </summary>
    <VSEditor("tblSchool", "AlternativeTermBreak")>
    Public ReadOnly Property SchoolID_AlternativeTermBreak As Byte
        Get
            ' Design mode returns 0, shown as "Standard Breaks" by the mapping below.
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                ' Reads AlternativeTermBreak from the school lookup.
                Return SchoolID_SchoolLK?.AlternativeTermBreak
            End If
        End Get
    End Property
    ''' <summary>
    ''' Renders the term-break code as text unless the user hook formats it.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Formatted As String
        Get
            Dim _FormattedValue As String = ""

            ' The hook result takes precedence, and the Select runs only on False.
            If UserGetFormattedValue("SchoolID_AlternativeTermBreak", _FormattedValue) = False Then
                ' Evaluates the Byte once and matches it against three known codes.
                Select Case SchoolID_AlternativeTermBreak

                    ' 0 maps to "Standard Breaks".
                    Case 0

                        _FormattedValue = "Standard Breaks"

                    ' 1 maps to "Alternative 1".
                    Case 1

                        _FormattedValue = "Alternative 1"

                    ' 2 maps to "Alternative 2".
                    Case 2

                        _FormattedValue = "Alternative 2"

                    ' Any other byte, for example 5, gives an empty string.
                    Case Else

                        _FormattedValue = ""

                End Select
            End If

            Return _FormattedValue

        End Get
    End Property
    ''' <summary>
    ''' Label falling back to "Alternative Term Break".
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Label As String
        Get
            Dim DefaultTitle As String = ""
            If UserGetLabelDsc("SchoolID_AlternativeTermBreak", DefaultTitle) = False Then
                DefaultTitle = XperiosLanguage.GetLanguageString("AlternativeTermBreak", "Alternative Term Break")
            End If

            Return DefaultTitle
        End Get
    End Property
    ''' <summary>
    ''' There is no Read-mode check on the Byte, so a value of 0 still shows in Read mode.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit


                        ' This Read branch is empty and falls out to the Return True below, unlike
                        ' the ledger type, which hides 0.
                        Case ViewModeEnum.Read


                        Case ViewModeEnum.ListView


                        Case ViewModeEnum.Modify
                            Return True

                        Case Else

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Standard Breaks" choice, code 0. It ignores ViewMode, and Notspecified
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Standard_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Standard")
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


End Class
