' Presents one booker record for a record card, binding to a loaded BookerModel (ItemModel) and
' falling back to a lookup view model (LKViewModel) when no full model is loaded. Each field has
' Label, Visible, ToolTip and, for dates, Formatted companions; each companion asks a user-code
' hook first and uses a built-in default only when the hook gives nothing. GetItem or
' GetLookupItem must fill ItemModel or LKViewModel before the getters return data, and every
' setter writes straight into ItemModel. Save sends changes through BookerProxy, then pushes a
' sync record and updates the console's lookup collection so lists show the saved row.
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models

Public Class BookerViewModel
    Inherits Tortenix.Core.ViewModels.RecordCardBaseViewModel(Of BookerModel)
    Implements IContactTypeViewModel

#Region " Properties "
#Region " Fields "

    ''' <summary>
    ''' Booker is the record's Guid key. The getter prefers ItemModel, then the lookup row's "ID"
    ''' column. The setter writes only to ItemModel, so ItemModel must already be assigned.
    ''' </summary>
    <VSEditor("tblBooker", "Booker")>
    Public Property Booker() As Guid
        Get
            'return values for display mode
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.Booker
            ElseIf LKBookerViewModel IsNot Nothing Then
                Return LKBookerViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing 'shouldn't get here
            End If
        End Get
        Set(value As Guid)
            ' The old value is captured before ChangePropertyValue so that PropertyModified
            ' receives the pre-change value. PropertyModified runs even when the value is
            ' unchanged.
            Dim oldvalue = ItemModel.Booker
            If ChangePropertyValue(ItemModel.Booker, value) Then RaisePropertyChanged("Booker")
            PropertyModified(Of Guid)("Booker", oldvalue)
        End Set
    End Property
    Public ReadOnly Property Booker_Label() As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc fills strLabel by reference and returns True when user code supplies
            ' a label; otherwise the text lookup uses "Booker" as both key and default.
            If Not UserGetLabelDsc("Booker", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("Booker", "Booker")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_Visible() As Boolean
        Get
            ' User code may force the field hidden or visible. UserControlled shows it in every
            ' view mode, and any other enum value hides it.
            Select Case UserCodeCheckVisibility("Booker")
                Case CheckVisibilityEnum.UserForceHidden
                    Return False
                Case CheckVisibilityEnum.UserForceVisible
                    Return True
                Case CheckVisibilityEnum.UserControlled
                    If ViewMode = ViewModeEnum.Design Then Return True

                    'customize visibility logic here 

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Booker_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Booker")
            ' An empty user tooltip falls back to a fixed prompt.
            If strToolTip = "" Then
                strToolTip = "Enter Booker"
            End If
            Return strToolTip
        End Get
    End Property
    

Public ReadOnly Property ArchivedDate_Formatted() As String
	Get
		Dim strFormatted As String = ""
        ' A user formatter wins. Otherwise the date is formatted in the current UI culture as
        ' two-digit day, abbreviated month and two-digit year, so the design-mode value
        ' 01-Jan-2000 shows as "01-Jan-00" under an English culture. With no date the result stays
        ' "".
        If Not UserGetFormattedValue("ArchivedDate", strFormatted) Then
            If ArchivedDate.HasValue Then
                strFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ArchivedDate)
            End If
        End If
        Return strFormatted
	End Get
End Property

<VSEditor("tblBooker", "ArchivedDate")>
Public Property ArchivedDate() As Nullable(Of Date)
	Get
		'return values for display mode
        If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
		' When ItemModel exists but has no date, the getter ends without a Return and yields
		' Nothing. The lookup's "ArchivedDate" column is read only when no ItemModel exists at
		' all.
		If ItemModel IsNot Nothing Then
			If ItemModel.ArchivedDate.HasValue Then Return ItemModel.ArchivedDate
		ElseIf LKBookerViewModel IsNot Nothing Then
			Return LKBookerViewModel.GetValue(Of Nullable(Of Date))("ArchivedDate")
		Else
			Return Nothing 'shouldn't get here
		End If
	End Get
	Set(value As Nullable(Of Date))
        Dim oldvalue = ItemModel.ArchivedDate
		If ChangePropertyValue(ItemModel.ArchivedDate, value) Then
			RaisePropertyChanged("ArchivedDate")
			' ArchivedDate_Formatted is derived from ArchivedDate, so bindings to it are notified
			' only when the value actually changes.
			RaisePropertyChanged("ArchivedDate_Formatted")
        End If
        PropertyModified(Of Nullable(Of Date))("ArchivedDate", oldvalue)
	End Set
