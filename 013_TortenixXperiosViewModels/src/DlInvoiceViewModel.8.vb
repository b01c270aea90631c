' Exposes the fields of an invoice's linked payment schedule and of the user who created it as
' read-only bindings, each through a value property, a _Label property and a _Visible property.
' Values are read from the PaymentSchedule_PaymentScheduleLK and CreatedBy_UserLK lookups with
' null-conditional access, and designer mode returns placeholders before any lookup is touched.
' Labels are asked of UserGetLabelDsc first and fall back to XperiosLanguage. Visibility is asked
' of UserCodeCheckVisibility first, and the property only decides for itself when that answer is
' Notspecified. The rest of the file holds expander and show flags that notify through
' ChangePropertyValue and RaisePropertyChanged, and properties that forward shared collections to
' ParentCollection.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports System.Collections.ObjectModel

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel
#If mydocs Then
    ''' <summary>
    ''' Compiled only when the mydocs conditional constant is defined; in other builds the field
    ''' does not exist, so any code that touches it must sit inside a matching #If block.
    ''' </summary>
    Private m_DirectDebitMetadataVMList As ObservableCollection(Of VelneNor.SDK.Metadata.IMetadata)

#End If

    ''' <summary>
    ''' Backing store for PupilActivityIDList; nothing in this file assigns it, and the property
    ''' hands out this same list reference.
    ''' </summary>
    Private _PupilActivityIDList As List(Of Guid)

#Region "Properties"


