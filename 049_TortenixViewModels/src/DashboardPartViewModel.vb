' Presents one dashboard part record to a bound view. It wraps a DashboardPartModel held in the
' base class and exposes each stored column with label, visibility and tooltip companions. It also
' shows read-only columns taken from linked user, query-predicate and dashboard-item lookup
' entries. Setters write to the model and mark this item as modified, and also the owning
' DashboardPartViewModelCollection when the item is attached. Lookup lists come from the owning
' collection when there is one; otherwise LoadLookups fills them, and GetItem calls it for a
' detached item before fetching the record through DashboardPartProxy. Save runs user-code hooks
' before and after the proxy update and clears Modified only when every step succeeds.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy

Public Class DashboardPartViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Back-reference to the owning collection. It is Nothing for a standalone item; in that case
    ''' lookups fall back to this instance's own lists, and ParentRecordCardViewModel and
    ''' ParentContainerViewModel return Nothing.
    ''' </summary>
    Private m_ParentCollection As DashboardPartViewModelCollection 
    ''' <summary>
    ''' Setting it also hands the collection to the base class as ParentListCollection, so the base
    ''' reference and this typed reference point at the same collection.
    ''' </summary>
    Public Property ParentCollection As DashboardPartViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal Value As DashboardPartViewModelCollection)
            ' ChangePropertyValue gets an empty name here, so the explicit RaisePropertyChanged
            ' below does the notifying. The base ParentListCollection is updated only on a True
            ' result, so assigning the collection that is already set leaves the base untouched.
            If ChangePropertyValue(m_ParentCollection, Value, "") Then
            	RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shadows gives a typed view of the base ItemModelBase. Both names read and write one stored
    ''' object, which is why the design-mode factory can assign ItemModelBase and every property
    ''' here then sees that model.
    ''' </summary>
    Public Shadows Property ItemModel As DashboardPartModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As DashboardPartModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

	''' <summary>
	''' Row key. Reads return a design-time placeholder, the model's value, or a default when no
	''' model is loaded. Writes go straight to the model and always mark the row as changed.
	''' </summary>
	<VSEditor("tblDashboardPart", "DashboardPart")> _
    Public Property DashboardPart As System.Guid
    	Get
            ' In the designer no model exists, so a fixed placeholder is returned before ItemModel
            ' is read.
            If Bootstrapper.isDesignMode Then 
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
    		If Not ItemModel is Nothing Then
    			Return ItemModel.DashboardPart
			Else
				' For a Guid, Nothing converts to the structure's default value rather than a
				' null. Callers therefore cannot tell a missing model from an unset key by this
				' value.
				Return Nothing
			End If        			
    	End Get
    	Set
			' OldValue is captured before the change so PropertyModified receives the prior value.
			' Unlike the getter, the setter reads ItemModel directly, so a model must be loaded
			' before this property is assigned.
			Dim OldValue As System.Guid = ItemModel.DashboardPart
			If ChangePropertyValue(ItemModel.DashboardPart, Value, "DashboardPart") Then
				RaisePropertyChanged("DashboardPart")
			End If
			' This and the next three steps run whether or not ChangePropertyValue reported a
			' change. Assigning the current value still marks the model, the item and, when
			' Attached, the owning collection as modified.
			ItemModel.MarkAsModified
			' Only an attached item flags its collection. A detached item may have no collection
			' at all, so the Attached test keeps the write away from a Nothing ParentCollection.
			If Attached then ParentCollection.Modified = True
			Modified = True
			PropertyModified("DashboardPart", OldValue, True)
		End set
	End Property
	
	Public ReadOnly Property DashboardPart_Label As String
		Get
		' UserGetLabelDsc gives user code the first chance to fill Dsc. Only when it returns False
		' is the translated text looked up under the key DashboardPart, with Dashboard Part as the
		' fallback.
		Dim Dsc As String = ""
			If Not UserGetLabelDsc("DashboardPart", Dsc) Then	
				Dsc = EnsembleViewModel.GetTextString("DashboardPart", "Dashboard Part")
			End If			
			Return Dsc
		End Get
	End Property
    	
  	Public ReadOnly Property DashboardPart_Visible As Boolean
    	Get
        	' User code decides first. An explicit visible or not-visible answer wins,
        	' DefaultVisibility falls through to the view-mode rule, and any other enum value
        	' hides the field.
        	Select Case UserCodeCheckVisibility("DashboardPart") 
            	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                	Return False
	        	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                	Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
					' For this key column both view-mode branches return True, so under
					' DefaultVisibility the field shows in viewing and editing alike.
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
						Return True
					Else
						Return True
					End If
            	Case Else 
                	Return False
			End Select
        End Get
    End Property
    	
    Public ReadOnly Property DashboardPart_ToolTip As String
        Get
			' VB string equality treats Nothing as equal to "", so a Nothing or empty tooltip from
			' user code falls back to the generic prompt.
			Dim Dsc As String = UserDefinedToolTip("DashboardPart") 
        	If Dsc = "" Then Dsc = "Enter DashboardPart"
            Return Dsc
        End Get
    End Property    			

	''' <summary>
	''' Free-text description, capped by the VSEditor attribute at 100 characters. Unlike the Guid
	''' setters, its setter skips a Nothing value.
	''' </summary>
	<VSEditor("tblDashboardPart", "DashboardPartDsc", MaxLength := 100) > _
    Public Property DashboardPartDsc As String
    	Get
            ' Design mode returns a readable placeholder so layout previews show text without a
            ' model.
            If Bootstrapper.isDesignMode Then 
                Dim dummyValue As String = "(DashboardPartDsc Value)"
                Return dummyValue
			End If
    		If Not ItemModel is Nothing Then 
    			Return ItemModel.DashboardPartDsc
			Else
				Return Nothing
			End If        			
    	End Get
    	Set
			' A Nothing assignment is ignored entirely, so the description cannot be cleared to
			' Nothing through this setter. An empty string is accepted, stored and flagged like
			' any other value.
			If Not Value is Nothing Then
				Dim OldValue As String = ItemModel.DashboardPartDsc
				If ChangePropertyValue(ItemModel.DashboardPartDsc, Value, "DashboardPartDsc") Then
					RaisePropertyChanged("DashboardPartDsc")
				End If
				ItemModel.MarkAsModified
				If Attached then ParentCollection.Modified = True
				Modified = True
				PropertyModified("DashboardPartDsc", OldValue, True)
			End if
    	End Set
    End Property
	
	Public ReadOnly Property DashboardPartDsc_Label As String
		Get
		Dim Dsc As String = ""
			If Not UserGetLabelDsc("DashboardPartDsc", Dsc) Then	
				' Falls back to the caption Dashboard Part, the same default text as the key
				' column above, unless a translation exists for the DashboardPartDsc key.
				Dsc = EnsembleViewModel.GetTextString("DashboardPartDsc", "Dashboard Part")
			End If			
			Return Dsc
		End Get
	End Property
    	
  	Public ReadOnly Property DashboardPartDsc_Visible As Boolean
    	Get
        	Select Case UserCodeCheckVisibility("DashboardPartDsc") 
            	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                	Return False
	        	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                	Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
						' In viewing mode an empty description is hidden. Because VB string
						' equality treats Nothing as "", a Nothing description (for example when
						' ItemModel is Nothing) hides it too. Editing mode always shows it so it
						' can be filled in.
						If DashboardPartDsc = "" Then
							Return Not ( True)
						Else
							Return True
						End If
					Else
						Return True
					End If
            	Case Else 
                	Return False
			End Select
        End Get
    End Property
    	
    Public ReadOnly Property DashboardPartDsc_ToolTip As String
        Get
			Dim Dsc As String = UserDefinedToolTip("DashboardPartDsc") 
        	If Dsc = "" Then Dsc = "Enter DashboardPartDsc"
            Return Dsc
        End Get
    End Property    			

	''' <summary>
	''' Foreign key to the dashboard item whose fields appear below as the DashboardItem_*
	''' projections.
	''' </summary>
	<VSEditor("tblDashboardPart", "DashboardItem")> _
    Public Property DashboardItem As System.Guid
    	Get
            If Bootstrapper.isDesignMode Then 
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
    		If Not ItemModel is Nothing Then
    			Return ItemModel.DashboardItem
			Else
				Return Nothing
			End If        			
    	End Get
    	Set
			' Changing the key does not clear the cached lookup entry. On its next read, the
			' DashboardItem_DashboardItemLK getter sees the ID mismatch and starts a new fetch for
			' the new key.
			Dim OldValue As System.Guid = ItemModel.DashboardItem
			If ChangePropertyValue(ItemModel.DashboardItem, Value, "DashboardItem") Then
				RaisePropertyChanged("DashboardItem")
			End If
			ItemModel.MarkAsModified
			If Attached then ParentCollection.Modified = True
			Modified = True
			PropertyModified("DashboardItem", OldValue, True)
		End set
	End Property
	
	Public ReadOnly Property DashboardItem_Label As String
		Get
		Dim Dsc As String = ""
			If Not UserGetLabelDsc("DashboardItem", Dsc) Then	
				Dsc = EnsembleViewModel.GetTextString("DashboardItem", "Dashboard Item")
			End If			
			Return Dsc
		End Get
	End Property
    	
  	Public ReadOnly Property DashboardItem_Visible As Boolean
    	Get
        	' Same decision order as the other visibility properties: the user-code verdict first,
        	' then the view-mode rule, and False for any unlisted enum value.
        	Select Case UserCodeCheckVisibility("DashboardItem") 
            	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                	Return False
	        	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                	Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
						Return True
					Else
						Return True
					End If
            	Case Else 
                	Return False
			End Select
        End Get
    End Property
    	
    Public ReadOnly Property DashboardItem_ToolTip As String
        Get
			Dim Dsc As String = UserDefinedToolTip("DashboardItem") 
        	If Dsc = "" Then Dsc = "Enter DashboardItem"
            Return Dsc
        End Get
    End Property    			

	''' <summary>
	''' Foreign key that UserID_UserLK resolves to feed the UserID_* projections.
	''' </summary>
	<VSEditor("tblDashboardPart", "UserID")> _
    Public Property UserID As System.Guid
    	Get
            If Bootstrapper.isDesignMode Then 
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
    		If Not ItemModel is Nothing Then
    			Return ItemModel.UserID
			Else
				Return Nothing
			End If        			
    	End Get
    	Set
			' Changing UserID leaves m_UserID_UserLK in place until UserID_UserLK is next read.
			' There, the ID comparison forces a new search of the user list.
			Dim OldValue As System.Guid = ItemModel.UserID
			If ChangePropertyValue(ItemModel.UserID, Value, "UserID") Then
				RaisePropertyChanged("UserID")
			End If
			ItemModel.MarkAsModified
			If Attached then ParentCollection.Modified = True
			Modified = True
			PropertyModified("UserID", OldValue, True)
		End set
	End Property
	
	Public ReadOnly Property UserID_Label As String
		Get
		Dim Dsc As String = ""
			If Not UserGetLabelDsc("UserID", Dsc) Then	
				Dsc = EnsembleViewModel.GetTextString("UserID", "User ID")
			End If			
			Return Dsc
		End Get
	End Property
    	
  	Public ReadOnly Property UserID_Visible As Boolean
    	Get
        	Select Case UserCodeCheckVisibility("UserID") 
            	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                	Return False
	        	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                	Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
						Return True
					Else
						Return True
					End If
            	Case Else 
                	Return False
			End Select
        End Get
    End Property
    	
    Public ReadOnly Property UserID_ToolTip As String
        Get
			Dim Dsc As String = UserDefinedToolTip("UserID") 
        	If Dsc = "" Then Dsc = "Enter UserID"
            Return Dsc
        End Get
    End Property    			

	''' <summary>
	''' Foreign key that QueryPredicateID_QueryPredicateLK resolves to feed the QueryPredicateID_*
	''' projections.
	''' </summary>
	<VSEditor("tblDashboardPart", "QueryPredicateID")> _
    Public Property QueryPredicateID As System.Guid
    	Get
            If Bootstrapper.isDesignMode Then 
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
    		If Not ItemModel is Nothing Then
    			Return ItemModel.QueryPredicateID
			Else
				Return Nothing
			End If        			
    	End Get
    	Set
			' As with UserID, the cached query-predicate entry is only reconciled with the new key
			' when QueryPredicateID_QueryPredicateLK is next read.
			Dim OldValue As System.Guid = ItemModel.QueryPredicateID
			If ChangePropertyValue(ItemModel.QueryPredicateID, Value, "QueryPredicateID") Then
				RaisePropertyChanged("QueryPredicateID")
			End If
			ItemModel.MarkAsModified
			If Attached then ParentCollection.Modified = True
			Modified = True
			PropertyModified("QueryPredicateID", OldValue, True)
		End set
	End Property
	
	Public ReadOnly Property QueryPredicateID_Label As String
		Get
		Dim Dsc As String = ""
			If Not UserGetLabelDsc("QueryPredicateID", Dsc) Then	
				Dsc = EnsembleViewModel.GetTextString("QueryPredicateID", "Query Predicate ID")
			End If			
			Return Dsc
		End Get
	End Property
    	
  	Public ReadOnly Property QueryPredicateID_Visible As Boolean
    	Get
        	Select Case UserCodeCheckVisibility("QueryPredicateID") 
            	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                	Return False
	        	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                	Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
						Return True
					Else
						Return True
					End If
            	Case Else 
                	Return False
			End Select
        End Get
    End Property
    	
    Public ReadOnly Property QueryPredicateID_ToolTip As String
        Get
			Dim Dsc As String = UserDefinedToolTip("QueryPredicateID") 
        	If Dsc = "" Then Dsc = "Enter QueryPredicateID"
            Return Dsc
        End Get
    End Property    			

    ''' <summary>
    ''' Read-only display text for ChartType. User code may supply it through UserGetFormattedValue.
    ''' Otherwise codes 1 to 3 map to Pie, Bar and Line, and any other code, including 0, gives an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property ChartType_Formatted As String
        Get
			Dim Dsc As String = ""
			if Not UserGetFormattedValue("ChartType",Dsc) Then
				' When ChartType is Nothing, each Case comparison yields Nothing, which counts as
				' False. Control then reaches Case Else and the text is empty. In design mode
				' ChartType reads 1, so the preview shows Pie.
				Select Case ChartType
				Case 1
					Dsc = "Pie"
				Case 2
					Dsc = "Bar"
				Case 3
					Dsc = "Line"
				Case Else
					Dsc = ""
				End Select
			End If
			Return Dsc					
		End Get
	End Property

	''' <summary>
	''' Nullable chart code; ChartType_Formatted gives the names for codes 1 to 3.
	''' </summary>
	<VSEditor("tblDashboardPart", "ChartType")> _
    Public Property ChartType As Int32?
    	Get
            If Bootstrapper.isDesignMode Then 
                ' The designer sees 1, so ChartType_Formatted and ChartType_Visible preview a
                ' filled-in field.
                Return 1
			End If
    		If Not ItemModel is Nothing Then
    			Return ItemModel.ChartType
			Else
				Return Nothing
			End If        			
    	End Get
    	Set
			' Only an assignment that carries a value is applied; assigning Nothing leaves the
			' stored chart type unchanged. ChartType_Formatted is notified along with ChartType
			' because its text comes from this value.
			If Value.HasValue Then
				Dim OldValue As Int32? = ItemModel.ChartType
				If ChangePropertyValue(ItemModel.ChartType, Value.Value, "ChartType") Then 
    	            RaisePropertyChanged("ChartType")
                    RaisePropertyChanged("ChartType_Formatted") 
                End If
				ItemModel.MarkAsModified
				If Attached then ParentCollection.Modified = True
				Modified = True
				PropertyModified("ChartType", OldValue, True)
			End If
    	End Set
    End Property
	
	Public ReadOnly Property ChartType_Label As String
		Get
		Dim Dsc As String = ""
			If Not UserGetLabelDsc("ChartType", Dsc) Then	
				Dsc = EnsembleViewModel.GetTextString("ChartType", "Chart Type")
			End If			
			Return Dsc
		End Get
	End Property
    	
  	Public ReadOnly Property ChartType_Visible As Boolean
    	Get
        	' User-code verdict first, then the view-mode rule below, and False for any enum value
        	' outside the three listed.
        	Select Case UserCodeCheckVisibility("ChartType") 
            	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                	Return False
	        	Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                	Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
						' Only a stored 0 hides the field in viewing mode. A Nothing chart type
						' makes this comparison Nothing, which If treats as False, so the field
						' stays visible. Examples: 0 is hidden, 2 is shown, Nothing is shown.
						If ChartType = 0 Then
							Return Not ( True)
						Else
							Return True
						End If
					Else
						Return True
					End If
            	Case Else 
                	Return False
			End Select
        End Get
    End Property
    	
    Public ReadOnly Property ChartType_ToolTip As String
        Get
			Dim Dsc As String = UserDefinedToolTip("ChartType") 
        	If Dsc = "" Then Dsc = "Enter ChartType"
            Return Dsc
        End Get
    End Property    			

    ''' <summary>
    ''' A positive width from user code wins; zero or a negative value falls back to 800. The hook
    ''' is called twice on the positive path, so it has to return the same value on both calls for
    ''' the test and the result to agree.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth() 
			Else
				Return 800
			End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
			' Same rule for height with a default of 300: a hook result of 0 gives 300, and 450
			' gives 450.
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight() 
			Else
				Return 300
			End If
        End Get
    End Property

    ''' <summary>
    ''' Both parent properties go through ParentCollection, so a detached item reports no parent
    ''' record card or container. UserID_UserLK and QueryPredicateID_QueryPredicateLK also test the
    ''' record card before searching their lists.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then 
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get		
            If ParentCollection Is Nothing Then 
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Order matters. ParentCollection is set first so the base ParentListCollection is populated,
    ''' then Attached is set, and only an attached item joins vmList. Passing Attach as True needs a
    ''' non-Nothing collection, because the item is added to its vmList.
    ''' </summary>
    Public Sub New (ByVal ParentCollection As DashboardPartViewModelCollection, ByVal [Attach] As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = [Attach]
        If [Attach] Then 
            ' Joining vmList makes this item one of the collection's rows. A detached instance
            ' stands alone, and its edits set only its own Modified flag.
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

	''' <summary>
	''' Runs at the end of each construction. SelectedTabIndex and ItemTypeDsc are set even in
	''' design mode; the design-mode exit skips only DefineMenuToolBar.
	''' </summary>
	Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0 
        ItemTypeDsc = "DashboardParts"
		If Bootstrapper.isDesignMode Then Exit Sub 
		DefineMenuToolBar()
    End Sub

	''' <summary>
	''' Empty for this record type. GetItem still calls it after every successful fetch, before
	''' AfterGetItem, so any linked-table loading added here runs on each load.
	''' </summary>
	Protected Overrides Sub LoadLinkedTables()
    End Sub
	
	''' <summary>
	''' The getter returns the collection's shared list when there is a collection, so all attached
	''' items read one list. The setter writes only the local field, so a list assigned while a
	''' collection is set is stored but not returned.
	''' </summary>
	Public Property UserLK As List(Of LKUserViewModel)
    	Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.UserLK
			Else
            	Return m_UserLK
        	End If
    	End Get
    	Set
       		If ChangePropertyValue(m_UserLK, Value, "") Then
            	RaisePropertyChanged("User")
        	End If
    	End Set
	End Property
	''' <summary>
	''' Returned only while ParentCollection is Nothing; LoadLookups fills it for a detached item.
	''' </summary>
	Private m_UserLK As List(Of LKUserViewModel)
	
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            ' GetAvailableLK from the base class takes precedence when it returns a sequence. Only
            ' when it returns Nothing are archived entries filtered out of UserLK. Example: three
            ' users, one with Archive True, yield two entries; no list at all yields Nothing.
            Dim Resultvm As IEnumerable(Of LKUserViewModel) = MyBase.GetAvailableLK(Of LKUserViewModel)()
            If Resultvm IsNot Nothing Then Return Resultvm.ToList()
            If UserLK IsNot Nothing Then 
            	Return UserLK.Where(Function(x) x.Archive = False).ToList 
            Else
            	Return Nothing
            End If
        End Get
	End Property
	
	''' <summary>
	''' Same sharing rule as UserLK: the collection's list when a collection is set, otherwise the
	''' local field that LoadLookups fills.
	''' </summary>
	Public Property QueryPredicateLK As List(Of LKQueryPredicateViewModel)
    	Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.QueryPredicateLK
			Else
            	Return m_QueryPredicateLK
        	End If
    	End Get
    	Set
       		If ChangePropertyValue(m_QueryPredicateLK, Value, "") Then
            	RaisePropertyChanged("QueryPredicate")
        	End If
    	End Set
	End Property
	Private m_QueryPredicateLK As List(Of LKQueryPredicateViewModel)
	
    Public ReadOnly Property AvailableQueryPredicateLK As List(Of LKQueryPredicateViewModel)
        Get
            ' Same precedence as AvailableUserLK, applied to query predicates: the base result
            ' first, otherwise the non-archived entries of QueryPredicateLK, otherwise Nothing.
            Dim Resultvm As IEnumerable(Of LKQueryPredicateViewModel) = MyBase.GetAvailableLK(Of LKQueryPredicateViewModel)()
            If Resultvm IsNot Nothing Then Return Resultvm.ToList()
            If QueryPredicateLK IsNot Nothing Then 
            	Return QueryPredicateLK.Where(Function(x) x.Archive = False).ToList 
            Else
            	Return Nothing
            End If
        End Get
	End Property
	
	''' <summary>
	''' Unlike the user and query-predicate lookups, this entry is not searched for in a preloaded
	''' list. It is fetched by key through EnsureDashboardItem_DashboardItemLKLoaded and cached in
	''' m_DashboardItem_DashboardItemLK.
	''' </summary>
	Public Property DashboardItem_DashboardItemLK As LKDashboardItemViewModel 
		Get
		' No fetch is started while DashboardItem equals Nothing. A cached entry whose ID matches
		' the current key is reused without a server call.
		If DashboardItem <> Nothing Then	
		If m_DashboardItem_DashboardItemLK is Nothing OrElse m_DashboardItem_DashboardItemLK.ID <> DashboardItem Then
			' The getter does not wait for this fetch. It returns whatever is cached now, which is
			' Nothing on first use. The loaded entry reaches bindings later through the
			' notifications that EnsureDashboardItem_DashboardItemLKLoaded raises for every
			' property. Every DashboardItem_* property reads through this getter, so any of them
			' can start the same check.
			Task.Run(Function() EnsureDashboardItem_DashboardItemLKLoaded())
		End If
		End If
		Return m_DashboardItem_DashboardItemLK
		End Get
		Set
		' The assigned entry is stored as given, including Nothing. When it carries a different
		' ID, DashboardItem is rewritten to match, and that setter marks the model modified.
		' Assigning Nothing leaves the key unchanged, so the next read starts a new fetch for it.
		m_DashboardItem_DashboardItemLK = Value
		If m_DashboardItem_DashboardItemLK IsNot Nothing AndAlso _
			DashboardItem <> m_DashboardItem_DashboardItemLK.ID Then
        	DashboardItem = m_DashboardItem_DashboardItemLK.ID 
        	If Attached then ParentCollection.Modified = True else Modified = True
		End If
		End Set
	End Property
	''' <summary>
	''' Cache for the fetched dashboard-item entry. It is written by the property setter and by
	''' EnsureDashboardItem_DashboardItemLKLoaded, and compared against DashboardItem on each read.
	''' </summary>
	Private m_DashboardItem_DashboardItemLK As LKDashboardItemViewModel

    ''' <summary>
    ''' Returns Nothing until the background fetch has filled the cache.
    ''' EnsureDashboardItem_DashboardItemLKLoaded raises DashboardItem_DisplayName afterwards, so a
    ''' bound view picks up the name.
    ''' </summary>
    Public ReadOnly Property DashboardItem_DisplayName As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim DisplayNameValue As String = "(DisplayName)"
                Return DisplayNameValue
			End If
        	Dim LKvm As LKDashboardItemViewModel = DashboardItem_DashboardItemLK
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.DisplayName
			End If
        End Get
	End Property

    <VSEditor("tblDashboardItem", "DashBoardItemDsc", MaxLength := 100) > _
    Public ReadOnly Property DashboardItem_DashBoardItemDsc As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim DashBoardItemDscValue As String = "(DashBoardItemDsc Value)"
                Return DashBoardItemDscValue
			End If
        	Dim LKvm As LKDashboardItemViewModel = DashboardItem_DashboardItemLK
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.DashBoardItemDsc
			End If
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_DashBoardItemDsc_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("DashboardItem_DashBoardItemDsc", Dsc) Then
            	' The user-code hook is asked with the prefixed name, but the fallback caption
            	' uses the bare key DashBoardItemDsc. A translation stored under that key
            	' therefore also serves this projection.
            	Dsc = EnsembleViewModel.GetTextString("DashBoardItemDsc", "Dash Board Item")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_DashBoardItemDsc_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("DashboardItem_DashBoardItemDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					' An entry not fetched yet makes DashboardItem_DashBoardItemDsc Nothing, which
					' equals "" here. In viewing mode the field stays hidden until the lookup
					' arrives and the all-properties notification makes the view read it again.
					If DashboardItem_DashBoardItemDsc = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblDashboardItem", "QueryID") > _
    Public ReadOnly Property DashboardItem_QueryID As System.Guid
        Get
           	If Bootstrapper.isDesignMode Then 
            	Dim QueryIDValue As System.Guid = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return QueryIDValue
			End If
        	Dim LKvm As LKDashboardItemViewModel = DashboardItem_DashboardItemLK
        	If LKvm Is Nothing Then 
        		' Until the entry is cached this returns the Guid default, because Nothing
        		' converts to it for a structure type.
        		Return Nothing
        	Else
				Return LKvm.QueryID
			End If
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_QueryID_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("DashboardItem_QueryID", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("QueryID", "Query ID")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_QueryID_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("DashboardItem_QueryID")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
	            ' Both branches return True, so under DefaultVisibility the query key shows even
	            ' before the entry is fetched.
	            If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					Return True
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblDashboardItem", "XAxisOperator") > _
    Public ReadOnly Property DashboardItem_XAxisOperator As Integer
        Get
            If Bootstrapper.isDesignMode Then
            	Dim XAxisOperatorValue As integer = 0
                Return XAxisOperatorValue
			End If
            Dim LKvm As LKDashboardItemViewModel = DashboardItem_DashboardItemLK
            If LKvm Is Nothing Then 
            	' Without a cached entry the operator reads as 0, the same code as None.
            	' DashboardItem_XAxisOperator_Formatted therefore shows None until the lookup
            	' arrives.
            	Return 0
            Else
				Return LKvm.XAxisOperator
            End If
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_XAxisOperator_Formatted As String
        Get
			Dim Dsc As String = ""
			if Not UserGetFormattedValue("DashboardItem_XAxisOperator" ,Dsc) Then 
            	' Codes 0 to 4 map to None, Sum, Count, Month and Day. For example, 2 gives Count
            	' and 7 gives an empty string. User code can replace the text through
            	' UserGetFormattedValue.
            	Select Case DashboardItem_XAxisOperator
            	Case 0
                	Dsc = "None"                    
			    Case 1
			        Dsc = "Sum"                    
			    Case 2
			        Dsc = "Count"                    
				Case 3
			        Dsc = "Month"                    
				Case 4
			        Dsc = "Day"                    
            	Case Else
               		Dsc = ""                    
            	End Select
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_XAxisOperator_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("DashboardItem_XAxisOperator", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("XAxisOperator", "XAxis Operator")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_XAxisOperator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_XAxisOperator")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
	            If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					' Viewing mode hides operator 0, which also covers the time before the entry
					' is fetched. Examples: 0 is hidden, 3 (Month) is shown.
					If DashboardItem_XAxisOperator = 0 Then Return Not ( True)
					Return True
				Else
					Return True
				End If    
			Case Else
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblDashboardItem", "XAxisColumn", MaxLength := 100) > _
    Public ReadOnly Property DashboardItem_XAxisColumn As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim XAxisColumnValue As String = "(XAxisColumn Value)"
                Return XAxisColumnValue
			End If
        	Dim LKvm As LKDashboardItemViewModel = DashboardItem_DashboardItemLK
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.XAxisColumn
			End If
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_XAxisColumn_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("DashboardItem_XAxisColumn", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("XAxisColumn", "XAxis Column")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_XAxisColumn_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("DashboardItem_XAxisColumn")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					' Viewing mode hides an empty or Nothing column name, including the state
					' before the dashboard-item entry has been fetched.
					If DashboardItem_XAxisColumn = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblDashboardItem", "YAxisOperator") > _
    Public ReadOnly Property DashboardItem_YAxisOperator As Integer
        Get
            If Bootstrapper.isDesignMode Then
            	Dim YAxisOperatorValue As integer = 0
                Return YAxisOperatorValue
			End If
            Dim LKvm As LKDashboardItemViewModel = DashboardItem_DashboardItemLK
            If LKvm Is Nothing Then 
            	' Same fallback as the X-axis operator: 0 until the entry is cached, which formats
            	' as None and is hidden in viewing mode.
            	Return 0
            Else
				Return LKvm.YAxisOperator
            End If
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_YAxisOperator_Formatted As String
        Get
			Dim Dsc As String = ""
			if Not UserGetFormattedValue("DashboardItem_YAxisOperator" ,Dsc) Then 
            	' Same mapping as the X-axis text: 0 None, 1 Sum, 2 Count, 3 Month, 4 Day, and
            	' empty for any other code.
            	Select Case DashboardItem_YAxisOperator
            	Case 0
                	Dsc = "None"                    
			    Case 1
			        Dsc = "Sum"                    
			    Case 2
			        Dsc = "Count"                    
				Case 3
			        Dsc = "Month"                    
				Case 4
			        Dsc = "Day"                    
            	Case Else
               		Dsc = ""                    
            	End Select
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_YAxisOperator_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("DashboardItem_YAxisOperator", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("YAxisOperator", "YAxis Operator")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_YAxisOperator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_YAxisOperator")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
	            If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					' Viewing mode hides operator 0, which also covers the time before the entry
					' is fetched. Examples: 0 is hidden, 1 (Sum) is shown.
					If DashboardItem_YAxisOperator = 0 Then Return Not ( True)
					Return True
				Else
					Return True
				End If    
			Case Else
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblDashboardItem", "YAxisColumn", MaxLength := 100) > _
    Public ReadOnly Property DashboardItem_YAxisColumn As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim YAxisColumnValue As String = "(YAxisColumn Value)"
                Return YAxisColumnValue
			End If
        	Dim LKvm As LKDashboardItemViewModel = DashboardItem_DashboardItemLK
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.YAxisColumn
			End If
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_YAxisColumn_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("DashboardItem_YAxisColumn", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("YAxisColumn", "YAxis Column")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_YAxisColumn_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("DashboardItem_YAxisColumn")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					' Viewing mode hides an empty or Nothing Y-axis column name, including the
					' state before the entry has been fetched.
					If DashboardItem_YAxisColumn = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblDashboardItem", "Archive") > _
    Public ReadOnly Property DashboardItem_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
            	Dim ArchiveValue As boolean = False
                Return ArchiveValue
			End If
            Dim LKvm As LKDashboardItemViewModel = DashboardItem_DashboardItemLK
            If LKvm Is Nothing Then 
            	' Without a cached entry the archive flag reads False. The field's visibility rule
            	' does not depend on it: both view modes show it under DefaultVisibility.
            	Return False
            Else
				Return LKvm.Archive
            End If
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_Archive_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("DashboardItem_Archive", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property DashboardItem_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem_Archive")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
	            If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					Return True
				Else
					Return True
				End If    
			Case Else
                Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Resolves the user entry in three steps. If the parent record card is exactly a
    ''' UserViewModel, its own LKUserViewModel is returned and UserID is not consulted; GetType Is
    ''' compares the exact runtime type, so a derived class does not match. Otherwise Nothing is
    ''' returned when the relevant list is missing. Otherwise the result is a cached or newly found
    ''' entry whose ID matches UserID.
    ''' </summary>
    Public Property UserID_UserLK As LKUserViewModel 
		Get
		If ParentCollection IsNot Nothing AndAlso _
			ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso _
			ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(UserViewModel) Then 
        	Return CType(ParentCollection.ParentRecordCardViewModel, UserViewModel).LKUserViewModel 
		ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.UserLK Is Nothing Then 
			Return Nothing
		ElseIf ParentCollection Is Nothing AndAlso UserLK Is Nothing Then 
			Return Nothing
		Else
            ' The cache is kept while its ID still equals UserID. On a mismatch it is cleared
            ' first, so a UserID with no matching entry ends as Nothing rather than leaving the
            ' previous user in place. Example: the cache holds user A and UserID changes to B; the
            ' scan stores B, or leaves Nothing if B is absent.
            If m_UserID_UserLK Is Nothing OrElse _
                m_UserID_UserLK.ID <> UserID Then 
                m_UserID_UserLK = Nothing
                If ParentCollection IsNot Nothing Then 
                	' Linear scan in list order. The first entry with a matching ID wins, so
                	' duplicate IDs resolve to the earliest one.
                	For Each vm As LKUserViewModel In ParentCollection.UserLK
						If vm.ID = UserID Then
							m_UserID_UserLK = vm
							Exit For
						End If
                    Next
                Else
                	For Each vm As LKUserViewModel In UserLK
						If vm.ID = UserID Then
							m_UserID_UserLK = vm
							Exit For
						End If
                    Next
                End If
            End If
            Return m_UserID_UserLK
        End If
        End Get
        Set
            ' The entry is stored and then UserID is synced to it, so the key and the cache agree.
            ' When the IDs already match, only the cache is replaced and nothing is marked
            ' modified. Assigning Nothing clears the cache and keeps UserID.
            m_UserID_UserLK = Value
            If m_UserID_UserLK IsNot Nothing AndAlso UserID <> m_UserID_UserLK.ID Then
                UserID = m_UserID_UserLK.ID 
            	If Attached then ParentCollection.Modified = True else Modified = True
   		    End If
        End Set
    End Property
	Private m_UserID_UserLK As LKUserViewModel
    
    Public ReadOnly Property UserID_DisplayName As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim DisplayNameValue As String = "(DisplayName)"
                Return DisplayNameValue
			End If
        	' Reading UserID_UserLK here may run the list search, so the display name follows
        	' UserID as soon as the user list is available.
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.DisplayName
			End If
        End Get
    End Property

    <VSEditor("tblUser", "EmailSignature", MaxLength := 10000) > _
    Public ReadOnly Property UserID_EmailSignature As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim EmailSignatureValue As String = "(EmailSignature Value)"
                Return EmailSignatureValue
			End If
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.EmailSignature
			End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_EmailSignature_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_EmailSignature", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("EmailSignature", "Email Signature")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_EmailSignature_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("UserID_EmailSignature")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					' Viewing mode hides an empty signature; when no user entry resolves, the
					' value is Nothing, which equals "" and hides it as well.
					If UserID_EmailSignature = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblUser", "LicenceAllocated") > _
    Public ReadOnly Property UserID_LicenceAllocated As Boolean
        Get
           	If Bootstrapper.isDesignMode Then 
            	Dim LicenceAllocatedValue As Boolean = False
                Return LicenceAllocatedValue
			End If
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		' With no resolved user entry the licence flag reads False rather than failing.
        		' Its visibility rule shows it in both view modes.
        		Return False
        	Else
				Return LKvm.LicenceAllocated
			End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_LicenceAllocated_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_LicenceAllocated", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("LicenceAllocated", "Licence Allocated")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_LicenceAllocated_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("UserID_LicenceAllocated")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
	            If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					Return True
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblUser", "Theme", MaxLength := 50) > _
    Public ReadOnly Property UserID_Theme As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim ThemeValue As String = "(Theme Value)"
                Return ThemeValue
			End If
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.Theme
			End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_Theme_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_Theme", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("Theme", "Theme")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_Theme_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("UserID_Theme")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					If UserID_Theme = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblContact", "WorkEmail", MaxLength := 100) > _
    Public ReadOnly Property UserID_WorkEmail As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim WorkEmailValue As String = "(WorkEmail Value)"
                Return WorkEmailValue
			End If
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.WorkEmail
			End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_WorkEmail_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_WorkEmail", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_WorkEmail_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("UserID_WorkEmail")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					' Same viewing-mode rule as the other text projections: an empty value, or
					' Nothing from an unresolved user, hides the field.
					If UserID_WorkEmail = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblContact", "Email", MaxLength := 100) > _
    Public ReadOnly Property UserID_Email As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim EmailValue As String = "(Email Value)"
                Return EmailValue
			End If
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.Email
			End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_Email_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_Email", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_Email_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("UserID_Email")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					If UserID_Email = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblContact", "Title", MaxLength := 10) > _
    Public ReadOnly Property UserID_Title As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim TitleValue As String = "(Title Value)"
                Return TitleValue
			End If
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.Title
			End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_Title_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_Title", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_Title_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("UserID_Title")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					' Viewing mode hides an empty title. Editing mode shows it, even though this
					' projection is read-only here.
					If UserID_Title = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblContact", "FirstName", MaxLength := 30) > _
    Public ReadOnly Property UserID_FirstName As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim FirstNameValue As String = "(FirstName Value)"
                Return FirstNameValue
			End If
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.FirstName
			End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_FirstName_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_FirstName", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_FirstName_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("UserID_FirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					If UserID_FirstName = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblContact", "LastName", MaxLength := 30) > _
    Public ReadOnly Property UserID_LastName As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim LastNameValue As String = "(LastName Value)"
                Return LastNameValue
			End If
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.LastName
			End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_LastName_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_LastName", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_LastName_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("UserID_LastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					If UserID_LastName = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblContact", "Mobile1", MaxLength := 20) > _
    Public ReadOnly Property UserID_Mobile1 As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim Mobile1Value As String = "(Mobile1 Value)"
                Return Mobile1Value
			End If
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.Mobile1
			End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_Mobile1_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_Mobile1", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_Mobile1_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("UserID_Mobile1")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					If UserID_Mobile1 = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblContact", "ZendevioContactID") > _
    Public ReadOnly Property UserID_ZendevioContactID As Nullable(Of System.Guid)
        Get
           	If Bootstrapper.isDesignMode Then 
            	' The design-mode placeholder carries a value, so the nullable field previews as
            	' visible.
            	Dim ZendevioContactIDValue As System.Guid? = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return ZendevioContactIDValue
			End If
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.ZendevioContactID
			End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_ZendevioContactID_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_ZendevioContactID", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_ZendevioContactID_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("UserID_ZendevioContactID")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
	            If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					' The nullable key hides when it has no value, whether the entry holds none or
					' no user entry resolved, since both give Nothing.
					If UserID_ZendevioContactID Is Nothing Then Return Not ( True)
					Return True
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblContact", "BlockAllCommunication") > _
    Public ReadOnly Property UserID_BlockAllCommunication As Boolean
        Get
           	If Bootstrapper.isDesignMode Then 
            	Dim BlockAllCommunicationValue As Boolean = False
                Return BlockAllCommunicationValue
			End If
        	Dim LKvm As LKUserViewModel = UserID_UserLK 
        	If LKvm Is Nothing Then 
        		Return False
        	Else
				Return LKvm.BlockAllCommunication
			End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_BlockAllCommunication_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_BlockAllCommunication", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_BlockAllCommunication_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("UserID_BlockAllCommunication")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
	            ' Both view modes show the flag under DefaultVisibility, so a False read from an
	            ' unresolved user is still displayed.
	            If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					Return True
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblUser", "Archive") > _
    Public ReadOnly Property UserID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
            	Dim ArchiveValue As boolean = False
                Return ArchiveValue
			End If
            Dim LKvm As LKUserViewModel = UserID_UserLK
            If LKvm Is Nothing Then 
            	Return False
            Else
				Return LKvm.Archive
            End If
        End Get
    End Property
    
    Public ReadOnly Property UserID_Archive_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID_Archive", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property UserID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Archive")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
	            If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					Return True
				Else
					Return True
				End If    
			Case Else
                Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same resolution as UserID_UserLK, but the shortcut applies when the parent record card is
    ''' exactly a QueryPredicateViewModel; its own LKQueryPredicateViewModel is then returned.
    ''' </summary>
    Public Property QueryPredicateID_QueryPredicateLK As LKQueryPredicateViewModel 
		Get
		If ParentCollection IsNot Nothing AndAlso _
			ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso _
			ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(QueryPredicateViewModel) Then 
        	Return CType(ParentCollection.ParentRecordCardViewModel, QueryPredicateViewModel).LKQueryPredicateViewModel 
		ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.QueryPredicateLK Is Nothing Then 
			Return Nothing
		ElseIf ParentCollection Is Nothing AndAlso QueryPredicateLK Is Nothing Then 
			Return Nothing
		Else
            ' Cache reuse and reset follow the user lookup: keep the entry while its ID matches
            ' QueryPredicateID, otherwise clear it and rescan, and the first match wins.
            If m_QueryPredicateID_QueryPredicateLK Is Nothing OrElse _
                m_QueryPredicateID_QueryPredicateLK.ID <> QueryPredicateID Then 
                m_QueryPredicateID_QueryPredicateLK = Nothing
                If ParentCollection IsNot Nothing Then 
                	For Each vm As LKQueryPredicateViewModel In ParentCollection.QueryPredicateLK
						If vm.ID = QueryPredicateID Then
							m_QueryPredicateID_QueryPredicateLK = vm
							Exit For
						End If
                    Next
                Else
                	For Each vm As LKQueryPredicateViewModel In QueryPredicateLK
						If vm.ID = QueryPredicateID Then
							m_QueryPredicateID_QueryPredicateLK = vm
							Exit For
						End If
                    Next
                End If
            End If
            Return m_QueryPredicateID_QueryPredicateLK
        End If
        End Get
        Set
            ' Storing an entry with a different ID rewrites QueryPredicateID to match, which marks
            ' the model modified through that setter. A matching or Nothing entry changes only the
            ' cache.
            m_QueryPredicateID_QueryPredicateLK = Value
            If m_QueryPredicateID_QueryPredicateLK IsNot Nothing AndAlso QueryPredicateID <> m_QueryPredicateID_QueryPredicateLK.ID Then
                QueryPredicateID = m_QueryPredicateID_QueryPredicateLK.ID 
            	If Attached then ParentCollection.Modified = True else Modified = True
   		    End If
        End Set
    End Property
	Private m_QueryPredicateID_QueryPredicateLK As LKQueryPredicateViewModel
    
    Public ReadOnly Property QueryPredicateID_DisplayName As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim DisplayNameValue As String = "(DisplayName)"
                Return DisplayNameValue
			End If
        	Dim LKvm As LKQueryPredicateViewModel = QueryPredicateID_QueryPredicateLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.DisplayName
			End If
        End Get
    End Property

    <VSEditor("tblQueryPredicate", "QueryPredicateDsc", MaxLength := 100) > _
    Public ReadOnly Property QueryPredicateID_QueryPredicateDsc As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim QueryPredicateDscValue As String = "(QueryPredicateDsc Value)"
                Return QueryPredicateDscValue
			End If
        	Dim LKvm As LKQueryPredicateViewModel = QueryPredicateID_QueryPredicateLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.QueryPredicateDsc
			End If
        End Get
    End Property
    
    Public ReadOnly Property QueryPredicateID_QueryPredicateDsc_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryPredicateID_QueryPredicateDsc", Dsc) Then
            	' The fallback caption for the description is Query Predicate, the same default
            	' text used for QueryPredicateID_QueryPredicate below.
            	Dsc = EnsembleViewModel.GetTextString("QueryPredicateDsc", "Query Predicate")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property QueryPredicateID_QueryPredicateDsc_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("QueryPredicateID_QueryPredicateDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					' Viewing mode hides an empty description, which includes the state where no
					' query-predicate entry resolved.
					If QueryPredicateID_QueryPredicateDsc = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblQueryPredicate", "QueryPredicate", MaxLength := 4000) > _
    Public ReadOnly Property QueryPredicateID_QueryPredicate As String
        Get
        	If Bootstrapper.isDesignMode Then 
            	Dim QueryPredicateValue As String = "(QueryPredicate Value)"
                Return QueryPredicateValue
			End If
        	Dim LKvm As LKQueryPredicateViewModel = QueryPredicateID_QueryPredicateLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.QueryPredicate
			End If
        End Get
    End Property
    
    Public ReadOnly Property QueryPredicateID_QueryPredicate_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryPredicateID_QueryPredicate", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("QueryPredicate", "Query Predicate")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property QueryPredicateID_QueryPredicate_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("QueryPredicateID_QueryPredicate")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					' The predicate text is capped by VSEditor at 4000 characters. Like the other
					' text projections, it is hidden in viewing mode when it is empty or
					' unresolved.
					If QueryPredicateID_QueryPredicate = "" Then
						Return Not ( True)
					Else
						Return True
					End If
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblQueryPredicate", "QueryID") > _
    Public ReadOnly Property QueryPredicateID_QueryID As System.Guid
        Get
           	If Bootstrapper.isDesignMode Then 
            	Dim QueryIDValue As System.Guid = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return QueryIDValue
			End If
        	Dim LKvm As LKQueryPredicateViewModel = QueryPredicateID_QueryPredicateLK 
        	If LKvm Is Nothing Then 
        		Return Nothing
        	Else
				Return LKvm.QueryID
			End If
        End Get
    End Property
    
    Public ReadOnly Property QueryPredicateID_QueryID_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryPredicateID_QueryID", Dsc) Then
            	Dsc = EnsembleViewModel.GetTextString("QueryID", "Query ID")
            End If
            Return Dsc
        End Get
    End Property
    
    Public ReadOnly Property QueryPredicateID_QueryID_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("QueryPredicateID_QueryID")
            Case TortenixCoreEnums.CheckVisibilityEnum.PropertyNotVisible 
                Return False
	        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible 
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility 
	            If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then 
					Return True
				Else
					Return True
				End If
			Case Else 
                Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Builds a new instance on each read for the designer. It uses a new collection with Attach as
    ''' True, so the item is added to that collection's vmList, and assigns an empty
    ''' DashboardPartModel through ItemModelBase. Design-mode getters return placeholders before
    ''' reading that model.
    ''' </summary>
    Public Shared ReadOnly Property DashboardPartViewModel_DesignMode As DashboardPartViewModel
    	Get
        	Dim vm As New DashboardPartViewModel(New DashboardPartViewModelCollection, true)
            Dim model as New DashboardPartModel
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property
    
    
    ''' <summary>
    ''' Set by InitChart and Nothing until it runs. As an auto-property it raises no change
    ''' notification when replaced.
    ''' </summary>
    Public Property ChartDataViewModel As ChartDataViewModel
		
    Public ReadOnly Property Breakdown_Label As String
    Get
        	' These captions come from Language.GetLanguageString with a key and an English
        	' default, bypassing the UserGetLabelDsc hook that the column captions use.
        	Return Language.GetLanguageString("Breakdown_Label", "View breakdown of actual income and discounts given")
    End Get
    End Property
    Public ReadOnly Property Delegate_Label As String
    Get
        	Return Language.GetLanguageString("Delegate_Label", "Delegates by Discount")
    End Get
    End Property
    Public ReadOnly Property DelegateView_Label As String
    Get
        	Return Language.GetLanguageString("DelegateView_Label", "View breakdown of delegates grouped by discount")
    End Get
    End Property
    
    ''' <summary>
    ''' Builds the chart from scratch with three fixed sample pairs, replacing any earlier
    ''' ChartDataViewModel instance. Bindings that hold the old instance keep showing its data.
    ''' </summary>
    Public Sub InitChart()
    	ChartDataViewModel = New ChartDataViewModel()
        ChartDataViewModel.ChartCollection = New List(Of ChartStringValuePair)
        ChartDataViewModel.ChartCollection.Add(New ChartStringValuePair() With {.Label = "Value 1", .Value = 10})
        ChartDataViewModel.ChartCollection.Add(New ChartStringValuePair() With {.Label = "Value 2", .Value = 20})
        ChartDataViewModel.ChartCollection.Add(New ChartStringValuePair() With {.Label = "Value 3", .Value = 30})
        For Each ChartItem In ChartDataViewModel.ChartCollection
        	' Labels are rewritten in place to put the value first, in the current culture's
        	' currency format. Under en-US, Value 10 with label Value 1 becomes $10.00 - Value 1.
        	ChartItem.Label = String.Format("{0:C} - {1}", ChartItem.Value, ChartItem.Label)
        Next
        ' List(Of T) raises no change events itself, so one notification is sent after the list
        ' has been built and relabelled.
        ChartDataViewModel.RaisePropertyChanged("ChartCollection")                    
    End Sub
    ''' <summary>
    ''' Fetches the dashboard-item entry for the current key through DashboardItemProxy. The
    ''' getter's test is repeated here, so a direct call while a matching entry is cached makes no
    ''' server call.
    ''' </summary>
    Public Async Function EnsureDashboardItem_DashboardItemLKLoaded() As Task
		If m_DashboardItem_DashboardItemLK is Nothing OrElse m_DashboardItem_DashboardItemLK.ID <> DashboardItem Then
	        Dim proxy As DashboardItemProxy = New DashboardItemProxy()
	        Dim result As Tortenix.Models.ServerLKModelReplyContext(Of LKDashboardItemModel) = await proxy.DashboardItemLookupItemAsync(DashboardItem, False)
	        ' On failure the error is displayed and the cache keeps its earlier content. The next
	        ' read of DashboardItem_DashboardItemLK with a mismatched ID therefore starts another
	        ' attempt.
	        If Not result.Success Then
				DisplayErrorMessage("Lookup DashboardItem", result.ErrorContext, Nothing)
			Else
				' A new wrapper is cached around the returned model; its ID is what later reads
				' compare against DashboardItem.
				m_DashboardItem_DashboardItemLK = New LKDashboardItemViewModel() With {.LKDashboardItemModel = result.Model}
        		RaisePropertyChanged("DashboardItem_DashboardItemLK")
				RaisePropertyChanged("DashboardItem_DisplayName")
				' An empty property name notifies every property, so all DashboardItem_*
				' projections, their formatted texts and their visibility are read again in one
				' step.
				RaisePropertyChanged("")
		        ' LookupPopulated is told which lookup finished, after the notifications have been
		        ' raised.
		        LookupPopulated("DashboardItem_DashboardItemLK")
        	End If
        End If
    End Function
    Public Overrides Async Function GetItem(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' ID is set first because the parameterless overload reads Me.ID for the fetch.
        Me.ID = ID 'Set the ID When searching from lookup to will load the record
        Return Await GetItem(IncludeDependantsMask)
    End Function
    
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the UpdateRequired test, so it is recorded even when no fetch
        ' follows.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports False, a new ServerReplyContext is returned, and no proxy
        ' call, hook or notification takes place.
        If Not UpdateRequired() Then Return New ServerReplyContext()
        ' Lookups are loaded here only for a detached item. An attached item reads the
        ' collection's lists, so nothing is loaded for it in this method.
        If Not ParentCollection Is Nothing Then
	        'Wait for parent to refresh lookups
        Else
        	'Refresh lookups
			If Not LookupsLoaded Then Await LoadLookups()
	        
        End If
		'Get the Item
		
        MyBase.BeforeGetItem()
        Dim proxy As New DashboardPartProxy()
        Dim result As ServerModelReplyContext(Of DashboardPartModel) = Await proxy.GetDashboardPartAsync(ID, False)
        ' A failed reply is returned unchanged, leaving the current model, the flags and the
        ' bindings as they were.
        If result.Success Then
	        ' A successful reply with no model is turned into a failure whose error context names
	        ' the ID, so callers only need to test Success.
	        If result.Model is Nothing Then
				result.ResultInformation = ""
				result.Success = False
				result.ErrorContext = New ErrorContext($"DashboardPart with ID {ID} not found", "", "")
				Return result 'Not found
			Else
	            ' Steps in order: assign the model, run LoadLinkedTables and AfterGetItem, notify
	            ' all bindings, and clear Modified last so any flag raised by the earlier steps is
	            ' reset.
	            ItemModel = result.Model
				LoadLinkedTables		
        		AfterGetItem
				RaisePropertyChanged("")
				Modified = False
	        End If
		End If
        Return result
    End Function

	''' <summary>
	''' Runs a fixed pipeline and stops at the first failed step, returning that step's reply:
	''' OKToSave, BeforeUpdateUserCode, the proxy update of ItemModel, then AfterUpdateUserCode.
	''' </summary>
	Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim retVal = OKToSave
        If Not retVal.Success Then Return retVal   
		retVal = Await BeforeUpdateUserCode()
		If Not retVal.Success Then
			Return retVal
		Else
            Dim proxy As New DashboardPartProxy()
	        retVal = Await proxy.UpdateDashboardPartAsync(ItemModel, False)
			If Not retVal.Success Then
				Return retVal
			Else
				retVal = Await AfterUpdateUserCode()
	            If Not retVal.Success Then
					Return retVal   
	            Else
	            	' Modified is cleared only when every step has succeeded. If the server update
	            	' succeeds but AfterUpdateUserCode fails, that failure is returned and
	            	' Modified stays True.
	            	Modified = False
	            	Return retVal
		        End If
	        End If
        End If
    End Function

    ''' <summary>
    ''' Loads both lookup lists once per instance and returns True on every path, including when a
    ''' lookup call failed.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' LookupsLoaded is set before the first await. A second call made while loading is in
            ' progress returns True at once without waiting for the lists, and a failed load is
            ' not retried.
            LookupsLoaded = True
            Dim proxyUser As New UserProxy()
            ' ConfigureAwait(False) lets the rest of the method, including the property
            ' assignments and notifications below, continue on a thread-pool thread rather than on
            ' the caller's context.
            Dim resultUser As ServerLKModelListReplyContext(Of LKUserModel) = Await proxyUser.UserLookupAsync("", False).ConfigureAwait(False)
            Dim listUser As New List(Of LKUserViewModel)
            ' A failed call leaves an empty list rather than Nothing. UserID_UserLK then searches
            ' and finds nothing, and AvailableUserLK returns an empty list when the base result is
            ' Nothing.
            If resultUser.Success Then
                For Each modelUser As LKUserModel In resultUser.ModelList
                    listUser.Add(New LKUserViewModel() With {.LKUserModel = modelUser})
                Next
                ' Assigning through UserLK writes m_UserLK, which the getter returns only while
                ' ParentCollection is Nothing.
                UserLK = listUser
            Else
                UserLK = New List(Of LKUserViewModel)
            End If
            ' These notifications make bound pickers and display names read again once the list is
            ' in place.
            RaisePropertyChanged("AvailableUserLK")
            RaisePropertyChanged("User_DisplayName")
            RaisePropertyChanged("UserID_DisplayName")

            ' The query-predicate list is requested only after the user list has been handled, so
            ' the two requests run one after the other.
            Dim proxyQueryPredicate As New QueryPredicateProxy()
            Dim resultQueryPredicate As ServerLKModelListReplyContext(Of LKQueryPredicateModel) = Await proxyQueryPredicate.QueryPredicateLookupAsync("", False).ConfigureAwait(False)
            Dim listQueryPredicate As New List(Of LKQueryPredicateViewModel)
            If resultQueryPredicate.Success Then
                For Each modelQueryPredicate As LKQueryPredicateModel In resultQueryPredicate.ModelList
                    listQueryPredicate.Add(New LKQueryPredicateViewModel() With {.LKQueryPredicateModel = modelQueryPredicate})
                Next
                QueryPredicateLK = listQueryPredicate
            Else
                ' As with users, a failed call leaves an empty list, so
                ' QueryPredicateID_QueryPredicateLK finds no match instead of returning Nothing
                ' because the list is missing.
                QueryPredicateLK = New List(Of LKQueryPredicateViewModel)
            End If
            RaisePropertyChanged("AvailableQueryPredicateLK")
            RaisePropertyChanged("QueryPredicate_DisplayName")
            RaisePropertyChanged("QueryPredicateID_DisplayName")
        End If
        Return True
    End Function
End Class
