' Loads query predicate lookup items from the server, wraps each in an item view model and exposes
' a filtered, size-limited view of them for display and selection. LoadLookupItemsAsync asks
' QueryPredicateProxy for the models, builds a new vmLK collection whose items point back through
' ParentCollection, and raises change notice for vmFilteredLK before choosing a default item.
' vmFilteredLK is rebuilt on every read from vmLK, the inherited filter text and
' EnsembleViewModel's archive and take settings. Each item view model returns its model's fields,
' with placeholders in design mode or when no model is set, plus label and visibility properties
' driven by user settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class LKQueryPredicateViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Recomputed on each read; the Where and Take calls are deferred, so the filtering runs when
    ''' the caller enumerates the result. A list from GetFilteredLKList takes precedence over the
    ''' text filter, and either path is capped at LookupTakeNo items.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKQueryPredicateViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing

            Try

                Dim FilteredList As IEnumerable(Of LKQueryPredicateViewModel) = GetFilteredLKList()

                If FilteredList IsNot Nothing Then

                    ' Archived items stay in the result only when IncludeArchive is set; otherwise
                    ' they are dropped before the cap is applied, so the cap counts only
                    ' non-archived items.
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return FilteredList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return FilteredList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If

                Else

                    If EnsembleViewModel.IncludeArchive = True Then
                        ' Case-insensitive prefix match on the description: with LKFilter "ab",
                        ' "Abc" matches but "xab" does not.
                        Return vmLK.Where(Function(x) x.QueryPredicateDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.QueryPredicateDsc.ToLower.StartsWith(LKFilter.ToLower) = True AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If

                End If

            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    ''' <summary>
    ''' The setter moves the CollectionChanged handler from the old collection to the new one so a
    ''' replaced collection no longer calls ListChanged; it raises change notice only for vmLK, not
    ''' vmFilteredLK.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKQueryPredicateViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKQueryPredicateViewModel))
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
    Private m_vmLK As ObservableCollection(Of LKQueryPredicateViewModel)
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Index -1 picks the first shown, non-archived item of the filtered list; any other index
    ''' picks by position in that list, giving Nothing when out of range (index 5 with 3 filtered
    ''' items). vmLK must be set first, because vmFilteredLK is Nothing otherwise.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault()
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    ''' <summary>
    ''' Searches the full vmLK list, not the filtered one; the ID must be present, since a miss
    ''' leaves objLK as Nothing and the next call fails.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim objLK = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault()
        objLK.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Always replaces vmLK with a new collection, empty when the server reply fails, so earlier
    ''' items never survive a reload. The proxy reply is returned so the caller can check Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy = New QueryPredicateProxy
        Dim lkRC = Await proxy.QueryPredicateLookupAsync(Predicate, UseMaster)

        If lkRC.Success = False Then
            vmLK = New ObservableCollection(Of LKQueryPredicateViewModel)
        Else
            vmLK = New ObservableCollection(Of LKQueryPredicateViewModel)
            For Each objlkModel In lkRC.ModelList
                Dim objQueryPredicateVM = New LKQueryPredicateViewModel
                objQueryPredicateVM.LKQueryPredicateModel = objlkModel
                ' Gives each item a reference back to this collection.
                objQueryPredicateVM.ParentCollection = Me
                vmLK.Add(objQueryPredicateVM)
            Next
        End If
        ' Needed because the vmLK setter only announces vmLK, and adding items only reaches the
        ' empty ListChanged handler.
        RaisePropertyChanged("vmFilteredLK")

        ' With no items, no default selection is made and CurrentLKModel keeps its previous value.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If

        Return lkRC
    End Function

End Class

