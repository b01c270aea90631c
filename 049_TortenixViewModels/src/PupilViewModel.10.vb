' Exposes read-only fields for binding. Some come from the contact returned by
' Contact2ID_ContactLK. Others come from the relationship type found for the key
' Contact1RelationshipType. Each field has a value, a label and a visibility flag, and dates also
' get a formatted string. Value getters return fixed sample values under
' Bootstrapper.isDesignMode, and the type's default when no related record resolves. Labels and
' formatted text first try a user hook, then fall back to built-in text. Visibility follows
' UserCodeCheckVisibility. In its Auto case, empty values are hidden only while ViewMode is
' ViewOnly.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.PupilModel)
    Implements IContactTypeViewModel

#Region "Fields"

    ''' <summary>
    ''' Visible and Hidden from UserCodeCheckVisibility decide the result outright. With Auto, the
    ''' field is hidden only in ViewOnly mode when Contact2ID_CreatedDate equals Nothing, so in
    ''' other modes an empty field still shows. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' The mode is tested first, so the value getter is only evaluated when the
                    ' view is read-only.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Contact2ID_CreatedDate = Nothing Then
                            Return False
                        End If
                    End If
                    ' Outside ViewOnly, or when a value is present, Auto falls through to visible.
                    Return True
                ' A result outside the three handled enum values hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads ActiveToDate through Contact2ID_ContactLK on every access and keeps no local copy, so
    ''' it always follows whichever contact that lookup currently resolves.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Contact2ID_ActiveToDate As Date?
        Get
            ' In design mode the lookup is skipped, and the string literal is implicitly converted
            ' to a sample Date so the designer gets a value without touching data.
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            ' With no linked contact this returns an empty Date?, which the Formatted and Visible
            ' properties below treat as having no date.
            If contact Is Nothing Then
                Return Nothing
            Else
                Return contact.ActiveToDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' When UserGetFormattedValue returns True, its text is used as it stands. Otherwise the date
    ''' is formatted with CurrentUICulture as a two-digit day, abbreviated month name and two-digit
    ''' year. With no date the result is an empty string, never Nothing.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ActiveToDate_Formatted As String
        Get
            Dim renderedValue As String = ""
            If UserGetFormattedValue("Contact2ID_ActiveToDate", renderedValue) = False Then
                ' Formatting is skipped for a null date so the empty initial string is returned
                ' instead of formatting an absent value.
                If Not Contact2ID_ActiveToDate Is Nothing Then
                    renderedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_ActiveToDate)
                End If
            End If
            Return renderedValue
        End Get
    End Property
    ''' <summary>
    ''' Uses the UserGetLabelDsc result when that call returns True. Otherwise it asks
    ''' EnsembleViewModel.GetTextString with the key ActiveToDate and the display text shown.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ActiveToDate_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_ActiveToDate", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Because the value is a Date?, the Auto check uses Is Nothing. A missing contact and a
    ''' contact with no ActiveToDate are both hidden in ViewOnly mode.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Contact2ID_ActiveToDate Is Nothing Then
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
    ''' Declared as Integer, so Return Nothing yields 0. A missing contact and a category of 0
    ''' therefore look the same to callers.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Contact2ID_ContactCategory As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            If contact Is Nothing Then
                Return Nothing
            Else
                Return contact.ContactCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label overrides are looked up under the full Contact2ID_ContactCategory name, while the
    ''' fallback text uses the shorter ContactCategory key.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_ContactCategory", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' On an Integer, = Nothing compares against 0. A category of 0 is hidden
                        ' in ViewOnly Auto mode just as a missing contact is.
                        If Contact2ID_ContactCategory = Nothing Then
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
    ''' Notes are passed straight from the linked contact, with no trimming or length check in this
    ''' getter.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Contact2ID_Notes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Notes Value)"
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            If contact Is Nothing Then
                ' A missing contact gives a null string rather than an empty one.
                Return Nothing
            Else
                Return contact.Notes
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Notes_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_Notes", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' VB string equality treats Nothing and "" as equal. A null note and an
                        ' empty note both hide the field here, with no separate null check.
                        If Contact2ID_Notes = "" Then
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
    ''' The Guid? type lets a missing contact come back as no value instead of a default Guid.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Contact2ID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            If contact Is Nothing Then
                ' No linked contact gives a null Guid?, which the Visible property below hides in
                ' ViewOnly mode.
                Return Nothing
            Else
                Return contact.ZendevioContactID
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ZendevioContactID_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_ZendevioContactID", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Only a null ID hides the field in ViewOnly Auto mode. Any ID that is
                        ' present keeps it visible.
                        If Contact2ID_ZendevioContactID Is Nothing Then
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
    ''' Same read-through pattern as the ID above. BusinessType is a Guid? taken directly from the
    ''' contact.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Contact2ID_BusinessType As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            If contact Is Nothing Then
                Return Nothing
            Else
                Return contact.BusinessType
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2ID_BusinessType_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_BusinessType", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact2ID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A null BusinessType, or no contact at all, hides this field in ViewOnly
                        ' Auto mode.
                        If Contact2ID_BusinessType Is Nothing Then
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
    ''' The Single return type turns Return Nothing into 0. A missing contact reads as longitude 0.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Contact2ID_Longitude As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            If contact Is Nothing Then
                Return Nothing
            Else
                Return contact.Longitude
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Longitude_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_Longitude", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("Longitude", "Longitude")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' On a Single, = Nothing tests for 0. In ViewOnly Auto mode a stored
                        ' longitude of exactly 0 is hidden the same way as a missing contact.
                        If Contact2ID_Longitude = Nothing Then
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
    ''' Mirrors Contact2ID_Longitude. Design mode returns 1 and a missing contact returns 0.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Contact2ID_Latitude As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            If contact Is Nothing Then
                Return Nothing
            Else
                Return contact.Latitude
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Latitude_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_Latitude", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("Latitude", "Latitude")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' As with longitude, a latitude of exactly 0 and a missing contact both
                        ' hide the field in ViewOnly Auto mode.
                        If Contact2ID_Latitude = Nothing Then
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
    ''' Both the design-mode branch and the missing-contact branch return Nothing, which converts to
    ''' False for a Boolean.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Contact2ID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            If contact Is Nothing Then
                Return Nothing
            Else
                Return contact.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2ID_BlockAllCommunication_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_BlockAllCommunication", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visible and Hidden still apply, but Auto never hides this flag, because False is a real
    ''' answer rather than an empty one.
    ''' </summary>
    Public ReadOnly Property Contact2ID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' The ViewOnly branch is empty, so Auto returns True in every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'Do not Return from here if the value is false
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tags come straight from the contact. A missing contact gives a null string.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Contact2ID_Tags As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            If contact Is Nothing Then
                Return Nothing
            Else
                Return contact.Tags
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Tags_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_Tags", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' As with Notes, null tags and empty tags both compare equal to "" and
                        ' hide the field in ViewOnly Auto mode.
                        If Contact2ID_Tags = "" Then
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
    ''' A missing contact reads as not archived, since Nothing converts to False.
    ''' </summary>
    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property Contact2ID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            If contact Is Nothing Then
                Return Nothing
            Else
                Return contact.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_Archive", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' The empty ViewOnly branch means Auto shows the Archive flag in every view
                    ' mode, whatever its value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'Do not Return from here if the value is false
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read through Contact2ID_ContactLK like the other dates. A missing contact gives a null
    ''' Date?.
    ''' </summary>
    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Contact2ID_ArchivedDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            If contact Is Nothing Then
                Return Nothing
            Else
                Return contact.ArchivedDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same override-then-format path as Contact2ID_ActiveToDate_Formatted. Month abbreviations
    ''' follow the user's UI culture, not the thread's formatting culture.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ArchivedDate_Formatted As String
        Get
            Dim renderedValue As String = ""
            If UserGetFormattedValue("Contact2ID_ArchivedDate", renderedValue) = False Then
                ' A null ArchivedDate leaves the result as an empty string.
                If Not Contact2ID_ArchivedDate Is Nothing Then
                    renderedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_ArchivedDate)
                End If
            End If
            Return renderedValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ArchivedDate_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_ArchivedDate", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ArchivedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' In ViewOnly Auto mode the field is hidden when the contact has no
                        ' ArchivedDate or there is no contact.
                        If Contact2ID_ArchivedDate Is Nothing Then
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
    ''' Follows the same read-through and design-mode pattern as the other contact dates.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Contact2ID_AnonymisedDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            End If

            Dim contact As LKContactViewModel = Contact2ID_ContactLK
            If contact Is Nothing Then
                Return Nothing
            Else
                Return contact.AnonymisedDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the hook's text when UserGetFormattedValue returns True. Otherwise it gives the
    ''' short culture-aware date, or an empty string for a null date.
    ''' </summary>
    Public ReadOnly Property Contact2ID_AnonymisedDate_Formatted As String
        Get
            Dim renderedValue As String = ""
            If UserGetFormattedValue("Contact2ID_AnonymisedDate", renderedValue) = False Then
                If Not Contact2ID_AnonymisedDate Is Nothing Then
                    renderedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_AnonymisedDate)
                End If
            End If
            Return renderedValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_AnonymisedDate_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact2ID_AnonymisedDate", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact2ID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A null AnonymisedDate hides the field only while the view is read-only.
                        If Contact2ID_AnonymisedDate Is Nothing Then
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
    ''' Resolves the key Contact1RelationshipType to an item in RelationshipTypeLK and caches the
    ''' match in m_Contact1RelationshipType_RelationshipTypeLK. Every Contact1RelationshipType_*
    ''' property below reads through this getter, so they all follow the current key.
    ''' </summary>
    Public Property Contact1RelationshipType_RelationshipTypeLK As LKRelationshipTypeViewModel
        Get
            ' With no key set, the result is Nothing and the cache is left untouched.
            If Contact1RelationshipType Is Nothing Then
                Return Nothing
            End If

            ' A null RelationshipTypeLK list also yields Nothing without any scan.
            If RelationshipTypeLK Is Nothing Then
                Return Nothing
            End If

            ' The cached item is reused while its ID still equals the key. An empty cache or a
            ' changed key forces a fresh linear scan of the list.
            If Me.m_Contact1RelationshipType_RelationshipTypeLK Is Nothing OrElse Me.m_Contact1RelationshipType_RelationshipTypeLK.ID <> Contact1RelationshipType Then
                ' The cache is cleared before scanning, so a key with no matching item returns
                ' Nothing rather than a stale earlier match.
                m_Contact1RelationshipType_RelationshipTypeLK = Nothing
                For Each lk As LKRelationshipTypeViewModel In RelationshipTypeLK
                    ' The first item whose ID matches wins. If IDs repeat in the list, later
                    ' duplicates are never chosen.
                    If lk.ID = Contact1RelationshipType Then
                        m_Contact1RelationshipType_RelationshipTypeLK = lk
                        Exit For
                    End If
                Next
            End If

            Return m_Contact1RelationshipType_RelationshipTypeLK
        End Get
        Set(ByVal value As LKRelationshipTypeViewModel)
            ' The cache is assigned before the key is compared, so the next get finds a matching
            ' cache and skips the scan.
            Me.m_Contact1RelationshipType_RelationshipTypeLK = value
            ' The key is updated only for a non-null item, when the key differs from its ID or is
            ' missing. The separate Is Nothing test makes sure a missing key is always filled.
            ' Assigning Nothing changes neither the key nor Modified, and the next get re-resolves
            ' from the unchanged key.
            If (Not (Me.m_Contact1RelationshipType_RelationshipTypeLK Is Nothing)) AndAlso (Me.Contact1RelationshipType <> Me.m_Contact1RelationshipType_RelationshipTypeLK.ID OrElse Me.Contact1RelationshipType Is Nothing) Then
                Me.Contact1RelationshipType = Me.m_Contact1RelationshipType_RelationshipTypeLK.ID
                ' Modified is raised only when the key actually changes. Re-selecting the current
                ' item does not mark the record as changed.
                Me.Modified = True
            End If

        End Set
    End Property
    ''' <summary>
    ''' Reads DisplayName from the resolved type. No key or no match returns Nothing.
    ''' </summary>
    Public ReadOnly Property Contact1RelationshipType_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            Dim relationshiptype As LKRelationshipTypeViewModel = Contact1RelationshipType_RelationshipTypeLK
            If relationshiptype Is Nothing Then
                Return Nothing
            Else
                Return relationshiptype.DisplayName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Description of the resolved relationship type. The result is a null string when the key is
    ''' empty, the list is null or no item matches.
    ''' </summary>
    <VSEditor("tblRelationshipType", "RelationshipTypeDsc", MaxLength:=50)>
    Public ReadOnly Property Contact1RelationshipType_RelationshipTypeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(RelationshipTypeDsc Value)"
            End If

            Dim relationshiptype As LKRelationshipTypeViewModel = Contact1RelationshipType_RelationshipTypeLK
            If relationshiptype Is Nothing Then
                Return Nothing
            Else
                Return relationshiptype.RelationshipTypeDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_RelationshipTypeDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact1RelationshipType_RelationshipTypeDsc", labelDsc) = False Then
                ' Overrides are requested under the full
                ' Contact1RelationshipType_RelationshipTypeDsc name, but the fallback text reads
                ' Relationship Type.
                labelDsc = EnsembleViewModel.GetTextString("RelationshipTypeDsc", "Relationship Type")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_RelationshipTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType_RelationshipTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A type with no description and an unresolved type both compare equal to
                        ' "", so either one hides the field in ViewOnly Auto mode.
                        If Contact1RelationshipType_RelationshipTypeDsc = "" Then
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
    ''' Returns False both when the resolved type is not archived and when no type resolves.
    ''' </summary>
    <VSEditor("tblRelationshipType", "Archive")>
    Public ReadOnly Property Contact1RelationshipType_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            Dim relationshiptype As LKRelationshipTypeViewModel = Contact1RelationshipType_RelationshipTypeLK
            If relationshiptype Is Nothing Then
                Return Nothing
            Else
                Return relationshiptype.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            ' Shares the Archive text key with Contact2ID_Archive_Label, but the override is
            ' requested under a different name, Contact1RelationshipType_Archive.
            If UserGetLabelDsc("Contact1RelationshipType_Archive", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' The ViewOnly branch does nothing, so Auto shows this flag in every mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'Do not Return from here if the value is false
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Integer return type means a missing or unmatched type reads as position 0.
    ''' </summary>
    <VSEditor("tblRelationshipType", "Position")>
    Public ReadOnly Property Contact1RelationshipType_Position As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim relationshiptype As LKRelationshipTypeViewModel = Contact1RelationshipType_RelationshipTypeLK
            If relationshiptype Is Nothing Then
                Return Nothing
            Else
                Return relationshiptype.Position
            End If
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_Position_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact1RelationshipType_Position", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("Position", "Position")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' = Nothing on an Integer tests for 0. Position 0 and an unresolved type
                        ' are both hidden in ViewOnly Auto mode.
                        If Contact1RelationshipType_Position = Nothing Then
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
    ''' An unresolved relationship type reads as False, the same as a type with the flag cleared.
    ''' </summary>
    <VSEditor("tblRelationshipType", "ParentGuardianCarer")>
    Public ReadOnly Property Contact1RelationshipType_ParentGuardianCarer As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            Dim relationshiptype As LKRelationshipTypeViewModel = Contact1RelationshipType_RelationshipTypeLK
            If relationshiptype Is Nothing Then
                Return Nothing
            Else
                Return relationshiptype.ParentGuardianCarer
            End If
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_ParentGuardianCarer_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Contact1RelationshipType_ParentGuardianCarer", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("ParentGuardianCarer", "Parent Guardian Carer")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_ParentGuardianCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType_ParentGuardianCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto shows this flag whatever its value and whatever the view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'Do not Return from here if the value is false
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns False when no relationship type resolves, so callers cannot tell a missing type from
    ''' one that is excluded from correspondence.
    ''' </summary>
    <VSEditor("tblRelationshipType", "IncludeInCorrespondence")>
    Public ReadOnly Property Contact1RelationshipType_IncludeInCorrespondence As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            Dim relationshiptype As LKRelationshipTypeViewModel = Contact1RelationshipType_RelationshipTypeLK
            If relationshiptype Is Nothing Then
                Return Nothing
            Else
                Return relationshiptype.IncludeInCorrespondence
            End If
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_IncludeInCorrespondence_Label As String
        Get
            Dim labelDsc As String = ""
            ' The override name keeps the Contact1RelationshipType_ prefix, while the fallback
            ' text key is the bare column name.
            If UserGetLabelDsc("Contact1RelationshipType_IncludeInCorrespondence", labelDsc) = False Then
                labelDsc = EnsembleViewModel.GetTextString("IncludeInCorrespondence", "Include In Correspondence")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType_IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Only UserCodeCheckVisibility returning Hidden or an unhandled value can hide
                    ' this flag; Auto keeps it visible.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        'Do not Return from here if the value is false
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

End Class
