' Loads task-result lookup records through a data proxy, wraps each record in a per-item view
' model, and exposes a filtered, size-limited sequence for lookup lists. LoadLookupItemsAsync
' replaces vmLK with a fresh collection whose items point back through ParentCollection. It then
' raises a change for vmFilteredLK and picks a default item through SetSelected. vmFilteredLK
' prefers the base class's GetFilteredLKList result; otherwise it prefix-matches TaskResultDsc
' against LKFilter. Both paths drop archived rows unless EnsembleViewModel.IncludeArchive is set
' and stop at EnsembleViewModel.LookupTakeNo items. Each item reads its values from the wrapped
' model and pairs each field with label and visibility properties driven by per-user settings.
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models.Interfaces

''' <summary>
''' Holds the loaded task-result lookup items and decides which of them a lookup list shows and
''' which one is current.
''' </summary>
Public Class LKTaskResultViewModelCollection
  Inherits LKBaseViewModelCollection

  ''' <summary>
  ''' Returns Nothing when no list is loaded or when anything inside the Try throws. The base-filter
  ''' path returns a deferred query that is re-evaluated on each enumeration, while the prefix path
  ''' returns a materialised list.
  ''' </summary>
  Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKTaskResultViewModel)
    Get
      If vmLK Is Nothing Then Return Nothing
      Try


        'Check if I need to take only the permitted number of items for performance
        Dim Result As IEnumerable(Of LKTaskResultViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKTaskResultViewModel))


        ' When the base filtering supplies a sequence, LKFilter is not applied here; only the
        ' archive rule and the item cap are.
        If Result IsNot Nothing Then

          If EnsembleViewModel.IncludeArchive Then
            Return (From LK In Result
                    Take EnsembleViewModel.LookupTakeNo
                    )
          Else
            Return (From LK In Result
                    Where Not LK.Archive
                    Take EnsembleViewModel.LookupTakeNo
           )
          End If
        Else
          If EnsembleViewModel.IncludeArchive Then
            Return (From LK In vmLK
                    Where LK.TaskResultDsc.ToLower.StartsWith(LKFilter.ToLower)
                    Take EnsembleViewModel.LookupTakeNo
                    ).ToList()
          Else
            Return (From LK In vmLK
                    Where LK.TaskResultDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso LK.Archive = False
                    Take EnsembleViewModel.LookupTakeNo
           ).ToList()


          End If
        End If
      Catch ex As Exception

        Return Nothing
      End Try
    End Get
  End Property

  ''' <summary>
  ''' The setter detaches ListChanged from the old collection before attaching it to the new one, so
  ''' a replaced collection stops raising into this object and handlers never stack. It only
  ''' announces vmLK, so callers must raise vmFilteredLK themselves, as LoadLookupItemsAsync does.
  ''' </summary>
  Public Overloads Property vmLK As Collections.ObjectModel.ObservableCollection(Of LKTaskResultViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As Collections.ObjectModel.ObservableCollection(Of LKTaskResultViewModel))
      If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("vmLK")
    End Set
  End Property
  Private m_vmLK As Collections.ObjectModel.ObservableCollection(Of LKTaskResultViewModel)

  Private Sub ListChanged(sender As Object, e As EventArgs)

  End Sub
  ''' <summary>
  ''' Index refers to a position in vmFilteredLK, not in vmLK. An out-of-range index sets
  ''' CurrentLKModel to Nothing through ElementAtOrDefault.
  ''' </summary>
  Public Sub SetSelected(Index As Integer)
    ' -1 means "pick a default": the first item that is shown and not archived.
    If Index = -1 Then
      CurrentLKModel = (From LK In vmFilteredLK
                        Where LK.ShowItem = True And LK.Archive = False).FirstOrDefault
    Else
      CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
    End If
  End Sub
  ''' <summary>
  ''' Searches the full vmLK rather than the filtered view, so items hidden by the current filter
  ''' are refreshed too. An unknown ID does nothing, and with duplicate IDs only the first match is
  ''' refreshed.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    If vmLK Is Nothing Then Return
    Dim Item = (From LK In vmLK
                Where LK.ID = ID).FirstOrDefault
    If Item IsNot Nothing Then Item.LookupChanged()
  End Sub

  ''' <summary>
  ''' The reply is returned unchanged in both branches, so callers check Success themselves.
  ''' Predicate and UseMaster are passed straight to the proxy.
  ''' </summary>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim NDS As New DataProxy.TaskResultProxy
    Dim reply = Await NDS.TaskResultLookupAsync(Predicate, UseMaster)
    If reply.Success = False Then
      ' A failed load still installs an empty collection, so the Count check below and any
      ' bindings never see Nothing.
      vmLK = New Collections.ObjectModel.ObservableCollection(Of LKTaskResultViewModel)
    Else
      vmLK = New Collections.ObjectModel.ObservableCollection(Of LKTaskResultViewModel)
      ' Items are added after vmLK is assigned, so each Add raises CollectionChanged into
      ' ListChanged. ParentCollection = Me gives each item a route back to this collection.
      For Each Model In reply.ModelList
        vmLK.Add(New LKTaskResultViewModel With {.LKTaskResultModel = Model, .ParentCollection = Me})
      Next
    End If
    ' Raised only after the list is filled, so bound views re-read the complete filtered set once.
    RaisePropertyChanged("vmFilteredLK")
    ' Selection runs only when something was loaded, so an empty or failed load leaves
    ' CurrentLKModel as it was.
    If vmLK.Count > 0 Then SetSelected(-1)
    Return reply
  End Function


