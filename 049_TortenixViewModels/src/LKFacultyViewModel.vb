' Loads faculty lookup entries through FacultyProxy and exposes them for selection lists, together
' with a view model for each entry. LoadLookupItemsAsync replaces vmLK with one wrapper per model,
' each pointing back to this collection through ParentCollection. It then raises a change notice
' for vmFilteredLK and selects the first shown, non-archived entry. vmFilteredLK derives a capped
' view from either the base filtered list or a prefix match on the description. Each entry reads
' its values from its model, with fixed placeholders in design mode or when no model is set.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKFacultyViewModelCollection
  Inherits LKBaseViewModelCollection

#Region " Properties "

  ''' <summary>
  ''' Filtered list of Faculty items - Take based on LookupTakeNo.
  ''' </summary>
  Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKFacultyViewModel)
    Get
      ' Before any load, callers get Nothing rather than an empty sequence.
      If vmLK Is Nothing Then
        Return Nothing
      End If

      Try
        ' If the base list is not a sequence of LKFacultyViewModel, DirectCast throws and the
        ' Catch below returns Nothing.
        Dim tmpRet = DirectCast(GetFilteredLKList, IEnumerable(Of LKFacultyViewModel))
        ' When the base supplies a list, LKFilter is not applied here; only the archive rule and
        ' the count cap are.
        If tmpRet IsNot Nothing Then
          If ensembleViewModel.IncludeArchive = True Then
            Return tmpRet.Take(ensembleViewModel.LookupTakeNo)
          Else
            Return tmpRet.Where(Function(x) x.Archive = False).Take(ensembleViewModel.LookupTakeNo)
          End If
        End If
        ' Case-insensitive prefix match: filter "sci" keeps "Science" but not "Life Sciences".
        ' With LookupTakeNo 50 and 120 matches, the first 50 in vmLK order are returned.
        If ensembleViewModel.IncludeArchive = True Then
          Return vmLK.Where(Function(x) x.FacultyDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(ensembleViewModel.LookupTakeNo)
        Else
          Return vmLK.Where(Function(x) x.FacultyDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(ensembleViewModel.LookupTakeNo)
        End If
      Catch ex As Exception
        ' Any failure, such as a Nothing FacultyDsc or LKFilter during matching, yields Nothing
        ' instead of propagating.
        Return Nothing
      End Try

    End Get
  End Property

  Private m_vmLK As ObjectModel.ObservableCollection(Of LKFacultyViewModel)
  ''' <summary>
  ''' Listing of available LKFacultyModel items.
  ''' </summary>
  Public Property vmLK As ObjectModel.ObservableCollection(Of LKFacultyViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObjectModel.ObservableCollection(Of LKFacultyViewModel))
      ' Detaching from the old collection stops a replaced list from still calling ListChanged.
      If Not m_vmLK Is Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = value
      If Not m_vmLK Is Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      ' Only vmLK is announced here; the notice for the derived vmFilteredLK is raised by the load
      ' method.
      RaisePropertyChanged("vmLK")
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub

#End Region

#Region " Methods "

  ''' <summary>
  ''' Index -1 picks the first entry in the filtered view that is shown and not archived, or Nothing
  ''' if none qualifies. Any other value is a position in vmFilteredLK, so vmFilteredLK must not be
  ''' Nothing.
  ''' </summary>
  Public Sub SetSelected(ByVal Index As Integer)
    If Index = -1 Then
      Me.CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
    Else
      Me.CurrentLKModel = Me.vmFilteredLK(Index)
    End If
  End Sub

#End Region

#Region " Turn Lookups "

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' Searches the full vmLK, not the filtered view; the ID must be present, or the next line is
    ' called on Nothing.
    Dim tmpAdmin = Me.vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
    tmpAdmin.LookupChanged("")

  End Sub

#End Region

#Region " Load "

  ''' <summary>
  ''' Predicate and UseMaster are passed unchanged to the proxy.
  ''' </summary>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim tmpDAO As New DataProxy.FacultyProxy
    Dim modelList = Await tmpDAO.FacultyLookupAsync(Predicate, UseMaster)

    If modelList.Success = False Then
      ' On failure the list is reset to empty, so bindings show no stale entries.
      vmLK = New ObjectModel.ObservableCollection(Of LKFacultyViewModel)
    Else
      vmLK = New ObjectModel.ObservableCollection(Of LKFacultyViewModel)
      For Each part As Models.LKFacultyModel In modelList.ModelList
        vmLK.Add(
         New LKFacultyViewModel With {.LKFacultyModel = part,
                                      .ParentCollection = Me})
      Next

    End If

    ' Raised after vmLK is replaced, because vmFilteredLK is computed from it.
    Me.RaisePropertyChanged("vmFilteredLK")
    If vmLK.Count > 0 Then
      Call Me.SetSelected(-1)
    End If

    ' The proxy reply is returned as is, so the caller can check Success.
    Return modelList

  End Function


