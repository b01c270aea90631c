' Turns activity-level lookup records into bindable view models and serves a filtered,
' size-limited list of them for selection. LoadLookupItemsAsync fetches models through
' ActivityLevelProxy, wraps each one in an LKActivityLevelViewModel whose ParentCollection points
' back to the collection, and stores them in VMLK. VMFilteredLK is recomputed on every read from
' VMLK and LKFilter, so the loader raises its change notification after replacing the list. Each
' item view model reads its values from the model it wraps, falls back to fixed values in design
' mode or when no model is set, and resolves field labels and visibility through user settings
' before defaults.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

   
Public Class LKActivityLevelViewModelCollection
   Inherits LKBaseViewModelCollection
   Private m_vmLK As ObservableCollection(Of LKActivityLevelViewModel)
   
   ReadOnly Property VMFilteredLK As IEnumerable(Of LKActivityLevelViewModel)
      Get
         ' A filter of exactly 36 characters with a hyphen at index 8 takes this early path, which
         ' skips both the archive filter and the LookupTakeNo limit and runs outside the Try.
         If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
            Return VMLK.Where(Function(x) x.ActivityLevelDsc.ToLower.StartsWith(LKFilter.ToLower))
         End If
         
         Try
            If VMLK Is Nothing Then
               Return Nothing
            End If
            
            ' A non-Nothing result from GetFilteredLKList takes precedence over the prefix match
            ' on ActivityLevelDsc below.
            Dim tmpItems As IEnumerable(Of LKActivityLevelViewModel) = GetFilteredLKList()
            If tmpItems IsNot Nothing Then
               If XperiosViewModel.IncludeArchive = True Then
                  Return tmpItems.Take(XperiosViewModel.LookupTakeNo)
               Else
                  Return tmpItems.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
               End If
            Else
               If XperiosViewModel.IncludeArchive = True Then
                  ' Matching ignores case by lowering both sides, so the filter "mod" matches
                  ' "Moderate" and "MODERATELY ACTIVE" but not "Low moderate".
                  Return VMLK.Where(Function(x) x.ActivityLevelDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
               Else
                  Return VMLK.Where(Function(x) x.ActivityLevelDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
               End If
            End If
         Catch ex As Exception
            Return Nothing
         End Try
      End Get
   End Property

   Property VMLK As ObservableCollection(Of LKActivityLevelViewModel)
      Get
         Return m_vmLK
      End Get
      Set(ByVal value As ObservableCollection(Of LKActivityLevelViewModel))
         ' Unhooking the old collection first stops a replaced list from still calling
         ' ListChanged.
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

   Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)

   End Sub

   Sub New()
      MyBase.New()
   End Sub
   
   Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
      ' Takes the first item in the full VMLK whose ID matches, ignoring the current filter.
      Dim tmpLK = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()
      tmpLK.LookupChanged("")
   End Sub

   Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
      Dim DP = New ActivityLevelProxy()
      Dim ServerReply As ServerLKModelListReplyContext(Of LKActivityLevelModel) = Await DP.ActivityLevelLookupAsync(Predicate)
      ' On both success and failure a fresh collection is assigned through the setter, so bindings
      ' see an empty list after a failed call rather than the previous items.
      If Not ServerReply.Success Then
         VMLK = New ObservableCollection(Of LKActivityLevelViewModel)
      Else
         VMLK = New ObservableCollection(Of LKActivityLevelViewModel)
         For Each item In ServerReply.ModelList
            ' Setting ParentCollection links each item back to this collection.
            VMLK.Add(New LKActivityLevelViewModel() With {.LKActivityLevelModel = item, .ParentCollection = Me})
         Next
      End If

      ' Index -1 selects the item flagged IsCurrent within the filtered list, not the first item.
      If AutoSelect = True AndAlso VMLK.Count > 0 Then
         Await SetSelectedAsync(-1)
      End If
      ' Raised by hand because VMFilteredLK has no backing field and depends on the VMLK just
      ' replaced.
      RaisePropertyChanged("VMFilteredLK")
      Return ServerReply
   End Function

   Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
      If Index = -1 Then
         ' If no filtered item is current, FirstOrDefault passes Nothing to
         ' SetCurrentLKViewModelAsync.
         Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.IsCurrent).FirstOrDefault())
      Else
         ' ElementAtOrDefault returns Nothing for an index past the end of the filtered list, for
         ' example 5 on a three-item list.
         Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
      End If

   End Function

End Class