End Class
''' <summary>
''' Wraps one task-result model. Every value property returns a fixed placeholder when in design
''' mode or when no model is set, so designers and not-yet-loaded items render without null checks.
''' </summary>
Public Class LKTaskResultViewModel
  Inherits LKBaseViewModel
  Implements ILKTaskResultViewModel
#Region "Model"
  Public Property LKTaskResultModel As Models.LKTaskResultModel Implements ILKTaskResultViewModel.LKTaskResultModel

#End Region
#Region "ViewModel Properties"
  Public Overrides ReadOnly Property ID As Guid
    Get
      If isDesignMode OrElse LKTaskResultModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKTaskResultModel.ID
    End Get
  End Property

#Region "LKTaskResult"

  ''' <summary>
  ''' A per-user label from UserGetLabelDsc wins, and Result is returned as that call left it. When
  ''' the call returns False, the localised string with the English text as default is used. Every
  ''' other _Label property follows this pattern.
  ''' </summary>
  Public ReadOnly Property TaskResult_Label As String
    Get
      Dim Result = ""
      If UserGetLabelDsc("TaskResult", Result) = False Then
        Result = GetLanguageString("TaskResult", "Task Result")
      End If

      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Readonly still counts as visible; only Invisible and unrecognised settings hide the field. The
  ''' other _Visible properties follow this pattern unless noted.
  ''' </summary>
  Public ReadOnly Property TaskResult_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TaskResult")
        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

#Region "TaskResultDsc"
  Public ReadOnly Property TaskResultDsc As String Implements ILKTaskResultViewModel.TaskResultDsc
    Get
      If isDesignMode OrElse LKTaskResultModel Is Nothing Then Return "(TaskResultDsc Value)"
      Return LKTaskResultModel.TaskResultDsc
    End Get
  End Property

  Public ReadOnly Property TaskResultDsc_Label As String
    Get
      Dim Result = ""
      If UserGetLabelDsc("TaskResultDsc", Result) = False Then
        Result = GetLanguageString("TaskResultDsc", "Task Result")
      End If

      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Unlike the Boolean fields, a Visible setting still hides an empty description. Readonly shows
  ''' it even when empty, so an item whose description is "" is visible under Readonly but hidden
  ''' under Visible.
  ''' </summary>
  Public ReadOnly Property TaskResultDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TaskResultDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          If TaskResultDsc = "" Then Return False Else Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

