' Exposes debtor contact fields and discount-code fields as read-only properties read from two
' lookup view models, each paired with a label and a visibility flag. Every value getter returns a
' fixed design-mode value while IsDesignMode is set, a default when its lookup is Nothing, and
' otherwise the lookup's own value. Labels ask the UserGetLabelDsc hook first and fall back to a
' language string. Visibility flags ask UserCodeCheckVisibility, and most of them hide an empty
' value in Details mode when the hook gives no answer. A visibility flag calls its value getter,
' which re-reads the lookup property on each call, so nothing is cached between reads.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports System.Linq.Expressions
#Region "EventDelegateViewModel"
Partial Public Class EventDelegateViewModel


#Region "Debtor Fields"

    ''' <summary>
    ''' Maps the hook's answer to a flag. Hide and Show decide outright. Notspecified hides an empty
    ''' contact name only in Details mode, so a blank field is not shown on a read-only screen. Any
    ''' other result hides the field.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            ' The key passed to the hook is the property name without its _Visible suffix, so
            ' per-field rules can be keyed by name.
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no rule from the hook, the flag depends on both ViewMode and the current
                ' value. For example, a blank name in Details gives False, and the same blank name
                ' in any other mode gives True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' VB's string equality treats Nothing as equal to "", so a missing lookup
                        ' that yields Nothing is hidden here the same way an empty string is.
                        If Debtor_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' This catches any enum value other than the three handled above and hides the
                ' field by default.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "Debtor Individual"
    ''' <summary>
    ''' The attribute ties the property to the Individual column of tblContact. The getter only
    ''' reads from the lookup and never writes to it.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            ' In design mode the lookup is not consulted at all, so designers see False without a
            ' loaded debtor.
            If IsDesignMode Then
                Return False
            Else
                ' The lookup is fetched once into a local, so the null check and the read below
                ' see the same object even if the property would return something new on a second
                ' call.
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                ' When no debtor is linked, the flag reads as False rather than throwing.
                If lk Is Nothing Then
                    Return False
                End If
                Return lk.Individual
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook supplies no label, the localised "Individual" string is used. Otherwise the
    ''' returned text is whatever the hook left in dsc.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim dsc As String = ""
            ' The hook's Boolean result decides the source of the label. The initial "" is only
            ' what dsc holds before the call.
            If UserGetLabelDsc("Debtor_Individual", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no blank state for the Details-mode test, so this flag ends up visible for
    ''' Show and for Notspecified alike.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Whatever ViewMode is, the Notspecified branch falls through to Return True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor ContactCategory"
    ''' <summary>
    ''' The category is an Integer column of tblContact, so "empty" means 0 in the visibility check
    ''' below.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' The design-time value is 1, which is non-zero, so the field stays visible when a
            ' designer previews Details mode.
            If IsDesignMode Then
                Return 1
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                ' A missing lookup gives 0, which the Details-mode visibility test treats as empty
                ' and hides.
                If lk Is Nothing Then
                    Return 0
                End If
                Return lk.ContactCategory
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "ContactCategory" language key with "Contact Category" as the second
    ''' argument when the hook gives no label.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' The rule matches the string fields, except that the empty test compares against 0 instead of
    ''' "".
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' For example, an unlinked debtor gives Debtor_ContactCategory = 0 and
                        ' hides the field in Details. A category of 3 shows it.
                        If Debtor_ContactCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor Title"
    ''' <summary>
    ''' MaxLength 10 is declared on the attribute. The getter itself does not trim or check the
    ''' length of the lookup's value.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            ' The placeholder text is non-empty, so in design mode the Details-mode check never
            ' hides the title.
            If IsDesignMode Then
                Return "(Title Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    ' Returns Nothing rather than "" when there is no lookup. The visibility check
                    ' still treats that as empty.
                    Return Nothing
                End If
                Return lk.Title
            End If
        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns False, the "Title" language key is used. When it returns True,
    ''' the hook's text replaces the default.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_Title", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Calls Debtor_Title, so each evaluation goes through IsDesignMode and the lookup again.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' A Nothing title from a missing lookup and an empty title from the lookup
                        ' both give False here.
                        If Debtor_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor FirstName"
    ''' <summary>
    ''' FirstName is declared with MaxLength 30 in tblContact, the same as LastName.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                ' Passes the lookup's FirstName through unchanged, including Nothing or an empty
                ' string.
                Return lk.FirstName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key is "FirstName" and the fallback argument is "First Name", with a space.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_FirstName", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' For Notspecified, the flag hides a blank first name in Details and always shows it in other
    ''' view modes.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Nothing and "" compare equal here, so both the no-lookup case and a
                        ' blank name hide the field.
                        If Debtor_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor LastName"
    ''' <summary>
    ''' LastName follows the same lookup pattern as FirstName, reading from the same Debtor_DebtorLK
    ''' object.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If IsDesignMode Then
                Return "(LastName Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.LastName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook can override this label per field by using the key "Debtor_LastName".
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_LastName", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the hook win over the Details-mode empty test below.
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' For example, in Details a debtor with LastName "" gives False, and one
                        ' with "Smith" gives True.
                        If Debtor_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor AddressLine1"
    ''' <summary>
    ''' AddressLine1 allows up to 50 characters according to the attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' The empty test reads Debtor_AddressLine1, not the lookup directly, so the design-mode
    ''' placeholder also counts as a value.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' A missing lookup yields Nothing, which equals "" here, so the line is
                        ' hidden in Details.
                        If Debtor_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor AddressLine2"
    ''' <summary>
    ''' AddressLine2 mirrors AddressLine1, including the 50-character limit declared on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' A blank second address line is common, and in Details mode this check hides it unless the
    ''' hook says Show.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Both an unset line and a line from a missing lookup make this comparison
                        ' True.
                        If Debtor_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor Town"
    ''' <summary>
    ''' Town is read straight from the lookup with no formatting applied.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If IsDesignMode Then
                Return "(Town Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.Town
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key and the fallback are both "Town".
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_Town", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In any view mode other than Details, the town is shown even when empty, unless the hook says
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Nothing from a missing lookup counts as empty here as well.
                        If Debtor_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor County"
    ''' <summary>
    ''' County is declared with MaxLength 50 in tblContact.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If IsDesignMode Then
                Return "(County Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.County
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook result takes priority. The "County" language string is used only when the hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_County", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Shares the Details-mode empty rule with the other address fields.
    ''' </summary>
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' For example, in Details a County of Nothing gives False and the row is
                        ' hidden.
                        If Debtor_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor PostCode"
    ''' <summary>
    ''' PostCode is declared with MaxLength 10, shorter than the other address lines.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If IsDesignMode Then
                Return "(PostCode Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.PostCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback text "Post Code" is split into two words, while the key is "PostCode".
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_PostCode", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Re-reads Debtor_PostCode on each evaluation, so a change to the linked debtor shows up
    ''' without a stored copy.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' A missing or blank postcode hides the field in Details.
                        If Debtor_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor Email"
    ''' <summary>
    ''' The general Email column is declared with MaxLength 100, the same as FinanceEmail.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If IsDesignMode Then
                Return "(Email Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.Email
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label key "Email" has the identical fallback text "Email".
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_Email", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' The email row is shown in editing modes even when blank, so the field stays reachable there.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' In Details, an email of Nothing or "" gives False.
                        If Debtor_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor FinanceEmail"
    ''' <summary>
    ''' FinanceEmail is a separate tblContact column from Email and is read from the same lookup.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If IsDesignMode Then
                Return "(FinanceEmail Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.FinanceEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses its own key, so it can be labelled independently of the general email.
    ''' </summary>
    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_FinanceEmail", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Follows the standard rule: hook first, then a Details-mode empty check, and otherwise
    ''' visible.
    ''' </summary>
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' A debtor with no finance email is hidden in Details and shown elsewhere.
                        If Debtor_FinanceEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor Mobile1"
    ''' <summary>
    ''' Mobile1 is held as a string of up to 20 characters, so no numeric formatting applies.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.Mobile1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fallback text "Mobile 1" with the key "Mobile1".
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the hook decide outright. Notspecified depends on the view mode and the
    ''' value.
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Nothing and "" both hide the mobile number in Details.
                        If Debtor_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor LandLine1"
    ''' <summary>
    ''' LandLine1 has the same 20-character limit as Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' The same rule as Debtor_Mobile1_Visible applied to the landline value.
    ''' </summary>
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' For example, in Details a LandLine1 of "" gives False.
                        If Debtor_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor ZendevioContactID"
    ''' <summary>
    ''' A nullable Guid, so "no value" here is Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As System.Guid?
        Get
            ' Returns a non-null Guid so the Is Nothing test below keeps the field visible while
            ' designing.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    ' Gives a null Guid? when there is no lookup, and the Details-mode check hides
                    ' that.
                    Return Nothing
                End If
                Return lk.ZendevioContactID
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback "Zendevio Contact ID" is passed with the key "ZendevioContactID".
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Differs from the string fields only in testing Is Nothing instead of comparing with "".
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Only a missing Guid hides the field. Any present Guid, whatever its
                        ' value, shows it.
                        If Debtor_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor BlockAllCommunication"
    ''' <summary>
    ''' A Boolean column of tblContact. False is the result for design mode, for a missing lookup,
    ''' and for a stored false alike.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            ' The design-time value matches the missing-lookup value, so both give False.
            If IsDesignMode Then
                Return False
            Else
                Dim lk As LKDebtorViewModel = Me.Debtor_DebtorLK
                If lk Is Nothing Then
                    Return False
                End If
                Return lk.BlockAllCommunication
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback "Block All Communication" is passed with the key "BlockAllCommunication".
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' There is no empty state for a Boolean, so Notspecified shows this flag in every view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                    End If
                    ' Reached for Notspecified whatever ViewMode is, after the empty If above.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Debtor Archive"
    ''' <summary>
    ''' Only the label and visibility for Archive are in this region. No value getter for it appears
    ''' here.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_Archive", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Uses the key "Debtor_Archive" for the hook, and Notspecified shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                    End If
                    ' There is no value check to make, so Notspecified always ends here with True.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region

End Class

#End Region

Partial Public Class EventDelegateViewModel

#Region "Discount Code Details"

    ''' <summary>
    ''' Reads from the discount-code lookup instead of the debtor lookup. The attribute names
    ''' tblDiscountCode with MaxLength 50.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public ReadOnly Property DiscountCodeID_DiscountCode As String
        Get
            If IsDesignMode Then
                Return "(DiscountCode Value)"
            Else
                ' As with the debtor fields, the lookup is captured once in a local so that the
                ' null check and the read match.
                Dim lk As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.DiscountCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to "Discount Code" when the hook supplies no label.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DiscountCodeID_DiscountCode", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' For Notspecified, a discount code that is blank or missing because no lookup is linked is
    ''' hidden in Details only.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' String equality here treats the Nothing from a missing lookup as "", so
                        ' an unlinked discount code hides the row.
                        If DiscountCodeID_DiscountCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Discount Code Description"

    ''' <summary>
    ''' The description allows up to 255 characters, the longest limit declared in this class.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc As String
        Get
            If IsDesignMode Then
                Return "(DiscountCodeDsc Value)"
            Else
                Dim lk As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.DiscountCodeDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the key "DiscountCodeDsc" but the same fallback text, "Discount Code", as the code
    ''' field.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' The same rule as the discount code itself, applied to the description value.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' In Details, a blank description gives False even when the code itself is
                        ' set.
                        If DiscountCodeID_DiscountCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Discount Code Type"

    ''' <summary>
    ''' A single-character type code. The Formatted property below maps "P" and "V" to display text.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType As String
        Get
            If IsDesignMode Then
                ' Design mode returns "P", so the formatted text reads "Percentage" while
                ' designing.
                Return "P"
            Else
                Dim lk As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
                If lk Is Nothing Then
                    Return Nothing
                End If
                Return lk.DiscountCodeType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Produces display text for the type code. The UserGetFormattedValue hook is asked first, and
    ''' only when it returns False does the built-in mapping run.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
        Get
            Dim val As String = ""
            ' When the hook returns True, val is returned as the hook left it, and the mapping
            ' below is skipped.
            If UserGetFormattedValue("DiscountCodeID_DiscountCodeType", val) = False Then
                ' A missing lookup gives Nothing, which maps to "" before the Select Case is
                ' reached.
                If DiscountCodeID_DiscountCodeType Is Nothing Then
                    val = ""
                Else
                    ' The match is exact, so a lowercase "p" or a code with spaces around it falls
                    ' to Case Else.
                    Select Case DiscountCodeID_DiscountCodeType
                        Case "P"
                            val = "Percentage"
                        Case "V"
                            val = "Value"
                        ' Any code other than "P" or "V" gives "". For example, "X" displays as
                        ' blank.
                        Case Else
                            val = ""
                    End Select
                End If
            End If
            ' The mapped texts "Percentage" and "Value" are returned as literals and do not go
            ' through XperiosLanguage.
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Labels the raw type field with the "DiscountCodeType" language key.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DiscountCodeID_DiscountCodeType", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Tests the raw code, not the formatted text, so an unknown code such as "X" still counts as
    ''' present.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Nothing from a missing lookup equals "" here and hides the type in
                        ' Details.
                        If DiscountCodeID_DiscountCodeType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This flag has no property value to test, so only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified gives True in every view mode, because this flag never checks
                    ' ViewMode or a value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
