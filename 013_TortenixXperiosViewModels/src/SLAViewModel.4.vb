' Exposes fields of the contact reached through ContactID_ContactLK as read-only properties for
' binding, each paired with a label and a visibility flag, and for numbers and dates a formatted
' string. In design mode every value getter returns a fixed placeholder; otherwise it reads the
' lookup through a null-conditional, so a missing contact yields Nothing, 0 or False instead of
' throwing. Labels and formatted strings first ask UserGetLabelDsc or UserGetFormattedValue for an
' override and fall back to a language string or a default format only when that call returns
' False. Visibility first consults UserCodeCheckVisibility. When the result is Notspecified, the
' category and Boolean fields stay shown, while the other fields are hidden in Read mode if their
' value is empty.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SLAViewModel

    ''' <summary>
    ''' Category flags map the four-way result of UserCodeCheckVisibility onto a Boolean. Hide gives
    ''' False, Show and Notspecified give True, and any other value falls to Case Else and gives
    ''' False. Unlike the field flags further down, these getters read neither ViewMode nor any
    ''' contact value, so only the override can change what they return.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            ' The key is the property name without its "_Visible" suffix, and every flag in this
            ' file keeps that convention. A new flag must use the same stem, or the override will
            ' never be asked about it.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified counts as visible, so a category is shown by default. Only an
                ' explicit Hide, or an enum value this Select does not list, removes it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                ' Case Else catches any enum value beyond the three handled ones and hides the
                ' item, so adding a value to the enum without updating these getters hides rather
                ' than shows.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Identical mapping to the Prospect flag; only the key string differs.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key here still starts with "ContactID_ContactCategory_", so overrides keyed on that stem
    ''' reach this flag the same way as the other categories.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last of the category flags. Because each getter repeats the same Select, changing the
    ''' default for categories means editing every one of them separately.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute ties this property to the Notes column of tblContact with a 10000 character
    ''' limit. The getter itself enforces no limit and passes through whatever the lookup holds.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes As String
        Get
            ' On the design-mode path ContactID_ContactLK is never read, and a non-empty
            ' placeholder is returned so the designer shows text.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            ' The ?. returns Nothing when no contact is loaded rather than throwing, so
            ' ContactID_Notes_Visible and any other caller must cope with a Nothing string.
            Return ContactID_ContactLK?.Notes
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Label As String
        Get
            ' result starts as "" and is handed to UserGetLabelDsc, which may set it. Only a False
            ' return replaces it with the language lookup keyed by the bare column name, with the
            ' spaced display text as the second argument.
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_Notes", result) = False Then
                result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            ' Hide and Show from the override are final. Only Notspecified reaches the view-mode
            ' rule below.
            Select Case UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Me.ViewMode is read on every get, so switching modes changes this flag on
                    ' the next read without any cached state. Every mode other than Read shows the
                    ' field even when it is empty.
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            ' In VB a Nothing string compares equal to "", so both a missing
                            ' contact and blank notes hide the field in Read mode. In design mode
                            ' the placeholder is non-empty, so the field shows.
                            If ContactID_Notes = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The property is nullable so a missing value survives to the Visible check. The design-mode
    ''' branch returns a fixed parsed Guid that is not Nothing, so the field counts as having a
    ''' value in the designer.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Yields Nothing whenever the lookup is missing; otherwise it passes through the
            ' contact's ZendevioContactID.
            Return ContactID_ContactLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim result As String = ""
            ' The label key matches the property stem "ContactID_ZendevioContactID", while the
            ' language key drops the "ContactID_" prefix. The same split applies to every
            ' label below.
            If UserGetLabelDsc("ContactID_ZendevioContactID", result) = False Then
                result = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            ' A Guid has no empty-string form, so the Read-mode test is Is Nothing
                            ' rather than the = "" comparison used for strings. Any Guid that is
                            ' present keeps the field visible.
                            If ContactID_ZendevioContactID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType As Guid?
        Get
            ' Same design-mode rule as ZendevioContactID: a fixed non-Nothing Guid, so the Visible
            ' check treats the field as filled.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_BusinessType", result) = False Then
                result = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            ' A missing lookup and a contact without a business type both read as
                            ' Nothing here, so both hide the field in Read mode.
                            If ContactID_BusinessType Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Single is not nullable, so absence cannot be represented and is collapsed to 0 below. Design
    ''' mode returns 1.0F, a non-zero value, so the Visible check keeps the field shown in the
    ''' designer.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0F
            ' If(x, 0) takes the lookup value when it is not Nothing and 0 otherwise. With no
            ' contact loaded the result is 0, the same as a stored longitude of 0.
            Return If(ContactID_ContactLK?.Longitude, 0)
        End Get
    End Property
    Public ReadOnly Property ContactID_Longitude_Formatted As String
        Get
            Dim result As String = ""
            ' Without an override, "{0}" formats the Single with the thread's current culture,
            ' because no provider is passed. For example, 12.5 renders as "12.5" under a culture
            ' with a point decimal separator and "12,5" under one with a comma. No contact gives
            ' "0".
            If UserGetFormattedValue("ContactID_Longitude", result) = False Then
                result = String.Format("{0}", ContactID_Longitude)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_Longitude", result) = False Then
                result = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            ' Absence and a stored 0 both read as 0, so a contact whose longitude
                            ' is exactly 0 is hidden in Read mode just like one with no value.
                            If ContactID_Longitude = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0F
            ' Mirrors Longitude: 0 when the lookup or its value is missing, and 1.0F in design
            ' mode.
            Return If(ContactID_ContactLK?.Latitude, 0)
        End Get
    End Property
    Public ReadOnly Property ContactID_Latitude_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ContactID_Latitude", result) = False Then
                ' This fallback uses the current culture, while the date fallback below uses
                ' CurrentUICulture. The two can render differently when those cultures are set
                ' differently.
                result = String.Format("{0}", ContactID_Latitude)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_Latitude", result) = False Then
                result = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            ' Same zero test as Longitude, so a latitude of exactly 0 is hidden in
                            ' Read mode.
                            If ContactID_Latitude = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
        Get
            ' Returning 0 from a Boolean property converts to False, so the designer shows this
            ' flag unset.
            If Bootstrapper.IsDesignMode Then Return 0
            ' A missing contact also reads as False through If(..., False), so callers cannot tell
            ' an unset flag from an absent contact.
            Return If(ContactID_ContactLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_BlockAllCommunication", result) = False Then
                result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified this flag is shown in every
                    ' view mode whatever its value. Only an explicit Hide from the override
                    ' removes it.
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tags follows the Notes pattern exactly, with a 4000 character limit declared on the
    ''' attribute but not checked by the getter.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' Nothing when no contact is loaded, which the Visible check below treats the same as
            ' blank tags.
            Return ContactID_ContactLK?.Tags
        End Get
    End Property

    Public ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_Tags", result) = False Then
                result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            ' As with Notes, a Nothing string equals "" in VB, so missing and
                            ' blank tags both hide the field in Read mode.
                            If ContactID_Tags = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the tblContact fields, this attribute passes an empty first argument. The value is
    ''' still read from the same lookup as the others.
    ''' </summary>
    <VSEditor("", "Archive")>
    Public ReadOnly Property ContactID_Archive As Boolean
        Get
            ' 0 converts to False, so every archive flag shows as unset in the designer.
            If Bootstrapper.IsDesignMode Then Return 0
            ' A missing contact reads as False, the same as an unarchived one.
            Return If(ContactID_ContactLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property ContactID_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_Archive", result) = False Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            ' As with BlockAllCommunication, both view-mode branches return True,
                            ' so a False archive flag is still shown in Read mode unless the
                            ' override hides it.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate As Date?
        Get
            ' CType from a string parses the text using the current culture's date rules. The
            ' result is never Nothing, so the field is visible in the designer.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' Nothing when no contact is loaded or when the contact carries no anonymisation date.
            Return ContactID_ContactLK?.AnonymisedDate
        End Get
    End Property
    Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ContactID_AnonymisedDate", result) = False Then
                ' Without a value, result stays "", so a missing contact or a missing date
                ' produces empty text rather than a formatted default.
                If ContactID_AnonymisedDate.HasValue Then
                    ' "dd-MMM-yy" yields a two-digit day, the month's abbreviated name and a
                    ' two-digit year, separated by hyphens. The month name comes from
                    ' CurrentUICulture, so it follows the display language. Passing the nullable
                    ' works because a Nullable with a value boxes as its underlying Date.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_AnonymisedDate", result) = False Then
                result = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            ' Hidden in Read mode exactly when the Formatted fallback above would
                            ' have been empty, that is, when no date is present.
                            If ContactID_AnonymisedDate Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' Each archive flag from here on reads its own column on the lookup and collapses a
            ' missing contact to False, matching Archive.
            Return If(ContactID_ContactLK?.UserArchive, False)
        End Get
    End Property
    Public ReadOnly Property ContactID_UserArchive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_UserArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            ' Shown in every mode under Notspecified, so a False value still
                            ' appears in Read mode.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' DebtorArchive, SchoolArchive, CentreArchive, TeacherArchive, BookerArchive, PupilArchive,
    ''' RepairerArchive and CustomerArchive repeat the Archive pattern. Only the column and override
    ''' key change, so a change to the rule has to be made in each getter.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' Design mode never reaches this line; otherwise False stands for both an unset flag
            ' and a missing contact.
            Return If(ContactID_ContactLK?.DebtorArchive, False)
        End Get
    End Property
    Public ReadOnly Property ContactID_DebtorArchive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_DebtorArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            ' No value test here, unlike the nullable and string fields, because a
                            ' Boolean has no empty state to hide.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' Same null-to-False collapse as the other archive flags.
            Return If(ContactID_ContactLK?.SchoolArchive, False)
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArchive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_SchoolArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            ' Always True under Notspecified; only the override's Hide, or an
                            ' unlisted enum value, hides this field.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' Same null-to-False collapse as the other archive flags.
            Return If(ContactID_ContactLK?.CentreArchive, False)
        End Get
    End Property
    Public ReadOnly Property ContactID_CentreArchive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_CentreArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' Same null-to-False collapse as the other archive flags.
            Return If(ContactID_ContactLK?.TeacherArchive, False)
        End Get
    End Property
    Public ReadOnly Property ContactID_TeacherArchive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_TeacherArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' Same null-to-False collapse as the other archive flags.
            Return If(ContactID_ContactLK?.BookerArchive, False)
        End Get
    End Property
    Public ReadOnly Property ContactID_BookerArchive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_BookerArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' Same null-to-False collapse as the other archive flags.
            Return If(ContactID_ContactLK?.PupilArchive, False)
        End Get
    End Property
    Public ReadOnly Property ContactID_PupilArchive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_PupilArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' Same null-to-False collapse as the other archive flags.
            Return If(ContactID_ContactLK?.RepairerArchive, False)
        End Get
    End Property
    Public ReadOnly Property ContactID_RepairerArchive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_RepairerArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' Last of the archive flags, with the same design-mode False and null-to-False
            ' behaviour as Archive.
            Return If(ContactID_ContactLK?.CustomerArchive, False)
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerArchive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ContactID_CustomerArchive", result) = False Then
                result = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModelViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
                ' An enum value not listed above hides the field, the same result as an explicit
                ' Hide.
                Case Else : Return False
            End Select
        End Get
    End Property
End Class
