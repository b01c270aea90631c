' Presents one DataPointEvent record as a bindable item that can sit in a
' DataPointEventViewModelCollection, wrapping a W4M.DataPointEventModel together with a read-only
' view of the linked contact. Each field getter reads the loaded ItemModel first, then the LK
' lookup view model, then a default value. Each setter writes the model, raises change
' notifications and flags the model, this item and, when attached, the parent collection as
' modified; the DataXML setter ignores a Nothing value. Companion _Label, _Visible, _ToolTip and
' _Formatted properties ask user hooks first and then fall back to built-in text, culture
' formatting and view-mode rules. GetItem loads the model through DataPointEventProxy, and Save
' writes it back and then mirrors the record to the sync store; DataXML and the contact lookup are
' fetched lazily on first read.
Imports SC = Tortenix.Core
Imports W4M = Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports System.Threading.Tasks
Imports System.Windows
Imports System.Collections.ObjectModel

''' <summary>
''' For every field X the class follows one pattern: X itself, then X_Label, X_Visible and
''' X_ToolTip, plus X_Formatted for dates and XML; the contact fields use the same pattern under the
''' ContactID_ prefix but have no setters.
''' </summary>
Public Class DataPointEventViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

  ''' <summary>
  ''' Setting the parent also hands the same collection to MyBase.ParentListCollection, but only
  ''' when ChangePropertyValue returns True, so the two references stay in step and assigning the
  ''' same collection again does nothing further.
  ''' </summary>
  Public Property ParentCollection As DataPointEventViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(value As DataPointEventViewModelCollection)
      If (ChangePropertyValue(Of DataPointEventViewModelCollection)(m_ParentCollection, value, "")) Then
        RaisePropertyChanged("ParentCollection")
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property
  Private m_ParentCollection As DataPointEventViewModelCollection

#Region "Model Properties"

