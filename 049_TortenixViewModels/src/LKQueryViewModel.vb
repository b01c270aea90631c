' Loads query lookup items through a QueryProxy, wraps each returned LKQueryModel in an
' LKQueryViewModel, and offers a filtered, size-limited list for binding. LoadLookupItemsAsync
' replaces vmLK, signals that vmFilteredLK has changed, then selects the first shown, non-archived
' item. The filtered list uses GetFilteredLKList when that returns a list, otherwise a
' case-insensitive prefix match of QueryDsc against LKFilter. In both paths archived items are
' dropped unless EnsembleViewModel.IncludeArchive is set, and at most
' EnsembleViewModel.LookupTakeNo items are kept. Each item view model reads its fields from
' LKQueryModel, gives fixed placeholders in design mode or when no model is set, and resolves
' labels and visibility through user code with language-string fallbacks.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy

''' <summary>
''' Owns the full list of query lookup items (vmLK) and derives the filtered list and the current
''' selection from it.
''' </summary>
Public Class LKQueryViewModelCollection
    Inherits LKBaseViewModelCollection


    Public Sub New()
        MyBase.New()
    End Sub

    'Local value
    Private m_vmLK As ObservableCollection(Of LKQueryViewModel)
    ''' <summary>
    ''' Recomputed on every read, so each binding refresh re-applies the current filter, archive
    ''' setting and take limit. Example: LookupTakeNo = 20, LKFilter = "ab", IncludeArchive = False
    ''' and GetFilteredLKList returns Nothing: the result holds the first 20 non-archived items, in
    ''' collection order, whose QueryDsc starts with "ab" in any letter case.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKQueryViewModel)
        Get
            Dim ret As IEnumerable(Of LKQueryViewModel)

            ' Callers get Nothing rather than an empty list until a load has assigned vmLK.
            If vmLK Is Nothing Then Return Nothing

            Try
                'Pick from collection
                Dim tmpIEnum As IEnumerable(Of LKQueryViewModel) = GetFilteredLKList()
                If tmpIEnum IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        ret = tmpIEnum.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        ret = tmpIEnum.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ret = vmLK.Where(Function(x) x.QueryDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        ret = vmLK.Where(Function(x) x.QueryDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
                ' Forcing the query here runs the lambdas inside the Try, so an error such as a
                ' Nothing LKFilter or QueryDsc turns into a Nothing result instead of surfacing
                ' later at enumeration time.
                ret = ret.ToList()

            Catch ex As Exception
                Return Nothing
            End Try


            Return ret
        End Get
    End Property

    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one.
    ''' This keeps a replaced collection from still calling ListChanged. It raises only "vmLK", so
    ''' callers that replace the list must also notify "vmFilteredLK".
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKQueryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKQueryViewModel))
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' With Index = -1, picks the first filtered item that has ShowItem set and is not archived.
    ''' This skips archived items even when IncludeArchive lets them into the list. Any other index
    ''' is read from the filtered list, not from vmLK. An index past the end gives Nothing, for
    ''' example Index 3 when only 2 items pass the filter.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        'Sets current model based on filtered list
        'If not in list, set to first one.
        If Index = -1 Then
            'get first filtered or nothing
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If


    End Sub

    ''' <summary>
    ''' Searches the full vmLK rather than the filtered list, so an item hidden by the filter is
    ''' still refreshed. An ID that is not present is ignored.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'Get item from list, if in list
        Dim vmItem As LKQueryViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault()
        If vmItem IsNot Nothing Then
            vmItem.LookupChanged("")
        End If
    End Sub

    ''' <summary>
    ''' Predicate and UseMaster are passed unchanged to QueryLookupAsync. The reply is returned
    ''' whether or not it succeeded, so the caller can inspect Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim theProxy As New QueryProxy
        Dim replyContext As ServerLKModelListReplyContext(Of LKQueryModel)
        replyContext = Await theProxy.QueryLookupAsync(Predicate, UseMaster)

        If replyContext.Success = True Then
            ' Assigning through the property instead of clearing the old list moves the change
            ' handler to the new collection.
            vmLK = New ObservableCollection(Of LKQueryViewModel)

            Dim tmpVM As LKQueryViewModel
            For Each itm As LKQueryModel In replyContext.ModelList
                tmpVM = New LKQueryViewModel
                tmpVM.LKQueryModel = itm
                ' Each item keeps a reference back to this collection.
                tmpVM.ParentCollection = Me
                vmLK.Add(tmpVM)
            Next
        Else
            ' On failure the list is replaced with an empty one, so items from an earlier load do
            ' not stay on screen.
            vmLK = New ObservableCollection(Of LKQueryViewModel)
        End If

        ' Needed because the vmLK setter does not announce the derived filtered list.
        RaisePropertyChanged("vmFilteredLK")
        ' With no items, selection is left untouched, so CurrentLKModel keeps whatever value it
        ' had before the load.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return replyContext
    End Function

