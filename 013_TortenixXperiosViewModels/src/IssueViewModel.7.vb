' Exposes read-only fields of the issue's related customer, issue area and issue classification
' records to the view, each field served by a small group of properties that work together. A
' value property reads the column through the CustomerID_CustomerLK, IssueArea_IssueAreaLK or
' IssueClassification_IssueClassificationLK lookup, or returns a fixed placeholder while
' Bootstrapper reports design mode. A _Label property lets UserGetLabelDsc supply the text first
' and otherwise asks XperiosLanguage for a keyed string with English text passed alongside. A
' _Visible property lets UserCodeCheckVisibility force Hide or Show, and only when that answer is
' Notspecified applies the default rule, which in ListMode mostly hides a field whose value is
' empty. The _Formatted properties turn the Federated and CustomerType numbers into text unless
' UserGetFormattedValue supplies it.
Imports System.ComponentModel.DataAnnotations
Imports System.Data.Common
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Customer Properties: Related"
    ''' <summary>
    ''' Every _Visible getter follows this decision order: the user-code answer for the field key
    ''' wins, Hide giving False and Show giving True, and any CheckVisibilityEnum value other than
    ''' the three named ones gives False. The key string is written out by hand, not derived from
    ''' the property name, so renaming the property leaves the key unchanged.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderServiceKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderServiceKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read only on the Notspecified path, so a forced Show or Hide
                    ' from user code applies in list mode and every other mode alike.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' In ListMode the field is shown only when
                            ' CustomerID_PaymentProviderServiceKey is non-empty; every other view
                            ' mode shows it whatever its value.
                            If CustomerID_PaymentProviderServiceKey = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the password column of the related customer. In design mode a literal placeholder is
    ''' returned so the designer has text to lay out; otherwise the ?. operator yields Nothing,
    ''' rather than throwing, when CustomerID_CustomerLK is Nothing.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderPassword", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentProviderPassword As String
        Get
            ' IsDesignMode is checked on every read before the lookup is touched, so the designer
            ' branch never reads CustomerID_CustomerLK at all.
            If Bootstrapper.IsDesignMode() Then
                Return "(PaymentProviderPassword Value)"
            Else
                Return Me.CustomerID_CustomerLK?.PaymentProviderPassword
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentProviderPassword_Label As String
        Get
            Dim ret = ""
            ' UserGetLabelDsc gets first say: when it returns True, ret is returned as it stands
            ' after the call, and only when it returns False is the language string for key
            ' PaymentProviderPassword fetched, with the English text given as the second argument.
            If Not (UserGetLabelDsc("CustomerID_PaymentProviderPassword", ret)) Then
                ret = XperiosLanguage.GetLanguageString("PaymentProviderPassword", "Payment Provider Password")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentProviderPassword_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderPassword")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' Worked case: with no customer loaded,
                            ' CustomerID_PaymentProviderPassword is Nothing, and in Visual Basic
                            ' string comparison Nothing = "" is True, so the field is hidden in
                            ' ListMode exactly as if the column were blank. In design mode the
                            ' placeholder text is non-empty, so it shows.
                            If CustomerID_PaymentProviderPassword = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Reached by any CheckVisibilityEnum value not handled above; such a value
                    ' hides the field rather than falling through to the view-mode rule.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same design-mode and missing-lookup handling as the password field, for the
    ''' PaymentProviderRef column, which the attribute marks with a MaxLength of 200 instead of 100.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderRef", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderRef As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(PaymentProviderRef Value)"
            Else
                Return Me.CustomerID_CustomerLK?.PaymentProviderRef
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentProviderRef_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_PaymentProviderRef", ret)) Then
                ret = XperiosLanguage.GetLanguageString("PaymentProviderRef", "Payment Provider Ref")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentProviderRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' A missing customer and a blank reference are treated alike here,
                            ' both hiding the field in ListMode.
                            If CustomerID_PaymentProviderRef = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' APIKey0 is a non-nullable Guid, unlike APIKey1 and APIKey2, so its visibility has no
    ''' missing-value test. The design-mode branch parses a fixed Guid literal purely as a
    ''' placeholder.
    ''' </summary>
    <VSEditor("tblCustomer", "APIKey0")>
    Public ReadOnly Property CustomerID_APIKey0 As Guid
        Get
            If Bootstrapper.IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.CustomerID_CustomerLK?.APIKey0
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_APIKey0_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_APIKey0", ret)) Then
                ret = XperiosLanguage.GetLanguageString("APIKey0", "APIKey 0")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_APIKey0_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_APIKey0")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only Case Else, so on the Notspecified path APIKey0 is
                    ' shown in every view mode, ListMode included, whatever value it holds.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared as Guid?, so a missing customer lookup comes through as Nothing and the ListMode
    ''' test below can tell it apart from a present key.
    ''' </summary>
    <VSEditor("tblCustomer", "APIKey1")>
    Public ReadOnly Property CustomerID_APIKey1 As Guid?
        Get
            If Bootstrapper.IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.CustomerID_CustomerLK?.APIKey1
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_APIKey1_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_APIKey1", ret)) Then
                ret = XperiosLanguage.GetLanguageString("APIKey1", "APIKey 1")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_APIKey1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_APIKey1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' For the nullable key the ListMode test is Is Nothing rather than a
                            ' string compare; any key that has a value, the design-mode
                            ' placeholder included, is shown.
                            If CustomerID_APIKey1 Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors CustomerID_APIKey1 for the APIKey2 column, with the same nullable type, placeholder
    ''' and Is Nothing visibility rule.
    ''' </summary>
    <VSEditor("tblCustomer", "APIKey2")>
    Public ReadOnly Property CustomerID_APIKey2 As Guid?
        Get
            If Bootstrapper.IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.CustomerID_CustomerLK?.APIKey2
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_APIKey2_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_APIKey2", ret)) Then
                ret = XperiosLanguage.GetLanguageString("APIKey2", "APIKey 2")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_APIKey2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_APIKey2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            If CustomerID_APIKey2 Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Federated is held as an Integer and compared against CustomerModel.FederatedEnum members by
    ''' the formatting and visibility properties below.
    ''' </summary>
    <VSEditor("tblCustomer", "Federated")>
    Public ReadOnly Property CustomerID_Federated As Integer
        Get

            ' Design mode returns 0, which the formatter and the ListMode test then handle through
            ' the same comparisons as a stored value.
            If Bootstrapper.IsDesignMode() Then
                Return 0
            Else
                Return Me.CustomerID_CustomerLK?.Federated
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_Federated_Formatted As String
        Get
            Dim ret = ""
            ' When UserGetFormattedValue returns True, the text it left in ret is returned
            ' unchanged; otherwise each branch of the Select returns directly, so the final Return
            ' ret is reached only on the user-supplied path.
            If Not (UserGetFormattedValue("CustomerID_Federated", ret)) Then
                Select Case Me.CustomerID_Federated

                    Case CustomerModel.FederatedEnum.None
                        Return "None"

                    Case CustomerModel.FederatedEnum.MyGovScot
                        Return "MyGovScot"

                    ' A Federated number matching neither None nor MyGovScot formats as an empty
                    ' string, not as the number itself.
                    Case Else
                        Return ""

                End Select

            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_Federated_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_Federated", ret)) Then
                ' The language key and the English text are both "Federated", so the label reads
                ' the same whether or not the key is translated.
                ret = XperiosLanguage.GetLanguageString("Federated", "Federated")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_Federated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_Federated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' In ListMode a Federated value equal to FederatedEnum.None counts as
                            ' the empty case and hides the field; any other value stays visible,
                            ' even one the formatter renders as "".
                            If CustomerID_Federated = CustomerModel.FederatedEnum.None Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the None option on its own: there is no ViewMode or value test, so it is shown
    ''' unless user code answers Hide or gives a value outside the three handled cases.
    ''' </summary>
    Public ReadOnly Property CustomerID_Federated_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_Federated_None")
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
    ''' Same rule as the None option, keyed on CustomerID_Federated_MyGovScot.
    ''' </summary>
    Public ReadOnly Property CustomerID_Federated_MyGovScot_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_Federated_MyGovScot")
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
    ''' Design mode returns 1, so in the designer the formatter has a flag value to render and the
    ''' ListMode test sees a non-zero type.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerType")>
    Public ReadOnly Property CustomerID_CustomerType As Integer
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return Me.CustomerID_CustomerLK?.CustomerType
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_CustomerType_Formatted As String
        Get
            Dim ret = ""
            ' Each flag set in CustomerType adds its text, joined with " And " in the fixed
            ' order Invoiced, PayAsYouGo, AnnualCommitment. For example, 1 gives "Invoiced", and 3
            ' (AnnualCommitment, both bits) gives "Invoiced And Pay as You Go And AnnualCommitment".
            ' A value with none of these bits set gives "".
            If Not (UserGetFormattedValue("CustomerID_CustomerType", ret)) Then

                ' This test and the PayAsYouGo one below fire whenever the value shares any bit
                ' with the flag.
                If (Me.CustomerID_CustomerType And CustomerModel.CustomerTypeEnum.Invoiced) <> 0 Then
                    ' The separator is added only when earlier text exists, so the first name
                    ' found never gets a leading " And ".
                    If ret <> "" Then ret += " And "
                    ret += "Invoiced"
                End If

                If (Me.CustomerID_CustomerType And CustomerModel.CustomerTypeEnum.PayAsYouGo) <> 0 Then
                    If ret <> "" Then ret += " And "
                    ret += "Pay as You Go"
                End If

                ' Unlike the two tests above, this one needs every bit of AnnualCommitment to be
                ' present; a value holding only part of those bits adds no AnnualCommitment text.
                If (Me.CustomerID_CustomerType And CustomerModel.CustomerTypeEnum.AnnualCommitment) = CustomerModel.CustomerTypeEnum.AnnualCommitment Then
                    If ret <> "" Then ret += " And "
                    ret += "AnnualCommitment"
                End If

            End If
            ' ret is the user-supplied text when UserGetFormattedValue returned True, otherwise
            ' the joined flag names, which may be empty.
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_CustomerType_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_CustomerType", ret)) Then
                ret = XperiosLanguage.GetLanguageString("CustomerType", "Customer Type")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_CustomerType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' In ListMode a CustomerType of 0 hides the field; any non-zero value
                            ' shows it, even one whose bits the formatter turns into an empty
                            ' string.
                            If CustomerID_CustomerType = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Invoiced option alone, independent of whether the customer has that flag
    ''' set; only the user-code answer can hide it.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerType_Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerType_Invoiced")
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
    ''' Same option-level rule as Invoiced, keyed on CustomerID_CustomerType_PayAsYouGo.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerType_PayAsYouGo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerType_PayAsYouGo")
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
    ''' Same option-level rule, keyed on CustomerID_CustomerType_AnnualCommitment.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerType_AnnualCommitment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerType_AnnualCommitment")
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
    ''' Design mode returns 1 so that the ListMode test below finds a non-zero count and shows the
    ''' field in the designer.
    ''' </summary>
    <VSEditor("tblCustomer", "CurrentUserLicences")>
    Public ReadOnly Property CustomerID_CurrentUserLicences As Integer
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return Me.CustomerID_CustomerLK?.CurrentUserLicences
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_CurrentUserLicences_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_CurrentUserLicences", ret)) Then
                ret = XperiosLanguage.GetLanguageString("CurrentUserLicences", "Current User Licences")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_CurrentUserLicences_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CurrentUserLicences")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' A licence count of 0 hides the field in ListMode; any non-zero
                            ' count, negative ones included, shows it.
                            If CustomerID_CurrentUserLicences = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as CustomerID_CurrentUserLicences, applied to the support licence count, with
    ''' the same design value of 1.
    ''' </summary>
    <VSEditor("tblCustomer", "CurrentSupportLicences")>
    Public ReadOnly Property CustomerID_CurrentSupportLicences As Integer
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return Me.CustomerID_CustomerLK?.CurrentSupportLicences
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_CurrentSupportLicences_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_CurrentSupportLicences", ret)) Then
                ret = XperiosLanguage.GetLanguageString("CurrentSupportLicences", "Current Support Licences")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_CurrentSupportLicences_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CurrentSupportLicences")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' As with user licences, only a count of exactly 0 is treated as empty
                            ' here.
                            If CustomerID_CurrentSupportLicences = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The fund, budget and VAT code columns each carry a MaxLength of 100 on their attribute and
    ''' share the placeholder, label and visibility handling of the payment provider text fields.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentFundCode", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentFundCode As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(PaymentFundCode Value)"
            Else
                Return Me.CustomerID_CustomerLK?.PaymentFundCode
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentFundCode_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_PaymentFundCode", ret)) Then
                ret = XperiosLanguage.GetLanguageString("PaymentFundCode", "Payment Fund Code")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentFundCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentFundCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' A missing customer or a blank code hides the field in ListMode,
                            ' because Nothing compares equal to "" in Visual Basic string
                            ' comparison.
                            If CustomerID_PaymentFundCode = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "PaymentBudgetCode", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentBudgetCode As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(PaymentBudgetCode Value)"
            Else
                Return Me.CustomerID_CustomerLK?.PaymentBudgetCode
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentBudgetCode_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_PaymentBudgetCode", ret)) Then
                ret = XperiosLanguage.GetLanguageString("PaymentBudgetCode", "Payment Budget Code")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentBudgetCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentBudgetCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' The budget code follows the same empty-string rule, so it appears in
                            ' lists only for customers that have one recorded.
                            If CustomerID_PaymentBudgetCode = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "PaymentVATCode", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentVATCode As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(PaymentVATCode Value)"
            Else
                Return Me.CustomerID_CustomerLK?.PaymentVATCode
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentVATCode_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_PaymentVATCode", ret)) Then
                ' The English text passed here is "Payment VATCode", spelled without a space
                ' before Code, unlike the other payment labels.
                ret = XperiosLanguage.GetLanguageString("PaymentVATCode", "Payment VATCode")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentVATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentVATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            If CustomerID_PaymentVATCode = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PaymentProviderAPIClientKey is given a MaxLength of 200 on its attribute, twice the limit of
    ''' the API password column below.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderAPIClientKey", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderAPIClientKey As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(PaymentProviderAPIClientKey Value)"
            Else
                Return Me.CustomerID_CustomerLK?.PaymentProviderAPIClientKey
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentProviderAPIClientKey_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_PaymentProviderAPIClientKey", ret)) Then
                ret = XperiosLanguage.GetLanguageString("PaymentProviderAPIClientKey", "Payment Provider APIClient Key")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentProviderAPIClientKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderAPIClientKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' Hidden in ListMode when the client key is blank or the customer
                            ' lookup is Nothing; shown in every other mode.
                            If CustomerID_PaymentProviderAPIClientKey = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "PaymentProviderAPIPassword", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentProviderAPIPassword As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(PaymentProviderAPIPassword Value)"
            Else
                Return Me.CustomerID_CustomerLK?.PaymentProviderAPIPassword
            End If
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentProviderAPIPassword_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_PaymentProviderAPIPassword", ret)) Then
                ret = XperiosLanguage.GetLanguageString("PaymentProviderAPIPassword", "Payment Provider APIPassword")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Same empty-string ListMode rule as the other customer text columns, keyed on
    ''' CustomerID_PaymentProviderAPIPassword.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderAPIPassword_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderAPIPassword")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            If CustomerID_PaymentProviderAPIPassword = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Archive has only a label and a visibility property here. Its label uses the language key
    ''' "Archive", the same key the IssueArea archive label uses, so one language entry serves both.
    ''' </summary>
    Public ReadOnly Property CustomerID_Archive_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("CustomerID_Archive", ret)) Then
                ret = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CustomerID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with APIKey0, only Case Else is present, so a Notspecified answer shows
                    ' the archive field in every view mode with no value test.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "IssueArea Properties: Related"
    ''' <summary>
    ''' Reads the description of the related issue area through IssueArea_IssueAreaLK, returning
    ''' Nothing when that lookup is Nothing; the attribute marks the column with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblIssueArea", "IssueAreaDsc", MaxLength:=30)>
    Public ReadOnly Property IssueArea_IssueAreaDsc As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(IssueAreaDsc Value)"
            Else
                Return Me.IssueArea_IssueAreaLK?.IssueAreaDsc
            End If
        End Get
    End Property
    Public ReadOnly Property IssueArea_IssueAreaDsc_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("IssueArea_IssueAreaDsc", ret)) Then
                ' The language key is IssueAreaDsc but the English text is "Issue Area", so the
                ' description field is labelled as the area itself.
                ret = XperiosLanguage.GetLanguageString("IssueAreaDsc", "Issue Area")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property IssueArea_IssueAreaDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueArea_IssueAreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.ListMode
                            ' In ListMode an issue whose IssueArea_IssueAreaLK is Nothing, or
                            ' whose area description is blank, has this field hidden rather than
                            ' shown as an empty cell.
                            If IssueArea_IssueAreaDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueArea_Archive_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("IssueArea_Archive", ret)) Then
                ' Shares the "Archive" language key with CustomerID_Archive_Label, but its user
                ' override key is IssueArea_Archive, so the two labels can be overridden
                ' separately.
                ret = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property IssueArea_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueArea_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like CustomerID_Archive_Visible, only Case Else is present, so on the
                    ' Notspecified path the field shows in every view mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "IssueClassification Properties: Related"
    ''' <summary>
    ''' Reads the classification description through IssueClassification_IssueClassificationLK, with
    ''' the same design-mode placeholder, MaxLength of 30 and Nothing-on-missing-lookup handling as
    ''' IssueArea_IssueAreaDsc.
    ''' </summary>
    <VSEditor("tblIssueClassification", "IssueClassificationDsc", MaxLength:=30)>
    Public ReadOnly Property IssueClassification_IssueClassificationDsc As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(IssueClassificationDsc Value)"
            Else
                Return Me.IssueClassification_IssueClassificationLK?.IssueClassificationDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only a value and a label are defined for the classification in this region; the label falls
    ''' back to language key IssueClassificationDsc with "Issue Classification" as the English text.
    ''' </summary>
    Public ReadOnly Property IssueClassification_IssueClassificationDsc_Label As String
        Get
            Dim ret = ""
            If Not (UserGetLabelDsc("IssueClassification_IssueClassificationDsc", ret)) Then
                ret = XperiosLanguage.GetLanguageString("IssueClassificationDsc", "Issue Classification")
            End If
            Return ret
        End Get
    End Property
#End Region

End Class
