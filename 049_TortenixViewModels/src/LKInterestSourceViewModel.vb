' Loads interest-source lookup entries through a proxy into a collection of item view models, and
' exposes a filtered, capped sequence of them for binding. LoadLookupItemsAsync replaces vmLK,
' announces vmFilteredLK, then selects a default entry through SetSelected(-1). vmFilteredLK
' prefers the list from GetFilteredLKList and otherwise prefix-matches LKFilter against
' InterestSourceDsc. Unless EnsembleViewModel.IncludeArchive is set, archived entries are dropped,
' and results are capped at EnsembleViewModel.LookupTakeNo. Each item reads its ID, description
' and archive flag from its wrapped model, and falls back to placeholders in design mode or when
' no model is set.
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Linq
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels

'Collection
Public Class LKInterestSourceViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKInterestSourceViewModel)

    'Needs to overloaded, or Xaml won't compile
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKInterestSourceViewModel)
        Get
            ' Before the first load there is no list at all, so bindings get Nothing rather than
            ' an empty sequence.
            If vmLK Is Nothing Then Return Nothing
            Try
                ' A non-null result here overrides the LKFilter prefix match below.
                Dim list = CType(GetFilteredLKList, IEnumerable(Of LKInterestSourceViewModel))
                If list IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        ' Take keeps collection order, so with LookupTakeNo = 50 and 200 matches
                        ' only the first 50 are shown.
                        Return list.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return list.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If

                End If

                If EnsembleViewModel.IncludeArchive Then
                    ' Both sides are lowercased before the comparison, so LKFilter "we" matches
                    ' "Website" but not "New website".
                    Return vmLK.Where(Function(x) x.InterestSourceDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                Else

                    Return vmLK.Where(Function(x) x.InterestSourceDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso
                                                   Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any exception, such as ToLower on a Nothing description or filter, gives
                ' bindings no items instead of propagating.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKInterestSourceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKInterestSourceViewModel))
            ' The handler is detached from the old collection before the swap, so a replaced list
            ' stops calling ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            ' Only vmLK is announced here, which is why LoadLookupItemsAsync raises the
            ' notification for vmFilteredLK itself.
            RaisePropertyChanged(NameOf(vmLK))
        End Set
    End Property


    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' With -1 the first entry that has ShowItem set and is not archived is chosen, or
            ' Nothing if there is none; any other Index is a position in the filtered, capped
            ' sequence, not in vmLK.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If

    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")

    End Sub



    'Retrieves data from the database
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim prxLKList As New InterestSourceProxy
        ' Predicate and UseMaster are passed straight to the proxy, and a new proxy is created on
        ' every load.
        Dim srvReply = Await prxLKList.InterestSourceLookupAsync(Predicate, UseMaster)

        If srvReply.Success = False Then
            ' On failure the previous items are replaced by an empty list rather than kept.
            vmLK = New ObservableCollection(Of LKInterestSourceViewModel)
        Else

            vmLK = New ObservableCollection(Of LKInterestSourceViewModel)
            For Each ModelItem In srvReply.ModelList
                ' Each item gets a back-reference to this collection.
                Dim vmItem As New LKInterestSourceViewModel With {.LKInterestSourceModel = ModelItem, .ParentCollection = Me}
                vmLK.Add(vmItem)
            Next
        End If

        ' vmFilteredLK is computed on each read, so bindings re-query only when this notification
        ' is raised.
        RaisePropertyChanged("vmFilteredLK")

        ' A default selection is only attempted when there are items to choose from.
        If vmLK.Count > 0 Then SetSelected(-1)

        ' The reply is returned unchanged, so callers check Success themselves.
        Return srvReply

    End Function


End Class

'Item View model
Public Class LKInterestSourceViewModel
    Inherits LKBaseViewModel
    Implements ILKInterestSourceViewModel


    Public Sub New()
        MyBase.New
    End Sub


    'Base Model
    Public Property LKInterestSourceModel As LKInterestSourceModel Implements ILKInterestSourceViewModel.LKInterestSourceModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or without a model, a fixed placeholder ID is returned instead of
            ' reading the model.
            If Bootstrapper.isDesignMode OrElse LKInterestSourceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKInterestSourceModel.ID
        End Get
    End Property


    Public ReadOnly Property InterestSource_Label As String
        Get
            Dim lbl As String = ""
            ' A user-defined label wins; otherwise the language string is used, with "Interest
            ' Source" as its default.
            If UserGetLabelDsc("InterestSource", lbl) = False Then
                lbl = Language.GetLanguageString("InterestSource", "Interest Source")

            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsUsed
                    Return True 'No Lookup codes

            End Select
            ' Any visibility value not handled above hides the field.
            Return False

        End Get
    End Property

    Public ReadOnly Property InterestSourceDsc As String Implements ILKInterestSourceViewModel.InterestSourceDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKInterestSourceModel Is Nothing Then Return "(InterestSourceDsc Value)"
            Return LKInterestSourceModel.InterestSourceDsc

        End Get
    End Property

    Public ReadOnly Property InterestSourceDsc_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("InterestSourceDsc", lbl) = False Then
                lbl = Language.GetLanguageString("InterestSourceDsc", "Interest Source")

            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property InterestSourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsUsed
                    ' Under AsUsed the field shows only when it has content, e.g. "" gives False
                    ' and "Referral" gives True.
                    If InterestSourceDsc = "" Then Return False
                    Return True

            End Select
            Return False

        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Design mode reports not archived, so placeholder items survive the archive filters.
            If Bootstrapper.isDesignMode OrElse LKInterestSourceModel Is Nothing Then Return False
            Return LKInterestSourceModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Archive", lbl) = False Then
                lbl = Language.GetLanguageString("Archive", "Archive")

            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsUsed
                    Return True 'No Lookup codes

            End Select
            Return False

        End Get
    End Property


    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim strabbrv As String = GetAbbrv()
            ' This chains fallbacks: with no stored abbreviation and no custom display name, the
            ' abbreviation is derived from InterestSourceDsc.
            If strabbrv = "" Then strabbrv = CoreFunctions.GetAbbreviation(DisplayName)

            Return strabbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strDisplayName As String = GetDisplayName()
            If strDisplayName = "" Then strDisplayName = InterestSourceDsc

            Return strDisplayName
        End Get
    End Property

    'Control Variables
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim prxLKList As New InterestSourceProxy
        ' The second argument is fixed to False here, unlike LoadLookupItemsAsync, which takes
        ' UseMaster from its caller.
        Dim srvReply = Await prxLKList.InterestSourceLookupItemAsync(ID, False)

        If srvReply.Success = False Then
            ' On failure the current model is left in place and the converted reply is returned.
            Return srvReply.ToServerReplyContext
        End If

        LKInterestSourceModel = srvReply.Model

        ' A new ServerReplyContext is returned on success in place of the proxy reply.
        Return New ServerReplyContext

    End Function

End Class
