' Exposes read-only fields of a related contact record (through VenueID_ContactLK) and of the
' linked activity lookup (through Activity_ActivityLK) as flat properties of the plan row, so
' bindings can reach them without walking the lookups. Each field comes as a group: the raw value,
' a _Label, a _Visible flag and, for dates, a _Formatted string. Value getters return fixed sample
' data in design mode; otherwise they read through the lookup and fall back to VB's Nothing, the
' type's default, when no lookup is available. Label, format and visibility first ask the
' overridable hooks UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, and use
' built-in defaults only when a hook declines. All activity fields depend on Activity_ActivityLK,
' which finds and caches the lookup entry whose ID equals Activity.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels

Partial Public Class ActivityPlanViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Constructors"

#End Region 'Constructors

#Region "Properties"


#Region "1:1 Properties"

#End Region '1:1 Properties

#Region "1:M Properties"

#End Region '1:M Properties

#Region "M:M Properties"

#End Region '1:M Properties

#Region "Parent Properties"

#Region "VenueID"

#Region "CountryCode"

    ''' <summary>
    ''' Visibility is decided in two stages, and every _Visible property in this class follows the
    ''' same pattern. An explicit Hide or Show from the user hook wins outright. Only NotSet falls
    ''' through to a default that depends on ViewMode: outside View mode the field is always shown
    ''' so it can be worked with, while in View mode an empty value is hidden.
    ''' </summary>
    Public ReadOnly Property VenueID_CountryCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_CountryCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' VB's string equality treats Nothing as equal to "", so both a
                            ' missing contact lookup and an empty country code hide the field in
                            ' View mode.
                            If Me.VenueID_CountryCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value that none of the cases above handle; such
            ' a field is hidden.
            Return False
        End Get
    End Property
#End Region 'CountryCode


#Region "CreatedDate"

    ''' <summary>
    ''' The attribute carries the source table and column names for this field. The value itself is
    ''' only read here, never written back.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property VenueID_CreatedDate() As Date
        Get
            ' In design mode no data is loaded, so a fixed sample date is returned and the
            ' designer has something to render.
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Date is a value type, so Nothing here becomes Date.MinValue.
                ' VenueID_CreatedDate_Visible tests for exactly that value to detect the
                ' no-contact case.
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.CreatedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Produces the display text for the created date. A text override from the user hook takes
    ''' priority over the default formatting.
    ''' </summary>
    Public ReadOnly Property VenueID_CreatedDate_Formatted() As String
        Get
            Dim _value As String = ""
            ' The hook fills _value by reference and returns True when it supplies its own text.
            ' The default format below is applied only when it returns False.
            If Me.UserGetFormattedValue("VenueID_CreatedDate", _value) = False Then
                ' Formats as a two-digit day, the month abbreviation from the current UI culture
                ' and a two-digit year. With no contact, the underlying value is Date.MinValue, so
                ' that date is formatted rather than an empty string.
                _value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.VenueID_CreatedDate)
            End If
            Return _value
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the user hook if it provides one, otherwise from the text lookup
    ''' under the key "CreatedDate" with "Created Date" as the fallback text.
    ''' </summary>
    Public ReadOnly Property VenueID_CreatedDate_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_CreatedDate", _label) = False Then
                ' The text key is the bare field name without the VenueID_ prefix, so it is shared
                ' with any other property that uses the same column name.
                _label = GetTextString("CreatedDate", "Created Date")
            End If
            Return _label
        End Get
    End Property

    Public ReadOnly Property VenueID_CreatedDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_CreatedDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Date.MinValue stands for "no contact" here, because the value getter
                            ' converts Nothing to that date.
                            If Me.VenueID_CreatedDate = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'CreatedDate


#Region "ActiveToDate"

    ''' <summary>
    ''' Unlike CreatedDate, this field is Nullable(Of Date), so a missing contact or an empty column
    ''' stays a true Nothing rather than a sentinel date.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property VenueID_ActiveToDate() As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Returns an empty Nullable, which the Formatted and Visible properties below test
                ' with HasValue and Is Nothing.
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.ActiveToDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Yields "" when there is no date, instead of formatting a placeholder as
    ''' VenueID_CreatedDate_Formatted does.
    ''' </summary>
    Public ReadOnly Property VenueID_ActiveToDate_Formatted() As String
        Get
            Dim _value As String = ""
            If Me.UserGetFormattedValue("VenueID_ActiveToDate", _value) = False Then
                ' The HasValue guard keeps an absent date as the empty string already held in
                ' _value.
                If Me.VenueID_ActiveToDate.HasValue Then
                    _value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.VenueID_ActiveToDate)
                End If
            End If
            Return _value
        End Get
    End Property

    Public ReadOnly Property VenueID_ActiveToDate_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_ActiveToDate", _label) = False Then
                _label = GetTextString("ActiveToDate", "Active To Date")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the nullable date has no value, whether the contact is missing or
    ''' the column is empty.
    ''' </summary>
    Public ReadOnly Property VenueID_ActiveToDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_ActiveToDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If Me.VenueID_ActiveToDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'ActiveToDate


