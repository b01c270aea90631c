' Loads campaign lookup entries through CampaignProxy and wraps each model in an
' LKCampaignViewModel held in an observable collection. It then exposes a filtered, size-capped
' view of that collection for binding. LoadLookupItemsAsync replaces vmLK, raises a change notice
' for vmFilteredLK and then selects the first shown, non-archived entry. vmFilteredLK uses the
' base class's GetFilteredLKList result when there is one, and otherwise matches CampaignDsc
' against LKFilter. Each item reads its values from LKCampaignModel and resolves labels and
' visibility through user settings, with language-string defaults.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKCampaignViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' On failure vmLK becomes an empty collection rather than Nothing, so the filtered view yields
    ''' no items. The proxy reply is returned unchanged so the caller can check Success. Each item
    ''' gets ParentCollection set to this collection.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate$ = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxLK As New CampaignProxy
        Dim LKModel = Await proxLK.CampaignLookupAsync(Predicate, UseMaster)
        If Not LKModel.Success Then
            vmLK = New ObservableCollection(Of LKCampaignViewModel)
        Else
            vmLK = New ObservableCollection(Of LKCampaignViewModel)
            For Each M In LKModel.ModelList
                Dim LK = New LKCampaignViewModel
                LK.LKCampaignModel = M
                LK.ParentCollection = Me
                vmLK.Add(LK)
            Next
        End If
        ' Raised after vmLK is replaced, so bindings re-read the filtered view built over the new
        ' items.
        RaisePropertyChanged(NameOf(vmFilteredLK))
        ' Selection runs only when items exist. With -1 it picks the first entry that has ShowItem
        ' set and is not archived, or Nothing if none qualifies.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return LKModel
    End Function


    Private m_vmLK As ObservableCollection(Of LKCampaignViewModel)

    ''' <summary>
    ''' The setter moves the CollectionChanged handler from the old collection to the new one, so
    ''' only the current collection stays subscribed.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKCampaignViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKCampaignViewModel))
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged(NameOf(vmLK))
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' An index of -1 means automatic selection. Any other index counts positions within the
    ''' filtered view, after the archive filter and the take limit, not within vmLK.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    ''' <summary>
    ''' Searches the full vmLK rather than the filtered view, so hidden items can also be refreshed.
    ''' An unknown ID does nothing.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim LK = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If LK IsNot Nothing Then LK.LookupChanged("")
    End Sub

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKCampaignViewModel)
        Get
            ' Before the first load there is no list, so the view is Nothing.
            If vmLK Is Nothing Then Return Nothing
            Try
                ' When GetFilteredLKList returns a list, it replaces the prefix match below, but
                ' the archive and LookupTakeNo rules still apply.
                Dim retLK = CType(GetFilteredLKList(), IEnumerable(Of LKCampaignViewModel))
                If retLK IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return retLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return retLK.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' The prefix match ignores case. For example, an LKFilter of "sp" keeps
                        ' "Spring Sale" but drops "Big Spring". An empty LKFilter keeps every
                        ' item, since any string starts with an empty string.
                        Return vmLK.Where(Function(x) x.CampaignDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.CampaignDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception while building the view yields Nothing instead of propagating.
                Return Nothing
            End Try

        End Get
    End Property
End Class

Public Class LKCampaignViewModel
    Inherits LKBaseViewModel
    Implements ILKCampaignViewModel

    ''' <summary>
    ''' Fetches one lookup item by ID. On success it replaces LKCampaignModel and returns a new
    ''' ServerReplyContext. On failure it leaves the model unchanged and returns the converted
    ''' reply.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim prox As New CampaignProxy
        Dim LKModel = Await prox.CampaignLookupItemAsync(ID, False)
        If Not LKModel.Success Then
            Return LKModel.ToServerReplyContext
        Else
            LKCampaignModel = LKModel.Model
        End If
        Return (New ServerReplyContext)
    End Function
    Public Property LKCampaignModel As LKCampaignModel Implements ILKCampaignViewModel.LKCampaignModel
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKCampaignModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKCampaignModel.ID
        End Get
    End Property
    Public ReadOnly Property Campaign_Label As String
        Get
            Dim strRet$ = ""
            ' A user-defined label wins; otherwise the language string for the key "Campaign" is
            ' used, defaulting to "Campaign".
            If Not UserGetLabelDsc("Campaign", strRet) Then strRet = Language.GetLanguageString("Campaign", "Campaign")
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Campaign_Visible As Boolean
        Get
            ' alwaysShow and PerPago both show the field; alwaysHide and any other value hide it.
            Select Case UserCodeCheckVisibility("Campaign")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerPago
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CampaignDsc As String Implements ILKCampaignViewModel.CampaignDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKCampaignModel Is Nothing Then Return "(CampaignDsc Value)"
            Return LKCampaignModel.CampaignDsc
        End Get
    End Property
    Public ReadOnly Property CampaignDsc_Label As String
        Get
            Dim strRet$ = ""
            If Not UserGetLabelDsc(NameOf(CampaignDsc), strRet) Then strRet = Language.GetLanguageString(NameOf(CampaignDsc), "Campaign")
            Return strRet
        End Get
    End Property
    Public ReadOnly Property CampaignDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CampaignDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerPago
                    ' Unlike the other visibility properties, PerPago here hides the field when
                    ' the description is empty.
                    If CampaignDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Without a model an item counts as not archived, so the archive filters never drop
            ' it.
            If Bootstrapper.isDesignMode OrElse LKCampaignModel Is Nothing Then Return False
            Return LKCampaignModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim strRet$ = ""
            If Not UserGetLabelDsc(NameOf(Archive), strRet) Then strRet = Language.GetLanguageString(NameOf(Archive), "Archive")
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerPago
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Falls back in a chain: GetAbbrv, then an abbreviation of DisplayName, which itself falls
    ''' back to CampaignDsc when GetDisplayName is empty.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim Retval$ = GetAbbrv()
            If Retval = "" Then
                Retval = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return Retval
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim RetVal$
            RetVal = GetDisplayName()
            If RetVal = "" Then
                RetVal = CampaignDsc
            End If
            Return RetVal
        End Get
    End Property
End Class
