' Wraps vision observation lookup records for display. The collection loads models through
' VisionObservationProxy, wraps each in an item view model linked back to it, and exposes a
' filtered, capped view that drives selection. Item view models expose the description and archive
' flag, each with a label and a visibility flag. Loading must come first: it replaces vmLK,
' announces vmFilteredLK and selects a default item, and filtering and SetSelected both read that
' list.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Public Class LKVisionObservationViewModelCollection
  Inherits LKBaseViewModelCollection

  ''' <summary>
  ''' Uses GetFilteredLKList when it returns a list; otherwise it keeps items whose description
  ''' starts with LKFilter, ignoring case. For example, filter "ab" keeps "Abc" but not "xab".
  ''' Archived items are dropped unless IncludeArchive is set, and the result is cut to
  ''' LookupTakeNo. Returns Nothing when vmLK is Nothing or building the query throws.
  ''' </summary>
  Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKVisionObservationViewModel)
    Get
      If vmLK Is Nothing Then Return Nothing
      Try
        Dim lvmLK As IEnumerable(Of LKVisionObservationViewModel) = GetFilteredLKList()
        If lvmLK IsNot Nothing Then
          If EnsembleViewModel.IncludeArchive Then
            Return lvmLK.Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return lvmLK.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
          End If
        Else
          If EnsembleViewModel.IncludeArchive Then
            Return (From x In vmLK
                    Where x.VisionObservationDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return (From x In vmLK
                    Where x.VisionObservationDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
          End If
        End If
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property
  Public Property vmLK As ObservableCollection(Of LKVisionObservationViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKVisionObservationViewModel))
      ' Unhooks the old list before the swap so a replaced collection no longer raises ListChanged
      ' on this object.
      If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("vmLK")
    End Set
  End Property
  Private m_vmLK As ObservableCollection(Of LKVisionObservationViewModel)

  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub

  ''' <summary>
  ''' Index counts positions in the filtered view, not in vmLK. -1 picks the first item that is
  ''' shown and not archived, or Nothing if none matches.
  ''' </summary>
  Public Sub SetSelected(Index As Integer)
    If Index = -1 Then
      Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
    Else
      Me.CurrentLKModel = vmFilteredLK(Index)
    End If

  End Sub
  ''' <summary>
  ''' Looks the item up in the full list rather than the filtered view, then has it raise its own
  ''' change notifications.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim lvmLK = (From LK In vmLK
                 Where LK.ID = ID).FirstOrDefault
    lvmLK.LookupChanged("")
  End Sub



  ''' <summary>
  ''' vmLK is replaced on success and on failure alike, so no items from an earlier load survive. A
  ''' failed reply leaves an empty list. The reply is returned so callers can check Success.
  ''' </summary>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim proxy As New VisionObservationProxy
    Dim SRC = Await proxy.VisionObservationLookupAsync(Predicate, UseMaster)

    If SRC.Success Then
      vmLK = New ObservableCollection(Of LKVisionObservationViewModel)
      For Each mLK In SRC.ModelList
        ' ParentCollection gives each item a link back to this collection.
        vmLK.Add(New LKVisionObservationViewModel() With {.LKVisionObservationModel = mLK,
                                                  .ParentCollection = Me})
      Next
    Else
      vmLK = New ObservableCollection(Of LKVisionObservationViewModel)
    End If

    RaisePropertyChanged("vmFilteredLK")
    ' A default selection is made only when at least one item was loaded.
    If vmLK.Count > 0 Then SetSelected(-1)
    Return SRC
  End Function

End Class
''' <summary>
''' Wraps one LKVisionObservationModel. In design mode, or when no model is set, ID, description and
''' archive return placeholder values instead of reading the model.
''' </summary>
Public Class LKVisionObservationViewModel
  Inherits LKBaseViewModel
  Implements ILKVisionObservationViewModel

  Public Overrides ReadOnly Property ID As Guid
    Get
      If Bootstrapper.isDesignMode OrElse LKVisionObservationModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKVisionObservationModel.ID
    End Get
  End Property


  Public Property LKVisionObservationModel As LKVisionObservationModel Implements ILKVisionObservationViewModel.LKVisionObservationModel
  Public ReadOnly Property VisionObservation_Label As String
    Get
      Dim Label As String = ""
      ' A user-configured label takes precedence. Otherwise the language string is used, with the
      ' English text as its default.
      If Not UserGetLabelDsc("VisionObservation", Label) Then
        Label = Language.GetLanguageString("VisionObservation", "Vision Observation")
      End If
      Return Label
    End Get
  End Property
  Public ReadOnly Property VisionObservation_Visible As Boolean
    Get
      ' Hidden maps to False. Visible and VisibleConditional both map to True.
      Select Case MyBase.UserCodeCheckVisibility("VisionObservation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditional
          Return True
      End Select
    End Get
  End Property
  Public ReadOnly Property VisionObservationDsc As String Implements ILKVisionObservationViewModel.VisionObservationDsc
    Get
      If Bootstrapper.isDesignMode OrElse LKVisionObservationModel Is Nothing Then Return "(VisionObservationDsc Value)"
      Return LKVisionObservationModel.VisionObservationDsc
    End Get
  End Property
  Public ReadOnly Property VisionObservationDsc_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("VisionObservationDsc", Label) Then
        Label = Language.GetLanguageString("VisionObservationDsc", "Vision Observation")
      End If
      Return Label
    End Get
  End Property
  Public ReadOnly Property VisionObservationDsc_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("VisionObservationDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditional
          ' In the conditional case the field is shown only when the description is not empty.
          If VisionObservationDsc = "" Then Return False Else Return True
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property Archive As Boolean
    Get
      ' Nothing converts to False for a Boolean, so design mode and a missing model read as not
      ' archived.
      If Bootstrapper.isDesignMode OrElse LKVisionObservationModel Is Nothing Then Return Nothing
      Return LKVisionObservationModel.Archive
    End Get
  End Property
  Public ReadOnly Property Archive_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("Archive", Label) Then
        Label = Language.GetLanguageString("Archive", "Archive")
      End If
      Return Label
    End Get
  End Property
  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditional
          Return True
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property AbbrvDsc As String
    Get
      Dim Abbreviation = GetAbbrv()
      ' Falls back to an abbreviation built from DisplayName, which may itself be the description.
      If Abbreviation = "" Then Return CoreFunctions.GetAbbreviation(DisplayName)
      Return Abbreviation
    End Get
  End Property
  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim lDisplayName = GetDisplayName()
      ' An empty configured display name falls back to the description.
      If lDisplayName = "" Then lDisplayName = VisionObservationDsc
      Return lDisplayName
    End Get
  End Property


  ''' <summary>
  ''' On failure, returns the server's reply converted to a ServerReplyContext and leaves the
  ''' current model in place. On success, it replaces the model and returns a new
  ''' ServerReplyContext.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim Proxy As New VisionObservationProxy
    Dim SRC = Await Proxy.VisionObservationLookupItemAsync(ID, False)
    If Not SRC.Success Then Return SRC.ToServerReplyContext
    LKVisionObservationModel = SRC.Model
    Return New ServerReplyContext
  End Function

End Class