#Region "ContactCategory"

    ''' <summary>
    ''' Integer field. A missing contact and a stored category of 0 give the same result.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property VenueID_ContactCategory() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' In an Integer property, Nothing converts to 0.
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.ContactCategory
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the user hook, falling back to the text lookup keyed
    ''' "ContactCategory". No Formatted property exists for this field, so bindings show the raw
    ''' number.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_ContactCategory", _label) = False Then
                _label = GetTextString("ContactCategory", "Contact Category")
            End If
            Return _label
        End Get
    End Property

    Public ReadOnly Property VenueID_ContactCategory_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' A category of 0 is treated as empty and hidden in View mode. That
                            ' also covers the no-contact case, since the getter then returns 0.
                            If Me.VenueID_ContactCategory = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'ContactCategory


#Region "Notes"

    ''' <summary>
    ''' The attribute records a maximum length of 10000 for this column. This property only reads
    ''' the value and enforces no length.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property VenueID_Notes() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Notes Value)"
            Else
                ' A string property returns a real Nothing here. The Visible check below still
                ' treats it as empty because of VB string comparison.
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.Notes
            End If
        End Get
    End Property

    Public ReadOnly Property VenueID_Notes_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_Notes", _label) = False Then
                _label = GetTextString("Notes", "Notes")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Notes are hidden in View mode when they are Nothing or ""; in every other mode they are
    ''' shown.
    ''' </summary>
    Public ReadOnly Property VenueID_Notes_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_Notes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Nothing = "" evaluates to True in VB, so this single test covers
                            ' both the missing contact and the blank note.
                            If Me.VenueID_Notes = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'Notes


#Region "ZendevioContactID"

    ''' <summary>
    ''' In design mode the sample value is parsed from a fixed GUID literal. At run time the value
    ''' is a nullable GUID, read from the contact lookup.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property VenueID_ZendevioContactID() As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Gives an empty Nullable(Of Guid) when there is no contact, which the Visible
                ' property below treats as absent.
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property VenueID_ZendevioContactID_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_ZendevioContactID", _label) = False Then
                _label = GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode only when no GUID is present. Any GUID that is present, whatever its
    ''' value, counts as shown.
    ''' </summary>
    Public ReadOnly Property VenueID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_ZendevioContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If Me.VenueID_ZendevioContactID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'ZendevioContactID


#Region "BusinessType"

    ''' <summary>
    ''' Same nullable-GUID pattern as VenueID_ZendevioContactID. The raw GUID is exposed, and no
    ''' display text for it is resolved here.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property VenueID_BusinessType() As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' No contact gives an empty Nullable, never an exception.
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.BusinessType
            End If
        End Get
    End Property

    Public ReadOnly Property VenueID_BusinessType_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_BusinessType", _label) = False Then
                _label = GetTextString("BusinessType", "Business Type")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden only when BusinessType has no value. Outside View mode it
    ''' is shown even when empty.
    ''' </summary>
    Public ReadOnly Property VenueID_BusinessType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_BusinessType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If Me.VenueID_BusinessType Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'BusinessType


#Region "Longitude"

    ''' <summary>
    ''' Single field. The design-mode sample is 1.0F so that the designer does not hide it under the
    ''' zero check in the Visible property.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property VenueID_Longitude() As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1.0F
            Else
                ' In a Single property, Nothing converts to 0.0, so a missing contact reads as
                ' longitude 0.
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.Longitude
            End If
        End Get
    End Property

    Public ReadOnly Property VenueID_Longitude_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_Longitude", _label) = False Then
                _label = GetTextString("Longitude", "Longitude")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' A coordinate of exactly 0 is hidden in View mode. This applies equally to a missing contact
    ''' and to a stored value of 0.
    ''' </summary>
    Public ReadOnly Property VenueID_Longitude_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_Longitude")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' With longitude 0.0, which is also the no-contact value, this returns
                            ' False. Any other value, even a very small one, returns True.
                            If Me.VenueID_Longitude = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'Longitude


