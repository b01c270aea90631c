' Binds a contact record's fields to a form. Each field's value property reads from the loaded
' ContactModel, or, when no model is loaded, from the LKContactViewModel by field name. Writes go
' back to the model, raise change notifications and are recorded through PropertyModified.
' Companion properties give fields a label, tooltip, visibility rule, formatted text or checkbox.
' Each of these asks a user hook (UserGetLabelDsc, UserDefinedToolTip, UserCodeCheckVisibility,
' UserGetFormattedValue) first and falls back to a built-in default. Constructors wire the parent
' view models, and the business type and contact tag lookup lists feed the checkbox and picker
' logic.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels
Partial Public Class ContactViewModel 
	Inherits RecordCardBaseViewModel(Of ContactModel) 

''' <summary>
''' A Hide or Show answer from the user hook decides visibility outright. Otherwise the field is
''' hidden only in read-only view when Notes is empty, and in any other view mode it is shown. VB
''' string equality treats Nothing as "", so a null note also counts as empty here.
''' </summary>
Public ReadOnly Property Notes_Visible As Boolean
   Get
        Select Case UserCodeCheckVisibility("Notes")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide
             Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show
             Return True
          Case Else
             If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
               If Notes = "" Then Return False
               Return True
             Else
               Return True
             End If
        End Select
   End Get
End Property
   
   ''' <summary>
   ''' A tooltip from the user hook wins. An empty or Nothing result (both equal "" in VB
   ''' comparison) falls back to a fixed "Enter ..." prompt, a pattern every _ToolTip property below
   ''' repeats.
   ''' </summary>
   Public ReadOnly Property Notes_ToolTip As String
   Get
      Dim Msg As String = UserDefinedToolTip("Notes")
      If Msg = "" Then Msg = "Enter Notes"
      Return Msg
   End Get
   End Property
   
   ''' <summary>
   ''' The getter checks sources in a fixed order: design mode returns a fixed value without
   ''' touching any model, then the loaded ItemModel, then the lookup view model, and finally
   ''' Nothing.
   ''' </summary>
   <VSEditor("tblContact", "ZendevioContactID")> _
   Public Property ZendevioContactID As Nullable(Of Guid)
   Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Once a model is loaded it is the only source. A null field returns Nothing here and the
      ' lookup view model is never consulted.
      If ItemModel IsNot Nothing Then
         If ItemModel.ZendevioContactID.HasValue Then
            Return ItemModel.ZendevioContactID
         Else
         Return Nothing
         End If
      End If 
       
      ' Without a model the value is fetched by its field name string from the lookup view model,
      ' so renaming the property requires changing this key too.
      If LKContactViewModel IsNot Nothing Then
         Return LKContactViewModel.GetValue(Of Nullable(Of Guid))("ZendevioContactID")
      End If      
      
      Return Nothing
   End Get
   Set (Value As Nullable(Of Guid))
      ' The setter reads ItemModel without a null check, so a model must be loaded before
      ' assigning. The old value is captured before the change call so PropertyModified receives
      ' the prior value.
      Dim OldValue As Guid? = ItemModel.ZendevioContactID
      ' Change notification is raised only when ChangePropertyValue reports a change, but
      ' PropertyModified runs on every assignment, including one with an equal value.
      If ChangePropertyValue(ItemModel.ZendevioContactID, Value, "ZendevioContactID") Then
         RaisePropertyChanged("ZendevioContactID")
      End If
      PropertyModified("ZendevioContactID", OldValue, True)  
      
   End Set
   End Property

''' <summary>
''' A caption from the user hook wins. Otherwise GetTextString is asked for the "ZendevioContactID"
''' text key with "Zendevio Contact ID" as the default text.
''' </summary>
Public ReadOnly Property ZendevioContactID_Label As String
   Get
      Dim LabelValue = ""
		If UserGetLabelDsc("ZendevioContactID", LabelValue) = False Then		
			LabelValue = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
		End If			
      Return LabelValue
   End Get
End Property

''' <summary>
''' The checkbox has no stored state of its own: it reads back as ticked exactly when
''' ZendevioContactID has a value.
''' </summary>
Public Property ZendevioContactID_IsChecked As Boolean
   Get
      Return ZendevioContactID.HasValue
   End Get
   Set
      Dim OldValue As Boolean = ZendevioContactID.HasValue
      ' Unticking clears the id. Ticking assigns nothing, so if no id is set the checkbox reads
      ' back as unticked after the notifications below.
      If Value = False Then
          ZendevioContactID = Nothing         
      Else
      End If
      ' Both the checkbox and the visibility rule derive from HasValue, so both are re-raised
      ' whatever branch ran.
      RaisePropertyChanged("ZendevioContactID_IsChecked")
      RaisePropertyChanged("ZendevioContactID_Visible")
      ' The modification is recorded under the checkbox name with the Boolean state from before
      ' the change.
      PropertyModified("ZendevioContactID_IsChecked", OldValue, True)
   End Set
End Property

Public ReadOnly Property ZendevioContactID_Visible As Boolean
   Get
      Select Case UserCodeCheckVisibility("ZendevioContactID")         
         Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
         Case Else
            If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
              If ZendevioContactID.HasValue = False Then Return False
              Return True
            Else
              Return True
            End If
      End Select   
   End Get
End Property  

Public ReadOnly Property ZendevioContactID_ToolTip As String
   Get
      Dim Msg As String = UserDefinedToolTip("ZendevioContactID")
      If Msg = "" Then Msg = "Enter ZendevioContactID"
      Return Msg
   End Get
End Property         
   
   ''' <summary>
   ''' Follows the same source order and null handling as ZendevioContactID. A loaded model with no
   ''' business type returns Nothing.
   ''' </summary>
   <VSEditor("tblContact", "BusinessType")> _
   Public Property BusinessType As Nullable(Of Guid)
   Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
         If ItemModel.BusinessType.HasValue Then
            Return ItemModel.BusinessType
         Else
         Return Nothing
         End If
      End If 
       
      If LKContactViewModel IsNot Nothing Then
         Return LKContactViewModel.GetValue(Of Nullable(Of Guid))("BusinessType")
      End If      
      
      Return Nothing
   End Get
   Set (Value As Nullable(Of Guid))
      Dim OldValue As Guid? = ItemModel.BusinessType
      If ChangePropertyValue(ItemModel.BusinessType, Value, "BusinessType") Then
         RaisePropertyChanged("BusinessType")
      End If
      PropertyModified("BusinessType", OldValue, True)  
      
   End Set
   End Property

Public ReadOnly Property BusinessType_Label As String
   Get
      Dim LabelValue = ""
		If UserGetLabelDsc("BusinessType", LabelValue) = False Then		
			LabelValue = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
		End If			
      Return LabelValue
   End Get
End Property

Public Property BusinessType_IsChecked As Boolean
   Get
      Return BusinessType.HasValue
   End Get
   Set
      Dim OldValue As Boolean = BusinessType.HasValue
      If Value = False Then
          BusinessType = Nothing         
      Else
          ' Checking the box selects the first business type not archived. If there is none,
          ' a message is shown and no value is assigned, so the checkbox reads back as unchecked.
          If AvailableBusinessTypeLK Is Nothing OrElse AvailableBusinessTypeLK.Count = 0 Then
              BaseViewModel.DisplayMessage("Select " & BusinessType_Label, "No 'Business Types' found. Please close this form and define at least one 'Business Type' in order to select this option")
          Else
              BusinessType_BusinessTypeLK = AvailableBusinessTypeLK(0)            
              RaisePropertyChanged("BusinessType_BusinessTypeLK")
          End If
      End If
      RaisePropertyChanged("BusinessType_IsChecked")
      RaisePropertyChanged("BusinessType_Visible")
      PropertyModified("BusinessType_IsChecked", OldValue, True)
   End Set
End Property

Public ReadOnly Property BusinessType_Visible As Boolean
   Get
      Select Case UserCodeCheckVisibility("BusinessType")         
         Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
         Case Else
            If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
              If BusinessType.HasValue = False Then Return False
              Return True
            Else
              Return True
            End If
      End Select   
   End Get
End Property  

Public ReadOnly Property BusinessType_ToolTip As String
   Get
      Dim Msg As String = UserDefinedToolTip("BusinessType")
      If Msg = "" Then Msg = "Enter BusinessType"
      Return Msg
   End Get
End Property         
   
   ''' <summary>
   ''' A Single has no null state. When neither the model nor the lookup view model exists, the
   ''' getter returns 0, which is also the value the visibility rule treats as empty.
   ''' </summary>
   <VSEditor("tblContact", "Longitude")> _
   Public Property Longitude As Single
   Get
      If Bootstrapper.isDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
         Return ItemModel.Longitude
      End If 
       
      If LKContactViewModel IsNot Nothing Then
         Return LKContactViewModel.GetValue(Of Single)("Longitude")
      End If      
      
      Return 0
   End Get
   Set (Value As Single)
      Dim OldValue As Single = ItemModel.Longitude
      If ChangePropertyValue(ItemModel.Longitude, Value, "Longitude") Then
         RaisePropertyChanged("Longitude")
      End If
      PropertyModified("Longitude", OldValue, True)  
      
   End Set
   End Property

Public ReadOnly Property Longitude_Label As String
   Get
      Dim LabelValue = ""
		If UserGetLabelDsc("Longitude", LabelValue) = False Then		
			LabelValue = EnsembleViewModel.GetTextString("Longitude", "Longitude")
		End If			
      Return LabelValue
   End Get
End Property

Public ReadOnly Property Longitude_Visible As Boolean
   Get
      Select Case UserCodeCheckVisibility("Longitude")         
         Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
         Case Else
            If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
              ' Zero counts as empty, so in read-only view a longitude of exactly 0.0 is hidden,
              ' while 0.5 or -0.5 is shown.
              If Longitude = 0 Then Return False
              Return True
            Else
              Return True
            End If
      End Select   
   End Get
End Property  

Public ReadOnly Property Longitude_ToolTip As String
   Get
      Dim Msg As String = UserDefinedToolTip("Longitude")
      If Msg = "" Then Msg = "Enter Longitude"
      Return Msg
   End Get
End Property         
   
   <VSEditor("tblContact", "Latitude")> _
   Public Property Latitude As Single
   Get
      ' Mirrors Longitude: a fixed value in design mode, then the model, then the lookup view
      ' model, else 0.
      If Bootstrapper.isDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
         Return ItemModel.Latitude
      End If 
       
      If LKContactViewModel IsNot Nothing Then
         Return LKContactViewModel.GetValue(Of Single)("Latitude")
      End If      
      
      Return 0
   End Get
   Set (Value As Single)
      Dim OldValue As Single = ItemModel.Latitude
      If ChangePropertyValue(ItemModel.Latitude, Value, "Latitude") Then
         RaisePropertyChanged("Latitude")
      End If
      PropertyModified("Latitude", OldValue, True)  
      
   End Set
   End Property

Public ReadOnly Property Latitude_Label As String
   Get
      Dim LabelValue = ""
		If UserGetLabelDsc("Latitude", LabelValue) = False Then		
			LabelValue = EnsembleViewModel.GetTextString("Latitude", "Latitude")
		End If			
      Return LabelValue
   End Get
End Property

Public ReadOnly Property Latitude_Visible As Boolean
   Get
      Select Case UserCodeCheckVisibility("Latitude")         
         Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
         Case Else
            If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
              ' As with Longitude, a latitude of exactly 0 is treated as no value and hidden in
              ' read-only view.
              If Latitude = 0 Then Return False
              Return True
            Else
              Return True
            End If
      End Select   
   End Get
End Property  

Public ReadOnly Property Latitude_ToolTip As String
   Get
      Dim Msg As String = UserDefinedToolTip("Latitude")
      If Msg = "" Then Msg = "Enter Latitude"
      Return Msg
   End Get
End Property         
   
   ''' <summary>
   ''' Reads and writes the Boolean through the same model-first path. Without any source it reports
   ''' False.
   ''' </summary>
   <VSEditor("tblContact", "BlockAllCommunication")> _
   Public Property BlockAllCommunication As Boolean
   Get
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then
         Return ItemModel.BlockAllCommunication
      End If 
       
      If LKContactViewModel IsNot Nothing Then
         Return LKContactViewModel.GetValue(Of Boolean)("BlockAllCommunication")
      End If      
      
      Return False
   End Get
   Set (Value As Boolean)
      Dim OldValue As Boolean = ItemModel.BlockAllCommunication
      If ChangePropertyValue(ItemModel.BlockAllCommunication, Value, "BlockAllCommunication") Then
         RaisePropertyChanged("BlockAllCommunication")
      End If
      PropertyModified("BlockAllCommunication", OldValue, True)  
      
   End Set
   End Property

Public ReadOnly Property BlockAllCommunication_Label As String
   Get
      Dim LabelValue = ""
		If UserGetLabelDsc("BlockAllCommunication", LabelValue) = False Then		
			LabelValue = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
		End If			
      Return LabelValue
   End Get
End Property

Public ReadOnly Property BlockAllCommunication_Visible As Boolean
   Get
      Select Case UserCodeCheckVisibility("BlockAllCommunication")         
         Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
         Case Else
            ' A Boolean has no empty state, so both branches return True and only a Hide answer
            ' from the user hook can hide this field.
            If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then            
              Return True
            Else
              Return True
            End If
      End Select   
   End Get
End Property  

Public ReadOnly Property BlockAllCommunication_ToolTip As String
   Get
      Dim Msg As String = UserDefinedToolTip("BlockAllCommunication")
      If Msg = "" Then Msg = "Enter BlockAllCommunication"
      Return Msg
   End Get
End Property         
   
   ''' <summary>
   ''' The MaxLength of 4000 is declared on the editor attribute. The property itself does not
   ''' truncate or check the length.
   ''' </summary>
   <VSEditor("tblContact", "Tags", MaxLength:=4000)> _
   Public Property Tags As String
   Get
      If Bootstrapper.isDesignMode Then Return "(Tags Value)"
      If ItemModel IsNot Nothing Then
         Return ItemModel.Tags
      End If 
       
      If LKContactViewModel IsNot Nothing Then
         Return LKContactViewModel.GetValue(Of String)("Tags")
      End If      
      
      Return Nothing
   End Get
   Set (Value As String)
      ' Assigning Nothing is ignored without notification or PropertyModified, so clearing the
      ' tags requires assigning "".
      If Value Is Nothing Then Return
      Dim OldValue As String = ItemModel.Tags
      If ChangePropertyValue(ItemModel.Tags, Value, "Tags") Then
         RaisePropertyChanged("Tags")
      End If
      PropertyModified("Tags", OldValue, True)  
      
   End Set
   End Property

Public ReadOnly Property Tags_Label As String
   Get
      Dim LabelValue = ""
		If UserGetLabelDsc("Tags", LabelValue) = False Then		
			LabelValue = EnsembleViewModel.GetTextString("Tags", "Tags")
		End If			
      Return LabelValue
   End Get
End Property

Public ReadOnly Property Tags_Visible As Boolean
   Get
      Select Case UserCodeCheckVisibility("Tags")         
         Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
         Case Else
            If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
              ' Nothing and "" both count as empty in this comparison, so a contact with no tags
              ' is hidden in read-only view.
              If Tags = "" Then Return False
              Return True
            Else
              Return True
            End If
      End Select   
   End Get
End Property  

Public ReadOnly Property Tags_ToolTip As String
   Get
      Dim Msg As String = UserDefinedToolTip("Tags")
      If Msg = "" Then Msg = "Enter Tags"
      Return Msg
   End Get
End Property         
   
   
''' <summary>
''' A formatted string from the user hook wins. Otherwise the date is rendered with the current UI
''' culture, so month abbreviations follow that culture's names.
''' </summary>
Public ReadOnly Property ArchivedDate_Formatted As String
      Get
         Dim FormattedValue As String = ""
         If UserGetFormattedValue("ArchivedDate", FormattedValue) = False Then			
				If ArchivedDate.HasValue Then
					' The pattern gives a two-digit day, the culture's abbreviated month name and
					' a two-digit year, separated by hyphens.
					Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ArchivedDate)
         	End If
			End If
			' Reached when the hook supplied text or when there is no date. In the second case the
			' result is "" rather than Nothing.
			Return FormattedValue
      End Get
End Property

   <VSEditor("tblContact", "ArchivedDate")> _
   Public Property ArchivedDate As Nullable(Of Date)
   Get
      If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
         If ItemModel.ArchivedDate.HasValue Then
            Return ItemModel.ArchivedDate
         Else
         Return Nothing
         End If
      End If 
       
      If LKContactViewModel IsNot Nothing Then
         Return LKContactViewModel.GetValue(Of Nullable(Of Date))("ArchivedDate")
      End If      
      
      Return Nothing
   End Get
   Set (Value As Nullable(Of Date))
      Dim OldValue As Date? = ItemModel.ArchivedDate
      If ChangePropertyValue(ItemModel.ArchivedDate, Value, "ArchivedDate") Then
         RaisePropertyChanged("ArchivedDate")
         ' The formatted text derives from this value, so it is re-raised together with it.
         RaisePropertyChanged("ArchivedDate_Formatted")
      End If
      PropertyModified("ArchivedDate", OldValue, True)  
      
   End Set
   End Property

Public ReadOnly Property ArchivedDate_Label As String
   Get
      Dim LabelValue = ""
		If UserGetLabelDsc("ArchivedDate", LabelValue) = False Then		
			LabelValue = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
		End If			
      Return LabelValue
   End Get
End Property

''' <summary>
''' Ticking stamps today's date. Because no check is made for an existing date, ticking again
''' replaces an earlier archive date with today.
''' </summary>
Public Property ArchivedDate_IsChecked As Boolean
   Get
      Return ArchivedDate.HasValue
   End Get
   Set
      Dim OldValue As Boolean = ArchivedDate.HasValue
      If Value = False Then
          ArchivedDate = Nothing         
      Else
          ' Date.Now.Date uses local time with the time part set to midnight, so every stamp made
          ' on one day compares equal.
          ArchivedDate = Date.Now.Date      
      End If
      RaisePropertyChanged("ArchivedDate_IsChecked")
      RaisePropertyChanged("ArchivedDate_Visible")
      PropertyModified("ArchivedDate_IsChecked", OldValue, True)
   End Set
End Property

Public ReadOnly Property ArchivedDate_Visible As Boolean
   Get
      Select Case UserCodeCheckVisibility("ArchivedDate")         
         Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
         Case Else
            If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
              If ArchivedDate.HasValue = False Then Return False
              Return True
            Else
              Return True
            End If
      End Select   
   End Get
End Property  

Public ReadOnly Property ArchivedDate_ToolTip As String
   Get
      Dim Msg As String = UserDefinedToolTip("ArchivedDate")
      If Msg = "" Then Msg = "Enter ArchivedDate"
      Return Msg
   End Get
End Property         
   
   
''' <summary>
''' Uses the same hook-then-culture formatting as ArchivedDate_Formatted, returning "" when no date
''' is set and the hook declines.
''' </summary>
Public ReadOnly Property AnonymisedDate_Formatted As String
      Get
         Dim FormattedValue As String = ""
         If UserGetFormattedValue("AnonymisedDate", FormattedValue) = False Then			
				If AnonymisedDate.HasValue Then
					Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AnonymisedDate)
         	End If
			End If
			Return FormattedValue
      End Get
End Property

   <VSEditor("tblContact", "AnonymisedDate")> _
   Public Property AnonymisedDate As Nullable(Of Date)
   Get
      If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
         If ItemModel.AnonymisedDate.HasValue Then
            Return ItemModel.AnonymisedDate
         Else
         Return Nothing
         End If
      End If 
       
      If LKContactViewModel IsNot Nothing Then
         Return LKContactViewModel.GetValue(Of Nullable(Of Date))("AnonymisedDate")
      End If      
      
      Return Nothing
   End Get
   Set (Value As Nullable(Of Date))
      Dim OldValue As Date? = ItemModel.AnonymisedDate
      If ChangePropertyValue(ItemModel.AnonymisedDate, Value, "AnonymisedDate") Then
         RaisePropertyChanged("AnonymisedDate")
         RaisePropertyChanged("AnonymisedDate_Formatted")
      End If
      ' PropertyModified runs even when ChangePropertyValue reports no change, matching the other
      ' setters.
      PropertyModified("AnonymisedDate", OldValue, True)  
      
   End Set
   End Property

Public ReadOnly Property AnonymisedDate_Label As String
   Get
      Dim LabelValue = ""
		If UserGetLabelDsc("AnonymisedDate", LabelValue) = False Then		
			LabelValue = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
		End If			
      Return LabelValue
   End Get
End Property

''' <summary>
''' Unticking clears the anonymised date. Ticking sets it to today's local date at midnight,
''' overwriting any existing value.
''' </summary>
Public Property AnonymisedDate_IsChecked As Boolean
   Get
      Return AnonymisedDate.HasValue
   End Get
   Set
      Dim OldValue As Boolean = AnonymisedDate.HasValue
      If Value = False Then
          AnonymisedDate = Nothing         
      Else
          AnonymisedDate = Date.Now.Date      
      End If
      RaisePropertyChanged("AnonymisedDate_IsChecked")
      RaisePropertyChanged("AnonymisedDate_Visible")
      PropertyModified("AnonymisedDate_IsChecked", OldValue, True)
   End Set
End Property

Public ReadOnly Property AnonymisedDate_Visible As Boolean
   Get
      Select Case UserCodeCheckVisibility("AnonymisedDate")         
         Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
         Case Else
            If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
              If AnonymisedDate.HasValue = False Then Return False
              Return True
            Else
              Return True
            End If
      End Select   
   End Get
End Property  

Public ReadOnly Property AnonymisedDate_ToolTip As String
   Get
      Dim Msg As String = UserDefinedToolTip("AnonymisedDate")
      If Msg = "" Then Msg = "Enter AnonymisedDate"
      Return Msg
   End Get
End Property         
   
   
    ''' <summary>
    ''' The abbreviation override from GetAbbrv comes first. If it is empty, the lookup view model's
    ''' abbreviation is used when one exists, otherwise one is derived from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
   Get
      If Bootstrapper.isDesignMode Then Return "AB"
      Dim RetStr As String = GetAbbrv()
      If RetStr = "" Then 
         If LKViewModel Is Nothing Then
            RetStr = CoreFunctions.GetAbbreviation(DisplayName)
         Else
            RetStr = LKViewModel.AbbrvDsc
         End If
      End If
            
      Return RetStr
   End Get
