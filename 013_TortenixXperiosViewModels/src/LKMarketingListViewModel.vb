' Presents marketing lists as lookup items. The collection class loads light marketing-list models
' through MarketingListProxy, wraps each in an LKMarketingListViewModel that points back to it as
' ParentCollection, and exposes a filtered, size-capped view for binding. VMFilteredLK is
' recomputed on every read from VMLK and LKFilter, so LoadLookupItemsAsync raises its change
' notification by name after replacing the list. Selection goes through SetSelectedAsync, which
' indexes into that filtered view. Each item view model reads its fields from the wrapped model,
' returns placeholders in design mode or when no model is set, and pairs each field with a label
' and a visibility flag resolved through user settings.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds the loaded marketing-list lookup items in VMLK and derives the filtered, capped view from
''' them.
''' </summary>
Public Class LKMarketingListViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Chooses one of three filters in order: a GUID-shaped filter matched against IDs, then any
    ''' list from GetFilteredLKList, then a case-insensitive description prefix. Each branch except
    ''' the ID match caps the result at LookupTakeNo; with LookupTakeNo 50 and 200 matches, only the
    ''' first 50 are returned.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKMarketingListViewModel)
        Get
            Try
                ' A 36-character filter with a hyphen at index 8 has the shape of a Guid string,
                ' so it is matched against each ID's lowercased text rather than the description.
                If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                    Return VMLK.Where(Function(x) x.ID.ToString.ToLower.StartsWith(LKFilter.ToLower))
                End If
            Catch ex As Exception
                ' Reading Length on a Nothing filter throws, so a missing filter ends here with
                ' Nothing rather than reaching the later branches.
                Return Nothing
            End Try
            If VMLK Is Nothing Then
                Return Nothing
            End If
            ' A non-Nothing result from GetFilteredLKList takes precedence over the description
            ' prefix match below; only the archive rule and the cap are applied to it.
            Dim FilteredList As IEnumerable(Of LKMarketingListViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKMarketingListViewModel))
            If FilteredList IsNot Nothing Then
                If XperiosViewModel.IncludeArchive Then
                    Return FilteredList.Take(XperiosViewModel.LookupTakeNo)
                Else
                    Return FilteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                End If
            End If

            If XperiosViewModel.IncludeArchive Then
                ' An empty filter matches every item, because StartsWith with an empty string is
                ' True.
                Return VMLK.Where(Function(x) x.MarketingListDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
            Else
                Return VMLK.Where(Function(x) x.MarketingListDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Backing field for VMLK; the setter moves the CollectionChanged subscription whenever it is
    ''' replaced.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKMarketingListViewModel)
    Public Property VMLK As ObservableCollection(Of LKMarketingListViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKMarketingListViewModel))
            ' Detaching from the old collection first means a replaced collection no longer holds
            ' a reference to this object through the handler.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property


    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Finds the loaded item with the given ID and calls its LookupChanged; an ID that is not
    ''' loaded is ignored.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim Row = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If Row IsNot Nothing Then
            Row.LookupChanged("")
        End If
    End Sub

    ''' <summary>
    ''' Replaces VMLK with a fresh collection whether or not the lookup succeeds, so a failed call
    ''' leaves an empty list instead of stale items. The reply is returned so the caller can inspect
    ''' Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim ml As MarketingListProxy = New MarketingListProxy()
        Dim StatusReply = Await ml.MarketingListLookupAsync(Predicate)
        If Not StatusReply.Success Then
            VMLK = New ObservableCollection(Of LKMarketingListViewModel)
        Else
            VMLK = New ObservableCollection(Of LKMarketingListViewModel)
            For Each LKModel In StatusReply.ModelList
                ' Each item is given this collection as ParentCollection; each Add also raises
                ' CollectionChanged on the collection assigned just above.
                VMLK.Add(New LKMarketingListViewModel() With {.LKMarketingListModel = LKModel, .ParentCollection = Me})
            Next

            ' With AutoSelect on, the index -1 asks SetSelectedAsync for the first active item in
            ' the filtered view.
            If AutoSelect AndAlso VMLK.Count > 0 Then
                Await SetSelectedAsync(-1)
            End If
        End If
        ' VMFilteredLK has no backing field of its own, so bindings only re-read it when notified
        ' here.
        RaisePropertyChanged("VMFilteredLK")
        Return StatusReply

    End Function

    ''' <summary>
    ''' Selects from the filtered view, not from VMLK. An index of -1 picks the first item whose
    ''' Archive is False. Any other index uses ElementAtOrDefault, so an index of 5 over three items
    ''' passes Nothing to SetCurrentLKViewModelAsync.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(y) y.Archive = 0).FirstOrDefault())

        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class

''' <summary>
''' Wraps one LKMarketingListModel for display in a lookup, exposing its fields with per-field
''' labels and visibility flags.
''' </summary>
Public Class LKMarketingListViewModel
    Inherits LKBaseViewModel
    Implements ILKMarketingListViewModel


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the model in the inherited LKBaseModel. Only this property's change is raised, not
    ''' those of the fields derived from it.
    ''' </summary>
    Public Property LKMarketingListModel As LKMarketingListModel Implements ILKMarketingListViewModel.LKMarketingListModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKMarketingListModel)
            LKBaseModel = value
            RaisePropertyChanged("LKMarketingListModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The all-zero Guid equals Guid.Empty, so items without a model all share one ID.
            If Bootstrapper.IsDesignMode OrElse LKMarketingListModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKMarketingListModel.ID
            End If
        End Get
    End Property
    'String, View Model, Function, Normal, LK, Bound
    Public ReadOnly Property MarketingList_Label As String
        Get
            Dim txt = ""
            ' When UserGetLabelDsc returns True, the text it supplies in txt becomes the label.
            ' Otherwise the language lookup for the key is used, with the given English text as
            ' its default.
            If Not UserGetLabelDsc("MarketingList", txt) Then
                Return XperiosLanguage.GetLanguageString("MarketingList", "Marketing List")
            Else
                Return txt
            End If
        End Get
    End Property
    ReadOnly Property MarketingList_Visible As Boolean
        Get
            ' Hide maps to False, while Show and Notspecified map to True. Any other enum value
            ' falls through to False.
            Select Case UserCodeCheckVisibility("MarketingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ' --------------------------------------------------------------------------
    Public ReadOnly Property MarketingListDsc As String Implements ILKMarketingListViewModel.MarketingListDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKMarketingListModel Is Nothing Then
                Return "(MarketingListDsc Value)"
            Else
                Return LKMarketingListModel.MarketingListDsc
            End If
        End Get
    End Property
    'String, View Model, Function, Normal, LK, Bound
    Public ReadOnly Property MarketingListDsc_Label As String
        Get
            Dim txt = ""
            If Not UserGetLabelDsc("MarketingListDsc", txt) Then
                Return XperiosLanguage.GetLanguageString("MarketingListDsc", "Marketing List")
            Else
                Return txt
            End If
        End Get
    End Property
    ReadOnly Property MarketingListDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MarketingListDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "", so a missing description
                    ' also hides the field when no visibility rule is set.
                    If MarketingListDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ' --------------------------------------------------------------------------
    Public ReadOnly Property QueryID As Guid? Implements ILKMarketingListViewModel.QueryID
        Get
            ' Design mode and a missing model return Guid.Empty rather than Nothing, so
            ' QueryID_Visible still shows the field under Notspecified. A loaded model with no
            ' query returns Nothing and hides it.
            If Bootstrapper.IsDesignMode OrElse LKMarketingListModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKMarketingListModel IsNot Nothing AndAlso LKMarketingListModel.QueryID IsNot Nothing Then Return LKMarketingListModel.QueryID
                Return Nothing
            End If
        End Get
    End Property
    'String, View Model, Function, Normal, LK, Bound
    Public ReadOnly Property QueryID_Label As String
        Get
            Dim txt = ""
            If Not UserGetLabelDsc("QueryID", txt) Then
                Return XperiosLanguage.GetLanguageString("QueryID", "Query ID")
            Else
                Return txt
            End If
        End Get
    End Property
    ReadOnly Property QueryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If QueryID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ' --------------------------------------------------------------------------
    Public ReadOnly Property ContactIDColumn As String Implements ILKMarketingListViewModel.ContactIDColumn
        Get
            If Bootstrapper.IsDesignMode OrElse LKMarketingListModel Is Nothing Then
                Return "(ContactIDColumn Value)"
            Else
                Return LKMarketingListModel.ContactIDColumn
            End If
        End Get
    End Property
    'String, View Model, Function, Normal, LK, Bound
    Public ReadOnly Property ContactIDColumn_Label As String
        Get
            Dim txt = ""
            If Not UserGetLabelDsc("ContactIDColumn", txt) Then
                Return XperiosLanguage.GetLanguageString("ContactIDColumn", "Contact IDColumn")
            Else
                Return txt
            End If
        End Get
    End Property
    ReadOnly Property ContactIDColumn_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactIDColumn")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the description, an empty or Nothing column name hides the field when
                    ' no rule is set.
                    If ContactIDColumn = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ' --------------------------------------------------------------------------
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Items without a model report False, so they pass the active-only filters in the
            ' collection.
            If Bootstrapper.IsDesignMode OrElse LKMarketingListModel Is Nothing Then
                Return False
            Else
                Return LKMarketingListModel.Archive
            End If
        End Get
    End Property
    'String, View Model, Function, Normal, LK, Bound
    ReadOnly Property Archive_Label As String
        Get
            Dim txt = ""
            If Not UserGetLabelDsc("Archive", txt) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return txt
            End If
        End Get
    End Property
    ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ' --------------------------------------------------------------------------

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Falls back to the description when GetDisplayName gives an empty string or Nothing.
            Dim txt = GetDisplayName()
            If txt = "" Then txt = MarketingListDsc
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Fetches the model by ID only when none is set yet; an already loaded item makes no call,
    ''' whatever ID is passed. On failure the model stays Nothing and the converted reply is
    ''' returned. Otherwise a new ServerReplyContext is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKMarketingListModel Is Nothing Then
            Dim p As MarketingListProxy = New MarketingListProxy()
            Dim ReplyContext = Await p.MarketingListLookupItemAsync(ID)
            If Not ReplyContext.Success Then Return ReplyContext.ToServerReplyContext

            LKMarketingListModel = ReplyContext.Model
        End If

        Return New ServerReplyContext()
    End Function

End Class
