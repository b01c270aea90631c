' Exposes the fields of the venue's linked contact to the UI as read-only properties, each field
' identified by a string key such as "VenueID_Notes". A value property reads from
' VenueID_ContactLK, or returns a fixed placeholder when IsDesignMode is set. A _Label property
' asks UserGetLabelDsc for an override and otherwise falls back to XperiosLanguage. A _Formatted
' property asks UserGetFormattedValue before formatting the value itself. Every _Visible property
' first asks UserCodeCheckVisibility with the same key, and some then hide an empty value, but
' only when ViewMode is View. The getters keep no state of their own and recompute from these
' inputs on every read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel


#Region "Visibility Values"
#Region "LKContact 1 (VenueID_ContactLKID)"


    ''' <summary>
    ''' Category visibility is decided only by the user visibility rule. It does not look at any
    ''' contact value, so it is shown unless a rule hides it.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Centre_Visible As Boolean
        Get
            ' Only this key string reaches UserCodeCheckVisibility, so the result depends on the
            ' rule lookup for that key and on nothing in the contact record. For example, a rule
            ' that returns Hide gives False, while no rule, reported as Notspecified, gives True.
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any value other than the three handled members hides the field, so a new enum
                ' member defaults to hidden until it is added here.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each category property below repeats the same mapping with its own key. They are
    ''' independent, so a rule that hides the Repairer category changes no other category's result.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Repairer")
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
    ''' Debtor, like the other categories, has only this visibility flag in this region and no value
    ''' or label member. Nothing here depends on whether the contact actually holds the Debtor
    ''' category.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Debtor")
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
    Public ReadOnly Property VenueID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            ' A result from the rule lookup that is none of the three handled members lands in
            ' Case Else, so ParentGuardian is hidden in that case, as every category is.
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_ParentGuardian")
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
    Public ReadOnly Property VenueID_ContactCategory_Teacher_Visible As Boolean
        Get
            ' The key literal is the property name without its _Visible suffix, the same naming
            ' every visibility key in this class follows. Keep the two in step when renaming.
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Teacher")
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
    Public ReadOnly Property VenueID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_XperiosCustomer")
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
    Public ReadOnly Property VenueID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Creditor")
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
    Public ReadOnly Property VenueID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Pupil")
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
    Public ReadOnly Property VenueID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Booker")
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
    Public ReadOnly Property VenueID_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_School")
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
    ''' This is the last of the category flags. From here on, each field also carries a value read
    ''' from the linked contact and a label.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_XperiosUser")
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
    ''' The attribute ties the property to the Notes column of tblContact with a 10000-character
    ''' limit. The getter itself returns the text as stored and does not cut it to that length.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property VenueID_Notes As String
        Get
            ' The designer gets a fixed placeholder so the layout can be seen without a linked
            ' contact.
            If IsDesignMode Then
                Return "(Notes Value)"
            Else
                ' The null-conditional gives Nothing when no venue contact is linked, instead of
                ' throwing.
                Return VenueID_ContactLK?.Notes
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_Notes_Label As String
        Get
            ' The override is looked up by the prefixed key VenueID_Notes, but the translation by
            ' the bare key Notes. So a translation applies to any field that asks for Notes, while
            ' an override applies only to this field. The returned text is whatever
            ' UserGetLabelDsc leaves in returnString when it reports an override.
            Dim returnString As String = ""
            ' A user label override is tried first. Only when it reports no label does the
            ' translated string apply, with the English text as its fallback.
            If Not UserGetLabelDsc("VenueID_Notes", returnString) Then returnString = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return returnString
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show always win. Only when no rule is given does the empty check below apply, and
    ''' only in View mode, so edit forms still show the empty field for entry.
    ''' </summary>
    Public ReadOnly Property VenueID_Notes_Visible As Boolean
        Get
            ' For example, with Notspecified, View mode and notes of "", the result is False. The
            ' same contact in any other ViewMode gives True, because the empty test never runs
            ' there.
            Select Case UserCodeCheckVisibility("VenueID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Any ViewMode other than View skips the empty test and goes straight to the
                    ' True below.
                    If ViewMode = EditViewModeEnum.View Then
                        ' In Visual Basic a string equals "" when it is Nothing too, so this hides
                        ' the notes when there is no linked contact as well as when its notes are
                        ' null or empty.
                        If VenueID_Notes = "" Then
                            Return False
                        End If
                    End If
                    ' This line is reached for Notspecified in every mode once the empty test, if
                    ' it ran, found text. So in edit modes the notes show unless a rule hides
                    ' them.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The contact ID is a nullable Guid. A contact without one, or no linked contact at all,
    ''' yields Nothing, which the _Visible check treats as empty.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property VenueID_ZendevioContactID As Guid?
        Get
            If IsDesignMode Then
                ' The design value has HasValue set, so the field stays visible in the designer
                ' under the View-mode empty rule.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When VenueID_ContactLK is Nothing, the null-conditional yields Nothing here
                ' rather than throwing. The _Visible property reads that as an absent ID.
                Return VenueID_ContactLK?.ZendevioContactID
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_ZendevioContactID_Label As String
        Get
            Dim returnString As String = ""
            ' The English fallback "Zendevio Contact ID" is what GetLanguageString is given for
            ' the case where the key "ZendevioContactID" has no translation.
            If Not UserGetLabelDsc("VenueID_ZendevioContactID", returnString) Then returnString = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_ZendevioContactID_Visible As Boolean
        Get
            ' The rule lookup runs before any value test. So Show makes the field visible even in
            ' View mode when no ID is set, and Hide hides it even when one is.
            Select Case UserCodeCheckVisibility("VenueID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditViewModeEnum.View Then
                        ' With no rule and in View mode, an absent ID hides the field. This
                        ' includes the case where no contact is linked.
                        If Not VenueID_ZendevioContactID.HasValue Then
                            Return False
                        End If
                    End If
                    ' Edit modes fall through to True whether or not an ID is set, so the field
                    ' stays available for entry.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' BusinessType is held as a nullable Guid, an identifier rather than display text. This
    ''' property returns it unchanged, and no _Formatted member turns it into readable text here.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property VenueID_BusinessType As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Outside design mode the nullable Guid comes straight from the linked contact, or
                ' Nothing when none is linked.
                Return VenueID_ContactLK?.BusinessType
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_BusinessType_Label As String
        Get
            Dim returnString As String = ""
            ' The translation key is "BusinessType", with "Business Type" as the English fallback
            ' when no translation exists.
            If Not UserGetLabelDsc("VenueID_BusinessType", returnString) Then returnString = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_BusinessType_Visible As Boolean
        Get
            ' For example, in View mode with no rule and no business type the result is False.
            ' Switching ViewMode to an edit mode with the same data gives True.
            Select Case UserCodeCheckVisibility("VenueID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditViewModeEnum.View Then
                        ' Same HasValue rule as the contact ID: an absent business type is hidden
                        ' only in View mode.
                        If Not VenueID_BusinessType.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Longitude is a plain Single, not a nullable one, so it has no separate empty state. The
    ''' visibility check therefore has to treat 0 as empty.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property VenueID_Longitude As Single
        Get
            If IsDesignMode Then
                ' Design mode returns 1 rather than 0 because 0 counts as empty in View mode and
                ' would hide the field in the designer.
                Return 1
            Else
                Return VenueID_ContactLK?.Longitude
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue gets the first say. Only when it reports no formatted value is the
    ''' number turned into text here.
    ''' </summary>
    Public ReadOnly Property VenueID_Longitude_Formatted As String
        Get
            Dim returnString As String = ""
            ' The fallback interpolation formats with the current culture, so 1.5 shows as "1,5"
            ' under a culture that uses a decimal comma.
            If Not UserGetFormattedValue("VenueID_Longitude", returnString) Then returnString = $"{VenueID_Longitude}"
            ' For example, with no override and a longitude of 0, this returns "0", even though
            ' the _Visible property would hide that value in View mode.
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_Longitude_Label As String
        Get
            Dim returnString As String = ""
            ' The language key "Longitude" and its English fallback are the same word, so a
            ' missing translation shows the plain English label.
            If Not UserGetLabelDsc("VenueID_Longitude", returnString) Then returnString = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditViewModeEnum.View Then
                        ' Nothing for a Single is 0, so in View mode with no user rule a longitude
                        ' of exactly 0 is hidden as if empty, just like a missing one.
                        If VenueID_Longitude = Nothing Then
                            Return False
                        End If
                    End If
                    ' In edit modes a zero coordinate stays visible, so the field can still be
                    ' filled in or corrected.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Latitude mirrors longitude in type, design placeholder, formatting and empty rule. A change
    ''' to one needs the same change to the other to keep the pair consistent.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property VenueID_Latitude As Single
        Get
            If IsDesignMode Then
                ' Non-zero for the same reason as longitude: 0 would hide the field in View mode.
                Return 1
            Else
                Return VenueID_ContactLK?.Latitude
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_Latitude_Formatted As String
        Get
            Dim returnString As String = ""
            ' Same fallback as longitude, so the decimal separator follows the current culture.
            If Not UserGetFormattedValue("VenueID_Latitude", returnString) Then returnString = $"{VenueID_Latitude}"
            ' For example, with no override and a latitude of 2.25, this is "2.25" under a culture
            ' with a decimal point.
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_Latitude_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("VenueID_Latitude", returnString) Then returnString = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditViewModeEnum.View Then
                        ' Same rule as longitude: comparing with Nothing means comparing with 0,
                        ' so in View mode a latitude of exactly 0 is hidden.
                        If VenueID_Latitude = Nothing Then
                            Return False
                        End If
                    End If
                    ' Edit modes reach this True even for a latitude of 0, matching the longitude
                    ' rule.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The editor attribute binds this flag to the BlockAllCommunication column of tblContact. The
    ''' property is a plain Boolean with no nullable form.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property VenueID_BlockAllCommunication As Boolean
        Get
            ' Design mode returns False. With no empty rule on this field, that value still shows
            ' in the designer.
            If IsDesignMode Then
                Return False
            Else
                Return VenueID_ContactLK?.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_BlockAllCommunication_Label As String
        Get
            Dim returnString As String = ""
            ' The translation key is "BlockAllCommunication", with the spaced English text as the
            ' fallback.
            If Not UserGetLabelDsc("VenueID_BlockAllCommunication", returnString) Then returnString = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return returnString
        End Get
    End Property
    ''' <summary>
    ''' There is no empty check here because False is a real setting for a Boolean and has to stay
    ''' visible.
    ''' </summary>
    Public ReadOnly Property VenueID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_BlockAllCommunication")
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
    ''' The editor attribute gives the tags a 4000-character limit. This getter passes the stored
    ''' text through as is.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property VenueID_Tags As String
        Get
            ' The placeholder text is not empty, so the View-mode empty test below does not hide
            ' the tags in the designer.
            If IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' This gives Nothing when no venue contact is linked. The View-mode test below
                ' counts Nothing as empty.
                Return VenueID_ContactLK?.Tags
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_Tags_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("VenueID_Tags", returnString) Then returnString = XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditViewModeEnum.View Then
                        ' As with notes, Nothing and "" both count as empty, so a missing contact
                        ' also hides the tags in View mode.
                        If VenueID_Tags = "" Then
                            Return False
                        End If
                    End If
                    ' Outside View mode, or when the tags hold text, the field shows unless a rule
                    ' hid it above.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VenueID_Archive_Label As String
        Get
            Dim returnString As String = ""
            ' The translation key is the plain "Archive". Any field asking for that key gets the
            ' same translated label.
            If Not UserGetLabelDsc("VenueID_Archive", returnString) Then returnString = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return returnString
        End Get
    End Property
    ''' <summary>
    ''' Only the label and visibility for this key are defined here. Visibility ignores the flag's
    ''' value.
    ''' </summary>
    Public ReadOnly Property VenueID_Archive_Visible As Boolean
        Get
            ' Because no value is read, the result comes only from the rule lookup, with
            ' Notspecified showing the field.
            Select Case UserCodeCheckVisibility("VenueID_Archive")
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
    ''' AnonymisedDate is a nullable Date. The empty state is Nothing, and both _Formatted and
    ''' _Visible test HasValue for it.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property VenueID_AnonymisedDate As Date?
        Get
            If IsDesignMode Then
                ' The design date is parsed from text with the current culture and has a value, so
                ' the formatted text and View-mode visibility both appear in the designer.
                Return CDate("01-Jan-2000")
            Else
                ' This is Nothing both when no contact is linked and when the contact's date is
                ' not set. The two cases cannot be told apart here.
                Return VenueID_ContactLK?.AnonymisedDate
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_AnonymisedDate_Formatted As String
        Get
            Dim returnString As String = ""
            ' A user-supplied formatted value wins even when it is empty. The built-in format is
            ' used only when no override is given.
            If Not UserGetFormattedValue("VenueID_AnonymisedDate", returnString) Then
                ' The HasValue guard means the CDate below only ever converts a date that is set.
                If VenueID_AnonymisedDate.HasValue Then
                    ' This uses the UI culture, not the formatting culture, so month abbreviations
                    ' follow the display language. Day and year are two digits and the month is
                    ' the abbreviated name.
                    returnString = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CDate(VenueID_AnonymisedDate))
                End If
            End If
            ' With no override and no date, this stays "" rather than Nothing.
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_AnonymisedDate_Label As String
        Get
            Dim returnString As String = ""
            ' The translation key is "AnonymisedDate", with "Anonymised Date" as the English
            ' fallback.
            If Not UserGetLabelDsc("VenueID_AnonymisedDate", returnString) Then returnString = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditViewModeEnum.View Then
                        ' An anonymised date that is not set hides the field in View mode, so a
                        ' contact that was never anonymised shows no empty row.
                        If Not VenueID_AnonymisedDate.HasValue Then
                            Return False
                        End If
                    End If
                    ' Edit modes fall through to True even for an unset date, so the field is
                    ' there to be filled.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the tblContact fields above, the archive flags pass an empty table name to the editor
    ''' attribute, naming only the field.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property VenueID_UserArchive As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                ' The null-conditional result goes through CBool to fit the property's Boolean
                ' type.
                Return CBool(VenueID_ContactLK?.UserArchive)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_UserArchive_Label As String
        Get
            Dim returnString As String = ""
            ' The translation key is "UserArchive". The override key carries the VenueID_ prefix
            ' and the translation key does not.
            If Not UserGetLabelDsc("VenueID_UserArchive", returnString) Then returnString = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            Return returnString
        End Get
    End Property
    ''' <summary>
    ''' The archive flags have no empty rule. A False flag is still shown unless a user rule hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property VenueID_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, the flag shows whether it is True or False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' DebtorArchive has the same shape as UserArchive: a False placeholder in design mode, the
    ''' contact's flag through CBool otherwise, and no empty rule in its _Visible property.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property VenueID_DebtorArchive As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Return CBool(VenueID_ContactLK?.DebtorArchive)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_DebtorArchive_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("VenueID_DebtorArchive", returnString) Then returnString = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            Return returnString
        End Get
    End Property
    ''' <summary>
    ''' Only Hide, or a result outside the three handled members, hides this flag. Its value plays
    ''' no part.
    ''' </summary>
    Public ReadOnly Property VenueID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_DebtorArchive")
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
    ''' SchoolArchive repeats the archive pattern with its own editor field name and visibility key.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property VenueID_SchoolArchive As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Return CBool(VenueID_ContactLK?.SchoolArchive)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_SchoolArchive_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("VenueID_SchoolArchive", returnString) Then returnString = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_SchoolArchive")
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
    ''' CentreArchive follows the same pattern. Its key "VenueID_CentreArchive" is separate from the
    ''' category key "VenueID_ContactCategory_Centre", so rules for one do not affect the other.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property VenueID_CentreArchive As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Return CBool(VenueID_ContactLK?.CentreArchive)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_CentreArchive_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("VenueID_CentreArchive", returnString) Then returnString = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_CentreArchive")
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
    ''' TeacherArchive, like the other archive flags, reads its value from the linked contact in the
    ''' same way.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property VenueID_TeacherArchive As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Return CBool(VenueID_ContactLK?.TeacherArchive)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_TeacherArchive_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("VenueID_TeacherArchive", returnString) Then returnString = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_TeacherArchive")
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
    ''' BookerArchive completes the run of archive flags that are declared value first and
    ''' visibility last.
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property VenueID_BookerArchive As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Return CBool(VenueID_ContactLK?.BookerArchive)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_BookerArchive_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("VenueID_BookerArchive", returnString) Then returnString = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property VenueID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_BookerArchive")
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
    ''' This visibility is declared before the value it governs. Member order in the class has no
    ''' effect on behaviour.
    ''' </summary>
    Public ReadOnly Property VenueID_PupilArchive_Visible As Boolean
        Get
            ' As with every archive flag, Notspecified shows the field regardless of its value.
            Select Case UserCodeCheckVisibility("VenueID_PupilArchive")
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
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property VenueID_PupilArchive As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                ' The contact's PupilArchive flag is passed through CBool, the same conversion the
                ' other archive flags use.
                Return CBool(VenueID_ContactLK?.PupilArchive)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_PupilArchive_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("VenueID_PupilArchive", returnString) Then returnString = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            Return returnString
        End Get
    End Property
    ''' <summary>
    ''' RepairerArchive is also declared visibility first. Its value and label follow below.
    ''' </summary>
    Public ReadOnly Property VenueID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_RepairerArchive")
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
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property VenueID_RepairerArchive As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                ' The Repairer flag is read the same way as the other archive flags, through
                ' CBool.
                Return CBool(VenueID_ContactLK?.RepairerArchive)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_RepairerArchive_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("VenueID_RepairerArchive", returnString) Then returnString = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            Return returnString
        End Get
    End Property
    ''' <summary>
    ''' CustomerArchive is the last flag in this region to be declared visibility first. It uses the
    ''' same mapping with its own key.
    ''' </summary>
    Public ReadOnly Property VenueID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_CustomerArchive")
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
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property VenueID_CustomerArchive As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                ' Outside design mode the flag comes from the linked contact through CBool.
                Return CBool(VenueID_ContactLK?.CustomerArchive)
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_CustomerArchive_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("VenueID_CustomerArchive", returnString) Then returnString = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            Return returnString
        End Get
    End Property
#End Region
#Region "LKContact 2 (VenueID_ContactLKID)"
    ''' <summary>
    ''' There is no _Visible member for the account number in this region.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property VenueID_AccountNo As String
        Get
            ' The design placeholder fits within the 30-character limit set on the editor
            ' attribute.
            If IsDesignMode Then
                Return "(AccountNo Value)"
            Else
                ' This gives Nothing when no venue contact is linked. With no empty test in this
                ' region, that Nothing reaches the binding unchanged.
                Return VenueID_ContactLK?.AccountNo
            End If
        End Get
    End Property
    Public ReadOnly Property VenueID_AccountNo_Label As String
        Get
            Dim returnString As String = ""
            ' The translation key "AccountNo" falls back to "Account No" when no translation
            ' exists. The override is looked up by the prefixed "VenueID_AccountNo".
            If Not UserGetLabelDsc("VenueID_AccountNo", returnString) Then returnString = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            Return returnString
        End Get
    End Property

#End Region
#End Region

End Class