End Property

Public ReadOnly Property ArchivedDate_Label() As String
    Get
        Dim strLabel As String = ""
        If Not UserGetLabelDsc("ArchivedDate", strLabel) Then
            strLabel = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
        End If
        Return strLabel
    End Get
End Property

''' <summary>
''' The checkbox mirrors HasValue. Checking it stamps today's date with the time stripped, and
''' unchecking clears it; both paths go through the ArchivedDate setter and so need ItemModel.
''' ArchivedDate_Visible is re-raised because in design view its result depends on HasValue.
''' </summary>
Public Property ArchivedDate_IsChecked() As Boolean
    Get
        Return ArchivedDate.HasValue
    End Get
    Set(value As Boolean)
        Dim oldvalue As Nullable(Of Date) = ArchivedDate
        Dim oldvaluechecked As Boolean = oldvalue.HasValue 
        If value = False Then
            ArchivedDate = Nothing
        Else
            ArchivedDate = Date.Now.Date
        End If
        RaisePropertyChanged("ArchivedDate_IsChecked")
        RaisePropertyChanged("ArchivedDate_Visible")
        PropertyModified(Of Boolean)("ArchivedDate_IsChecked", oldvaluechecked)
    End Set
End Property

Public ReadOnly Property ArchivedDate_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("ArchivedDate") 'this function returns if the UserCode has an override
            Case CheckVisibilityEnum.UserForceHidden
                Return False
            Case CheckVisibilityEnum.UserForceVisible
                Return True
            Case CheckVisibilityEnum.UserControlled
                ' Only in design view is the field hidden when no date is set; in every other view
                ' mode UserControlled shows it.
                If ViewMode = ViewModeEnum.Design Then
                    'customize visibility logic here, e.g. 
                    If Not (ArchivedDate.HasValue) Then Return False
                End If
                Return True
            Case Else
                Return False
        End Select
	End Get
End Property

Public ReadOnly Property ArchivedDate_ToolTip() As String
	Get
		Dim strToolTip As String = UserDefinedToolTip("ArchivedDate")
		If strToolTip = "" Then
			strToolTip = "Enter ArchivedDate"
		End If
		Return strToolTip
	End Get
End Property
    
    
Public Property ContactViewModel As ContactViewModel
    
''' <summary>
''' GetAbbrv's override is used when non-empty. Otherwise, with no lookup loaded, the abbreviation
''' is computed from DisplayName; with a lookup loaded, the lookup's own AbbrvDsc is used.
''' </summary>
Public ReadOnly Property AbbrvDsc() As String
	Get
        If Bootstrapper.isDesignMode Then Return "AB"
        Dim strAbbrv As String = GetAbbrv()
        If strAbbrv = "" Then
            If LKViewModel Is Nothing Then
                strAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Else
                strAbbrv = LKViewModel.AbbrvDsc
            End If
        End If
        Return strAbbrv
    End Get
End Property

''' <summary>
''' The resolution order is the GetDisplayName override, then the contact name or the new-record
''' placeholder, then the lookup's DisplayName. Save uses this value in its progress text.
''' </summary>
Public ReadOnly Property DisplayName() As String
	Get
		Dim strDisplayName As String = GetDisplayName()
		If strDisplayName = "" Then
            If LKViewModel Is Nothing Then
                ' ContactViewModel is created by the constructor only when IncludeContact is True.
                ' Without it the contact name is treated as empty.
                strDisplayName = CoreFunctions.IIf(Of String)(ContactViewModel?.ContactName Is Nothing, "", ContactViewModel?.ContactName)
                ' Only an ItemModel flagged as added gets the placeholder; an existing record with
                ' no contact name stays "".
                If strDisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then strDisplayName = "Adding New Record"
            Else
                strDisplayName = LKViewModel.DisplayName
            End If
        End If
		Return strDisplayName
	End Get
End Property

''' <summary>
''' Set by the constructor and passed to GetBookerAsync, so the server fetch requests contact data
''' only when this is True.
''' </summary>
Public Property IncludeContact() As Boolean
    
    

#End Region
#Region " Enumerations "
    

#End Region
#Region " Collections "
    


#End Region

#Region " Sections "
    
Public ReadOnly Property FormWidth() As Integer
    Get
        ' Any positive user width overrides the default; zero or a negative value gives 800.
        ' Height works the same way below, with a default of 300.
        If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
        Return 800
    End Get
End Property

Public ReadOnly Property FormHeight() As Integer
    Get
        If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
        Return 300
    End Get
End Property

#End Region
#Region " ViewModels "
	

#End Region


#End Region
#Region " Overrides / Overloads "

Private Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of ILKBookerViewModel)
''' <summary>
''' Typed view of the base LKViewModel. A Nothing value passes through as Nothing, while a lookup of
''' another type makes CType throw InvalidCastException.
''' </summary>
Public ReadOnly Property LKBookerViewModel() As LKBookerViewModel
    Get
        Return CType(LKViewModel, LKBookerViewModel)
    End Get
    
End Property
#End Region
#Region " New / Setup / Dispose etc "

''' <summary>
''' Used by the design-mode factory; parent view models stay unset.
''' </summary>
Public Sub New()
    MyBase.New()