#Region "Latitude"

    ''' <summary>
    ''' Same pattern as VenueID_Longitude: a Single read from the contact lookup, with a nonzero
    ''' design-mode sample.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property VenueID_Latitude() As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1.0F
            Else
                ' Nothing becomes 0.0 here, the same value the Visible check treats as empty.
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.Latitude
            End If
        End Get
    End Property

    Public ReadOnly Property VenueID_Latitude_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_Latitude", _label) = False Then
                _label = GetTextString("Latitude", "Latitude")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Latitude is hidden in View mode when it equals 0, which includes the no-contact case.
    ''' </summary>
    Public ReadOnly Property VenueID_Latitude_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_Latitude")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' The comparison is exact, so only a true 0.0 hides the field.
                            If Me.VenueID_Latitude = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'Latitude


#Region "BlockAllCommunication"

    ''' <summary>
    ''' Boolean field. In design mode it shows False, the same value returned when there is no
    ''' contact.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property VenueID_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' In a Boolean property, Nothing converts to False, so a missing contact cannot be
                ' told apart from a stored False.
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.BlockAllCommunication
            End If
        End Get
    End Property

    Public ReadOnly Property VenueID_BlockAllCommunication_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_BlockAllCommunication", _label) = False Then
                _label = GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Boolean flags have no empty state in this scheme, so unless the hook says otherwise they are
    ''' shown in every mode.
    ''' </summary>
    Public ReadOnly Property VenueID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' No emptiness test here: False is a meaningful value to display.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'BlockAllCommunication


#Region "Tags"

    ''' <summary>
    ''' The attribute records a maximum length of 4000. The property only reads the value.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property VenueID_Tags() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            Else
                ' Returns Nothing when there is no contact; VenueID_Tags_Visible treats that the
                ' same as blank tags.
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property VenueID_Tags_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_Tags", _label) = False Then
                _label = GetTextString("Tags", "Tags")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Tags follow the string rule: hidden in View mode when Nothing or "", otherwise shown.
    ''' </summary>
    Public ReadOnly Property VenueID_Tags_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_Tags")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Equality with "" is also True for Nothing, so no separate null test
                            ' is needed.
                            If Me.VenueID_Tags = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'Tags


#Region "Archive"

    ''' <summary>
    ''' Boolean read from the contact lookup. The VenueID_ prefix keeps it apart from
    ''' Activity_Archive, which reads the activity lookup.
    ''' </summary>
    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property VenueID_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Nothing becomes False for a Boolean, so "no contact" reads as "not archived".
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property VenueID_Archive_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_Archive", _label) = False Then
                _label = GetTextString("Archive", "Archive")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Like the other Boolean flags, the archive flag is shown in every mode unless the hook hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property VenueID_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'Archive


