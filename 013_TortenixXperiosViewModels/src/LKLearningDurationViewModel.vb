Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKLearningDurationViewModelCollection
  Inherits LKBaseViewModelCollection

#Region "LKBaseModelCollection Data"

  Private m_vmLK As ObservableCollection(Of LKLearningDurationViewModel)
  ''' <summary>
  ''' Gets or Sets the Collection of LKModels based flat list of (filtered) ViewModels
  ''' </summary>
  ''' <returns></returns>
  Public Property VMLK As ObservableCollection(Of LKLearningDurationViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKLearningDurationViewModel))
      ' The handler is detached from the old collection so that it no longer calls into this
      ' instance.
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

  ''' <summary>
  ''' Event Handler for a change in model list (Adding, Removing entries or list was cleared) 
  ''' </summary>
  ''' <param name="sender">Event sender object reference</param>
  ''' <param name="e">Event parameters</param>
  Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    'NOf.There is nothing to do on here...
    '    Here you could add code like trigger the xperiosviewmodel that this list 
    '    was changed by an external dependet property const.changednotificator or 
    '    when there is a item added, sort the collection based on the propertybsort
    '    etc.
  End Sub

#End Region

#Region "LKBaseModelCollection Methods"

  ''' <summary>
  ''' Get a collection of LKViewModels (Paging and filter applied)
  ''' </summary>
  ''' <returns>Collection of filterd ViewModels.</returns>
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKLearningDurationViewModel)
    Get
      ' A 36-character filter with a dash at index 8 has the shape of a Guid string. This branch
      ' matches by the entry ID text, but it applies no archive filter and no
      ' LookupTakeNo limit.
      If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso VMLK IsNot Nothing Then
        Return (From x In VMLK Where x.ID.ToString.Equals(LKFilter, StringComparison.OrdinalIgnoreCase))
      Else
        ' The queries are lazy, so this Try only covers building them. Exceptions raised later,
        ' while the caller enumerates, are not caught here.
        Try
          If VMLK Is Nothing Then
            Return Nothing
          Else
            Dim FlatFilteredLK As IEnumerable(Of LKLearningDurationViewModel) = GetFilteredLKList()

            If FlatFilteredLK IsNot Nothing Then

              ' The flat list is already cut and sorted by Position and then by description.
              ' Filtering it again keeps that order.
              If XperiosViewModel.IncludeArchive Then
                Return (From x In FlatFilteredLK Take XperiosViewModel.LookupTakeNo)
              Else
                Return (From x In FlatFilteredLK Where Not x.Archive Take XperiosViewModel.LookupTakeNo)
              End If
            Else
              If XperiosViewModel.IncludeArchive Then
                Return (From x In VMLK Where x.LearningDurationDsc.ToLower.StartsWith(LKFilter.ToLower) Take XperiosViewModel.LookupTakeNo)
              Else
                Return (From x In VMLK Where x.LearningDurationDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive Take XperiosViewModel.LookupTakeNo)
              End If
            End If
          End If
        Catch ex As Exception
          Return Nothing
        End Try
      End If
    End Get
  End Property


  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' The search covers VMLK, not the filtered view, so archived and hidden entries are
    ' refreshed too.
    Dim RefreshModel As LKLearningDurationViewModel = (From x In VMLK Where x.ID = ID).FirstOrDefault

    If RefreshModel IsNot Nothing Then
      RefreshModel.LookupChanged("")
    End If
  End Sub

  ''' <summary>
  ''' Get a existing flat filterd list by model id.
  ''' </summary>
  ''' <returns>Collection of filtered and paged lookup models.</returns>
  ''' <remarks>Return nothing if no list exist!.</remarks>
  Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
    If XperiosViewModel.IncludeArchive Then
      ' OrderBy runs before Take, so the matches are sorted and then the first LookupTakeNo are
      ' kept. With LookupTakeNo = 2 and matches at positions 5, 1, 3 in that order,
      ' the result is 1, 3.
      Dim FilterTake As IEnumerable(Of LKLearningDurationViewModel) = (From x In VMLK Where x.LearningDurationDsc.ToLower.StartsWith(LKFilter.ToLower))
      Return FilterTake.OrderBy(Function(x) x.Position).ThenBy(Function(y) y.LearningDurationDsc).Take(XperiosViewModel.LookupTakeNo)
    Else
      Dim FilterTake As IEnumerable(Of LKLearningDurationViewModel) = (From x In VMLK Where x.LearningDurationDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive)
      Return FilterTake.OrderBy(Function(x) x.Position).ThenBy(Function(y) y.LearningDurationDsc).Take(XperiosViewModel.LookupTakeNo)
    End If
  End Function

  ''' <summary>
  ''' Lookup the LKModel by it's lookupid and id and store the result in the flat filtered list.
  ''' </summary>
  ''' <param name="Predicate">Condition(s) for the lookup. </param>
  ''' <returns>Returns a lookup result object. Ensure that success = true!.</returns>
  ''' <remarks>Populates the flat filtered list.</remarks>
  Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
    Dim result As ServerLKModelListReplyContext(Of LKLearningDurationModel) = Await (New LearningDurationProxy).LearningDurationLookupAsync(Predicate)
    If result.Success Then
      ' The whole collection is replaced rather than cleared, so the setter moves the
      ' CollectionChanged handler and raises VMLK.
      VMLK = New ObservableCollection(Of LKLearningDurationViewModel)
      For Each item As LKLearningDurationModel In result.ModelList
        VMLK.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = item, .ParentCollection = Me})
      Next
    Else
      ' A failed reply still leaves an empty list, so entries from an earlier load are dropped.
      VMLK = New ObservableCollection(Of LKLearningDurationViewModel)
    End If
    ' Auto-selection only runs when something was loaded.
    If AutoSelect AndAlso VMLK.Count > 0 Then
      Await SetSelectedAsync(-1)
    End If
    ' VMFilteredLK is computed and raises nothing by itself, so bindings need this notification
    ' after every reload.
    RaisePropertyChanged("VMFilteredLK")
    Return result
  End Function

  ''' <summary>
  ''' Set the current index to the selected position (Index).
  ''' </summary>
  ''' <param name="Index">Position in the flat filtered list or -1 to select the first item.</param>
  Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
    If Index = -1 Then
      ' With -1, the first non-archived entry of the filtered view is chosen. If there is none,
      ' FirstOrDefault passes Nothing on.
      Await SetCurrentLKViewModelAsync((From lk In Me.VMFilteredLK Where lk.Archive = False).FirstOrDefault())
    Else
      ' Index counts within the filtered, sorted view, not within VMLK.
      Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
    End If
  End Function

