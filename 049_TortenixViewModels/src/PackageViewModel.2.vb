' Exposes the debtor and contact fields reached through Debtor_DebtorLK as read-only properties of
' PackageViewModel. Each field is a small group: a value, sometimes a _Formatted string, a _Label
' and usually a _Visible flag. Value getters return fixed placeholders when
' Bootstrapper.isDesignMode is set; otherwise they read through the null-conditional operator, so
' a missing lookup gives Nothing, 0 or False instead of throwing. Label and formatted getters
' first ask the UserGetLabelDsc and UserGetFormattedValue hooks, then fall back to
' EnsembleViewModel text or a standard format string. Visibility getters let
' UserCodeCheckVisibility decide, and under its default they hide empty values only in Display
' mode. Nothing is stored here, so every property is recomputed on each read and no call order is
' required.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class PackageViewModel : Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' The attribute ties this property to the DebtAllowanceNotes column of tblDebtor, with a
    ''' maximum length of 4000. Every string value property below uses the same two-step getter: a
    ''' design-mode placeholder first, then a null-safe read of the lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' Design mode returns before Debtor_DebtorLK is touched, so a designer preview shows a
            ' recognisable placeholder and needs no loaded debtor.
            If Bootstrapper.isDesignMode Then Return "(DebtAllowanceNotes Value)"
            ' If Debtor_DebtorLK is Nothing, the whole expression is Nothing rather than an
            ' exception. The _Visible getter below treats that Nothing as an empty value.
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            ' The label starts empty and is handed to UserGetLabelDsc. When that call returns
            ' True, whatever is left in strLabel after the call is returned as it stands. When it
            ' returns False, the text lookup replaces it.
            Dim strLabel As String = ""
            ' The two lookups use different keys. The override is asked for
            ' Debtor_DebtAllowanceNotes, with the Debtor_ prefix, while the fallback asks for the
            ' bare column name DebtAllowanceNotes along with an English default. Every _Label
            ' property in this class follows this key pairing.
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            ' UserCodeCheckVisibility gets the first say. DoNotShow and Show are final answers.
            ' Only UseDefault falls through to the built-in rule, which depends on ViewMode and on
            ' the value itself.
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In Display mode an empty value is hidden. In any other view mode the field
                    ' stays visible even when it is empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Visual Basic string equality treats Nothing as equal to "". So both a
                        ' blank note and a missing debtor lookup hide the field in Display mode.
                        If Debtor_DebtAllowanceNotes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Any enum result not handled above hides the field, so an unexpected value from
                ' UserCodeCheckVisibility leads to the field not being shown.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The direct debit sort code follows the notes pattern exactly. Its attribute sets a maximum
    ''' length of 8, and its override and text keys are Debtor_DDSortCode and DDSortCode.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDSortCode Value)"
            Return Debtor_DebtorLK?.DDSortCode
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim strLabel As String = ""
            ' The English default passed with the key is "DDSort Code". It is used as given
            ' together with the DDSortCode key whenever UserGetLabelDsc supplies nothing.
            If Not UserGetLabelDsc("Debtor_DDSortCode", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A sort code that is Nothing or "" is hidden in Display mode. A code of
                        ' any length, even a single space, counts as present and shows.
                        If Debtor_DDSortCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The account number shares the sort code's maximum length of 8. It also yields Nothing when
    ''' no debtor lookup is loaded.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDAccountNo Value)"
            Return Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountNo", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' As with the sort code, Display mode hides a Nothing or empty account
                        ' number, while edit-style modes keep showing the field.
                        If Debtor_DDAccountNo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The account name allows up to 60 characters. Its value, label and visibility rules are the
    ''' same as the other string fields.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDAccountName Value)"
            Return Debtor_DebtorLK?.DDAccountName
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountName", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Debtor_DDAccountName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DDAmount is a Decimal, so the attribute carries no MaxLength. The getter must turn a missing
    ''' lookup into a number, because a Decimal cannot hold Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' Design mode shows 1 rather than 0. Since zero counts as empty further down, this
            ' keeps the amount visible in Display mode previews.
            If Bootstrapper.isDesignMode Then Return 1
            ' When Debtor_DebtorLK is Nothing, the null-conditional read yields Nothing and the
            ' coalescing If substitutes 0D. Callers therefore cannot tell a missing lookup from a
            ' zero amount.
            Return If(Debtor_DebtorLK?.DDAmount, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            ' The formatted text starts empty and is offered to UserGetFormattedValue. A True
            ' result keeps whatever that call leaves in strFormattedValue.
            Dim strFormattedValue As String = ""
            ' Without an override, {0:c} formats with the current thread culture's currency rules.
            ' For example, 12.5 appears as 12.50 with that culture's currency symbol and
            ' separators.
            If Not UserGetFormattedValue("Debtor_DDAmount", strFormattedValue) Then strFormattedValue = String.Format("{0:c}", Debtor_DDAmount)
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_DDAmount", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Zero counts as empty here. In Display mode an amount of 0, including the
                        ' 0 substituted for a missing lookup, hides the field. The _Formatted text
                        ' plays no part in this decision.
                        If Debtor_DDAmount = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The direct debit reference allows up to 50 characters. It is read, labelled and shown or
    ''' hidden exactly like the other string fields.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDRef Value)"
            Return Debtor_DebtorLK?.DDRef
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_DDRef", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DDRef", "DDRef")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A Nothing or "" reference hides the field only when ViewMode is Display.
                        If Debtor_DDRef = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The start date is nullable, so a missing lookup or an unset date stays Nothing instead of
    ''' becoming a default date value.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            ' Visual Basic converts this string literal to the Date? return type when the
            ' design-mode branch runs.
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            ' Only when no override is supplied does the built-in date format below apply. A
            ' supplied override wins even if the date itself is Nothing.
            If Not UserGetFormattedValue("Debtor_DDStartDate", strFormattedValue) Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year. Month names come from CurrentUICulture, not CurrentCulture. A Nothing date
                ' skips formatting, so the result stays "".
                If Debtor_DDStartDate IsNot Nothing Then strFormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_DDStartDate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' IsNothing replaces the empty-string test used for text fields, because a
                        ' Date? is empty only when it has no value. Any actual date, however
                        ' early, counts as present.
                        If IsNothing(Debtor_DDStartDate) Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The gift aid agreement date repeats the start date's nullable value, design-mode
    ''' placeholder, dd-MMM-yy formatting and Display-mode hiding. It uses its own
    ''' Debtor_GiftAidAgreementDate override keys.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", strFormattedValue) Then
                ' The gift aid date is formatted with the same culture and pattern as the start
                ' date, so the two dates display consistently unless an override changes one of
                ' them.
                If Debtor_GiftAidAgreementDate IsNot Nothing Then strFormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A gift aid date with no value is hidden in Display mode. In other modes
                        ' the field shows with an empty formatted value.
                        If IsNothing(Debtor_GiftAidAgreementDate) Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' From here on, the attribute names tblContact instead of tblDebtor, yet every value is still
    ''' read from the same Debtor_DebtorLK object. The contact name allows up to 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_ContactName", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Display mode hides a contact name that is Nothing or "", which includes
                        ' the case where no debtor lookup is loaded.
                        If Debtor_ContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Individual is a Boolean. A missing lookup becomes False through the coalescing If, and
    ''' design mode also shows False, so the preview and a missing record look the same.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(Debtor_DebtorLK?.Individual, False)
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_Individual", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Individual", "Individual")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Under UseDefault this getter returns True regardless of ViewMode. Unlike
                    ' empty strings and zero numbers, a False flag is never hidden by the default
                    ' rule, and only UserCodeCheckVisibility can hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then Return True
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ContactCategory is an Integer. A missing lookup becomes 0 through the coalescing If, while
    ''' design mode shows 1 so the preview stays visible in Display mode.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return If(Debtor_DebtorLK?.ContactCategory, 0)
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_ContactCategory", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A category of 0 hides the field in Display mode. So a real category
                        ' numbered 0 is only shown there if UserCodeCheckVisibility returns Show.
                        If Debtor_ContactCategory = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The title allows up to 10 characters. It follows the standard string pattern, with override
    ''' key Debtor_Title and text key Title.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Title Value)"
            Return Debtor_DebtorLK?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_Title", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Title", "Title")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A Nothing or "" title is hidden in Display mode, independently of
                        ' whether the name fields beside it have values.
                        If Debtor_Title = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first name is limited to 30 characters by the attribute. It is read from the lookup like
    ''' the other contact fields.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_FirstName", strLabel) Then strLabel = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Each name part is hidden on its own. A contact with only a last name
                        ' shows no first-name field in Display mode.
                        If Debtor_FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The last name shares the 30-character limit of the first name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_LastName", strLabel) Then strLabel = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Debtor_LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first address line allows up to 50 characters, as do the second line, the town and the
    ''' county below.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine1", strLabel) Then strLabel = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Each address line decides its own visibility, so in Display mode an
                        ' address with an empty first line but a filled second line shows only the
                        ' second line.
                        If Debtor_AddressLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine2", strLabel) Then strLabel = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Debtor_AddressLine2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The town value follows the standard string pattern. It yields Nothing when there is no
    ''' debtor lookup.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Town Value)"
            Return Debtor_DebtorLK?.Town
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_Town", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Town", "Town")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Debtor_Town = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The county value follows the same pattern. Like the town, it is hidden in Display mode when
    ''' empty.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.isDesignMode Then Return "(County Value)"
            Return Debtor_DebtorLK?.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_County", strLabel) Then strLabel = EnsembleViewModel.GetTextString("County", "County")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Debtor_County = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The post code allows up to 10 characters. Display mode hides it when it is Nothing or "".
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_PostCode", strLabel) Then strLabel = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Debtor_PostCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The email address allows up to 100 characters and is read from the same debtor lookup as the
    ''' postal fields.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            Return Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Debtor_Email", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Email", "Email")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' An email that is Nothing or "" is hidden in Display mode. Other view
                        ' modes keep the field visible so it still appears when empty.
                        If Debtor_Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first mobile number allows up to 20 characters. Design mode returns its placeholder
    ''' without touching the lookup.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            ' The label starts empty and UserGetLabelDsc may fill it under the key Debtor_Mobile1.
            Dim strLabel As String = ""
            ' Without an override, the text lookup is asked for Mobile1, with "Mobile 1" passed as
            ' the English default.
            If Not UserGetLabelDsc("Debtor_Mobile1", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return strLabel
        End Get
    End Property

End Class