#Region "ArchivedDate"

    ''' <summary>
    ''' Nullable date: an archive date that was never set stays Nothing, rather than becoming
    ''' Date.MinValue.
    ''' </summary>
    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property VenueID_ArchivedDate() As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' With no contact, the result is an empty Nullable(Of Date).
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.ArchivedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' The formatted archive date is "" when no date is present and the user hook supplies no text.
    ''' Otherwise it uses the same day-month-year pattern as the other dates.
    ''' </summary>
    Public ReadOnly Property VenueID_ArchivedDate_Formatted() As String
        Get
            Dim _value As String = ""
            If Me.UserGetFormattedValue("VenueID_ArchivedDate", _value) = False Then
                If Me.VenueID_ArchivedDate.HasValue Then
                    _value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.VenueID_ArchivedDate)
                End If
            End If
            Return _value
        End Get
    End Property

    Public ReadOnly Property VenueID_ArchivedDate_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_ArchivedDate", _label) = False Then
                _label = GetTextString("ArchivedDate", "Archived Date")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when no archive date exists. In edit-style modes it is always shown.
    ''' </summary>
    Public ReadOnly Property VenueID_ArchivedDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_ArchivedDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If Me.VenueID_ArchivedDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'ArchivedDate


#Region "AnonymisedDate"

    ''' <summary>
    ''' Nullable date read from the contact lookup. In design mode the same sample date as the other
    ''' date fields is returned.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property VenueID_AnonymisedDate() As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' An empty Nullable here means either there is no contact or the record was never
                ' anonymised; the two cases are not distinguished.
                If Me.VenueID_ContactLK Is Nothing Then Return Nothing
                Return Me.VenueID_ContactLK.AnonymisedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives "" for a missing date. The user hook can still supply text even when no date exists,
    ''' since it is consulted before the HasValue check.
    ''' </summary>
    Public ReadOnly Property VenueID_AnonymisedDate_Formatted() As String
        Get
            Dim _value As String = ""
            If Me.UserGetFormattedValue("VenueID_AnonymisedDate", _value) = False Then
                If Me.VenueID_AnonymisedDate.HasValue Then
                    _value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.VenueID_AnonymisedDate)
                End If
            End If
            Return _value
        End Get
    End Property

    Public ReadOnly Property VenueID_AnonymisedDate_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("VenueID_AnonymisedDate", _label) = False Then
                _label = GetTextString("AnonymisedDate", "Anonymised Date")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the nullable date is empty, otherwise shown.
    ''' </summary>
    Public ReadOnly Property VenueID_AnonymisedDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID_AnonymisedDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If Me.VenueID_AnonymisedDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'AnonymisedDate

#End Region 'VenueID

#Region "Activity"

#Region "LookupViewModel"

    ''' <summary>
    ''' Resolves the lookup entry for the current Activity value, caching it in
    ''' m_Activity_ActivityLK. Every Activity_ field below reads through this getter, so its result
    ''' decides whether they show data or Nothing.
    ''' </summary>
    Public Property Activity_ActivityLK() As LKActivityViewModel
        Get
            'check if populated
            If Me.Activity Is Nothing Then Return Nothing

            ' When the owning record card's type is exactly ActivityViewModel, that card's own
            ' lookup view model is returned directly, skipping the list search and the cache. A
            ' GetType comparison does not match subclasses.
            If Me.ParentCollection IsNot Nothing _
                    AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing _
                    AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ActivityViewModel) Then
                ' The cast is safe because the preceding condition checked the exact runtime type.
                Dim ParentVM = CType(Me.ParentCollection.ParentRecordCardViewModel, ActivityViewModel)
                Return ParentVM.LKActivityViewModel
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ActivityLK Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.ActivityLK Is Nothing Then
                Return Nothing
            End If

            ' The cache is reused only while its ID still equals Activity. After Activity changes,
            ' the next read searches again.
            If m_Activity_ActivityLK Is Nothing OrElse m_Activity_ActivityLK.ID <> Me.Activity Then
                ' The stale entry is cleared before searching, so an unmatched Activity returns
                ' Nothing rather than the previous activity's entry.
                m_Activity_ActivityLK = Nothing

                ' The parent collection's shared list is preferred when this row belongs to a
                ' collection. A standalone row searches its own list.
                If Me.ParentCollection IsNot Nothing Then
                    For Each LKVM As LKActivityViewModel In Me.ParentCollection.ActivityLK
                        ' A linear search that keeps the first matching ID. If several entries
                        ' share that ID, the later ones are never used.
                        If LKVM.ID = Me.Activity Then
                            m_Activity_ActivityLK = LKVM
                            Exit For
                        End If
                    Next
                Else
                    'Lazyload
                    For Each LKVM As LKActivityViewModel In Me.ActivityLK
                        If LKVM.ID = Me.Activity Then
                            m_Activity_ActivityLK = LKVM
                            Exit For
                        End If
                    Next
                End If

            End If
            ' This is Nothing when no entry in the searched list has a matching ID.
            Return m_Activity_ActivityLK
        End Get
        Set(value As LKActivityViewModel)
            ' The value is cached as given, without checking that it appears in any lookup list.
            m_Activity_ActivityLK = value
            ' Activity is written only for a non-null entry whose ID differs from Activity, or
            ' when Activity is still unset. Assigning Nothing clears only the cache, so the next
            ' read looks the entry up again from the unchanged Activity.
            If m_Activity_ActivityLK IsNot Nothing AndAlso (Me.Activity <> m_Activity_ActivityLK.ID OrElse Me.Activity Is Nothing) Then
                Me.Activity = m_Activity_ActivityLK.ID
                ' An attached row marks its parent collection as modified; a standalone row marks
                ' itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The display name of the resolved activity, or Nothing when Activity_ActivityLK cannot be
    ''' resolved.
    ''' </summary>
    Public ReadOnly Property Activity_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Each read goes through Activity_ActivityLK, which may search the lookup list if
                ' the cache is stale.
                If Me.Activity_ActivityLK Is Nothing Then Return Nothing
                Return Me.Activity_ActivityLK.DisplayName
            End If
        End Get
    End Property