#Region "DataPointEvent"
  ''' <summary>
  ''' ItemModel has no storage of its own; it is a typed view over MyBase.ItemModelBase, so
  ''' assigning either one replaces the record that every field property below reads and writes.
  ''' </summary>
  Public Property ItemModel As W4M.DataPointEventModel
    Get
      Return MyBase.ItemModelBase
    End Get
    Set(value As W4M.DataPointEventModel)
      ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' The VSEditor attribute records the table name tblDataPointEvent and field name DataPointEvent
  ''' for this property; each editable field below carries the same kind of pairing.
  ''' </summary>
  <SC.VSEditor("tblDataPointEvent", "DataPointEvent")>
  Public Property DataPointEvent As Guid
    Get
      ' Precedence is the design-mode placeholder, then the loaded ItemModel, then the lookup view
      ' model read under the key ID rather than DataPointEvent, and finally the Guid default when
      ' neither object exists.
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If (ItemModel IsNot Nothing) Then Return ItemModel.DataPointEvent
      If (LKDataPointEventViewModel IsNot Nothing) Then Return LKDataPointEventViewModel.GetValue(Of Guid)("ID")
      Return Nothing
    End Get
    Set(value As Guid)
      ' currentValue is captured before the change so PropertyModified can receive the old value.
      ' The setter reads ItemModel directly, so a model must be assigned before writing; the
      ' lookup fallback used by the getter does not apply to writes.
      Dim currentValue = ItemModel.DataPointEvent
      If (ChangePropertyValue(Of Guid)(ItemModel.DataPointEvent, value, "DataPointEvent")) Then RaisePropertyChanged("DataPointEvent")
      ' These steps run even when ChangePropertyValue returns False, so assigning the same value
      ' again still marks the model, this item and, when attached, the parent collection as
      ' modified.
      ItemModel.MarkAsModified()
      ' Attached decides whether the parent collection is flagged as well; an item built with
      ' Attach False only flags itself.
      If (Attached) Then ParentCollection.Modified = True
      MyBase.Modified = True
      ' PropertyModified receives the field name, the old value and True as the last argument;
      ' ReadDataXML calls it with False after a load instead.
      PropertyModified(Of Guid)("DataPointEvent", currentValue, True)
    End Set
  End Property
  ''' <summary>
  ''' When UserGetLabelDsc returns True the label is whatever it left in lblDsc; otherwise
  ''' EnsembleViewModel.GetTextString supplies the text for key DataPointEvent, with "Data Point
  ''' Event" passed as the fallback.
  ''' </summary>
  Public ReadOnly Property DataPointEvent_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("DataPointEvent", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("DataPointEvent", "Data Point Event")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property DataPointEvent_Visible As Boolean
    Get
      ' UserCodeCheckVisibility decides first: Hide gives False, Show gives True and Default falls
      ' through to the view-mode rules. This field has no ViewContact rule, so Default always
      ' gives True; any other result of the check reaches the final Return False.
      Select Case UserCodeCheckVisibility("DataPointEvent")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DataPointEvent_ToolTip As String
    Get
      ' A user tooltip is used whenever UserDefinedToolTip returns anything other than an empty
      ' string; otherwise the fixed prompt "Enter DataPointEvent" is shown.
      Dim tooltiptext as String = UserDefinedToolTip("DataPointEvent")
      If (tooltiptext = "") Then tooltiptext = "Enter DataPointEvent"
      Return tooltiptext
    End Get
  End Property

#End Region
#Region "DataPoint"

  <SC.VSEditor("tblDataPointEvent", "DataPoint")>
  Public Property DataPoint As Guid
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If (ItemModel IsNot Nothing) Then Return ItemModel.DataPoint
      ' Without a model the value comes from the lookup view model under the key DataPoint, read
      ' as a Guid.
      If (LKDataPointEventViewModel IsNot Nothing) Then Return LKDataPointEventViewModel.GetValue(Of Guid)("DataPoint")
      Return Nothing
    End Get
    Set(value As Guid)
      Dim currentValue = ItemModel.DataPoint
      ' Only when ChangePropertyValue returns True is DataPoint raised; the modified flags below
      ' follow either way.
      If (ChangePropertyValue(Of Guid)(ItemModel.DataPoint, value, "DataPoint")) Then RaisePropertyChanged("DataPoint")
      ItemModel.MarkAsModified()
      If (Attached) Then ParentCollection.Modified = True
      MyBase.Modified = True
      PropertyModified(Of Guid)("DataPoint", currentValue, True)
    End Set
  End Property
  Public ReadOnly Property DataPoint_Label As String
    Get
     Dim lblDsc as String = ""
      ' The override key and the text key are both DataPoint here; for the contact fields further
      ' down they differ.
      If (UserGetLabelDsc("DataPoint", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("DataPoint", "Data Point")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property DataPoint_Visible As Boolean
    Get
      ' Same decision chain as DataPointEvent_Visible: with no ViewContact rule, a Default result
      ' always shows the field in every view mode.
      Select Case UserCodeCheckVisibility("DataPoint")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DataPoint_ToolTip As String
    Get
      Dim tooltiptext as String = UserDefinedToolTip("DataPoint")
      If (tooltiptext = "") Then tooltiptext = "Enter DataPoint"
      Return tooltiptext
    End Get
  End Property

#End Region
#Region "DateTime"
  ''' <summary>
  ''' Formats the DataPointEvent date for display, letting a user hook replace the built-in format.
  ''' </summary>
  Public ReadOnly Property DateTime_Formatted As String
    Get
      Dim outstr as String = ""
      If (UserGetFormattedValue("DateTime", outstr) = False) Then
        ' Without a user format the date is rendered as dd-MMM-yy under the current thread's UI
        ' culture, so the month abbreviation follows the UI language; for example, the fifth of
        ' March in an English culture becomes 05-Mar- followed by the two-digit year.
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateTime)
      End If
      Return outstr
    End Get
  End Property

  <SC.VSEditor("tblDataPointEvent", "DateTime")>
  Public Property DateTime As DateTime
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return CDate("01-Jan-2000")
      If (ItemModel IsNot Nothing) Then Return ItemModel.DateTime
      If (LKDataPointEventViewModel IsNot Nothing) Then Return LKDataPointEventViewModel.GetValue(Of DateTime)("DateTime")
      ' Return Nothing in a DateTime property yields the default DateTime, the same value
      ' DateTime_Visible compares against with CDate(Nothing).
      Return Nothing
    End Get
    Set(value As DateTime)
      Dim currentValue = ItemModel.DateTime
      ' DateTime_Formatted depends on this value, so its notification is raised together with
      ' DateTime whenever ChangePropertyValue returns True.
      If (ChangePropertyValue(Of DateTime)(ItemModel.DateTime, value, "DateTime")) Then 
		RaisePropertyChanged("DateTime")
		RaisePropertyChanged("DateTime_Formatted")
	End if
      ItemModel.MarkAsModified()
      If (Attached) Then ParentCollection.Modified = True
      MyBase.Modified = True
      PropertyModified(Of DateTime)("DateTime", currentValue, True)
    End Set
  End Property
  Public ReadOnly Property DateTime_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("DateTime", lblDsc) = False) Then
        ' The override key is DateTime; when UserGetLabelDsc returns False the default text "Date
        ' Time" is passed to GetTextString.
        Return EnsembleViewModel.GetTextString("DateTime", "Date Time")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property DateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Only the ViewContact mode applies a rule: a DateTime equal to the default value hides
          ' the field there, while every other view mode shows it on a Default result.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (DateTime = CDate(Nothing)) Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DateTime_ToolTip As String
    Get
      Dim tooltiptext as String = UserDefinedToolTip("DateTime")
      If (tooltiptext = "") Then tooltiptext = "Enter DateTime"
      Return tooltiptext
    End Get
  End Property

