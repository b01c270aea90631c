' Gathers display-ready values for a refund screen from two linked records: a debtor record read
' through Debtor_DebtorLK, and an invoice cached behind InvoiceTransID_DLInvoiceLK. Most fields
' come as a group of read-only properties: a value getter that returns a sample in design mode, a
' Label that user code can override, a Visible rule that user code can force, and a Formatted
' string for dates. In View mode the Visible rule otherwise hides empty values. The invoice link
' is the only stateful part. Its getter compares the cached invoice's ID with InvoiceTransID and,
' when they differ, loads the invoice on a background task. Its setter stores an invoice, syncs
' the ID and marks the record or its parent collection modified. Every invoice-derived field reads
' through that getter, so reading any of them can start the load.
Imports Tortenix.Models
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels


Partial Public Class DLRefundViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Each debtor field follows one pattern: a value read through Debtor_DebtorLK, a Label, a
    ''' Visible rule and, for dates, a Formatted string. The label override is keyed by the full
    ''' property name. Only when the override returns False does the text come from
    ''' EnsembleViewModel.GetTextString, keyed by the bare field name.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            ' The fallback text from EnsembleViewModel.GetTextString is used only on a False
            ' result. A True result that leaves txt empty therefore yields an empty label, not the
            ' default text.
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_DDStartDate", txt) Then
                txt = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
            End If
            ' Nothing is cached. The label is rebuilt on every read, so an override that depends
            ' on current state is applied again each time the property is read.
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            ' The user-code result is checked in a fixed order. ForceHidden and ForceVisible win
            ' outright. Under Default, the field always shows outside View mode and shows in View
            ' mode only when it holds a value.
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden 
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible 
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default 
                    ' ViewMode is read on every call. Switching the screen between modes changes
                    ' the result of the next read, with no stored visibility to reset.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A nullable date counts as empty only when it is Nothing.
                        If Debtor_DDStartDate Is Nothing Then Return False
                        Return True
                    End If
                    ' Outside View mode the start date is never inspected, so an empty start date
                    ' still leaves its field shown.
                    Return True
                ' Any result other than the three known values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The gift aid date maps to tblDebtor while most contact fields map to tblContact, yet all are
    ''' read from the same Debtor_DebtorLK record.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate" )>  Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            ' In design mode each value returns a fixed sample and never reads Debtor_DebtorLK, so
            ' the designer can render the screen with no debtor loaded.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            ' The property is a Date?, so a missing debtor record yields Nothing rather than a
            ' default date. Both the Formatted and the Visible properties treat that Nothing as no
            ' value.
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property
    ''' <summary>
    ''' The text is rebuilt from Debtor_GiftAidAgreementDate on every read. In design mode it
    ''' therefore formats the fixed sample date, not a debtor's date.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim txt As String = ""
            ' When the user formatter returns True, its text replaces the built-in format
            ' entirely.
            If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", txt) Then
                ' Without a date and without a user formatter, the result is an empty string. The
                ' month abbreviation follows the UI culture; in an English culture, 1 Jan 2000
                ' gives "01-Jan-00".
                If Debtor_GiftAidAgreementDate IsNot Nothing Then txt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
            End If
            Return txt
        End Get
    End Property
    ''' <summary>
    ''' The label override is keyed by the full property name, so user code can relabel this
    ''' screen's gift aid date without touching the fallback key GiftAidAgreementDate.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", txt) Then
                txt = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Debtor_GiftAidAgreementDate is Nothing both when the debtor has no
                        ' agreement date and when Debtor_DebtorLK itself is Nothing, so in View
                        ' mode either case hides the field.
                        If Debtor_GiftAidAgreementDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VSEditor ties this property to the ContactName column of tblContact with a MaxLength of 100.
    ''' The property itself is read-only and returns whatever the debtor record holds.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>  Public ReadOnly Property Debtor_ContactName As String
        Get
            ' The design-mode placeholder is non-empty, so the View-mode emptiness test in the
            ' Visible rule does not treat the sample as blank.
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim txt As String = ""
            ' The override key carries the Debtor_ prefix and the fallback key does not. Renaming
            ' this property means changing the first key, while the second follows the column name
            ' ContactName.
            If Not UserGetLabelDsc("Debtor_ContactName", txt) Then
                txt = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB, comparing a String with "" using = is also True for Nothing. A
                        ' missing debtor record and an empty name therefore both hide the field in
                        ' View mode.
                        If Debtor_ContactName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' As a Boolean column, Individual carries no MaxLength on its VSEditor attribute. Its
    ''' design-mode sample is False.
    ''' </summary>
    <VSEditor("tblContact", "Individual" )>  Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return Debtor_DebtorLK?.Individual
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_Individual", txt) Then
                txt = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' A Boolean has no empty state, so Individual stays visible in View mode even
                    ' when it is False.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    ' Both branches under Default return True, so for this field only ForceHidden
                    ' or an unknown user-code result can hide it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory" )>  Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return Debtor_DebtorLK?.ContactCategory
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_ContactCategory", txt) Then
                txt = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A category of 0 counts as no category and hides the field in View mode.
                        If Debtor_ContactCategory = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Title and PostCode share the shortest text limit here, a MaxLength of 10. The getter returns
    ''' the stored value as it is, without checking that limit.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>  Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Title Value)"
            Return Debtor_DebtorLK?.Title
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_Title", txt) Then
                txt = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only an exact empty string or Nothing counts as empty. A title made of a
                        ' single space does not equal "", so it keeps the field visible in View
                        ' mode.
                        If Debtor_Title = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FirstName and LastName each allow 30 characters and each has its own Visible rule. A debtor
    ''' with only a last name therefore shows LastName and, in View mode, hides FirstName.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>  Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_FirstName", txt) Then
                txt = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>  Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_LastName", txt) Then
                txt = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each address part is read and tested on its own. In View mode, an address with AddressLine1
    ''' and Town but an empty AddressLine2 shows the two filled parts and hides the empty one.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>  Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine1", txt) Then
                txt = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>  Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine2", txt) Then
                txt = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>  Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Town Value)"
            Return Debtor_DebtorLK?.Town
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_Town", txt) Then
                txt = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_Town = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County shares the MaxLength of 50 used by both address lines and Town, while PostCode below
    ''' is limited to 10.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>  Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.isDesignMode Then Return "(County Value)"
            Return Debtor_DebtorLK?.County
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_County", txt) Then
                txt = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_County = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>  Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_PostCode", txt) Then
                txt = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email allows 100 characters, the same limit as ContactName. The address is returned as
    ''' stored with no format check here, and in View mode it is hidden only when it is empty or
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>  Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            Return Debtor_DebtorLK?.Email
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_Email", txt) Then
                txt = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 and LandLine1 both allow 20 characters and have separate Visible rules, so in View
    ''' mode either number can appear without the other.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>  Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_Mobile1", txt) Then
                txt = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>  Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_LandLine1", txt) Then
                txt = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Guid? type lets a missing debtor record, or a debtor with no ID, flow through as Nothing
    ''' instead of a default Guid.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID" )>  Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", txt) Then
                txt = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only a missing ID hides the field in View mode. Any assigned Guid shows
                        ' it.
                        If Debtor_ZendevioContactID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This flag is only read and displayed. None of the contact-field Visible rules here consult
    ''' it.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication" )>  Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return Debtor_DebtorLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", txt) Then
                txt = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            ' Under Default every branch returns True, so only user code can hide this flag.
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with Individual, a False value is still shown in View mode.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive also maps to tblDebtor rather than tblContact.
    ''' </summary>
    <VSEditor("tblDebtor", "Archive" )>  Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return Debtor_DebtorLK?.Archive
        End Get
    End Property
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Debtor_Archive", txt) Then
                txt = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Archive is a Boolean, so it shows in View mode whether it is True or
                        ' False.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The m_InvoiceTransID_DLInvoiceLK field is the single cache behind this property. The setter
    ''' and the background task both write it, and every InvoiceTransID_ display property reads it
    ''' through this getter.
    ''' </summary>
    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            ' The linked invoice is fetched only when an ID is set and the cached invoice is
            ' missing or belongs to another ID. Comparing with Nothing tests InvoiceTransID
            ' against its type's default value, so an unset ID never starts a lookup.
            If InvoiceTransID <> Nothing AndAlso (m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) Then
                ' The lookup runs on a background task and this getter does not wait for it. The
                ' first read after the ID changes returns the previous cached invoice or Nothing,
                ' and the loaded invoice is seen only on a later read.
                Task.Run(Async Function()
                             ' The lambda reads InvoiceTransID when the task runs, not when it is
                             ' queued, so if the ID changes in between, the lookup fetches the
                             ' newer ID. Until a lookup stores a matching invoice, each read of
                             ' this getter passes the test again and queues another lookup.
                             Dim result = Await New Tortenix.DataProxy.DLInvoiceProxy().DLInvoiceLookupItemAsync(InvoiceTransID, False)
                             ' If the lookup finds nothing, the existing cache is left untouched.
                             If Not result.Success OrElse result.Model Is Nothing Then Return
                             ' The field is written directly rather than through the setter.
                             ' InvoiceTransID and both Modified flags therefore stay unchanged, so
                             ' a background load does not mark the refund as edited.
                             m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = result.Model}
                         End Function)
            End If
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' The cache is stored before the ID is synced, so the getter then finds matching IDs
            ' and starts no lookup for an invoice it already holds.
            m_InvoiceTransID_DLInvoiceLK = value
            ' Assigning Nothing clears the cache but keeps InvoiceTransID. Assigning the invoice
            ' that is already linked changes no ID and leaves both Modified flags alone.
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID Then
                ' Worked example: setting an invoice with ID 5 on a detached refund whose
                ' InvoiceTransID is 3 sets the ID to 5 and sets Me.Modified. Setting the same
                ' invoice again finds equal IDs and changes nothing.
                InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                ' An attached item marks its parent collection as modified. A detached item marks
                ' itself through CommonViewModel.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            ' Reading this property goes through the InvoiceTransID_DLInvoiceLK getter. Binding to
            ' the display name alone is therefore enough to start the background load when the ID
            ' and the cache differ.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' The display name comes from the cached invoice, so it is Nothing until an invoice
            ' has been stored.
            Return InvoiceTransID_DLInvoiceLK?.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' The trans number and date come from the cached invoice, not from this refund record, so they
    ''' follow whatever InvoiceTransID_DLInvoiceLK currently holds.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo" )>  Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            ' The design-mode sample of 1 is non-zero, so the View-mode test in
            ' InvoiceTransID_TransNo_Visible does not treat it as empty.
            If Bootstrapper.isDesignMode Then Return 1
            ' Example: after InvoiceTransID changes from 3 to 5, reads still return invoice 3's
            ' number until the background lookup for ID 5 stores its result in the cache.
            Return InvoiceTransID_DLInvoiceLK?.TransNo
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", txt) Then
                txt = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For an Integer, Nothing means 0, so a trans number of 0 hides the field
                        ' in View mode.
                        If InvoiceTransID_TransNo = Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TransDate is a plain Date rather than a Date? like the gift aid date, so it has no Nothing
    ''' state for its formatter to test.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate" )>  Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            ' The sample matches the gift aid sample date. In design mode, both Formatted
            ' properties produce the same text when no user formatter applies.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return InvoiceTransID_DLInvoiceLK?.TransDate
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim txt As String = ""
            ' The user formatter is keyed by the value property's name, without the _Formatted
            ' suffix, the same way the gift aid formatter is keyed.
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", txt) Then
                ' This uses the same dd-MMM-yy pattern in the UI culture as the gift aid date,
                ' unless a user formatter supplies the text first.
                txt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            End If
            Return txt
        End Get
    End Property

End Class
