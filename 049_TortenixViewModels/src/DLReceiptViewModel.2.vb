' Exposes, for binding, read-only fields of the debtor linked to a receipt and of the invoice
' linked through InvoiceTransID, each with companion label, visibility and sometimes
' formatted-text getters. Debtor values are read through Debtor_DebtorLK; they fall back to a
' default when no debtor is linked, and to fixed placeholders in design mode. Labels, formatted
' text and visibility first ask the user hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility, and use built-in rules only when a hook gives no answer. The invoice
' lookup getter starts a background load whenever its cached lookup does not match InvoiceTransID,
' and its setter writes a chosen lookup's ID back and flags the change as a modification.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.ViewModels

Partial Public Class DLReceiptViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Linked Tables"
#Region "Linked Debtor_Debtor"
    ''' <summary>
    ''' Visibility is decided in two layers: the user hook's answer wins when it is Visible or
    ''' NotVisible, and only an Undefined answer lets ViewMode decide. The other _Visible getters in
    ''' this file follow the same pattern and differ only in how they test for an empty value.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            ' Any enum value other than the three handled here reaches the outer Case Else and
            ' hides the field.
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' VB string equality treats Nothing as equal to "". So when viewing,
                            ' the field is hidden both when no debtor is linked (Debtor_DDRef
                            ' returns Nothing) and when the debtor's DDRef is empty. For example,
                            ' a DDRef of "A1" shows the field, and Nothing hides it.
                            If Debtor_DDRef = "" Then Return False
                            Return True
                        Case Else
                            ' In any mode other than Viewing, an empty value still shows the
                            ' field.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Tortenix.Models.Debtor.DDRef
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef")>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            ' In the designer no debtor is loaded, so a fixed caption is returned to keep the
            ' bound control visibly filled.
            If Bootstrapper.isDesignMode Then Return "(DDRef Value)"
            ' Reference-type values come back as Nothing when there is no linked debtor. The
            ' Boolean and Integer properties below cannot do this.
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.DDRef
        End Get
    End Property

    ''' <summary>
    ''' Linked Tortenix.Models.Debtor.DDStartDate
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            ' The design-time date is converted from a string each time this getter runs in design
            ' mode.
            If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date?)
            ' For a Date? property, Return Nothing yields a null value, which the _Formatted and
            ' _Visible getters test for.
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.DDStartDate
        End Get
    End Property

    ''' <summary>
    ''' Produces the display text for the debit start date: either text supplied by a user hook, or
    ''' a default day-month-year rendering, or "" when there is no date.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim sTemp As String = ""
            ' When the hook reports True, sTemp is returned as the hook left it and the default
            ' formatting is skipped.
            If UserGetFormattedValue("Debtor_DDStartDate", sTemp) = False Then
                ' For example, 5 March 2021 under an English UI culture renders as "05-Mar-21".
                ' The month abbreviation follows CurrentUICulture, not CurrentCulture.
                If Debtor_DDStartDate Is Nothing = False Then sTemp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
            End If
            ' A null date leaves sTemp at "", so bindings get an empty string rather than Nothing.
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Caption resolution: a user-supplied label first; otherwise the text keyed "DDStartDate" from
    ''' EnsembleViewModel.GetTextString, with the literal caption passed as the second argument.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim sTemp As String = ""
            ' The key passed to GetTextString is the bare column name, while the hook receives the
            ' prefixed property name "Debtor_DDStartDate".
            If UserGetLabelDsc("Debtor_DDStartDate", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as Debtor_DDRef_Visible, but emptiness here means a null Date?, because
    ''' a nullable date cannot be compared with "".
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' A missing debtor and a debtor with no start date both give Nothing
                            ' here, so both hide the field while viewing.
                            If Debtor_DDStartDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Tortenix.Models.Debtor.GiftAidAgreementDate
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            ' Design-time placeholder, converted the same way as the start-date placeholder.
            If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date?)
            ' Yields a null Date? when no debtor is linked.
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.GiftAidAgreementDate
        End Get
    End Property

    ''' <summary>
    ''' Same formatting path as Debtor_DDStartDate_Formatted, keyed on "Debtor_GiftAidAgreementDate"
    ''' for the user hook.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim sTemp As String = ""
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", sTemp) = False Then
                ' The value is read through the property, not the lookup, so in design mode the
                ' placeholder date is what gets formatted.
                If Debtor_GiftAidAgreementDate Is Nothing = False Then sTemp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim sTemp As String = ""
            ' Falls back to the keyed text "GiftAidAgreementDate" only when the user hook returns
            ' False.
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Hidden when viewing and no agreement date exists; shown in every other mode.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If Debtor_GiftAidAgreementDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.ContactName(unique)
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' Placeholder caption for the designer; the MaxLength on the attribute is not enforced
            ' by this read-only getter.
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            ' Returns Nothing when there is no linked debtor, which the _Visible check below
            ' treats as empty.
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.ContactName
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_ContactName", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Nothing and "" are equal under VB string comparison, so both hide
                            ' the contact name while viewing.
                            If Debtor_ContactName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.Individual
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            ' In design mode the flag is shown as False.
            If Bootstrapper.isDesignMode Then Return False
            ' Returning Nothing from a Boolean property gives False, so "no linked debtor" cannot
            ' be told apart from a debtor whose Individual flag is False.
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.Individual
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_Individual", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("Individual", "Individual")
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so once the hook is Undefined, every view mode shows the
    ''' field; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Both branches return True, so ViewMode does not change the result
                            ' for this field.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.ContactCategory
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' A non-zero placeholder, so a designer preview does not look like the empty case.
            If Bootstrapper.isDesignMode Then Return 1
            ' Return Nothing in an Integer property gives 0, so with no linked debtor the category
            ' reads as 0.
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.ContactCategory
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Zero counts as empty. A missing debtor (0 from the getter above)
                            ' hides the category while viewing, and so does a stored category of
                            ' 0. A category of 3 shows it.
                            If Debtor_ContactCategory = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.Title
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            ' Placeholder caption for the designer.
            If Bootstrapper.isDesignMode Then Return "(Title Value)"
            ' Returns Nothing without a linked debtor; the _Visible check treats that as empty.
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_Title", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("Title", "Title")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Hidden when viewing if the title is Nothing or "".
                            If Debtor_Title = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.FirstName
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            ' Design-time caption stands in for the first name.
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_FirstName", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Nothing and "" both hide the first name while viewing.
                            If Debtor_FirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.LastName
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            ' Design-time caption stands in for the last name.
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_LastName", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Nothing and "" both hide the last name while viewing.
                            If Debtor_LastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.AddressLine1
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            ' Design-time caption; the address getters below repeat this shape line for line.
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' An empty first address line hides the field while viewing.
                            If Debtor_AddressLine1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.AddressLine2
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            ' Design-time caption for the second address line.
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' A blank second address line is common and is hidden while viewing,
                            ' but it still shows while editing so it can be seen.
                            If Debtor_AddressLine2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.Town
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            ' Design-time caption for the town.
            If Bootstrapper.isDesignMode Then Return "(Town Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.Town
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_Town", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("Town", "Town")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Hidden while viewing when the town is Nothing or "".
                            If Debtor_Town = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.County
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            ' Design-time caption for the county.
            If Bootstrapper.isDesignMode Then Return "(County Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_County", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("County", "County")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Hidden while viewing when the county is Nothing or "".
                            If Debtor_County = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.PostCode
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            ' Design-time caption for the post code.
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_PostCode", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Hidden while viewing when the post code is Nothing or "".
                            If Debtor_PostCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.Email
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            ' Design-time caption for the email address.
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_Email", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("Email", "Email")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Hidden while viewing when there is no email text.
                            If Debtor_Email = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.Mobile1
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            ' Design-time caption for the mobile number.
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Hidden while viewing when there is no mobile number.
                            If Debtor_Mobile1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.LandLine1
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            ' Design-time caption for the land line.
            If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Hidden while viewing when there is no land line number.
                            If Debtor_LandLine1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.ZendevioContactID
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            ' Design mode returns a parsed fixed Guid instead of Nothing, so the designer sees a
            ' non-null value.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Yields a null Guid? when no debtor is linked.
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' The test is against Nothing, so only a null ID hides the field while
                            ' viewing; any Guid value, including the design-time one, shows it.
                            If Debtor_ZendevioContactID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Zendevio.Models.Contact.BlockAllCommunication
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            ' In design mode the flag is shown as False.
            If Bootstrapper.isDesignMode Then Return False
            ' Nothing becomes False for a Boolean, so a missing debtor reads as "communication not
            ' blocked".
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Both branches return True; as a Boolean, this field can be hidden
                            ' only by the user hook.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked Tortenix.Models.Debtor.Archive
    ''' </summary>
    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            ' In design mode the flag is shown as False.
            If Bootstrapper.isDesignMode Then Return False
            ' With no linked debtor, Archive reads as False.
            If Debtor_DebtorLK Is Nothing Then Return Nothing Else Return Debtor_DebtorLK.Archive
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim sTemp As String = ""
            If UserGetLabelDsc("Debtor_Archive", sTemp) = False Then sTemp = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Both branches return True; only the user hook can hide the archive
                            ' flag.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "Linked InvoiceTransID_DLInvoice"
    ''' <summary>
    ''' Lazily resolved invoice lookup for InvoiceTransID. A read returns whatever lookup is cached
    ''' at that moment and, if that does not match the current ID, starts a background fetch through
    ''' InvoiceTransID_DLInvoice_GetAsync. A write moves the chosen lookup's ID into InvoiceTransID.
    ''' </summary>
    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            ' A load starts only when InvoiceTransID differs from its type's default, and the
            ' cached lookup is missing or carries a different ID. For example, with InvoiceTransID
            ' 12 and a cached lookup of ID 10, a load starts. With a cached lookup of ID 12, or
            ' with InvoiceTransID at its default, none does. The test runs again on every read.
            If InvoiceTransID <> Nothing AndAlso Not (Not m_InvoiceTransID_DLInvoiceLK Is Nothing AndAlso m_InvoiceTransID_DLInvoiceLK.ID = InvoiceTransID) Then
                ' The load task is neither awaited nor kept, so this getter never blocks.
                ' Any exception the load throws is caught and shown as an error message.
                Task.Run(Async Function() As Task
                             Try
                                 Await InvoiceTransID_DLInvoice_GetAsync()
                             Catch ex As Exception
                                 BaseViewModel.DisplayErrorMessage("Lookup DLInvoice", ex)
                             End Try
                         End Function)
            End If
            ' The cached value is returned immediately, so a caller may get Nothing or the
            ' previous invoice's lookup until the background load has finished.
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' The field is stored first, so once the ID below is copied, the getter's ID test
            ' matches and it does not start a load for the lookup just assigned.
            m_InvoiceTransID_DLInvoiceLK = value
            ' Assigning Nothing, or a lookup whose ID already equals InvoiceTransID, only replaces
            ' the cached object. It changes no ID and sets no Modified flag.
            If Not m_InvoiceTransID_DLInvoiceLK Is Nothing AndAlso InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID Then
                ' For example, if InvoiceTransID is 10 and a lookup with ID 12 is assigned,
                ' InvoiceTransID becomes 12 and a modification is recorded.
                InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                ' While the item is attached, the change is recorded on ParentCollection rather
                ' than on the item, so the collection's modified state reflects edits to its
                ' members.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for the linked invoice. It is read through InvoiceTransID_DLInvoiceLK, so reading it
    ''' can itself start the background load.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Returns Nothing until a lookup is cached; a binding shows the name only after the
            ' load has replaced the cached lookup and the binding has read it again.
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing Else Return InvoiceTransID_DLInvoiceLK.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' Linked Zendevio.Models.DLInvoice.TransNo
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            ' Non-zero design-time placeholder for the transaction number.
            If Bootstrapper.isDesignMode Then Return 1
            ' Reads through the lazy lookup getter. With no lookup cached, Return Nothing in an
            ' Integer property yields 0.
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing Else Return InvoiceTransID_DLInvoiceLK.TransNo
        End Get
    End Property

#End Region
#End Region
End Class