Public Class LKActivityLevelViewModel
   Inherits LKBaseViewModel
   Implements ILKActivityLevelViewModel
   
   Public Property LKActivityLevelModel As LKActivityLevelModel Implements ILKActivityLevelViewModel.LKActivityLevelModel
      Get
         ' The model is stored in the base class's LKBaseModel, so the cast expects that field to
         ' hold an LKActivityLevelModel.
         Return DirectCast(LKBaseModel, LKActivityLevelModel)
      End Get
         
      Set(ByVal value As LKActivityLevelModel)
         LKBaseModel = value
         RaisePropertyChanged("LKActivityLevelModel")
      End Set
   End Property
            
   Public Overrides ReadOnly Property ID As Guid
      Get
         ' In design mode, or before a model is set, a fixed ID is returned instead of reading the
         ' model.
         If Bootstrapper.IsDesignMode OrElse LKActivityLevelModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            Return LKActivityLevelModel.ID
         End If
      End Get
   End Property
   
   Public ReadOnly Property ActivityLevel_Label As String
      Get
         Dim tmpLabel As String = ""
         ' A label set in user settings wins, and the language string is used only when
         ' UserGetLabelDsc reports no user label.
         If Not UserGetLabelDsc("ActivityLevel", tmpLabel) Then
            tmpLabel = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
         End If
         Return tmpLabel
      End Get
   End Property

   Public ReadOnly Property ActivityLevel_Visible As Boolean
      Get
         Dim ReturnFlag As Boolean
         ' Hide gives False, Show and Notspecified give True, and any other enum value gives
         ' False.
         Select Case UserCodeCheckVisibility("ActivityLevel")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               ReturnFlag = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               ReturnFlag = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               ReturnFlag = True
            Case Else
               ReturnFlag = False
         End Select
         Return ReturnFlag
      End Get
   End Property
   Public ReadOnly Property ActivityLevelDsc As String Implements ILKActivityLevelViewModel.ActivityLevelDsc
      Get
         If Bootstrapper.IsDesignMode OrElse LKActivityLevelModel Is Nothing Then
            Return "(ActivityLevelDsc Value)"
         Else
            Return LKActivityLevelModel.ActivityLevelDsc
         End If
      End Get
   End Property
   
   Public ReadOnly Property ActivityLevelDsc_Label As String
      Get
         Dim tmpLabel As String = ""
         If Not UserGetLabelDsc("ActivityLevelDsc", tmpLabel) Then
            tmpLabel = XperiosLanguage.GetLanguageString("ActivityLevelDsc", "Activity Level")
         End If
         Return tmpLabel
      End Get
   End Property

   Public ReadOnly Property ActivityLevelDsc_Visible As Boolean
      Get
         Dim ReturnFlag As Boolean
         Select Case UserCodeCheckVisibility("ActivityLevelDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               ReturnFlag = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               ReturnFlag = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               ' Here Notspecified also depends on content: an empty description hides the field,
               ' while the design-mode placeholder text keeps it visible.
               If ActivityLevelDsc = "" Then
                  ReturnFlag = False
               Else
                  ReturnFlag = True
               End If
            Case Else
               ReturnFlag = False
         End Select
         Return ReturnFlag
      End Get
   End Property
   
   Public Overrides ReadOnly Property Archive As Boolean
      Get
         ' Items without a model count as not archived, so VMFilteredLK keeps them even when
         ' archived items are excluded.
         If Bootstrapper.IsDesignMode OrElse LKActivityLevelModel Is Nothing Then
            Return False
         Else
            Return LKActivityLevelModel.Archive
         End If
      End Get
   End Property
   
   Public ReadOnly Property Archive_Label As String
      Get
         Dim tmpLabel As String = ""
         If Not UserGetLabelDsc("Archive", tmpLabel) Then
            tmpLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
         End If
         Return tmpLabel
      End Get
   End Property

   Public ReadOnly Property Archive_Visible As Boolean
      Get
         Dim ReturnFlag As Boolean
         Select Case UserCodeCheckVisibility("Archive")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               ReturnFlag = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               ReturnFlag = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               ReturnFlag = True
            Case Else
               ReturnFlag = False
         End Select
         Return ReturnFlag
      End Get
   End Property
   
   Public Overrides ReadOnly Property DisplayName As String
      Get
         Dim tmpDisplayName As String = GetDisplayName()
         ' An empty result from GetDisplayName falls back to the description, so a user-defined
         ' display name takes precedence.
         If tmpDisplayName = "" Then
            tmpDisplayName = ActivityLevelDsc
         End If
                     
         Return tmpDisplayName
      End Get
   End Property      
   
   Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
      ' Fetches only when no model is held, so repeated calls on a loaded item make no server
      ' request.
      If LKActivityLevelModel Is Nothing Then
         Dim DP = New ActivityLevelProxy()
         ' The ID argument is used because the ID property returns only the fixed placeholder
         ' until a model is set.
         Dim ServerReply As ServerLKModelReplyContext(Of LKActivityLevelModel) = Await DP.ActivityLevelLookupItemAsync(ID)
         If Not ServerReply.Success Then
            ' On failure the model stays Nothing and the server's reply is returned in converted
            ' form.
            Return ServerReply.ToServerReplyContext()
         End If
         LKActivityLevelModel = ServerReply.Model
      End If
      ' A new ServerReplyContext is returned both when the model was already present and after a
      ' successful load.
      Return New ServerReplyContext()
   End Function

End Class
