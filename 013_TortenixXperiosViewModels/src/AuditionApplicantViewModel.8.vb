' Exposes read-only, display-ready values for one debtor record to a view, with four kinds of
' property for most fields: a raw value, an optional `_Formatted` text, a `_Label` caption and a
' `_Visible` flag. Every raw value reads through the `Debtor_DebtorLK` lookup object, or returns a
' fixed sample when `Bootstrapper.IsDesignMode` is set, so designers can lay out a form without
' data. Each `_Formatted`, `_Label` and `_Visible` getter first asks a user-code hook
' (`UserGetFormattedValue`, `UserGetLabelDsc`, `UserCodeCheckVisibility`), keyed by the field's
' property name. Only when that hook declines does the getter fall back to its built-in
' formatting, language lookup or view-mode rule. The getters hold no state of their own and can be
' read in any order.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModel

#Region "Debtor"
    ''' <summary>
    ''' Visibility for the scheduled-payments field. It follows the same three-way rule as the other
    ''' `_Visible` getters, with a value of 0 counting as empty.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            ' The user-code hook is asked first and wins outright. `Hide` and `Show` force the
            ' result, whatever the mode or data, and only `Notspecified` lets the built-in rule
            ' below decide.
            Select Case UserCodeCheckVisibility(NameOf(Debtor_ScheduledPayments))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read-only View mode an empty field is hidden so the form does not show
                    ' blank entries. In any other view mode the field stays visible so the user
                    ' can see and fill it.
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        If Debtor_ScheduledPayments = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Any hook result outside the three known members hides the field, so an
                ' unexpected enum value never shows it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Tags the property with the table and column it maps to. The rest of the framework can then
    ''' tie this read-only value to its underlying column.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            ' Design mode short-circuits before the lookup is touched. The designer therefore gets
            ' a fixed sample date even when no debtor is loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            ' The null-conditional makes the result Nothing, not an exception, when no debtor
            ' lookup is loaded. The `_Formatted` and `_Visible` getters below treat that Nothing
            ' as empty.
            Return Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property

    ''' <summary>
    ''' Text form of the last invoice date. It is empty when there is no date and the hook supplies
    ''' nothing.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim _ReturnValue As String = ""
            ' If the hook returns True, the built-in formatting is skipped and `_ReturnValue` is
            ' returned as it stands after the call. This lets user code replace the date format
            ' for this one field.
            If Me.UserGetFormattedValue(NameOf(Debtor_LastInvoiceDate), _ReturnValue) = False Then
                If Debtor_LastInvoiceDate.HasValue = True Then
                    ' The nullable date is passed to `String.Format`, which receives the boxed
                    ' underlying Date because `HasValue` was checked first. The pattern gives a
                    ' two-digit day, the UI culture's abbreviated month name and a two-digit year,
                    ' separated by hyphens. The month text therefore changes with
                    ' `CurrentUICulture`.
                    _ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
                End If
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the last invoice date. The user-code hook can override it, and otherwise it
    ''' comes from the language table.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_LastInvoiceDate), _ReturnValue) = False Then
                ' The first argument is the language-table key and the second is the default text
                ' passed with it.
                _ReturnValue = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the last invoice date, where "empty" means the nullable date has no value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_LastInvoiceDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' A missing date hides the field only in View mode. A loaded debtor with
                        ' no invoice yet, or no debtor at all, both count as missing here.
                        If Debtor_LastInvoiceDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same column tagging as the other dates, here for the last payment date.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            ' Returns the same fixed sample date as the invoice date in design mode.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            ' Nothing when no debtor lookup is loaded, the same as for the invoice date.
            Return Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property

    ''' <summary>
    ''' Built the same way as the invoice-date text. Because it uses the same pattern and culture,
    ''' both dates render in one style.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim _ReturnValue As String = ""
            ' A True result from the hook makes the getter return whatever text the hook left,
            ' without any date formatting.
            If Me.UserGetFormattedValue(NameOf(Debtor_LastPaymentDate), _ReturnValue) = False Then
                If Debtor_LastPaymentDate.HasValue = True Then
                    ' Formatted with the current UI culture, so the month abbreviation follows the
                    ' user's language settings.
                    _ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
                End If
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup. Only the language key differs from the invoice-date label.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_LastPaymentDate), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the last payment date.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_LastPaymentDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' In View mode, no payment date means the field is hidden unless the hook
                        ' said `Show`.
                        If Debtor_LastPaymentDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' `MaxLength` 1 reflects that the status is stored as a single-character code. The
    ''' `_Formatted` getter below turns that code into readable text.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design sample "E" is a code that `_Formatted` maps, so the designer shows
                ' "Card Expired" rather than a bare letter.
                Return "E"
            End If

            ' Nothing when no debtor lookup is loaded. Both the formatter and the visibility check
            ' treat that as empty.
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status code into display text. Unlike the date fields, this getter
    ''' returns from inside the Select rather than through `_ReturnValue`.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim _ReturnValue As String = ""
            ' When the hook handles the value, the whole mapping below is skipped and the hook's
            ' text is returned at the end.
            If Me.UserGetFormattedValue(NameOf(Debtor_LastCardPaymentStatus), _ReturnValue) = False Then
                ' Guards the Select so a missing lookup yields an empty string straight away.
                If Debtor_LastCardPaymentStatus Is Nothing Then Return ""

                ' The code-to-text table is fixed here and is not passed through
                ' `XperiosLanguage`. The returned words therefore do not follow the language
                ' settings the labels use. For example, "P" gives "Pending" and "S" gives
                ' "Successful".
                Select Case Debtor_LastCardPaymentStatus
                    Case "E"
                        Return "Card Expired"
                    Case "F"
                        Return "Failed"
                    Case "P"
                        Return "Pending"
                    Case "S"
                        Return "Successful"
                    Case "X"
                        Return "Error In Process"
                    ' Any code outside E, F, P, S and X, including an empty string, shows as blank
                    ' text rather than the raw letter.
                    Case Else
                        Return ""
                End Select

            End If
            ' Only reached when the hook returned True, because every branch of the fallback
            ' returns directly.
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the card payment status, looked up with the key "LastCardPaymentStatus".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_LastCardPaymentStatus), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the status field itself, separate from the per-status flags that follow.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_LastCardPaymentStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' In Visual Basic, comparing a String that is Nothing with "" using =
                        ' gives True. This check therefore hides the field in View mode both when
                        ' the code is empty and when no debtor is loaded.
                        If Debtor_LastCardPaymentStatus = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One of five flags, one per status code the formatter knows. Each is driven only by user code
    ''' and never by the current status value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            ' A literal key is used instead of `NameOf` because no property of this name exists.
            ' User code must match this exact string to control the flag.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user-code decision the flag is shown in every view mode. Unlike the
                    ' field flags above, there is no empty-value check.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for the "F" (Failed) status, with the same hook-only rule.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            ' The user-code key is the literal "Debtor_LastCardPaymentStatus_Failed". Renaming
            ' this property does not change that key.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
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
    ''' Flag for the "P" (Pending) status, shown unless user code returns `Hide` or an unexpected
    ''' value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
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
    ''' Flag for the "S" (Successful) status. It follows the same pattern as its siblings.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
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
    ''' Flag for the "X" status. Its key spells the formatter's text "Error In Process" without
    ''' spaces.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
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
    ''' Tagged with `tblContact` although the value is read through the debtor lookup, so the tag
    ''' names a contact column, not a debtor one.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design-mode samples for text fields wrap the field name in parentheses. This
                ' makes each placeholder easy to tell apart on a layout.
                Return "(ContactName Value)"
            End If

            ' Nothing when no debtor lookup is loaded. No `_Formatted` variant exists for this
            ' field, so the view shows the raw string.
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property

    ''' <summary>
    ''' Caption for the contact name.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_ContactName), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the contact name, using the same rule as the other text fields.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_ContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' Hides the name in View mode when it is empty or Nothing, because of how
                        ' VB's = treats a Nothing string.
                        If Debtor_ContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to a contact column.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' False in design mode, so the sample matches the value shown when no debtor is
                ' loaded.
                Return False
            End If

            ' `If(..., False)` turns the nullable result of the null-conditional into a plain
            ' Boolean. A missing lookup reads as False rather than Nothing.
            Return If(Debtor_DebtorLK?.Individual, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the individual flag. Its language key and default text are the same word.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_Individual), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the individual flag.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_Individual))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so a Boolean field is never hidden for being
                    ' empty. Only a user-code `Hide` or an unexpected hook value hides it.
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Numeric category mapped to a contact column.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode shows 1, a non-zero value, so the field stays visible in a View-mode
                ' preview.
                Return 1
            End If

            ' Falls back to 0 when no lookup is loaded. The visibility rule below then treats 0 as
            ' empty.
            Return If(Debtor_DebtorLK?.ContactCategory, 0)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the contact category.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_ContactCategory), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the contact category.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_ContactCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' A category of 0 hides the field in View mode. With no debtor loaded the
                        ' value is 0 as well, so the field is hidden in that case too.
                        If Debtor_ContactCategory = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' `MaxLength` 10 for the title column.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Title Value)"
            End If

            ' Returns the title text, or Nothing when no debtor lookup is loaded.
            Return Debtor_DebtorLK?.Title
        End Get
    End Property

    ''' <summary>
    ''' Caption for the title. Its key and default are both "Title".
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_Title), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the title.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' Empty or Nothing title text hides the field in View mode only.
                        If Debtor_Title = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First-name field; `MaxLength` 30 comes from the attribute.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            End If

            ' Read straight from the lookup with no trimming or casing.
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first name.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_FirstName), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the first name.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' Hidden in View mode when blank or Nothing. In edit modes it shows so it
                        ' can be filled in.
                        If Debtor_FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last-name field, with the same length limit as the first name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            End If

            ' Nothing when no debtor lookup is loaded.
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property

    ''' <summary>
    ''' Caption for the last name.
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_LastName), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the last name.
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' Same empty-text rule as the other name fields.
                        If Debtor_LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First address line, `MaxLength` 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AddressLine1 Value)"
            End If

            ' Read from the lookup; no formatting or joining with the other address lines happens
            ' here.
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first address line.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_AddressLine1), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the first address line.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' A blank first line hides only this field. The other address lines are
                        ' judged independently.
                        If Debtor_AddressLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second address line, `MaxLength` 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AddressLine2 Value)"
            End If

            ' Nothing when no debtor lookup is loaded.
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second address line.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_AddressLine2), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the second address line.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' Commonly blank in data. In View mode a blank value hides the field
                        ' rather than leaving a gap.
                        If Debtor_AddressLine2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town field, `MaxLength` 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Town Value)"
            End If

            ' Nothing when no debtor lookup is loaded.
            Return Debtor_DebtorLK?.Town
        End Get
    End Property

    ''' <summary>
    ''' Caption for the town. Its key and default match.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_Town), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the town.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' Hidden in View mode when blank or Nothing.
                        If Debtor_Town = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County field, `MaxLength` 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(County Value)"
            End If

            ' Nothing when no debtor lookup is loaded.
            Return Debtor_DebtorLK?.County
        End Get
    End Property

    ''' <summary>
    ''' Caption for the county.
    ''' </summary>
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_County), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the county.
    ''' </summary>
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' Same empty-text rule as the other address parts.
                        If Debtor_County = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Post code field, `MaxLength` 10.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(PostCode Value)"
            End If

            ' Returned as stored, with no normalisation of spacing or case.
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property

    ''' <summary>
    ''' Caption for the post code. The default text splits the key into two words.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_PostCode), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the post code.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' Hidden in View mode when blank or Nothing.
                        If Debtor_PostCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' General email field, `MaxLength` 100.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Email Value)"
            End If

            ' Nothing when no debtor lookup is loaded.
            Return Debtor_DebtorLK?.Email
        End Get
    End Property

    ''' <summary>
    ''' Caption for the general email.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_Email), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the general email.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' Judged only on this field, so a blank general email hides even when the
                        ' finance email below is filled.
                        If Debtor_Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Separate finance email column, `MaxLength` 100.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FinanceEmail Value)"
            End If

            ' Read independently of the general email; neither falls back to the other.
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the finance email.
    ''' </summary>
    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_FinanceEmail), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return _ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the finance email.
    ''' </summary>
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_FinanceEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewType.View Then
                        ' Hidden in View mode when blank or Nothing.
                        If Debtor_FinanceEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile number field, `MaxLength` 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Mobile1 Value)"
            End If

            ' Returned as stored text, with no number formatting.
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' Caption for the mobile number. The default text adds a space before the digit in the key.
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim _ReturnValue As String = ""
            If Me.UserGetLabelDsc(NameOf(Debtor_Mobile1), _ReturnValue) = False Then
                _ReturnValue = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return _ReturnValue
        End Get
    End Property


End Class
