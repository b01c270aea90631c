' Supplies the release-note lookup list and its items to lookup views. The collection class loads
' models through ReleaseNoteProxy and wraps each in a LKReleaseNoteViewModel that points back to
' the collection. It then raises a change for VMFilteredLK so views re-read the filtered list, and
' it can auto-select the first visible item. VMFilteredLK and GetFilteredLKList filter VMLK by a
' description prefix taken from LKFilter. Outside the GUID-shaped filter case, they hide archived
' items unless XperiosViewModel.IncludeArchive is set. Each item view-model reads values from its
' wrapped model and asks the base class for label, visibility and format overrides before using
' defaults.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.XPerios.Dataproxy
Imports Tortenix.Xperios.Core

''' <summary>
''' Provides a view-model specifically for lookup views to view, add or edit release note data in lookup views
'''</summary>
Public Class LKReleaseNoteViewModelCollection
  Inherits LKBaseViewModelCollection
  ''' <summary>
  ''' Builds the list the view binds to. A filter 36 characters long with a dash at index 8 (the
  ''' shape of a GUID) takes the first branch, a plain prefix match with no archive filter and no
  ''' LookupTakeNo cap. Any other filter uses the sorted result of GetFilteredLKList and then
  ''' applies the archive rule and the cap here. Any exception yields Nothing instead of reaching
  ''' the binding.
  ''' </summary>
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKReleaseNoteViewModel)
    Get
      Try
        ' Before the first load, the view gets Nothing instead of an empty list.
        If VMLK Is Nothing Then Return Nothing

        Dim filteredItems As IEnumerable(Of LKReleaseNoteViewModel)
        If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
          filteredItems = From p In VMLK Where p.ReleaseNoteDsc.ToLower.StartsWith(LKFilter.ToLower)
        Else
          filteredItems = GetFilteredLKList()

          ' If GetFilteredLKList gives Nothing, VMLK is filtered directly with the same prefix and
          ' archive rules, but without sorting.
          If filteredItems IsNot Nothing Then
            If XperiosViewModel.IncludeArchive Then
              Return filteredItems.Take(XperiosViewModel.LookupTakeNo)
            Else
              Return filteredItems.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
            End If
          Else
            If XperiosViewModel.IncludeArchive Then
              Return VMLK.Where(Function(x) x.ReleaseNoteDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
            Else
              Return VMLK.Where(Function(x) x.ReleaseNoteDsc.ToLower.StartsWith(LKFilter.ToLower, StringComparison.CurrentCultureIgnoreCase) AndAlso (Not x.Archive)).Take(XperiosViewModel.LookupTakeNo)
            End If
          End If
        End If

        Return filteredItems
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  ''' <summary>
  ''' Backing field for VMLK; the setter moves the CollectionChanged subscription from the old
  ''' collection to the new one.
  ''' </summary>
  Private m_vmLK As ObservableCollection(Of LKReleaseNoteViewModel)
  Public Property VMLK() As ObservableCollection(Of LKReleaseNoteViewModel)
    Get
      Return m_vmLK
    End Get
    Set(ByVal value As ObservableCollection(Of LKReleaseNoteViewModel))
      ' Detaching first keeps a replaced collection from still calling ListChanged after it has
      ' been swapped out.
      If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged

      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged

      RaisePropertyChanged("VMLK")
    End Set
  End Property
  Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
  End Sub

  ''' <summary>
  ''' Finds the item with the given ID and calls LookupChanged on it with an empty name; an ID that
  ''' is not in VMLK is ignored.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
    Dim mdl As LKReleaseNoteViewModel = (From m In VMLK Where m.ID = ID).FirstOrDefault
    If mdl IsNot Nothing Then mdl.LookupChanged("")
  End Sub
  ''' <summary>
  ''' Matches are sorted newest ReleaseNoteDate first, then by description. The prefix test is
  ''' case-insensitive: both sides are lowercased and then compared with CurrentCultureIgnoreCase.
  ''' </summary>
  Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
    If XperiosViewModel.IncludeArchive Then
      Return From p In VMLK.Where(Function(x) x.ReleaseNoteDsc.ToLower.StartsWith(LKFilter.ToLower, StringComparison.CurrentCultureIgnoreCase)) Order By p.ReleaseNoteDate Descending, p.ReleaseNoteDsc
    Else
      Return From p In VMLK.Where(Function(x) x.ReleaseNoteDsc.ToLower.StartsWith(LKFilter.ToLower, StringComparison.CurrentCultureIgnoreCase) AndAlso (Not x.Archive)).Take(XperiosViewModel.LookupTakeNo) Order By p.ReleaseNoteDate Descending, p.ReleaseNoteDsc
    End If
  End Function

  ''' <summary>
  ''' Replaces VMLK with a new collection on every call, which stays empty when the proxy reports
  ''' failure. The reply context is returned in both cases so callers can check Success. Predicate
  ''' is passed to ReleaseNoteLookupAsync unchanged.
  ''' </summary>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

    Dim cntxt = Await New ReleaseNoteProxy().ReleaseNoteLookupAsync(Predicate)
    If cntxt.Success = False Then
      VMLK = New ObservableCollection(Of LKReleaseNoteViewModel)
    Else
      VMLK = New ObservableCollection(Of LKReleaseNoteViewModel)
      For Each mdl In cntxt.ModelList
        ' ParentCollection links each item back to this collection.
        VMLK.Add(New LKReleaseNoteViewModel With {.LKReleaseNoteModel = mdl, .ParentCollection = Me})
      Next
    End If

    ' With AutoSelect on, -1 asks SetSelectedAsync for the first visible item rather than an item
    ' at a position.
    If Me.AutoSelect AndAlso VMLK.Count > 0 Then
      Await SetSelectedAsync(-1)
    End If

    ' VMFilteredLK is computed on each read, so this notification is what makes the view fetch it
    ' again after VMLK is replaced.
    RaisePropertyChanged("VMFilteredLK")
    Return cntxt
  End Function

  ''' <summary>
  ''' Index -1 selects the first item in the filtered list whose ShowItem is True, or Nothing if
  ''' there is none. Any other index picks the item at that position in VMFilteredLK.
  ''' </summary>
  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

    If Index = -1 Then
      Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem = True).FirstOrDefault)
    Else
      Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
    End If

  End Function