#End Region

End Class

Public Class LKLearningDurationViewModel
  Inherits LKBaseViewModel
  Implements ILKLearningDurationViewModel

#Region "LKBaseModel Object Properties (mapped)"

  Public Overloads Property LKLearningDurationModel As LKLearningDurationModel Implements ILKLearningDurationViewModel.LKLearningDurationModel
    Get
      Return MyBase.LKBaseModel
    End Get
    Set(value As LKLearningDurationModel)
      MyBase.LKBaseModel = value
      RaisePropertyChanged("LKLearningDurationModel")
    End Set
  End Property

  Public Overrides ReadOnly Property ID As Guid
    Get
      ' In design mode or without a model, fixed placeholders are returned so that bindings
      ' never read through Nothing.
      If Bootstrapper.IsDesignMode OrElse LKLearningDurationModel Is Nothing Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKLearningDurationModel.ID
      End If
    End Get
  End Property

  Public ReadOnly Property LearningDuration_Label As String
    Get
      Dim Result As String = ""
      ' A user-defined label wins; otherwise the language string is used, with the English text
      ' as fallback.
      If Not UserGetLabelDsc("LearningDuration", Result) Then
        Result = XperiosLanguage.GetLanguageString("LearningDuration", "Learning Duration")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property LearningDuration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LearningDuration")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      ' Any visibility value not listed above hides the field.
      Return False
    End Get
  End Property

  Public ReadOnly Property LearningDurationDsc As String Implements ILKLearningDurationViewModel.LearningDurationDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKLearningDurationModel Is Nothing Then
        Return "(LearningDurationDsc Value)"
      Else
        Return LKLearningDurationModel.LearningDurationDsc
      End If
    End Get
  End Property

  Public ReadOnly Property LearningDurationDsc_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("LearningDurationDsc", Result) Then
        Result = XperiosLanguage.GetLanguageString("LearningDurationDsc", "Learning Duration")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property LearningDurationDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LearningDurationDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When nothing is specified, an empty description hides the field.
          If LearningDurationDsc = "" Then Return False Else Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Position As Integer Implements ILKLearningDurationViewModel.Position
    Get
      If Bootstrapper.IsDesignMode OrElse LKLearningDurationModel Is Nothing Then
        Return 1
      Else
        Return LKLearningDurationModel.Position
      End If
    End Get
  End Property

  Public ReadOnly Property Position_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Position", Result) Then
        Result = XperiosLanguage.GetLanguageString("Position", "Position")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property Position_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Position")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When nothing is specified, a Position of 0 hides the field.
          If Position = 0 Then Return False Else Return True
      End Select
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode OrElse LKLearningDurationModel Is Nothing Then
        Return False
      Else
        Return LKLearningDurationModel.Archive
      End If
    End Get
  End Property

  Public ReadOnly Property Archive_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Archive", Result) Then
        Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property Archive_Visible As Boolean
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

#End Region

#Region "LKBaseModel Methods"

  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim result As String = GetDisplayName()
      ' An empty display name falls back to the description.
      If result = "" Then Return LearningDurationDsc Else Return result
    End Get
  End Property

  Public Async Function EnsureItemLoadedAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
    ' The server is asked only when no model is set. The ID argument is ignored if a model is
    ' already present.
    If LKLearningDurationModel Is Nothing Then
      Dim result As ServerLKModelReplyContext(Of LKLearningDurationModel) = Await (New LearningDurationProxy).LearningDurationLookupItemAsync(ID)
      If result.Success Then
        Me.LKLearningDurationModel = result.Model
      Else
        'return error....
        Return result.ToServerReplyContext
      End If
    End If
    ' A new ServerReplyContext is returned both when the model was already loaded and when
    ' loading succeeded.
    Return New ServerReplyContext
  End Function

#End Region

End Class