#End Region
#Region "ContactID"

  ''' <summary>
  ''' ContactID is the key for the contact lookup; ContactID_ContactLK compares it with the cached
  ''' lookup's ID on each read.
  ''' </summary>
  <SC.VSEditor("tblDataPointEvent", "ContactID")>
  Public Property ContactID As Guid
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If (ItemModel IsNot Nothing) Then Return ItemModel.ContactID
      If (LKDataPointEventViewModel IsNot Nothing) Then Return LKDataPointEventViewModel.GetValue(Of Guid)("ContactID")
      Return Nothing
    End Get
    Set(value As Guid)
      Dim currentValue = ItemModel.ContactID
      ' Changing ContactID does not refresh the contact fields by itself; the mismatch is noticed
      ' the next time ContactID_ContactLK is read, and that read starts a background load.
      If (ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID")) Then RaisePropertyChanged("ContactID")
      ItemModel.MarkAsModified()
      If (Attached) Then ParentCollection.Modified = True
      MyBase.Modified = True
      PropertyModified(Of Guid)("ContactID", currentValue, True)
    End Set
  End Property
  Public ReadOnly Property ContactID_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID", lblDsc) = False) Then
        ' The override key ContactID matches the property name, and "Contact ID" is the fallback
        ' text passed to GetTextString.
        Return EnsembleViewModel.GetTextString("ContactID", "Contact ID")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' No ViewContact rule exists for the key itself, so ContactID is shown in every mode
          ' unless the user hook says Hide.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ContactID_ToolTip As String
    Get
      Dim tooltiptext as String = UserDefinedToolTip("ContactID")
      If (tooltiptext = "") Then tooltiptext = "Enter ContactID"
      Return tooltiptext
    End Get
  End Property

#End Region
#Region "DataValue"

  ''' <summary>
  ''' DataValue is an Integer field of tblDataPointEvent and follows the same getter and setter
  ''' scheme as the Guid fields above.
  ''' </summary>
  <SC.VSEditor("tblDataPointEvent", "DataValue")>
  Public Property DataValue As Integer
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return 1
      If (ItemModel IsNot Nothing) Then Return ItemModel.DataValue
      If (LKDataPointEventViewModel IsNot Nothing) Then Return LKDataPointEventViewModel.GetValue(Of Integer)("DataValue")
      ' Return Nothing in an Integer property gives 0, which DataValue_Visible treats as empty.
      Return Nothing
    End Get
    Set(value As Integer)
      Dim currentValue = ItemModel.DataValue
      ' The old value captured above is passed on to PropertyModified after the modified flags are
      ' set.
      If (ChangePropertyValue(Of Integer)(ItemModel.DataValue, value, "DataValue")) Then RaisePropertyChanged("DataValue")
      ItemModel.MarkAsModified()
      If (Attached) Then ParentCollection.Modified = True
      MyBase.Modified = True
      PropertyModified(Of Integer)("DataValue", currentValue, True)
    End Set
  End Property
  Public ReadOnly Property DataValue_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("DataValue", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("DataValue", "Data Value")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property DataValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DataValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' In ViewContact mode a DataValue of 0 counts as empty and hides the field, so a
              ' stored reading of exactly 0 is hidden the same way as a missing one.
              If (DataValue = 0) Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DataValue_ToolTip As String
    Get
      Dim tooltiptext as String = UserDefinedToolTip("DataValue")
      If (tooltiptext = "") Then tooltiptext = "Enter DataValue"
      Return tooltiptext
    End Get
  End Property

#End Region
#Region "DataXML"
  ''' <summary>
  ''' Formats DataXML for display, letting a user hook replace the built-in XML formatting.
  ''' </summary>
  Public ReadOnly Property DataXML_Formatted As String
    Get
      Dim outstr as String = ""
      If (UserGetFormattedValue("DataXML", outstr) = False) Then
        ' Reading DataXML here can start the lazy load, so the first call may format the text held
        ' before the fetch completes; ReadDataXML raises DataXML_Formatted again once the stored
        ' text arrives.
        Return SC.CoreFunctions.FormatXMLContent(DataXML)
      End If
      Return outstr
    End Get
  End Property

  ''' <summary>
  ''' The 10000 length limit is carried by the VSEditor attribute; the setter below does not check
  ''' the length itself.
  ''' </summary>
  <SC.VSEditor("tblDataPointEvent", "DataXML", MaxLength:=10000)>
  Public Property DataXML As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(DataXML Value)"
      If (ItemModel IsNot Nothing) Then
        ' The lazy load starts only for a model that is not marked Deleted, has not been read and
        ' is not being read. The Reading flag stops repeated getter calls from starting parallel
        ' fetches, and a failed fetch leaves Read False so a later read tries again.
        If (ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Deleted AndAlso
          ItemModel.DataXML_Read = False AndAlso ItemModel.DataXML_Reading = False) Then ReadDataXML()
        ' ReadDataXML is an Async Sub, so control comes back at its first Await and this line
        ' returns whatever DataXML the model holds at that moment; the fetched text is announced
        ' later through PropertyChanged.
        Return ItemModel.DataXML
      End If
      If (LKDataPointEventViewModel IsNot Nothing) Then Return LKDataPointEventViewModel.GetValue(Of String)("DataXML")
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing value is ignored outright, with no change, notification or modified flag.
      If (value Is Nothing) Then Return
      Dim currentValue = ItemModel.DataXML
      If (ChangePropertyValue(Of String)(ItemModel.DataXML, value, "DataXML")) Then 
		RaisePropertyChanged("DataXML")
		' DataXML_Formatted is derived from DataXML, so both are raised together when
		' ChangePropertyValue returns True.
		RaisePropertyChanged("DataXML_Formatted")
	End If
      ' DataXML_Modified lets UpdateLKData send this in-memory text to the sync store instead of
      ' fetching the stored copy.
      ItemModel.DataXML_Modified = True
      ItemModel.MarkAsModified()
      If (Attached) Then ParentCollection.Modified = True
      MyBase.Modified = True
      PropertyModified(Of String)("DataXML", currentValue, True)
    End Set
  End Property
  Public ReadOnly Property DataXML_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("DataXML", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("DataXML", "Data XML")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property DataXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DataXML")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' In ViewContact mode the field is hidden while DataXML compares equal to an empty
              ' string; reading DataXML here can itself start the lazy load, and ReadDataXML
              ' raises DataXML_Visible once the text arrives.
              If (DataXML = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DataXML_ToolTip As String
    Get
      Dim tooltiptext as String = UserDefinedToolTip("DataXML")
      If (tooltiptext = "") Then tooltiptext = "Enter DataXML"
      ' The tooltip for DataXML falls back to "Enter DataXML" when UserDefinedToolTip gives
      ' nothing.
      Return tooltiptext
    End Get
  End Property

#End Region

#Region "FormHeight"
  Public ReadOnly Property FormWidth As Integer
    Get
      ' A positive UserGetFormWidth overrides the width and the hook is called again to produce
      ' the returned value; zero or a negative result falls back to 800, so a hook returning 0
      ' gives 800 and one returning 1024 gives 1024.
      If (UserGetFormWidth() > 0) Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule for the height: a hook returning 0 gives 380, one returning 500 gives 500.
      If (UserGetFormHeight() > 0) Then Return UserGetFormHeight()
      Return 380
    End Get
  End Property
#End Region

#End Region

  Private Property vmLK As ObservableCollection(Of ILKDataPointEventViewModel)

  ''' <summary>
  ''' Returns the LKViewModel that InitLookupViewModel fills with a LKDataPointEventViewModel; every
  ''' field getter falls back to it whenever ItemModel is Nothing.
  ''' </summary>
  Public ReadOnly Property LKDataPointEventViewModel As LKDataPointEventViewModel
    Get
      Return LKViewModel
    End Get
  End Property

  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      ' An item with no parent collection has no record card or container, so both parent
      ' accessors return Nothing rather than forwarding.
      If (ParentCollection Is Nothing) Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If (ParentCollection Is Nothing) Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
  
  ''' <summary>
  ''' ParentCollection is assigned through the property so MyBase.ParentListCollection is set as
  ''' well. Only when Attach is True is the item added to the collection's vmList and later edits
  ''' flag the collection, so an attached item needs a non-Nothing collection.
  ''' </summary>
  Public Sub New(ParentCollection As DataPointEventViewModelCollection, Attach As Boolean)
    Me.ParentCollection = ParentCollection
    Attached = Attach
    If (Attach) Then
      Me.ParentCollection.vmList.Add(Me)
   End If
    ViewModelInitialisation()
  End Sub

  ''' <summary>
  ''' Selects the first tab and sets ItemTypeDsc on every construction; the menu toolbar is only
  ''' defined outside design mode, so designer instances never build it.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    SelectedTabIndex = 0
    ItemTypeDsc = "DataPointEvents"
    If (Bootstrapper.isDesignMode = True) Then Exit Sub
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' No linked tables belong to this item type, yet GetItem still calls this after every successful
  ''' fetch, so any linked-table loading added here runs after the model is installed.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()

  End Sub

  ''' <summary>
  ''' Creates the lookup view model with a fresh, empty LKDataPointEventModel and stores it in
  ''' LKViewModel, the object that LKDataPointEventViewModel returns.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim lkup = New LKDataPointEventViewModel()
    lkup.LKDataPointEventModel = New W4M.LKDataPointEventModel()
    LKViewModel = lkup
  End Sub

#Region "Lookup Properties"

  Public Property ContactID_ContactLK As LKContactViewModel
    Get
      ' Returns the cached lookup at once. When ContactID is not the default Guid and the cache is
      ' missing or holds another contact, Task.Run starts EnsureContactID_ContactLKLoaded without
      ' awaiting it, so the first read after a change returns Nothing or the previous contact and
      ' the new one is announced through PropertyChanged after it loads.
      If ContactID <> Nothing Then
        If m_ContactID_ContactLK Is Nothing OrElse m_ContactID_ContactLK.ID <> ContactID Then
          Task.Run(Async Function()
                     Await EnsureContactID_ContactLKLoaded()
                   End Function)
        End If
      End If
      Return m_ContactID_ContactLK
    End Get
    Set(value As LKContactViewModel)
      ' Storing a lookup whose ID differs from ContactID copies that ID into ContactID, which runs
      ' the ContactID setter and its modified flags; then the parent collection or this item is
      ' flagged depending on Attached. A Nothing lookup only clears the cache, leaving ContactID
      ' untouched, so the next read reloads it.
      m_ContactID_ContactLK = value
      If (m_ContactID_ContactLK IsNot Nothing AndAlso ContactID <> m_ContactID_ContactLK.ID) Then
        ContactID = m_ContactID_ContactLK.ID
        If (Attached) Then
          ParentCollection.Modified = True
        Else
          MyBase.Modified = True
        End If
      End If
    End Set
  End Property
  Private m_ContactID_ContactLK As LKContactViewModel

  Public ReadOnly Property ContactID_DisplayName As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(DisplayName)"
      ' The null-conditional access yields Nothing while the lookup is absent or still loading,
      ' and reading it can itself start the load through ContactID_ContactLK.
      Return ContactID_ContactLK?.DisplayName
    End Get
  End Property
  
  ''' <summary>
  ''' These tblContact properties mirror values from the contact lookup and have no setters, so
  ''' contact details cannot be edited through this item.
  ''' </summary>
  <SC.VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property ContactID_ContactName As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(ContactName Value)"
      Return ContactID_ContactLK?.ContactName
    End Get
  End Property
  Public ReadOnly Property ContactID_ContactName_Label As String
    Get
     Dim lblDsc as String = ""
      ' The override key carries the ContactID_ prefix while the GetTextString key is the bare
      ' field name, so a custom label is looked up under ContactID_ContactName but the default
      ' text under ContactName.
      If (UserGetLabelDsc("ContactID_ContactName", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("ContactName", "Contact Name")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' Reading ContactID_ContactName goes through ContactID_ContactLK, so evaluating
              ' visibility can start the lookup load. While the contact is missing the name is
              ' Nothing, which VB compares equal to an empty string, so the field stays hidden in
              ' ViewContact mode until the contact arrives.
              If (ContactID_ContactName = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "Individual")>
  Public ReadOnly Property ContactID_Individual As Boolean
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return false
      ' The lookup is read once into a local, so the Nothing check and the value come from the
      ' same snapshot and the lookup getter, with its possible load trigger, runs only once.
      Dim contactLK = ContactID_ContactLK
      ' Without a loaded contact this Boolean reports False.
      If contactLK Is Nothing Then Return False
      Return contactLK.Individual
    End Get
  End Property
  Public ReadOnly Property ContactID_Individual_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_Individual", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("Individual", "Individual")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            ' This Boolean has no ViewContact rule, so a Default result shows it even before the
            ' contact has loaded, when it still reads False.
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  ''' <summary>
  ''' Title is limited to 10 characters by its VSEditor attribute; like the other strings it is
  ''' Nothing until the lookup loads.
  ''' </summary>
  <SC.VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property ContactID_Title As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(Title Value)"
      Return ContactID_ContactLK?.Title
    End Get
  End Property
  Public ReadOnly Property ContactID_Title_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_Title", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("Title", "Title")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' In ViewContact mode an empty or not-yet-loaded title hides the field.
              If (ContactID_Title = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property ContactID_FirstName As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(FirstName Value)"
      Return ContactID_ContactLK?.FirstName
    End Get
  End Property
  Public ReadOnly Property ContactID_FirstName_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_FirstName", lblDsc) = False) Then
        ' The default label text is requested under the bare key FirstName with "First Name" as
        ' fallback.
        Return EnsembleViewModel.GetTextString("FirstName", "First Name")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_FirstName = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "MiddleName", MaxLength:=30)>
  Public ReadOnly Property ContactID_MiddleName As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(MiddleName Value)"
      ' MiddleName, FirstName and LastName are read separately from the same cached lookup, so
      ' each hides on its own in ViewContact mode when empty.
      Return ContactID_ContactLK?.MiddleName
    End Get
  End Property
  Public ReadOnly Property ContactID_MiddleName_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_MiddleName", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_MiddleName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_MiddleName = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property ContactID_LastName As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(LastName Value)"
      Return ContactID_ContactLK?.LastName
    End Get
  End Property
  Public ReadOnly Property ContactID_LastName_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_LastName", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("LastName", "Last Name")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_LastName = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "KnownAs", MaxLength:=100)>
  Public ReadOnly Property ContactID_KnownAs As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(KnownAs Value)"
      ' KnownAs is copied from the lookup as it stands, with no fallback to the other name fields.
      Return ContactID_ContactLK?.KnownAs
    End Get
  End Property
  Public ReadOnly Property ContactID_KnownAs_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_KnownAs", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("KnownAs", "Known As")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_KnownAs")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_KnownAs = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property ContactID_Email As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(Email Value)"
      ' Email and WorkEmail are separate lookup values with their own override keys and visibility
      ' checks.
      Return ContactID_ContactLK?.Email
    End Get
  End Property
  Public ReadOnly Property ContactID_Email_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_Email", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("Email", "Email")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_Email = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public ReadOnly Property ContactID_WorkEmail As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(WorkEmail Value)"
      Return ContactID_ContactLK?.WorkEmail
    End Get
  End Property
  Public ReadOnly Property ContactID_WorkEmail_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_WorkEmail", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_WorkEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_WorkEmail = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
  Public ReadOnly Property ContactID_WebSiteURL As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(WebSiteURL Value)"
      ' The web address is returned as stored in the lookup; the 256 limit is only recorded on the
      ' attribute.
      Return ContactID_ContactLK?.WebSiteURL
    End Get
  End Property
  Public ReadOnly Property ContactID_WebSiteURL_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_WebSiteURL", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_WebSiteURL")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_WebSiteURL = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property ContactID_LandLine1 As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(LandLine1 Value)"
      ' The phone fields are plain strings taken from the lookup with no formatting applied here.
      Return ContactID_ContactLK?.LandLine1
    End Get
  End Property
  Public ReadOnly Property ContactID_LandLine1_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_LandLine1", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_LandLine1 = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "LandLine2", MaxLength:=20)>
  Public ReadOnly Property ContactID_LandLine2 As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(LandLine2 Value)"
      Return ContactID_ContactLK?.LandLine2
    End Get
  End Property
  Public ReadOnly Property ContactID_LandLine2_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_LandLine2", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LandLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_LandLine2 = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property ContactID_Mobile1 As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(Mobile1 Value)"
      Return ContactID_ContactLK?.Mobile1
    End Get
  End Property
  Public ReadOnly Property ContactID_Mobile1_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_Mobile1", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_Mobile1 = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "Mobile2", MaxLength:=20)>
  Public ReadOnly Property ContactID_Mobile2 As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(Mobile2 Value)"
      Return ContactID_ContactLK?.Mobile2
    End Get
  End Property
  Public ReadOnly Property ContactID_Mobile2_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_Mobile2", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Mobile2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_Mobile2 = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property ContactID_AddressLine1 As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(AddressLine1 Value)"
      ' The address lines, town, county, post code and country code each come straight from the
      ' cached lookup and hide individually in ViewContact mode when empty.
      Return ContactID_ContactLK?.AddressLine1
    End Get
  End Property
  Public ReadOnly Property ContactID_AddressLine1_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_AddressLine1", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_AddressLine1 = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property ContactID_AddressLine2 As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(AddressLine2 Value)"
      Return ContactID_ContactLK?.AddressLine2
    End Get
  End Property
  Public ReadOnly Property ContactID_AddressLine2_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_AddressLine2", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_AddressLine2 = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property ContactID_Town As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(Town Value)"
      Return ContactID_ContactLK?.Town
    End Get
  End Property
  Public ReadOnly Property ContactID_Town_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_Town", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("Town", "Town")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_Town = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property ContactID_County As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(County Value)"
      Return ContactID_ContactLK?.County
    End Get
  End Property
  Public ReadOnly Property ContactID_County_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_County", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("County", "County")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_County = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property ContactID_PostCode As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(PostCode Value)"
      Return ContactID_ContactLK?.PostCode
    End Get
  End Property
  Public ReadOnly Property ContactID_PostCode_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_PostCode", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("PostCode", "Post Code")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_PostCode = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  ''' <summary>
  ''' CountryCode is limited to 3 characters by its attribute.
  ''' </summary>
  <SC.VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property ContactID_CountryCode As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(CountryCode Value)"
      Return ContactID_ContactLK?.CountryCode
    End Get
  End Property
  Public ReadOnly Property ContactID_CountryCode_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_CountryCode", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("CountryCode", "Country Code")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_CountryCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_CountryCode = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "CreatedDate")>
  Public ReadOnly Property ContactID_CreatedDate As DateTime
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return CDate("01-Jan-2000")
      Dim contactLK = ContactID_ContactLK
      ' Without a lookup, Return Nothing gives the default DateTime, which the visibility check
      ' below compares against and which ContactID_CreatedDate_Formatted would still render as a
      ' dd-MMM-yy date rather than leave blank.
      If contactLK Is Nothing Then Return Nothing
      Return contactLK.CreatedDate
    End Get
  End Property
  Public ReadOnly Property ContactID_CreatedDate_Formatted As String
    Get
      Dim outstr as String = ""
      If (UserGetFormattedValue("ContactID_CreatedDate", outstr) = False) Then
        ' The created date uses the same dd-MMM-yy pattern and UI culture as the DataPointEvent
        ' date.
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
      End If
     Return outstr
    End Get
  End Property
  Public ReadOnly Property ContactID_CreatedDate_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_CreatedDate", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' In ViewContact mode the created date is hidden when it equals the default
              ' DateTime, which is also what a missing lookup returns.
              If (ContactID_CreatedDate = CDate(Nothing)) Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  ''' <summary>
  ''' The property is nullable, so a missing lookup and a contact without an active-to date both
  ''' give Nothing.
  ''' </summary>
  <SC.VSEditor("tblContact", "ActiveToDate")>
  Public ReadOnly Property ContactID_ActiveToDate As DateTime?
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return CDate("01-Jan-2000")
      Return ContactID_ContactLK?.ActiveToDate
    End Get
  End Property
  Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
    Get
      Dim outstr as String = ""
      If (UserGetFormattedValue("ContactID_ActiveToDate", outstr) = False) Then
        ' Formatting happens only when the date HasValue; with no user format and no value, outstr
        ' is returned as UserGetFormattedValue left it.
        if ContactID_ActiveToDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
      End If
     Return outstr
    End Get
  End Property
  Public ReadOnly Property ContactID_ActiveToDate_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_ActiveToDate", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' For nullable dates the ViewContact test is Is Nothing rather than a comparison
              ' with a default date.
              If (ContactID_ActiveToDate Is Nothing) Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property ContactID_ContactCategory As Integer
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return 1
      Dim contactLK = ContactID_ContactLK
      ' Return Nothing in an Integer property gives 0, so a missing lookup and category 0 look the
      ' same.
      If contactLK Is Nothing Then Return Nothing
      Return contactLK.ContactCategory
    End Get
  End Property
  Public ReadOnly Property ContactID_ContactCategory_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_ContactCategory", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' In ViewContact mode a category of 0 is hidden, which covers both a missing lookup
              ' and a contact whose category is 0.
              If (ContactID_ContactCategory = 0) Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "Notes", MaxLength:=10000)>
  Public ReadOnly Property ContactID_Notes As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(Notes Value)"
      ' Notes may run to 10000 characters per the attribute and is passed through without
      ' formatting.
      Return ContactID_ContactLK?.Notes
    End Get
  End Property
  Public ReadOnly Property ContactID_Notes_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_Notes", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("Notes", "Notes")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_Notes = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property ContactID_ZendevioContactID As Guid?
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' The nullable Guid is Nothing both when the contact has no value and when the lookup has
      ' not loaded.
      Return ContactID_ContactLK?.ZendevioContactID
    End Get
  End Property
  Public ReadOnly Property ContactID_ZendevioContactID_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_ZendevioContactID", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' The field is hidden in ViewContact mode only when no value is present.
              If (ContactID_ZendevioContactID Is Nothing) Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "BusinessType")>
  Public ReadOnly Property ContactID_BusinessType As Guid?
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' BusinessType is a nullable Guid taken from the lookup and hidden under the same Is Nothing
      ' rule.
      Return ContactID_ContactLK?.BusinessType
    End Get
  End Property
  Public ReadOnly Property ContactID_BusinessType_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_BusinessType", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("BusinessType", "Business Type")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_BusinessType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_BusinessType Is Nothing) Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "Longitude")>
  Public ReadOnly Property ContactID_Longitude As Single
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return 1
      Dim contactLK = ContactID_ContactLK
      ' Return Nothing gives 0 for a Single, so a missing lookup reads as longitude 0.
      If contactLK Is Nothing Then Return Nothing
      Return contactLK.Longitude
    End Get
  End Property
  Public ReadOnly Property ContactID_Longitude_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_Longitude", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("Longitude", "Longitude")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Longitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Longitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' In ViewContact mode a longitude of exactly 0 is hidden, whether it is stored or
              ' comes from a missing lookup.
              If (ContactID_Longitude = 0) Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "Latitude")>
  Public ReadOnly Property ContactID_Latitude As Single
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return 1
      Dim contactLK = ContactID_ContactLK
      If contactLK Is Nothing Then Return Nothing
      Return contactLK.Latitude
    End Get
  End Property
  Public ReadOnly Property ContactID_Latitude_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_Latitude", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("Latitude", "Latitude")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Latitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Latitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' Latitude follows the same rule: 0 from a missing lookup or a stored 0 hides the
              ' field in ViewContact mode.
              If (ContactID_Latitude = 0) Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return false
      Dim contactLK = ContactID_ContactLK
      ' Return Nothing gives False for a Boolean, so the flag reads False until the contact loads.
      If contactLK Is Nothing Then Return Nothing
      Return contactLK.BlockAllCommunication
    End Get
  End Property
  Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_BlockAllCommunication", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            ' There is no ViewContact rule for this flag, so a Default result shows it in every
            ' mode, including before the contact has loaded.
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "Tags", MaxLength:=4000)>
  Public ReadOnly Property ContactID_Tags As String
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return "(Tags Value)"
      ' Tags is a single string of up to 4000 characters per the attribute, taken from the lookup
      ' unchanged.
      Return ContactID_ContactLK?.Tags
    End Get
  End Property
  Public ReadOnly Property ContactID_Tags_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_Tags", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("Tags", "Tags")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              If (ContactID_Tags = "") Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "Archive")>
  Public ReadOnly Property ContactID_Archive As Boolean
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return false
      Dim contactLK = ContactID_ContactLK
      ' Archive reads False both for an unarchived contact and while no lookup is loaded.
      If contactLK Is Nothing Then Return Nothing
      Return contactLK.Archive
    End Get
  End Property
  Public ReadOnly Property ContactID_Archive_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_Archive", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("Archive", "Archive")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "ArchivedDate")>
  Public ReadOnly Property ContactID_ArchivedDate As DateTime?
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return CDate("01-Jan-2000")
      Return ContactID_ContactLK?.ArchivedDate
    End Get
  End Property
  Public ReadOnly Property ContactID_ArchivedDate_Formatted As String
    Get
      Dim outstr as String = ""
      If (UserGetFormattedValue("ContactID_ArchivedDate", outstr) = False) Then
        ' The archived date is formatted only when it HasValue, under the current UI culture.
        if ContactID_ArchivedDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ArchivedDate)
      End If
     Return outstr
    End Get
  End Property
  Public ReadOnly Property ContactID_ArchivedDate_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_ArchivedDate", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_ArchivedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ArchivedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' In ViewContact mode the archived date is hidden while it is Nothing.
              If (ContactID_ArchivedDate Is Nothing) Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
  <SC.VSEditor("tblContact", "AnonymisedDate")>
  Public ReadOnly Property ContactID_AnonymisedDate As DateTime?
    Get
      If (Tortenix.Core.ViewModels.Bootstrapper.isDesignMode) Then Return CDate("01-Jan-2000")
      Return ContactID_ContactLK?.AnonymisedDate
    End Get
  End Property
  Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
    Get
      Dim outstr as String = ""
      If (UserGetFormattedValue("ContactID_AnonymisedDate", outstr) = False) Then
        ' The anonymised date follows the same rule: formatted only when present, otherwise outstr
        ' is returned.
        if ContactID_AnonymisedDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
      End If
     Return outstr
    End Get
  End Property
  Public ReadOnly Property ContactID_AnonymisedDate_Label As String
    Get
     Dim lblDsc as String = ""
      If (UserGetLabelDsc("ContactID_AnonymisedDate", lblDsc) = False) Then
        Return EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
     end if
     Return lblDsc
    End Get
  End Property
  Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewContact
              ' The anonymised date is hidden in ViewContact mode while it is Nothing.
              If (ContactID_AnonymisedDate Is Nothing) Then Return False
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  
#End Region

  ''' <summary>
  ''' Each read builds a fresh instance attached to a new, empty collection with an empty model, so
  ''' separate designer bindings never share state; under design mode the constructor skips the
  ''' toolbar setup.
  ''' </summary>
  Public Shared ReadOnly Property DataPointEventViewModel_DesignMode() As DataPointEventViewModel
    Get
      Dim vm As DataPointEventViewModel
      vm = New DataPointEventViewModel(New DataPointEventViewModelCollection(), True)
      Dim model = New W4M.DataPointEventModel()
      ' The model is assigned through ItemModelBase, the storage that ItemModel reads.
      vm.ItemModelBase = model
      Return vm
    End Get
  End Property

#Region "Read Lazy Load Properties"
  ''' <summary>
  ''' Fetches the stored DataXML for the current DataPointEvent key. Reading is set before the Await
  ''' and cleared after either outcome, so the DataXML getter cannot start a second fetch meanwhile;
  ''' on failure an error is shown and Read stays False, so a later read retries.
  ''' </summary>
  Private Async Sub ReadDataXML()
    Dim proxy As Tortenix.DataProxy.DataPointEventProxy
    Dim retVal As Tortenix.Xperios.Core.ServerObjectReplyContext(Of String)
    ItemModel.DataXML_Reading = True
    proxy = New DataProxy.DataPointEventProxy()
    retVal = Await proxy.GetDataPointEventDataXMLAsync(DataPointEvent, False)
    If (retVal.Success) Then
      ' Read is set before the text is stored and the notifications go out, so getters run by
      ' those notifications do not start another fetch.
      ItemModel.DataXML_Read = True
      ItemModel.DataXML = retVal.ReplyObject
      RaisePropertyChanged("DataXML")
      ' DataXML_Visible is raised as well because its ViewContact rule depends on whether DataXML
      ' is empty.
      RaisePropertyChanged("DataXML_Visible")
      RaisePropertyChanged("DataXML_Formatted")
      PropertyModified(Of String)("DataXML", "", False)
    Else
      BaseViewModel.DisplayErrorMessage("Get DataPointEvent DataXML", retVal.ErrorContext, Nothing)
    End If
    ItemModel.DataXML_Reading = False
  End Sub