End Class
''' <summary>
''' Provides a view-model specifically for lookup views to view, add or edit release note data in lookup views
'''</summary>
Public Class LKReleaseNoteViewModel
  Inherits LKBaseViewModel
  Implements ILKReleaseNoteViewModel

  ''' <summary>
  ''' Get/Set the release note model that provides the underlying data for this viewmodel
  ''' </summary>
  Public Property LKReleaseNoteModel() As LKReleaseNoteModel Implements ILKReleaseNoteViewModel.LKReleaseNoteModel
    Get
      ' The model is kept in the base class's LKBaseModel and cast back here. The setter takes
      ' only LKReleaseNoteModel, so values set through this property always cast.
      Return CType(LKBaseModel, LKReleaseNoteModel)
    End Get
    Set(ByVal value As LKReleaseNoteModel)
      LKBaseModel = value
      RaisePropertyChanged("LKReleaseNoteModel")
    End Set
  End Property

#Region "Role Properties"

  Public Overrides ReadOnly Property ID As System.Guid
    Get
      If Bootstrapper.IsDesignMode OrElse LKReleaseNoteModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKReleaseNoteModel.ID
      End If
    End Get
  End Property

  ''' <summary>
  ''' Get the default releasenote label
  ''' </summary>
  Public ReadOnly Property ReleaseNote_Label() As String
    Get
      Dim vReturn = ""
      ' When UserGetLabelDsc returns False, the label comes from XperiosLanguage using the key,
      ' with the English text as the default.
      If UserGetLabelDsc("ReleaseNote", vReturn) = False Then
        vReturn = XperiosLanguage.GetLanguageString("ReleaseNote", "Release Note")
      End If
      Return vReturn
    End Get
  End Property

  Public ReadOnly Property ReleaseNote_Visible() As Boolean
    Get
      ' Hide gives False; Show and Notspecified give True; any other value gives False.
      Select Case UserCodeCheckVisibility("ReleaseNote")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Get the release note description
  ''' </summary>
  Public ReadOnly Property ReleaseNoteDsc() As String Implements ILKReleaseNoteViewModel.ReleaseNoteDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKReleaseNoteModel Is Nothing Then
        Return "(ReleaseNoteDsc Value)"
      Else
        Return LKReleaseNoteModel.ReleaseNoteDsc
      End If
    End Get
  End Property

  ''' <summary>
  ''' Get the default Releasenote label
  ''' </summary>
  Public ReadOnly Property ReleaseNoteDsc_Label() As String
    Get
      Dim vReturn = ""
      If UserGetLabelDsc("ReleaseNoteDsc", vReturn) = False Then
        vReturn = XperiosLanguage.GetLanguageString("ReleaseNoteDsc", "Release Note")
      End If
      Return vReturn
    End Get
  End Property

  Public ReadOnly Property ReleaseNoteDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReleaseNoteDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When visibility is not specified, the description column shows only if the description
          ' is non-empty.
          If ReleaseNoteDsc = "" Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the release note date
  ''' </summary>
  Public ReadOnly Property ReleaseNoteDate() As Date Implements ILKReleaseNoteViewModel.ReleaseNoteDate
    Get
      If Bootstrapper.IsDesignMode OrElse LKReleaseNoteModel Is Nothing Then
        Return "01-Jan-2000"
      Else
        Return LKReleaseNoteModel.ReleaseNoteDate
      End If
    End Get
  End Property

  Public ReadOnly Property ReleaseNoteDate_Formatted As String
    Get
      Dim vReturn = ""
      If UserGetFormattedValue("ReleaseNoteDate", vReturn) = False Then
        ' Without a user-defined format, the date is written as dd-MMM-yy using the current
        ' thread's UI culture.
        vReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReleaseNoteDate)
      End If
      Return vReturn
    End Get
  End Property

  ''' <summary>
  ''' Get the default release note date label
  ''' </summary>
  Public ReadOnly Property ReleaseNoteDate_Label() As String
    Get
      Dim vReturn = ""
      If UserGetLabelDsc("ReleaseNoteDate", vReturn) = False Then
        vReturn = XperiosLanguage.GetLanguageString("ReleaseNoteDate", "Release Note Date")
      End If
      Return vReturn
    End Get
  End Property

  Public ReadOnly Property ReleaseNoteDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReleaseNoteDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Nothing compares as the default Date value, so an unset date hides the column when
          ' visibility is not specified.
          If ReleaseNoteDate = Nothing Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The collection's filters read this value to drop archived items when IncludeArchive is off.
  ''' </summary>
  Public Overrides ReadOnly Property Archive() As Boolean
    Get
      If Bootstrapper.IsDesignMode OrElse LKReleaseNoteModel Is Nothing Then
        Return False
      Else
        Return LKReleaseNoteModel.Archive
      End If
    End Get
  End Property
  Public ReadOnly Property Archive_Label() As String
    Get
      Dim vReturn = ""
      If UserGetLabelDsc("Archive", vReturn) = False Then
        vReturn = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return vReturn
    End Get
  End Property

  Public ReadOnly Property Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName() As String
    Get
      Dim vReturn = GetDisplayName()
      ' Falls back to the description when GetDisplayName returns an empty string.
      If vReturn = "" Then vReturn = ReleaseNoteDsc
      Return vReturn
    End Get
  End Property

  ''' <summary>
  ''' LoadLookupItemsAsync loads lookup item from underlying database
  ''' </summary>
  Public Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    ' At item level no loading happens; a new, empty reply context is returned.
    Return New Core.ServerReplyContext
  End Function

  ''' <summary>
  ''' Fetches the model by ID only when none is set yet. On failure, the proxy's context is
  ''' converted and returned and the model stays Nothing, so a later call will try the fetch again.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)
    If Me.LKReleaseNoteModel Is Nothing Then
      Dim cntxt = Await New ReleaseNoteProxy().ReleaseNoteLookupItemAsync(ID)
      If cntxt.Success = False Then
        Return cntxt.ToServerReplyContext
      Else
        Me.LKReleaseNoteModel = cntxt.Model
      End If
    End If
    Return New Core.ServerReplyContext
  End Function

#End Region

End Class
