' Two cooperating view models back an audition exam board lookup: a collection that loads items
' through AuditionExamBoardProxy and exposes a filtered, capped list for binding, and an item view
' model that wraps one LKAuditionExamBoardModel. Reading vmFilteredLK while vmLK is Nothing can
' start a background load. That load replaces vmLK, raises a change for vmFilteredLK so bindings
' read it again, and selects a default item. FilterChanged clears vmLK so the next read starts
' that path again. Items keep a ParentCollection reference to the collection that created them.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' AuditionExamBoard Lookup View Model 1 of 2<para />
''' View Model for the AuditionExamBoard Lookup Model
''' </summary>
Public Class LKAuditionExamBoardViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Returns Nothing until vmLK is loaded, so bindings must tolerate Nothing; after loading it
    ''' prefers the base filtered list, else applies the archive rule and the LookupTakeNo cap.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKAuditionExamBoardViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If LoadLargeTableLKRecords() = False Then
                        ' A load is only started once the filter has at least three characters;
                        ' single quotes are doubled, so a filter of O'Ne gives the predicate
                        ' Audition like 'O''Ne%'.
                        If LKFilter.Length >= 3 Then
                            ' The task is not awaited, so this getter returns at once and the
                            ' result arrives later through the change notification.
                            Task.Run(Async Function()
                                         Await LoadLookupItemsAsync("Audition like '" & LKFilter.Replace("'", "''") & "%'")
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                End If
                ' A non-null list from GetFilteredLKList is returned as is, without the archive
                ' rule or the take limit below.
                Dim FilteredList As IEnumerable(Of LKAuditionExamBoardViewModel) = GetFilteredLKList()
                If FilteredList IsNot Nothing Then Return FilteredList
                If EnsembleViewModel.IncludeArchive Then
                    ' With archive included, the first LookupTakeNo items are returned in load
                    ' order; with a limit of 50 and 80 items, items 1 to 50.
                    Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                End If
                Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
            Catch ex As Exception
                ' Any failure while building the list is reported to the binding as Nothing.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKAuditionExamBoardViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKAuditionExamBoardViewModel))
            ' The handler is moved from the old collection to the new one, so a replaced
            ' collection stops calling ListChanged and repeated sets do not subscribe twice.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKAuditionExamBoardViewModel)
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' An index of -1 picks the first shown, non-archived item of the filtered list; any other
    ''' value indexes the filtered list, not vmLK.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault

        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' Finds the loaded item with the given ID and calls its LookupChanged with an empty
        ' string.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing vmLK makes the next read of vmFilteredLK take the load path with the current
        ' filter.
        vmLK = Nothing
    End Sub

    ''' <summary>
    ''' Loads ExamBoard list, generally used so only called once
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim dp As AuditionExamBoardProxy = New AuditionExamBoardProxy()
        ' The predicate and UseMaster flag are passed straight to the proxy lookup.
        Dim ServerReply As ServerLKModelListReplyContext(Of LKAuditionExamBoardModel) = Await dp.AuditionExamBoardLookupAsync(Predicate, UseMaster)
        If ServerReply.Success = False Then
            ' A failed reply still leaves an empty collection rather than Nothing, so vmFilteredLK
            ' stops starting new loads until the filter changes.
            vmLK = New ObservableCollection(Of LKAuditionExamBoardViewModel)
        Else
            vmLK = New ObservableCollection(Of LKAuditionExamBoardViewModel)
            For Each item In ServerReply.ModelList
                ' Each item gets this collection as its parent, so it can reach the collection
                ' that created it.
                vmLK.Add(New LKAuditionExamBoardViewModel With {.LKAuditionExamBoardModel = item, .ParentCollection = Me})
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")
        ' Selection is only attempted when something was loaded, because SetSelected reads from
        ' the filtered list.
        If vmLK.Count > 0 Then SetSelected(-1)

        ' The proxy reply is returned on success and failure alike, so callers check Success
        ' themselves.
        Return ServerReply

    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' The initial load does no work and returns a default reply; items are loaded on demand
        ' from the filter instead.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

