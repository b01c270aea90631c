' Exposes read-only display properties for fields of two contact records linked to an application
' line: each field value is read through the lookup view models Contact1ID_ContactLK and
' Contact2ID_ContactLK, and a fixed placeholder is returned in design mode. Each field has
' companion properties: _Label gives its caption, _Formatted (dates only) gives its display text,
' and _Visible decides whether it is shown; the user hooks UserGetLabelDsc, UserGetFormattedValue
' and UserCodeCheckVisibility are consulted before any default. Contact2ID_ContactLK loads its
' lookup in the background when Contact2ID no longer matches the cached lookup. Assigning that
' lookup copies its ID into Contact2ID and marks the item or its parent collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Field Properties"
    ''' <summary>
    ''' Every _Visible property in this file follows this pattern: the user hook decides first, with
    ''' Never hiding the field and Always showing it, while CheckCode hides the field in View mode
    ''' only when its value counts as empty and shows it in every other mode.
    ''' </summary>
    Public ReadOnly Property Contact1ID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB, comparing a string to "" with = is also true when the string is
                        ' Nothing, so a missing value and an empty one are both hidden in View
                        ' mode.
                        If Contact1ID_CountryCode = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            ' Reached only when the hook returns a value that none of the three cases matches,
            ' which hides the field.
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Contact1ID_CreatedDate As Date
        Get
            ' The designer gets a fixed placeholder date, so the lookup is never read at design
            ' time.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            ' The property is not nullable, so Date.MinValue stands in when there is no lookup;
            ' the View-mode rule in Contact1ID_CreatedDate_Visible treats that value as empty.
            Return If(Contact1ID_ContactLK?.CreatedDate, Date.MinValue)
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CreatedDate_Formatted As String
        Get
            Dim value As String = ""
            ' A user hook can supply the whole display text; if it returns False, the default
            ' format below is used.
            If UserGetFormattedValue("Contact1ID_CreatedDate", value) Then Return value
            ' Renders day, abbreviated month and two-digit year in the current UI culture, so 5
            ' March 2021 shows as "05-Mar-21" under an English culture; with no lookup loaded this
            ' formats Date.MinValue and gives "01-Jan-01".
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_CreatedDate)
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CreatedDate_Label As String
        Get
            Dim value As String = ""
            ' Label pattern used throughout: the hook gets the prefixed name "Contact1ID_..." so
            ' that an override can target this contact only, while the default text is looked up
            ' by the bare column key, with the readable phrase as the second argument.
            If UserGetLabelDsc("Contact1ID_CreatedDate", value) Then Return value
            Return EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Matches the Date.MinValue fallback above, so a missing lookup hides the
                        ' date in View mode.
                        If Contact1ID_CreatedDate = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Contact1ID_ActiveToDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            ' Nullable result: Nothing comes back both when the lookup is missing and when the
            ' contact has no end date, and callers cannot tell these apart.
            Return Contact1ID_ContactLK?.ActiveToDate
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ActiveToDate_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Contact1ID_ActiveToDate", value) Then Return value
            ' Only a present date is formatted. Otherwise the method returns value as the hook
            ' call left it, and that variable starts out as "".
            If Contact1ID_ActiveToDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_ActiveToDate)
            Return value
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ActiveToDate_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_ActiveToDate", value) Then Return value
            Return EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A null date, whether from the record or from a missing lookup, hides the
                        ' field in View mode.
                        If Not Contact1ID_ActiveToDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Contact1ID_ContactCategory As Integer
        Get
            ' The design-time placeholder is 1, which is non-zero, so the field also counts as
            ' non-empty under the visibility rule.
            If Bootstrapper.isDesignMode Then Return 1

            ' Falls back to 0 when no lookup is loaded.
            Return If(Contact1ID_ContactLK?.ContactCategory, 0)
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ContactCategory_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_ContactCategory", value) Then Return value
            Return EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A real category of 0 cannot be told apart from a missing lookup here, so
                        ' both are hidden in View mode.
                        If Contact1ID_ContactCategory = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the source table and column and passes a maximum length of 10000.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Contact1ID_Notes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Notes Value)"

            ' Returns Nothing when no lookup is loaded, which the string check in
            ' Contact1ID_Notes_Visible treats as empty.
            Return Contact1ID_ContactLK?.Notes
        End Get
    End Property
    Public ReadOnly Property Contact1ID_Notes_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_Notes", value) Then Return value
            Return EnsembleViewModel.GetTextString("Notes", "Notes")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Contact1ID_Notes = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Contact1ID_ZendevioContactID As Guid?
        Get
            ' The designer gets a fixed parsed placeholder, so the lookup is not touched at design
            ' time.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' No fallback is applied: a missing lookup and a missing ID both yield a Guid? without
            ' a value.
            Return Contact1ID_ContactLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ZendevioContactID_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_ZendevioContactID", value) Then Return value
            Return EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An ID without a value, from either cause, hides the field in View mode.
                        If Not Contact1ID_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Contact1ID_BusinessType As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Like the other Guid? fields, this passes Nothing straight through when the lookup is
            ' absent.
            Return Contact1ID_ContactLK?.BusinessType
        End Get
    End Property
    Public ReadOnly Property Contact1ID_BusinessType_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_BusinessType", value) Then Return value
            Return EnsembleViewModel.GetTextString("BusinessType", "Business Type")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Contact1ID_BusinessType.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Contact1ID_Longitude As Single
        Get
            If Bootstrapper.isDesignMode Then Return 1

            ' Falls back to 0 when no lookup is loaded; the Single result keeps the lookup's
            ' precision.
            Return If(Contact1ID_ContactLK?.Longitude, 0)
        End Get
    End Property
    Public ReadOnly Property Contact1ID_Longitude_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_Longitude", value) Then Return value
            Return EnsembleViewModel.GetTextString("Longitude", "Longitude")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, a contact at exactly longitude 0 reads the same as a
                        ' missing lookup and is hidden in View mode, while 0.5 is shown.
                        If Contact1ID_Longitude = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Contact1ID_Latitude As Single
        Get
            If Bootstrapper.isDesignMode Then Return 1

            ' Falls back to 0 when no lookup is loaded, like the longitude.
            Return If(Contact1ID_ContactLK?.Latitude, 0)
        End Get
    End Property
    Public ReadOnly Property Contact1ID_Latitude_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_Latitude", value) Then Return value
            Return EnsembleViewModel.GetTextString("Latitude", "Latitude")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A latitude of exactly 0 is treated as empty, the same way as a longitude
                        ' of 0.
                        If Contact1ID_Latitude = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Contact1ID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' A missing lookup reads as False, which is indistinguishable from an unblocked
            ' contact.
            Return If(Contact1ID_ContactLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property Contact1ID_BlockAllCommunication_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_BlockAllCommunication", value) Then Return value
            Return EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    ' A Boolean has no empty state, so under CheckCode the field is shown in View
                    ' mode as well, whether it is True or False.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the source table and column and passes a maximum length of 4000.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Contact1ID_Tags As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Tags Value)"

            Return Contact1ID_ContactLK?.Tags
        End Get
    End Property
    Public ReadOnly Property Contact1ID_Tags_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_Tags", value) Then Return value
            Return EnsembleViewModel.GetTextString("Tags", "Tags")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing from a missing lookup compares equal to "", so untagged contacts
                        ' and unloaded lookups are both hidden in View mode.
                        If Contact1ID_Tags = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property Contact1ID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' A missing lookup reads as False, the same as a contact that is not archived.
            Return If(Contact1ID_ContactLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property Contact1ID_Archive_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_Archive", value) Then Return value
            Return EnsembleViewModel.GetTextString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with the other Boolean fields, both branches show the field.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Contact1ID_ArchivedDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            ' Returns Nothing when the lookup is missing or the contact has no archived date.
            Return Contact1ID_ContactLK?.ArchivedDate
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ArchivedDate_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Contact1ID_ArchivedDate", value) Then Return value
            ' Formatted only when present, for example "05-Mar-21"; otherwise the text left by the
            ' hook call is returned.
            If Contact1ID_ArchivedDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_ArchivedDate)
            Return value
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ArchivedDate_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_ArchivedDate", value) Then Return value
            Return EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ArchivedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode while no archived date exists.
                        If Not Contact1ID_ArchivedDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Contact1ID_AnonymisedDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            ' Returns Nothing when the lookup is missing or the contact has no anonymised date.
            Return Contact1ID_ContactLK?.AnonymisedDate
        End Get
    End Property
    Public ReadOnly Property Contact1ID_AnonymisedDate_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Contact1ID_AnonymisedDate", value) Then Return value
            ' Uses the same dd-MMM-yy pattern and UI culture as the other date fields, so all
            ' dates render consistently.
            If Contact1ID_AnonymisedDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_AnonymisedDate)
            Return value
        End Get
    End Property
    Public ReadOnly Property Contact1ID_AnonymisedDate_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact1ID_AnonymisedDate", value) Then Return value
            Return EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
        End Get
    End Property
    Public ReadOnly Property Contact1ID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode while no anonymised date exists.
                        If Not Contact1ID_AnonymisedDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Cached lookup view model for Contact2ID. Every Contact2ID_* property below reads through
    ''' this getter, so each of those reads can trigger the reload check.
    ''' </summary>
    Public Property Contact2ID_ContactLK As LKContactViewModel
        Get
            ' A reload is needed only when an ID is set and the cache is empty or holds a
            ' different contact; when Contact2ID has no value, the cached lookup is returned
            ' unchanged.
            If Contact2ID.HasValue AndAlso (m_Contact2ID_ContactLK Is Nothing OrElse m_Contact2ID_ContactLK.ID <> Contact2ID) Then
                ' The task is started but not awaited, so the getter returns at once. The first
                ' read after an ID change gives Nothing or the previous contact, and the new
                ' lookup becomes visible only on a read made after the task assigns the field.
                ' Each read made while the mismatch persists starts another lookup.
                Dim RunAsync = Task.Run(Async Function() As Task
                                            Dim reply = Await New Tortenix.DataProxy.ContactProxy().ContactLookupItemAsync(Contact2ID.Value, False)
                                            ' On an unsuccessful reply the cached field is left as
                                            ' it was, so the mismatch remains and a later read
                                            ' tries again.
                                            If reply.Success Then m_Contact2ID_ContactLK = New LKContactViewModel With {.LKContactModel = reply.Model}
                                        End Function)

            End If
            Return m_Contact2ID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' The lookup is stored before Contact2ID is changed; because the cache then already
            ' matches the new ID, the getter does not start a reload for it.
            m_Contact2ID_ContactLK = value
            ' Assigning Nothing only clears the cache and leaves Contact2ID unchanged. Assigning a
            ' lookup whose ID already equals Contact2ID changes nothing else and does not mark the
            ' item modified.
            If Not m_Contact2ID_ContactLK Is Nothing AndAlso (Contact2ID Is Nothing OrElse Contact2ID <> m_Contact2ID_ContactLK.ID) Then
                ' For example, with Contact2ID set to contact A, assigning the lookup for contact
                ' B sets Contact2ID to B and then flags a change.
                Contact2ID = m_Contact2ID_ContactLK.ID
                ' When the item is attached, the change is recorded on ParentCollection; otherwise
                ' it is recorded on the item itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2ID_DisplayName As String
        Get
            ' The designer shows a fixed placeholder instead of reading the lookup.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"

            ' Has no label or visibility companion here; it yields Nothing until the background
            ' lookup has been loaded.
            Return Contact2ID_ContactLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the source table and column and passes a maximum length of 100.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"

            ' Nothing while the lookup is missing or still loading, which counts as empty for
            ' visibility.
            Return Contact2ID_ContactLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactName_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact2ID_ContactName", value) Then Return value
            Return EnsembleViewModel.GetTextString("ContactName", "Contact Name")
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unloaded lookup also hides the name in View mode, so the field can
                        ' first appear hidden and show once the background load completes and the
                        ' binding is read again.
                        If Contact2ID_ContactName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Contact2ID_Individual As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' A missing lookup reads as False.
            Return If(Contact2ID_ContactLK?.Individual, False)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Individual_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact2ID_Individual", value) Then Return value
            Return EnsembleViewModel.GetTextString("Individual", "Individual")
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Boolean field, so it is shown in every mode under CheckCode.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the source table and column and passes a maximum length of 10.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Contact2ID_Title As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Title Value)"

            Return Contact2ID_ContactLK?.Title
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Title_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact2ID_Title", value) Then Return value
            Return EnsembleViewModel.GetTextString("Title", "Title")
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty title and a missing lookup are both hidden in View mode.
                        If Contact2ID_Title = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the source table and column and passes a maximum length of 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"

            Return Contact2ID_ContactLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Contact2ID_FirstName_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Contact2ID_FirstName", value) Then Return value
            Return EnsembleViewModel.GetTextString("FirstName", "First Name")
        End Get
    End Property
    Public ReadOnly Property Contact2ID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The string comparison treats Nothing as "", so a first name is hidden in
                        ' View mode until the lookup is loaded.
                        If Contact2ID_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the source table and column and passes a maximum length of 30, the same
    ''' as the first name.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_MiddleName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(MiddleName Value)"

            ' Returns Nothing while the Contact2ID lookup is missing or still loading.
            Return Contact2ID_ContactLK?.MiddleName
        End Get
    End Property
    Public ReadOnly Property Contact2ID_MiddleName_Label As String
        Get
            Dim value As String = ""
            ' The hook receives the prefixed name, so a caption override can apply to the second
            ' contact only.
            If UserGetLabelDsc("Contact2ID_MiddleName", value) Then Return value
            Return EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
        End Get
    End Property
#End Region


End Class
