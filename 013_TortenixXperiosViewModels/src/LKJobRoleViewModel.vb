Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKJobRoleViewModelCollection
  Inherits LKBaseViewModelCollection

#Region "Custom view models and collections"

#Region "Standard definitions provided by code generator - DO NOT EDIT"

#Region "Properties"

  Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKJobRoleViewModel)
    Get

      If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso VMLK IsNot Nothing Then
        'IDs are allowed as filters. Perform ID based filtering (without take restriction)
        Return VMLK.Where(Function(x) x.ID.ToString.StartsWith(LKFilter, StringComparison.OrdinalIgnoreCase))
      Else
        Try
          If VMLK Is Nothing Then Return Nothing

          Dim _res As IEnumerable(Of LKJobRoleViewModel) = GetFilteredLKList()

          If _res IsNot Nothing Then
            If XperiosViewModel.IncludeArchive = True Then
              Return _res.Take(XperiosViewModel.LookupTakeNo)
            Else
              Return _res.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            End If
          Else
            If XperiosViewModel.IncludeArchive = True Then
              Return VMLK.Where(Function(x) x.JobRoleDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
            Else
              Return VMLK.Where(Function(x) x.JobRoleDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            End If
          End If

        Catch ex As Exception
          Return Nothing
        End Try
      End If

    End Get
  End Property

  Public Property VMLK() As ObservableCollection(Of LKJobRoleViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKJobRoleViewModel))
      If m_vmLK IsNot Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If

      m_vmLK = value
      If m_vmLK IsNot Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged(NameOf(VMLK))
    End Set
  End Property

  Private m_vmLK As ObservableCollection(Of LKJobRoleViewModel)

#End Region 'Properties
#End Region

  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub
#End Region 'Custom view models and collections

#Region "Standard functions provided by code generator - DO NOT EDIT"

  ''' <summary>
  ''' Perform full refresh of given collection item
  ''' </summary>
  ''' <param name="ID">ID of collection item.</param>
  Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

    Dim _item As LKJobRoleViewModel = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
    If _item IsNot Nothing Then _item.LookupChanged("")
  End Sub

  ''' <summary>
  ''' Load collection items from API based on predicate.
  ''' </summary>
  ''' <param name="Predicate">Optional predicate used to filter loaded items.</param>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

    Dim _dataReply = Await New JobRoleProxy().JobRoleLookupAsync(Predicate)


    If _dataReply.Success = False Then
      VMLK = New ObservableCollection(Of LKJobRoleViewModel)
    Else
      VMLK = New ObservableCollection(Of LKJobRoleViewModel)
      For Each _model As LKJobRoleModel In _dataReply.ModelList
        VMLK.Add(New LKJobRoleViewModel With {.LKJobRoleModel = _model, .ParentCollection = Me})
      Next
    End If

    If AutoSelect AndAlso VMLK.Count > 0 Then
      Await SetSelectedAsync(-1)
    End If

    RaisePropertyChanged(NameOf(VMFilteredLK))

    Return _dataReply

  End Function

  ''' <summary>
  ''' Sets the current selected item of the collection 
  ''' </summary>
  ''' <param name="Index">Index of the item to select. A value of -1 will set the first item in the filtered list actively selected for the collection</param>
  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

    If Index = -1 Then
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.Archive = False).FirstOrDefault)
    Else
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If

  End Function
#End Region 'Standard functions provided by code generator - DO NOT EDIT


#Region "Notification function invokations"
  'NO NOTIFICATION FUNCTION INVOCATIONS FOUND 

#End Region


End Class


Public Class LKJobRoleViewModel
  Inherits LKBaseViewModel
  Implements ILKJobRoleViewModel

#Region "Custom view models and collections"
#End Region

#Region "Standard properties provided by code generator - DO NOT EDIT"

#Region "Columns"

  Public Overrides ReadOnly Property ID() As Guid
    Get
      If [Bootstrapper].IsDesignMode OrElse LKJobRoleModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKJobRoleModel.ID
      End If
    End Get
  End Property

  Public ReadOnly Property JobRole_Label() As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("JobRole", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
      End If
      Return _Result
    End Get
  End Property

  Public ReadOnly Property JobRole_Visible() As Boolean
    Get
      Dim _Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("JobRole")

      Select Case _Result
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

  Public ReadOnly Property JobRoleDsc As String Implements ILKJobRoleViewModel.JobRoleDsc
    Get
      If [Bootstrapper].IsDesignMode OrElse LKJobRoleModel Is Nothing Then
        Return "(JobRoleDsc Value)"
      Else
        Return LKJobRoleModel.JobRoleDsc
      End If
    End Get
  End Property

  Public ReadOnly Property JobRoleDsc_Label() As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("JobRoleDsc", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("JobRoleDsc", "Job Role")
      End If
      Return _Result
    End Get
  End Property

  Public ReadOnly Property JobRoleDsc_Visible() As Boolean
    Get
      Dim _Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("JobRoleDsc")

      Select Case _Result
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.JobRoleDsc = "" Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property [Archive]() As Boolean
    Get
      If [Bootstrapper].IsDesignMode OrElse LKJobRoleModel Is Nothing Then
        Return False
      Else
        Return LKJobRoleModel.Archive
      End If
    End Get
  End Property

  Public ReadOnly Property Archive_Label() As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("Archive", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return _Result
    End Get
  End Property

  Public ReadOnly Property Archive_Visible() As Boolean
    Get
      Dim _Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Archive")

      Select Case _Result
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

#End Region 'Columns

  Public Overrides ReadOnly Property DisplayName() As String
    Get

      Dim _disp As String = GetDisplayName()
      If _disp = "" Then _disp = JobRoleDsc
      Return _disp


    End Get
  End Property

#End Region 'Standard properties provided by code generator - DO NOT EDIT

#Region "Standard methods provided by code generator - DO NOT EDIT"

  Public Property LKJobRoleModel() As LKJobRoleModel Implements ILKJobRoleViewModel.LKJobRoleModel
    Get
      Return LKBaseModel
    End Get
    Set(value As LKJobRoleModel)
      LKBaseModel = value
      RaisePropertyChanged(NameOf(LKJobRoleModel))
    End Set
  End Property

  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

    If LKJobRoleModel Is Nothing Then
      Dim _dataReply As ServerLKModelReplyContext(Of LKJobRoleModel) = Await New JobRoleProxy().JobRoleLookupItemAsync(ID)
      If _dataReply.Success = False Then Return _dataReply.ToServerReplyContext
      LKJobRoleModel = _dataReply.Model
    End If

    Return New ServerReplyContext
  End Function
#End Region 'Standard methods provided by code generator - DO NOT EDIT


#Region "Notification function invocations"
  'NO NOTIFICATION FUNCTION INVOCATIONS FOUND 
#End Region

End Class