#End Region

#Region "Persistence"

  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    ' The key is stored in Me.ID first because the parameterless overload fetches by Me.ID.
    Me.ID = ID
    Dim retVal = Await GetItem(IncludeDependantsMask)
    Return retVal
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When UpdateRequired returns False the call short-circuits with a newly constructed reply,
    ' and no lookup loading, hooks or fetch run.
    If (UpdateRequired() = False) Then Return New Tortenix.Xperios.Core.ServerReplyContext()
    If (ParentCollection IsNot Nothing) Then
      'should have been passed lookup data when list was fetched so skip this
    Else
      ' A standalone item loads its own lookups; in this class that only sets LookupsLoaded to
      ' True.
      LookupsLoaded = Await LoadLookups()
    End If
    BeforeGetItem()
    Dim proxy As New Tortenix.DataProxy.DataPointEventProxy
    Dim retVal = Await proxy.GetDataPointEventAsync(ID, False)
		If (retVal.Success) Then
      ' A successful call with no model is turned into a failure with a not-found error naming the
      ' ID, so callers see Success False instead of a Nothing model, and ItemModel keeps its
      ' previous record.
      If (retVal.Model Is Nothing) Then
        retVal.ResultInformation = ""
        retVal.Success = False
        retVal.ErrorContext = New Tortenix.Xperios.Core.ErrorContext($"DataPointEvent with ID {ID} not found", "", "")
        Return retVal.ToServerReplyContext()
      End If
      ' The model is installed before LoadLinkedTables and AfterGetItem so both see the new
      ' record, and Modified is cleared last so the freshly loaded record starts unmodified.
      ItemModel = retVal.Model
			LoadLinkedTables()
      AfterGetItem()
      RaisePropertyChanged("")
      MyBase.Modified = False
    End If
		' When the fetch fails the reply is converted as returned and ItemModel keeps its previous
		' record.
		Return retVal.ToServerReplyContext()
	End Function

  Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		' Runs OKToSave, BeforeUpdateUserCode, the proxy update and AfterUpdateUserCode in order,
		' stopping at the first reply with Success False and returning it; Modified is cleared
		' only after all four succeed.
		Dim rc = OKToSave()
    If (rc.Success = False) Then Return rc
    rc = Await BeforeUpdateUserCode()
    If (rc.Success) Then
      Dim proxy As New DataProxy.DataPointEventProxy
      rc = Await proxy.UpdateDataPointEventAsync(ItemModel, False)
      If (rc.Success) Then
        rc = Await AfterUpdateUserCode()
        If (rc.Success) Then
          MyBase.Modified = False
          ' The sync-store update runs after Modified is cleared and reuses the same proxy; its
          ' outcome does not change the reply returned to the caller.
          Await UpdateLKData(proxy)
          Return rc
        End If
      End If
    End If
    Return rc
	End Function