#End Region


End Class

Public Class LKFacultyViewModel
  Inherits Core.ViewModels.LKBaseViewModel
  Implements ILKFacultyViewModel

#Region " Master LK related Property "

  Public Property LKFacultyModel As Models.LKFacultyModel Implements ILKFacultyViewModel.LKFacultyModel

  ''' <summary>
  ''' Without a model, or in design mode, a fixed placeholder ID is returned instead of reading the
  ''' model.
  ''' </summary>
  Public Overrides ReadOnly Property ID As Guid
    Get
      If Bootstrapper.isDesignMode OrElse LKFacultyModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKFacultyModel.ID
      End If
    End Get
  End Property

#End Region

#Region " ILKFacultyViewModel Properties "

  Public ReadOnly Property Faculty_Label As String
    Get
      Dim tmpLabelDsc As String = ""
      ' A user-defined label takes priority; otherwise the language string is used, with "Faculty"
      ' as its default.
      If UserGetLabelDsc("Faculty", tmpLabelDsc) = False Then
        tmpLabelDsc = Language.GetLanguageString("Faculty", "Faculty")
      End If
      Return tmpLabelDsc
    End Get
  End Property

  Public ReadOnly Property Faculty_Visible As Boolean
    Get
      ' VisibleWhenFilled counts as visible here without checking a value; any unlisted value
      ' hides the field.
      Select Case UserCodeCheckVisibility("Faculty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenFilled
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FacultyDsc As String Implements ILKFacultyViewModel.FacultyDsc
    Get
      ' Placeholder text keeps design-time bindings filled when there is no real model.
      If Bootstrapper.isDesignMode OrElse LKFacultyModel Is Nothing Then
        Return "(FacultyDsc Value)"
      Else
        Return LKFacultyModel.FacultyDsc
      End If
    End Get
  End Property

  Public ReadOnly Property FacultyDsc_Label As String
    Get
      Dim tmpLabelDsc As String = ""
      If UserGetLabelDsc("FacultyDsc", tmpLabelDsc) = False Then
        tmpLabelDsc = Language.GetLanguageString("FacultyDsc", "Faculty")
      End If
      Return tmpLabelDsc
    End Get
  End Property

  Public ReadOnly Property FacultyDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FacultyDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenFilled
          ' An empty description hides the field only under VisibleWhenFilled.
          If Me.FacultyDsc = "" Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property Archive As Boolean
    Get
      ' With no model, the entry counts as not archived, so it passes the archive filters in the
      ' collection.
      If Bootstrapper.isDesignMode OrElse LKFacultyModel Is Nothing Then
        Return False
      Else
        Return LKFacultyModel.Archive
      End If
    End Get
  End Property

  Public ReadOnly Property Archive_Label As String
    Get
      Dim tmpLabelDsc As String = ""
      If UserGetLabelDsc("Archive", tmpLabelDsc) = False Then
        tmpLabelDsc = Language.GetLanguageString("Archive", "Archive")
      End If
      Return tmpLabelDsc
    End Get
  End Property

  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenFilled
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Label Override "

  Public Overrides ReadOnly Property AbbrvDsc As String
    Get
      ' If no abbreviation is configured, one is built from DisplayName, which may itself fall
      ' back to FacultyDsc.
      Dim tmpAbbrvDsc As String = GetAbbrv()
      If tmpAbbrvDsc = "" Then
        tmpAbbrvDsc = Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
      End If

      Return tmpAbbrvDsc

    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim tmpDisplayName As String = GetDisplayName()
      ' An empty configured display name falls back to the model description.
      If tmpDisplayName = "" Then
        tmpDisplayName = Me.FacultyDsc
      End If

      Return tmpDisplayName
    End Get
  End Property

#End Region

#Region " Methods "

  ''' <summary>
  ''' Fetches one entry by ID and replaces this wrapper's model only on success. A failed reply is
  ''' converted and returned; success returns a new, empty reply context.
  ''' </summary>
  Public Async Function GetItem(ID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim rc As Tortenix.Xperios.Core.ServerReplyContext
    Dim da As New DataProxy.FacultyProxy
    Dim serverRet = Await da.FacultyLookupItemAsync(ID, False)
    If serverRet.Success = False Then
      rc = serverRet.ToServerReplyContext
      Return rc
    Else
      Me.LKFacultyModel = serverRet.Model
    End If

    rc = New Tortenix.Xperios.Core.ServerReplyContext
    Return rc

  End Function

#End Region

End Class
