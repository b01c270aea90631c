' Exposes one contact activity event record to the user interface. Each field is read from the
' loaded ItemModel, or from the lookup view model when no model is loaded. Writes go back into
' ItemModel and flag this item, its parent collection and the base class as modified. GetItem
' fetches the record through ContactActivityEventProxy; Save sends it back, and UpdateLKData then
' copies it to the sync store or deletes it there. AdditionalInfo and the linked contact activity
' item load lazily: reading them starts an unawaited fetch, and property-change notifications
' refresh bindings when it completes. Each field also has label, visibility and tooltip properties
' that ask user hooks before falling back to built-in defaults.
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ContactActivityEventViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Declarations"

  ''' <summary>
  ''' Backing field for ParentCollection. Assign it through the property so that
  ''' MyBase.ParentListCollection stays in step with it.
  ''' </summary>
  Private m_ParentCollection As ContactActivityEventViewModelCollection

#End Region

#Region "BaseMethodSubsCall"

  ''' <summary> Call Initialised User function. </summary>
  Private Sub ViewModelInitialisation()
    ' [BEGINUSERCODE]
    MyBase.SelectedTabIndex = 0
    ' Runs at the end of the constructor. Toolbar and menus are built only outside design mode, so
    ' a designer instance gets the tab index and type description but no commands.
    MyBase.ItemTypeDsc = "ContactActivityEvents"
    If Not Bootstrapper.isDesignMode Then
      'define toolbar and menus
      Me.DefineMenuToolBar()
    End If
    ' [ENDUSERCODE]
  End Sub

#End Region

#Region "Private Methods"

#End Region

#Region "Public Properties"

  ''' <summary>
  ''' Shadows the base property with the typed collection. The setter raises "ParentCollection"
  ''' itself and copies the value to MyBase.ParentListCollection only when ChangePropertyValue
  ''' returns True. Assigning the collection that is already held therefore does neither.
  ''' </summary>
  Public Shadows Property ParentCollection() As ContactActivityEventViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(ByVal value As ContactActivityEventViewModelCollection)
      If ChangePropertyValue(Of ContactActivityEventViewModelCollection)(Me.m_ParentCollection, value, "") Then
        RaisePropertyChanged("ParentCollection")
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Typed view of ItemModelBase. CType yields Nothing when no model is set and throws if
  ''' ItemModelBase holds a different model type. Every field property reads and writes through
  ''' this, so replacing ItemModelBase swaps the whole record at once.
  ''' </summary>
  Public Shadows Property ItemModel() As Tortenix.Models.ContactActivityEventModel
    Get
      Return CType(Me.ItemModelBase, Tortenix.Models.ContactActivityEventModel)
    End Get
    Set(ByVal value As Tortenix.Models.ContactActivityEventModel)
      Me.ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' Getter order shared by every field of this record: design mode returns a fixed value first. A
  ''' loaded ItemModel comes next. Then the lookup view model from InitLookupViewModel is read by
  ''' column name. Only when neither exists is Nothing returned, which for a Guid is its default
  ''' value. This key is also used to fetch AdditionalInfo and to write or delete the sync copy.
  ''' </summary>
  <VSEditor("tblContactActivityEvent", "ContactActivityEvent")>
  Public Property ContactActivityEvent() As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ContactActivityEvent
      ElseIf LKContactActivityEventViewModel IsNot Nothing Then
        Return LKContactActivityEventViewModel.GetValue(Of Guid)("ID")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Guid)
      ' Unlike the string setters, this Guid setter has no Nothing guard and needs ItemModel to be
      ' loaded. The old value is read before ChangePropertyValue so that PropertyModified receives
      ' what was there before.
      Dim oldValue As Guid = ItemModel.ContactActivityEvent
      If ChangePropertyValue(Of Guid)(Me.ItemModel.ContactActivityEvent, value, "ContactActivityEvent") Then
        RaisePropertyChanged("ContactActivityEvent")
      End If
      ' These steps sit outside the If, so they run even when the assigned value equals the
      ' current one. The parent collection is flagged only for an attached item; the constructor
      ' adds only attached items to its vmList.
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      MyBase.PropertyModified(Of Guid)("ContactActivityEvent", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' UserGetLabelDsc gets the first chance to supply the label in lblDsc. When it returns False,
  ''' GetTextString is asked for the key, with the English text as the fallback. Every _Label
  ''' property follows this pattern.
  ''' </summary>
  Public ReadOnly Property ContactActivityEvent_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityEvent", lblDsc) Then
        lblDsc = GetTextString("ContactActivityEvent", "Contact Activity Event")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityEvent_Visible As Boolean
    Get
      ' The UserCodeCheckVisibility hook decides first. Hide and any unrecognised value give
      ' False, and Show gives True in every view mode. For NotSet this key field is also shown in
      ' every view mode, whereas several other fields hide themselves in List_Item mode when
      ' empty.
      Select Case UserCodeCheckVisibility("ContactActivityEvent")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then Return True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactActivityEvent_ToolTip As String
    Get
      ' UserDefinedToolTip may supply custom text. An empty result falls back to the generic
      ' "Enter ..." text, and so does Nothing, because VB's string = treats Nothing and "" as
      ' equal.
      Dim ttstr = UserDefinedToolTip("ContactActivityEvent")
      If ttstr = "" Then
        ttstr = "Enter ContactActivityEvent"
      End If
      Return ttstr
    End Get
  End Property

  ''' <summary>
  ''' The attribute carries table tblContactActivityEvent, column EventType and a MaxLength of 1.
  ''' The getter uses the same source order as ContactActivityEvent, with the lookup fallback read
  ''' by the "EventType" column name.
  ''' </summary>
  <VSEditor("tblContactActivityEvent", "EventType", MaxLength:=1)>
  Public Property EventType() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EventType Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.EventType
      ElseIf LKContactActivityEventViewModel IsNot Nothing Then
        Return LKContactActivityEventViewModel.GetValue(Of String)("EventType")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.String)
      ' Assigning Nothing is ignored entirely: ItemModel is untouched, and no modified flag or
      ' PropertyModified call happens. Any non-Nothing string, including "", takes the full update
      ' path.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.EventType
        If ChangePropertyValue(Of String)(Me.ItemModel.EventType, value, "EventType") Then
          RaisePropertyChanged("EventType")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        MyBase.PropertyModified(Of String)("EventType", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property EventType_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("EventType", lblDsc) Then
        lblDsc = GetTextString("EventType", "Event Type")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property EventType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventType")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          ' In List_Item mode an empty EventType hides the column, and so does Nothing because of
          ' VB string comparison. Example: EventType "" gives False in List_Item mode, while the
          ' same value in any other view mode gives True.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            If Me.EventType = "" Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property EventType_ToolTip As String
    Get
      Dim ttstr = UserDefinedToolTip("EventType")
      If ttstr = "" Then
        ttstr = "Enter EventType"
      End If
      Return ttstr
    End Get
  End Property

  Public ReadOnly Property EventDateTime_Formatted As String
    Get
      Dim fstr = ""
      ' A user formatter wins when UserGetFormattedValue returns True. Otherwise the date is
      ' written as two-digit day, abbreviated month name and two-digit year in the current
      ' thread's UI culture, so month names follow the user's language. An unset date is formatted
      ' like any other value.
      If Not UserGetFormattedValue("EventDateTime", fstr) Then
        fstr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDateTime)
      End If
      Return fstr
    End Get
  End Property

  <VSEditor("tblContactActivityEvent", "EventDateTime")>
  Public Property EventDateTime() As System.DateTime
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.EventDateTime
      ElseIf LKContactActivityEventViewModel IsNot Nothing Then
        Return LKContactActivityEventViewModel.GetValue(Of DateTime)("EventDateTime")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.DateTime)
      Dim oldValue As DateTime = ItemModel.EventDateTime
      ' Besides EventDateTime itself, the _Formatted companion is raised so that bound text
      ' showing the formatted date refreshes as well.
      If ChangePropertyValue(Of DateTime)(Me.ItemModel.EventDateTime, value, "EventDateTime") Then
        RaisePropertyChanged("EventDateTime")
        RaisePropertyChanged("EventDateTime_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      MyBase.PropertyModified(Of DateTime)("EventDateTime", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property EventDateTime_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("EventDateTime", lblDsc) Then
        lblDsc = GetTextString("EventDateTime", "Event Date Time")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property EventDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            ' EventDateTime = Nothing compares against DateTime's default value. An event whose
            ' date was never set is therefore hidden in List_Item mode, while any real date shows.
            If Me.EventDateTime = Nothing Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property EventDateTime_ToolTip As String
    Get
      Dim ttstr = UserDefinedToolTip("EventDateTime")
      If ttstr = "" Then
        ttstr = "Enter EventDateTime"
      End If
      Return ttstr
    End Get
  End Property

  ''' <summary>
  ''' Same read and write pattern as EventType. The attribute records a MaxLength of 100 for the
  ''' Email column.
  ''' </summary>
  <VSEditor("tblContactActivityEvent", "Email", MaxLength:=100)>
  Public Property Email() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Email Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Email
      ElseIf LKContactActivityEventViewModel IsNot Nothing Then
        Return LKContactActivityEventViewModel.GetValue(Of String)("Email")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.Email
        If ChangePropertyValue(Of String)(Me.ItemModel.Email, value, "Email") Then
          RaisePropertyChanged("Email")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        MyBase.PropertyModified(Of String)("Email", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Email_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("Email", lblDsc) Then
        lblDsc = GetTextString("Email", "Email")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            ' Same List_Item rule as EventType: an Email of "" or Nothing hides the column only in
            ' that view mode.
            If Me.Email = "" Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Email_ToolTip As String
    Get
      Dim ttstr = UserDefinedToolTip("Email")
      If ttstr = "" Then
        ttstr = "Enter Email"
      End If
      Return ttstr
    End Get
  End Property

  <VSEditor("tblContactActivityEvent", "AdditionalInfo", MaxLength:=10000)>
  Public Property AdditionalInfo() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AdditionalInfo Value)"
      ElseIf ItemModel IsNot Nothing Then
        ' AdditionalInfo is loaded on demand. If the model is not marked deleted and the text is
        ' neither read nor being read, ReadAdditionalInfo is started without awaiting it. The
        ' getter returns whatever ItemModel holds right now, and the finished read raises
        ' AdditionalInfo so bindings read again. The _Reading flag stops repeated getter calls
        ' from starting a second request while one is pending. A deleted record never triggers a
        ' fetch.
        If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Deleted AndAlso Not ItemModel.AdditionalInfo_Read AndAlso Not ItemModel.AdditionalInfo_Reading Then
          ReadAdditionalInfo()
        End If
        Return ItemModel.AdditionalInfo
      ElseIf LKContactActivityEventViewModel IsNot Nothing Then
        Return LKContactActivityEventViewModel.GetValue(Of String)("AdditionalInfo")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.AdditionalInfo
        If ChangePropertyValue(Of String)(Me.ItemModel.AdditionalInfo, value, "AdditionalInfo") Then
          RaisePropertyChanged("AdditionalInfo")
        End If
        ' AdditionalInfo_Modified tells UpdateLKData that the local text is an edit. It must
        ' therefore be sent as is and not replaced by a fresh server copy.
        Me.ItemModel.AdditionalInfo_Modified = True
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        MyBase.PropertyModified(Of String)("AdditionalInfo", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property AdditionalInfo_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("AdditionalInfo", lblDsc) Then
        lblDsc = GetTextString("AdditionalInfo", "Additional Info")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property AdditionalInfo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            ' Calling the AdditionalInfo getter here can itself start the on-demand read.
            ' ReadAdditionalInfo raises AdditionalInfo_Visible afterwards, so this column is
            ' re-evaluated once the text arrives.
            If Me.AdditionalInfo = "" Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AdditionalInfo_ToolTip As String
    Get
      Dim ttstr = UserDefinedToolTip("AdditionalInfo")
      If ttstr = "" Then
        ttstr = "Enter AdditionalInfo"
      End If
      Return ttstr
    End Get
  End Property

  ''' <summary>
  ''' Same read and write pattern as Email. The attribute records a MaxLength of 50 for the
  ''' IPAddress column.
  ''' </summary>
  <VSEditor("tblContactActivityEvent", "IPAddress", MaxLength:=50)>
  Public Property IPAddress() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(IPAddress Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.IPAddress
      ElseIf LKContactActivityEventViewModel IsNot Nothing Then
        Return LKContactActivityEventViewModel.GetValue(Of String)("IPAddress")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.IPAddress
        If ChangePropertyValue(Of String)(Me.ItemModel.IPAddress, value, "IPAddress") Then
          RaisePropertyChanged("IPAddress")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        MyBase.PropertyModified(Of String)("IPAddress", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property IPAddress_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("IPAddress", lblDsc) Then
        lblDsc = GetTextString("IPAddress", "IPAddress")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property IPAddress_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("IPAddress")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            If Me.IPAddress = "" Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property IPAddress_ToolTip As String
    Get
      Dim ttstr = UserDefinedToolTip("IPAddress")
      If ttstr = "" Then
        ttstr = "Enter IPAddress"
      End If
      Return ttstr
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 255 on the DeviceType column; otherwise reads, writes and visibility work as for
  ''' IPAddress.
  ''' </summary>
  <VSEditor("tblContactActivityEvent", "DeviceType", MaxLength:=255)>
  Public Property DeviceType() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DeviceType Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DeviceType
      ElseIf LKContactActivityEventViewModel IsNot Nothing Then
        Return LKContactActivityEventViewModel.GetValue(Of String)("DeviceType")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.DeviceType
        If ChangePropertyValue(Of String)(Me.ItemModel.DeviceType, value, "DeviceType") Then
          RaisePropertyChanged("DeviceType")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        MyBase.PropertyModified(Of String)("DeviceType", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DeviceType_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("DeviceType", lblDsc) Then
        lblDsc = GetTextString("DeviceType", "Device Type")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property DeviceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DeviceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            If Me.DeviceType = "" Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DeviceType_ToolTip As String
    Get
      Dim ttstr = UserDefinedToolTip("DeviceType")
      If ttstr = "" Then
        ttstr = "Enter DeviceType"
      End If
      Return ttstr
    End Get
  End Property

  ''' <summary>
  ''' Foreign key to the linked contact activity item. Changing it makes the cached
  ''' ContactActivityItem_ContactActivityItemLK stale. The next read of that property sees the ID
  ''' mismatch and loads the matching lookup.
  ''' </summary>
  <VSEditor("tblContactActivityEvent", "ContactActivityItem")>
  Public Property ContactActivityItem() As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ContactActivityItem
      ElseIf LKContactActivityEventViewModel IsNot Nothing Then
        Return LKContactActivityEventViewModel.GetValue(Of Guid)("ContactActivityItem")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Guid)
      ' Like the ContactActivityEvent setter, this has no Nothing guard and needs ItemModel to be
      ' loaded. The old value is captured first for PropertyModified.
      Dim oldValue As Guid = ItemModel.ContactActivityItem
      If ChangePropertyValue(Of Guid)(Me.ItemModel.ContactActivityItem, value, "ContactActivityItem") Then
        RaisePropertyChanged("ContactActivityItem")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      MyBase.PropertyModified(Of Guid)("ContactActivityItem", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ContactActivityItem_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem", lblDsc) Then
        lblDsc = GetTextString("ContactActivityItem", "Contact Activity Item")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          ' NotSet shows this key field in every view mode, just as Show does.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then Return True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ToolTip As String
    Get
      Dim ttstr = UserDefinedToolTip("ContactActivityItem")
      If ttstr = "" Then
        ttstr = "Enter ContactActivityItem"
      End If
      Return ttstr
    End Get
  End Property

  Public ReadOnly Property FormWidth() As Integer
    Get
      ' A positive width from the UserGetFormWidth hook wins. Zero or a negative value falls back
      ' to 800. Example: 1024 gives 1024, and 0 gives 800.
      If MyBase.UserGetFormWidth > 0 Then
        Return MyBase.UserGetFormWidth
      Else
        Return 800
      End If
    End Get
  End Property

  Public ReadOnly Property FormHeight() As Integer
    Get
      ' Same rule as FormWidth with a fallback of 440. Example: 600 gives 600, and 0 or -1 gives
      ' 440.
      If MyBase.UserGetFormHeight > 0 Then
        Return MyBase.UserGetFormHeight
      Else
        Return 440
      End If
    End Get
  End Property

#End Region

#Region "Public Methods"

#End Region

#Region "Lookup ViewModels"

  Private Property vmLK As ObservableCollection(Of ILKContactActivityEventViewModel)

  Public ReadOnly Property LKContactActivityEventViewModel As LKContactActivityEventViewModel
    Get
      ' Typed cast of the base LKViewModel set in InitLookupViewModel. The field getters fall back
      ' to it only when no ItemModel is loaded. It is Nothing while LKViewModel is unset.
      Return CType(LKViewModel, LKContactActivityEventViewModel)
    End Get
  End Property

#Region "LKViewModels"

#End Region

#Region "CTORs"

  ' CTOR if Attach is true then ContactActivityEventItem is added to the parent collection
  Public Sub New(ByVal ParentCollection As ContactActivityEventViewModelCollection, ByVal Attach As Boolean)
    ' Assigning through the property also sets MyBase.ParentListCollection. ParentCollection has
    ' to be in place before the Attach branch, which reaches its vmList. A Nothing collection
    ' combined with Attach True therefore fails at that Add.
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach Then
      Me.ParentCollection.vmList.Add(Me)
    End If
    ViewModelInitialisation()
  End Sub

#End Region

#Region "Properties"

  ''' <summary> Return parent of parentcollection </summary>
  ''' <value> Parent RecordCard view model object </value>
  ''' <returns> Return object from ParentCollection.ParentRecordCardViewModel </returns>
  Public ReadOnly Property ParentRecordCardViewModel() As Tortenix.Core.ViewModels.IRecordCardBaseViewModel
    Get
      ' A detached item built without a collection gets Nothing here rather than an exception.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentRecordCardViewModel
      End If
    End Get
  End Property

  ''' <summary> Return parent of parent of Collection </summary>
  ''' <value> IContainerViewModel </value>
  ''' <returns> Returns Parent RecordCard Container View Model object  </returns>
  Public ReadOnly Property ParentContainerViewModel() As Tortenix.Core.ViewModels.IContainerViewModel
    Get
      ' Same Nothing rule as ParentRecordCardViewModel, but reading the container view model from
      ' the collection.
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return Me.ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property

#End Region

  ''' <summary> Any more tables which are included in the Tortenix.Core.ViewModels.Interface.GetItem and Save Methods </summary>
  Protected Overrides Sub LoadLinkedTables()
    ' [BEGINUSERCODE]
    ' [ENDUSERCODE]
  End Sub

  ''' <summary> Initialise Lookup View Models </summary>
  Protected Overrides Sub InitLookupViewModel()
    ' Creates the lookup view model with an empty LKContactActivityEventModel.
    ' LKContactActivityEventViewModel is non-Nothing afterwards, so the field getters can fall
    ' back to it by column name.
    Me.LKViewModel = New LKContactActivityEventViewModel With {.LKContactActivityEventModel = New LKContactActivityEventModel}
    ' [BEGINUSERCODE]
    ' [ENDUSERCODE]
  End Sub

#Region "Initialise CollectionsDependants"

#End Region

#Region "Designer"

  Public Shared ReadOnly Property ContactActivityEventViewModel_DesignMode() As ContactActivityEventViewModel
    Get
      ' Builds an instance for design surfaces. The constructor attaches it to a new collection
      ' and an empty model is set. The field getters still return their design-mode values,
      ' because Bootstrapper.isDesignMode is checked before ItemModel.
      Dim vm = New ContactActivityEventViewModel(New ContactActivityEventViewModelCollection, True)
      Dim m As New ContactActivityEventModel
      vm.ItemModelBase = m
      ' [BEGINUSERCODE]
      ' [ENDUSERCODE]
      Return vm
    End Get
  End Property

#End Region

#End Region

#Region "Get Item"

  Public Overrides Async Function GetItem(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The key is stored in ID first because the parameterless overload fetches by Me.ID.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When UpdateRequired returns False, a new ServerReplyContext is returned without any server
    ' call, and the current ItemModel is kept.
    If Not UpdateRequired() Then
      Return New ServerReplyContext
    End If
    ' Lookups are loaded here only for a standalone item. An item held in a collection skips
    ' LoadLookups.
    If ParentCollection Is Nothing Then
      Me.LookupsLoaded = Await LoadLookups()
    End If
    BeforeGetItem()
    With New Tortenix.DataProxy.ContactActivityEventProxy
      Dim getReply = Await .GetContactActivityEventAsync(Me.ID, False)
      If getReply.Success Then
        ' A successful reply with no model is turned into a failure carrying a not-found message
        ' with the ID. Callers therefore only need to test Success.
        If getReply.Model Is Nothing Then
          getReply.ResultInformation = ""
          getReply.Success = False
          getReply.ErrorContext = New ErrorContext(String.Format("ContactActivityEvent with ID {0} not found", Me.ID), "", "")
          Return getReply.ToServerReplyContext()
        End If
        ' The model is installed before LoadLinkedTables and AfterGetItem so that those hooks see
        ' the new record. RaisePropertyChanged with an empty name is the INotifyPropertyChanged
        ' convention for every property having changed. Modified is cleared last so the loaded
        ' record starts unmodified. On a failed reply, ItemModel and Modified are left as they
        ' were.
        Me.ItemModel = getReply.Model
        LoadLinkedTables()
        AfterGetItem()
        RaisePropertyChanged("")
        Me.Modified = False
      End If
      Return getReply.ToServerReplyContext()
    End With
  End Function

#End Region

#Region "Save"

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' Each stage returns its reply as soon as it fails. A failure in OKToSave or
    ' BeforeUpdateUserCode means no server call is made. A failed update means AfterUpdateUserCode
    ' does not run and Modified is not cleared.
    Dim saveReply = OKToSave()
    If Not saveReply.Success Then Return saveReply
    saveReply = Await BeforeUpdateUserCode()
    If Not saveReply.Success Then Return saveReply
    Dim proxy As New Tortenix.DataProxy.ContactActivityEventProxy
    saveReply = Await proxy.UpdateContactActivityEventAsync(Me.ItemModel, False)
    If Not saveReply.Success Then Return saveReply
    saveReply = Await AfterUpdateUserCode()
    If Not saveReply.Success Then Return saveReply
    ' Modified is cleared only once the server update and the after-update hook have both
    ' succeeded. UpdateLKData reuses the same proxy. Its outcome does not change the reply
    ' returned, which is the AfterUpdateUserCode result.
    Me.Modified = False
    Await UpdateLKData(proxy)
    Return saveReply
  End Function

#End Region

#Region "ContactActivityEventAdditionalInfo"

#Region "AdditionalInfo"

  Private Async Sub ReadAdditionalInfo()
    ' This is an Async Sub, so callers cannot await it; the AdditionalInfo getter starts it and
    ' returns at once. _Reading is set before the request so further getter calls do not start a
    ' second one. It is cleared after the reply, whether the read succeeded or not.
    ItemModel.AdditionalInfo_Reading = True
    With New Tortenix.DataProxy.ContactActivityEventProxy
      Dim getReply = Await .GetContactActivityEventAdditionalInfoAsync(ContactActivityEvent, False)
      If getReply.Success Then
        ' _Read is set before the text is stored and announced. The getter that bindings call in
        ' response then returns the text instead of fetching again. The text is written to
        ' ItemModel directly, not through the setter, so loading sets neither
        ' AdditionalInfo_Modified nor any modified flag.
        ItemModel.AdditionalInfo_Read = True
        ItemModel.AdditionalInfo = getReply.ReplyObject
        RaisePropertyChanged("AdditionalInfo")
        RaisePropertyChanged("AdditionalInfo_Visible")
        MyBase.PropertyModified(Of String)("AdditionalInfo", "", False)
      Else
        ' After a failed read, _Read stays False, so the next getter call tries again.
        BaseViewModel.DisplayErrorMessage("Get ContactActivityEvent AdditionalInfo", getReply.ErrorContext, Nothing)
      End If
      ItemModel.AdditionalInfo_Reading = False
    End With
  End Sub

#End Region


#End Region

#Region "Save lookup data in List ViewModels"

  Public Async Function UpdateLKData(ByVal ContactActivityEventProxy As ContactActivityEventProxy) As Task
    ' Mirrors the saved record into the sync store. An added or modified record is sent as a full
    ' syncContactActivityEventModel, and a deleted one is removed by its key. A record that is
    ' neither is left alone.
    If Me.ItemModel.WasAddedOrModified Then
      ' The local AdditionalInfo is used when it was loaded or edited; otherwise it was never
      ' fetched and is read from the server here. If that read fails, the unloaded local value is
      ' sent. The model is read directly rather than through the AdditionalInfo getter, which
      ' would start a separate, unawaited read.
      Dim addInfo As String = Me.ItemModel.AdditionalInfo
      If Not Me.ItemModel.AdditionalInfo_Read AndAlso Not Me.ItemModel.AdditionalInfo_Modified Then
        Dim infoReply = Await ContactActivityEventProxy.GetContactActivityEventAdditionalInfoAsync(Me.ContactActivityEvent, False)
        If infoReply.Success Then addInfo = infoReply.ReplyObject
      End If
      ' The other fields come through the view model's getters. With ItemModel loaded, these
      ' return the model's values.
      Dim sm = New syncContactActivityEventModel With {
      .ContactActivityEvent = Me.ContactActivityEvent,
      .EventType = Me.EventType,
      .EventDateTime = Me.EventDateTime,
      .Email = Me.Email,
      .AdditionalInfo = addInfo,
      .IPAddress = Me.IPAddress,
      .DeviceType = Me.DeviceType,
      .ContactActivityItem = Me.ContactActivityItem
      }
      Await ContactActivityEventProxy.UpdateContactActivityEventToSyncAsync(True, sm, False)
    ElseIf Me.ItemModel.WasDeleted Then
      Await ContactActivityEventProxy.DeleteContactActivityEventToSyncAsync(True, Me.ContactActivityEvent, False)
    End If
  End Function

#End Region

#Region "Load Lookups"

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' This record type has no lookups to preload, so the flag is set and a completed True result
    ' is returned. GetItem calls this only for a standalone item.
    Me.LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function

#End Region

#Region "Lookup Populated"

#End Region

#Region "Lookup Values"

#Region "LK Property ViewModels"

#Region "Lookup ContactActivityItem LK ViewModel Object"

  ''' <summary>
  ''' Cache of the linked contact activity item lookup. The property setter writes it and keeps
  ''' ContactActivityItem in step. EnsureContactActivityItem_ContactActivityItemLKLoaded writes the
  ''' field directly.
  ''' </summary>
  Private m_ContactActivityItem_ContactActivityItemLK As Tortenix.ViewModels.LKContactActivityItemViewModel

  Property ContactActivityItem_ContactActivityItemLK() As Tortenix.ViewModels.LKContactActivityItemViewModel
    Get
      If Me.ContactActivityItem <> Nothing Then
        ' With a non-default ContactActivityItem, and a cache that is empty or holds another ID, a
        ' load is started on a pool thread and not awaited. This call therefore returns the old
        ' cache, possibly Nothing. Example: after ContactActivityItem changes from A to B, the
        ' first read returns A's lookup and starts loading B. Once the load raises the change, the
        ' next read returns B's lookup.
        If Me.m_ContactActivityItem_ContactActivityItemLK Is Nothing OrElse m_ContactActivityItem_ContactActivityItemLK.ID <> Me.ContactActivityItem Then
          Task.Run(Async Function()
                     Await EnsureContactActivityItem_ContactActivityItemLKLoaded()
                   End Function)
        End If
      End If
      Return Me.m_ContactActivityItem_ContactActivityItemLK
    End Get
    Set(ByVal value As Tortenix.ViewModels.LKContactActivityItemViewModel)
      Me.m_ContactActivityItem_ContactActivityItemLK = value
      ' Choosing a lookup whose ID differs from the current key writes that ID through the
      ' ContactActivityItem property, which already flags the item modified. Nothing, or a lookup
      ' with the same ID, only replaces the cache.
      If m_ContactActivityItem_ContactActivityItemLK IsNot Nothing AndAlso Me.ContactActivityItem <> m_ContactActivityItem_ContactActivityItemLK.ID Then
        Me.ContactActivityItem = m_ContactActivityItem_ContactActivityItemLK.ID
        ' The parent collection is flagged for an attached item, and the item itself for a
        ' detached one.
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ContactActivityItem_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Reads through the lookup property, so showing the name can start the lookup load. Until
        ' that load finishes the result is Nothing.
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        Return If(vm IsNot Nothing, vm.DisplayName, Nothing)
      End If
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "ContactActivity")>
  Public ReadOnly Property ContactActivityItem_ContactActivity() As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        ' Like every ContactActivityItem_ field, this reads the cached lookup and gives Nothing
        ' when none is loaded. For a Guid, Nothing is its default value.
        Return If(vm IsNot Nothing, vm.ContactActivity, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ContactActivity_Label As String
    Get
      Dim lblDsc As String = ""
      ' The user hook is asked with the prefixed key, but the text fallback uses the bare column
      ' key. The same text entry therefore serves any property on that column.
      If Not UserGetLabelDsc("ContactActivityItem_ContactActivity", lblDsc) Then
        lblDsc = GetTextString("ContactActivity", "Contact Activity")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ContactActivity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_ContactActivity")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          ' NotSet shows this linked field in every view mode, even when no lookup is loaded.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then Return True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "ContactID")>
  Public ReadOnly Property ContactActivityItem_ContactID() As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        Return If(vm IsNot Nothing, vm.ContactID, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ContactID_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem_ContactID", lblDsc) Then
        lblDsc = GetTextString("ContactID", "Contact ID")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then Return True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "ToAddress", MaxLength:=512)>
  Public ReadOnly Property ContactActivityItem_ToAddress() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ToAddress Value)"
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        Return If(vm IsNot Nothing, vm.ToAddress, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ToAddress_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem_ToAddress", lblDsc) Then
        lblDsc = GetTextString("ToAddress", "To Address")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ToAddress_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_ToAddress")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            ' Reading ContactActivityItem_ToAddress here can start the lookup load. Until it
            ' completes the value is Nothing, which compares equal to "", so the column stays
            ' hidden in List_Item mode.
            If Me.ContactActivityItem_ToAddress = "" Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Text linked fields such as this one and Annotation carry a MaxLength of 10000 in the
  ''' attribute. They are read-only here and come straight from the cached lookup.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "SubstitutionValues", MaxLength:=10000)>
  Public ReadOnly Property ContactActivityItem_SubstitutionValues() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(SubstitutionValues Value)"
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        Return If(vm IsNot Nothing, vm.SubstitutionValues, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_SubstitutionValues_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem_SubstitutionValues", lblDsc) Then
        lblDsc = GetTextString("SubstitutionValues", "Substitution Values")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_SubstitutionValues_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_SubstitutionValues")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            If Me.ContactActivityItem_SubstitutionValues = "" Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "Annotation", MaxLength:=10000)>
  Public ReadOnly Property ContactActivityItem_Annotation() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Annotation Value)"
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        Return If(vm IsNot Nothing, vm.Annotation, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_Annotation_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem_Annotation", lblDsc) Then
        lblDsc = GetTextString("Annotation", "Annotation")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_Annotation_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_Annotation")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            If Me.ContactActivityItem_Annotation = "" Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "LinkType")>
  Public ReadOnly Property ContactActivityItem_LinkType() As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        ' If(...) with Nothing becomes 0 for this Integer, so a missing lookup and a LinkType of 0
        ' give the same result.
        Return If(vm IsNot Nothing, vm.LinkType, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_LinkType_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem_LinkType", lblDsc) Then
        lblDsc = GetTextString("LinkType", "Link Type")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_LinkType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_LinkType")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            ' In List_Item mode, a LinkType of 0 is therefore hidden whether or not the lookup is
            ' loaded, while a LinkType of 2 shows.
            If Me.ContactActivityItem_LinkType = Nothing Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "LinkID")>
  Public ReadOnly Property ContactActivityItem_LinkID() As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        ' The nullable result keeps Nothing as no value. LinkID_Visible can then tell a missing
        ' link apart from a real Guid with Is Nothing.
        Return If(vm IsNot Nothing, vm.LinkID, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_LinkID_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem_LinkID", lblDsc) Then
        lblDsc = GetTextString("LinkID", "Link ID")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_LinkID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_LinkID")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            If Me.ContactActivityItem_LinkID Is Nothing Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "CCopy")>
  Public ReadOnly Property ContactActivityItem_CCopy() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        ' In design mode 0 converts to False. Without a lookup, Nothing also becomes False, so an
        ' unloaded lookup reads the same as a stored False.
        Return 0
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        Return If(vm IsNot Nothing, vm.CCopy, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_CCopy_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem_CCopy", lblDsc) Then
        lblDsc = GetTextString("CCopy", "CCopy")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_CCopy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_CCopy")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then Return True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "BCCopy")>
  Public ReadOnly Property ContactActivityItem_BCCopy() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        ' Same conversions as ContactActivityItem_CCopy: 0 in design mode and Nothing without a
        ' lookup both give False.
        Return 0
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        Return If(vm IsNot Nothing, vm.BCCopy, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_BCCopy_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem_BCCopy", lblDsc) Then
        lblDsc = GetTextString("BCCopy", "BCCopy")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_BCCopy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_BCCopy")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then Return True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "ViewedDate")>
  Public ReadOnly Property ContactActivityItem_ViewedDate() As System.Nullable(Of System.DateTime)
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        Return If(vm IsNot Nothing, vm.ViewedDate, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ViewedDate_Formatted As String
    Get
      Dim fstr = ""
      If Not UserGetFormattedValue("ContactActivityItem_ViewedDate", fstr) Then
        ' Without a user format, a missing date yields "". A set date uses the same day,
        ' abbreviated month and two-digit year pattern and UI culture as EventDateTime_Formatted.
        If ContactActivityItem_ViewedDate.HasValue Then
          fstr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactActivityItem_ViewedDate)
        End If
      End If
      Return fstr
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ViewedDate_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem_ViewedDate", lblDsc) Then
        lblDsc = GetTextString("ViewedDate", "Viewed Date")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ViewedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_ViewedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            ' Is Nothing on the nullable date hides the column in List_Item mode only when no
            ' viewed date is recorded or the lookup is not loaded.
            If Me.ContactActivityItem_ViewedDate Is Nothing Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "Archive")>
  Public ReadOnly Property ContactActivityItem_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode converts 0 to False; outside it, a missing lookup also gives False.
        Return 0
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        Return If(vm IsNot Nothing, vm.Archive, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_Archive_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem_Archive", lblDsc) Then
        lblDsc = GetTextString("Archive", "Archive")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then Return True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute has an empty table name, unlike the other linked fields, but the value still
  ''' comes from the cached lookup.
  ''' </summary>
  <VSEditor("", "ContactName", MaxLength:=100)>
  Public ReadOnly Property ContactActivityItem_ContactName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ContactName Value)"
      Else
        Dim vm As LKContactActivityItemViewModel = Me.ContactActivityItem_ContactActivityItemLK
        Return If(vm IsNot Nothing, vm.ContactName, Nothing)
      End If
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ContactName_Label As String
    Get
      Dim lblDsc As String = ""
      If Not UserGetLabelDsc("ContactActivityItem_ContactName", lblDsc) Then
        lblDsc = GetTextString("ContactName", "Contact Name")
      End If
      Return lblDsc
    End Get
  End Property

  Public ReadOnly Property ContactActivityItem_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            ' Same List_Item rule as the other linked text fields: a missing or empty contact name
            ' hides the column.
            If Me.ContactActivityItem_ContactName = "" Then Return False Else Return True
          End If
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List_Item Then
            Return True
          Else
            Return True 'case all other possible options for display mode
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

#End Region

#End Region

#Region "Custom Lookups"

#Region "Populate Lookups after modify"

#End Region

#Region "Ensure Lookups Loaded"

#Region "Ensure LK records loaded on Primary Key changed"

  Async Function EnsureContactActivityItem_ContactActivityItemLKLoaded() As Task
    ' The test is repeated here because this runs later on a pool thread. Another load may already
    ' have filled the cache for the current key.
    If m_ContactActivityItem_ContactActivityItemLK Is Nothing OrElse m_ContactActivityItem_ContactActivityItemLK.ID <> Me.ContactActivityItem Then
      With New Tortenix.DataProxy.ContactActivityItemProxy
        Dim lkReply = Await .ContactActivityItemLookupItemAsync(Me.ContactActivityItem, False)
        ' On failure the error is shown and the cache is left unchanged. The next read of the
        ' lookup property then starts another attempt.
        If Not lkReply.Success Then
          BaseViewModel.DisplayErrorMessage("Lookup ContactActivityItem", lkReply.ErrorContext, Nothing)
          Exit Function
        End If
        ' The field is written directly, bypassing the property setter, so loading never rewrites
        ' ContactActivityItem or flags the item modified. The two notifications make bindings
        ' re-read the lookup and its display name. LookupPopulated then receives the lookup's
        ' property name.
        Me.m_ContactActivityItem_ContactActivityItemLK = New LKContactActivityItemViewModel With {.LKContactActivityItemModel = lkReply.Model}
        RaisePropertyChanged("ContactActivityItem_ContactActivityItemLK")
        RaisePropertyChanged("ContactActivityItem_DisplayName")
        LookupPopulated("ContactActivityItem_ContactActivityItemLK")
      End With
    End If
  End Function

#End Region

#End Region

#End Region

#Region "Get Lookup ViewModel Id's"

#End Region


End Class
