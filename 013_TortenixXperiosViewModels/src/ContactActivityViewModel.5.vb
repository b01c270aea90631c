' Exposes fields of the loaded contact as read-only properties of ContactActivityViewModel: a
' value read from UserID_ContactLK, a caption, a visibility flag, and display text for longitude,
' latitude and the anonymised date. Each value getter returns a placeholder under
' Bootstrapper.IsDesignMode. Otherwise it reads the contact through a null-conditional, so with no
' contact loaded it yields Nothing, 0 or False. Captions and display text first ask a user hook
' (UserGetLabelDsc, UserGetFormattedValue) and fall back to XperiosLanguage or String.Format only
' when the hook returns False. Visibility asks UserCodeCheckVisibility first, and only on a
' Notspecified answer can ViewMode, and in search mode the field's own data, decide. Each hook
' call passes the property's name as a literal string, which the compiler does not keep in step
' with the property name.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp


Partial Public Class ContactActivityViewModel


#Region "UserID_ContactCategory_XperiosCustomer Properties"


    ''' <summary>
    ''' Shows or hides the XperiosCustomer category field from the UserCodeCheckVisibility answer
    ''' alone. Neither ViewMode nor any contact data is read, so the result changes only when that
    ''' answer changes.
    ''' </summary>
    Public ReadOnly Property UserID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get

            ' An explicit Show or no setting at all makes the category visible. Hide and any other
            ' enum value hide it. No ViewMode check is made here, so these category fields stay
            ' visible in search mode even without data.
            Select Case UserCodeCheckVisibility("UserID_ContactCategory_XperiosCustomer")
                ' The Case lines test distinct enum values, so their order does not change the
                ' outcome. An enum value not listed falls through to Case Else and hides the
                ' field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' Any enum value other than Hide, Show or Notspecified hides the field.
                    Return False
            End Select

        End Get
    End Property

#End Region 'UserID_ContactCategory_XperiosCustomer Properties

#Region "UserID_ContactCategory_Creditor Properties"

    ''' <summary>
    ''' Creditor category flag with the same mapping as the XperiosCustomer flag: Show or
    ''' Notspecified gives True, and Hide or anything else gives False.
    ''' </summary>
    Public ReadOnly Property UserID_ContactCategory_Creditor_Visible As Boolean
        Get

            ' The key is a string literal that matches the property name. Renaming the property
            ' leaves the lookup on the old key, because nothing ties the two together.
            Select Case UserCodeCheckVisibility("UserID_ContactCategory_Creditor")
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

#End Region 'UserID_ContactCategory_Creditor Properties

#Region "UserID_ContactCategory_Pupil Properties"

    ''' <summary>
    ''' Pupil category flag. Only the key string differs from the other category flags, and the
    ''' answer is mapped in the same three-way way.
    ''' </summary>
    Public ReadOnly Property UserID_ContactCategory_Pupil_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UserID_ContactCategory_Pupil")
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

#End Region 'UserID_ContactCategory_Pupil Properties

#Region "UserID_ContactCategory_Booker Properties"

    ''' <summary>
    ''' Booker category flag. For example, Hide from UserCodeCheckVisibility gives False, and Show
    ''' or Notspecified gives True in any ViewMode.
    ''' </summary>
    Public ReadOnly Property UserID_ContactCategory_Booker_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UserID_ContactCategory_Booker")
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

#End Region 'UserID_ContactCategory_Booker Properties

#Region "UserID_ContactCategory_School Properties"

    ''' <summary>
    ''' School category flag. Like the other category flags, it is evaluated again on each read
    ''' because the getter stores nothing.
    ''' </summary>
    Public ReadOnly Property UserID_ContactCategory_School_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UserID_ContactCategory_School")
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

#End Region 'UserID_ContactCategory_School Properties

#Region "UserID_ContactCategory_XperiosUser Properties"

    ''' <summary>
    ''' XperiosUser category flag, keyed on "UserID_ContactCategory_XperiosUser". It uses the same
    ''' mapping as the other category flags.
    ''' </summary>
    Public ReadOnly Property UserID_ContactCategory_XperiosUser_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UserID_ContactCategory_XperiosUser")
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

#End Region 'UserID_ContactCategory_XperiosUser Properties

#Region "UserID_Notes Properties"

    ''' <summary>
    ''' MaxLength 10000 is given on the attribute only. The getter itself applies no length limit.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property UserID_Notes As String
        Get
            ' In design mode a fixed placeholder is returned so the designer has text without a
            ' loaded contact. Because it is non-empty, the search-mode check also treats the field
            ' as filled.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            ' If UserID_ContactLK is Nothing, the null-conditional returns Nothing instead of
            ' throwing.
            Return UserID_ContactLK?.Notes
        End Get
    End Property

    Public ReadOnly Property UserID_Notes_Label As String
        Get
            ' UserGetLabelDsc fills _Result only when it returns True. Otherwise the label comes
            ' from XperiosLanguage under the key "Notes". Every label property here follows this
            ' order: override first, then translation.
            Dim _Result As String = ""
            ' With no override, the caption is whatever XperiosLanguage.GetLanguageString returns
            ' for the key "Notes" and the text "Notes". Nothing here checks that result for
            ' Nothing.
            If Not UserGetLabelDsc("UserID_Notes", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            ' Nothing is cached. Each read calls the hook again and, if needed, the language
            ' lookup, so a changed override or language shows on the next read.
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' The decision goes in this order: hook answer, then ViewMode, then the notes text. For
    ''' example, Notspecified in search mode gives True for notes "call back" and False when the
    ''' notes are Nothing.
    ''' </summary>
    Public ReadOnly Property UserID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only search mode hides empty notes. In every other mode the field shows even
                    ' when blank.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' VB string equality treats Nothing as equal to "". Null notes are
                            ' hidden in search mode the same as blank ones, and so is the case
                            ' where UserID_ContactLK is Nothing.
                            If Me.UserID_Notes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Every ViewMode other than Search shows the notes whether or not any text
                        ' is present.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_Notes Properties

