' Loads teacher DBS check rows from a TeacherProxy into a list of item view models, and gives a
' grid its column captions, visibility flags and the Excel export state of IExcelViewModel. Each
' of the three Get…Async methods awaits one proxy query and passes the reply to LoadListAsync. On
' a successful reply, LoadListAsync wraps every model through Add, initialises it, and raises a
' change for VmList. It then refreshes the collection so the last record is current.
Imports System.Collections.Generic
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports VelneNor

Public Class Teacher_SelectTeacherDBSInfoViewModelCollection
   Inherits ListBaseViewModelCollection(Of Teacher_SelectTeacherDBSInfoViewModel)
   Implements IExcelViewModel

   Private m_ShowContactName As Boolean
   Private m_ShowDBSTracking As Boolean
   Private m_CurrentExportRecord As Integer
   Private m_DataGridUID As String
   ''' <summary>
   ''' The toolbar is refreshed before the base class handles the new current item, and the base
   ''' result is returned unchanged.
   ''' </summary>
   Public Overrides Async Function CurrentListViewModelChangedAsync(ByVal Value As Teacher_SelectTeacherDBSInfoViewModel) As Task(Of Boolean)
       Me.ToolbarCoordinator.RefreshToolbarOnce()
       Return Await MyBase.CurrentListViewModelChangedAsync(Value)

   End Function

   ''' <summary>
   ''' Wraps one server model in a new item view model, passing this collection and True to its
   ''' constructor. LoadListAsync calls it once per returned row.
   ''' </summary>
   Public Function Add(Teacher_SelectTeacherDBSInfoModel As Teacher_SelectTeacherDBSInfoModel) As Teacher_SelectTeacherDBSInfoViewModel
      Return New Teacher_SelectTeacherDBSInfoViewModel(Me, True) With {.ItemModel = Teacher_SelectTeacherDBSInfoModel}
   End Function

   ''' <summary>
   ''' This constructor sets IsDependancyViewModel to False. The other constructor sets the root,
   ''' the parent and ComplexViewModel instead. Both end by calling InitialiseViewModel.
   ''' </summary>
   Public Sub New()
      Me.IsDependancyViewModel = False

      Me.InitialiseViewModel()

   End Sub

   Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
      MyBase.New()
      Me.SetRootViewModel(RootViewModel)
      Me.ParentViewModel = ParentViewModel
      Me.ComplexViewModel = False

      Me.InitialiseViewModel()

   End Sub

   Public Property ShowContactName As Boolean
      Get
         Return Me.m_ShowContactName
      End Get
      Set(value As Boolean)

         ' The caller is notified only when ChangePropertyValue reports that the stored value
         ' actually changed, so setting the same value raises nothing.
         If MyBase.ChangePropertyValue(Me.m_ShowContactName, value, "") Then
            Me.RaisePropertyChanged("ShowContactName")
         End If

      End Set
   End Property

   Public Property ShowDBSTracking As Boolean
      Get
         Return Me.m_ShowDBSTracking
      End Get
      Set(value As Boolean)

         If MyBase.ChangePropertyValue(Me.m_ShowDBSTracking, value, "") Then
            Me.RaisePropertyChanged("ShowDBSTracking")
         End If

      End Set
   End Property

   ''' <summary>
   ''' The ContactName column is captioned "Venue", not "Contact Name".
   ''' </summary>
   Public ReadOnly Property ContactName_ColLabel As String
      Get
         Return "Venue"
      End Get
   End Property

   Public ReadOnly Property FirstName_ColLabel As String
      Get
         Return "First Name"
      End Get
   End Property

   Public ReadOnly Property LastName_ColLabel As String
      Get
         Return "Last Name"
      End Get
   End Property

   Public ReadOnly Property WorkEmail_ColLabel As String
      Get
         Return "Work Email"
      End Get
   End Property

   Public ReadOnly Property Mobile1_ColLabel As String
      Get
         Return "Mobile"
      End Get
   End Property

       Public ReadOnly Property DfEENo_ColLabel As String
           Get
               Return "Ref ID"
           End Get
       End Property

       Public ReadOnly Property DBSCheckRef_ColLabel As String
           Get
               Return "Check Ref"
           End Get
       End Property

       Public ReadOnly Property DBSCheck_ColLabel As String
           Get
               Return "Checked"
           End Get
       End Property

       Public ReadOnly Property DBSFormSentToContactDate_ColLabel As String
           Get
               Return "Sent to Teacher"
           End Get
       End Property

       Public ReadOnly Property DBSFormReturnedFromContactDate_ColLabel As String
           Get
               Return "Form Returned"
           End Get
       End Property

       Public ReadOnly Property DBSCheckSubmit_ColLabel As String
           Get
               Return "Check Submitted"
           End Get
       End Property
   Public Async Function GetItemsAsync(VenueContactID As System.Guid, AcademicYear As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Teacher_SelectTeacherDBSInfoModel))
     ' Only this query passes UseMaster into the proxy. The lookup queries use the proxy's
     ' parameterless constructor.
     Dim Proxy As TeacherProxy = New TeacherProxy(Me.UseMaster, False)
     Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Teacher_SelectTeacherDBSInfoModel) = Await Proxy.SelectTeacherDBSInfoAsync(VenueContactID, AcademicYear)
     Await Me.LoadListAsync(ServerReply)
     Return ServerReply

   End Function

   Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Teacher_SelectTeacherDBSInfoModel)) As Task

     ' When the reply fails, the existing rows stay in VmList. RefreshCollectionList below still
     ' runs, so the current record is moved to the last row either way.
     If ServerReply.Success Then
        Me.VmList.Clear()

        ' Items are initialised one at a time, because each InitialiseDataloadAsync is awaited
        ' before the next model is wrapped.
        For Each item As Teacher_SelectTeacherDBSInfoModel In ServerReply.ModelList
           Dim ItemViewModel As Teacher_SelectTeacherDBSInfoViewModel = Me.Add(item)
           Await ItemViewModel.InitialiseDataloadAsync()
        Next
        RaisePropertyChanged("VmList")

     End If

     Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastRecord)

   End Function

   ''' <summary>
   ''' Takes no venue or year filter and loads the result into the same list that GetItemsAsync
   ''' fills, replacing its rows on success.
   ''' </summary>
   Public Async Function GetLookupItemsAsync() As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Teacher_SelectTeacherDBSInfoModel))
     Dim Proxy As TeacherProxy = New TeacherProxy()
     Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Teacher_SelectTeacherDBSInfoModel) = Await Proxy.SelectLookupTeacherDBSInfoAsync()
     Await Me.LoadListAsync(ServerReply)
     Return ServerReply

   End Function

   ''' <summary>
   ''' Loads the venue and academic-year lookup into this list and returns the raw reply, so the
   ''' caller can inspect Success.
   ''' </summary>
   Public Async Function GetLookupForVenueItemsAsync(VenueContactID As System.Guid, AcademicYear As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Teacher_SelectTeacherDBSInfoModel))
     Dim Proxy As TeacherProxy = New TeacherProxy()
     Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Teacher_SelectTeacherDBSInfoModel) = Await Proxy.SelectLookupTeacherDBSInfoForVenueAsync(VenueContactID, AcademicYear)
     Await Me.LoadListAsync(ServerReply)
     Return ServerReply

   End Function
   ''' <summary>
   ''' Tracks the row the Excel export has reached. Like the other setters, it raises a change only
   ''' on a real value change.
   ''' </summary>
   Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
       Get
           Return Me.m_CurrentExportRecord
       End Get
       Set(ByVal value As Integer)

           If MyBase.ChangePropertyValue(Me.m_CurrentExportRecord, value, "") Then
               Me.RaisePropertyChanged("CurrentExportRecord")
           End If

       End Set
   End Property
   ''' <summary>
   ''' Identifies the grid bound to this collection for export.
   ''' </summary>
   Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
       Get
           Return Me.m_DataGridUID
       End Get
       Set(ByVal value As String)

           If MyBase.ChangePropertyValue(Me.m_DataGridUID, value, "") Then
               Me.RaisePropertyChanged("DataGridUID")
           End If

       End Set
   End Property

   ''' <summary>
   ''' Being Private, this property can be reached only through the IExcelViewModel interface, not
   ''' through this class directly.
   ''' </summary>
   Private Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction

End Class