#End Region

#Region "LK Persistance"

	Public Async Function UpdateLKData(DataPointEventProxy As DataProxy.DataPointEventProxy) As Task
    ' Mirrors this record to the sync store by the model's state: added or modified records are
    ' sent in full, deleted ones are deleted by key, and any other state sends nothing.
    If (ItemModel.WasAddedOrModified()) Then
      Dim syncData = New W4M.syncDataPointEventModel()
      'load syncdata
      syncData.DataPointEvent = DataPointEvent
      ' The fields are read through this class's own properties, which return the ItemModel values
      ' since a model is present here.
      syncData.DataPoint = DataPoint
      syncData.DateTime = DateTime
      syncData.ContactID = ContactID
      syncData.DataValue = DataValue
      ' DataXML is sent from ItemModel when it has been loaded or edited. Otherwise the stored value
      ' is fetched first, and nothing is sent if that fetch fails.
      If (ItemModel.DataXML_Read OrElse ItemModel.DataXML_Modified) Then
        syncData.DataXML = ItemModel.DataXML
      Else
        Dim xmlReply = Await DataPointEventProxy.GetDataPointEventDataXMLAsync(DataPointEvent, False)
        If (xmlReply.Success = False) Then Return
        syncData.DataXML = xmlReply.ReplyObject
      End If
      Await DataPointEventProxy.UpdateDataPointEventToSyncAsync(True, syncData, False)

    ElseIf (ItemModel.WasDeleted()) Then
      ' Deletion is sent by the DataPointEvent key alone; no field data goes with it.
      Await DataPointEventProxy.DeleteDataPointEventToSyncAsync(True, DataPointEvent, False)
    End If
  End Function