#Region "UserID_ZendevioContactID Properties"

    ''' <summary>
    ''' A nullable Guid taken from the loaded contact. A missing contact and a contact with no
    ''' Zendevio ID both give Nothing, and the search-mode check reads Nothing as empty.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property UserID_ZendevioContactID As Guid?
        Get
            ' The design-mode Guid has a value, so the search-mode HasValue check shows this field
            ' in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional gives Nothing when no contact is loaded. Otherwise the
            ' contact's Guid? passes through unchanged.
            Return UserID_ContactLK?.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the key "ZendevioContactID" with the text "Zendevio Contact ID". A
    ''' True from UserGetLabelDsc skips the language lookup entirely.
    ''' </summary>
    Public ReadOnly Property UserID_ZendevioContactID_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_ZendevioContactID", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same three-step decision as UserID_Notes_Visible, but here empty means a null
    ''' Guid, not blank text.
    ''' </summary>
    Public ReadOnly Property UserID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' This parses as Not (HasValue = True). The field is hidden only when
                            ' the Guid is null, and any assigned Guid counts as filled.
                            If Not Me.UserID_ZendevioContactID.HasValue = True Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside search mode the field shows even when no Guid is stored.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_ZendevioContactID Properties

#Region "UserID_BusinessType Properties"

    ''' <summary>
    ''' BusinessType is held as a nullable Guid and read the same way as ZendevioContactID. This
    ''' getter does no lookup of a type name.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property UserID_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return UserID_ContactLK?.BusinessType
        End Get
    End Property

    ''' <summary>
    ''' Caption for BusinessType: the override comes first, otherwise the key "BusinessType" with
    ''' the text "Business Type".
    ''' </summary>
    Public ReadOnly Property UserID_BusinessType_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_BusinessType", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for BusinessType. For example, Notspecified in Search with a stored Guid gives
    ''' True, and Notspecified in Search with Nothing gives False.
    ''' </summary>
    Public ReadOnly Property UserID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Same precedence as above: the field is hidden in search mode only
                            ' when BusinessType has no value.
                            If Not Me.UserID_BusinessType.HasValue = True Then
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

