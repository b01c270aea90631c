' Exposes one debtor lookup record to bound views through a value, a label and a visibility flag
' per field, and for some fields a formatted text. Every value getter reads LKDebtorModel. When
' design mode is flagged or no model is set, it returns a placeholder instead. Labels, formatted
' text and visibility first ask the inherited per-user rule methods, and use built-in defaults
' only when no rule answers. GetItem fills LKDebtorModel through DebtorProxy. The first read of
' ZendevioContactModel after that starts a background lookup of the linked contact, and its result
' reaches ZendevioSignIn and ZendevioName only through property-change notifications.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.Models.ZendevioEnums

''' <summary>
''' This is a view model over one debtor lookup record. Each field has a value, an optional
''' formatted form, a label and a visibility flag, and all of them are driven by per-user rules
''' keyed by the field's name. It also fetches the linked Zendevio contact's sign-in and name in the
''' background, and records when that lookup fails for lack of a connection.
''' </summary>
Public Class LKDebtorViewModel
Inherits LKBaseViewModel
Implements ILKDebtorViewModel


    ''' <summary>
    ''' Holds the record every value getter reads from. While it is Nothing, each getter returns its
    ''' placeholder. The Zendevio lookup also will not start, because the ZendevioContactModel
    ''' getter requires this to be set.
    ''' </summary>
    Public Property LKDebtorModel As LKDebtorModel Implements ILKDebtorViewModel.LKDebtorModel


    '' Model Properties 

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Each model-backed getter uses this guard, so views can bind before a record loads
            ' without dereferencing a missing model.
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDebtorModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Debtor has no value property of its own in this class, so it serves only as a label and
    ''' visibility key, for example for a group heading.
    ''' </summary>
    Public ReadOnly Property Debtor_Label As String
        Get
            ' ruleLabel is filled by UserGetLabelDsc and used only when that call returns True.
            ' Otherwise the fallback lookup supplies the text.
            Dim ruleLabel As String = ""

            ' Each _Label property follows this order: a per-user rule label first, then
            ' EnsembleViewModel.GetTextString with the field key and an English default.
            If Me.UserGetLabelDsc("Debtor", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get

            ' With no single value to test, VisibleIfRequired shows this entry just as
            ' AlwaysVisible does. Only NotVisible or a value outside the three listed cases hides
            ' it.
            Select Case Me.UserCodeCheckVisibility("Debtor")

                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.VisibleIfRequired
                    Return True
                ' Any rule result other than the three listed falls here, so an unrecognised rule
                ' hides the field rather than showing it.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''AccountNo - AccountNo
    Public ReadOnly Property AccountNo As String Implements ILKDebtorViewModel.AccountNo
        Get
            ' The bracketed placeholder names the field, so a designer preview shows which binding
            ' each box holds.
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(AccountNo Value)"
            Else
                Return LKDebtorModel.AccountNo
            End If
        End Get
    End Property

    Public ReadOnly Property AccountNo_Label As String
        Get
            Dim ruleLabel As String = ""

            ' The key passed to the rule lookup matches the property name, so renaming a property
            ' without changing this string breaks the per-user rule match.
            If Me.UserGetLabelDsc("AccountNo", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("AccountNo", "Account No")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property AccountNo_Visible As Boolean
    Get

        ' Visibility is decided per call from the current rule and value, so it follows any change
        ' to either as soon as the view re-reads it.
        Select Case Me.UserCodeCheckVisibility("AccountNo")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' In Visual Basic, comparing a String with "" using = is also True for Nothing, so
                ' both a missing and an empty account number hide the field under
                ' VisibleIfRequired.
                If AccountNo = "" Then
                    Return False
                Else
                    Return True
                End If
            ' Unrecognised rule results hide the field, as in the other _Visible properties.
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''DebtorStatus - Debtor Status
    Public ReadOnly Property DebtorStatus As String Implements ILKDebtorViewModel.DebtorStatus
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' The design placeholder is a mapped code, so DebtorStatus_Formatted shows the
                ' word Closed in the designer instead of empty text.
                Return "C"
            Else
                Return LKDebtorModel.DebtorStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status code into a word unless a per-user rule supplies its own
    ''' formatted text.
    ''' </summary>
    Public ReadOnly Property DebtorStatus_Formatted() As String
    Get
        Dim ruleFormat As String = ""

        ' A rule answer wins outright, and the built-in mapping below runs only when
        ' UserGetFormattedValue returns False.
        If Me.UserGetFormattedValue("DebtorStatus", ruleFormat) = False Then

            ' A missing status gives empty text rather than reaching the Select Case.
            If DebtorStatus Is Nothing = True Then
                Return ""
            End If

            Select Case DebtorStatus

                    ' Three codes are mapped: C gives Closed, H gives Held and N gives Normal. Any
                    ' other code, for example X, gives empty text.
                    Case "C"
                        Return "Closed"
                    Case "H"
                        Return "Held"
                    Case "N"
                        Return "Normal"
                    Case Else
                        Return ""
                End Select

        Else

            Return ruleFormat

        End If

    End Get
        End Property


    Public ReadOnly Property DebtorStatus_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("DebtorStatus", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property DebtorStatus_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("DebtorStatus")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' This tests the raw code, not the formatted word. An unmapped code such as X
                ' therefore keeps the field visible even though DebtorStatus_Formatted shows
                ' nothing.
                If DebtorStatus = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''DebtAllowance - Debt Allowance
    Public ReadOnly Property DebtAllowance As Boolean Implements ILKDebtorViewModel.DebtAllowance
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' False is the design placeholder for this flag and also the value when no record
                ' is loaded.
                Return False
            Else
                Return LKDebtorModel.DebtAllowance
            End If
        End Get
    End Property

    Public ReadOnly Property DebtAllowance_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("DebtAllowance", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property DebtAllowance_Visible As Boolean
    Get

        ' Like the other Boolean fields, this one has no empty state, so VisibleIfRequired counts
        ' False as a value and shows the field.
        Select Case Me.UserCodeCheckVisibility("DebtAllowance")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                Return True
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''DebtAllowanceDate - Debt Allowance Date
    Public ReadOnly Property DebtAllowanceDate As Date? Implements ILKDebtorViewModel.DebtAllowanceDate
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' The placeholder date is built from its year, month and day, so no culture is
                ' involved. It is used only for the designer or when no record is loaded.
                Return New Date(2000, 1, 1)
            Else

                ' The nullable value passes through unchanged. A missing date keeps HasValue
                ' False, which both DebtAllowanceDate_Formatted and DebtAllowanceDate_Visible
                ' test.
                If LKDebtorModel.DebtAllowanceDate.HasValue = True Then
                    Return LKDebtorModel.DebtAllowanceDate
                Else
                    Return Nothing
                End If

            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives the allowance date as display text, preferring a per-user rule format over the
    ''' built-in pattern.
    ''' </summary>
    Public ReadOnly Property DebtAllowanceDate_Formatted() As String
    Get
        Dim ruleFormat As String = ""

        ' The built-in pattern is tried only when no rule answered. A rule answer is returned by
        ' the final line.
        If Me.UserGetFormattedValue("DebtAllowanceDate", ruleFormat) = False Then

            If DebtAllowanceDate.HasValue = True Then
                ' The pattern gives a two-digit day, the culture's abbreviated month name and a
                ' two-digit year, separated by hyphens. The month text follows CurrentUICulture,
                ' not CurrentCulture.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DebtAllowanceDate)
            End If

        End If

        ' This line is reached when a rule answered, or when no rule answered and there is no
        ' date. The result is then whatever ruleFormat holds after the rule call.
        Return ruleFormat

    End Get
        End Property

    Public ReadOnly Property DebtAllowanceDate_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("DebtAllowanceDate", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property DebtAllowanceDate_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("DebtAllowanceDate")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A date field has no empty string, so VisibleIfRequired hides it only when the
                ' nullable holds no value.
                If DebtAllowanceDate.HasValue = False Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''DebtAllowanceNotes - Debt Allowance Notes
    Public ReadOnly Property DebtAllowanceNotes As String Implements ILKDebtorViewModel.DebtAllowanceNotes
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' The notes field follows the same pattern: a bracketed placeholder without a
                ' record, otherwise the model's text passed through unchanged.
                Return "(DebtAllowanceNotes Value)"
            Else
                Return LKDebtorModel.DebtAllowanceNotes
            End If
        End Get
    End Property

    Public ReadOnly Property DebtAllowanceNotes_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("DebtAllowanceNotes", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property DebtAllowanceNotes_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("DebtAllowanceNotes")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A Nothing or empty note hides the field under VisibleIfRequired, because the =
                ' "" comparison treats both alike.
                If DebtAllowanceNotes = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''DDSortCode - DDSort Code
    Public ReadOnly Property DDSortCode As String Implements ILKDebtorViewModel.DDSortCode
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' The sort code is shown as stored. No formatting or grouping is applied here.
                Return "(DDSortCode Value)"
            Else
                Return LKDebtorModel.DDSortCode
            End If
        End Get
    End Property

    Public ReadOnly Property DDSortCode_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("DDSortCode", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property DDSortCode_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("DDSortCode")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' An empty or missing sort code hides the field only under VisibleIfRequired.
                ' AlwaysVisible still shows an empty box.
                If DDSortCode = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''DDAccountNo - DDAccount No
    Public ReadOnly Property DDAccountNo As String Implements ILKDebtorViewModel.DDAccountNo
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(DDAccountNo Value)"
            Else
                ' The account number is passed through as stored. No masking is applied in this
                ' class.
                Return LKDebtorModel.DDAccountNo
            End If
        End Get
    End Property

    Public ReadOnly Property DDAccountNo_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("DDAccountNo", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property DDAccountNo_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("DDAccountNo")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' Same empty test as the other string fields. Nothing and "" both count as empty.
                If DDAccountNo = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''DDAccountName - DDAccount Name
    Public ReadOnly Property DDAccountName As String Implements ILKDebtorViewModel.DDAccountName
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(DDAccountName Value)"
            Else
                ' The account name is passed through as stored.
                Return LKDebtorModel.DDAccountName
            End If
        End Get
    End Property

    Public ReadOnly Property DDAccountName_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("DDAccountName", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property DDAccountName_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("DDAccountName")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A Nothing or empty account name hides the field under VisibleIfRequired.
                If DDAccountName = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''DDAmount - DDAmount
    Public ReadOnly Property DDAmount As Decimal Implements ILKDebtorViewModel.DDAmount
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' A non-zero placeholder keeps DDAmount_Visible True in the designer and gives
                ' DDAmount_Formatted a currency sample to show.
                Return 1
            Else
                Return LKDebtorModel.DDAmount
            End If
        End Get
    End Property

    Public ReadOnly Property DDAmount_Formatted() As String
    Get
        Dim ruleFormat As String = ""

        If Me.UserGetFormattedValue("DDAmount", ruleFormat) = False Then
            ' The "c" format is applied with no culture argument, so it follows CurrentCulture,
            ' while the date fields use CurrentUICulture. For example, 12.5 under en-GB gives
            ' £12.50.
            Return String.Format("{0:c}", DDAmount)
        Else
            Return ruleFormat
        End If

    End Get
    End Property

    Public ReadOnly Property DDAmount_Label As String
    Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("DDAmount", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
            Else
                Return ruleLabel
            End If
        End Get
    End Property

    Public ReadOnly Property DDAmount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DDAmount")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.VisibleIfRequired
                    ' Only an exact zero hides the amount under VisibleIfRequired. A negative
                    ' amount stays visible.
                    If DDAmount = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''DDRef - DDRef
    Public ReadOnly Property DDRef As String Implements ILKDebtorViewModel.DDRef
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(DDRef Value)"
            Else
                ' The reference is passed through as stored.
                Return LKDebtorModel.DDRef
            End If
        End Get
    End Property

    Public ReadOnly Property DDRef_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("DDRef", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("DDRef", "DDRef")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property DDRef_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("DDRef")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' An empty or Nothing reference hides the field under VisibleIfRequired.
                If DDRef = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''DDStartDate - DDStart Date
    Public ReadOnly Property DDStartDate As Date? Implements ILKDebtorViewModel.DDStartDate
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return New Date(2000, 1, 1)
            Else

                ' As with the other dates, a missing start date stays Nothing, so the formatted
                ' text and the visibility test both see no value.
                If LKDebtorModel.DDStartDate.HasValue = True Then
                    Return LKDebtorModel.DDStartDate
                Else
                    Return Nothing
                End If

            End If
        End Get
    End Property

    Public ReadOnly Property DDStartDate_Formatted() As String
    Get
        Dim ruleFormat As String = ""

        If Me.UserGetFormattedValue("DDStartDate", ruleFormat) = False Then

            If DDStartDate.HasValue = True Then
                ' Uses the same pattern and CurrentUICulture as the allowance date, so the two
                ' fields display consistently.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DDStartDate)
            End If

        End If

        ' When a rule answered, or no rule answered and there is no start date, the text held in
        ' ruleFormat after the rule call is returned.
        Return ruleFormat

    End Get
        End Property

    Public ReadOnly Property DDStartDate_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("DDStartDate", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property DDStartDate_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("DDStartDate")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' The start date is hidden under VisibleIfRequired only when the nullable is
                ' empty.
                If DDStartDate.HasValue = False Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''GiftAidAgreementDate - Gift Aid Agreement Date
    Public ReadOnly Property GiftAidAgreementDate As Date? Implements ILKDebtorViewModel.GiftAidAgreementDate
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return New Date(2000, 1, 1)
            Else

                ' The agreement date is passed through as a nullable. Nothing means no agreement
                ' date is recorded.
                If LKDebtorModel.GiftAidAgreementDate.HasValue = True Then
                    Return LKDebtorModel.GiftAidAgreementDate
                Else
                    Return Nothing
                End If

            End If
        End Get
    End Property

    Public ReadOnly Property GiftAidAgreementDate_Formatted() As String
    Get
        Dim ruleFormat As String = ""

        If Me.UserGetFormattedValue("GiftAidAgreementDate", ruleFormat) = False Then

            If GiftAidAgreementDate.HasValue = True Then
                ' Formats with the same two-digit day, abbreviated month and two-digit year
                ' pattern as the other dates, following CurrentUICulture.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GiftAidAgreementDate)
            End If

        End If

        Return ruleFormat

    End Get
        End Property

    Public ReadOnly Property GiftAidAgreementDate_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("GiftAidAgreementDate", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property GiftAidAgreementDate_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("GiftAidAgreementDate")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' Hidden under VisibleIfRequired only when no agreement date is present.
                If GiftAidAgreementDate.HasValue = False Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''ContactName - Contact Name
    Public ReadOnly Property ContactName As String Implements ILKDebtorViewModel.ContactName
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                ' ContactName is also the display, full and sort name for a record that is not an
                ' individual. See FullName, SortName and GetDisplayName.
                Return LKDebtorModel.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("ContactName", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("ContactName")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty contact name hides this field under VisibleIfRequired.
                If ContactName = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''Individual - Individual
    Public ReadOnly Property Individual As Boolean Implements ILKDebtorViewModel.Individual
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return False
            Else
                ' This flag decides whether name properties are built from Title, FirstName and
                ' LastName or taken from ContactName.
                Return LKDebtorModel.Individual
            End If
        End Get
    End Property

    Public ReadOnly Property Individual_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("Individual", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("Individual", "Individual")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property Individual_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("Individual")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            ' As with the other Boolean fields, VisibleIfRequired shows the flag whatever its
            ' value.
            Case CheckVisibilityEnum.VisibleIfRequired
                Return True
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''ContactCategory - Contact Category
    Public ReadOnly Property ContactCategory As Integer Implements ILKDebtorViewModel.ContactCategory
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' The placeholder is non-zero, so ContactCategory_Visible stays True in the
                ' designer under VisibleIfRequired.
                Return 1
            Else
                Return LKDebtorModel.ContactCategory
            End If
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("ContactCategory", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property ContactCategory_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("ContactCategory")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' Zero counts as no category, so it hides the field under VisibleIfRequired. Any
                ' other integer, including a negative one, shows it.
                If ContactCategory = 0 Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''Title - Title
    Public ReadOnly Property Title As String Implements ILKDebtorViewModel.Title
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(Title Value)"
            Else
                ' Title is used by FullName only, not by GetDisplayName, GetAbbrv or SortName.
                Return LKDebtorModel.Title
            End If
        End Get
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("Title", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("Title", "Title")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property Title_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("Title")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty title hides this field under VisibleIfRequired.
                If Title = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''FirstName - First Name
    Public ReadOnly Property FirstName As String Implements ILKDebtorViewModel.FirstName
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                ' FirstName feeds FullName, SortName, GetDisplayName and GetAbbrv when Individual
                ' is True.
                Return LKDebtorModel.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("FirstName", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("FirstName", "First Name")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("FirstName")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty first name hides this field under VisibleIfRequired.
                If FirstName = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''LastName - Last Name
    Public ReadOnly Property LastName As String Implements ILKDebtorViewModel.LastName
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(LastName Value)"
            Else
                ' LastName leads SortName and ends FullName and GetDisplayName for individuals.
                Return LKDebtorModel.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("LastName", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("LastName", "Last Name")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property LastName_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("LastName")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty last name hides this field under VisibleIfRequired.
                If LastName = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''AddressLine1 - Address Line 1
    Public ReadOnly Property AddressLine1 As String Implements ILKDebtorViewModel.AddressLine1
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(AddressLine1 Value)"
            Else
                ' Address lines are passed through as stored. No joining or trimming is done in
                ' this class.
                Return LKDebtorModel.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("AddressLine1", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property AddressLine1_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("AddressLine1")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty first address line hides the field under VisibleIfRequired.
                If AddressLine1 = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''AddressLine2 - Address Line 2
    Public ReadOnly Property AddressLine2 As String Implements ILKDebtorViewModel.AddressLine2
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(AddressLine2 Value)"
            Else
                ' The second address line is passed through as stored.
                Return LKDebtorModel.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("AddressLine2", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property AddressLine2_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("AddressLine2")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty second address line hides the field under VisibleIfRequired.
                If AddressLine2 = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''Town - Town
    Public ReadOnly Property Town As String Implements ILKDebtorViewModel.Town
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(Town Value)"
            Else
                ' The town is passed through as stored.
                Return LKDebtorModel.Town
            End If
        End Get
    End Property

    Public ReadOnly Property Town_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("Town", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("Town", "Town")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property Town_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("Town")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty town hides the field under VisibleIfRequired.
                If Town = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''County - County
    Public ReadOnly Property County As String Implements ILKDebtorViewModel.County
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(County Value)"
            Else
                ' The county is passed through as stored.
                Return LKDebtorModel.County
            End If
        End Get
    End Property

    Public ReadOnly Property County_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("County", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("County", "County")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property County_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("County")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty county hides the field under VisibleIfRequired.
                If County = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''PostCode - Post Code
    Public ReadOnly Property PostCode As String Implements ILKDebtorViewModel.PostCode
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(PostCode Value)"
            Else
                ' The post code is passed through as stored, with no spacing or case changes.
                Return LKDebtorModel.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property PostCode_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("PostCode", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property PostCode_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("PostCode")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty post code hides the field under VisibleIfRequired.
                If PostCode = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''Email - Email
    Public ReadOnly Property Email As String Implements ILKDebtorViewModel.Email
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(Email Value)"
            Else
                ' Email is the record's own address and is separate from ZendevioSignIn, which
                ' comes from the linked contact.
                Return LKDebtorModel.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("Email", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("Email", "Email")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property Email_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("Email")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty email hides the field under VisibleIfRequired.
                If Email = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''Mobile1 - Mobile 1
    Public ReadOnly Property Mobile1 As String Implements ILKDebtorViewModel.Mobile1
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(Mobile1 Value)"
            Else
                ' The mobile number is passed through as stored.
                Return LKDebtorModel.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("Mobile1", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property Mobile1_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("Mobile1")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty mobile number hides the field under VisibleIfRequired.
                If Mobile1 = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''LandLine1 - Land Line 1
    Public ReadOnly Property LandLine1 As String Implements ILKDebtorViewModel.LandLine1
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(LandLine1 Value)"
            Else
                ' The land line is passed through as stored.
                Return LKDebtorModel.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property LandLine1_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("LandLine1", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property LandLine1_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("LandLine1")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' A missing or empty land line hides the field under VisibleIfRequired.
                If LandLine1 = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''ZendevioContactID - Zendevio Contact ID
    Public ReadOnly Property ZendevioContactID As Guid? Implements ILKDebtorViewModel.ZendevioContactID
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' The design placeholder holds a value, so HasValue is True in the designer.
                ' ZendevioSignIn_Visible and ZendevioName_Visible then show True there.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' A missing link stays Nothing. This is the test the ZendevioContactModel getter
                ' and GetZendevioDetails use to decide whether any lookup is made.
                If LKDebtorModel.ZendevioContactID.HasValue = True Then
                    Return LKDebtorModel.ZendevioContactID
                Else
                    Return Nothing
                End If

            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("ZendevioContactID", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property ZendevioContactID_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("ZendevioContactID")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' Hidden under VisibleIfRequired only when the record has no linked contact.
                If ZendevioContactID.HasValue = False Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''BlockAllCommunication - Block All Communication
    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKDebtorViewModel.BlockAllCommunication
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return False
            Else
                ' The record's communication block flag is passed through. Nothing in this class
                ' acts on it.
                Return LKDebtorModel.BlockAllCommunication
            End If
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("BlockAllCommunication", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("BlockAllCommunication")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' As with the other Boolean fields, VisibleIfRequired shows this flag whether it
                ' is True or False.
                Return True
            Case Else
                Return False
        End Select

    End Get
    End Property

    ''Archive - Archive
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' This overrides the base class's Archive property, so base-class logic that reads
            ' Archive sees the loaded record's value.
            If Bootstrapper.isDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return False
            Else
                Return LKDebtorModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim ruleLabel As String = ""

            If Me.UserGetLabelDsc("Archive", ruleLabel) = False Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            Else
                Return ruleLabel
            End If

        End Get

    End Property

    Public ReadOnly Property Archive_Visible As Boolean
    Get

        Select Case Me.UserCodeCheckVisibility("Archive")

            Case CheckVisibilityEnum.NotVisible
                Return False
            Case CheckVisibilityEnum.AlwaysVisible
                Return True
            Case CheckVisibilityEnum.VisibleIfRequired
                ' The archive flag is shown under VisibleIfRequired whatever its value.
                Return True
            Case Else
                Return False
        End Select

    End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get

            ' The abbreviation comes from the name parts first. DisplayName is consulted only if
            ' that gives "".
            Dim abbrv As String = GetAbbrv()

            If abbrv = "" Then

                ' For example, an organisation whose ContactName is empty falls back to an
                ' abbreviation of DisplayName, which then comes from AccountNo.
                abbrv = CoreFunctions.GetAbbreviation(DisplayName)

            End If

            Return abbrv

        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get

            ' GetDisplayName supplies the text. For an individual it always contains at least the
            ' separating space, so the fallback below can trigger only for records that are not
            ' individuals.
            Dim displayText As String = GetDisplayName()

            If displayText = "" Then

                ' Only an empty or Nothing ContactName on a record that is not an individual
                ' reaches this, which gives the account number as the display text.
                displayText = AccountNo

            End If

            Return displayText


        End Get
    End Property


    ''' <summary>
    ''' Builds the longest form of the name. For individuals it joins Title, FirstName and LastName
    ''' with single spaces between the parts that are present.
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get

            If Individual = True Then

                Dim dispName As String = Title

                ' An empty first name adds nothing, so no double space appears. Title T with first
                ' name F gives "T F".
                If FirstName <> "" Then
                    If dispName = "" Then
                        dispName = dispName & FirstName
                    Else
                        dispName = dispName & " " & FirstName
                    End If
                End If

                ' With title T, first name F and last name L the result is "T F L". With only L it
                ' is "L". A present title or first name with an empty LastName leaves a trailing
                ' space.
                If dispName = "" Then
                    dispName = LastName
                Else
                    dispName = dispName & " " & LastName
                End If

                Return dispName

            Else

                ' Records that are not individuals use ContactName unchanged, even when Title,
                ' FirstName or LastName hold values.
                Return ContactName

            End If

        End Get
    End Property

    Public ReadOnly Property SortName() As String
        Get
            If Individual = True Then

                ' The parts are joined with no separator, so last name L and first name F sort as
                ' "LF". Two people whose parts split differently can therefore produce the same
                ' key.
                Return String.Concat(LastName, FirstName)

            Else

                Return ContactName

            End If

        End Get
    End Property

    ''' <summary>
    ''' Used by DisplayName. Unlike FullName, this leaves out Title and always puts one space
    ''' between first and last name, even when one of them is empty.
    ''' </summary>
    Public Overrides Function GetDisplayName() As String

        If Individual = True Then
            ' String.Concat treats Nothing as empty, so missing name parts do not throw. Both
            ' missing gives a single space.
            Return String.Concat(FirstName, " ", LastName)
        Else
            Return ContactName
        End If

    End Function

    ''' <summary>
    ''' Used by AbbrvDsc. It abbreviates the same text GetDisplayName would build, so the two stay
    ''' consistent for the same record.
    ''' </summary>
    Public Overrides Function GetAbbrv() As String

        If Individual = True Then
            Return CoreFunctions.GetAbbreviation(String.Concat(FirstName, " ", LastName))
        Else
            Return CoreFunctions.GetAbbreviation(ContactName)
        End If

    End Function

    ''' <summary>
    ''' Reading this property is what starts the contact lookup. Writing it stores the result and
    ''' refreshes the dependent Zendevio properties.
    ''' </summary>
    Public Property ZendevioContactModel As ZendevioContactModel
        Get

            ' Both conditions must hold before a lookup starts. A record with no linked contact,
            ' or no record at all, never triggers one.
            If ZendevioContactID.HasValue = True AndAlso LKDebtorModel IsNot Nothing Then

                ' The load starts at most once per instance, because GetZendevioDetails sets
                ' ZendevioLoaded before its first Await. The getter does not wait for it. The
                ' first read returns Nothing, and the loaded model arrives later through the
                ' setter's change notifications.
                If ZendevioLoaded = False Then
                    ' The lookup runs on the thread pool and is not awaited, so the getter returns
                    ' at once with the current, usually empty, backing value.
                    Task.Run(Async Function()

                                 Await GetZendevioDetails()

                             End Function)

                End If
            End If

            ' Returns only what has been stored so far. Nothing means either the lookup has not
            ' finished or it failed.
            Return m_ZendevioContactModel
        End Get
        Set(value As ZendevioContactModel)
            ' ChangePropertyValue updates the backing field. The notifications below are raised
            ' only when it reports a change, so assigning the same model twice raises nothing.
            If ChangePropertyValue(m_ZendevioContactModel, value, "") = True Then
                RaisePropertyChanged("ZendevioContactModel")
                ' The sign-in and name properties read through this model, so they are notified
                ' here as well. Otherwise bound views would keep their empty text after the lookup
                ' finished.
                RaisePropertyChanged("ZendevioSignIn")
                RaisePropertyChanged("ZendevioSignIn_Visible")
                RaisePropertyChanged("ZendevioName")
                RaisePropertyChanged("ZendevioName_Visible")

            End If
        End Set
    End Property

    Public Property ZendevioSignIn() As String
        Get

            ' Reading ZendevioContactModel here can itself start the background lookup. Until it
            ' completes, this returns "" when online, or the offline text once a missing
            ' connection has been recorded.
            If ZendevioContactModel Is Nothing = True Then
                ' The offline text appears only after GetZendevioDetails has recorded a missing
                ' connection. While the lookup is pending, the empty text is shown.
                If ZendevioNotAvailable = True Then
                    Return "Not Available Offline"
                Else
                    Return ""
                End If
            Else
                ' Once loaded, the model's EmailSignIn is shown as is, with no prefix.
                Return ZendevioContactModel.EmailSignIn
            End If
        End Get
        Set(value As String)
            ' Nothing is written until the contact model has loaded. After that it writes
            ' straight into the model's EmailSignIn.
            If ZendevioContactModel IsNot Nothing AndAlso ChangePropertyValue(ZendevioContactModel.EmailSignIn, value, "") = True Then
                ' Both the value and its visibility flag are notified, although the visibility
                ' depends only on ZendevioContactID.
                RaisePropertyChanged("ZendevioSignIn")
                RaisePropertyChanged("ZendevioSignIn_Visible")
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioSignIn_Visible() As Boolean
        Get
            ' Visibility depends only on whether a contact is linked, not on whether the lookup
            ' succeeded. The field therefore shows empty or offline text while loading or after a
            ' failure.
            If ZendevioContactID.HasValue = False Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioSignIn_Label() As String
        Get
            ' The label goes through Language.GetLanguageString rather than the per-user rule
            ' lookup used for the record's own fields.
            Return Language.GetLanguageString("ZendevioSignIn_Label", "Zendevio Sign In")
        End Get
    End Property

    Public Property ZendevioName() As String
        Get

            ' Reading ZendevioContactModel here can start the background lookup, just as reading
            ' it from ZendevioSignIn can.
            If ZendevioContactModel Is Nothing = True Then

                If ZendevioNotAvailable = True Then
                    Return "Not Available Offline"
                Else
                    Return ""
                End If
            Else
                ' The stored name is shown with a leading "@". A model name of abc gives @abc, and
                ' a Nothing name gives just @.
                Return "@" & ZendevioContactModel.ZendevioName
            End If
        End Get
        Set(value As String)
            ' Nothing is written until the contact model has loaded. The value is stored without the
            ' "@" that the getter adds, so setting "abc" or "@abc" makes the getter return "@abc".
            If value IsNot Nothing AndAlso value.StartsWith("@", StringComparison.Ordinal) Then
                ' Only one leading "@" is removed, so setting @@abc stores @abc and the getter
                ' then shows @@abc.
                value = value.Substring(1)
            End If
            ' If the contact has not loaded yet, the stripped value is discarded and no
            ' notification is raised.
            If ZendevioContactModel IsNot Nothing AndAlso ChangePropertyValue(ZendevioContactModel.ZendevioName, value, "") = True Then
                RaisePropertyChanged("ZendevioName")
                RaisePropertyChanged("ZendevioName_Visible")
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioName_Visible() As Boolean
        Get
            ' Like ZendevioSignIn_Visible, this depends only on whether a contact is linked.
            If ZendevioContactID.HasValue = False Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioName_Label() As String
        Get
            ' This label also comes from Language.GetLanguageString with an English default, not
            ' from the per-user rules.
            Return Language.GetLanguageString("ZendevioName_Label", "Zendevio Name")
        End Get
    End Property

    ''' <summary>
    ''' These three fields hold the Zendevio lookup state. Loaded means a lookup has started, and
    ''' NotAvailable means the last attempt found no connection.
    ''' </summary>
    Private ZendevioLoaded As Boolean = False
    ''' <summary>
    ''' Set only by GetZendevioDetails. It becomes True when a lookup reports no internet connection
    ''' and False after a successful lookup.
    ''' </summary>
    Private ZendevioNotAvailable As Boolean = False
    ''' <summary>
    ''' Backing store for ZendevioContactModel. GetZendevioDetails writes it through the property
    ''' setter, so the change notifications fire.
    ''' </summary>
    Private m_ZendevioContactModel As ZendevioContactModel

    ''' <summary>
    ''' Fetches the linked contact through ZendevioADProxy. On success it stores the contact through
    ''' the ZendevioContactModel setter. On a connection failure it records the offline state and
    ''' notifies the views.
    ''' </summary>
    Private Async Function GetZendevioDetails() As Task

        ' This is set before the first Await so that reads of ZendevioContactModel made while the
        ' lookup is in flight do not start a second one. It is never reset. A lookup that fails
        ' while the connection is up is not retried, and the sign-in and name stay empty.
        ZendevioLoaded = True

        Dim serverReply As New ServerReplyContext

        ' The link is read again here rather than passed in, so the lookup uses the value current
        ' when this method runs.
        If ZendevioContactID.HasValue = True Then

            Dim zendevioProxy As New ZendevioADProxy

            ' The contact is requested with the CurrentPermissions read option, and the call is
            ' awaited off the thread that read the getter.
            Dim results = Await zendevioProxy.GetUserByIDAsync(ZendevioContactID.Value, ZendevioContactReadEnum.CurrentPermissions)

            If results.Success = True Then

                ' Assigning through the property, not the backing field, is what raises the
                ' notifications that update bound sign-in and name fields.
                ZendevioContactModel = results.Model
                ' Clears any offline state recorded earlier in this instance, so the getters show
                ' the loaded values rather than the offline text.
                ZendevioNotAvailable = False

            Else

                ' Only a missing connection is recorded. Any other failure leaves both flags
                ' unchanged, so the views keep showing empty text.
                If results.InternetConnection = False Then
                    ZendevioNotAvailable = True
                    ' These notifications are raised by hand because ZendevioContactModel has not
                    ' changed, so its setter would raise nothing. Without them, bound views would
                    ' keep showing the empty text instead of "Not Available Offline".
                    RaisePropertyChanged("ZendevioSignIn")
                    RaisePropertyChanged("ZendevioSignIn_Visible")
                    RaisePropertyChanged("ZendevioName")
                    RaisePropertyChanged("ZendevioName_Visible")
                End If

            End If

        End If

    End Function

    ''' <summary>
    ''' Loads one debtor lookup record by ID into LKDebtorModel. A failed call returns the proxy's
    ''' reply converted to a ServerReplyContext and leaves any previously loaded model in place.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim proxy As New DebtorProxy
        ' The second argument is passed to the proxy as False. Its effect lies inside DebtorProxy.
        Dim results = Await proxy.DebtorLookupItemAsync(ID, False)

        ' On failure this returns before LKDebtorModel is touched, so the view model keeps showing
        ' the previous record or the placeholders.
        If results.Success = False Then
            Return results.ToServerReplyContext
        End If

        ' This assignment raises no change notification from this class, so bound views see the
        ' new values only when they re-read. ZendevioLoaded is not reset either, so a lookup
        ' already run for an earlier record is not repeated for this one.
        LKDebtorModel = results.Model
        ' Success is reported with a new ServerReplyContext rather than with the proxy's own
        ' reply.
        Return New ServerReplyContext

    End Function


    '' Display Properties
    Public ReadOnly Property Name_Label() As String
    Get
        ' A fixed display label, looked up by key with an English default. It does not depend on
        ' the loaded record or on per-user rules.
        Return Language.GetLanguageString("Name_Label", "Name :")
    End Get
    End Property

    Public ReadOnly Property FullName_Label() As String
        Get
            ' The label for FullName, looked up the same way. The per-user label rules used by the
            ' record's own fields are not consulted.
            Return Language.GetLanguageString("FullName_Label", "Full Name :")
        End Get
    End Property




End Class
