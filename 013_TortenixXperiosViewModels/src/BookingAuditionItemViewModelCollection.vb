Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' A list of booking audition item view models. When IsDependancyViewModel is True, the lookup
''' lists are read from ParentViewModel by property name and none are loaded here. Otherwise they
''' are held in this class and filled once by LoadLookupsAsync.
''' </summary>
Public Class BookingAuditionItemViewModelCollection 
	Inherits ListBaseViewModelCollection(Of BookingAuditionItemViewModel)
	
#Region "Contructors"
	'Default Constructor - 
	Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
		Me.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.IsDependancyViewModel = IsDependancyViewModel
					
		'Set the values within the base class
		MyBase.ComplexViewModel = False
		' The root, parent and dependency flag are assigned before this call. Keep any new setup
		' assignments above it as well.
		Me.InitialiseViewModel()
	End Sub
#End Region	

#Region " Constants "
	
#End Region
	
#Region " Properties "
'This region contains both constants and database column objects
	
'Constants
	
	
'UIProperties
	Public ReadOnly Property AuditionItem_ColLabel As String
		Get
			Dim Result As String = ""
			' A label set for the user takes priority. Otherwise the language string for the same
			' key is used, with the English text as its default. The other column labels follow
			' the same rule.
			If(Not UserGetLabelDsc("AuditionItem", Result))then Result = XperiosLanguage.GetLanguageString("AuditionItem" _
																						,"Audition Item")
			Return Result
		End Get
	End Property
	
	
	Public ReadOnly Property BookingAuditionItem_ColLabel As String
		Get
			Dim Result As String = ""
			If(Not UserGetLabelDsc("BookingAuditionItem", Result))then Result = XperiosLanguage.GetLanguageString("BookingAuditionItem" _
																						,"Booking Audition Item")
			Return Result
		End Get
	End Property
	
	
	Public ReadOnly Property BookingLineID_ColLabel As String
		Get
			Dim Result As String = ""
			If(Not UserGetLabelDsc("BookingLineID", Result))then Result = XperiosLanguage.GetLanguageString("BookingLineID" _
																						,"Booking Line ID")
			Return Result
		End Get
	End Property
	
	
	Public ReadOnly Property CurrentlyLearningAt_ColLabel As String
		Get
			Dim Result As String = ""
			If(Not UserGetLabelDsc("CurrentlyLearningAt", Result))then Result = XperiosLanguage.GetLanguageString("CurrentlyLearningAt" _
																						,"Currently Learning At")
			Return Result
		End Get
	End Property
	
	
	Public ReadOnly Property CurrentTeacherName_ColLabel As String
		Get
			Dim Result As String = ""
			If(Not UserGetLabelDsc("CurrentTeacherName", Result))then Result = XperiosLanguage.GetLanguageString("CurrentTeacherName" _
																						,"Current Teacher Name")
			Return Result
		End Get
	End Property
	
	
	Public ReadOnly Property ExamBoard_ColLabel As String
		Get
			Dim Result As String = ""
			If(Not UserGetLabelDsc("ExamBoard", Result))then Result = XperiosLanguage.GetLanguageString("ExamBoard" _
																						,"Exam Board")
			Return Result
		End Get
	End Property
	
	
	Public ReadOnly Property ExamBoardGrade_ColLabel As String
		Get
			Dim Result As String = ""
			If(Not UserGetLabelDsc("ExamBoardGrade", Result))then Result = XperiosLanguage.GetLanguageString("ExamBoardGrade" _
																						,"Exam Board Grade")
			Return Result
		End Get
	End Property
	
	
	Public ReadOnly Property ExamBoardGradeCurrentEstimate_ColLabel As String
		Get
			Dim Result As String = ""
			If(Not UserGetLabelDsc("ExamBoardGradeCurrentEstimate", Result))then Result = XperiosLanguage.GetLanguageString("ExamBoardGradeCurrentEstimate" _
																						,"Exam Board Grade Current Estimate")
			Return Result
		End Get
	End Property
	
	
	Public ReadOnly Property ExamYear_ColLabel As String
		Get
			Dim Result As String = ""
			If(Not UserGetLabelDsc("ExamYear", Result))then Result = XperiosLanguage.GetLanguageString("ExamYear" _
																						,"Exam Year")
			Return Result
		End Get
	End Property
	
	
	Public ReadOnly Property Genre_ColLabel As String
		Get
			Dim Result As String = ""
			If(Not UserGetLabelDsc("Genre", Result))then Result = XperiosLanguage.GetLanguageString("Genre" _
																						,"Genre")
			Return Result
		End Get
	End Property
	
	
	Public ReadOnly Property LearningDuration_ColLabel As String
		Get
			Dim Result As String = ""
			If(Not UserGetLabelDsc("LearningDuration", Result))then Result = XperiosLanguage.GetLanguageString("LearningDuration" _
																						,"Learning Duration")
			Return Result
		End Get
	End Property
	
	
	Public ReadOnly Property Subject_ColLabel As String
		Get
			Dim Result As String = ""
			If(Not UserGetLabelDsc("Subject", Result))then Result = XperiosLanguage.GetLanguageString("Subject" _
																						,"Subject")
			Return Result
		End Get
	End Property
	
	
Public Sub IncrementUpdateStages()
	If Not Me.RootViewModel Is Nothing Then
		' Items with no model are not counted. The root stage count rises by one for this whole
		' list, whatever the number of changed items.
		Dim NewItems As Integer = Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelbase.IsAddedOrModifiedOrDeleted).Count
		If NewItems <> 0 then 
			Me.RootViewModel.UpdateStages += 1
		End If
	End If
End Sub	
'Lookup Lists
		
		Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
		Public Property ExamBoardLK() As List(Of LKExamBoardViewModel)
			Get
				If Me.IsDependancyViewModel = True
					' The string must match the parent's property name exactly, because the value
					' is fetched by name.
					Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("ExamBoardLK") 
				Else
					Return m_ExamBoardLK
				End If
			End Get
			Set
				' The setter always stores locally, but while IsDependancyViewModel is True the
				' getter ignores this field and reads from the parent.
				m_ExamBoardLK = Value
			End Set
		End Property
		
		
		Public ReadOnly Property AvailableExamBoardLK() As List(Of LKExamBoardViewModel)
			Get
				If Me.IsDependancyViewModel = True
					Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK") 
				Else
					' The column name given to FilterLookup must match the column this lookup
					' serves.
					Return Me.FilterLookup("ExamBoard", ExamBoardLK)
				End If
			End Get
		End Property
		
		Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
		Public Property ExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
			Get
				If Me.IsDependancyViewModel = True
					Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK") 
				Else
					Return m_ExamBoardGradeLK
				End If
			End Get
			Set
				m_ExamBoardGradeLK = Value
			End Set
		End Property
		
		
		Public ReadOnly Property AvailableExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
			Get
				If Me.IsDependancyViewModel = True
					Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK") 
				Else
					Return Me.FilterLookup("ExamBoardGrade", ExamBoardGradeLK)
				End If
			End Get
		End Property
		
		Private m_GenreLK As List(Of LKGenreViewModel)
		Public Property GenreLK() As List(Of LKGenreViewModel)
			Get
				If Me.IsDependancyViewModel = True
					Return Me.ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("GenreLK") 
				Else
					Return m_GenreLK
				End If
			End Get
			Set
				m_GenreLK = Value
			End Set
		End Property
		
		
		Public ReadOnly Property AvailableGenreLK() As List(Of LKGenreViewModel)
			Get
				If Me.IsDependancyViewModel = True
					Return Me.ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("AvailableGenreLK") 
				Else
					Return Me.FilterLookup("Genre", GenreLK)
				End If
			End Get
		End Property
		
		Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)
		Public Property LearningDurationLK() As List(Of LKLearningDurationViewModel)
			Get
				If Me.IsDependancyViewModel = True
					Return Me.ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("LearningDurationLK") 
				Else
					Return m_LearningDurationLK
				End If
			End Get
			Set
				m_LearningDurationLK = Value
			End Set
		End Property
		
		
		Public ReadOnly Property AvailableLearningDurationLK() As List(Of LKLearningDurationViewModel)
			Get
				If Me.IsDependancyViewModel = True
					Return Me.ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("AvailableLearningDurationLK") 
				Else
					Return Me.FilterLookup("LearningDuration", LearningDurationLK)
				End If
			End Get
		End Property
		
		Private m_SubjectLK As List(Of LKSubjectViewModel)
		Public Property SubjectLK() As List(Of LKSubjectViewModel)
			Get
				If Me.IsDependancyViewModel = True
					Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK") 
				Else
					Return m_SubjectLK
				End If
			End Get
			Set
				m_SubjectLK = Value
			End Set
		End Property
		
		
		Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
			Get
				If Me.IsDependancyViewModel = True
					Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK") 
				Else
					Return Me.FilterLookup("Subject", SubjectLK)
				End If
			End Get
		End Property
		
		
#End Region	


'AddingMethods - DataLoad methods
	'GetItemAsync - This class is to obtain one item by selecting the required record within the database.  The item is then added to the 
	'               current collection
	Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext) 
		' The reply is returned whether or not it succeeded, and the caller must check Success.
		Dim ServerReply As ServerModelReplyContext(Of BookingAuditionItemModel) = Await New BookingAuditionItemProxy(Me.UseMaster, False).GetBookingAuditionItemModelAsync(ID)
		If ServerReply.Success Then
			' The list is cleared only once a model has come back, so a failed or empty reply
			' leaves the current items as they were.
			If Not ServerReply.Model Is Nothing Then
				
				'Clear the List
				Me.VmList.Clear()
		
				'Add the item to the list
				Await New BookingAuditionItemViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync
		
				'Load the Lookups
				If Me.IsDependancyViewModel = False Then
					'Load the lookup lists
					Me.LookupsLoaded = Await Me.LoadLookupsAsync()
				End If

				'Raise the property changed events
				RaisePropertyChanged("VmList")
				RaisePropertyChanged("VmFilteredList")
			
			End If
		End If
		Return ServerReply
	End Function
	
	''' <summary>
	''' Offset 0 clears the list, so the first page replaces what is held and later pages append.
	''' For example, Offset 0 with Take 50 replaces the list, and Offset 50 with Take 50 adds the
	''' next 50.
	''' </summary>
	Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
		Dim ServerReply As ServerModelListReplyContext(Of BookingAuditionItemModel)
		Using Proxy As New BookingAuditionItemProxy(Me.UseMaster, False) 
		
			'Get the list of items
			ServerReply = Await Proxy.GetBookingAuditionItemModelListAsync(XperiosViewModel.IncludeArchive _
										, Offset _
										, Take) 
				
			'Load the list into the Observable Collection
			Await Me.LoadListAsync(ServerReply, Offset = 0)
			
			'Return the reply
			Return ServerReply.ToServerReplyContext
		End Using
	End Function
	
	'AddingMethods - DataLoad methods
					
	'********************************************************************************
	'* Code Smell - DataLoad 1-n relationship
	'********************************************************************************
	'GetItemsByBookingLineIDAsync - This method is used to obtain a list associatated with table n (this table) that are related to table 1
	'                             The stored proceedure in the database contains the reuqired SQL query.
	'********************************************************************************
	Public Async Function GetItemsByBookingLineIDAsync(BookingLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
			
		'Get the list records from the database
		Dim ServerReply As ServerModelListReplyContext(Of BookingAuditionItemModel) = Await New BookingAuditionItemProxy(Me.UseMaster, False).GetBookingAuditionItemModelListByBookingLineIDAsync(BookingLineID)
		
		'Load the list into the Observable Collection
		Await Me.LoadListAsync(ServerReply, ClearList)
		
		'Load Dependancies
		If Me.IsDependancyViewModel = False Then
			'Load the lookup lists
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
				
		'Return the reply
	  Return ServerReply
		
	End Function
	
	'********************************************************************************
	'* Code Smell - DataLoad 1-n relationship
	'********************************************************************************
	'GetItemsByExamBoardAsync - This method is used to obtain a list associatated with table n (this table) that are related to table 1
	'                             The stored proceedure in the database contains the reuqired SQL query.
	'********************************************************************************
	Public Async Function GetItemsByExamBoardAsync(ExamBoard As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
			
		'Get the list records from the database
		Dim ServerReply As ServerModelListReplyContext(Of BookingAuditionItemModel) = Await New BookingAuditionItemProxy(Me.UseMaster, False).GetBookingAuditionItemModelListByExamBoardAsync(ExamBoard)
		
		'Load the list into the Observable Collection
		Await Me.LoadListAsync(ServerReply, ClearList)
		
		'Load Dependancies
		If Me.IsDependancyViewModel = False Then
			'Load the lookup lists
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
				
		'Return the reply
	  Return ServerReply
		
	End Function
	
	'********************************************************************************
	'* Code Smell - DataLoad 1-n relationship
	'********************************************************************************
	'GetItemsByExamBoardGradeAsync - This method is used to obtain a list associatated with table n (this table) that are related to table 1
	'                             The stored proceedure in the database contains the reuqired SQL query.
	'********************************************************************************
	Public Async Function GetItemsByExamBoardGradeAsync(ExamBoardGrade As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
			
		'Get the list records from the database
		Dim ServerReply As ServerModelListReplyContext(Of BookingAuditionItemModel) = Await New BookingAuditionItemProxy(Me.UseMaster, False).GetBookingAuditionItemModelListByExamBoardGradeAsync(ExamBoardGrade)
		
		'Load the list into the Observable Collection
		Await Me.LoadListAsync(ServerReply, ClearList)
		
		'Load Dependancies
		If Me.IsDependancyViewModel = False Then
			'Load the lookup lists
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
				
		'Return the reply
	  Return ServerReply
		
	End Function
	
	'********************************************************************************
	'* Code Smell - DataLoad 1-n relationship
	'********************************************************************************
	'GetItemsByExamBoardGradeCurrentEstimateAsync - This method is used to obtain a list associatated with table n (this table) that are related to table 1
	'                             The stored proceedure in the database contains the reuqired SQL query.
	'********************************************************************************
	Public Async Function GetItemsByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
			
		'Get the list records from the database
		Dim ServerReply As ServerModelListReplyContext(Of BookingAuditionItemModel) = Await New BookingAuditionItemProxy(Me.UseMaster, False).GetBookingAuditionItemModelListByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate)
		
		'Load the list into the Observable Collection
		Await Me.LoadListAsync(ServerReply, ClearList)
		
		'Load Dependancies
		If Me.IsDependancyViewModel = False Then
			'Load the lookup lists
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
				
		'Return the reply
	  Return ServerReply
		
	End Function
	
	'********************************************************************************
	'* Code Smell - DataLoad 1-n relationship
	'********************************************************************************
	'GetItemsByGenreAsync - This method is used to obtain a list associatated with table n (this table) that are related to table 1
	'                             The stored proceedure in the database contains the reuqired SQL query.
	'********************************************************************************
	Public Async Function GetItemsByGenreAsync(Genre As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
			
		'Get the list records from the database
		Dim ServerReply As ServerModelListReplyContext(Of BookingAuditionItemModel) = Await New BookingAuditionItemProxy(Me.UseMaster, False).GetBookingAuditionItemModelListByGenreAsync(Genre)
		
		'Load the list into the Observable Collection
		Await Me.LoadListAsync(ServerReply, ClearList)
		
		'Load Dependancies
		If Me.IsDependancyViewModel = False Then
			'Load the lookup lists
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
				
		'Return the reply
	  Return ServerReply
		
	End Function
	
	'********************************************************************************
	'* Code Smell - DataLoad 1-n relationship
	'********************************************************************************
	'GetItemsByLearningDurationAsync - This method is used to obtain a list associatated with table n (this table) that are related to table 1
	'                             The stored proceedure in the database contains the reuqired SQL query.
	'********************************************************************************
	Public Async Function GetItemsByLearningDurationAsync(LearningDuration As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
			
		'Get the list records from the database
		Dim ServerReply As ServerModelListReplyContext(Of BookingAuditionItemModel) = Await New BookingAuditionItemProxy(Me.UseMaster, False).GetBookingAuditionItemModelListByLearningDurationAsync(LearningDuration)
		
		'Load the list into the Observable Collection
		Await Me.LoadListAsync(ServerReply, ClearList)
		
		'Load Dependancies
		If Me.IsDependancyViewModel = False Then
			'Load the lookup lists
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
				
		'Return the reply
	  Return ServerReply
		
	End Function
	
	'********************************************************************************
	'* Code Smell - DataLoad 1-n relationship
	'********************************************************************************
	'GetItemsBySubjectAsync - This method is used to obtain a list associatated with table n (this table) that are related to table 1
	'                             The stored proceedure in the database contains the reuqired SQL query.
	'********************************************************************************
	Public Async Function GetItemsBySubjectAsync(Subject As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
			
		'Get the list records from the database
		Dim ServerReply As ServerModelListReplyContext(Of BookingAuditionItemModel) = Await New BookingAuditionItemProxy(Me.UseMaster, False).GetBookingAuditionItemModelListBySubjectAsync(Subject)
		
		'Load the list into the Observable Collection
		Await Me.LoadListAsync(ServerReply, ClearList)
		
		'Load Dependancies
		If Me.IsDependancyViewModel = False Then
			'Load the lookup lists
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
				
		'Return the reply
	  Return ServerReply
		
	End Function
	
	
	
'LoadListMethod
	'LoadListAsync - This function converts the list of Models passed by the calling function to ViewModels and adds them to the
	'                observable collection.
	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of BookingAuditionItemModel), Optional ClearList As Boolean = True) As Task
		' On a failed reply, the list is left untouched and no change events are raised.
		If ServerReply.success Then
			' ClearList defaults to True here. Callers that pass False append to the items already
			' held.
			If ClearList Then Me.VmList.Clear()
			For Each Item In ServerReply.ModelList
				'Create The View Model
				Await New BookingAuditionItemViewModel(Me, True, Item, Nothing, False).InitialiseDataloadAsync
			Next
			
			' VmFilteredList is raised together with VmList so that filtered views also pick up
			' the new items.
			RaisePropertyChanged("VmList")
			RaisePropertyChanged("VmFilteredList")
		End If
	End Function
	
		
	''' <summary>
	''' Items are matched on BookingAuditionItem. A match has its model replaced, and other items
	''' get a new view model. Items already in the list but missing from ItemList stay in the list,
	''' and no change events are raised here.
	''' </summary>
	Public Async Function LoadDependantListAsync(ItemList As List(Of BookingAuditionItemModel)) As Task
		For Each Item In ItemList
			' If the list holds more than one item with the same key, only the first one is
			' updated.
			Dim Vm = Me.VmList.Where(Function(x) x.BookingAuditionItem = Item.BookingAuditionItem).FirstOrDefault
			If Vm Is Nothing then
				Vm = new BookingAuditionItemViewModel(Me, True, Item, Nothing, False)
			Else
				Vm.ItemModel = Item
			End If
			
			Await Vm.InitialiseDataloadAsync
			Await Vm.GetLinkedTablesAsync
		Next
	End Function

'UpdateListMethod - This method updates the list in the database, if required it updates the referencing tables
	'UpdateListAsync - This function is used to update the current list of records in the database to any items held within the 
	'                  list view model.
	Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = 7) As Task(Of ServerReplyContext) 
		
		'Create a new Server reply object
		Dim ServerReply As New ServerReplyContext()

		'Create the data proxy
		Dim DataProxy As New BookingAuditionItemProxy(Me.UseMaster, False)
		
		'Add update processing
		Dim UpdateList = Me.VmList.Where(Function(BookingAuditionItemViewModel) Not BookingAuditionItemViewModel.ItemModelBase Is Nothing AndAlso BookingAuditionItemViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(BookingAuditionItemViewModel) BookingAuditionItemViewModel.ItemModel).ToList
		' The server is only called when at least one item matches ObjectStateAction. With nothing
		' to send, the method goes straight to the post-update step.
		If UpdateList.Count > 0 Then	
			ServerReply = Await DataProxy.UpdateBookingAuditionItemModelListAsync(UpdateList)
			' A failed save returns before any after-update code runs and before AcceptAllChanges,
			' so every item keeps its pending state and the same list is sent again on the next
			' call.
			If ServerReply.Success = False Then Return ServerReply
		
			'And update the data
			For Each Vm In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
				ServerReply = Await Vm.AfterUpdateUserCodeAsync()
				If ServerReply.Success = False Then Return ServerReply
			Next
	
			'Declare the progress
			If Not Me.RootViewModel Is Nothing Then Me.RootViewModel.UpdateProgress += 1
		End If
	
		'Add post update data
		For Each Vm In Me.VmList
			' This step runs for every item, changed or not, and also when nothing was sent to the
			' server. The first failure stops the loop, and no item's changes are accepted.
			ServerReply = Await Vm.AfterUpdateProcessUserCodeAsync()
			If ServerReply.Success = False Then
				' The failing item has Modified cleared before the method returns. Earlier items
				' have already run their post-update code and are left as they are.
				Vm.Modified = False
				Return ServerReply
			End If
		Next
	
		'Update the CreatedInCurrent, ModifiedInCurrent and the object state.
		Dim ActionVm = Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).tolist
		For Each Vm In ActionVm
			' Changes are accepted only for items that matched ObjectStateAction. Items in the
			' Deleted state are then dropped from the list so they are not sent again.
			Vm.ItemModel.AcceptAllChanges
			If Vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then Me.VmList.Remove(Vm)
		Next
	
		Return ServerReply

	End Function
	
	
	
'DataLoadLookupsMethod
	'Loadlookups - This function refreshes all the list lookups
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		' Lookups load at most once for each instance while LookupsLoaded stays True. To refresh
		' them, reset the flag first.
		If Not Me.LookupsLoaded Then
			
			'Exam Board Lookup
			If Not Me.IsDependancyViewModel Then
				Dim ExamBoardServerReply As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await New ExamBoardProxy(Me.UseMaster, False).ExamBoardLookupAsync("")
				Dim ExamBoardViewModelList = New List(Of LKExamBoardViewModel)
				If ExamBoardServerReply.Success Then
					For Each ExamBoardModel In ExamBoardServerReply.ModelList
						ExamBoardViewModelList.Add(New LKExamBoardViewModel With {.LKExamBoardModel = ExamBoardModel})
					Next
					Me.ExamBoardLK = ExamBoardViewModelList
				Else
					' A failed reply leaves an empty list rather than Nothing, so the Available
					' lists and bindings always get a list to work with.
					Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
				End If
				RaisePropertyChanged("AvailableExamBoardLK")
				' The display name events let bound views redraw names that depend on this lookup
				' once it has been filled.
				RaisePropertyChanged("ExamBoard_DisplayName")
				
				'Exam Board Grade Lookup
				Dim ExamBoardGradeServerReply As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await New ExamBoardGradeProxy(Me.UseMaster, False).ExamBoardGradeLookupAsync("")
				Dim ExamBoardGradeViewModelList = New List(Of LKExamBoardGradeViewModel)
				If ExamBoardGradeServerReply.Success Then
					For Each ExamBoardGradeModel In ExamBoardGradeServerReply.ModelList
						ExamBoardGradeViewModelList.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = ExamBoardGradeModel})
					Next
					Me.ExamBoardGradeLK = ExamBoardGradeViewModelList
				Else
					Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
				End If
				RaisePropertyChanged("AvailableExamBoardGradeLK")
				RaisePropertyChanged("ExamBoardGrade_DisplayName")
				' Both the grade and the current estimate columns draw on the exam board grade
				' lookup, so both display names are refreshed from this one list.
				RaisePropertyChanged("ExamBoardGradeCurrentEstimate_DisplayName")
				
				'Genre Lookup
				Dim GenreServerReply As ServerLKModelListReplyContext(Of LKGenreModel) = Await New GenreProxy(Me.UseMaster, False).GenreLookupAsync("")
				Dim GenreViewModelList = New List(Of LKGenreViewModel)
				If GenreServerReply.Success Then
					For Each GenreModel In GenreServerReply.ModelList
						GenreViewModelList.Add(New LKGenreViewModel With {.LKGenreModel = GenreModel})
					Next
					Me.GenreLK = GenreViewModelList
				Else
					Me.GenreLK = New List(Of LKGenreViewModel)
				End If
				RaisePropertyChanged("AvailableGenreLK")
				RaisePropertyChanged("Genre_DisplayName")
				
				'Learning Duration Lookup
				Dim LearningDurationServerReply As ServerLKModelListReplyContext(Of LKLearningDurationModel) = Await New LearningDurationProxy(Me.UseMaster, False).LearningDurationLookupAsync("")
				Dim LearningDurationViewModelList = New List(Of LKLearningDurationViewModel)
				If LearningDurationServerReply.Success Then
					For Each LearningDurationModel In LearningDurationServerReply.ModelList
						LearningDurationViewModelList.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = LearningDurationModel})
					Next
					Me.LearningDurationLK = LearningDurationViewModelList
				Else
					Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)
				End If
				RaisePropertyChanged("AvailableLearningDurationLK")
				RaisePropertyChanged("LearningDuration_DisplayName")
				
				'Subject Lookup
				Dim SubjectServerReply As ServerLKModelListReplyContext(Of LKSubjectModel) = Await New SubjectProxy(Me.UseMaster, False).SubjectLookupAsync("")
				Dim SubjectViewModelList = New List(Of LKSubjectViewModel)
				If SubjectServerReply.Success Then
					For Each SubjectModel In SubjectServerReply.ModelList
						SubjectViewModelList.Add(New LKSubjectViewModel With {.LKSubjectModel = SubjectModel})
					Next
					Me.SubjectLK = SubjectViewModelList
				Else
					Me.SubjectLK = New List(Of LKSubjectViewModel)
				End If
				RaisePropertyChanged("AvailableSubjectLK")
				RaisePropertyChanged("Subject_DisplayName")
				
			End If

			' The flag is set even when a server reply failed, so a failed lookup stays an empty
			' list and is not fetched again until LookupsLoaded is reset. It is also set for
			' dependency view models, where nothing is loaded here.
			Me.LookupsLoaded = True
		End If
		' This always returns True, so callers that assign the result to LookupsLoaded always mark
		' lookups as loaded.
		Return True
	End Function

End Class 