#Region "Payment Schedule"

    ''' <summary>
    ''' The attribute carries table, column and MaxLength metadata for the editor; the getter below
    ''' neither trims nor checks length and returns whatever the lookup holds.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property PaymentSchedule_CustomerRef As String
        Get
            ' Design mode is checked before the lookup, so the designer gets visible placeholder
            ' text without a loaded record and the lookup is never read there.
            If Bootstrapper.IsDesignMode Then
                Return "(CustomerRef Value)"
            End If

            ' When there is no payment schedule lookup, ?. yields Nothing instead of throwing;
            ' Nothing then reaches the visibility check, where VB string equality treats Nothing
            ' as equal to "".
            Return PaymentSchedule_PaymentScheduleLK?.CustomerRef
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_CustomerRef_Label As String
        Get
            ' UserGetLabelDsc is given strTemp along with the full property name; when it returns
            ' True, strTemp is returned as that call left it.
            Dim strTemp As String = ""
            If UserGetLabelDsc("PaymentSchedule_CustomerRef", strTemp) = False Then
                ' The fallback uses the bare column key "CustomerRef" with "Customer Ref" as its
                ' default text. A per-user override is therefore keyed on the prefixed property
                ' name, while the language lookup shares the plain column name.
                strTemp = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
            End If

            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Returns an explicit Hide or Show from UserCodeCheckVisibility as it stands; only
    ''' Notspecified falls through to the rule based on view mode and value.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_CustomerRef_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("PaymentSchedule_CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode an empty field is hidden, so a read-only form has no blank rows;
                    ' in any other mode the field is always shown, so it can be filled in. For
                    ' example, ViewMode with no lookup gives Nothing, which equals "" and returns
                    ' False; the same record outside ViewMode returns True.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.PaymentSchedule_CustomerRef = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an enum value that none of the three cases matches, and such a
            ' value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 100 is editor metadata here; the getter returns the lookup's CardTransRef
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property PaymentSchedule_CardTransRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CardTransRef Value)"
            End If

            ' Same null-conditional read as CustomerRef, so a missing schedule gives Nothing and
            ' the field hides in ViewMode.
            Return PaymentSchedule_PaymentScheduleLK?.CardTransRef
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_CardTransRef_Label As String
        Get
            Dim strTemp As String = ""
            ' The override key keeps the PaymentSchedule_ prefix; the fallback below uses
            ' "CardTransRef" with the default "Card Trans Ref".
            If UserGetLabelDsc("PaymentSchedule_CardTransRef", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_CardTransRef_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("PaymentSchedule_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified path: hidden only when in ViewMode and the reference is empty
                    ' or Nothing.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.PaymentSchedule_CardTransRef = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 4 matches the column metadata; the getter does not pad or validate the digits it
    ''' returns.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property PaymentSchedule_Last4Digits As String
        Get
            ' Placeholder text for the designer; at run time the value comes from the payment
            ' schedule lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(Last4Digits Value)"
            End If

            Return PaymentSchedule_PaymentScheduleLK?.Last4Digits
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Last4Digits_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc("PaymentSchedule_Last4Digits", strTemp) = False Then
                ' Fallback key "Last4Digits" with default text "Last 4 Digits" when no user label
                ' is found.
                strTemp = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Last4Digits_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("PaymentSchedule_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, a schedule whose Last4Digits is "" hides the field in ViewMode
                    ' but shows it in any other mode.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.PaymentSchedule_Last4Digits = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Column metadata for CardType with MaxLength 50; nothing here limits the returned string.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "CardType", MaxLength:=50)>
    Public ReadOnly Property PaymentSchedule_CardType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CardType Value)"
            End If

            ' A missing payment schedule lookup returns Nothing, which the visibility rule below
            ' treats as empty.
            Return PaymentSchedule_PaymentScheduleLK?.CardType
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_CardType_Label As String
        Get
            Dim strTemp As String = ""
            ' The user label is tried first; "CardType" with default "Card Type" is the fallback.
            If UserGetLabelDsc("PaymentSchedule_CardType", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_CardType_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("PaymentSchedule_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Follows the same Notspecified rule as the other schedule fields.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.PaymentSchedule_CardType = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 5 is the column metadata for Expires; the getter returns the stored text without
    ''' parsing it as a date.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Expires", MaxLength:=5)>
    Public ReadOnly Property PaymentSchedule_Expires As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Expires Value)"
            End If

            ' The value is read straight from the lookup, so an absent schedule gives Nothing.
            Return PaymentSchedule_PaymentScheduleLK?.Expires
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Expires_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc("PaymentSchedule_Expires", strTemp) = False Then
                ' Here the fallback key and the default text are the same word.
                strTemp = XperiosLanguage.GetLanguageString("Expires", "Expires")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Expires_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("PaymentSchedule_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden in ViewMode when Expires is empty or Nothing; shown otherwise.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.PaymentSchedule_Expires = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Last Edited By Page"

    ''' <summary>
    ''' MaxLength 10000 is editor metadata for the signature column; the value comes from the
    ''' creating user's lookup.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property CreatedBy_EmailSignature As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmailSignature Value)"
            End If

            ' CreatedBy_UserLK may be Nothing, in which case the signature reads as Nothing and
            ' hides in ViewMode.
            Return CreatedBy_UserLK?.EmailSignature
        End Get
    End Property
    Public ReadOnly Property CreatedBy_EmailSignature_Label As String
        Get
            Dim strTemp As String = ""
            ' The override key is prefixed with CreatedBy_, so the same column shown for another
            ' user relation could carry a different label.
            If UserGetLabelDsc("CreatedBy_EmailSignature", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property CreatedBy_EmailSignature_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Notspecified rule matches the payment schedule fields: hidden in
                    ' ViewMode only when empty.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.CreatedBy_EmailSignature = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean column, so design mode returns False rather than placeholder text.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property CreatedBy_LicenceAllocated As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' Reads the user's LicenceAllocated through the null-conditional lookup and returns it
            ' as the Boolean property type.
            Return CreatedBy_UserLK?.LicenceAllocated
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LicenceAllocated_Label As String
        Get
            Dim strTemp As String = ""
            ' Fallback key "LicenceAllocated" with default text "Licence Allocated".
            If UserGetLabelDsc("CreatedBy_LicenceAllocated", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            End If

            Return strTemp
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LicenceAllocated_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, because a Boolean has no empty state to hide on;
                    ' only an explicit Hide from UserCodeCheckVisibility hides it.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Theme column metadata with MaxLength 50; the getter returns the lookup value as is.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property CreatedBy_Theme As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Theme Value)"
            End If

            ' A missing user lookup gives Nothing here.
            Return CreatedBy_UserLK?.Theme
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Theme_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc("CreatedBy_Theme", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("Theme", "Theme")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Theme_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode an empty or Nothing theme hides the field; other modes always
                    ' show it.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.CreatedBy_Theme = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact, while the value is read from the same CreatedBy_UserLK
    ''' lookup as the tblUser fields above.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If

            ' A missing lookup yields Nothing, which counts as empty in the visibility check.
            Return CreatedBy_UserLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property CreatedBy_WorkEmail_Label As String
        Get
            Dim strTemp As String = ""
            ' The user label is tried under CreatedBy_WorkEmail; otherwise "WorkEmail" with
            ' default "Work Email" is used.
            If UserGetLabelDsc("CreatedBy_WorkEmail", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property CreatedBy_WorkEmail_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The same ViewMode rule hides an empty work email.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.CreatedBy_WorkEmail = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Email column metadata with MaxLength 100; the getter performs no format check.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If

            ' Read through the null-conditional lookup like the other CreatedBy_ fields.
            Return CreatedBy_UserLK?.Email
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Email_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc("CreatedBy_Email", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Email_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden in ViewMode when the email is empty or Nothing.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.CreatedBy_Email = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Title column with MaxLength 10 as editor metadata.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property CreatedBy_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If

            ' A missing user lookup gives Nothing here.
            Return CreatedBy_UserLK?.Title
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Title_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc("CreatedBy_Title", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Title_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Follows the same Notspecified rule: hidden in ViewMode only when the title
                    ' is empty.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.CreatedBy_Title = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' FirstName column metadata with MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            ' The value comes from the creating user's lookup and is Nothing when that lookup is
            ' absent.
            Return CreatedBy_UserLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property CreatedBy_FirstName_Label As String
        Get
            Dim strTemp As String = ""
            ' Fallback key "FirstName" with default text "First Name".
            If UserGetLabelDsc("CreatedBy_FirstName", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return strTemp
        End Get
    End Property
    Public ReadOnly Property CreatedBy_FirstName_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty first name is hidden in ViewMode and shown in other modes.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.CreatedBy_FirstName = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LastName column metadata with MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            ' Read through the same null-conditional lookup as FirstName.
            Return CreatedBy_UserLK?.LastName
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LastName_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc("CreatedBy_LastName", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property CreatedBy_LastName_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as FirstName: ViewMode hides an empty value.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.CreatedBy_LastName = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Mobile1 column with MaxLength 20; the getter does no number formatting.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CreatedBy_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If

            ' A missing lookup yields Nothing, treated as empty below.
            Return CreatedBy_UserLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Mobile1_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc("CreatedBy_Mobile1", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Mobile1_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden in ViewMode when Mobile1 is empty or Nothing.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.CreatedBy_Mobile1 = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column, so emptiness is tested with Is Nothing rather than by comparing with
    ''' "".
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property CreatedBy_ZendevioContactID As Guid?
        Get
            ' Design mode returns a fixed parsed Guid instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' When the lookup is missing, or the contact id is unset, the result is Nothing.
            Return CreatedBy_UserLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property CreatedBy_ZendevioContactID_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc("CreatedBy_ZendevioContactID", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return strTemp
        End Get
    End Property
    Public ReadOnly Property CreatedBy_ZendevioContactID_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode the field is hidden when the Guid? has no value; other modes
                    ' always show it.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If Me.CreatedBy_ZendevioContactID Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean column, so design mode returns False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property CreatedBy_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' Reads BlockAllCommunication through the null-conditional user lookup and returns it
            ' as Boolean.
            Return CreatedBy_UserLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property CreatedBy_BlockAllCommunication_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc("CreatedBy_BlockAllCommunication", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property CreatedBy_BlockAllCommunication_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with LicenceAllocated, both branches show the field; only an explicit
                    ' Hide hides it.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only a label and a visibility property exist for Archive; this file defines no value
    ''' property for it.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Archive_Label As String
        Get
            Dim strTemp As String = ""
            If UserGetLabelDsc("CreatedBy_Archive", strTemp) = False Then
                strTemp = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strTemp
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Archive_Visible As Boolean
        Get
            'Overrides code check if visible is not specified
            Select Case UserCodeCheckVisibility("CreatedBy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no value to test, the Notspecified path always shows the field.
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


    ''' <summary>
    ''' A plain flag with no RaisePropertyChanged, so bindings are not told when it changes.
    ''' </summary>
    Private _ChildInvoiceLinesLoaded As Boolean = False
    Public Property ChildInvoiceLinesLoaded As Boolean
        Get
            Return _ChildInvoiceLinesLoaded
        End Get
        Set(value As Boolean)
            _ChildInvoiceLinesLoaded = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the field's list reference itself, so callers that change its contents change the
    ''' view model's list.
    ''' </summary>
    Public ReadOnly Property PupilActivityIDList As List(Of Guid)
        Get
            Return _PupilActivityIDList
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The setter notifies only when ChangePropertyValue reports a change. Setting "A" twice raises
    ''' one notification.
    ''' </summary>
    Public Property Description As String
        Get
            Return m_Description
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Description, value, "") Then
                RaisePropertyChanged("Description")
            End If
        End Set
    End Property
    Private m_Description As String

    ''' <summary>
    ''' A private id field that no member of this file reads.
    ''' </summary>
    Private m_DirectDebitID As Guid

    ''' <summary>
    ''' A typed view of ParentCollection with no caching, so it always reflects the current parent.
    ''' </summary>
    Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
        Get
            Return ParentCollection
        End Get
    End Property

    ''' <summary>
    ''' Expanding or collapsing raises DebtorIsExpanded, and may queue background work when no
    ''' DebtorViewModel is set yet.
    ''' </summary>
    Public Property DebtorIsExpanded As Boolean
        Get
            Return m_DebtorIsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DebtorIsExpanded, value, "") Then

                RaisePropertyChanged("DebtorIsExpanded")
                ' The task is queued only on an actual change and only while DebtorViewModel is
                ' still Nothing. Task.Run is not awaited, so the setter returns at once and the
                ' lambda runs on the thread pool.
                If Me.DebtorViewModel Is Nothing Then
                    System.Threading.Tasks.Task.Run(
                        Async Function()
                        End Function)
                End If
            End If
        End Set
    End Property
    Private m_DebtorIsExpanded As Boolean

    ''' <summary>
    ''' Separate from ShowRelatedTransactions: this flag tracks the expander state, not whether the
    ''' section is offered at all.
    ''' </summary>
    Public Property RelatedTransactionsIsExpanded As Boolean
        Get
            Return m_RelatedTransactionsIsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_RelatedTransactionsIsExpanded, value, "") Then
                RaisePropertyChanged("RelatedTransactionsIsExpanded")
                ' Background work is queued only while AssociatedTransactionsLoaded is False.
                ' Because the setter runs on each change, collapsing while not loaded queues it
                ' too.
                If AssociatedTransactionsLoaded = False Then
                    System.Threading.Tasks.Task.Run(
                             Async Function()

                             End Function)
                End If


            End If
        End Set
    End Property
    Private m_RelatedTransactionsIsExpanded As Boolean

    Public Property PaymentScheduleIsExpanded As Boolean
        Get
            Return m_PaymentScheduleIsExpanded
        End Get
        Set(value As Boolean)
            ' Unlike the other expanders, the task below is queued on every change, including
            ' collapse, with no loaded check.
            If ChangePropertyValue(m_PaymentScheduleIsExpanded, value, "") Then


                RaisePropertyChanged("PaymentScheduleIsExpanded")

                ' Task.Run is not awaited, so the setter finishes before the lambda runs and
                ' nothing it does is ordered against the notification above.
                System.Threading.Tasks.Task.Run(
                       Async Function()

                       End Function)

            End If
        End Set
    End Property
    Private m_PaymentScheduleIsExpanded As Boolean


    ''' <summary>
    ''' Only raises a change notification; no background work is tied to this expander.
    ''' </summary>
    Public Property InvoiceDetailIsExpanded As Boolean
        Get
            Return m_InvoiceDetailIsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_InvoiceDetailIsExpanded, value, "") Then

                RaisePropertyChanged("InvoiceDetailIsExpanded")

            End If
        End Set
    End Property
    Private m_InvoiceDetailIsExpanded As Boolean


    ''' <summary>
    ''' The setter notifies only on a change; DebtorIsExpanded reads this property to decide whether
    ''' to queue its task.
    ''' </summary>
    Public Property DebtorViewModel As DebtorViewModel
        Get
            Return m_DebtorViewModel
        End Get
        Set(value As DebtorViewModel)
            If ChangePropertyValue(m_DebtorViewModel, value, "") Then
                RaisePropertyChanged("DebtorViewModel")
            End If
        End Set
    End Property
    Private m_DebtorViewModel As DebtorViewModel


    ''' <summary>
    ''' Goes through ParentCollection, so it needs a parent; without one, the member access throws
    ''' NullReferenceException.
    ''' </summary>
    Public ReadOnly Property PaymentScheduleViewModelCollection As PaymentScheduleViewModelCollection
        Get
            Return ParentCollection.PaymentScheduleViewModelCollection
        End Get
    End Property

    ''' <summary>
    ''' Computed from PaymentScheduleViewModel each time it is read; it raises no notification of
    ''' its own, so bindings refresh only when something else signals it.
    ''' </summary>
    Public ReadOnly Property PaymentScheduleVisible As Boolean
        Get
            Return PaymentScheduleViewModel IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Raises ShowRelatedTransactions only when the stored value actually changes.
    ''' </summary>
    Public Property ShowRelatedTransactions As Boolean
        Get
            Return m_ShowRelatedTransactions
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowRelatedTransactions, value, "") Then
                RaisePropertyChanged("ShowRelatedTransactions")
            End If
        End Set
    End Property
    Private m_ShowRelatedTransactions As Boolean


    ''' <summary>
    ''' No local state: both get and set go through ContactLedgerViewModelCollection, so an
    ''' assignment here is seen by anything else reading that parent's collection. A missing parent
    ''' makes either accessor throw NullReferenceException.
    ''' </summary>
    Public Property CardTransactionViewModelCollection As CardTransactionViewModelCollection
        Get
            Return ContactLedgerViewModelCollection.CardTransactionViewModelCollection
        End Get
        Set(value As CardTransactionViewModelCollection)
            ContactLedgerViewModelCollection.CardTransactionViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Notifies only on a real change, following the same pattern as the other show flags.
    ''' </summary>
    Public Property ShowDebtor As Boolean
        Get
            Return m_ShowDebtor
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowDebtor, value, "") Then
                RaisePropertyChanged("ShowDebtor")
            End If
        End Set
    End Property
    Private m_ShowDebtor As Boolean

End Class
