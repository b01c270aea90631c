' Presents the debtor contact of an event delegate as read-only, bindable properties, and reads
' each field through Me.Debtor_DebtorLK. Each contact field has three properties: the value, a
' _Label caption and a _Visible flag. The caption uses UserGetLabelDsc first and falls back to
' XperiosLanguage.GetLanguageString. The flag turns the result of UserCodeCheckVisibility into a
' Boolean, and under ProcessInRun in Display view mode it reads the value property, so an empty
' field can be hidden. Every value property returns a fixed placeholder in design mode, before
' Debtor_DebtorLK is read, and the four LastCardPaymentStatus flags have only a visibility part.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel


#Region "Tenancy"

#Region "Debtor"

    ''' <summary>
    ''' Visibility flag for the Failed card-payment status. It has no backing value property, so
    ''' ProcessInRun cannot be narrowed by an emptiness check and simply shows it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            ' The visibility key is a literal string, not derived from the property name. Renaming
            ' the property leaves this key unchanged, and changing the key alone changes which
            ' rule result is read.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' ProcessInRun is treated exactly like Visible for the status flags, giving True.
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    Return True
                ' Any result other than the three named cases gives False, so an unmatched value
                ' hides the element rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pending status flag, with the same mapping as Failed: Hidden and unmatched results give
    ''' False, while Visible and ProcessInRun give True. The only difference is the key
    ''' "Debtor_LastCardPaymentStatus_Pending".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Successful status flag. It is independent of the other three status flags, so more than one
    ''' of them can be True at once if the rule results allow it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ErrorInProcess status flag. It is keyed by "Debtor_LastCardPaymentStatus_ErrorInProcess" and
    ''' maps results the same way as the other three status flags.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor contact name. The VSEditor attribute names the ContactName column of tblContact with
    ''' MaxLength 100; the getter is read-only and does not check that length itself.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' Design mode returns placeholder text before Debtor_DebtorLK is touched, so a
            ' designer surface shows a value without any debtor being loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            ' The null-conditional gives Nothing when no debtor is loaded. The = operator treats
            ' Nothing as equal to "", so Debtor_ContactName_Visible handles a missing debtor the
            ' same way as a blank name.
            Return Me.Debtor_DebtorLK?.ContactName
        End Get
    End Property

    ''' <summary>
    ''' Caption for the contact name. When UserGetLabelDsc reports True, _Dsc is returned as it
    ''' stands after the call. Only on False is it replaced by the translated "ContactName" text,
    ''' with "Contact Name" as the default.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim _Dsc As String = ""
            ' The override key carries the "Debtor_" prefix, while the language key is the bare
            ' column name. The per-field override and the translation are therefore looked up
            ' under different keys.
            If UserGetLabelDsc("Debtor_ContactName", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the contact name combines the rule result with the data. Hidden gives False,
    ''' and Visible gives True whatever the content. ProcessInRun depends on the view mode and on
    ''' the value.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    ' Only Display mode looks at the value. In any other view mode, ProcessInRun
                    ' shows the field even when it is empty.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Example under ProcessInRun: in Display mode, a debtor whose ContactName
                        ' is Nothing or "" gives False. The same debtor in a non-Display mode
                        ' reaches the Return True below.
                        If Me.Debtor_ContactName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Individual flag of the debtor. Its VSEditor attribute gives no MaxLength, unlike the string
    ''' fields, and design mode returns False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Me.Debtor_DebtorLK?.Individual
        End Get
    End Property

    ''' <summary>
    ''' For Individual, the language key and the fallback text are the same word. A user override
    ''' under "Debtor_Individual" still takes precedence.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_Individual", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' For this Boolean the ProcessInRun branch returns True both in Display mode and outside it,
    ''' so no value hides it. Only Hidden or an unmatched result gives False.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact category as an Integer. Design mode returns 1, which is non-zero, so under
    ''' ProcessInRun in Display mode the designer still shows the field.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Me.Debtor_DebtorLK?.ContactCategory
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup follows the same two-step order as the other labels, with "Contact Category"
    ''' as the fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' For an Integer field, "empty" means zero. Under ProcessInRun in Display mode, category 0
    ''' gives False and category 3 gives True. Non-Display modes show the field either way.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_ContactCategory = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Title, limited to 10 characters by its VSEditor attribute. Like every string field here, it
    ''' yields Nothing when no debtor is loaded, and the visibility check treats that as "".
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            Return Me.Debtor_DebtorLK?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_Title", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' Title visibility follows the contact-name pattern: a blank or missing title is hidden only
    ''' under ProcessInRun in Display mode.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_Title = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First name, with MaxLength 30 in its attribute. Design mode returns "(FirstName Value)".
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            Return Me.Debtor_DebtorLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_FirstName", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' In design mode, Debtor_FirstName returns non-empty placeholder text. ProcessInRun in Display
    ''' mode therefore gives True in the designer, even though no debtor exists.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last name, with MaxLength 30, and a separate column from the first name in its attribute.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Return Me.Debtor_DebtorLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_LastName", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' First and last name are checked independently. A debtor with only a last name, viewed in
    ''' Display mode under ProcessInRun, shows this field and hides Debtor_FirstName.
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First address line, with MaxLength 50. Each address part is a separate property with its own
    ''' rule key.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Return Me.Debtor_DebtorLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' Example: under ProcessInRun in Display mode, a filled AddressLine1 with a blank AddressLine2
    ''' shows this line and hides the second.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            Return Me.Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return _Dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town, with MaxLength 50. The null-conditional makes a missing debtor yield Nothing rather
    ''' than throw.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            Return Me.Debtor_DebtorLK?.Town
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_Town", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' Town visibility: in Display mode under ProcessInRun, a Nothing or "" town gives False, and
    ''' any other text gives True.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_Town = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County, with MaxLength 50, read like the other address parts.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            Return Me.Debtor_DebtorLK?.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_County", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return _Dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_County = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Post code, limited to 10 characters by its attribute, the same limit as Title.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            Return Me.Debtor_DebtorLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_PostCode", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' Post code visibility follows the same rule, so a debtor without a post code shows no post
    ''' code row in Display mode under ProcessInRun.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Main email address, with MaxLength 100. It is distinct from Debtor_FinanceEmail, which is
    ''' read from its own member.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            Return Me.Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_Email", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' Email visibility tests only this value. A filled FinanceEmail does not keep a blank Email
    ''' visible.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Finance email, with MaxLength 100. Its value, caption and visibility are keyed separately
    ''' from the main email.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FinanceEmail Value)"
            End If
            Return Me.Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_FinanceEmail", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' The visibility rule key is "Debtor_FinanceEmail", so hiding Debtor_Email through its rule
    ''' does not affect this field.
    ''' </summary>
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_FinanceEmail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First mobile number, with MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Return Me.Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' Fallback caption text is "Mobile 1", looked up under the language key "Mobile1".
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return _Dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First landline number, with MaxLength 20, the same limit as Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If
            Return Me.Debtor_DebtorLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' Landline visibility is independent of Mobile1: each phone field is hidden on its own
    ''' emptiness under ProcessInRun in Display mode.
    ''' </summary>
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Zendevio contact id as a nullable Guid. Because the declared type is nullable, a missing
    ''' debtor yields Nothing directly.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed Guid that is not Nothing, so the Is Nothing test in
                ' the visibility property never hides the field in the designer.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim _Dsc As String = ""
            ' A user label for "Debtor_ZendevioContactID" wins over the translated
            ' "ZendevioContactID" text.
            If UserGetLabelDsc("Debtor_ZendevioContactID", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Zendevio contact id. Hidden and unmatched results give False, and Visible
    ''' gives True.
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Emptiness is tested with Is Nothing rather than = "" because the value
                        ' is a nullable Guid. Any Guid that is present counts as filled.
                        If Me.Debtor_ZendevioContactID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Communication-block flag. It is a Boolean like Individual, and design mode returns False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Me.Debtor_DebtorLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim _Dsc As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", _Dsc) = False Then
                'Default user value to use in that case
                _Dsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return _Dsc
        End Get
    End Property

    ''' <summary>
    ''' As with Individual, every path through the ProcessInRun branch returns True, so only Hidden
    ''' or an unmatched result hides this flag.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessInRun
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#End Region

End Class
