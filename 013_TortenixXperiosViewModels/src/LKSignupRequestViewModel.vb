' Signup request lookups: a collection view model fills VMLK from SignupRequestProxy and a
' per-item view model wraps each returned model. After loading, the collection wraps every model
' with a back-reference to itself, can auto-select an item, and raises a change for VMFilteredLK,
' which is the filtered, archive-aware and size-limited view that selection indexes into. Item
' properties return placeholders in design mode or when no model is set. Label and visibility
' properties ask user overrides first and fall back to language strings or content checks.
' EnsureItemLoadedAsync fetches a single model only when none is present.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Public Class LKSignupRequestViewModelCollection
  Inherits LKBaseViewModelCollection
  Public Sub New()
  End Sub
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKSignupRequestViewModel)
    Get
      ' A 36-character filter with "-" at index 8 has the shape of a hyphenated GUID string; in
      ' that case the result is a plain prefix match over all of VMLK, with no archive filter and
      ' no LookupTakeNo limit.
      If (VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-") Then
        Return VMLK.Where(Function(x) x.BusinessName.ToLower().StartsWith(LKFilter.ToLower()))
      End If

      Try

        ' A null VMLK yields Nothing rather than an empty sequence, so consumers must handle
        ' Nothing.
        If VMLK Is Nothing Then Return Nothing
        ' A non-Nothing list from GetFilteredLKList replaces the prefix match; only the archive
        ' filter and the take limit are then applied to it. A failed cast here lands in the Catch.
        Dim FilteredList As IEnumerable(Of LKSignupRequestViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKSignupRequestViewModel))
        If FilteredList Is Nothing Then
          If XperiosViewModel.IncludeArchive Then
            ' Lowering both sides makes the prefix test case-insensitive, so a filter of "ab"
            ' matches "Abbey Ltd"; Take caps the result at LookupTakeNo items.
            Return VMLK.Where(Function(x) x.BusinessName.ToLower().StartsWith(LKFilter.ToLower())).Take(XperiosViewModel.LookupTakeNo)
          Else
            Return VMLK _
                    .Where(Function(x) x.BusinessName.ToLower().StartsWith(LKFilter.ToLower()) And x.Archive = False) _
                    .Take(XperiosViewModel.LookupTakeNo)
          End If
        Else
          If XperiosViewModel.IncludeArchive Then
            Return FilteredList.Take(XperiosViewModel.LookupTakeNo)
          Else
            Return FilteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
          End If
        End If
      Catch ex As Exception

        ' Any exception while building the view is swallowed and reported as Nothing.
        Return Nothing
      End Try

    End Get
  End Property

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' The ID must belong to an item already in VMLK; otherwise FirstOrDefault yields Nothing and
    ' the LookupChanged call throws NullReferenceException.
    VMLK.Where(Function(x) x.ID = ID).FirstOrDefault().LookupChanged("")
  End Sub

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim proxy As New SignupRequestProxy()
    Dim reply = Await proxy.SignupRequestLookupAsync(Predicate)
    ' A failed reply still leaves an empty collection, not Nothing, so VMFilteredLK keeps
    ' returning a sequence; the reply is returned so the caller can read the failure.
    If reply.Success = False Then
      VMLK = New ObjectModel.ObservableCollection(Of LKSignupRequestViewModel)
    Else
      VMLK = New ObjectModel.ObservableCollection(Of LKSignupRequestViewModel)
      For Each model In reply.ModelList
        ' ParentCollection gives each item a path back to this collection.
        VMLK.Add(New LKSignupRequestViewModel With {.LKSignupRequestModel = model, .ParentCollection = Me})
      Next
    End If

    ' Auto-selection needs at least one loaded item; -1 asks SetSelectedAsync for the first shown,
    ' non-archived item.
    If AutoSelect Then
      If VMLK.Count > 0 Then
        Await SetSelectedAsync(-1)
      End If
    End If

    ' The VMLK setter only announces "VMLK", so the filtered view must be announced here for
    ' bindings to re-query it.
    RaisePropertyChanged("VMFilteredLK")
    Return reply

  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      ' FirstOrDefault may give Nothing when every item is hidden or archived, and that Nothing is
      ' passed on as the current item.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault())
    Else
      ' Index counts positions in the filtered, take-limited sequence, not in VMLK.
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If

  End Function

  Private m_vmLK As ObjectModel.ObservableCollection(Of LKSignupRequestViewModel)
  Public Property VMLK As ObjectModel.ObservableCollection(Of LKSignupRequestViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObjectModel.ObservableCollection(Of LKSignupRequestViewModel))
      ' The old collection is unhooked before the new one is hooked, so only the current
      ' collection's CollectionChanged reaches ListChanged.
      If (Not m_vmLK Is Nothing) Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = value
      If (Not m_vmLK Is Nothing) Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged("VMLK")
    End Set
  End Property
  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub

