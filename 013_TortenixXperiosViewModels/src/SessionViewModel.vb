' Wraps one session record as a bindable view model. Each field property (start and end time, menu
' item key, user and session identifiers) reads from the loaded SessionModel when there is one,
' otherwise from the lookup view model, and returns fixed sample values in design mode. When a
' model is loaded, setters write into it, raise change notifications for the property and its
' dependants, flag the model, this item and (if attached) the parent collection as modified, and
' pass the old value to PropertyModified. The _Label, _ToolTip, _Visible and _Formatted companions
' ask user hooks first, then fall back to language strings or default rules. GetItemAsync fetches
' the model through SessionProxy, and SaveDataAsync wraps the update in user hooks before sending
' a sync copy through UpdateLKDataAsync.
Imports System
Imports System.ComponentModel
Imports System.Threading
Imports System.Threading.Tasks

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
 
Public Class SessionViewModel
  Inherits ListModifyItemBaseViewModel 
  
#Region " Public Constructors "
  
  
  
#End Region
#Region " Initialisation "    

  ''' <summary>
  ''' ParentCollection may be Nothing; the null-conditional then leaves ParentViewModel as Nothing.
  ''' Attach set to True needs a non-null collection, because the item then adds itself to that
  ''' collection's VmList. All fields are assigned before InitialiseViewModel, so initialisation
  ''' sees the parent, model and lookup already in place.
  ''' </summary>
  Public Sub New(ParentCollection As SessionViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
    MyBase.New()
    Me.ParentListCollection = ParentCollection
    Me.ParentViewModel = ParentCollection?.ParentViewModel
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach

    Me.ComplexViewModel = ComplexViewModel

    ' Me.ParentCollection is the typed cast of ParentListCollection, so it depends on the
    ' assignment made a few lines above.
    If Attach Then Me.ParentCollection.VmList.Add(Me)

    ItemTypeDsc = "Sessions"

    InitialiseViewModel()
  End Sub
  
  ''' <summary>
  ''' Replaces LKViewModel with a new LKSessionViewModel that holds an empty LKSessionModel.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    LKViewModel = New LKSessionViewModel With {.LKSessionModel = New LKSessionModel}
  End Sub
         
#End Region
#Region "Public properties" 

  ''' <summary>
  ''' Typed view of the base ParentListCollection; CType gives Nothing when the base field is
  ''' Nothing.
  ''' </summary>
  Public Shadows ReadOnly Property ParentCollection As SessionViewModelCollection
      Get
        Return CType(ParentListCollection, SessionViewModelCollection)
      End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase, so reads and writes through either name share one model.
    ''' </summary>
    Public Shadows Property ItemModel As SessionModel
      Get
        Return CType(ItemModelBase, SessionModel)
      End Get
      Set(value As SessionModel)
        ItemModelBase = value
      End Set
    End Property
  
#End Region
#Region "Enable Menu Items"
''' <summary>
''' A non-empty result from the user formatting hook wins. Otherwise a missing end date gives an
''' empty string, and a set one is shown as two-digit day, abbreviated month and two-digit year
''' joined by hyphens, in the current UI culture.
''' </summary>
Public ReadOnly Property EndDateTime_Formatted As String
     Get
       Dim GetFormattedValue As String = ""
       If UserGetFormattedValue("EndDateTime", GetFormattedValue) Then
         Return GetFormattedValue
       End If

       If EndDateTime Is Nothing Then Return GetFormattedValue
       Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDateTime)
     End Get
   End Property
  
   <VSEditor("tblSession","EndDateTime")>
   Public Property EndDateTime As Nullable(Of Date)
     Get
       ' Design mode returns a fixed date so designers have a value without any model.
       If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
       If ItemModel IsNot Nothing Then
         If ItemModel.EndDateTime.HasValue Then
           Return ItemModel.EndDateTime
         Else
           Return Nothing
         End If
       Else
         ' With no model, the value comes from the lookup view model by column name; with neither,
         ' the result is Nothing.
         If LKSessionViewModel IsNot Nothing 
           Return LKSessionViewModel.GetValue(Of Nullable(Of Date))("EndDateTime")
         End If
         Return Nothing
       End If
     End Get
     Set(value As Nullable(Of Date))
       If ItemModel IsNot Nothing Then
         ' The old value is captured before the change so PropertyModified can receive it.
         Dim CurrValue = ItemModel.EndDateTime
         ' _Formatted and _Visible are derived from EndDateTime, so they are notified together
         ' with it.
         If ChangePropertyValue(ItemModel.EndDateTime, value, "EndDateTime") Then
           RaisePropertyChanged("EndDateTime")
           RaisePropertyChanged("EndDateTime_Formatted")
           RaisePropertyChanged("EndDateTime_Visible")
         End If
         ' The modified flags and PropertyModified run even when ChangePropertyValue reports no
         ' change, so assigning the same value still marks the item dirty.
         ItemModel.MarkAsModified()
         If Attached Then ParentCollection.Modified = True
         Modified = True
         PropertyModified(Of Nullable(Of Date))("EndDateTime", CurrValue, True)
       End If
     End Set
   End Property

   ReadOnly Property EndDateTime_Label As String
      Get
        Dim GetLabelText As String = ""
        If UserGetLabelDsc("EndDateTime", GetLabelText) Then
          Return GetLabelText
        End If

        Return XperiosLanguage.GetLanguageString("EndDateTime", "End Date Time")
      End Get
    End Property
  
   ''' <summary>
   ''' Maps a check box onto the nullable date. Checking writes today's date at midnight, replacing
   ''' any date already set, and unchecking clears it. Both go through the EndDateTime setter, so
   ''' modification tracking happens there as well as in the PropertyModified call here.
   ''' </summary>
   Property EndDateTime_IsChecked As Boolean
      Get
        Return EndDateTime.HasValue
      End Get
      Set(value As Boolean)
        Dim OrgValue = (EndDateTime.HasValue)
        EndDateTime = If(value, DateTime.Now.Date, New Nullable(Of Date))
        RaisePropertyChanged("EndDateTime_IsChecked")
        RaisePropertyChanged("EndDateTime_Visible")
        PropertyModified(Of Boolean)("EndDateTime_IsChecked", OrgValue, True)
      End Set
    End Property
  
   ''' <summary>
   ''' User hook Hide or Show decides outright. With Notspecified, the field is hidden only in
   ''' Editing mode when no end date is set; any other enum value hides it.
   ''' </summary>
   ReadOnly Property EndDateTime_Visible As Boolean
      Get
        Dim UserVisibleValue = UserCodeCheckVisibility("EndDateTime")
        Select Case UserVisibleValue
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            If ViewMode = ViewModeEnumeration.Editing Then
              If EndDateTime Is Nothing Then Return False
              Return True
            Else
              Return True
            End If
        End Select
        Return False
      End Get
    End Property
  
   ReadOnly Property EndDateTime_ToolTip As String
      Get
        ' In VB a Nothing string equals "", so a missing user tooltip also falls through to the
        ' language string.
        Dim GetToolTip As String = UserDefinedToolTip("EndDateTime")
        If Not GetToolTip = "" Then Return GetToolTip
        Return XperiosLanguage.GetLanguageString("EndDateTime_ToolTip", "Enter End Date Time")
      End Get
    End Property
  
   ''' <summary>
   ''' MaxLength is declared on the editor attribute only; this setter does not trim or check
   ''' length.
   ''' </summary>
   <VSEditor("tblSession","MenuItemKey", MaxLength:=100)>
   Public Property MenuItemKey As String
     Get
       If Bootstrapper.IsDesignMode Then Return "(MenuItemKey Value)"
       If ItemModel IsNot Nothing Then
           Return ItemModel.MenuItemKey
       Else
         If LKSessionViewModel IsNot Nothing 
           Return LKSessionViewModel.GetValue(Of String)("MenuItemKey")
         End If
         Return Nothing
       End If
     End Get
     Set(value As String)
       ' Nothing is ignored rather than stored, so clearing the key needs an empty string.
       If value Is Nothing Then Exit Property
       If ItemModel IsNot Nothing Then
         Dim CurrValue = ItemModel.MenuItemKey
         If ChangePropertyValue(ItemModel.MenuItemKey, value, "MenuItemKey") Then RaisePropertyChanged("MenuItemKey")
         ItemModel.MarkAsModified()
         If Attached Then ParentCollection.Modified = True
         Modified = True
         PropertyModified(Of String)("MenuItemKey", CurrValue, True)
       End If
     End Set
   End Property

   ReadOnly Property MenuItemKey_Label As String
      Get
        Dim GetLabelText As String = ""
        If UserGetLabelDsc("MenuItemKey", GetLabelText) Then
          Return GetLabelText
        End If

        Return XperiosLanguage.GetLanguageString("MenuItemKey", "Menu Item Key")
      End Get
    End Property
  
   ReadOnly Property MenuItemKey_Visible As Boolean
      Get
        Dim UserVisibleValue = UserCodeCheckVisibility("MenuItemKey")
        Select Case UserVisibleValue
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            If ViewMode = ViewModeEnumeration.Editing Then
              ' In VB this comparison is also true for Nothing, so in Editing mode both an empty
              ' and a missing key hide the field.
              If MenuItemKey = "" Then Return False
              Return True
            Else
              Return True
            End If
        End Select
        Return False
      End Get
    End Property
  
   ReadOnly Property MenuItemKey_ToolTip As String
      Get
        Dim GetToolTip As String = UserDefinedToolTip("MenuItemKey")
        If Not GetToolTip = "" Then Return GetToolTip
        Return XperiosLanguage.GetLanguageString("MenuItemKey_ToolTip", "Enter Menu Item Key")
      End Get
    End Property
  
   <VSEditor("tblSession","SessionID")>
   Public Property SessionID As Guid
     Get
       If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
       If ItemModel IsNot Nothing Then
           Return ItemModel.SessionID
       Else
         If LKSessionViewModel IsNot Nothing 
           ' The lookup stores the session identifier under the column name "ID", not "SessionID".
           Return LKSessionViewModel.GetValue(Of Guid)("ID")
         End If
         Return Nothing
       End If
     End Get
     Set(value As Guid)
       If ItemModel IsNot Nothing Then
         Dim CurrValue = ItemModel.SessionID
         If ChangePropertyValue(ItemModel.SessionID, value, "SessionID") Then RaisePropertyChanged("SessionID")
         ItemModel.MarkAsModified()
         If Attached Then ParentCollection.Modified = True
         Modified = True
         PropertyModified(Of Guid)("SessionID", CurrValue, True)
       End If
     End Set
   End Property

   ReadOnly Property SessionID_Label As String
      Get
        Dim GetLabelText As String = ""
        If UserGetLabelDsc("SessionID", GetLabelText) Then
          Return GetLabelText
        End If

        Return XperiosLanguage.GetLanguageString("SessionID", "Session ID")
      End Get
    End Property
  
   ''' <summary>
   ''' Unlike the date and key fields, Notspecified shows this field in every view mode.
   ''' </summary>
   ReadOnly property SessionID_Visible As Boolean
      Get
        Dim UserVisibleValue = UserCodeCheckVisibility("SessionID")
        Select Case UserVisibleValue
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Dim ViewMode = Me.ViewMode
            Return True
        End Select
        Return False
      End Get
    End Property
  
   ReadOnly Property SessionID_ToolTip As String
      Get
        Dim GetToolTip As String = UserDefinedToolTip("SessionID")
        If Not GetToolTip = "" Then Return GetToolTip
        Return XperiosLanguage.GetLanguageString("SessionID_ToolTip", "Enter Session ID")
      End Get
    End Property
  
   Public ReadOnly Property StartDateTime_Formatted As String
     Get
       Dim GetFormattedValue As String = ""
       If UserGetFormattedValue("StartDateTime", GetFormattedValue) Then
         Return GetFormattedValue
       End If

       ' StartDateTime is not nullable, so a date string is always produced, even for the default
       ' Date value.
       Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
     End Get
   End Property
  
   <VSEditor("tblSession","StartDateTime")>
   Public Property StartDateTime As Date
     Get
       If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
       If ItemModel IsNot Nothing Then
           Return ItemModel.StartDateTime
       Else
         If LKSessionViewModel IsNot Nothing 
           Return LKSessionViewModel.GetValue(Of Date)("StartDateTime")
         End If
         ' Nothing for a Date yields the type's default value, which StartDateTime_Visible treats
         ' as unset.
         Return Nothing
       End If
     End Get
     Set(value As Date)
       If ItemModel IsNot Nothing Then
         Dim CurrValue = ItemModel.StartDateTime
         If ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then
           RaisePropertyChanged("StartDateTime")
           RaisePropertyChanged("StartDateTime_Formatted")
         End If
         ItemModel.MarkAsModified()
         If Attached Then ParentCollection.Modified = True
         Modified = True
         PropertyModified(Of Date)("StartDateTime", CurrValue, True)
       End If
     End Set
   End Property

   ReadOnly Property StartDateTime_Label As String
      Get
        Dim GetLabelText As String = ""
        If UserGetLabelDsc("StartDateTime", GetLabelText) Then
          Return GetLabelText
        End If

        Return XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
      End Get
    End Property
  
   ReadOnly Property StartDateTime_Visible As Boolean
      Get
        Dim UserVisibleValue = UserCodeCheckVisibility("StartDateTime")
        Select Case UserVisibleValue
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            If ViewMode = ViewModeEnumeration.Editing Then
              ' Compares against the default Date, so an unset start time hides the field while
              ' editing.
              If StartDateTime = Nothing Then Return False
              Return True
            Else
              Return True
            End If
        End Select
        Return False
      End Get
    End Property
  
   ReadOnly Property StartDateTime_ToolTip As String
      Get
        Dim GetToolTip As String = UserDefinedToolTip("StartDateTime")
        If Not GetToolTip = "" Then Return GetToolTip
        Return XperiosLanguage.GetLanguageString("StartDateTime_ToolTip", "Enter Start Date Time")
      End Get
    End Property
  
   <VSEditor("tblSession","UserID")>
   Public Property UserID As Guid
     Get
       If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
       If ItemModel IsNot Nothing Then
           Return ItemModel.UserID
       Else
         If LKSessionViewModel IsNot Nothing 
           Return LKSessionViewModel.GetValue(Of Guid)("UserID")
         End If
         Return Nothing
       End If
     End Get
     Set(value As Guid)
       If ItemModel IsNot Nothing Then
         Dim CurrValue = ItemModel.UserID
         If ChangePropertyValue(ItemModel.UserID, value, "UserID") Then RaisePropertyChanged("UserID")
         ItemModel.MarkAsModified()
         If Attached Then ParentCollection.Modified = True
         Modified = True
         PropertyModified(Of Guid)("UserID", CurrValue, True)
       End If
     End Set
   End Property

   ReadOnly Property UserID_Label As String
      Get
        Dim GetLabelText As String = ""
        If UserGetLabelDsc("UserID", GetLabelText) Then
          Return GetLabelText
        End If

        Return XperiosLanguage.GetLanguageString("UserID", "User ID")
      End Get
    End Property
  
   ReadOnly property UserID_Visible As Boolean
      Get
        Dim UserVisibleValue = UserCodeCheckVisibility("UserID")
        Select Case UserVisibleValue
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Dim ViewMode = Me.ViewMode
            Return True
        End Select
        Return False
      End Get
    End Property
  
   ReadOnly Property UserID_ToolTip As String
      Get
        Dim GetToolTip As String = UserDefinedToolTip("UserID")
        If Not GetToolTip = "" Then Return GetToolTip
        Return XperiosLanguage.GetLanguageString("UserID_ToolTip", "Enter User ID")
      End Get
    End Property
  
    ''' <summary>
    ''' Typed cast of LKViewModel; Nothing until a lookup view model is assigned.
    ''' </summary>
    Public ReadOnly Property LKSessionViewModel As LKSessionViewModel
      Get
        Return CType(LKViewModel, LKSessionViewModel)
      End Get
    End Property
   
#End Region
#Region "Public overrides"
  
  ''' <summary>
  ''' Root comes from the parent collection, so a detached item with no collection has no root.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.RootViewModel
    End Get
  End Property
#End Region 
#Region "Save and load data"
 
''' <summary>
''' Calls the server only when no model is loaded; otherwise it returns an empty reply without any
''' server call. The fetch uses SessionID, which without a model is read from the lookup view model.
''' </summary>
Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    If ItemModel Is Nothing Then
      Return Await Me.GetItemAsync
    End If
    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Uses the current SessionID property as the key, so the lookup supplies it when no model is
  ''' loaded.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Return Await GetItemAsync(SessionID, IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' Order: store the mask, stop with an empty reply if UpdateRequiredAsync says nothing is needed,
  ''' load lookups only when there is no parent collection, then run BeforeGetItem and fetch. On
  ''' failure ItemModel is left unchanged.
  ''' </summary>
  Public Overrides Async Function GetItemAsync (ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    
    Me.IncludeDependantsMask = IncludeDependantsMask
    If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
    If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
    
    BeforeGetItem()

    Dim ret = Await New SessionProxy(UseMaster,False).GetSessionModelAsync(ID)
    If ret.Success Then
      ' A successful call that returns no model is turned into a failure with a not-found error,
      ' so callers only need to check Success.
      if ret.Model Is nothing Then
        ret.ResultInformation = ""
        ret.Success = False
        ret.ErrorContext = new ErrorContext($"Session with ID {ID} not found","","")
        Return ret.ToServerReplyContext
      End If

      ItemModel = ret.Model
      ' The linked-table reply is not checked; its result does not affect the returned reply.
      Dim retLT = Await LoadLinkedTablesAsync()
      Await AfterGetItemAsync()
      ' Cleared after AfterGetItemAsync, so changes made by the hook do not leave a freshly loaded
      ' item marked modified.
      Modified = False
    End If

    Return ret.ToServerReplyContext
  End Function

  ''' <summary>
  ''' Returns an empty reply without contacting the server.
  ''' </summary>
  Protected Friend Async Function GetLinkedTablesAsync() As Task (Of ServerReplyContext )
    Return Await Task.FromResult(New ServerReplyContext)
  End Function
  ''' <summary>
  ''' Loads nothing and returns an empty reply.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task (Of ServerReplyContext)
    
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' The before-update hook can veto the save by returning an unsuccessful reply. Modified is
  ''' cleared only after the proxy update and the after-update hook both succeed. The returned value
  ''' is the after-hook reply, and the sync step that follows does not change it.
  ''' </summary>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    Dim ret = Await BeforeUpdateUserCodeAsync
    If ret.Success = False Then Return ret
    
    Dim proxy = New SessionProxy(UseMaster,false)
      
    ret = await proxy.UpdateSessionModelAsync(ItemModel)
    If Not ret.Success Then Return ret
    
    ret = Await AfterUpdateUserCodeAsync
      If Not ret.Success Then Return ret
      Modified = False

    ' The same proxy instance is reused for the sync update.
    Await UpdateLKDataAsync(proxy)
    
    Return ret
  End Function

  ''' <summary>
  ''' Dereferences ItemModel, so a model must be loaded. Added or modified takes precedence: a new
  ''' SessionModel is built from the current property values and sent, and the function exits so no
  ''' delete is sent as well. A deleted item sends only its SessionID; otherwise nothing is sent.
  ''' </summary>
  Public Async Function UpdateLKDataAsync(SessionProxy As SessionProxy) As Task
    If ItemModel.WasAddedOrModified Then
      Await SessionProxy.UpdateSessionToSyncAsync(True,New SessionModel With{
        .SessionID = SessionID,
        .UserID = UserID,
        .MenuItemKey = MenuItemKey,
        .StartDateTime = StartDateTime,
        .EndDateTime = EndDateTime})

      Exit Function
    End If

    If ItemModel.WasDeleted Then
      Await SessionProxy.DeleteSessionToSyncAsync(True,SessionID)
    End If
  End Function
  
  ''' <summary>
  ''' Sessions have no lookups to load; the flag is set so callers treat lookups as ready.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