#End Region 'UserID_BusinessType Properties

#Region "UserID_Longitude Properties"

    ''' <summary>
    ''' Longitude is a non-nullable Single, so to any caller a missing value and a stored 0 look the
    ''' same.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property UserID_Longitude As Single
        Get
            ' The design value 1 is non-zero, so the search-mode check shows the field in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' If(x, 0) unwraps the nullable Single. A stored -0.1275 is returned unchanged, while
            ' a null longitude or a missing contact gives 0.
            Return If(UserID_ContactLK?.Longitude, 0)
        End Get
    End Property

    ''' <summary>
    ''' Display text for longitude. The override hook is asked first, and the number is converted by
    ''' String.Format only when the hook returns False.
    ''' </summary>
    Public ReadOnly Property UserID_Longitude_Formatted As String
        Get
            Dim _Result As String = ""
            ' UserGetFormattedValue fills _Result only when it returns True. Otherwise the raw
            ' value is formatted.
            If Not UserGetFormattedValue("UserID_Longitude", _Result) Then
                ' String.Format without a provider uses the current culture, so 12.5 shows as
                ' "12,5" under a comma-decimal culture. A value from UserGetFormattedValue takes
                ' precedence over this default.
                _Result = String.Format("{0}", Me.UserID_Longitude)
            End If
            ' The text is rebuilt on each read from the current longitude, so it always reflects
            ' the contact loaded at the time of the read.
            Return _Result
        End Get
    End Property

    Public ReadOnly Property UserID_Longitude_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_Longitude", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Longitude visibility in the usual order: Hide or Show from the hook wins, Notspecified
    ''' defers to ViewMode, and only Search looks at the value.
    ''' </summary>
    Public ReadOnly Property UserID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Comparing a Single with Nothing compares it with 0. In search mode a
                            ' longitude of exactly 0 therefore counts as empty and hides the
                            ' field.
                            If Me.UserID_Longitude = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        ' In any ViewMode other than Search, a longitude of 0 is still shown.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_Longitude Properties

#Region "UserID_Latitude Properties"

    ''' <summary>
    ''' Latitude works like longitude: a non-nullable Single where a null value and a missing
    ''' contact both become 0.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property UserID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' For example, a contact latitude of 51.5 is returned as 51.5, and with
            ' UserID_ContactLK Nothing the result is 0.
            Return If(UserID_ContactLK?.Latitude, 0)
        End Get
    End Property

    ''' <summary>
    ''' Latitude display text, built the same way as UserID_Longitude_Formatted but with its own
    ''' hook key.
    ''' </summary>
    Public ReadOnly Property UserID_Latitude_Formatted As String
        Get
            Dim _Result As String = ""
            If Not UserGetFormattedValue("UserID_Latitude", _Result) Then
                ' The current culture decides the decimal separator here. An override from
                ' UserGetFormattedValue replaces this default entirely.
                _Result = String.Format("{0}", Me.UserID_Latitude)
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Caption for latitude. The key and the fallback text are both "Latitude".
    ''' </summary>
    Public ReadOnly Property UserID_Latitude_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_Latitude", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Latitude visibility. For example, Notspecified in Search with latitude 51.5 gives True,
    ''' while latitude 0 gives False.
    ''' </summary>
    Public ReadOnly Property UserID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' A latitude of exactly 0 is treated as empty in search mode and hides
                            ' the field, the same way as longitude.
                            If Me.UserID_Latitude = Nothing Then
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

#End Region 'UserID_Latitude Properties

#Region "UserID_BlockAllCommunication Properties"

    ''' <summary>
    ''' The flag reads False when no contact is loaded, so callers cannot tell an unloaded contact
    ''' from one that is not blocked.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property UserID_BlockAllCommunication As Boolean
        Get
            ' In design mode the flag shows as False.
            If Bootstrapper.IsDesignMode Then Return False
            ' If(x, False) unwraps the nullable Boolean from the contact, so a null flag on a
            ' loaded contact also becomes False.
            Return If(UserID_ContactLK?.BlockAllCommunication, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the flag: key "BlockAllCommunication", text "Block All Communication", with the
    ''' override asked first.
    ''' </summary>
    Public ReadOnly Property UserID_BlockAllCommunication_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_BlockAllCommunication", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Only a Hide answer, or an enum value outside the three handled, hides this flag. Its own
    ''' True or False value never affects visibility.
    ''' </summary>
    Public ReadOnly Property UserID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean flag has no empty state, so the Select on ViewMode always returns
                    ' True. The flag shows in search mode as well.
                    Select Case ViewMode
                        ' A single Case Else keeps the same shape as the other visibility
                        ' properties. ViewMode is evaluated but cannot change the result.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_BlockAllCommunication Properties

#Region "UserID_Tags Properties"

    ''' <summary>
    ''' MaxLength 4000 is given on the attribute only. The getter returns the stored tags unchanged.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property UserID_Tags As String
        Get
            ' Design mode returns fixed text, so the search-mode test below treats the tags as
            ' filled in the designer.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' Tags come back exactly as stored, or Nothing when no contact is loaded. No splitting
            ' or trimming happens here.
            Return UserID_ContactLK?.Tags
        End Get
    End Property

    ''' <summary>
    ''' Caption for tags. The key and the fallback text are both "Tags".
    ''' </summary>
    Public ReadOnly Property UserID_Tags_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_Tags", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Tags visibility. For example, Notspecified in search mode with tags "vip" gives True, and
    ''' with tags Nothing gives False.
    ''' </summary>
    Public ReadOnly Property UserID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Null tags and empty tags both count as empty here, because Nothing =
                            ' "" is True for VB strings.
                            If Me.UserID_Tags = "" Then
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

#End Region 'UserID_Tags Properties

#Region "UserID_Archive Properties"


    ''' <summary>
    ''' Caption for Archive. The key and text are both "Archive", resolved through the same
    ''' override-then-translation order.
    ''' </summary>
    Public ReadOnly Property UserID_Archive_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_Archive", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Archive visibility depends only on the hook answer: Show and Notspecified give True, and
    ''' anything else gives False.
    ''' </summary>
    Public ReadOnly Property UserID_Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UserID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Archive visibility ignores ViewMode, so in search mode it is visible unless
                    ' explicitly hidden.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'UserID_Archive Properties

#Region "UserID_AnonymisedDate Properties"

    ''' <summary>
    ''' A nullable Date from the loaded contact. Nothing means either that no contact is loaded or
    ''' that no anonymised date is stored.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property UserID_AnonymisedDate As Date?
        Get
            ' This is the design-mode placeholder date. CDate parses the text according to the
            ' current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return UserID_ContactLK?.AnonymisedDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for the anonymised date. The override comes first, otherwise the date is
    ''' rendered as dd-MMM-yy when one exists.
    ''' </summary>
    Public ReadOnly Property UserID_AnonymisedDate_Formatted As String
        Get
            Dim _Result As String = ""
            ' The override check runs first, so a configured format is also asked for when the
            ' date is null.
            If Not UserGetFormattedValue("UserID_AnonymisedDate", _Result) Then
                ' With no date the result stays "", never a formatted placeholder.
                If Me.UserID_AnonymisedDate.HasValue Then
                    ' Month names follow CurrentUICulture, not CurrentCulture. For example, 5
                    ' March 2021 gives "05-Mar-21" under an English UI culture.
                    _Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.UserID_AnonymisedDate)
                End If
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the anonymised date: key "AnonymisedDate", text "Anonymised Date".
    ''' </summary>
    Public ReadOnly Property UserID_AnonymisedDate_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_AnonymisedDate", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Anonymised date visibility. For example, Notspecified in a non-search mode gives True even
    ''' with no date, while in search mode a null date gives False.
    ''' </summary>
    Public ReadOnly Property UserID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In search mode the field is hidden only when there is no anonymised
                            ' date.
                            If Not Me.UserID_AnonymisedDate.HasValue = True Then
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

#End Region 'UserID_AnonymisedDate Properties

#Region "UserID_UserArchive Properties"

    ''' <summary>
    ''' The archive flags carry an empty table name on the attribute, unlike the tblContact fields
    ''' above.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property UserID_UserArchive As Boolean
        Get
            ' UserArchive reads False in design mode. Through If(x, False) it also reads False
            ' when no contact is loaded or the stored flag is null.
            If Bootstrapper.IsDesignMode Then Return False
            Return If(UserID_ContactLK?.UserArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption for UserArchive: key "UserArchive", text "User Archive".
    ''' </summary>
    Public ReadOnly Property UserID_UserArchive_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_UserArchive", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' As with the other archive flags, UserArchive is hidden only by Hide or an unlisted enum
    ''' value. Its own True or False never changes visibility.
    ''' </summary>
    Public ReadOnly Property UserID_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_UserArchive Properties

#Region "UserID_DebtorArchive Properties"

    ''' <summary>
    ''' DebtorArchive follows the UserArchive pattern: design mode and missing data both give False.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property UserID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(UserID_ContactLK?.DebtorArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption for DebtorArchive: key "DebtorArchive", text "Debtor Archive", asked only after the
    ''' override returns False.
    ''' </summary>
    Public ReadOnly Property UserID_DebtorArchive_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_DebtorArchive", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for DebtorArchive is decided by the hook alone, the same as for the other archive
    ''' flags.
    ''' </summary>
    Public ReadOnly Property UserID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_DebtorArchive Properties

#Region "UserID_SchoolArchive Properties"

    ''' <summary>
    ''' The SchoolArchive flag is read from the loaded contact, with False as the fallback for a
    ''' null value or no contact.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property UserID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(UserID_ContactLK?.SchoolArchive, False)
        End Get
    End Property

    Public ReadOnly Property UserID_SchoolArchive_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_SchoolArchive", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' SchoolArchive visibility. Show or Notspecified gives True in every ViewMode.
    ''' </summary>
    Public ReadOnly Property UserID_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_SchoolArchive Properties

#Region "UserID_CentreArchive Properties"

    ''' <summary>
    ''' CentreArchive flag. A null value on the contact and a missing contact both read False.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property UserID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(UserID_ContactLK?.CentreArchive, False)
        End Get
    End Property

    Public ReadOnly Property UserID_CentreArchive_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_CentreArchive", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return _Result
        End Get
    End Property

    Public ReadOnly Property UserID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_CentreArchive Properties

#Region "UserID_TeacherArchive Properties"

    ''' <summary>
    ''' TeacherArchive flag, with the same shape as the other archive flags: False in design mode
    ''' and False when there is no data.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property UserID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(UserID_ContactLK?.TeacherArchive, False)
        End Get
    End Property

    Public ReadOnly Property UserID_TeacherArchive_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_TeacherArchive", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return _Result
        End Get
    End Property

    Public ReadOnly Property UserID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_TeacherArchive Properties

#Region "UserID_BookerArchive Properties"

    ''' <summary>
    ''' BookerArchive flag, unwrapped from the contact's nullable value with False as the default.
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property UserID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(UserID_ContactLK?.BookerArchive, False)
        End Get
    End Property

    Public ReadOnly Property UserID_BookerArchive_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_BookerArchive", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return _Result
        End Get
    End Property

    Public ReadOnly Property UserID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_BookerArchive Properties

#Region "UserID_PupilArchive Properties"

    ''' <summary>
    ''' PupilArchive flag. With no contact loaded it reads False, the same as a contact whose flag
    ''' is False.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property UserID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(UserID_ContactLK?.PupilArchive, False)
        End Get
    End Property

    Public ReadOnly Property UserID_PupilArchive_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_PupilArchive", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return _Result
        End Get
    End Property

    Public ReadOnly Property UserID_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_PupilArchive Properties

#Region "UserID_RepairerArchive Properties"

    ''' <summary>
    ''' RepairerArchive flag, read the same way as the other archive flags.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property UserID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(UserID_ContactLK?.RepairerArchive, False)
        End Get
    End Property

    Public ReadOnly Property UserID_RepairerArchive_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_RepairerArchive", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return _Result
        End Get
    End Property

    Public ReadOnly Property UserID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_RepairerArchive Properties

#Region "UserID_CustomerArchive Properties"

    ''' <summary>
    ''' CustomerArchive flag. Design mode, a missing contact and a null stored value all give False.
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property UserID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(UserID_ContactLK?.CustomerArchive, False)
        End Get
    End Property

    Public ReadOnly Property UserID_CustomerArchive_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_CustomerArchive", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return _Result
        End Get
    End Property

    Public ReadOnly Property UserID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'UserID_CustomerArchive Properties

#Region "UserID_AccountNo Properties"

    ''' <summary>
    ''' MaxLength 30 is declared on the attribute, and the table name is empty, unlike the
    ''' tblContact fields.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property UserID_AccountNo As String
        Get
            ' The fixed design-mode text also passes the non-empty test in the search-mode
            ' visibility check below.
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' The account number is returned as stored on the contact. This getter does not
            ' enforce the attribute's MaxLength of 30.
            Return UserID_ContactLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property UserID_AccountNo_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_AccountNo", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Account number visibility. For example, Notspecified in Search with account "AC-100" gives
    ''' True, while Nothing gives False.
    ''' </summary>
    Public ReadOnly Property UserID_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' A null account number and an empty one are both hidden in search
                            ' mode.
                            If Me.UserID_AccountNo = "" Then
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

#End Region 'UserID_AccountNo Properties

#Region "UserID_CustomerNo Properties"

    ''' <summary>
    ''' The customer number is a non-nullable Integer, so no contact and a null number both read as
    ''' 0.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property UserID_CustomerNo As Integer
        Get
            ' The design value 1 is non-zero, so the search-mode check keeps the field visible in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' For example, a stored customer number 4711 is returned as 4711. With
            ' UserID_ContactLK Nothing, If(x, 0) supplies 0.
            Return If(UserID_ContactLK?.CustomerNo, 0)
        End Get
    End Property


    ''' <summary>
    ''' Caption for the customer number: key "CustomerNo", text "Customer No".
    ''' </summary>
    Public ReadOnly Property UserID_CustomerNo_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_CustomerNo", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Customer number visibility. Notspecified in search mode shows it for 4711 and hides it for
    ''' 0.
    ''' </summary>
    Public ReadOnly Property UserID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Comparing an Integer with Nothing compares it with 0. Customer
                            ' number 0 is therefore hidden in search mode, just like a missing
                            ' one.
                            If Me.UserID_CustomerNo = Nothing Then
                                ' Returning False here hides the number, so a customer number of 0
                                ' shows in search mode only when the hook answers Show.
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

#End Region 'UserID_CustomerNo Properties

#Region "UserID_SchoolArea Properties"


    ''' <summary>
    ''' The attribute names tblSchool, yet the value is still read from UserID_ContactLK like the
    ''' other fields.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property UserID_SchoolArea As Guid?
        Get
            ' Design mode returns a parsed Guid, so the nullable value has a value in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing contact and a null SchoolArea both give Nothing through the
            ' null-conditional.
            Return UserID_ContactLK?.SchoolArea
        End Get
    End Property

    ''' <summary>
    ''' Caption for SchoolArea: key "SchoolArea", text "School Area", with the override checked
    ''' first.
    ''' </summary>
    Public ReadOnly Property UserID_SchoolArea_Label As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc("UserID_SchoolArea", _Result) Then
                _Result = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return _Result
        End Get
    End Property


#End Region 'UserID_SchoolArea Properties


End Class