#Region "ActivityDsc"

    ''' <summary>
    ''' Activity description read from the resolved lookup entry. The attribute records a maximum
    ''' length of 100.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property Activity_ActivityDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                If Me.Activity_ActivityLK Is Nothing Then Return Nothing
                Return Me.Activity_ActivityLK.ActivityDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption text key is "ActivityDsc", and the fallback text is "Activity".
    ''' </summary>
    Public ReadOnly Property Activity_ActivityDsc_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("Activity_ActivityDsc", _label) = False Then
                ' The fallback "Activity" differs from the key, so the caption does not simply
                ' repeat the field name.
                _label = GetTextString("ActivityDsc", "Activity")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the description is Nothing or "", which includes an unresolved
    ''' activity.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Activity_ActivityDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' An unresolved lookup returns Nothing from the getter, and Nothing
                            ' compares equal to "".
                            If Me.Activity_ActivityDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'ActivityDsc


#Region "ActivityGroup"

    ''' <summary>
    ''' Nullable GUID read from the activity lookup entry; it is empty when the entry cannot be
    ''' resolved.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityGroup")>
    Public ReadOnly Property Activity_ActivityGroup() As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns an empty Nullable(Of Guid) when no lookup entry matches Activity.
                If Me.Activity_ActivityLK Is Nothing Then Return Nothing
                Return Me.Activity_ActivityLK.ActivityGroup
            End If
        End Get
    End Property

    Public ReadOnly Property Activity_ActivityGroup_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("Activity_ActivityGroup", _label) = False Then
                _label = GetTextString("ActivityGroup", "Activity Group")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' In View mode the group is hidden when no GUID is present. Other modes always show it.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroup_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Activity_ActivityGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If Me.Activity_ActivityGroup Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'ActivityGroup


#Region "DefaultSubject"

    ''' <summary>
    ''' Nullable GUID from the activity lookup. The design-mode sample comes from the same fixed
    ''' GUID literal as the other GUID fields.
    ''' </summary>
    <VSEditor("tblActivity", "DefaultSubject")>
    Public ReadOnly Property Activity_DefaultSubject() As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.Activity_ActivityLK Is Nothing Then Return Nothing
                Return Me.Activity_ActivityLK.DefaultSubject
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the user hook, or else from the text key "DefaultSubject".
    ''' </summary>
    Public ReadOnly Property Activity_DefaultSubject_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("Activity_DefaultSubject", _label) = False Then
                _label = GetTextString("DefaultSubject", "Default Subject")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode only when DefaultSubject has no value.
    ''' </summary>
    Public ReadOnly Property Activity_DefaultSubject_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Activity_DefaultSubject")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If Me.Activity_DefaultSubject Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'DefaultSubject


#Region "Archive"

    ''' <summary>
    ''' Activity-level archive flag, separate from VenueID_Archive on the contact.
    ''' </summary>
    <VSEditor("tblActivity", "Archive")>
    Public ReadOnly Property Activity_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Nothing converts to False, so an unresolved activity reads as not archived.
                If Me.Activity_ActivityLK Is Nothing Then Return Nothing
                Return Me.Activity_ActivityLK.Archive
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same text key "Archive" as VenueID_Archive_Label, so both captions change together
    ''' unless the user hook overrides one of them.
    ''' </summary>
    Public ReadOnly Property Activity_Archive_Label() As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("Activity_Archive", _label) = False Then
                ' The text key is the bare column name, so it carries no table prefix.
                _label = GetTextString("Archive", "Archive")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' As with the other Boolean flags, only the user hook can hide this field; by default it is
    ''' shown in every mode.
    ''' </summary>
    Public ReadOnly Property Activity_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Activity_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' No value test applies, because False is a valid state to show.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook result matches none of the handled cases.
            Return False
        End Get
    End Property
#End Region 'Archive


#End Region '"Lookup"

#End Region 'Activity

#End Region 'Parent Properties

#End Region 'Properties

End Class 'ActivityPlanViewModel
