' Wraps department lookup records in view models and keeps them in an observable collection that a
' lookup list can bind to, filter and select from. LoadLookupItemsAsync fetches models through
' DepartmentProxy and rebuilds vmLK with one LKDepartmentViewModel per model, each linked back
' through ParentCollection. It then announces vmFilteredLK and picks a default selection.
' vmFilteredLK is recomputed on every read from vmLK, the inherited filter state and
' EnsembleViewModel settings, so it has to be re-announced whenever those change. Each item view
' model reads its values from its LKDepartmentModel and returns placeholder values in design mode
' or when no model is set.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Collection class for LKDepartmentViewModel
''' </summary>
Public Class LKDepartmentViewModelCollection
    Inherits LKBaseViewModelCollection

#Region " Properties "

    ''' <summary>
    ''' Backing store for vmLK; replace it only through the property setter so the CollectionChanged
    ''' handler moves with the collection.
    ''' </summary>
    Private m_vmLK As ObjectModel.ObservableCollection(Of LKDepartmentViewModel)

#End Region

#Region " Collection Properties "

    ''' <summary>
    ''' Never cached: each read yields at most LookupTakeNo items and drops archived ones unless
    ''' IncludeArchive is set.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKDepartmentViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    Return Nothing
                End If

                ' A non-Nothing result from GetFilteredLKList takes precedence over the LKFilter
                ' prefix match below and is only trimmed for archive state and count.
                Dim _sideFiltered As System.Collections.Generic.IEnumerable(Of LKDepartmentViewModel) = GetFilteredLKList()

                If _sideFiltered IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return _sideFiltered.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return _sideFiltered.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Case-insensitive prefix match: with LKFilter "sa", "Sales" passes and
                        ' "Resales" does not. Where and Take are deferred, so these lambdas run
                        ' when the caller enumerates the result, outside this Try.
                        Return vmLK.Where(Function(x) x.DepartmentDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.DepartmentDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception raised while building the query makes the property report Nothing,
                ' the same as when vmLK is unset.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK() As ObjectModel.ObservableCollection(Of LKDepartmentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of LKDepartmentViewModel))
            ' Detaching from the old collection before attaching to the new one keeps a replaced
            ' collection from still calling ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            ' Only vmLK is announced here; vmFilteredLK is announced separately by
            ' LoadLookupItemsAsync once the list is filled.
            RaisePropertyChanged("vmLK")
        End Set
    End Property

#End Region

#Region " Collection Functions "

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Index -1 selects the first filtered item that has ShowItem set and is not archived, or
    ''' Nothing if there is none. Any other index picks that position in vmFilteredLK, and an index
    ''' outside the range gives Nothing rather than an error.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' Searches the full vmLK, not the filtered view, so an item hidden by the filter is still
        ' refreshed; an unknown ID is ignored.
        Dim _ModifiedItem As LKDepartmentViewModel = (From LK In vmLK Where LK.ID = ID).FirstOrDefault

        If _ModifiedItem IsNot Nothing Then
            _ModifiedItem.LookupChanged("")
        End If
    End Sub

#End Region

#Region " Override Functions "

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", _
                                                         Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim _DepartmentProxy As New DepartmentProxy
        Dim _replyContext As ServerLKModelListReplyContext(Of LKDepartmentModel) = Await _
            _DepartmentProxy.DepartmentLookupAsync(Predicate, UseMaster)

        ' On failure the list is still replaced with an empty collection, so old items never
        ' survive a failed load; the reply is returned either way for the caller to inspect.
        If _replyContext.Success = False Then
            vmLK = New ObjectModel.ObservableCollection(Of LKDepartmentViewModel)
        Else
            vmLK = New ObjectModel.ObservableCollection(Of LKDepartmentViewModel)
            For Each LK As LKDepartmentModel In _replyContext.ModelList
                vmLK.Add(New LKDepartmentViewModel() With {.LKDepartmentModel = LK, _
                                                           .ParentCollection = Me})
            Next
        End If

        ' vmFilteredLK has no setter, so bindings learn of the new list only through this notice,
        ' raised after vmLK is fully built.
        RaisePropertyChanged("vmFilteredLK")

        ' Selection is reset only when there is something to select; an empty load leaves
        ' CurrentLKModel as it was.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If

        Return _replyContext
    End Function

#End Region

End Class

''' <summary>
''' View Model for a LKDepartmentModel
''' </summary>
Public Class LKDepartmentViewModel
    Inherits LKBaseViewModel
    Implements ILKDepartmentViewModel

#Region " Properties "

    ''' <summary>
    ''' Source of every value below; while it is Nothing, the properties return their placeholder
    ''' values.
    ''' </summary>
    Public Property LKDepartmentModel As LKDepartmentModel Implements ILKDepartmentViewModel.LKDepartmentModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDepartmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDepartmentModel.ID
            End If
        End Get
    End Property

#End Region

#Region " Local Properties: Department "

    ''' <summary>
    ''' A label from UserGetLabelDsc wins; otherwise Language.GetLanguageString is asked for the
    ''' "Department" entry.
    ''' </summary>
    Public ReadOnly Property Department_Label As String
        Get
            Dim _descriptor As String = ""
            'Custom Properties
            If UserGetLabelDsc("Department", _descriptor) = False Then
                'No descriptor has been defined
                _descriptor = Language.GetLanguageString("Department", "Department")
            End If

            Return _descriptor
        End Get
    End Property

    Public ReadOnly Property Department_Visible As Boolean
        Get
            ' ON and IgnoreNull both show the field here, while OFF and any other value hide it.
            Select Case UserCodeCheckVisibility("Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.OFF
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ON
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Local Properties: DepartmentDsc "

    Public ReadOnly Property DepartmentDsc As String Implements ILKDepartmentViewModel.DepartmentDsc
        Get
            If Bootstrapper.isDesignMode = True OrElse LKDepartmentModel Is Nothing Then
                Return "(DepartmentDsc Value)"
            Else
                Return LKDepartmentModel.DepartmentDsc
            End If
        End Get
    End Property

    Public ReadOnly Property DepartmentDsc_Label As String
        Get
            Dim _descriptor As String = ""
            'Custom Properties
            If UserGetLabelDsc("DepartmentDsc", _descriptor) = False Then
                'No descriptor has been defined
                _descriptor = Language.GetLanguageString("DepartmentDsc", "Department")
            End If

            Return _descriptor
        End Get
    End Property

    Public ReadOnly Property DepartmentDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepartmentDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.OFF
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ON
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreNull
                    ' Unlike the other _Visible properties, IgnoreNull here hides the field when
                    ' DepartmentDsc is empty. In VB, comparing with "" also treats a Nothing
                    ' string as empty.
                    If DepartmentDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Overridden Local Properties: Archive "

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            ' Design mode or a missing model counts as not archived, so such items pass the
            ' non-archive filters in vmFilteredLK and SetSelected.
            If Bootstrapper.isDesignMode = True OrElse LKDepartmentModel Is Nothing Then
                Return False
            Else
                Return LKDepartmentModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim _descriptor As String = ""
            'Custom Properties
            If UserGetLabelDsc("Archive", _descriptor) = False Then
                'No descriptor has been defined
                _descriptor = Language.GetLanguageString("Archive", "Archive")
            End If

            Return _descriptor
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.OFF
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ON
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Overridable Local Properties "

    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            ' A custom abbreviation from GetAbbrv wins; when it is empty, one is derived from
            ' DisplayName, which itself falls back to DepartmentDsc.
            Dim _abbrv As String = GetAbbrv()
            If _abbrv = "" Then
                _abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return _abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' An empty result from GetDisplayName falls back to DepartmentDsc, the same text
            ' vmFilteredLK matches against.
            Dim _DisplayName As String = GetDisplayName()

            'Set the DisplayName to the default value
            If _DisplayName = "" Then
                _DisplayName = DepartmentDsc
            End If

            Return _DisplayName
        End Get
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' Fetches a single model by ID and replaces LKDepartmentModel. On failure the current model is
    ''' kept and the converted server reply is returned; on success a new ServerReplyContext is
    ''' returned instead of the server's reply.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim _DepartmentProxy As New DepartmentProxy
        Dim _replyContext As ServerLKModelReplyContext(Of LKDepartmentModel) = Await _
            _DepartmentProxy.DepartmentLookupItemAsync(ID, False)

        If _replyContext.Success = False Then
            Return _replyContext.ToServerReplyContext
        End If

        LKDepartmentModel = _replyContext.Model

        Return New ServerReplyContext
    End Function

#End Region

End Class
