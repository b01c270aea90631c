' Loads activity cancel reasons through a proxy, wraps each model in an item view model and
' exposes a filtered, capped list for binding. LoadLookupItemsAsync replaces vmLK, raises a change
' for the computed filtered list, then picks a default selection. The filtered list takes the base
' class's GetFilteredLKList when it returns a list; otherwise it matches the start of each
' description against LKFilter, ignoring case. Archived items are dropped unless
' EnsembleViewModel.IncludeArchive is set, and results are capped at LookupTakeNo. Item view
' models read their values from the wrapped model, return placeholders in design mode or when no
' model is set, and check user overrides for labels and visibility.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Zendevio.ViewModels

Public Class LKActivityCancelReasonViewModelCollection
    Inherits LKBaseViewModelCollection


    ''' <summary>
    ''' Rebuilt on every read, so it always reflects the current vmLK and LKFilter; returns Nothing
    ''' when vmLK is unset or an exception is thrown while the query is being built.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKActivityCancelReasonViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' A non-null list from the base class takes precedence over the local prefix match
                ' below.
                Dim newList As IEnumerable(Of LKActivityCancelReasonViewModel) = GetFilteredLKList()
                If newList IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return newList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return newList.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Both sides are lowercased, so the filter "no" matches "No show" and "NOT
                        ' needed"; with LookupTakeNo at 10, at most the first 10 matches in
                        ' collection order are returned.
                        Return vmLK.Where(Function(x) x.ActivityCancelReasonDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.ActivityCancelReasonDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKActivityCancelReasonViewModel)
    Public Property vmLK As ObservableCollection(Of LKActivityCancelReasonViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKActivityCancelReasonViewModel))
            ' Detaches from the outgoing collection before replacing it, so the old collection no
            ' longer calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Index -1 picks the first filtered item that has ShowItem set and is not archived. Any other
    ''' index is a position in the filtered list, not in vmLK, and an out-of-range index such as 2
    ''' in a two-item list gives Nothing.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The ID must match an item in vmLK; that item is told, with an empty name, that its
        ' lookup values changed.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy = New ActivityCancelReasonProxy
        Dim reply = Await proxy.ActivityCancelReasonLookupAsync(Predicate, UseMaster)
        ' A failed load still installs an empty collection, so bindings show no items instead of
        ' earlier data, and the failed reply goes back to the caller.
        If reply.Success = False Then
            vmLK = New ObservableCollection(Of LKActivityCancelReasonViewModel)()
        Else
            vmLK = New ObservableCollection(Of LKActivityCancelReasonViewModel)()
            For Each LKModel In reply.ModelList
                Dim vmLKItem As New LKActivityCancelReasonViewModel()
                vmLKItem.LKActivityCancelReasonModel = LKModel
                ' Gives each item a back-reference to this collection.
                vmLKItem.ParentCollection = Me
                vmLK.Add(vmLKItem)
            Next
        End If
        ' vmFilteredLK has no setter of its own, so its change must be raised here after vmLK is
        ' replaced.
        RaisePropertyChanged("vmFilteredLK")
        ' A default is selected only when something was loaded.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return reply
    End Function

End Class

Public Class LKActivityCancelReasonViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityCancelReasonViewModel

    Public Property LKActivityCancelReasonModel As LKActivityCancelReasonModel Implements ILKActivityCancelReasonViewModel.LKActivityCancelReasonModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or without a model, a fixed placeholder ID is returned, so bindings
            ' work without data.
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKActivityCancelReasonModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKActivityCancelReasonModel.ID
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReason_Label As String
        Get
            Dim ovrLbl As String = ""
            ' UserGetLabelDsc fills ovrLbl by reference when a user override exists; otherwise the
            ' language string is used, with the English text as its default.
            If UserGetLabelDsc("ActivityCancelReason", ovrLbl) = False Then
                ovrLbl = Language.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
            End If
            Return ovrLbl
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReason_Visible As Boolean
        Get
            ' Hide gives False, Visible and ShowEmpty give True, and any other value falls through
            ' to False.
            Select Case UserCodeCheckVisibility("ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEmpty
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc As String Implements ILKActivityCancelReasonViewModel.ActivityCancelReasonDsc
        Get
            If Bootstrapper.isDesignMode = True Then Return "(ActivityCancelReasonDsc Value)"
            If LKActivityCancelReasonModel Is Nothing Then Return "(ActivityCancelReasonDsc Value)"
            Return LKActivityCancelReasonModel.ActivityCancelReasonDsc
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc_Label As String
        Get
            Dim ovrLbl As String = ""
            If UserGetLabelDsc("ActivityCancelReasonDsc", ovrLbl) = False Then
                ovrLbl = Language.GetLanguageString("ActivityCancelReasonDsc", "Activity Cancel Reason")
            End If
            Return ovrLbl
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCancelReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEmpty
                    ' Under ShowEmpty the field is hidden only when the description is empty; in
                    ' design mode or without a model the placeholder text keeps it visible.
                    If ActivityCancelReasonDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then Return False
            ' An item without a model counts as not archived, so it passes the non-archive
            ' filters.
            If LKActivityCancelReasonModel Is Nothing Then Return False
            Return LKActivityCancelReasonModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim ovrLbl As String = ""
            If UserGetLabelDsc("Archive", ovrLbl) = False Then
                ovrLbl = Language.GetLanguageString("Archive", "Archive")
            End If
            Return ovrLbl
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowEmpty
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Falls back to an abbreviation derived from DisplayName, which itself falls back to
            ' the description.
            Dim strAbbrv As String = GetAbbrv()
            If strAbbrv = "" Then strAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return strAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strDspNm As String = GetDisplayName()
            ' An empty display name from GetDisplayName falls back to the description.
            If strDspNm = "" Then strDspNm = ActivityCancelReasonDsc
            Return strDspNm
        End Get
    End Property

    ''' <summary>
    ''' Fetches a single item by ID with the master flag off. On failure the model is left unchanged
    ''' and the converted reply is returned; on success the model is replaced and a new default
    ''' ServerReplyContext is returned.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy = New ActivityCancelReasonProxy()
        Dim reply = Await proxy.ActivityCancelReasonLookupItemAsync(ID, False)
        If reply.Success = False Then
            Return reply.ToServerReplyContext()
        End If
        LKActivityCancelReasonModel = reply.Model
        Return New ServerReplyContext()
    End Function

End Class