#End Region

#Region "Load Lookups"

  ''' <summary>
  ''' Returns True without fetching anything; the only lookup, the contact, is loaded on demand by
  ''' EnsureContactID_ContactLKLoaded.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function

  Public Async Function EnsureContactID_ContactLKLoaded() As Task
    ' Repeats the cache check from the ContactID_ContactLK getter, so a call that finds the right
    ' contact already cached does nothing.
    If (m_ContactID_ContactLK Is Nothing OrElse m_ContactID_ContactLK.ID <> ContactID) Then
      Dim proxy As New Tortenix.DataProxy.ContactProxy()
      Dim retVal As W4M.ServerLKModelReplyContext(Of W4M.LKContactModel)
      retVal = Await proxy.ContactLookupItemAsync(ContactID, False)
      If (retVal.Success) Then
        ' On success the cache is replaced by a new LKContactViewModel and the lookup and display
        ' name are announced before LookupPopulated is called; on failure an error is shown, the
        ' cache is left as it was, and the next read of ContactID_ContactLK tries again.
        m_ContactID_ContactLK = New LKContactViewModel() With {.LKContactModel = retVal.Model}
        RaisePropertyChanged("ContactID_ContactLK")
        RaisePropertyChanged("ContactID_DisplayName")
        LookupPopulated("ContactID_ContactLK")
      Else
        DisplayErrorMessage("Lookup Contact", retVal.ErrorContext, Nothing)
      End If
    End If
  End Function

#End Region

End Class