End Class

''' <summary>
''' AuditionExamBoard Lookup View Model 2 of 2<para />
''' Individual View Model referred to OData LKAuditionExamBoard_vw
''' </summary>
Public Class LKAuditionExamBoardViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionExamBoardViewModel

    'The properties in the Model are usually smaller in number than in the class they represent

    Public Property LKAuditionExamBoardModel As LKAuditionExamBoardModel Implements ILKAuditionExamBoardViewModel.LKAuditionExamBoardModel

    ''' <summary>
    ''' Unique identifier for a LKAuditionExamBoard
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a model is attached, the empty Guid is returned instead of
            ' reading the model.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKAuditionExamBoardModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionExamBoardModel.ID
        End Get
    End Property
    Public ReadOnly Property AuditionExamBoard_Label As String
        Get
            Dim rval As String = ""
            ' When UserGetLabelDsc returns False, the label comes from the language strings with
            ' Audition Exam Board as the default text.
            If UserGetLabelDsc("AuditionExamBoard", rval) = False Then rval = Language.GetLanguageString("AuditionExamBoard", "Audition Exam Board")
            Return rval
        End Get
    End Property

    Public ReadOnly Property AuditionExamBoard_Visible As Boolean
        Get
            ' ReadOnly and ReadWrite both count as visible; Hidden and any other value hide the
            ' field.
            Select Case UserCodeCheckVisibility("AuditionExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadWrite
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Follows the same design mode and missing model guards as ID.
    ''' </summary>
    Public ReadOnly Property Audition As Guid Implements ILKAuditionExamBoardViewModel.Audition
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKAuditionExamBoardModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionExamBoardModel.Audition
        End Get
    End Property
    Public ReadOnly Property Audition_Label As String
        Get
            Dim rval As String = ""
            If UserGetLabelDsc("Audition", rval) = False Then rval = Language.GetLanguageString("Audition", "Audition")
            Return rval
        End Get
    End Property

    Public ReadOnly Property Audition_Visible As Boolean
        Get
            ' Same visibility mapping as AuditionExamBoard_Visible, keyed on Audition.
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadWrite
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Follows the same design mode and missing model guards as ID.
    ''' </summary>
    Public ReadOnly Property ExamBoard As Guid Implements ILKAuditionExamBoardViewModel.ExamBoard
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKAuditionExamBoardModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionExamBoardModel.ExamBoard
        End Get
    End Property
    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim rval As String = ""
            If UserGetLabelDsc("ExamBoard", rval) = False Then rval = Language.GetLanguageString("ExamBoard", "Exam Board")
            Return rval
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get
            ' Same visibility mapping, keyed on ExamBoard.
            Select Case UserCodeCheckVisibility("ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadWrite
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Abbreviated text version
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim rval = GetAbbrv()
            ' When GetAbbrv gives an empty string, the abbreviation is derived from DisplayName
            ' instead.
            If rval = "" Then rval = Tortenix.Core.CoreFunctions.GetAbbreviation(DisplayName)
            Return rval
        End Get
    End Property

    ''' <summary>
    ''' String based on a known relationship
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The text is built by GetDisplayName from the base class.
            Dim rval = Me.GetDisplayName()
            Return rval
        End Get
    End Property
    ''' <summary>
    ''' Retrieves a AuditionExamBoard record
    ''' </summary>
    ''' <param name="ID">ID of a AuditionExamBoard Record</param>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim dp As New AuditionExamBoardProxy()
        ' The item is fetched by ID with UseMaster passed as False.
        Dim ServerReply As ServerLKModelReplyContext(Of LKAuditionExamBoardModel) = Await dp.AuditionExamBoardLookupItemAsync(ID, False)
        ' On failure the current model is left unchanged and the failed reply is passed back.
        If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

        ' Replacing the model changes what ID, Audition and ExamBoard return.
        Me.LKAuditionExamBoardModel = ServerReply.Model

        ' Success returns a new default reply rather than the proxy's reply.
        Return New ServerReplyContext()

    End Function

End Class