#Region "Colour"
  Public ReadOnly Property Colour As String Implements ILKTaskResultViewModel.Colour
    Get
      If isDesignMode OrElse LKTaskResultModel Is Nothing Then Return "(Colour Value)"
      Return LKTaskResultModel.Colour
    End Get
  End Property

  Public ReadOnly Property Colour_Label As String
    Get
      Dim Result = ""
      If UserGetLabelDsc("Colour", Result) = False Then
        Result = GetLanguageString("Colour", "Colour")
      End If

      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Same empty-value rule as TaskResultDsc_Visible: Visible hides an empty Colour.
  ''' </summary>
  Public ReadOnly Property Colour_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Colour")
        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          If Colour = "" Then Return False Else Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

#Region "PayTeacher"
  Public ReadOnly Property PayTeacher As Boolean Implements ILKTaskResultViewModel.PayTeacher
    Get
      If isDesignMode OrElse LKTaskResultModel Is Nothing Then Return False
      Return LKTaskResultModel.PayTeacher
    End Get
  End Property

  Public ReadOnly Property PayTeacher_Label As String
    Get
      Dim Result = ""
      If UserGetLabelDsc("PayTeacher", Result) = False Then
        Result = GetLanguageString("PayTeacher", "Pay Teacher")
      End If

      Return Result
    End Get
  End Property

  Public ReadOnly Property PayTeacher_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

#Region "ChargeCustomer"
  Public ReadOnly Property ChargeCustomer As Boolean Implements ILKTaskResultViewModel.ChargeCustomer
    Get
      If isDesignMode OrElse LKTaskResultModel Is Nothing Then Return False
      Return LKTaskResultModel.ChargeCustomer
    End Get
  End Property

  Public ReadOnly Property ChargeCustomer_Label As String
    Get
      Dim Result = ""
      If UserGetLabelDsc("ChargeCustomer", Result) = False Then
        Result = GetLanguageString("ChargeCustomer", "Charge Customer")
      End If

      Return Result
    End Get
  End Property

  Public ReadOnly Property ChargeCustomer_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ChargeCustomer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

#Region "MakeupRequired"
  Public ReadOnly Property MakeupRequired As Boolean Implements ILKTaskResultViewModel.MakeupRequired
    Get
      If isDesignMode OrElse LKTaskResultModel Is Nothing Then Return False
      Return LKTaskResultModel.MakeupRequired
    End Get
  End Property

  Public ReadOnly Property MakeupRequired_Label As String
    Get
      Dim Result = ""
      If UserGetLabelDsc("MakeupRequired", Result) = False Then
        Result = GetLanguageString("MakeupRequired", "Makeup Required")
      End If

      Return Result
    End Get
  End Property

  Public ReadOnly Property MakeupRequired_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("MakeupRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

#Region "Archive"
  ''' <summary>
  ''' Read by vmFilteredLK and SetSelected to drop archived rows. An item without a model counts as
  ''' not archived and so stays in the filtered list.
  ''' </summary>
  Public Overrides ReadOnly Property Archive As Boolean
    Get
      If isDesignMode OrElse LKTaskResultModel Is Nothing Then Return False
      Return LKTaskResultModel.Archive
    End Get
  End Property

  Public ReadOnly Property Archive_Label As String
    Get
      Dim Result = ""
      If UserGetLabelDsc("Archive", Result) = False Then
        Result = GetLanguageString("Archive", "Archive")
      End If

      Return Result
    End Get
  End Property

  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

#Region "ColourHex"
  Public ReadOnly Property ColourHex As String Implements ILKTaskResultViewModel.ColourHex
    Get
      If isDesignMode OrElse LKTaskResultModel Is Nothing Then Return "(ColourHex Value)"
      Return LKTaskResultModel.ColourHex
    End Get
  End Property

  Public ReadOnly Property ColourHex_Label As String
    Get
      Dim Result = ""
      If UserGetLabelDsc("ColourHex", Result) = False Then
        Result = GetLanguageString("ColourHex", "Colour Hex")
      End If

      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Same empty-value rule: Visible hides an empty ColourHex.
  ''' </summary>
  Public ReadOnly Property ColourHex_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ColourHex")
        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          If ColourHex = "" Then Return False Else Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

#Region "AvailableOnline"
  Public ReadOnly Property AvailableOnline As Boolean Implements ILKTaskResultViewModel.AvailableOnline
    Get
      If isDesignMode OrElse LKTaskResultModel Is Nothing Then Return False
      Return LKTaskResultModel.AvailableOnline
    End Get
  End Property

  Public ReadOnly Property AvailableOnline_Label As String
    Get
      Dim Result = ""
      If UserGetLabelDsc("AvailableOnline", Result) = False Then
        Result = GetLanguageString("AvailableOnline", "Available Online")
      End If

      Return Result
    End Get
  End Property

  Public ReadOnly Property AvailableOnline_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AvailableOnline")
        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region


  ''' <summary>
  ''' A non-empty result from GetAbbrv wins. Otherwise the abbreviation is derived from DisplayName,
  ''' which can itself fall back to TaskResultDsc, so an item with neither override is abbreviated
  ''' from its description.
  ''' </summary>
  Public Overrides ReadOnly Property AbbrvDsc As String
    Get
      Dim Result = GetAbbrv()

      If Result = "" Then Result = CoreFunctions.GetAbbreviation(DisplayName)
      Return Result

    End Get
  End Property


  ''' <summary>
  ''' The value from GetDisplayName wins when non-empty; otherwise the task-result description is
  ''' shown.
  ''' </summary>
  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim Result As String = GetDisplayName()
      If Result = "" Then Result = TaskResultDsc
      Return Result
    End Get
  End Property


#End Region
#Region "Methods"


  ''' <summary>
  ''' Fetches one record by ID and replaces the wrapped model only on success; a failed fetch leaves
  ''' the current model in place. On success a new ServerReplyContext is returned rather than the
  ''' proxy's reply, while failures return the proxy reply converted through ToServerReplyContext.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim NDS As New DataProxy.TaskResultProxy
    Dim reply = Await NDS.TaskResultLookupItemAsync(ID, False)
    If reply.Success = False Then
      Return reply.ToServerReplyContext
    Else
      LKTaskResultModel = reply.Model
    End If
    Return New ServerReplyContext

  End Function


#End Region

End Class
