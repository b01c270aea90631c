' Holds one ProspectusVenue record, made of its own ProspectusVenue GUID, a Prospectus GUID and a
' VenueID GUID, for an editable list row or a record card. Each stored field has a getter and
' setter over ItemModel, plus _Label, _Visible and _ToolTip companions that use user overrides
' before falling back to defaults. Read-only Prospectus_* and VenueID_* fields come from cached
' lookup entries for the linked prospectus and contact. The Prospectus lookup list comes from
' LoadLookups, or from the parent collection when there is one, while the contact entry is fetched
' lazily in the background by EnsureVenueID_ContactLKLoaded. GetItem loads the record through
' ProspectusVenueProxy, and Save runs the OKToSave and user-code gates around the proxy update
' before UpdateLKData pushes the sync copy.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Partial Public Class ProspectusVenueViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing field for the owning collection; it stays Nothing for an instance built without one.
    ''' </summary>
    Private m_ParentCollection As ProspectusVenueViewModelCollection
    ''' <summary>
    ''' The change notice and the copy into the base class's ParentListCollection both run only when
    ''' ChangePropertyValue reports a change. That keeps the base list reference and this typed
    ''' reference pointing at the same collection.
    ''' </summary>
    Public Property ParentCollection As ProspectusVenueViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ProspectusVenueViewModelCollection)
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged(NameOf(ParentCollection))
                ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view over the base ItemModelBase, so both names share one model object. The getter's
    ''' DirectCast throws if the base holds a different model type, and Nothing passes through
    ''' unchanged.
    ''' </summary>
    Public Shadows Property ItemModel() As ProspectusVenueModel
        Get
            Return DirectCast(MyBase.ItemModelBase, ProspectusVenueModel)
        End Get
        Set(ByVal value As ProspectusVenueModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The getter reads from three sources in order: a fixed GUID literal while the designer is
    ''' active, then ItemModel, then the lookup view model's "ID" column when no model is loaded.
    ''' With neither source present, Nothing converts to Guid's default value.
    ''' </summary>
    <VSEditor("tblProspectusVenue", "ProspectusVenue")>
    Public Property ProspectusVenue As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.ProspectusVenue
                If LKProspectusVenueViewModel Is Nothing Then Return Nothing
                Return LKProspectusVenueViewModel.GetValue(Of Guid)("ID")
            End If
        End Get
        Set(ByVal value As Guid)
            ' The setter needs ItemModel loaded, because it reads the old value without a null
            ' check. The old value is captured first so that PropertyModified receives the before
            ' value. MarkAsModified, the parent collection flag (only when Attached) and Modified
            ' are then set on every assignment, even when ChangePropertyValue reports no change.
            Dim old = Me.ItemModel.ProspectusVenue
            If ChangePropertyValue(ItemModel.ProspectusVenue, value, NameOf(ProspectusVenue)) Then RaisePropertyChanged(NameOf(ProspectusVenue))
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)(NameOf(ProspectusVenue), old, True)
        End Set
    End Property

    ''' <summary>
    ''' A label filled in by UserGetLabelDsc through the ByRef argument wins. Only when that call
    ''' returns False is the text fetched through EnsembleViewModel.GetTextString with the bare
    ''' column name as key and a fallback text. Every _Label property in this class follows this
    ''' pattern.
    ''' </summary>
    Public ReadOnly Property ProspectusVenue_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(ProspectusVenue), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("ProspectusVenue", "Prospectus Venue")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Maps the user visibility setting: Hide gives False, Show gives True, and Undefined gives
    ''' True in every view mode. Any other enum value falls through to False. Several companions
    ''' below extend the Undefined case with a read-only rule that hides an empty value.
    ''' </summary>
    Public ReadOnly Property ProspectusVenue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProspectusVenue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip's text is used when it is non-empty. In VB, comparing with "" is also
    ''' True for Nothing, so a missing tooltip falls back to the "Enter ProspectusVenue" default as
    ''' well.
    ''' </summary>
    Public ReadOnly Property ProspectusVenue_ToolTip As String
        Get
            Dim toolTip = UserDefinedToolTip(NameOf(ProspectusVenue))
            If toolTip = "" Then Return "Enter ProspectusVenue"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The getter and setter work like those of ProspectusVenue, with the lookup fallback reading
    ''' the "Prospectus" column. A new value also makes the cached Prospectus_ProspectusLK entry
    ''' stale, because that getter compares the cached ID with this value on every read.
    ''' </summary>
    <VSEditor("tblProspectusVenue", "Prospectus")>
    Public Property Prospectus As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.Prospectus
                If LKProspectusVenueViewModel Is Nothing Then Return Nothing
                Return LKProspectusVenueViewModel.GetValue(Of Guid)("Prospectus")
            End If
        End Get
        Set(ByVal value As Guid)
            Dim old = Me.ItemModel.Prospectus
            If ChangePropertyValue(ItemModel.Prospectus, value, NameOf(Prospectus)) Then RaisePropertyChanged(NameOf(Prospectus))
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)(NameOf(Prospectus), old, True)
        End Set
    End Property

    Public ReadOnly Property Prospectus_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Prospectus), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Prospectus", "Prospectus")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Prospectus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Prospectus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Prospectus_ToolTip As String
        Get
            Dim toolTip = UserDefinedToolTip(NameOf(Prospectus))
            If toolTip = "" Then Return "Enter Prospectus"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Same three-source getter and flag-setting setter, with the lookup fallback reading the
    ''' "VenueID" column. VenueID is also the key the contact cache is matched against. After it
    ''' changes, the next read of VenueID_ContactLK finds the cached ID different and starts a
    ''' reload.
    ''' </summary>
    <VSEditor("tblProspectusVenue", "VenueID")>
    Public Property VenueID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.VenueID
                If LKProspectusVenueViewModel Is Nothing Then Return Nothing
                Return LKProspectusVenueViewModel.GetValue(Of Guid)("VenueID")
            End If
        End Get
        Set(ByVal value As Guid)
            Dim old = Me.ItemModel.VenueID
            If ChangePropertyValue(ItemModel.VenueID, value, NameOf(VenueID)) Then RaisePropertyChanged(NameOf(VenueID))
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)(NameOf(VenueID), old, True)
        End Set
    End Property

    Public ReadOnly Property VenueID_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("VenueID", "Venue ID")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VenueID_ToolTip As String
        Get
            Dim toolTip = UserDefinedToolTip(NameOf(VenueID))
            If toolTip = "" Then Return "Enter VenueID"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' A positive user width wins; zero or a negative value falls back to 800. UserGetFormWidth is
    ''' called twice, once to test and once to return, so it must give the same answer both times.
    ''' For example, 640 yields 640 and 0 yields 800.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FormWidth with a default of 300. For example, a user height of -1 yields 300,
    ''' and 450 yields 450.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 300
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKProspectusVenueViewModel)

    ''' <summary>
    ''' Typed view of the base LKViewModel, which InitLookupViewModel fills with a
    ''' LKProspectusVenueViewModel. DirectCast throws if another type was assigned and returns
    ''' Nothing if none was. The three stored-field getters read columns from it only when ItemModel
    ''' is Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property LKProspectusVenueViewModel As LKProspectusVenueViewModel
        Get
            Return DirectCast(LKViewModel, LKProspectusVenueViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Both parent accessors forward to the owning collection and return Nothing for an instance
    ''' without one, so callers must handle Nothing.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection is assigned through the property so ParentListCollection is synced first.
    ''' Attached is set before the add so that later setters see the right flag. With Attach True
    ''' the collection must be non-null, because vmList is reached through it. With False the row
    ''' keeps its reference to the collection but is not listed in vmList.
    ''' </summary>
    Sub New(ByVal ParentCollection As ProspectusVenueViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach = True Then Me.ParentCollection.vmList.Add(Me)
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Starts on the first tab and sets the item type text. The menu toolbar is built only outside
    ''' design mode, so designer instances skip it.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        Me.SelectedTabIndex = 0
        Me.ItemTypeDsc = "ProspectusVenues"
        If Bootstrapper.isDesignMode = False Then Me.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' GetItem calls this after assigning the model; this record defines nothing linked to load.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' Each call replaces LKViewModel with a new instance holding a new LKProspectusVenueModel, so
    ''' columns read through the previous lookup view model are no longer reachable.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vm As New LKProspectusVenueViewModel
        vm.LKProspectusVenueModel = New LKProspectusVenueModel
        Me.LKViewModel = vm
    End Sub

    ''' <summary>
    ''' Holds the Prospectus lookup list only for an instance without a parent collection; attached
    ''' rows read the collection's list instead.
    ''' </summary>
    Private m_ProspectusLK As List(Of LKProspectusViewModel)
    ''' <summary>
    ''' With a parent present, the getter returns the collection's list, so what the setter stores
    ''' is not what the getter gives back. A change raises notices for both the list and Prospectus,
    ''' so views bound to Prospectus re-read against the new list.
    ''' </summary>
    Public Property ProspectusLK As List(Of LKProspectusViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ProspectusLK
            Return m_ProspectusLK
        End Get
        Set(value As List(Of LKProspectusViewModel))
            If ChangePropertyValue(m_ProspectusLK, value, "") Then
                RaisePropertyChanged(NameOf(ProspectusLK))
                RaisePropertyChanged(NameOf(Prospectus))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Choices from GetAvailableLK win when it returns a sequence; otherwise entries marked Archive
    ''' are filtered out. For example, a list of three with one archived gives two choices. With no
    ''' list at all, Nothing is returned rather than an empty list. Each read builds a new List.
    ''' </summary>
    Public ReadOnly Property AvailableProspectusLK As List(Of LKProspectusViewModel)
        Get
            Dim ovrr = Me.GetAvailableLK(Of LKProspectusViewModel)
            If ovrr IsNot Nothing Then Return ovrr.ToList
            If ProspectusLK IsNot Nothing Then
                Return ProspectusLK.Where(Function(x) x.Archive = False).ToList
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Cached lookup entry for the current Prospectus GUID. The getter treats it as stale whenever
    ''' its ID no longer equals Prospectus.
    ''' </summary>
    Private m_Prospectus_ProspectusLK As LKProspectusViewModel
    Public Property Prospectus_ProspectusLK As LKProspectusViewModel
        Get
            ' When the parent record card's runtime type is exactly ProspectusViewModel, its own
            ' lookup entry is returned and the cache is not touched. A subclass does not match
            ' GetType Is. The next two checks return Nothing when the list in use is missing: the
            ' parent's list when there is a parent, otherwise this instance's list.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ProspectusViewModel) Then Return DirectCast(ParentCollection.ParentRecordCardViewModel, ProspectusViewModel).LKProspectusViewModel
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ProspectusLK Is Nothing Then Return Nothing
            If ParentCollection Is Nothing AndAlso ProspectusLK Is Nothing Then Return Nothing
            ' A cache whose ID still matches is returned without scanning. On a miss the cache is
            ' cleared and the list is scanned for the first entry whose ID equals Prospectus. For
            ' example, cached G1 with Prospectus now G2 clears the cache and picks the G2 entry.
            ' If no entry has that ID, the result stays Nothing.
            If m_Prospectus_ProspectusLK Is Nothing OrElse m_Prospectus_ProspectusLK.ID <> Prospectus Then
                m_Prospectus_ProspectusLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each c In ParentCollection.ProspectusLK
                        If c.ID = Prospectus Then
                            m_Prospectus_ProspectusLK = c
                            Exit For
                        End If
                    Next
                Else
                    For Each c In ProspectusLK
                        If c.ID = Prospectus Then
                            m_Prospectus_ProspectusLK = c
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_Prospectus_ProspectusLK
        End Get
        Set(ByVal value As LKProspectusViewModel)
            ' Stores the entry as given. Nothing only clears the cache, and the next read rebuilds
            ' it without changing Prospectus. A non-null entry with a different ID writes its ID
            ' into Prospectus, which sets the modified flags itself. The line after then flags the
            ' parent collection when attached, or this row otherwise.
            m_Prospectus_ProspectusLK = value
            If m_Prospectus_ProspectusLK IsNot Nothing AndAlso Prospectus <> m_Prospectus_ProspectusLK.ID Then
                Prospectus = m_Prospectus_ProspectusLK.ID
                If Attached Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every Prospectus_* read-only field goes through the Prospectus_ProspectusLK getter. Each
    ''' returns Nothing, or its type's default, until the lookup list is available or while
    ''' Prospectus matches no entry. In design mode each returns a fixed sample value instead.
    ''' </summary>
    Public ReadOnly Property Prospectus_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim vm = Prospectus_ProspectusLK() ' This is actually being used to pull a LKProspectusViewModel
            If vm Is Nothing Then Return Nothing
            Return vm.DisplayName
        End Get
    End Property

    <VSEditor("tblProspectus", "ProspectusDsc", MaxLength:=50)>
    Public ReadOnly Property Prospectus_ProspectusDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ProspectusDsc Value)"
            Dim vm = Prospectus_ProspectusLK() ' This is actually being used to pull a LKProspectusViewModel
            If vm Is Nothing Then Return Nothing
            Return vm.ProspectusDsc
        End Get
    End Property

    Public ReadOnly Property Prospectus_ProspectusDsc_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Prospectus_ProspectusDsc), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("ProspectusDsc", "Prospectus")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Under Undefined in read-only mode, an empty description hides the field. Because VB's = ""
    ''' is also True for Nothing, an unresolved lookup hides it too. In edit mode the field stays
    ''' visible so it can be seen while editing.
    ''' </summary>
    Public ReadOnly Property Prospectus_ProspectusDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Prospectus_ProspectusDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Prospectus_ProspectusDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' When the lookup is unresolved, Nothing becomes Guid's default value, because the return type
    ''' is a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblProspectus", "ServiceType")>
    Public ReadOnly Property Prospectus_ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = Prospectus_ProspectusLK() ' This is actually being used to pull a LKProspectusViewModel
            If vm Is Nothing Then Return Nothing
            Return vm.ServiceType
        End Get
    End Property

    Public ReadOnly Property Prospectus_ServiceType_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Prospectus_ServiceType), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Prospectus_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Prospectus_ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode and an unresolved lookup both return Nothing, which VB converts to False. An
    ''' unresolved prospectus therefore reads the same as one that is not published.
    ''' </summary>
    <VSEditor("tblProspectus", "Publish")>
    Public ReadOnly Property Prospectus_Publish As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return Nothing
            Dim vm = Prospectus_ProspectusLK() ' This is actually being used to pull a LKProspectusViewModel
            If vm Is Nothing Then Return Nothing
            Return vm.Publish
        End Get
    End Property

    Public ReadOnly Property Prospectus_Publish_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Prospectus_Publish), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Publish", "Publish")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Prospectus_Publish_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Prospectus_Publish))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Likewise False when unresolved. Its _Visible companion has no read-only emptiness rule, so
    ''' under Undefined it always shows.
    ''' </summary>
    <VSEditor("tblProspectus", "Archive")>
    Public ReadOnly Property Prospectus_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return Nothing
            Dim vm = Prospectus_ProspectusLK() ' This is actually being used to pull a LKProspectusViewModel
            If vm Is Nothing Then Return Nothing
            Return vm.Archive
        End Get
    End Property

    Public ReadOnly Property Prospectus_Archive_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Prospectus_Archive), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Prospectus_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Prospectus_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Cached contact lookup entry for VenueID; only the setter and EnsureVenueID_ContactLKLoaded
    ''' fill it.
    ''' </summary>
    Private m_VenueID_ContactLK As LKContactViewModel
    Public Property VenueID_ContactLK As LKContactViewModel
        Get
            ' The getter never blocks. When VenueID is set and the cache is missing or keyed to
            ' another ID, a background load is started and the current cache is returned at once,
            ' which may be Nothing or the previous contact. A VenueID equal to Nothing, Guid's
            ' default, skips loading altogether.
            If Me.VenueID <> Nothing Then
                If m_VenueID_ContactLK Is Nothing OrElse m_VenueID_ContactLK.ID <> Me.VenueID Then
                    ' The task is kept in a local and never awaited. Each read made while the
                    ' cache still mismatches starts another task. The loaded entry arrives later
                    ' through the change notices raised in EnsureVenueID_ContactLKLoaded.
                    Dim doNotAwait = Task.Run(Async Function()
                                                  Await Me.EnsureVenueID_ContactLKLoaded()
                                              End Function)
                End If
            End If
            Return m_VenueID_ContactLK
        End Get
        Set(ByVal value As LKContactViewModel)
            ' Works like Prospectus_ProspectusLK's setter. Nothing only clears the cache, so the
            ' next read starts a reload if VenueID is set. A contact with a different ID is
            ' written into VenueID, and then the parent collection or this row is flagged
            ' modified.
            m_VenueID_ContactLK = value
            If m_VenueID_ContactLK IsNot Nothing Then
                If Me.VenueID <> m_VenueID_ContactLK.ID Then
                    Me.VenueID = m_VenueID_ContactLK.ID
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Every VenueID_* contact field reads through the VenueID_ContactLK getter, so reading any of
    ''' them can start the background load. Until the load finishes they return Nothing or their
    ''' type's default. When it completes, notices are raised only for VenueID_ContactLK and
    ''' VenueID_DisplayName.
    ''' </summary>
    Public ReadOnly Property VenueID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim vm = Me.VenueID_ContactLK
            If vm Is Nothing Then Return Nothing
            Return vm.DisplayName
        End Get
    End Property

    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property VenueID_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            Dim vm = Me.VenueID_ContactLK
            If vm Is Nothing Then Return Nothing
            Return vm.ContactName
        End Get
    End Property

    Public ReadOnly Property VenueID_ContactName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_ContactName), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_ContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Reading VenueID_ContactName here also goes through the contact getter.
                        ' Read-only visibility is therefore judged against whatever contact is
                        ' cached at that moment, and before the load completes the Nothing value
                        ' hides the field.
                        If VenueID_ContactName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns False explicitly. An unresolved contact returns Nothing, which VB also
    ''' turns into False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property VenueID_Individual As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim vm = Me.VenueID_ContactLK
            If vm Is Nothing Then Return Nothing
            Return vm.Individual
        End Get
    End Property

    Public ReadOnly Property VenueID_Individual_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_Individual), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_Individual))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property VenueID_Title As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Title Value)"
            Dim vm = Me.VenueID_ContactLK
            If vm Is Nothing Then Return Nothing
            Return vm.Title
        End Get
    End Property

    Public ReadOnly Property VenueID_Title_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_Title), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Same read-only emptiness rule as ContactName, and the same rule holds
                        ' for the other string contact fields below: an empty value or an
                        ' unresolved contact hides the field only in read-only mode.
                        If VenueID_Title = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property VenueID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            Dim vm = Me.VenueID_ContactLK
            If vm Is Nothing Then Return Nothing
            Return vm.FirstName
        End Get
    End Property

    Public ReadOnly Property VenueID_FirstName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_FirstName), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property VenueID_MiddleName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(MiddleName Value)"
            Dim vm = Me.VenueID_ContactLK
            If vm Is Nothing Then Return Nothing
            Return vm.MiddleName
        End Get
    End Property

    Public ReadOnly Property VenueID_MiddleName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_MiddleName), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_MiddleName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_MiddleName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_MiddleName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property VenueID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            Dim vm = Me.VenueID_ContactLK
            If vm Is Nothing Then Return Nothing
            Return vm.LastName
        End Get
    End Property

    Public ReadOnly Property VenueID_LastName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_LastName), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property VenueID_KnownAs As String
        Get
            If Bootstrapper.isDesignMode Then Return "(KnownAs Value)"
            Dim vm = Me.VenueID_ContactLK
            If vm Is Nothing Then Return Nothing
            Return vm.KnownAs
        End Get
    End Property

    Public ReadOnly Property VenueID_KnownAs_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_KnownAs), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("KnownAs", "Known As")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_KnownAs_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_KnownAs))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_KnownAs = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property VenueID_Email As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            Dim vm = Me.VenueID_ContactLK
            If vm Is Nothing Then Return Nothing
            Return vm.Email
        End Get
    End Property

    Public ReadOnly Property VenueID_Email_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_Email), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_Email = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property VenueID_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(WorkEmail Value)"
            Dim vm = Me.VenueID_ContactLK
            If vm Is Nothing Then Return Nothing
            Return vm.WorkEmail
        End Get
    End Property

    Public ReadOnly Property VenueID_WorkEmail_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_WorkEmail), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_WorkEmail = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property VenueID_WebSiteURL As String
        Get
            If Bootstrapper.isDesignMode Then Return "(WebSiteURL Value)"
            Dim vm = Me.VenueID_ContactLK
            If vm Is Nothing Then Return Nothing
            Return vm.WebSiteURL
        End Get
    End Property

    Public ReadOnly Property VenueID_WebSiteURL_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_WebSiteURL), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_WebSiteURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_WebSiteURL))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_WebSiteURL = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' From here on the getter is written as VenueID_ContactLK(); it is the same property read as
    ''' Me.VenueID_ContactLK, so the lazy-load behaviour is unchanged.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property VenueID_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.LandLine1
        End Get
    End Property

    Public ReadOnly Property VenueID_LandLine1_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_LandLine1), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property VenueID_LandLine2 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LandLine2 Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.LandLine2
        End Get
    End Property

    Public ReadOnly Property VenueID_LandLine2_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_LandLine2), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_LandLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_LandLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_LandLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property VenueID_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.Mobile1
        End Get
    End Property

    Public ReadOnly Property VenueID_Mobile1_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_Mobile1), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property VenueID_Mobile2 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile2 Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.Mobile2
        End Get
    End Property

    Public ReadOnly Property VenueID_Mobile2_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_Mobile2), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Mobile2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_Mobile2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_Mobile2 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property VenueID_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.AddressLine1
        End Get
    End Property

    Public ReadOnly Property VenueID_AddressLine1_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_AddressLine1), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property VenueID_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.AddressLine2
        End Get
    End Property

    Public ReadOnly Property VenueID_AddressLine2_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_AddressLine2), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property VenueID_Town As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Town Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.Town
        End Get
    End Property

    Public ReadOnly Property VenueID_Town_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_Town), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_Town = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property VenueID_County As String
        Get
            If Bootstrapper.isDesignMode Then Return "(County Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.County
        End Get
    End Property

    Public ReadOnly Property VenueID_County_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_County), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_County = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property VenueID_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.PostCode
        End Get
    End Property

    Public ReadOnly Property VenueID_PostCode_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_PostCode), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property VenueID_CountryCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CountryCode Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.CountryCode
        End Get
    End Property

    Public ReadOnly Property VenueID_CountryCode_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_CountryCode), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_CountryCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_CountryCode = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Date is a value type, so an unresolved contact returns Date's default value rather than a
    ''' null. Design mode returns a fixed sample date parsed by CDate.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property VenueID_CreatedDate As Date
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.CreatedDate
        End Get
    End Property

    ''' <summary>
    ''' A format supplied through UserGetFormattedValue wins. Otherwise the date is written as a
    ''' two-digit day, the abbreviated month name and a two-digit year, with month names from the
    ''' current UI culture. An unresolved contact still formats Date's default value, because this
    ''' date is never null.
    ''' </summary>
    Public ReadOnly Property VenueID_CreatedDate_Formatted As String
        Get
            Dim DateString As String = ""
            If UserGetFormattedValue(NameOf(VenueID_CreatedDate), DateString) = False Then DateString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueID_CreatedDate)
            Return DateString
        End Get
    End Property

    Public ReadOnly Property VenueID_CreatedDate_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_CreatedDate), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_CreatedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_CreatedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing here means Date's default value. In read-only mode both an
                        ' unresolved contact and a default creation date hide the field.
                        If VenueID_CreatedDate = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date: an unresolved contact returns a null rather than a default date, and the
    ''' formatted and visibility companions test for that null.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property VenueID_ActiveToDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.ActiveToDate
        End Get
    End Property

    Public ReadOnly Property VenueID_ActiveToDate_Formatted As String
        Get
            Dim DateString As String = ""
            If UserGetFormattedValue(NameOf(VenueID_ActiveToDate), DateString) = False Then
                ' A null date leaves the empty string; otherwise the same culture-aware
                ' day-month-year pattern as CreatedDate is used.
                If VenueID_ActiveToDate IsNot Nothing Then DateString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueID_ActiveToDate)
            End If
            Return DateString
        End Get
    End Property

    Public ReadOnly Property VenueID_ActiveToDate_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_ActiveToDate), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_ActiveToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_ActiveToDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In read-only mode, a contact with no active-to date hides the field, and
                        ' so does an unresolved contact.
                        If VenueID_ActiveToDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1, and an unresolved contact returns 0 through Nothing. The read-only
    ''' visibility rule therefore hides a category of 0 as well as an unresolved contact.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property VenueID_ContactCategory As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.ContactCategory
        End Get
    End Property

    Public ReadOnly Property VenueID_ContactCategory_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_ContactCategory), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_ContactCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' For an Integer, = Nothing compares with 0, so this test cannot tell a
                        ' real category of 0 from a missing contact.
                        If VenueID_ContactCategory = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property VenueID_Notes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Notes Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.Notes
        End Get
    End Property

    Public ReadOnly Property VenueID_Notes_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_Notes), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_Notes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_Notes = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID, so an unresolved contact gives a null and the Is Nothing visibility test
    ''' hides the field in read-only mode. Design mode returns a fixed GUID literal.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property VenueID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property VenueID_ZendevioContactID_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_ZendevioContactID), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_ZendevioContactID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property VenueID_BusinessType As Guid?
        Get
            ' Same nullable handling as VenueID_ZendevioContactID: a missing value or an
            ' unresolved contact hides the field in read-only mode.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.BusinessType
        End Get
    End Property

    Public ReadOnly Property VenueID_BusinessType_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_BusinessType), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_BusinessType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_BusinessType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_BusinessType Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns CInt(1), widened to Single, and an unresolved contact gives 0. The
    ''' read-only check VenueID_Longitude = Nothing compares with 0, so a coordinate of exactly 0
    ''' hides the field just like a missing contact.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property VenueID_Longitude As Single
        Get
            If Bootstrapper.isDesignMode Then Return CInt(1)
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.Longitude
        End Get
    End Property

    Public ReadOnly Property VenueID_Longitude_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_Longitude), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Longitude", "Longitude")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Longitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_Longitude))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_Longitude = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same zero rule as Longitude: a latitude of exactly 0 and an unresolved contact both hide the
    ''' field in read-only mode.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property VenueID_Latitude As Single
        Get
            If Bootstrapper.isDesignMode Then Return CInt(1)
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.Latitude
        End Get
    End Property

    Public ReadOnly Property VenueID_Latitude_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_Latitude), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Latitude", "Latitude")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Latitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_Latitude))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VenueID_Latitude = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' An unresolved contact reads as False, the same value as a contact that does not block
    ''' communication. Its _Visible companion has no emptiness rule.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property VenueID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return Nothing
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property VenueID_BlockAllCommunication_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_BlockAllCommunication), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property VenueID_Tags As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Tags Value)"
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.Tags
        End Get
    End Property

    Public ReadOnly Property VenueID_Tags_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_Tags), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_Tags))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Same string rule as the other contact fields: empty or unresolved tags
                        ' hide the field only in read-only mode.
                        If VenueID_Tags = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' False both when the contact is not archived and when it is unresolved; visibility under
    ''' Undefined is always True.
    ''' </summary>
    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property VenueID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return Nothing
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.Archive
        End Get
    End Property

    Public ReadOnly Property VenueID_Archive_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_Archive), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date like ActiveToDate: null when the contact has no archived date or is
    ''' unresolved.
    ''' </summary>
    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property VenueID_ArchivedDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.ArchivedDate
        End Get
    End Property

    Public ReadOnly Property VenueID_ArchivedDate_Formatted As String
        Get
            Dim DateString As String = ""
            If UserGetFormattedValue(NameOf(VenueID_ArchivedDate), DateString) = False Then
                ' A null archived date leaves the empty string unless the user override supplies
                ' text.
                If VenueID_ArchivedDate IsNot Nothing Then DateString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueID_ArchivedDate)
            End If
            Return DateString
        End Get
    End Property

    Public ReadOnly Property VenueID_ArchivedDate_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_ArchivedDate), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_ArchivedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_ArchivedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In read-only mode, a missing archived date hides the field.
                        If VenueID_ArchivedDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date handled the same way as ArchivedDate, with a fixed sample date in design mode.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property VenueID_AnonymisedDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim vm = VenueID_ContactLK()
            If vm Is Nothing Then Return Nothing
            Return vm.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property VenueID_AnonymisedDate_Formatted As String
        Get
            Dim DateString As String = ""
            If UserGetFormattedValue(NameOf(VenueID_AnonymisedDate), DateString) = False Then
                ' A null anonymised date leaves the empty string; otherwise the culture-aware
                ' day-month-year pattern is used.
                If VenueID_AnonymisedDate IsNot Nothing Then DateString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueID_AnonymisedDate)
            End If
            Return DateString
        End Get
    End Property

    Public ReadOnly Property VenueID_AnonymisedDate_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(VenueID_AnonymisedDate), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VenueID_AnonymisedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID_AnonymisedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In read-only mode, a missing anonymised date hides the field, as for the
                        ' other nullable dates.
                        If VenueID_AnonymisedDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#Region "DesignMode"
    ''' <summary>
    ''' Builds a designer sample attached to a new collection that has no parent, with a new
    ''' ProspectusVenueModel assigned through ItemModelBase. Because a model is present, the field
    ''' getters read from it and not from the lookup. Attach True means the constructor also adds
    ''' the sample to that collection's vmList.
    ''' </summary>
    Public Shared ReadOnly Property ProspectusVenueViewModel_DesignMode As ProspectusVenueViewModel
        Get
            Dim vm As New ProspectusVenueViewModel(New ProspectusVenueViewModelCollection, True)
            Dim i = New ProspectusVenueModel
            vm.ItemModelBase = i
            Return vm
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Stores the ID on the instance and then loads through the parameterless overload, which reads
    ''' Me.ID.
    ''' </summary>
    Public Overloads Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overloads Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is kept on the instance for hooks and base logic to read; it is not passed to
        ' the proxy call below.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequired reports that no reload is needed, a new reply context is returned
        ' without calling the proxy, and the current model and flags stay as they are.
        If UpdateRequired() = False Then Return New ServerReplyContext

        ' Only an instance without a parent collection loads its own lookups. Attached rows rely
        ' on the collection's ProspectusLK, which the ProspectusLK getter reads instead.
        If Me.ParentCollection Is Nothing Then
            Dim LocalLookupsLoaded = Me.LookupsLoaded
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If

        ' BeforeGetItem runs after lookups are loaded and before the proxy call.
        Me.BeforeGetItem()

        Dim ProspectusVenueProxy = New ProspectusVenueProxy
        Dim ProspectusVenueModelReplycontext = Await ProspectusVenueProxy.GetProspectusVenueAsync(Me.ID, False)

        ' A successful call with no model is rewritten as a failure with a not-found message that
        ' includes the requested ID, so callers need only check Success.
        If ProspectusVenueModelReplycontext.Success Then
            If ProspectusVenueModelReplycontext.Model Is Nothing Then
                ' Item not found
                ProspectusVenueModelReplycontext.ResultInformation = ""
                ProspectusVenueModelReplycontext.Success = False
                ProspectusVenueModelReplycontext.ErrorContext = New ErrorContext(String.Format("ProspectusVenue with ID {0} not found", Me.ID), "", "")
                Return ProspectusVenueModelReplycontext.ToServerReplyContext
            Else
                ' The model is assigned first so that LoadLinkedTables and AfterGetItem see the
                ' loaded record. A change notice then goes out for bindings, and Modified is
                ' cleared last so that nothing set while loading leaves the row flagged.
                Me.ItemModel = ProspectusVenueModelReplycontext.Model
                Me.LoadLinkedTables()
                Me.AfterGetItem()
                RaisePropertyChanged("")
                Modified = False
            End If
        End If

        ' After a failed proxy call the reply is passed on unchanged, and the previous ItemModel
        ' stays in place.
        Return ProspectusVenueModelReplycontext.ToServerReplyContext

    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        Dim Context As ServerReplyContext
        ' Each stage must succeed before the next runs: OKToSave, the before-update user code, the
        ' proxy update, then the after-update user code. The first failing context is returned as
        ' it is and later stages are skipped, so Modified stays True after any failure.
        Context = Me.OKToSave
        If Context.Success = False Then Return Context

        Context = Await Me.BeforeUpdateUserCode()
        If Context.Success = False Then Return Context

        Dim ProspectusVenueProxy = New ProspectusVenueProxy

        ' Sends the whole ItemModel; nothing in this method checks Modified first, so an unchanged
        ' record is still sent.
        Context = Await ProspectusVenueProxy.UpdateProspectusVenueAsync(Me.ItemModel, False)
        If Context.Success = False Then Return Context

        Context = Await Me.AfterUpdateUserCode()
        If Context.Success = False Then Return Context

        ' Modified is cleared only after the proxy update and the after-update hook have both
        ' succeeded.
        Modified = False

        ' The sync push runs after Modified is cleared, and its outcome is not checked. The reply
        ' returned is the after-update hook's context.
        Await Me.UpdateLKData(ProspectusVenueProxy)

        Return Context

    End Function


    Public Async Function UpdateLKData(ProspectusVenueProxy As ProspectusVenueProxy) As Task

        ' The sync action depends on the model's own state. Added or modified pushes a sync copy
        ' of the three GUIDs, deleted removes the sync entry by the ProspectusVenue key, and a
        ' model in neither state sends nothing. Added-or-modified is tested first, so a model
        ' reporting both states is pushed rather than deleted.
        If Me.ItemModel.WasAddedOrModified Then

            Dim syncModel = New Models.syncProspectusVenueModel
            With syncModel
                ' The values come through this view model's getters, which read ItemModel while a
                ' model is loaded.
                .ProspectusVenue = Me.ProspectusVenue
                .Prospectus = Me.Prospectus
                .VenueID = Me.VenueID
            End With

            Await ProspectusVenueProxy.UpdateProspectusVenueToSyncAsync(True, syncModel, False)

        ElseIf Me.ItemModel.WasDeleted Then

            ' The delete is keyed only by ProspectusVenue; Prospectus and VenueID are not sent.
            Await ProspectusVenueProxy.DeleteProspectusVenueToSyncAsync(True, Me.ProspectusVenue, False)

        End If

    End Function


    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' The flag is set before the first await. A second call made while the first is still
        ' loading therefore returns True at once, even though the list may not yet be filled.
        If Me.LookupsLoaded = True Then Return True
        Me.LookupsLoaded = True

        Dim ProspectusProxy = New DataProxy.ProspectusProxy
        ' Because of ConfigureAwait(False), the rest of this method, including the ProspectusLK
        ' assignment and the change notices, may run on a thread-pool thread rather than the
        ' caller's context.
        Dim lk = Await ProspectusProxy.ProspectusLookupAsync("", False).ConfigureAwait(False)
        Dim newlk = New List(Of LKProspectusViewModel)
        ' Each lookup model is wrapped in a new LKProspectusViewModel. On failure an empty list is
        ' stored instead, so ProspectusLK is non-null afterwards and the Prospectus_ProspectusLK
        ' getter scans an empty list rather than returning early.
        If lk.Success Then
            For Each itm In lk.ModelList
                newlk.Add(New LKProspectusViewModel With {.LKProspectusModel = itm})
            Next
            Me.ProspectusLK = newlk
        Else
            Me.ProspectusLK = New List(Of LKProspectusViewModel)
        End If
        ' The ProspectusLK setter has already raised notices for the list and for Prospectus.
        ' These add the filtered choices and the display name, so bound pickers and captions
        ' refresh.
        RaisePropertyChanged(NameOf(AvailableProspectusLK))
        RaisePropertyChanged(NameOf(Prospectus_DisplayName))
        RaisePropertyChanged(NameOf(Prospectus_DisplayName))

        ' Returns True whether or not the proxy call succeeded; a failed load shows up as an empty
        ' list, not as a False result.
        Return True

    End Function

    Public Async Function EnsureVenueID_ContactLKLoaded() As Task
        ' Loads the contact entry for the current VenueID unless the cache already matches it.
        ' When started from the VenueID_ContactLK getter this runs inside Task.Run, so everything
        ' below happens off the calling thread.
        If Me.m_VenueID_ContactLK Is Nothing OrElse Me.m_VenueID_ContactLK.ID <> Me.VenueID Then
            Dim ContactProxy As New ContactProxy
            ' VenueID is read again here, so if it changed after the getter started this task, the
            ' newer ID is the one loaded.
            Dim rc = Await ContactProxy.ContactLookupItemAsync(Me.VenueID, False)
            If rc.Success = False Then
                ' On failure an error message is shown and the cache is left as it was, so the
                ' next read of VenueID_ContactLK starts another attempt.
                BaseViewModel.DisplayErrorMessage("Lookup Contact", rc.ErrorContext, Nothing)
            Else
                ' The new entry replaces the cache before the notices are raised. Handlers that
                ' re-read VenueID_ContactLK then find it matched and start no further load.
                ' LookupPopulated is then called with the lookup property's name.
                Dim NewVM = New LKContactViewModel With {.LKContactModel = rc.Model}
                Me.m_VenueID_ContactLK = NewVM
                RaisePropertyChanged(NameOf(VenueID_ContactLK))
                RaisePropertyChanged(NameOf(VenueID_DisplayName))
                Me.LookupPopulated(NameOf(VenueID_ContactLK))
            End If
        End If
    End Function
End Class