End Class

''' <summary>
''' Wraps one signup request lookup model for binding, adding label, visibility and formatting rules
''' around each field.
''' </summary>
Public Class LKSignupRequestViewModel
  Inherits LKBaseViewModel
  Implements ILKSignupRequestViewModel

  Public Sub New()

  End Sub

  ''' <summary>
  ''' The model is kept in the base LKBaseModel slot, so base members and this property always see
  ''' the same instance.
  ''' </summary>
  Public Property LKSignupRequestModel As LKSignupRequestModel Implements ILKSignupRequestViewModel.LKSignupRequestModel
    Get
      Return Me.LKBaseModel
    End Get
    Set(value As LKSignupRequestModel)
      Me.LKBaseModel = value
      RaisePropertyChanged("LKSignupRequestModel")
    End Set
  End Property

  Public Overrides ReadOnly Property [ID] As Guid
    Get
      ' Design mode and an unset model both yield the empty Guid, so bindings never dereference a
      ' missing model.
      If Bootstrapper.IsDesignMode OrElse LKSignupRequestModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKSignupRequestModel.ID
      End If
    End Get
  End Property

#Region "ViewModel Only"

  Public ReadOnly Property SignupRequest_Label As String
    Get
      Dim retString As String = ""
      ' UserGetLabelDsc fills retString by reference when a user label exists; otherwise the
      ' language string for the key is used, with the English text as its default.
      If Not UserGetLabelDsc("SignupRequest", retString) Then
        retString = XperiosLanguage.GetLanguageString("SignupRequest", "Signup Request")
      End If
      Return retString
    End Get
  End Property
  Public ReadOnly Property SignupRequest_Visible As Boolean
    Get
      ' Hide gives False and Show gives True; Notspecified gives True for this entry, and any
      ' other value gives False.
      Select Case UserCodeCheckVisibility("SignupRequest")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model Properties"
  Public ReadOnly Property BusinessName As String Implements ILKSignupRequestViewModel.BusinessName
    Get
      If Bootstrapper.IsDesignMode OrElse LKSignupRequestModel Is Nothing Then
        Return "(BusinessName Value)"
      Else
        Return LKSignupRequestModel.BusinessName
      End If
    End Get
  End Property

  Public ReadOnly Property BusinessName_Label As String
    Get
      Dim retString As String = ""
      If Not UserGetLabelDsc("BusinessName", retString) Then
        retString = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
      End If
      Return retString
    End Get
  End Property
  Public ReadOnly Property BusinessName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When nothing is specified, visibility follows content, so an empty BusinessName hides
          ' the field. In design mode the placeholder text keeps it visible.
          If BusinessName = "" Then Return False Else Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property InterestSource As Guid Implements ILKSignupRequestViewModel.InterestSource
    Get
      If Bootstrapper.IsDesignMode OrElse LKSignupRequestModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKSignupRequestModel.InterestSource
      End If
    End Get
  End Property

  Public ReadOnly Property InterestSource_Label As String
    Get
      Dim retString As String = ""
      If Not UserGetLabelDsc("InterestSource", retString) Then
        retString = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
      End If
      Return retString
    End Get
  End Property
  Public ReadOnly Property InterestSource_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InterestSource")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SignupOption As Guid Implements ILKSignupRequestViewModel.SignupOption
    Get
      If Bootstrapper.IsDesignMode OrElse LKSignupRequestModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKSignupRequestModel.SignupOption
      End If
    End Get
  End Property

  Public ReadOnly Property SignupOption_Label As String
    Get
      Dim retString As String = ""
      If Not UserGetLabelDsc("SignupOption", retString) Then
        retString = XperiosLanguage.GetLanguageString("SignupOption", "Signup Option")
      End If
      Return retString
    End Get
  End Property
  Public ReadOnly Property SignupOption_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SignupOption")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RequestDate As DateTime Implements ILKSignupRequestViewModel.RequestDate
    Get
      If Bootstrapper.IsDesignMode OrElse LKSignupRequestModel Is Nothing Then
        ' The string literal is converted to a DateTime placeholder when no real model is
        ' available.
        Return "01-Jan-2000"
      Else
        Return LKSignupRequestModel.RequestDate
      End If
    End Get
  End Property

  Public ReadOnly Property RequestDate_Formatted As String
    Get
      Dim retString As String = ""
      ' A user-supplied format wins; otherwise the date is shown as day, abbreviated month and
      ' two-digit year, with month names taken from the current UI culture.
      If Not UserGetFormattedValue("RequestDate", retString) Then
        retString = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDate)
      End If
      Return retString
    End Get
  End Property

  Public ReadOnly Property RequestDate_Label As String
    Get
      Dim retString As String = ""
      If Not UserGetLabelDsc("RequestDate", retString) Then
        retString = XperiosLanguage.GetLanguageString("RequestDate", "Request Date")
      End If
      Return retString
    End Get
  End Property
  Public ReadOnly Property RequestDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' DateTime.MinValue is treated as "no date", so it hides the field when visibility is
          ' unspecified.
          If RequestDate = DateTime.MinValue Then Return False Else Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property CustomerID As Guid? Implements ILKSignupRequestViewModel.CustomerID
    Get
      If Bootstrapper.IsDesignMode OrElse LKSignupRequestModel Is Nothing Then
        ' In design mode or without a model this returns the empty Guid rather than Nothing, so
        ' CustomerID_Visible reports True there when visibility is unspecified.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If LKSignupRequestModel Is Nothing OrElse Not LKSignupRequestModel.CustomerID.HasValue Then
          Return Nothing
        Else
          Return LKSignupRequestModel.CustomerID
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property CustomerID_Label As String
    Get
      Dim retString As String = ""
      If Not UserGetLabelDsc("CustomerID", retString) Then
        retString = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
      End If
      Return retString
    End Get
  End Property
  Public ReadOnly Property CustomerID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CustomerID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Visibility under Notspecified depends only on whether a customer is linked.
          If Not CustomerID.HasValue Then Return False Else Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID As Guid Implements ILKSignupRequestViewModel.ContactID
    Get
      If Bootstrapper.IsDesignMode OrElse LKSignupRequestModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKSignupRequestModel.ContactID
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Label As String
    Get
      Dim retString As String = ""
      If Not UserGetLabelDsc("ContactID", retString) Then
        retString = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
      End If
      Return retString
    End Get
  End Property
  Public ReadOnly Property ContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

#Region "Lookup Items"

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' A display name from the base class takes priority; an empty one falls back to
      ' BusinessName.
      Dim dsp As String = GetDisplayName()
      If dsp = "" Then dsp = Me.BusinessName
      Return dsp
    End Get

  End Property

#End Region

#Region "Lookup Actions"

#End Region

  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    ' The fetch happens only while no model is attached, so repeated calls are cheap. The ID
    ' argument is used only for that fetch and is not compared with an existing model.
    If LKSignupRequestModel Is Nothing Then
      Dim proxy As New SignupRequestProxy
      Dim returnValue = Await proxy.SignupRequestLookupItemAsync(ID)
      If returnValue.Success = False Then
        ' On failure the model stays Nothing and the server's reply is passed back converted, so
        ' the caller sees why loading failed.
        Return returnValue.ToServerReplyContext
      End If
      Me.LKSignupRequestModel = returnValue.Model
    End If

    ' Both an already-loaded item and a successful fetch end here with a new, default
    ' ServerReplyContext.
    Return New ServerReplyContext
  End Function

End Class
