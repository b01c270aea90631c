' Holds the processed-claim rows for one pay-processed date, supplies localised column headings,
' and exposes export state for spreadsheet output. GetItemsAsync sends the chosen date to the
' pay-claim proxy, then LoadListAsync rebuilds VmList from a successful reply and refreshes the
' list to its first record. The column label properties each look up a language string keyed by
' the property name, with English text as the fallback. CurrentExportRecord and DataGridUID are
' backing-field properties that notify only when the value actually changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Public Class TeacherPayClaim_SelectProcessedClaimsViewModelCollection
  Inherits ListBaseViewModelCollection(Of TeacherPayClaim_SelectProcessedClaimsViewModel)
  Implements IExcelViewModel

#Region "Constructors"
  Public Sub New()

    IsDependancyViewModel = False
    InitialiseViewModel()

  End Sub


  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)

    Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.ComplexViewModel = False
    InitialiseViewModel()

  End Sub

#End Region

  Public Function Add(TeacherPayClaim_SelectProcessedClaimsModel As TeacherPayClaim_SelectProcessedClaimsModel) _
                      As TeacherPayClaim_SelectProcessedClaimsViewModel

    ' Passing True attaches the row, so its constructor adds it to VmList before ItemModel is
    ' assigned.
    Dim vm As New TeacherPayClaim_SelectProcessedClaimsViewModel(Me, True) With {
        .ItemModel = TeacherPayClaim_SelectProcessedClaimsModel
    }
    Return vm
  End Function

  Public ReadOnly Property FirstName_ColLabel As String
    Get
      ' Every column label in this class follows the same pattern: the language string is keyed by
      ' the property's own name, and the English heading is used when no translation is found.
      Return XperiosLanguage.GetLanguageString("FirstName_ColLabel", "First Name")
    End Get
  End Property

  Public ReadOnly Property LastName_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("LastName_ColLabel", "Last Name")
    End Get
  End Property

  Public ReadOnly Property Duration_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Duration_ColLabel", "Duration")
    End Get
  End Property

  Public ReadOnly Property PayAmount_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("PayAmount_ColLabel", "Pay Amount")
    End Get
  End Property

  Public ReadOnly Property Subject_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Subject_ColLabel", "Subject")
    End Get
  End Property

  Public ReadOnly Property SourceTypeDsc_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("SourceTypeDsc_ColLabel", "Source Type")
    End Get
  End Property

  Public ReadOnly Property StartDateTime_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("StartDateTime_ColLabel", "Start Date Time")
    End Get
  End Property

  Public ReadOnly Property PayReference_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("PayReference_ColLabel", "Pay Reference")
    End Get
  End Property

  Public ReadOnly Property NINumber_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("NINumber_ColLabel", "NI Number")
    End Get
  End Property


  ''' <summary>
  ''' Backing field for the export position reported through IExcelViewModel.
  ''' </summary>
  Private m_CurrentExportRecord As Int32
  Public Property CurrentExportRecord As Int32 Implements IExcelViewModel.CurrentExportRecord
    Get
      Return m_CurrentExportRecord
    End Get
    Set(value As Int32)
      ' ChangePropertyValue returns True only when the stored value differs, so repeated identical
      ' assignments raise no notification.
      If Me.ChangePropertyValue( _
        m_CurrentExportRecord, value, "") Then

        Me.RaisePropertyChanged("CurrentExportRecord")

      End If
    End Set
  End Property

  Private m_DataGridUID As String
  Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
    Get
      Return m_DataGridUID
    End Get
    Set(value As String)
      ' Same change-only notification rule as CurrentExportRecord.
      If Me.ChangePropertyValue( _
        m_DataGridUID, value, "") Then

        Me.RaisePropertyChanged("DataGridUID")

      End If
    End Set
  End Property

  Private Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction
    Get
      Throw New NotImplementedException()
    End Get
    Set(value As Func(Of List(Of Object)))
      Throw New NotImplementedException()
    End Set
  End Property

  Public Async Function GetItemsAsync(PayProcessedDate As DateTime) As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SelectProcessedClaimsModel))

    Dim proxy As TeacherPayClaimProxy

    proxy = New TeacherPayClaimProxy(Me.UseMaster, False)
    ' Only claims for the given processed date are requested; UseMaster is passed straight to the
    ' proxy.
    Dim ServerReply = Await proxy.SelectProcessedClaimsAsync(PayProcessedDate)

    Await LoadListAsync(ServerReply)

    Return ServerReply

  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherPayClaim_SelectProcessedClaimsModel)) _
                       As Task

    ' On failure VmList keeps its previous rows; on success it is cleared and rebuilt in reply
    ' order.
    If ServerReply.Success Then
      Me.VmList.Clear()

      'load data objects into collection
      For Each ItemModel As TeacherPayClaim_SelectProcessedClaimsModel In ServerReply.ModelList
        ' Each new row joins VmList through its constructor, and its data load finishes before the
        ' next row starts.
        Await New TeacherPayClaim_SelectProcessedClaimsViewModel(Me, True) With {.ItemModel = ItemModel}.InitialiseDataloadAsync
      Next

      'load collection properties
      RaisePropertyChanged("VmList")
    End If

    ' This runs for both successful and failed replies, moving the current record to the first
    ' row.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToFirst)

  End Function


End Class