''' <summary>
''' Wraps one LKQueryPredicateModel for a lookup list; field values come from the model, labels and
''' visibility from user settings.
''' </summary>
Public Class LKQueryPredicateViewModel
    Inherits LKBaseViewModel
    Implements ILKQueryPredicateViewModel

    Public Property LKQueryPredicateModel As LKQueryPredicateModel Implements ILKQueryPredicateViewModel.LKQueryPredicateModel

    Public Overrides ReadOnly Property ID As Guid Implements ILKQueryPredicateViewModel.ID
        Get
            ' Design mode or a missing model yields the empty Guid instead of reading the model.
            If Bootstrapper.isDesignMode OrElse LKQueryPredicateModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKQueryPredicateModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property QueryPredicateID_Label As String
        Get
            Dim s = ""
            ' UserGetLabelDsc fills s by reference when a user label exists; otherwise the
            ' language string is used, with the given text as default.
            If Me.UserGetLabelDsc("QueryPredicateID", s) = False Then
                s = Language.GetLanguageString("QueryPredicateID", "Query Predicate ID")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property QueryPredicateID_Visible As Boolean
        Get
            ' Guid fields have no empty check here, so NotNullOnly behaves like On.
            Select Case Me.UserCodeCheckVisibility("QueryPredicateID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNullOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QueryPredicateDsc As String Implements ILKQueryPredicateViewModel.QueryPredicateDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKQueryPredicateModel Is Nothing Then
                Return "(QueryPredicateDsc Value)"
            Else
                Return LKQueryPredicateModel.QueryPredicateDsc
            End If
        End Get
    End Property

    Public ReadOnly Property QueryPredicateDsc_Label As String
        Get
            Dim s = ""
            If Me.UserGetLabelDsc("QueryPredicateDsc", s) = False Then
                s = Language.GetLanguageString("QueryPredicateDsc", "Query Predicate")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property QueryPredicateDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QueryPredicateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNullOnly
                    ' In Visual Basic a Nothing string equals "", so NotNullOnly also hides the
                    ' field when the description is Nothing.
                    If Me.QueryPredicateDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QueryPredicate As String Implements ILKQueryPredicateViewModel.QueryPredicate
        Get
            If Bootstrapper.isDesignMode OrElse LKQueryPredicateModel Is Nothing Then
                Return "(QueryPredicate Value)"
            Else
                Return LKQueryPredicateModel.QueryPredicate
            End If
        End Get
    End Property

    Public ReadOnly Property QueryPredicate_Label As String
        Get
            Dim s = ""
            If Me.UserGetLabelDsc("QueryPredicate", s) = False Then
                s = Language.GetLanguageString("QueryPredicate", "Query Predicate")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property QueryPredicate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QueryPredicate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNullOnly
                    ' As with the description, both Nothing and "" hide the predicate under
                    ' NotNullOnly.
                    If Me.QueryPredicate = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QueryID As Guid Implements ILKQueryPredicateViewModel.QueryID
        Get
            If Bootstrapper.isDesignMode OrElse LKQueryPredicateModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKQueryPredicateModel.QueryID
            End If
        End Get
    End Property

    Public ReadOnly Property QueryID_Label As String
        Get
            Dim s = ""
            If Me.UserGetLabelDsc("QueryID", s) = False Then
                s = Language.GetLanguageString("QueryID", "Query ID")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property QueryID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QueryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNullOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Falls back to an abbreviation of DisplayName, which itself falls back to
            ' QueryPredicateDsc, so an item with neither override is abbreviated from its
            ' description.
            Dim s = GetAbbrv()
            If s = "" Then
                s = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return s
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim s = GetDisplayName()
            If s = "" Then
                s = QueryPredicateDsc
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Fetches a single item by ID with UseMaster False. On failure the current model is kept and
    ''' the converted reply is returned; on success the model is replaced and a new
    ''' ServerReplyContext is returned, not the proxy's reply, and no property change is raised
    ''' here.
    ''' </summary>
    Public Overloads Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy = New QueryPredicateProxy
        Dim rc As ServerLKModelReplyContext(Of LKQueryPredicateModel) = Await proxy.QueryPredicateLookupItemAsync(ID, False)
        If rc.Success = False Then
            Return rc.ToServerReplyContext
        Else
            LKQueryPredicateModel = rc.Model
        End If
        Return New ServerReplyContext()
    End Function

End Class