End Sub

Public Sub New(IncludeContact As Boolean, ParentRecordCardViewModel As IRecordCardBaseViewModel,
               ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
    MyBase.New()
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    ' When no ViewModel is passed, the parent record card also serves as ParentViewModel.
    ' ContactViewModel still receives the raw ViewModel argument, which may be Nothing.
    If ViewModel Is Nothing Then
        Me.ParentViewModel = ParentRecordCardViewModel
    Else
        Me.ParentViewModel = ViewModel
    End If
    Me.IncludeContact = IncludeContact
    If IncludeContact Then Me.ContactViewModel = New ContactViewModel(ParentRecordCardViewModel, ParentContainerViewModel, ViewModel)

End Sub

''' <summary>
''' There are no lookup values to set, so this always reports success.
''' </summary>
Protected Overrides Function SetLookupValues() As Boolean
    	Dim blnOK as Boolean = True
    
    
    Return blnOK
End Function

    
Protected Overrides Sub ClearDependencyLists()
	
End Sub

Protected Overrides Sub LoadLinkedTables()
	
End Sub
''' <summary>
''' Routes through the Booker setter, so it needs ItemModel and records the change through
''' PropertyModified.
''' </summary>
Public Overrides Sub SetRecordID(ID As Guid)
    Booker = ID
End Sub

Public Overloads Shared ReadOnly Property BookerViewModel_DesignMode As BookerViewModel
    Get
        Dim designVM As BookerViewModel = New BookerViewModel
        'desing mode models here

		designVM.ItemModel = New BookerModel

        
        ' Supplies both an empty item and an empty lookup, so both the item-based and the
        ' LKBookerViewModel-based accessors find a non-null object.
        designVM.LKViewModel = New LKBookerViewModel With {.LKBookerModel = New LKBookerModel()}

        Return designVM
    End Get
End Property
#End Region


#Region " Methods / Subs / Functions "

    Public ReadOnly Property ContactCategory() As TortenixEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            ' Always reports the booker contact category for IContactTypeViewModel consumers.
            Return TortenixEnums.ContactCategoryEnum.ContactCategoryBooker
        End Get
    End Property

#End Region

#Region " ViewModelCollections "

    
#End Region
#Region " ToolBar and Menu "
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' Returns the base ToolBarItems unchanged.
        Return ToolBarItems
    End Function

#End Region

#Region " Fetch Functions "
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Threading.Tasks.Task(Of ServerReplyContext)
        ' Stores the ID first because the overload below fetches by Me.ID.
        Me.ID = ID    'if we have passed in an ID then use that
        Return Await GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' The mask is kept for later refreshes. If UpdateRequired reports nothing to do, an empty
    ''' reply returns without fetching. Lookups and the BeforeGetItem hook run before the server
    ''' call. Only a successful reply that carries a model replaces ItemModel.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'by placing fetch child functions we can allow function overloads by object aole hence fetch by ID etc 

        'Note IncludeDependantsMask may include List types as well as Item Types

        Me.IncludeDependantsMask = IncludeDependantsMask         'save for refresh..

        If Not UpdateRequired() Then Return New ServerReplyContext

        Me.LookupsLoaded = Await Me.LoadLookups()
        BeforeGetItem()

        Using BookerProxy As New DataProxy.BookerProxy
            Dim ServerReply As ServerModelReplyContext(Of BookerModel) =
                    Await BookerProxy.GetBookerAsync(ID, IncludeContact, False)
            If ServerReply.Success Then
                ' A successful call that returns no model is turned into a failure, for example
                ' "Booker with ID <id> not found", so callers need to check only Success.
                If ServerReply.Model Is Nothing Then
                    ServerReply.ResultInformation = ""
                    ServerReply.Success = False
                    ServerReply.ErrorContext = New ErrorContext($"Booker with ID {ID} not found", "", "")
                Else
                    ItemModel = ServerReply.Model
                    LoadLinkedTables()
                    AfterGetItem()
                    ' The empty property name notifies every binding at once after ItemModel is
                    ' swapped.
                    RaisePropertyChanged("")
                    Modified = False 'reset this as Set functions below modify flag
                End If
            End If
            Return ServerReply.ToServerReplyContext
        End Using
    End Function


    ''' <summary>
    ''' Does nothing if a lookup is already loaded. Only the first returned row is used. An empty
    ''' list leaves LKViewModel Nothing but still returns the server response, whose Success may be
    ''' True.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        'by placing fetch child functions we can allow function overloads by object aole hence fetch by ID etc
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext

        Using BookerProxy As New DataProxy.BookerProxy
            Dim response = Await BookerProxy.BookerLookupByBookerAsync(Me.ID, False)
            If response.Success AndAlso response.ModelList.Count > 0 Then
                LKViewModel = New LKBookerViewModel With {.LKBookerModel = response.ModelList(0)}
                Await LoadLookups()
            End If
            Return response
        End Using
    End Function
#End Region

#Region " Save and Delete "
    ''' <summary>
    ''' Each step depends on the previous one: OKToSave, then BeforeUpdateUserCode, then the server
    ''' update, then AfterUpdateUserCode. A failure at any step skips the rest and is returned. The
    ''' server call happens only when ItemModel is added, modified or deleted; otherwise the reply
    ''' from BeforeUpdateUserCode is returned.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim ServerReply As ServerReplyContext = OKToSave()

        If ServerReply.Success Then
            StartScreenUpdate("Updating " & DisplayName, 0)
            ServerReply = Await BeforeUpdateUserCode()
            If ServerReply.Success Then
                Using BookerProxy As New DataProxy.BookerProxy

                    If ItemModel.IsAddedOrModifiedOrDeleted Then
                        UpdateStages += 1
                        ServerReply = Await BookerProxy.UpdateBookerAsync(ItemModel, False)
                        UpdateProgress += 1

                        If ServerReply.Success Then
                            Dim vmLK As LKBookerViewModelCollection = Nothing
                            ' The console's lookup collection is used only when it holds bookers;
                            ' otherwise vmLK stays Nothing and the local list updates are skipped.
                            If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKBookerViewModelCollection Then
                                vmLK = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKBookerViewModelCollection)
                            End If
                            ServerReply = Await AfterUpdateUserCode()
                            If ServerReply.Success Then
                                Me.Modified = False
                                Await UpdateLKData(BookerProxy, vmLK)
                                If vmLK IsNot Nothing Then vmLK.RefreshLookupList()
                                RaisePropertyChanged("LKViewModel")
                                ' AcceptAllChanges runs after UpdateLKData, which branches on
                                ' ItemModel's WasAdded, WasModified and WasDeleted state.
                                ItemModel.AcceptAllChanges()
                            End If
                        End If
                    End If
                End Using
            End If

            ' Runs whenever StartScreenUpdate ran, even if a later step failed.
            EndScreenUpdate()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Added or modified records push a sync model carrying Booker, Archive and ArchivedDate. When
    ''' a collection is supplied, the fresh lookup row is then fetched and either appended for new
    ''' records or swapped into the entry whose ID matches. Deleted records are removed from the
    ''' collection before the sync delete. The results of the sync calls are not checked.
    ''' </summary>
    Public Async Function UpdateLKData(BookerProxy As DataProxy.BookerProxy,
                                       LKBookerViewModelCollection As LKBookerViewModelCollection) As Task
        'Updates the LK to Subscriber  

        If ItemModel.WasAddedOrModified Then
		    
            Dim syncBookerModel as syncBookerModel = New syncBookerModel
            syncBookerModel.Booker = Me.Booker
            syncBookerModel.Archive = Me.Archive
            syncBookerModel.ArchivedDate = Me.ArchivedDate
            Await BookerProxy.UpdateBookerToSyncAsync(True, syncBookerModel, False)

            If LKBookerViewModelCollection IsNot Nothing Then
                Dim LKBookerModel As ServerLKModelReplyContext(Of LKBookerModel) =
                        Await BookerProxy.BookerLookupItemAsync(Me.Booker, False)
                If LKBookerModel.Success Then
                    If LKBookerModel.Model IsNot Nothing Then
                        Dim model = LKBookerModel.Model
                        ' A new record has no entry in the list yet, so it is added rather than
                        ' searched for.
                        If ItemModel.WasAdded Then
                            If LKBookerViewModelCollection.vmLK IsNot Nothing Then
                                LKBookerViewModelCollection.vmLK.Add(New LKBookerViewModel With {.LKBookerModel = model})
                            End If
                        Else
                            Dim LKBookerViewModel As LKBookerViewModel =
                                LKBookerViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.Booker).FirstOrDefault
                            If LKBookerViewModel IsNot Nothing Then LKBookerViewModel.LKBookerModel = model
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim LKBookerViewModel As LKBookerViewModel = Nothing
            Dim OldLKBookerModel As LKBookerModel = Nothing
            ' The entry is removed locally before the server sync delete runs.
            If LKBookerViewModelCollection IsNot Nothing Then
                LKBookerViewModel = 
                            LKBookerViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.Booker).FirstOrDefault
                If LKBookerViewModel IsNot Nothing Then
                    OldLKBookerModel = LKBookerViewModel.LKBookerModel
                    LKBookerViewModelCollection.vmLK.Remove(LKBookerViewModel)
                End If
            End If
            Await BookerProxy.DeleteBookerToSyncAsync(True, Me.Booker, False)
        End If

    End Function

    ''' <summary>
    ''' Same sync pushes as the overload above, but without maintaining any local lookup list.
    ''' </summary>
    Public Async Function UpdateLKData(BookerProxy As DataProxy.BookerProxy) As Task
        'Updates the LK to Subscriber  

        If ItemModel.WasAddedOrModified Then
		    
            Dim syncBookerModel as syncBookerModel = New syncBookerModel
            syncBookerModel.Booker = Me.Booker
            syncBookerModel.Archive = Me.Archive
            syncBookerModel.ArchivedDate = Me.ArchivedDate
            Await BookerProxy.UpdateBookerToSyncAsync(True, syncBookerModel, False)

        ElseIf ItemModel.WasDeleted Then
                Await BookerProxy.DeleteBookerToSyncAsync(True, Me.Booker, False)
        End If

    End Function
#End Region

#Region " Lookups "
    ''' <summary>
    ''' There are no lookups to load. The method marks LookupsLoaded and returns True, which GetItem
    ''' also stores in LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region

#Region " Dialog Launching "

#End Region

End Class