End Class

''' <summary>
''' Per-item view model that exposes LKQueryModel fields for binding, each paired with a label and a
''' visibility property.
''' </summary>
Public Class LKQueryViewModel
    Inherits LKBaseViewModel
    Implements ILKQueryViewModel

    'The 'model' property which this viewmodel is working with (from which your properties will derive)
    Public Property LKQueryModel As LKQueryModel Implements ILKQueryViewModel.LKQueryModel

    'The unique ID for the Lookup item
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and a missing model both return a fixed placeholder Guid instead of
            ' throwing, so designers and empty rows can still bind.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKQueryModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKQueryModel.ID
            End If
        End Get
    End Property

    'Models for the Business Code
    'Tortenix.Models.LKQueryModel.QueryID  [Integer]
    Public ReadOnly Property QueryID_Label As String
        Get
            ' A label supplied by user code, returned through the ByRef Tmp, takes priority.
            ' Otherwise the language string is used with a built-in default text. Every _Label
            ' property below follows this pattern.
            Dim Tmp As String = ""

            If UserGetLabelDsc("QueryID", Tmp) = False Then
                Tmp = Language.GetLanguageString("QueryID", "Query ID")
            End If

            Return Tmp
        End Get
    End Property

    'QueryID Visibility
    Public ReadOnly Property QueryID_Visible As Boolean
        Get
            ' QueryID has no emptiness check, so NotNull counts as visible. Locked and Archive
            ' behave the same way. Any unlisted enum value hides the field.
            Select Case UserCodeCheckVisibility("QueryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'Tortenix.Models.LKQueryModel.QueryDsc  [NvarChar]
    Public ReadOnly Property QueryDsc As String Implements ILKQueryViewModel.QueryDsc
        Get
            If Bootstrapper.isDesignMode Then
                Return "(QueryDsc Value)"
            ElseIf LKQueryModel Is Nothing Then
                Return "(QueryDsc Value)"
            Else
                Return LKQueryModel.QueryDsc
            End If
        End Get
    End Property
    Public ReadOnly Property QueryDsc_Label As String
        Get
            Dim Tmp As String = ""

            If UserGetLabelDsc("QueryDsc", Tmp) = False Then
                Tmp = Language.GetLanguageString("QueryDsc", "Query")
            End If

            Return Tmp
        End Get
    End Property

    'QueryDsc Visibility
    Public ReadOnly Property QueryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    ' For string fields, NotNull hides the field when the value is empty. In
                    ' design mode or with no model, the placeholder text keeps it visible.
                    If QueryDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'Tortenix.Models.LKQueryModel.QueryFullDsc  [NvarChar]
    Public ReadOnly Property QueryFullDsc As String Implements ILKQueryViewModel.QueryFullDsc
        Get
            If Bootstrapper.isDesignMode Then
                Return "(QueryFullDsc Value)"
            ElseIf LKQueryModel Is Nothing Then
                Return "(QueryFullDsc Value)"
            Else
                Return LKQueryModel.QueryFullDsc
            End If
        End Get
    End Property
    Public ReadOnly Property QueryFullDsc_Label As String
        Get
            Dim Tmp As String = ""

            If UserGetLabelDsc("QueryFullDsc", Tmp) = False Then
                Tmp = Language.GetLanguageString("QueryFullDsc", "Query Full")
            End If

            Return Tmp
        End Get
    End Property

    'QueryFullDsc Visibility
    Public ReadOnly Property QueryFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    If QueryFullDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'Tortenix.Models.LKQueryModel.Locked  [Bit]
    Public ReadOnly Property Locked As Boolean Implements ILKQueryViewModel.Locked
        Get
            ' Design mode and a missing model both report False.
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf LKQueryModel Is Nothing Then
                Return False
            Else
                Return LKQueryModel.Locked
            End If
        End Get
    End Property
    Public ReadOnly Property Locked_Label As String
        Get
            Dim Tmp As String = ""

            If UserGetLabelDsc("Locked", Tmp) = False Then
                Tmp = Language.GetLanguageString("Locked", "Locked")
            End If

            Return Tmp
        End Get
    End Property

    'Locked Visibility
    Public ReadOnly Property Locked_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Locked")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'Tortenix.Models.LKQueryModel.QuerySQL  [NvarChar]
    Public ReadOnly Property QuerySQL As String Implements ILKQueryViewModel.QuerySQL
        Get
            If Bootstrapper.isDesignMode Then
                Return "(QuerySQL Value)"
            ElseIf LKQueryModel Is Nothing Then
                Return "(QuerySQL Value)"
            Else
                Return LKQueryModel.QuerySQL
            End If
        End Get
    End Property
    Public ReadOnly Property QuerySQL_Label As String
        Get
            Dim Tmp As String = ""

            If UserGetLabelDsc("QuerySQL", Tmp) = False Then
                Tmp = Language.GetLanguageString("QuerySQL", "Query SQL")
            End If

            Return Tmp
        End Get
    End Property

    'QuerySQL Visibility
    Public ReadOnly Property QuerySQL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySQL")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    If QuerySQL = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'Tortenix.Models.LKQueryModel.Archive  [Bit]
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' This override drives the archive filtering in vmFilteredLK and in SetSelected(-1).
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf LKQueryModel Is Nothing Then
                Return False
            Else
                Return LKQueryModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim Tmp As String = ""

            If UserGetLabelDsc("Archive", Tmp) = False Then
                Tmp = Language.GetLanguageString("Archive", "Archive")
            End If

            Return Tmp
        End Get
    End Property

    'Archive Visibility
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    'Return displayed name of the LK
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            'Look it up
            Dim ret As String = GetAbbrv()

            'If still not value then use some other default field xxxname or xxxname_abbreaviated.. who knows
            If ret = "" Then
                ' Fallback chain: GetAbbrv first, then an abbreviation of DisplayName, which
                ' itself falls back to QueryDsc.
                ret = CoreFunctions.GetAbbreviation(DisplayName)
            End If

            Return ret
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            'Look it up
            Dim ret As String = GetDisplayName()

            'If still not value then use some other default field xxxname or xxxname_abbreaviated.. who knows
            If ret = "" Then
                ' With no lookup result and no model, this gives the placeholder text from
                ' QueryDsc.
                ret = QueryDsc
            End If

            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Fetches one model by ID, passing False as the second proxy argument. On failure it returns
    ''' the converted reply and leaves LKQueryModel as it was. On success it replaces the model and
    ''' returns a new ServerReplyContext.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim theProxy As New QueryProxy
        Dim replyContext As ServerLKModelReplyContext(Of LKQueryModel)
        replyContext = Await theProxy.QueryLookupItemAsync(ID, False)

        If replyContext.Success = False Then
            Return replyContext.ToServerReplyContext
        End If

        LKQueryModel = replyContext.Model

        Return New ServerReplyContext
    End Function


End Class
