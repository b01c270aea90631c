' Exposes read-only, display-ready fields from three related records of an audition applicant: the
' booker's contact details, the descriptions of two bursaries, and the debtor's account number and
' status. Every value property reads through a lookup object (Booker_BookerLK, Bursary1_BursaryLK,
' Bursary2_BursaryLK or Debtor_DebtorLK) with a null-conditional. An unloaded lookup therefore
' gives Nothing, or False for the Boolean, instead of throwing, and design mode substitutes fixed
' placeholder values. Each value has a _Label companion, which prefers a caption from
' UserGetLabelDsc and otherwise falls back to a localised default, and a _Visible companion, which
' asks UserCodeCheckVisibility first and, for most fields, hides empty values only in read view
' mode. Nothing is cached, so every getter recomputes from the current lookup and ViewMode each
' time a binding reads it.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Parent view models - Debtor"

#Region "Parent Select"

    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
        'Delay load lookup list
    End Function

#End Region

#End Region

#Region "VSEditor bindings"

#Region "Field mappings for contact"

    'Start Booker - current billing details
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            ' In the designer no lookup is loaded, so a bracketed placeholder is returned instead,
            ' which lets the layout show something in the field. At run time this branch is
            ' skipped and the value comes only from the lookup.
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' The null-conditional makes the result Nothing when Booker_BookerLK has not been set
            ' or loaded yet, so a form bound before the booker arrives shows an empty field rather
            ' than raising a NullReferenceException.
            Return (Me.Booker_BookerLK?.Title)
        End Get
    End Property
    Public ReadOnly Property Booker_Title_Label As String
        Get
            ' Starts empty so that the returned value is defined even when UserGetLabelDsc does
            ' not touch it; the variable is only returned when that call reports True.
            Dim labelDsc As String = ""
            ' A True result means user code supplied its own caption under the key "Booker_Title",
            ' and that caption wins. On False the language lookup is asked for key "Title", and
            ' its second argument is the English text used when no translation exists.
            If UserGetLabelDsc("Booker_Title", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            ' The decision is made in layers. An explicit Hide or Show from user code for the key
            ' "Booker_Title" is final, Notspecified falls through to the default rule below, and
            ' any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Booker_Title")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default rule: only in read view mode does the field's content matter; in
                    ' every other view mode the field is shown so that it can still be filled in
                    ' or inspected.
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' In Visual Basic a String compared with "" by = treats Nothing as
                            ' empty, so this hides the field both when the title is blank and when
                            ' the lookup is missing. Example: with Booker_BookerLK = Nothing the
                            ' title is Nothing, Nothing = "" is True, and the field is hidden in
                            ' read mode.
                            If Booker_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                ' Reached only for enum values other than Hide, Show and Notspecified; the field
                ' is hidden rather than shown in that case.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the FirstName column of tblContact and records a maximum
    ''' length of 30, matching the limits given to the other name fields. The property itself is
    ''' read-only, so the length describes the column rather than something enforced here.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' Same pattern as the title: a missing booker lookup gives Nothing instead of an
            ' exception.
            Return (Me.Booker_BookerLK?.FirstName)
        End Get
    End Property
    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim labelDsc As String = ""
            ' The override key is the full property prefix "Booker_FirstName", while the language
            ' key is just "FirstName", so the same translated text can be shared by other records
            ' that have a FirstName column.
            If UserGetLabelDsc("Booker_FirstName", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' Example: a booker with FirstName "" in read mode is hidden, while
                            ' the same booker in any other view mode shows an empty first-name
                            ' box.
                            If Booker_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like the other text fields, LastName comes from the booker's contact row, through the same
    ''' lookup, with a 30 character limit.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return (Me.Booker_BookerLK?.LastName)
        End Get
    End Property
    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim labelDsc As String = ""
            ' Falls back to the translated "LastName" caption, defaulting to "Last Name", when no
            ' user override exists for "Booker_LastName".
            If UserGetLabelDsc("Booker_LastName", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' Recomputes Booker_LastName, and therefore reads the lookup again, on
                            ' every evaluation of visibility.
                            If Booker_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Address lines use a 50 character limit, longer than the 30 used for the name fields.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return (Me.Booker_BookerLK?.AddressLine1)
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Booker_AddressLine1", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' A booker with no first address line is hidden when reading, which
                            ' keeps read-only layouts free of empty address rows.
                            If Booker_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second address line follows exactly the same value, label and visibility rules as the
    ''' first, under its own override keys.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return (Me.Booker_BookerLK?.AddressLine2)
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Booker_AddressLine2", labelDsc) = False Then
                ' The override key "Booker_AddressLine2" differs from AddressLine1's, so user code
                ' can caption or hide the two lines independently.
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' Nothing and "" are treated alike here, so an unloaded booker also
                            ' hides this line in read mode.
                            If Booker_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town reads from the same booker lookup, with a 50 character limit.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return (Me.Booker_BookerLK?.Town)
        End Get
    End Property
    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Booker_Town", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            ' The user-code key "Booker_Town" can force the field on or off regardless of view
            ' mode or content.
            Select Case UserCodeCheckVisibility("Booker_Town")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            If Booker_Town = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County uses the same 50 character limit and pattern as Town.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return (Me.Booker_BookerLK?.County)
        End Get
    End Property
    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Booker_County", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_County")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' Example: County "" in read mode gives False, County "Kent" gives
                            ' True, and any non-read mode gives True whatever the value.
                            If Booker_County = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PostCode is short, with a 10 character limit like Title.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return (Me.Booker_BookerLK?.PostCode)
        End Get
    End Property
    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Booker_PostCode", labelDsc) = False Then
                ' Falls back to the translated "PostCode" caption, default "Post Code".
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_PostCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            If Booker_PostCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Email allows up to 100 characters, the longest limit among the booker's contact fields.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return (Me.Booker_BookerLK?.Email)
        End Get
    End Property
    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim labelDsc As String = ""
            ' As for every label here, a True result from UserGetLabelDsc means the override text
            ' is returned unchanged.
            If UserGetLabelDsc("Booker_Email", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' An empty or missing email address hides the field only while
                            ' reading.
                            If Booker_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Mobile1 and LandLine1 share a 20 character limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return (Me.Booker_BookerLK?.Mobile1)
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Booker_Mobile1", labelDsc) = False Then
                ' The default English caption adds a space, "Mobile 1", while the language key
                ' stays "Mobile1".
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            If Booker_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The landline number is read from the same booker lookup with the same 20 character limit as
    ''' the mobile.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return (Me.Booker_BookerLK?.LandLine1)
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Booker_LandLine1", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' Identical empty-in-read-mode rule as the other phone number.
                            If Booker_LandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' This value is a nullable Guid, so no MaxLength is given in the attribute, and the empty test
    ''' further down uses Is Nothing instead of a string comparison.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With the lookup missing, the null-conditional on a Guid? member produces Nothing,
            ' which the visibility rule treats as empty.
            Return (Me.Booker_BookerLK?.ZendevioContactID)
        End Get
    End Property
    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Booker_ZendevioContactID", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            ' The override key "Booker_ZendevioContactID" is checked first, as for the text
            ' fields.
            Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' A Guid? cannot be compared with "", so absence means Nothing, either
                            ' a null column or an unloaded lookup; any present Guid counts as a
                            ' value and shows the field in read mode.
                            If Booker_ZendevioContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean column of tblContact, exposed as non-nullable Boolean to the binding.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            ' Nothing converted to Boolean is False, so in the designer the flag appears unset.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' If with two arguments replaces a Nothing result (no lookup, or a null column) with
            ' False, so the binding always receives a definite True or False.
            Return If(Me.Booker_BookerLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Booker_BlockAllCommunication", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            ' Only an explicit Hide or an unknown enum value hides this flag.
            Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A Boolean has no empty state, so when user code leaves the choice open the
                    ' flag is shown in every view mode, read mode included, and its False value
                    ' stays visible.
                    Dim checkValue As ViewModeEnum = Me.ViewMode
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Archive mapping
    Public ReadOnly Property Booker_Archive_Label As String
        Get
            ' The archive entry has only a label and a visibility rule here, with no value
            ' property; its caption comes from the shared "Archive" language key unless
            ' "Booker_Archive" is overridden.
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Booker_Archive", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            ' The key "Booker_Archive" is separate from "Bursary1_Archive" and "Bursary2_Archive",
            ' so each archive element can be hidden on its own.
            Select Case UserCodeCheckVisibility("Booker_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the Boolean flag, when user code leaves the choice open the archive
                    ' element is shown whatever the view mode, since there is no value to test for
                    ' emptiness.
                    Dim checkValue As ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    'End Current Billing

    'Start Bursary 1 - bursary billing details
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            ' Both bursary slots use this same placeholder, so in the designer they cannot be told
            ' apart by their value.
            If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            ' Reads only from the first bursary lookup; the second slot reads the same column from
            ' Bursary2_BursaryLK.
            Return (Me.Bursary1_BursaryLK?.BursaryDsc)
        End Get
    End Property
    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Bursary1_BursaryDsc", labelDsc) = False Then
                ' Both bursary slots share the language key "BursaryDsc" with default "Bursary",
                ' so they get the same caption unless user code overrides "Bursary1_BursaryDsc" or
                ' "Bursary2_BursaryDsc" separately.
                Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' With no first bursary loaded the description is Nothing, which
                            ' equals "", so the slot is hidden in read mode.
                            If Bursary1_BursaryDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Archive mapping
    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            ' Same archive label rule as for the booker, under the key "Bursary1_Archive".
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Bursary1_Archive", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            ' Shown by default in every view mode; only user code can hide it.
            Select Case UserCodeCheckVisibility("Bursary1_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim checkValue As ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    'End Bursary 1 - bursary billing details
    'Start Bursary 2 - bursary billing details
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            ' Same placeholder text as the first bursary slot in design mode.
            If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            ' Independent of Bursary1: either slot can be loaded, empty or missing without
            ' affecting the other.
            Return (Me.Bursary2_BursaryLK?.BursaryDsc)
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Bursary2_BursaryDsc", labelDsc) = False Then
                ' Same shared caption key as the first slot; the override key is what
                ' distinguishes the two.
                Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' Example: Bursary1 loaded with "Music" and Bursary2 not loaded gives,
                            ' in read mode, the first slot visible and the second hidden.
                            If Bursary2_BursaryDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Archive mapping
    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            ' Override key "Bursary2_Archive", falling back to the shared "Archive" caption.
            If UserGetLabelDsc("Bursary2_Archive", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            ' Same default as the other archive elements: visible unless user code says Hide or
            ' returns an unknown value.
            Select Case UserCodeCheckVisibility("Bursary2_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim checkValue As ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region "Start Audition - Debtor   (debtor billing details)"
    ''' <summary>
    ''' The debtor's account number comes from tblDebtor through Debtor_DebtorLK, with a 30
    ''' character limit.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' A missing debtor lookup gives Nothing rather than an exception.
            Return (Me.Debtor_DebtorLK?.AccountNo)
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_AccountNo", labelDsc) = False Then
                ' Falls back to the translated "AccountNo" caption, default "Account No".
                Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' Nothing or "" hides the account number only while reading.
                            If Debtor_AccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The status is a single-character code; the _Formatted property below turns it into readable
    ''' text.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            ' The designer placeholder is the code "C", so design-time views of
            ' Debtor_DebtorStatus_Formatted show "Closed" unless user code formats it differently.
            If Bootstrapper.IsDesignMode Then Return "C"
            Return (Me.Debtor_DebtorLK?.DebtorStatus)
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' User code gets the first say: when UserGetFormattedValue returns True, its text
            ' replaces the built-in mapping entirely, even for codes that mapping would not
            ' recognise.
            If UserGetFormattedValue("Debtor_DebtorStatus", formattedValue) Then
                Return formattedValue
            End If
            ' Guards the Select below so that a missing debtor, or a null status, always gives ""
            ' rather than reaching the code comparisons.
            If Me.Debtor_DebtorStatus Is Nothing Then Return ""

            ' Maps the three known codes: "C" gives "Closed", "H" gives "Held", "N" gives
            ' "Normal".
            Select Case Me.Debtor_DebtorStatus
                Case "C"
                    Return "Closed"
                Case "H"
                    Return "Held"
                Case "N"
                    Return "Normal"
                ' Any other code, including "", gives "", so unrecognised statuses display as
                ' blank rather than as the raw code.
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Debtor_DebtorStatus", labelDsc) = False Then
                ' Falls back to the translated "DebtorStatus" caption, default "Debtor Status".
                Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            Else
                Return labelDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PxViewModeRead
                            ' Tests the raw code, not the formatted text: an unrecognised code
                            ' such as "X" keeps the field visible in read mode even though
                            ' Debtor_DebtorStatus_Formatted returns "" for it.
                            If Debtor_DebtorStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls whether the "Closed" choice is offered, separately from the status field itself; it
    ''' ignores both the current status and the view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' When user code leaves the choice open, the option is always shown.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the "Held" choice, under its own key "Debtor_DebtorStatus_Held".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the "Normal" choice; user code can hide any one of the three options without
    ''' touching the others.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

End Class