End Property
    
    ''' <summary>
    ''' The override from GetDisplayName comes first. Without one, the lookup view model's name is
    ''' used if present. Failing that, the name is built from the loaded model, or is "" when no
    ''' model is loaded.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
   Get
      Dim RetStr As String = GetDisplayName()
      If RetStr = "" Then 
         If LKViewModel Is Nothing Then  
            If ItemModel IsNot Nothing Then
               ' Individuals are named from first and last name joined by a space. Other contacts
               ' use ContactName.
               If ItemModel.Individual Then
                  RetStr = ItemModel.FirstName & " " & ItemModel.LastName
               Else
                  RetStr = ItemModel.ContactName
               End If
               ' A record that the model reports as newly added and that has no built name is
               ' shown as "Adding New Record" instead of a blank title.
               If RetStr = "" AndAlso ItemModel.IsAdded() Then RetStr = "Adding New Record"
            Else
               RetStr = ""
            End If
         Else
            RetStr = LKViewModel.DisplayName
         End If
      End If
            
      Return RetStr
   End Get
End Property
    
      ''' <summary>
      ''' A positive width from the user hook wins. Zero or a negative value falls back to 800.
      ''' </summary>
      Public ReadOnly Property FormWidth() As Integer 
      Get         
         If UserGetFormWidth() > 0 Then Return UserGetFormWidth
         
                 Return 800
                
      End Get
   End Property
   
   ''' <summary>
   ''' A positive height from the user hook wins. Zero or a negative value falls back to 1220.
   ''' </summary>
   Public ReadOnly Property FormHeight() As Integer 
      Get         
         If UserGetFormHeight() > 0 Then Return UserGetFormHeight
         
                 Return 1220
                
      End Get
   End Property
   
   Private Property vmLK As ObservableCollection(Of ILKContactViewModel)
   ''' <summary>
   ''' Exposes LKViewModel as LKContactViewModel so that the field getters can call GetValue on it
   ''' by field name.
   ''' </summary>
   Public ReadOnly Property LKContactViewModel As LKContactViewModel
        Get
            Return LKViewModel
        End Get
    End Property
    
   ''' <summary>
   ''' Resets ContactCategoryLoaded to 0. The parameterised constructor chains here so that this
   ''' reset always runs.
   ''' </summary>
   Public Sub New()
       ContactCategoryLoaded = 0
   
   End Sub
   
Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
         ' Me.New() must stay the first statement: VB only allows constructor chaining there, and
         ' it runs the reset before the parents are assigned.
         Me.New()
      Me.ParentRecordCardViewModel = ParentRecordCardViewModel
      Me.ParentContainerViewModel = ParentContainerViewModel
      ' With no explicit view model supplied, the parent record card doubles as the parent view
      ' model.
      If ViewModel Is Nothing Then 
          Me.ParentViewModel = ParentRecordCardViewModel
      Else
          Me.ParentViewModel = ViewModel     
      End If   
   End Sub

   ''' <summary>
   ''' Sets no lookup values and always reports success.
   ''' </summary>
   Protected Overrides Function SetLookupValues() As Boolean

      Dim RetValue As Boolean = True
      Return RetValue
   End Function
   
    Protected Overrides Sub ClearDependencyLists()
   
   End Sub
    Protected Overrides Sub LoadLinkedTables
   
   End Sub
   
   ''' <summary>
   ''' The record id supplied by the base class is stored as ContactID.
   ''' </summary>
   Public Overrides Sub SetRecordID(ID As Guid)
         ContactID = ID
   End Sub
   
    ''' <summary>
    ''' Holds every business type, archived ones included. AvailableBusinessTypeLK filters this list
    ''' and BusinessType_IsChecked picks its first entry.
    ''' </summary>
    Public Property BusinessTypeLK As List(Of LKBusinessTypeViewModel)
    
   Public ReadOnly Property AvailableBusinessTypeLK As List(Of LKBusinessTypeViewModel)
     Get
         ' Returns Nothing when the lookup list has not been loaded. Otherwise it returns a new
         ' list holding only the entries not archived.
         If BusinessTypeLK Is Nothing Then Return Nothing
         Return BusinessTypeLK.Where(Function(x) Not x.Archive).ToList()
     End Get
   End Property
   
    Public Property ContactTagLK As List(Of LKContactTagViewModel)
    
   ''' <summary>
   ''' Unlike the business type list, no filtering is applied: callers receive the same ContactTagLK
   ''' instance, or Nothing when it is not loaded.
   ''' </summary>
   Public ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
     Get
         If ContactTagLK Is Nothing Then Return Nothing
         
         Return ContactTagLK
     End Get
   End Property
   
    End Class
