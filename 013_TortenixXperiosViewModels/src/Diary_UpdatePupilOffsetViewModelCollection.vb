' Runs the diary proxy's pupil-offset update for one diary and presents the returned rows as item
' view models. GetItemsAsync sends DiaryID and PupilOffset through DiaryProxy and hands the reply
' to LoadListAsync. On success, LoadListAsync replaces the whole list, attaching and initialising
' one item view model per returned model. The collection also supplies a column label for the
' Result field.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Summary : Update Diary 'PupilOffset'
''' </summary>
Public Class Diary_UpdatePupilOffsetViewModelCollection
   Inherits ListBaseViewModelCollection(Of Diary_UpdatePupilOffsetViewModel)

#Region " Constructors "

   ''' <summary>
   '''  Create a new instance of a view model
   ''' </summary>
   Public Sub New()

      MyBase.New()

      Me.IsDependancyViewModel = False

      Call Me.InitialiseViewModel()

   End Sub

   ''' <summary>
   ''' Create a new instance of a view model collection with a parent assigned
   ''' to it
   ''' </summary>
   ''' <param name="RootViewModel"></param>
   ''' <param name="ParentViewModel"></param>
   Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                  ByVal ParentViewModel As IUpdateableViewModel)

      Call MyBase.SetRootViewModel(RootViewModel)

      Me.ParentViewModel = ParentViewModel

      MyBase.ComplexViewModel = False

      Call Me.InitialiseViewModel()

   End Sub

#End Region

#Region " Collection Functions "

   Public Function Add(ByVal Diary_UpdatePupilOffsetModel As Tortenix.Xperios.Models.Diary_UpdatePupilOffsetModel) As Diary_UpdatePupilOffsetViewModel

      ' True makes the item add itself to VmList on construction; the model is set afterwards and
      ' no data-load initialisation is run.
      Dim ViewModel As New Diary_UpdatePupilOffsetViewModel(Me, True)

      ViewModel.ItemModel = Diary_UpdatePupilOffsetModel

      Return ViewModel

   End Function

#End Region

#Region " Col Labels (From Z_CORELABEL) "

   Public ReadOnly Property Result_ColLabel As String
      Get

         Dim Label As String = ""

         If Not Me.UserGetLabelDsc("Result", Label) Then
            Label = GetLanguageString("Result", "Result")
         End If

         Return Label

      End Get
   End Property

#End Region

#Region " Collection Functions "

   Public Async Function GetItemsAsync(ByVal DiaryID As System.Guid,
                                       ByVal PupilOffset As Integer) As Task(Of ServerModelListReplyContext(Of Diary_UpdatePupilOffsetModel))

      ' The reply is returned after loading, so callers can check Success.
      Dim ServerReply = Await New DiaryProxy(Me.UseMaster, False).UpdatePupilOffsetAsync(DiaryID,PupilOffset).ConfigureAwait(False)

      Await Me.LoadListAsync(ServerReply).ConfigureAwait(False)

      Return ServerReply

   End Function

   Private Async Function LoadListAsync(
                              ByVal ServerReply As ServerModelListReplyContext(Of Diary_UpdatePupilOffsetModel)) As Task

      ' A failed reply keeps the current items, and the list refresh below still runs.
      If ServerReply.Success Then

         ' There is no ClearList option here: every successful call discards the existing items
         ' before adding the reply's rows.
         Me.VmList.Clear()

         For Each ItemModel In ServerReply.ModelList
            Dim result = Await (New Diary_UpdatePupilOffsetViewModel(Me, True) _
                                    With {.ItemModel = ItemModel}).InitialiseDataloadAsync().ConfigureAwait(False)
         Next

         Me.RaisePropertyChanged("VmList")

      End If

      ' The current record is reset after every call, whether or not it succeeded.
      Call Me.RefreshCollectionList(SetCurrentRecordEnum.Reset)

   End Function

#End Region


End Class
