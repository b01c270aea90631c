' Backs the record card for one prospectus: four fields stored in ItemModel, many read-only
' ServiceType_* views onto the service type entry the record points at, a collection of prospectus
' items, and the form size. GetItem loads the three lookup lists, fetches the record through
' ProspectusProxy, fills the item collection and then signals that every property changed. Save
' runs OKToSave, user code before and after the server update, then UpdateLKData and the item
' sync, and only at the end accepts the model's changes. Getters fall back from ItemModel to the
' lookup row, but every setter needs ItemModel loaded.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel

''' <summary>
''' Record card view model for one prospectus. Only Prospectus, ProspectusDsc, ServiceType and
''' Publish are editable. Every ServiceType_* member is a read-only view of the lookup entry whose
''' ID equals ServiceType. Lookup lists load once per instance. A save also pushes a sync record and
''' keeps the local lookup list in step.
''' </summary>
Public Class ProspectusViewModel
   Inherits RecordCardBaseViewModel(Of ProspectusModel)

#Region "Model Properties"


   ''' <summary>
   ''' Prospectus is the record key. SetRecordID writes it through this setter, UpdateLKData puts it
   ''' in the sync record, and the local lookup entry is found by comparing its ID with this value.
   ''' </summary>
   <VSEditor("tblProspectus", "Prospectus")>
   Public Property Prospectus As Guid
      Get
         ' In design mode a placeholder is returned before ItemModel or the lookup row is read.
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         ' The full model wins over the lookup row whenever it is loaded, so the lookup row is
         ' read only before ItemModel is set. If neither is set, the getter ends without Return,
         ' which in VB yields the default value of the type.
         If ItemModel IsNot Nothing Then Return ItemModel.Prospectus
         ' The lookup row holds the key under the column name ID, so this fallback reads ID rather
         ' than Prospectus. With design mode off and ItemModel Nothing, the key comes from this
         ' row.
         If LKProspectusViewModel IsNot Nothing Then Return LKProspectusViewModel.GetValue(Of Guid)("ID")
      End Get
      Set(ByVal value As Guid)
         ' The setter reads ItemModel directly, so ItemModel must be set. The lookup fallback in
         ' the getter is read-only.
         Dim oldvalue = ItemModel.Prospectus
         ' ChangePropertyValue gets the model field, the new value and the property name. A True
         ' result raises the change for Prospectus alone; the matching _Label, _Visible and
         ' _ToolTip members are not raised on this line.
         If ChangePropertyValue(ItemModel.Prospectus, value, "Prospectus") Then RaisePropertyChanged("Prospectus")
         ' PropertyModified runs whether or not ChangePropertyValue reported a change. It always
         ' receives the value read before the change.
         PropertyModified("Prospectus", oldvalue, True)
      End Set
   End Property
   Public ReadOnly Property Prospectus_Label As String
      Get
         ' retVal is handed to UserGetLabelDsc, so its starting value is what that call sees. It
         ' is overwritten by the text lookup whenever user code reports no label.
         Dim retVal As String = ""
         ' A user-code label wins when UserGetLabelDsc returns True. Otherwise the text is looked
         ' up by key, with "Prospectus" as the fallback.
         If Not UserGetLabelDsc("Prospectus", retVal) Then retVal = EnsembleViewModel.GetTextString("Prospectus", "Prospectus")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property Prospectus_Visible As Boolean
      Get
         ' Visibility is decided in this order. A user-code setting of True or False wins. With
         ' NotSet, the view mode decides, and for this field every mode shows it. Any other
         ' setting hides it.
         Select Case UserCodeCheckVisibility("Prospectus")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  ' Insert and every other mode both return True here. A rule that applies only
                  ' while inserting would replace this Insert case, the way ProspectusDsc_Visible
                  ' does with its empty-text check.
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
   ''' <summary>
   ''' Unlike the label, the fallback tooltip is a fixed English string built from the property
   ''' name, not a keyed text lookup. For example, with no user tooltip this reads "Enter
   ''' Prospectus".
   ''' </summary>
   Public ReadOnly Property Prospectus_ToolTip As String
      Get
         Dim retVal As String = UserDefinedToolTip("Prospectus")
         ' An empty user-defined tooltip falls back to the fixed "Enter" text.
         If retVal = "" Then retVal = "Enter Prospectus"
         Return retVal
      End Get
   End Property

   ''' <summary>
   ''' MaxLength:=50 is carried only by the attribute. The setter below passes a value of any length
   ''' through to ItemModel.ProspectusDsc.
   ''' </summary>
   <VSEditor("tblProspectus", "ProspectusDsc", MaxLength:=50)>
   Public Property ProspectusDsc As String
      Get
         If Bootstrapper.isDesignMode Then Return "(ProspectusDsc Value)"
         If ItemModel IsNot Nothing Then Return ItemModel.ProspectusDsc
         If LKProspectusViewModel IsNot Nothing Then Return LKProspectusViewModel.GetValue(Of String)("ProspectusDsc")
         ' Unlike the Guid and Boolean getters, this one ends with an explicit Return Nothing.
         ' DisplayName turns that Nothing into an empty string.
         Return Nothing
      End Get
      Set(ByVal value As String)
         ' A Nothing value is ignored, so the description cannot be set to Nothing through this
         ' property. An empty string is accepted.
         If value IsNot Nothing Then
            ' ItemModel is read here without a check, so it must be set before any value other
            ' than Nothing is assigned.
            Dim oldvalue = ItemModel.ProspectusDsc
            If ChangePropertyValue(ItemModel.ProspectusDsc, value, "ProspectusDsc") Then RaisePropertyChanged("ProspectusDsc")
            PropertyModified("ProspectusDsc", oldvalue, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ProspectusDsc_Label As String
      Get
         Dim retVal As String = ""
         ' The default text for the description label is "Prospectus", the same as for the key
         ' field. Without text-table entries both fields therefore carry the same label.
         If Not UserGetLabelDsc("ProspectusDsc", retVal) Then retVal = EnsembleViewModel.GetTextString("ProspectusDsc", "Prospectus")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ProspectusDsc_Visible As Boolean
      Get
         ' With NotSet, Insert mode hides the field until the description holds text. Every other
         ' mode shows it.
         Select Case UserCodeCheckVisibility("ProspectusDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' VB string equality treats Nothing as equal to "", so a description that is
                     ' Nothing hides the field just as an empty one does. For example, a fresh
                     ' insert with no description hides it until text is present and the view
                     ' reads this property again.
                     If ProspectusDsc = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ProspectusDsc_ToolTip As String
      Get
         ' For example, with no user tooltip this reads "Enter ProspectusDsc", the raw property
         ' name rather than the label text.
         Dim retVal As String = UserDefinedToolTip("ProspectusDsc")
         If retVal = "" Then retVal = "Enter ProspectusDsc"
         Return retVal
      End Get
   End Property

   ''' <summary>
   ''' ServiceType holds the ID that ServiceType_ServiceTypeLK matches against each service type
   ''' entry. After it changes, the next read of any ServiceType_* view finds the cached entry's ID
   ''' different and scans ServiceTypeLK again.
   ''' </summary>
   <VSEditor("tblProspectus", "ServiceType")>
   Public Property ServiceType As Guid
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         If ItemModel IsNot Nothing Then Return ItemModel.ServiceType
         ' Here the lookup row column has the same name as the model field, unlike the key column,
         ' which is read as ID.
         If LKProspectusViewModel IsNot Nothing Then Return LKProspectusViewModel.GetValue(Of Guid)("ServiceType")
      End Get
      Set(ByVal value As Guid)
         ' Like the Prospectus setter, this needs ItemModel. SetLookupValues and the
         ' ServiceType_ServiceTypeLK setter both write through here, so both inherit that
         ' requirement.
         Dim oldvalue = ItemModel.ServiceType
         If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then RaisePropertyChanged("ServiceType")
         PropertyModified("ServiceType", oldvalue, True)
      End Set
   End Property
   Public ReadOnly Property ServiceType_Label As String
      Get
         Dim retVal As String = ""
         ' Without a text entry the label reads "Service Type" with a space, while the tooltip
         ' below uses the unspaced property name.
         If Not UserGetLabelDsc("ServiceType", retVal) Then retVal = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ServiceType_ToolTip As String
      Get
         Dim retVal As String = UserDefinedToolTip("ServiceType")
         ' For example, with no user tooltip this reads "Enter ServiceType".
         If retVal = "" Then retVal = "Enter ServiceType"
         Return retVal
      End Get
   End Property

   <VSEditor("tblProspectus", "Publish")>
   Public Property Publish As Boolean
      Get
         ' Return 0 in a Boolean property converts to False, so the design-time flag reads as off.
         If Bootstrapper.isDesignMode Then Return 0
         If ItemModel IsNot Nothing Then Return ItemModel.Publish
         ' GetValue(Of Boolean) reads the Publish column of the lookup row when no full model is
         ' loaded.
         If LKProspectusViewModel IsNot Nothing Then Return LKProspectusViewModel.GetValue(Of Boolean)("Publish")
      End Get
      Set(ByVal value As Boolean)
         ' This needs ItemModel. For example, ticking the box while Publish is False calls
         ' ChangePropertyValue with True and then PropertyModified with False as the old value.
         Dim oldvalue = ItemModel.Publish
         If ChangePropertyValue(ItemModel.Publish, value, "Publish") Then RaisePropertyChanged("Publish")
         PropertyModified("Publish", oldvalue, True)
      End Set
   End Property
   Public ReadOnly Property Publish_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("Publish", retVal) Then retVal = EnsembleViewModel.GetTextString("Publish", "Publish")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property Publish_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("Publish")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property Publish_ToolTip As String
      Get
         Dim retVal As String = UserDefinedToolTip("Publish")
         ' For example, with no user tooltip this reads "Enter Publish".
         If retVal = "" Then retVal = "Enter Publish"
         Return retVal
      End Get
   End Property

#End Region
   ''' <summary>
   ''' For example, with GetAbbrv returning "" and no lookup row, a new blank record gets the
   ''' abbreviation that GetAbbreviation builds from "Adding New Record".
   ''' </summary>
   Public ReadOnly Property AbbrvDsc As String
      Get
         ' A GetAbbrv override wins. Otherwise the lookup row's abbreviation is used. Only without
         ' a lookup row is it derived from DisplayName.
         If Bootstrapper.isDesignMode Then Return "AB"
         ' A Nothing result from GetAbbrv also passes the = "" test below, so Nothing counts as no
         ' override.
         Dim retVal As String = GetAbbrv()
         If retVal = "" Then
            If LKViewModel Is Nothing Then
               retVal = CoreFunctions.GetAbbreviation(DisplayName)
            Else
               ' With a lookup row present, its abbreviation is used even when the full model is
               ' loaded. This matches how DisplayName prefers the lookup row.
               retVal = LKViewModel.AbbrvDsc
            End If
         End If
         Return retVal
      End Get
   End Property
   Public ReadOnly Property DisplayName As String
      Get
         ' A GetDisplayName override wins. Otherwise a present lookup row supplies the name, even
         ' when ItemModel is loaded. Only without a lookup row is the description used.
         Dim retVal As String = GetDisplayName()
         If retVal = "" Then
            If LKViewModel Is Nothing Then
               ' IIf evaluates both branches, so ProspectusDsc is read twice. The check turns
               ' Nothing into "".
               retVal = IIf(ProspectusDsc Is Nothing, "", ProspectusDsc)
               ' A new record with no description yet reads "Adding New Record". A fetched record
               ' with an empty description gives "".
               If retVal = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                  ' Once a description is present, this text is no longer used, because retVal is
                  ' then not empty.
                  retVal = "Adding New Record"
               End If
            Else
               ' With a lookup row present, the description in ItemModel is not consulted here at
               ' all.
               retVal = LKViewModel.DisplayName
            End If
         End If
         Return retVal
      End Get
   End Property


#Region "Prospectus Items"

   ''' <summary>
   ''' This holds the prospectus items. It stays Nothing until DefineDependantViewModels runs.
   ''' </summary>
   Public Property ProspectusItemViewModelCollection As ProspectusItemViewModelCollection
   ''' <summary>
   ''' The empty name given to ChangePropertyValue is followed by an explicit raise under this
   ''' property's name when a change is reported.
   ''' </summary>
   Public Property CurrentProspectusItemViewModel As ProspectusItemViewModel
      Get
         Return m_CurrentProspectusItemViewModel
      End Get
      Set(value As ProspectusItemViewModel)
         ' The change is raised only when ChangePropertyValue reports that the value differs.
         If ChangePropertyValue(m_CurrentProspectusItemViewModel, value, "") Then
            RaisePropertyChanged("CurrentProspectusItemViewModel")
         End If
      End Set
   End Property
   ''' <summary>
   ''' Backing field for the selected item view model. It starts as Nothing and changes only through
   ''' the property setter above.
   ''' </summary>
   Private m_CurrentProspectusItemViewModel As ProspectusItemViewModel


#End Region

#Region "Form Size"

   ''' <summary>
   ''' UserGetFormWidth is called twice when it is positive, so it needs to give the same answer
   ''' each time. For example, 1024 opens the form 1024 wide, while 0 or -5 gives 800.
   ''' </summary>
   Public ReadOnly Property FormWidth As Integer
      Get
         ' A user-set size is used only when it is above 0. Otherwise the form opens at 800 by
         ' 350.
         If UserGetFormWidth() > 0 Then
            Return UserGetFormWidth()
         Else
            Return 800
         End If
      End Get
   End Property
   Public ReadOnly Property FormHeight As Integer
      Get
         ' For example, a user height of 600 is used as it is, while 0 falls back to 350.
         If UserGetFormHeight() > 0 Then
            Return UserGetFormHeight()
         Else
            Return 350
         End If
      End Get
   End Property

#End Region

   ''' <summary>
   ''' This parameterless form is used by the design-time instance below, which sets ItemModel and
   ''' LKViewModel itself.
   ''' </summary>
   Sub New()
   End Sub
   ''' <summary>
   ''' The parent record card, the container and the view model are stored here.
   ''' DefineDependantViewModels later passes ParentContainerViewModel on to the item collection.
   ''' </summary>
   Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
           ByVal ParentContainerViewModel As IContainerViewModel,
           Optional ByVal ViewModel As ICommonViewModel = Nothing)
      Me.ParentRecordCardViewModel = ParentRecordCardViewModel
      Me.ParentContainerViewModel = ParentContainerViewModel
      ' Without an explicit view model, the parent record card also serves as ParentViewModel.
      If ViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ViewModel
   End Sub

   Public Overrides Sub DefineDependantViewModels()

      ' The collection is created here and the change handler is attached to its vmList.
      ' SetLookupValues and ClearDependencyLists use the collection without a null check, so this
      ' must run before them.
      ProspectusItemViewModelCollection = New ProspectusItemViewModelCollection(Me, ParentContainerViewModel, Me, True)
      ' The handler goes on vmList, the collection's inner list, so adding or removing item view
      ' models is what raises it. Calling this method again builds a fresh collection and attaches
      ' the handler to that collection's list.
      AddHandler ProspectusItemViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged

   End Sub

   ''' <summary>
   ''' The result tells the caller whether a new record could be given a default service type.
   ''' </summary>
   Protected Overrides Function SetLookupValues() As Boolean
      Dim retVal As Boolean = True

      ' Items left from any previous record are cleared before the defaults are applied.
      ProspectusItemViewModelCollection.ClearCollection()
      ' ServiceTypeLK must be loaded first, because Count on a Nothing list throws. A new record
      ' takes the first loaded service type, which can be an archived one because ServiceTypeLK is
      ' not filtered.
      If ServiceTypeLK.Count > 0 Then
         ' The ServiceType setter writes to ItemModel, so the new model must exist before this
         ' runs. For example, with service types loaded in the order A, B, C, the new prospectus
         ' gets A's ID.
         ServiceType = ServiceTypeLK.First.ID
      Else
         ' With no service types, a new prospectus cannot be created: the message is shown and
         ' False is returned. Items have already been cleared at this point.
         BaseViewModel.DisplayErrorMessage("Add New Prospectus", "Cannot create Prospectus As no entries In tblServiceType list")
         retVal = False
      End If

      Return retVal
   End Function

   Protected Overrides Sub ClearDependencyLists()
      ' This is the same clear that starts SetLookupValues, without any defaults being set
      ' afterwards.
      ProspectusItemViewModelCollection.ClearCollection()
   End Sub

   Protected Overrides Sub LoadLinkedTables()

      ' Unlike SetLookupValues and ClearDependencyLists, this step skips quietly when the
      ' collection has not been created. It needs ItemModel to be set.
      If ProspectusItemViewModelCollection IsNot Nothing Then ProspectusItemViewModelCollection.LoadDependantList(ItemModel.ProspectusItemModels)

   End Sub

   ''' <summary>
   ''' ItemModel must be loaded and the collection created before this runs, since neither is
   ''' checked here.
   ''' </summary>
   Public Function AddProspectusItem() As ProspectusItemViewModel

      ' The item model is created through ItemModel first and only then wrapped in a view model by
      ' the collection.
      Dim IM = ItemModel.AddProspectusItem
      ' The returned view model is the one the collection created, so a caller can select it, for
      ' example through CurrentProspectusItemViewModel.
      Dim VM = ProspectusItemViewModelCollection.Add(IM)
      ' Adding an item marks the record modified even though no prospectus field changed.
      Modified = True
      Return VM

   End Function

   ''' <summary>
   ''' For example, a new record given ID g runs the Prospectus setter, so ChangePropertyValue and
   ''' PropertyModified both see the change from the previous key to g.
   ''' </summary>
   Public Overrides Sub SetRecordID(ID As System.Guid)
      ' The ID goes through the Prospectus setter, so it gets the same change tracking as an edit.
      ' ItemModel must be set.
      Me.Prospectus = ID
   End Sub

#Region "Lookup Views"

   Private Property vmLK As ObservableCollection(Of ILKProspectusViewModel)

   ''' <summary>
   ''' This exposes LKViewModel under the prospectus lookup type. The fallback getters read lookup
   ''' columns through it by name with GetValue(Of T).
   ''' </summary>
   Public ReadOnly Property LKProspectusViewModel As LKProspectusViewModel
      Get
         Return LKViewModel
      End Get
   End Property

#Region "ServiceType Lookup"
   ''' <summary>
   ''' This is Nothing until LoadLookups runs. After that it holds the full list, archived entries
   ''' included, and each load replaces it whole. SetLookupValues and ServiceType_ServiceTypeLK read
   ''' it directly.
   ''' </summary>
   Public Property ServiceTypeLK As Generic.List(Of LKServiceTypeViewModel)
   Public ReadOnly Property AvailableServiceTypeLK As Generic.List(Of LKServiceTypeViewModel)
      Get
         If ServiceTypeLK IsNot Nothing Then
            ' Archived entries are left out of the pick list but stay in ServiceTypeLK, so records
            ' that already use them still show their details. Before loading this returns Nothing;
            ' after a failed load it returns an empty list.
            Return (From x In ServiceTypeLK Where x.Archive = False).ToList
         End If
         Return Nothing
      End Get
   End Property
#End Region
#Region "TortenixForm Lookup"
   ''' <summary>
   ''' LoadLookups fills this alongside ServiceTypeLK. It is Nothing before any load and an empty
   ''' list after a failed fetch.
   ''' </summary>
   Public Property TortenixFormLK As Generic.List(Of LKTortenixFormViewModel)
   Public ReadOnly Property AvailableTortenixFormLK As Generic.List(Of LKTortenixFormViewModel)
      Get
         If TortenixFormLK IsNot Nothing Then
            ' This uses the same archive filter as AvailableServiceTypeLK, and a new list is built
            ' on every read.
            Return (From x In TortenixFormLK Where x.Archive = False).ToList
         End If
         Return Nothing
      End Get
   End Property
#End Region
#Region "Teacher Lookup"
   ''' <summary>
   ''' This list is loaded third in LoadLookups, after service types and forms, with the same
   ''' Nothing-then-list rule.
   ''' </summary>
   Public Property TeacherLK As Generic.List(Of LKTeacherViewModel)
   Public ReadOnly Property AvailableTeacherLK As Generic.List(Of LKTeacherViewModel)
      Get
         If TeacherLK IsNot Nothing Then
            ' Same filter again. Before LoadLookups runs, this property returns Nothing rather
            ' than an empty list.
            Return (From x In TeacherLK Where x.Archive = False).ToList
         End If
         Return Nothing
      End Get
   End Property
#End Region


#Region "ServiceType Details"

#Region "ServiceType_ServiceTypeLK"
   ''' <summary>
   ''' Every ServiceType_* view below reads its entry through this property, so they all share one
   ''' cached lookup per instance.
   ''' </summary>
   Public Property ServiceType_ServiceTypeLK() As LKServiceTypeViewModel
      Get
         ' Until LoadLookups has filled the list this returns Nothing, and every ServiceType_*
         ' value falls back to the default of its type.
         If ServiceTypeLK Is Nothing Then Return Nothing
         ' The list is scanned only when nothing is cached or the cached entry's ID differs from
         ' ServiceType. Once resolved, each of the many ServiceType_* getters costs one
         ' comparison. The scan uses ServiceTypeLK, not the Available list, so a record that
         ' points at an archived service type still resolves.
         If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
            ' Exit For stops at the first entry with a matching ID, so if the list held two
            ' entries with the same ID, the earlier one is used.
            For Each item In ServiceTypeLK
               If item.ID = ServiceType Then
                  m_ServiceType_ServiceTypeLK = item
                  Exit For
               End If
            Next
         End If
         Return m_ServiceType_ServiceTypeLK
      End Get
      Set(ByVal value As LKServiceTypeViewModel)
         ' An entry whose ID differs from ServiceType is written through the ServiceType setter,
         ' and the record is marked modified. Assigning Nothing only empties the cache; the next
         ' read looks the entry up again from ServiceType.
         m_ServiceType_ServiceTypeLK = value
         ' For example, picking an entry with ID B while ServiceType is A writes B through the
         ' ServiceType setter. Picking the entry that already matches A only stores it in the
         ' cache and leaves Modified untouched.
         If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
            ServiceType = m_ServiceType_ServiceTypeLK.ID
            ' Modified is set here in addition to whatever the ServiceType setter does, so
            ' choosing a different entry always marks the record changed.
            Modified = True
         End If
      End Set
   End Property
   ''' <summary>
   ''' This returns Nothing rather than an empty string when the service type cannot be resolved,
   ''' for example before the lookups have loaded.
   ''' </summary>
   Public ReadOnly Property ServiceType_DisplayName() As String
      Get
         If Bootstrapper.isDesignMode Then Return "(DisplayName)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         Return item.DisplayName
      End Get
   End Property
   ''' <summary>
   ''' Cached entry. It survives ServiceType changes and is replaced only when the getter's scan
   ''' finds an entry with the current ID or when the setter assigns one.
   ''' </summary>
   Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
#End Region

#Region "ServiceType_ServiceTypeDsc"
   ''' <summary>
   ''' MaxLength:=100 appears on the attribute even though this property has no setter, so nothing
   ''' in this class writes the service type description.
   ''' </summary>
   <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
   Public ReadOnly Property ServiceType_ServiceTypeDsc As String
      Get
         If Bootstrapper.isDesignMode Then Return "(ServiceTypeDsc Value)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the description of whichever entry the current ServiceType resolves to,
         ' read fresh from that entry on each call.
         Return item.ServiceTypeDsc
      End Get
   End Property
   Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
      Get
         Dim retVal As String = ""
         ' User-code overrides are keyed by the prefixed name ServiceType_ServiceTypeDsc, but the
         ' text lookup uses the bare column name ServiceTypeDsc. The ServiceType_* labels below
         ' split their keys the same way.
         If Not UserGetLabelDsc("ServiceType_ServiceTypeDsc", retVal) Then retVal = EnsembleViewModel.GetTextString("ServiceTypeDsc", "Service Type")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
      Get
         ' All ServiceType_* visibility checks follow this pattern. In Insert mode, text and Guid?
         ' fields are hidden while empty or null, and the booking type while 0. Other Boolean and
         ' Byte fields are shown. Outside Insert mode everything is shown unless user code hides
         ' it.
         Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' For example, in Insert mode a service type whose description is "" or
                     ' Nothing hides this field, while one with any text shows it.
                     If ServiceType_ServiceTypeDsc = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_ServiceTypeCategory"
   <VSEditor("tblServiceType", "ServiceTypeCategory")>
   Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
      Get
         If Bootstrapper.isDesignMode Then Return 1
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         ' Return Nothing in a Byte property yields 0. The formatted text maps 0 to "" because no
         ' category uses code 0.
         If item Is Nothing Then Return Nothing
         ' The raw code is passed through as stored. Mapping it to text happens only in the
         ' _Formatted property below.
         Return item.ServiceTypeCategory
      End Get
   End Property
   Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted() As String
      Get
         Dim retVal As String = ""
         ' A user-code formatter wins when it reports True, and its text is returned unchanged.
         If UserGetFormattedValue("ServiceType_ServiceTypeCategory", retVal) Then Return retVal
         ' Codes run from 1 to 10, with 10 listed second. For example, category 10 formats as
         ' "Indirect Tuition" and the design-time value 1 as "Centre Direct Tuition". Any other
         ' code gives "".
         Select Case ServiceType_ServiceTypeCategory
            Case 1 : retVal = "Centre Direct Tuition"
            Case 10 : retVal = "Indirect Tuition"
            Case 2 : retVal = "Event"
            Case 3 : retVal = "School Direct Tuition"
            Case 4 : retVal = "Group Membership"
            Case 5 : retVal = "Audition"
            Case 6 : retVal = "Hire"
            Case 7 : retVal = "Exams Sessions"
            Case 8 : retVal = "Pupil 1 to 1 Tuition"
            Case 9 : retVal = "Study"
            Case Else : retVal = ""
         End Select
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
      Get
         Dim retVal As String = ""
         ' Without a text entry the label reads "Service Type Category".
         If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", retVal) Then retVal = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_Department"
   <VSEditor("tblServiceType", "Department")>
   Public ReadOnly Property ServiceType_Department As Guid?
      Get
         ' In design mode a parsed Guid is returned. It has a value, so the Insert-mode check
         ' below shows the field in a designer.
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         ' For a Guid? property Return Nothing gives a null value. The Insert-mode visibility
         ' check then treats it as empty and hides the field.
         If item Is Nothing Then Return Nothing
         ' A service type with no department gives a null value here, just as an unresolved entry
         ' does. The two cases cannot be told apart from this property.
         Return item.Department
      End Get

   End Property
   Public ReadOnly Property ServiceType_Department_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_Department", retVal) Then retVal = EnsembleViewModel.GetTextString("Department", "Department")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_Department_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_Department")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' Is Nothing on a Guid? tests for no value, so any department that is set
                     ' shows the field in Insert mode.
                     If ServiceType_Department Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_TermsAndConditionsURL"
   <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=255)>
   Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
      Get
         ' The attribute allows up to 255 characters. The view returns the stored text unchanged.
         If Bootstrapper.isDesignMode Then Return "(TermsAndConditionsURL Value)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         Return item.TermsAndConditionsURL
      End Get
   End Property
   Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", retVal) Then retVal = EnsembleViewModel.GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' For example, in Insert mode a service type without a terms link hides this
                     ' field, and one with a link shows it.
                     If ServiceType_TermsAndConditionsURL = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_TermsAndConditions"
   ''' <summary>
   ''' At 10000 characters, this is the longest text limit among these views. The getter returns the
   ''' text in full.
   ''' </summary>
   <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
   Public ReadOnly Property ServiceType_TermsAndConditions As String
      Get
         If Bootstrapper.isDesignMode Then Return "(TermsAndConditions Value)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         Return item.TermsAndConditions
      End Get
   End Property
   Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_TermsAndConditions", retVal) Then retVal = EnsembleViewModel.GetTextString("TermsAndConditions", "Terms And Conditions")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' For example, a service type whose terms text is Nothing hides this field in
                     ' Insert mode, because Nothing compares equal to "".
                     If ServiceType_TermsAndConditions = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_FromEmail"
   ''' <summary>
   ''' MaxLength:=128 matches ReplyEmail below. Both are plain strings returned unchanged from the
   ''' entry.
   ''' </summary>
   <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
   Public ReadOnly Property ServiceType_FromEmail As String
      Get
         If Bootstrapper.isDesignMode Then Return "(FromEmail Value)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         Return item.FromEmail
      End Get
   End Property
   Public ReadOnly Property ServiceType_FromEmail_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_FromEmail", retVal) Then retVal = EnsembleViewModel.GetTextString("FromEmail", "From Email")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' For example, in Insert mode a service type whose FromEmail is Nothing hides
                     ' this field, since Nothing compares equal to "".
                     If ServiceType_FromEmail = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_ReplyEmail"
   <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
   Public ReadOnly Property ServiceType_ReplyEmail As String
      Get
         If Bootstrapper.isDesignMode Then Return "(ReplyEmail Value)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the reply address of the resolved entry, or Nothing when no entry
         ' resolves.
         Return item.ReplyEmail
      End Get
   End Property
   Public ReadOnly Property ServiceType_ReplyEmail_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_ReplyEmail", retVal) Then retVal = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' The reply address follows the same Insert-mode rule as FromEmail, so each
                     ' field can be hidden or shown independently.
                     If ServiceType_ReplyEmail = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_EnquiryTelNo"
   ''' <summary>
   ''' The attribute allows 30 characters. No formatting is applied to the number here.
   ''' </summary>
   <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
   Public ReadOnly Property ServiceType_EnquiryTelNo As String
      Get
         If Bootstrapper.isDesignMode Then Return "(EnquiryTelNo Value)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         Return item.EnquiryTelNo
      End Get
   End Property
   Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", retVal) Then retVal = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' For example, a service type with an enquiry number shows it in Insert mode,
                     ' and one with "" hides it.
                     If ServiceType_EnquiryTelNo = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_OfferDiscountCodes"
   <VSEditor("tblServiceType", "OfferDiscountCodes")>
   Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
      Get
         ' Design mode returns False for this flag, through the conversion of 0.
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         ' Return Nothing in a Boolean property yields False. Here and in every Boolean view
         ' below, an unresolved service type reads as the flag being off.
         If item Is Nothing Then Return Nothing
         ' This returns the flag stored on the resolved entry.
         Return item.OfferDiscountCodes
      End Get
   End Property
   Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", retVal) Then retVal = EnsembleViewModel.GetTextString("OfferDiscountCodes", "Offer Discount Codes")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_OfferBursary"
   <VSEditor("tblServiceType", "OfferBursary")>
   Public ReadOnly Property ServiceType_OfferBursary As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the bursary flag of the resolved entry, read on each call.
         Return item.OfferBursary
      End Get
   End Property
   Public ReadOnly Property ServiceType_OfferBursary_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_OfferBursary", retVal) Then retVal = EnsembleViewModel.GetTextString("OfferBursary", "Offer Bursary")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_OfferBursary_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_OfferBursary")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_Require2ndContact"
   <VSEditor("tblServiceType", "Require2ndContact")>
   Public ReadOnly Property ServiceType_Require2ndContact As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the second-contact flag of the resolved entry.
         Return item.Require2ndContact
      End Get
   End Property
   Public ReadOnly Property ServiceType_Require2ndContact_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_Require2ndContact", retVal) Then retVal = EnsembleViewModel.GetTextString("Require2ndContact", "Require 2nd Contact")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_Require2ndContact_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_Require2ndContact")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  ' For example, in Insert mode with user code NotSet, this shows whether the flag
                  ' is True or False.
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_EmailTemplateApplicationSuccess"
   <VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")>
   Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess As Guid?
      Get
         ' Design mode returns a parsed Guid, so in a designer this template field counts as set
         ' and is shown.
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the template ID stored on the entry, or a null value when the entry has
         ' none.
         Return item.EmailTemplateApplicationSuccess
      End Get

   End Property
   Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationSuccess", retVal) Then retVal = EnsembleViewModel.GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationSuccess")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' For example, in Insert mode a service type with no success template hides
                     ' this field, and one with a template shows it.
                     If ServiceType_EmailTemplateApplicationSuccess Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_EmailTemplateWelcomeMessage"
   <VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")>
   Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage As Guid?
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the welcome template ID of the resolved entry.
         Return item.EmailTemplateWelcomeMessage
      End Get

   End Property
   Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_EmailTemplateWelcomeMessage", retVal) Then retVal = EnsembleViewModel.GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWelcomeMessage")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_EmailTemplateWelcomeMessage Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_EmailTemplateWithdrawalProcessed"
   <VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")>
   Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed As Guid?
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the withdrawal template ID of the resolved entry, null when none is set.
         Return item.EmailTemplateWithdrawalProcessed
      End Get

   End Property
   Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_EmailTemplateWithdrawalProcessed", retVal) Then retVal = EnsembleViewModel.GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWithdrawalProcessed")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_EmailTemplateWithdrawalProcessed Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_EmailTemplateApplicationAccepted"
   <VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")>
   Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted As Guid?
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the accepted-application template ID of the resolved entry.
         Return item.EmailTemplateApplicationAccepted
      End Get

   End Property
   Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationAccepted", retVal) Then retVal = EnsembleViewModel.GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationAccepted")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_EmailTemplateApplicationAccepted Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_EmailTemplateApplicationForApprovalSucesss"
   <VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")>
   Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss As Guid?
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' The member name is used exactly as declared on the entry.
         Return item.EmailTemplateApplicationForApprovalSucesss
      End Get

   End Property
   Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationForApprovalSucesss", retVal) Then retVal = EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationForApprovalSucesss")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_EmailTemplateApplicationForApprovalSucesss Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_EmailTemplateApplicationRejected"
   <VSEditor("tblServiceType", "EmailTemplateApplicationRejected")>
   Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected As Guid?
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the rejected-application template ID of the resolved entry, null when none
         ' is set.
         Return item.EmailTemplateApplicationRejected
      End Get

   End Property
   Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationRejected", retVal) Then retVal = EnsembleViewModel.GetTextString("EmailTemplateApplicationRejected", "Email Template Application Rejected")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationRejected")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_EmailTemplateApplicationRejected Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_EmailTemplateWaitingList"
   <VSEditor("tblServiceType", "EmailTemplateWaitingList")>
   Public ReadOnly Property ServiceType_EmailTemplateWaitingList As Guid?
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the waiting-list template ID of the resolved entry.
         Return item.EmailTemplateWaitingList
      End Get

   End Property
   Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingList", retVal) Then retVal = EnsembleViewModel.GetTextString("EmailTemplateWaitingList", "Email Template Waiting List")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingList")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' For example, in Insert mode a service type with no waiting-list template
                     ' hides this field.
                     If ServiceType_EmailTemplateWaitingList Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_EmailTemplateWaitingListInvitation"
   <VSEditor("tblServiceType", "EmailTemplateWaitingListInvitation")>
   Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation As Guid?
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the waiting-list invitation template ID, null when none is set or nothing
         ' resolves.
         Return item.EmailTemplateWaitingListInvitation
      End Get

   End Property
   Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingListInvitation", retVal) Then retVal = EnsembleViewModel.GetTextString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingListInvitation")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_EmailTemplateWaitingListInvitation Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_EmailTemplateStudyOffer"
   <VSEditor("tblServiceType", "EmailTemplateStudyOffer")>
   Public ReadOnly Property ServiceType_EmailTemplateStudyOffer As Guid?
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the study offer template ID of the resolved entry.
         Return item.EmailTemplateStudyOffer
      End Get

   End Property
   Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyOffer", retVal) Then retVal = EnsembleViewModel.GetTextString("EmailTemplateStudyOffer", "Email Template Study Offer")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyOffer")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_EmailTemplateStudyOffer Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_EmailTemplateStudyAccepted"
   <VSEditor("tblServiceType", "EmailTemplateStudyAccepted")>
   Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted As Guid?
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the study accepted template ID of the resolved entry.
         Return item.EmailTemplateStudyAccepted
      End Get

   End Property
   Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyAccepted", retVal) Then retVal = EnsembleViewModel.GetTextString("EmailTemplateStudyAccepted", "Email Template Study Accepted")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyAccepted")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_EmailTemplateStudyAccepted Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_DaysEvaluationOffersOpen"
   <VSEditor("tblServiceType", "DaysEvaluationOffersOpen")>
   Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen As Byte
      Get
         ' Design mode returns 1 for this day count.
         If Bootstrapper.isDesignMode Then Return 1
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         ' Return Nothing yields 0 here, so an unresolved service type reads as zero days. The
         ' same applies to DaysWaitingListInvitesOpen.
         If item Is Nothing Then Return Nothing
         ' This returns the day count stored on the resolved entry.
         Return item.DaysEvaluationOffersOpen
      End Get
   End Property
   Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_DaysEvaluationOffersOpen", retVal) Then retVal = EnsembleViewModel.GetTextString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_DaysEvaluationOffersOpen")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_DaysWaitingListInvitesOpen"
   <VSEditor("tblServiceType", "DaysWaitingListInvitesOpen")>
   Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen As Byte
      Get
         ' Design mode returns 1 here too, and 0 when the service type does not resolve outside
         ' design mode.
         If Bootstrapper.isDesignMode Then Return 1
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         Return item.DaysWaitingListInvitesOpen
      End Get
   End Property
   Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_DaysWaitingListInvitesOpen", retVal) Then retVal = EnsembleViewModel.GetTextString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_DaysWaitingListInvitesOpen")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_InviteOpenPeriodText"
   ''' <summary>
   ''' The attribute allows 200 characters for this text.
   ''' </summary>
   <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)>
   Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
      Get
         If Bootstrapper.isDesignMode Then Return "(InviteOpenPeriodText Value)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         Return item.InviteOpenPeriodText
      End Get
   End Property
   Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_InviteOpenPeriodText", retVal) Then retVal = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' For example, in Insert mode a service type with no period text hides this
                     ' field.
                     If ServiceType_InviteOpenPeriodText = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_Manager"
   <VSEditor("tblServiceType", "Manager")>
   Public ReadOnly Property ServiceType_Manager As Guid?
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the manager ID of the resolved entry, null when none is set.
         Return item.Manager
      End Get

   End Property
   Public ReadOnly Property ServiceType_Manager_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_Manager", retVal) Then retVal = EnsembleViewModel.GetTextString("Manager", "Manager")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_Manager_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_Manager")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' For example, in Insert mode a service type with no manager hides this
                     ' field, and one with a manager shows it.
                     If ServiceType_Manager Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_AssistantManager"
   <VSEditor("tblServiceType", "AssistantManager")>
   Public ReadOnly Property ServiceType_AssistantManager As Guid?
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the assistant manager ID of the resolved entry, null when none is set.
         Return item.AssistantManager
      End Get

   End Property
   Public ReadOnly Property ServiceType_AssistantManager_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_AssistantManager", retVal) Then retVal = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_AssistantManager Is Nothing Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_BookingType"
   <VSEditor("tblServiceType", "BookingType")>
   Public ReadOnly Property ServiceType_BookingType As Integer
      Get
         ' Design mode returns 0, so a designer shows this as "Individual".
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         ' Return Nothing in an Integer property yields 0, the code that formats as "Individual".
         ' An unresolved service type therefore shows as Individual.
         If item Is Nothing Then Return Nothing
         ' For example, an entry holding 2 returns 2, which the formatted view shows as "List".
         Return item.BookingType
      End Get
   End Property
   Public ReadOnly Property ServiceType_BookingType_Formatted() As String
      Get
         Dim retVal As String = ""
         ' A user-code formatter wins when it reports True. Otherwise codes 0 to 2 map to fixed
         ' text and anything else gives "".
         If UserGetFormattedValue("ServiceType_BookingType", retVal) Then Return retVal
         ' Example: a value of 1 gives "Groups", and a value of 3 gives "".
         Select Case ServiceType_BookingType
            Case 0 : retVal = "Individual"
            Case 1 : retVal = "Groups"
            Case 2 : retVal = "List"
            Case Else : retVal = ""
         End Select
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_BookingType_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_BookingType", retVal) Then retVal = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_BookingType")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' In Insert mode a value of 0 hides the field. 0 is the same code that the
                     ' formatted text shows as "Individual".
                     If ServiceType_BookingType = 0 Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestMedicalNotes"
   <VSEditor("tblServiceType", "RequestMedicalNotes")>
   Public ReadOnly Property ServiceType_RequestMedicalNotes As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the medical notes flag of the resolved entry.
         Return item.RequestMedicalNotes
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestMedicalNotes_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestMedicalNotes", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestMedicalNotes_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestMedicalNotes")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestSpecialAccess"
   <VSEditor("tblServiceType", "RequestSpecialAccess")>
   Public ReadOnly Property ServiceType_RequestSpecialAccess As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the special access flag of the resolved entry.
         Return item.RequestSpecialAccess
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestSpecialAccess_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestSpecialAccess", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestSpecialAccess_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestSpecialAccess")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestPupilConsents"
   <VSEditor("tblServiceType", "RequestPupilConsents")>
   Public ReadOnly Property ServiceType_RequestPupilConsents As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the pupil consents flag of the resolved entry.
         Return item.RequestPupilConsents
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestPupilConsents_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestPupilConsents", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestPupilConsents_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestPupilConsents")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestShareInfo"
   <VSEditor("tblServiceType", "RequestShareInfo")>
   Public ReadOnly Property ServiceType_RequestShareInfo As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the share-info flag of the resolved entry.
         Return item.RequestShareInfo
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestShareInfo_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestShareInfo", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestShareInfo_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestShareInfo")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestEthnicity"
   <VSEditor("tblServiceType", "RequestEthnicity")>
   Public ReadOnly Property ServiceType_RequestEthnicity As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the ethnicity flag of the resolved entry.
         Return item.RequestEthnicity
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestEthnicity_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestEthnicity", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestEthnicity_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestEthnicity")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestFSM"
   <VSEditor("tblServiceType", "RequestFSM")>
   Public ReadOnly Property ServiceType_RequestFSM As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the RequestFSM flag of the resolved entry.
         Return item.RequestFSM
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestFSM_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestFSM", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestFSM_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestFSM")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestLAC"
   <VSEditor("tblServiceType", "RequestLAC")>
   Public ReadOnly Property ServiceType_RequestLAC As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the RequestLAC flag of the resolved entry.
         Return item.RequestLAC
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestLAC_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestLAC", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestLAC_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestLAC")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestSEN"
   <VSEditor("tblServiceType", "RequestSEN")>
   Public ReadOnly Property ServiceType_RequestSEN As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the RequestSEN flag of the resolved entry.
         Return item.RequestSEN
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestSEN_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestSEN", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestSEN", "Request SEN")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestSEN_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestSEN")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestPupilSchool"
   <VSEditor("tblServiceType", "RequestPupilSchool")>
   Public ReadOnly Property ServiceType_RequestPupilSchool As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the pupil school flag of the resolved entry.
         Return item.RequestPupilSchool
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestPupilSchool_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestPupilSchool", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestPupilSchool", "Request Pupil School")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestPupilSchool_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestPupilSchool")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestHasBeenInCare"
   <VSEditor("tblServiceType", "RequestHasBeenInCare")>
   Public ReadOnly Property ServiceType_RequestHasBeenInCare As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the in-care flag of the resolved entry.
         Return item.RequestHasBeenInCare
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestHasBeenInCare_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestHasBeenInCare", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestHasBeenInCare", "Request Has Been In Care")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestHasBeenInCare_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestHasBeenInCare")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestIsCarer"
   <VSEditor("tblServiceType", "RequestIsCarer")>
   Public ReadOnly Property ServiceType_RequestIsCarer As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the carer flag of the resolved entry.
         Return item.RequestIsCarer
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestIsCarer_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestIsCarer", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestIsCarer", "Request Is Carer")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestIsCarer_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestIsCarer")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestInterest"
   <VSEditor("tblServiceType", "RequestInterest")>
   Public ReadOnly Property ServiceType_RequestInterest As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the interest flag of the resolved entry.
         Return item.RequestInterest
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestInterest_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestInterest", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestInterest", "Request Interest")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestInterest_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestInterest")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_RequestNationality"
   <VSEditor("tblServiceType", "RequestNationality")>
   Public ReadOnly Property ServiceType_RequestNationality As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the nationality flag of the resolved entry, read on each call.
         Return item.RequestNationality
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestNationality_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_RequestNationality", retVal) Then retVal = EnsembleViewModel.GetTextString("RequestNationality", "Request Nationality")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_RequestNationality_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_RequestNationality")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_DelegateType1"
   ''' <summary>
   ''' The four delegate type names share MaxLength:=50 and the same Insert rule, under which each
   ''' hides while its own text is empty.
   ''' </summary>
   <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
   Public ReadOnly Property ServiceType_DelegateType1 As String
      Get
         If Bootstrapper.isDesignMode Then Return "(DelegateType1 Value)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         Return item.DelegateType1
      End Get
   End Property
   Public ReadOnly Property ServiceType_DelegateType1_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_DelegateType1", retVal) Then retVal = EnsembleViewModel.GetTextString("DelegateType1", "Delegate Type 1")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     ' For example, a service type with "" for the first delegate type but text
                     ' for the second hides this field and shows the next one in Insert mode.
                     If ServiceType_DelegateType1 = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_DelegateType2"
   <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
   Public ReadOnly Property ServiceType_DelegateType2 As String
      Get
         If Bootstrapper.isDesignMode Then Return "(DelegateType2 Value)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the second delegate type name of the resolved entry.
         Return item.DelegateType2
      End Get
   End Property
   Public ReadOnly Property ServiceType_DelegateType2_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_DelegateType2", retVal) Then retVal = EnsembleViewModel.GetTextString("DelegateType2", "Delegate Type 2")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_DelegateType2 = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_DelegateType3"
   <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
   Public ReadOnly Property ServiceType_DelegateType3 As String
      Get
         If Bootstrapper.isDesignMode Then Return "(DelegateType3 Value)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the third delegate type name of the resolved entry.
         Return item.DelegateType3
      End Get
   End Property
   Public ReadOnly Property ServiceType_DelegateType3_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_DelegateType3", retVal) Then retVal = EnsembleViewModel.GetTextString("DelegateType3", "Delegate Type 3")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_DelegateType3 = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_DelegateType4"
   <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
   Public ReadOnly Property ServiceType_DelegateType4 As String
      Get
         If Bootstrapper.isDesignMode Then Return "(DelegateType4 Value)"
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This returns the fourth delegate type name of the resolved entry.
         Return item.DelegateType4
      End Get
   End Property
   Public ReadOnly Property ServiceType_DelegateType4_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_DelegateType4", retVal) Then retVal = EnsembleViewModel.GetTextString("DelegateType4", "Delegate Type 4")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert
                     If ServiceType_DelegateType4 = "" Then Return False Else Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region

#Region "ServiceType_Archive"
   <VSEditor("tblServiceType", "Archive")>
   Public ReadOnly Property ServiceType_Archive As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return 0
         Dim item As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
         If item Is Nothing Then Return Nothing
         ' This reads True exactly when the resolved entry is archived. Such an entry is absent
         ' from the pick list, but the record still resolves it here.
         Return item.Archive
      End Get
   End Property
   Public ReadOnly Property ServiceType_Archive_Label As String
      Get
         Dim retVal As String = ""
         If Not UserGetLabelDsc("ServiceType_Archive", retVal) Then retVal = EnsembleViewModel.GetTextString("Archive", "Archive")
         Return retVal
      End Get
   End Property
   Public ReadOnly Property ServiceType_Archive_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType_Archive")
            Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Insert : Return True
                  Case Else : Return True
               End Select
            Case Else : Return False
         End Select
      End Get
   End Property
#End Region
#End Region

   ''' <summary>
   ''' Each read builds a new instance, so two reads give two separate objects.
   ''' </summary>
   Public Shared ReadOnly Property ProspectusViewModel_DesignMode As ProspectusViewModel
      Get
         ' The design-time instance gets empty models for both ItemModel and LKViewModel, so
         ' members that read them find objects.
         Dim retVal As New ProspectusViewModel

         Dim m As New ProspectusModel
         ' The model is empty, so any getter that reaches ItemModel reads its default values. In
         ' design mode most getters return their design values first.
         retVal.ItemModel = m

         Dim ilk As New Tortenix.Models.LKProspectusModel
         Dim vmIlk As New LKProspectusViewModel
         vmIlk.LKProspectusModel = ilk
         ' The lookup view model wraps an empty LKProspectusModel, so DisplayName and AbbrvDsc
         ' take the lookup-row branch on this instance.
         retVal.LKViewModel = vmIlk

         Return retVal
      End Get
   End Property

   Public Overloads Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
      ' ID is set first because the parameterless overload fetches by Me.ID.
      Me.ID = ID
      ' The mask given here is passed on unchanged, so both overloads store and use it the same
      ' way.
      Return Await GetItem(IncludeDependantsMask)
   End Function
   Public Overloads Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

      ' The mask is stored before the UpdateRequired check, so it is kept even when no fetch
      ' follows.
      Me.IncludeDependantsMask = IncludeDependantsMask

      ' When UpdateRequired reports False, nothing is fetched and an empty reply is returned.
      ' ItemModel, the lookups and Modified are left as they were.
      If UpdateRequired() = False Then Return New ServerReplyContext

      ' Lookups load before the record is fetched, so ServiceType_ServiceTypeLK can resolve as
      ' soon as the model arrives and the refresh below fires. The stored result is always True,
      ' even if the fetches failed.
      LookupsLoaded = Await LoadLookups()

      ' BeforeGetItem runs with the lookups in place but while ItemModel still holds the previous
      ' record, or Nothing on a first load.
      BeforeGetItem()


      Dim P As New ProspectusProxy
      Dim replyContext As ServerModelReplyContext(Of Tortenix.Models.ProspectusModel)

      ' The fetch uses the ID set by the caller and the mask stored above.
      replyContext = Await P.GetProspectusAsync(ID, IncludeDependantsMask, False)
      ' On a failed reply none of the steps below run. ItemModel, the item collection and Modified
      ' keep their previous state, and the reply is returned as it is.
      If replyContext.Success Then
         ' A successful reply with no model becomes a failure with a not-found message built from
         ' the ID. ItemModel keeps its previous value.
         If replyContext.Model Is Nothing Then
            replyContext.ResultInformation = ""
            replyContext.Success = False
            ' For example, a missing ID gives "Prospectus with ID ", then the Guid in its standard
            ' hyphenated form, then " not found".
            replyContext.ErrorContext = New ErrorContext(String.Format("Prospectus with ID {0} not found", ID), "", "")
            Return replyContext.ToServerReplyContext
         End If

         ' The model is assigned before LoadLinkedTables, which reads its ProspectusItemModels.
         ItemModel = replyContext.Model
         ' LoadLinkedTables hands ItemModel.ProspectusItemModels to the item collection, and skips
         ' this when the collection does not exist yet.
         LoadLinkedTables()

         ' AfterGetItem sees the new model and the filled item collection, before the change
         ' notification and before Modified is reset.
         AfterGetItem()


         ' An empty name is the INotifyPropertyChanged signal that all properties changed. Every
         ' binding, including the ServiceType_* views, re-reads from the new model.
         RaisePropertyChanged("")
         ' Modified is cleared last, so whatever the loading steps above did to it, a freshly
         ' fetched record starts unchanged.
         Modified = False

      End If

      Return replyContext.ToServerReplyContext

   End Function

   ''' <summary>
   ''' This serves callers that need only the lookup row. The ServiceType_* views still need
   ''' ServiceTypeLK, which LoadLookups fills below.
   ''' </summary>
   Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)

      ' The server is called only while no lookup row is set. Otherwise an empty reply is
      ' returned.
      If LKViewModel Is Nothing Then
         Using P As New ProspectusProxy
            Dim LKReplyContext As ServerLKModelReplyContext(Of Tortenix.Models.LKProspectusModel)
            LKReplyContext = Await P.ProspectusLookupItemAsync(ID, False)

            If LKReplyContext.Success Then
               ' LKViewModel is set before LoadLookups is awaited, so getters that fall back to
               ' the lookup row already find it while the lists load.
               LKViewModel = New LKProspectusViewModel With {.LKProspectusModel = LKReplyContext.Model}
               ' LoadLookups does nothing when the lists were loaded earlier, and its Boolean
               ' result is not kept here.
               Await LoadLookups()
            End If
            ' A failed reply comes back unchanged with LKViewModel still Nothing, so a later call
            ' asks the server again.
            Return LKReplyContext
         End Using
      End If
      Return New ServerReplyContext

   End Function

   Public Overrides Async Function Save() As Task(Of ServerReplyContext)

      Dim replyContext As ServerReplyContext
      ' OKToSave gates the whole save. A failing reply is returned as it is, without
      ' StartScreenUpdate or EndScreenUpdate.
      replyContext = OKToSave()
      If replyContext.Success Then

         ' DisplayName is read before saving. For example, a new record with an empty description
         ' and no lookup row shows "Updating Adding New Record".
         StartScreenUpdate("Updating " & DisplayName, 0)

         ' A failed reply from BeforeUpdateUserCode stops the save before any server call, but
         ' EndScreenUpdate below still runs.
         replyContext = Await BeforeUpdateUserCode()
         If replyContext.Success Then

            Dim P As New ProspectusProxy
            ' A record with no added, modified or deleted state is not sent. replyContext then
            ' stays the result of BeforeUpdateUserCode, and the lookup sync and AcceptAllChanges
            ' are skipped.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
               ' UpdateStages is raised before the server call and UpdateProgress after it, so a
               ' progress display sees one stage start and then finish.
               UpdateStages += 1
               ' Added, modified and deleted records all go through this one update call, which
               ' sends the whole ItemModel.
               replyContext = Await P.UpdateProspectusAsync(ItemModel, False)
               UpdateProgress += 1
               ' On a failed update the reply is returned with Modified still set and the model's
               ' changes not accepted.
               If replyContext.Success Then

                  'Now get the CollectionDisplayContainerViewModel.LKViewModelCollection to handle Update
                  Dim VMLKCollection As Tortenix.ViewModels.LKProspectusViewModelCollection = Nothing
                  ' The console's collection display is used only when it currently holds
                  ' prospectus lookups. With any other list showing, VMLKCollection stays Nothing,
                  ' so the lookup refresh and the item loop below are skipped.
                  If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKProspectusViewModelCollection Then
                     ' The value assigned is the one just checked with TypeOf, so the assignment
                     ' always holds an LKProspectusViewModelCollection when it runs.
                     VMLKCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                  End If

                  ' AfterUpdateUserCode runs only after a successful server update. If it fails,
                  ' Modified stays set and no lookup sync happens, even though the server call has
                  ' already completed.
                  replyContext = Await AfterUpdateUserCode()
                  If replyContext.Success Then
                     ' Modified is cleared before the lookup sync runs, not after it.
                     Modified = False

                     'LKViewModel
                     Await UpdateLKData(P, VMLKCollection)
                     If VMLKCollection IsNot Nothing Then
                        ' The lookup list is refreshed after UpdateLKData has changed vmLK.
                        VMLKCollection.RefreshLookupList()

                        'Now update any Prospectus List objects
                        Dim ProspectusItemProxy As New Tortenix.DataProxy.ProspectusItemProxy
                        ' Only items in vmFilteredList are synced, and items without an ItemModel
                        ' are skipped.
                        For Each item In ProspectusItemViewModelCollection.vmFilteredList
                           If item.ItemModel IsNot Nothing Then
                              ' Each item syncs its own lookup data through one shared
                              ' ProspectusItemProxy, one item after another.
                              Await item.UpdateLKData(ProspectusItemProxy)
                           End If
                        Next
                        ' The item list is refreshed once, after every item has been synced.
                        ProspectusItemViewModelCollection.RefreshDependantList()
                     End If


                     ' This is raised after the local lookup list has changed, so bindings to
                     ' LKViewModel re-read it.
                     RaisePropertyChanged("LKViewModel")
                     ' This runs after UpdateLKData and the item loop, which both read the model's
                     ' WasAdded, WasModified and WasDeleted state. Keep any change-accepting step
                     ' behind those reads.
                     ItemModel.AcceptAllChanges()
                  End If
               End If
            End If
         End If

         ' This pairs with StartScreenUpdate and runs whenever OKToSave passed, whichever later
         ' step failed.
         EndScreenUpdate()
      End If
      ' This returns the reply of the last step that ran: OKToSave, BeforeUpdateUserCode, the
      ' server update or AfterUpdateUserCode.
      Return replyContext

   End Function

   ''' <summary>
   ''' The collection argument may be Nothing. The server sync still runs for added, modified or
   ''' deleted models.
   ''' </summary>
   Public Async Function UpdateLKData(ByVal ProspectusProxy As ProspectusProxy, ByVal LKProspectusViewModelCollection As LKProspectusViewModelCollection) As Task

      ' WasAddedOrModified is tested before WasDeleted, and a model in neither state sends
      ' nothing. These flags are read before Save calls AcceptAllChanges.
      If ItemModel.WasAddedOrModified Then
         ' The sync record carries only these five values. Archive is not declared in this class.
         Dim lkMod As New Tortenix.Models.syncProspectusModel With {.Prospectus = Me.Prospectus, .ProspectusDsc = Me.ProspectusDsc, .ServiceType = Me.ServiceType, .Publish = Me.Publish, .Archive = Me.Archive}
         ' The reply of this sync call is not inspected, so the read-back below runs either way.
         Await ProspectusProxy.UpdateProspectusToSyncAsync(True, lkMod, False)
         If LKProspectusViewModelCollection IsNot Nothing Then
            ' The lookup row is read back after the sync call, so the local entry is built from
            ' the server's copy rather than from these fields.
            Dim LKReplyContext As ServerLKModelReplyContext(Of Tortenix.Models.LKProspectusModel) = Await ProspectusProxy.ProspectusLookupItemAsync(Me.Prospectus, False)
            If LKReplyContext.Success Then
               If LKReplyContext.Model IsNot Nothing Then
                  Dim mod1 = LKReplyContext.Model
                  ' A new record is appended to the lookup list. An existing one has the model of
                  ' its entry replaced in place, matched by ID, and with no match nothing changes.
                  If ItemModel.WasAdded Then
                     ' When vmLK is Nothing the new row is not added locally, though the server
                     ' sync has already been sent.
                     If LKProspectusViewModelCollection.vmLK IsNot Nothing Then
                        ' The new entry wraps the server's lookup model and is added at the end of
                        ' vmLK. Save calls RefreshLookupList after this.
                        LKProspectusViewModelCollection.vmLK.Add(New LKProspectusViewModel With {.LKProspectusModel = mod1})
                     End If
                  Else
                     ' Only the first entry with this ID is updated.
                     Dim vm = (From lk As LKProspectusViewModel In LKProspectusViewModelCollection.vmLK Where lk.ID = Me.Prospectus).FirstOrDefault
                     If vm IsNot Nothing Then
                        ' Replacing the model keeps the same view model object in vmLK rather than
                        ' swapping entries.
                        vm.LKProspectusModel = mod1
                     End If
                  End If
               End If
            End If
         End If
      ElseIf ItemModel.WasDeleted Then
         Dim vm As LKProspectusViewModel = Nothing
         If LKProspectusViewModelCollection IsNot Nothing Then
            ' The entry to remove is found by ID, and only the first match is used.
            vm = (From lk As LKProspectusViewModel In LKProspectusViewModelCollection.vmLK Where lk.ID = Me.Prospectus).FirstOrDefault
            Dim mysyncModel = vm.LKProspectusModel
            ' The local entry is removed before the server delete is awaited.
            LKProspectusViewModelCollection.vmLK.Remove(vm)
         End If
         ' The server delete is sent whether or not a local list was passed.
         Await ProspectusProxy.DeleteProspectusToSyncAsync(True, Me.Prospectus, False)
      End If

   End Function
   ''' <summary>
   ''' This is the same server sync as the overload above, for callers without a local lookup list.
   ''' No lookup row is fetched back.
   ''' </summary>
   Public Async Function UpdateLKData(ByVal ProspectusProxy As ProspectusProxy) As Task

      ' The branching matches the other overload: added or modified sends an update sync record,
      ' deleted sends a delete by key, and any other state sends nothing.
      If ItemModel.WasAddedOrModified Then
         Dim lkMod As New Tortenix.Models.syncProspectusModel With {.Prospectus = Me.Prospectus, .ProspectusDsc = Me.ProspectusDsc, .ServiceType = Me.ServiceType, .Publish = Me.Publish, .Archive = Me.Archive}
         Await ProspectusProxy.UpdateProspectusToSyncAsync(True, lkMod, False)
      ElseIf ItemModel.WasDeleted Then
         ' The delete is sent by key alone, with no local list to update.
         Await ProspectusProxy.DeleteProspectusToSyncAsync(True, Me.Prospectus, False)
      End If

   End Function

#Region "LoadLookups"
   Public Overloads Overrides Async Function LoadLookups() As Task(Of Boolean)

      If Not Me.LookupsLoaded Then
         ' The flag is set before the first await, so a second call made while the fetches run
         ' does not start them again. It stays set when a fetch fails, so a failed list is not
         ' fetched again by later calls.
         Me.LookupsLoaded = True

         ' The three fetches run one after another, service types first, each awaited before the
         ' next starts.
         Dim ServiceTypeProxy As New Tortenix.DataProxy.ServiceTypeProxy
         ' ConfigureAwait(False) lets the rest of this method resume on a pool thread. The list
         ' assignments and RaisePropertyChanged calls that follow may therefore run off the
         ' calling thread.
         Dim slkreply As ServerLKModelListReplyContext(Of Tortenix.Models.LKServiceTypeModel) = Await ServiceTypeProxy.ServiceTypeLookupAsync("", False).ConfigureAwait(False)
         Dim slkList As New Generic.List(Of LKServiceTypeViewModel)
         If slkreply.Success Then
            ' Each server model is wrapped in a new view model in the reply's order.
            ' SetLookupValues relies on that order when it takes the first entry.
            For Each LKModel In slkreply.ModelList
               Dim ilk As New LKServiceTypeViewModel
               ilk.LKServiceTypeModel = LKModel
               slkList.Add(ilk)
            Next
            ' The whole list is replaced, not filled in place, and the Available list change is
            ' raised only after the swap.
            Me.ServiceTypeLK = slkList
         Else
            ' A failed reply leaves an empty list rather than Nothing. AvailableServiceTypeLK then
            ' returns an empty list, and SetLookupValues reports that no service types exist.
            Me.ServiceTypeLK = New Generic.List(Of LKServiceTypeViewModel)
         End If
         ' This is raised after the list is set, so a binding that re-reads AvailableServiceTypeLK
         ' sees the new list.
         RaisePropertyChanged("AvailableServiceTypeLK")
         RaisePropertyChanged("ServiceType_DisplayName")
         RaisePropertyChanged("ServiceType_DisplayName")

         ' Forms load only after the service type list is in place. A failure here does not affect
         ' ServiceTypeLK.
         Dim TortenixFormProxy As New Tortenix.DataProxy.TortenixFormProxy
         Dim plkreply As ServerLKModelListReplyContext(Of Tortenix.Models.LKTortenixFormModel) = Await TortenixFormProxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)
         Dim plkList As New Generic.List(Of LKTortenixFormViewModel)
         If plkreply.Success Then
            For Each LKModel In plkreply.ModelList
               Dim ilk As New LKTortenixFormViewModel
               ilk.LKTortenixFormModel = LKModel
               plkList.Add(ilk)
            Next
            ' The form list is replaced whole, like the service type list.
            Me.TortenixFormLK = plkList
         Else
            Me.TortenixFormLK = New Generic.List(Of LKTortenixFormViewModel)
         End If
         RaisePropertyChanged("AvailableTortenixFormLK")
         RaisePropertyChanged("TortenixForm_DisplayName")
         RaisePropertyChanged("AdditionalInformationForm_DisplayName")

         ' Teachers load last, with the same wrapping and empty-list fallback.
         Dim TeacherProxy As New Tortenix.DataProxy.TeacherProxy
         Dim tlkreply As ServerLKModelListReplyContext(Of Tortenix.Models.LKTeacherModel) = Await TeacherProxy.TeacherLookupAsync("", False).ConfigureAwait(False)
         Dim tlkList As New Generic.List(Of LKTeacherViewModel)
         If tlkreply.Success Then
            For Each LKModel In tlkreply.ModelList
               Dim ilk As New LKTeacherViewModel
               ilk.LKTeacherModel = LKModel
               tlkList.Add(ilk)
            Next
            Me.TeacherLK = tlkList
         Else
            Me.TeacherLK = New Generic.List(Of LKTeacherViewModel)
         End If
         ' This is raised after TeacherLK is set, so a binding re-reading the Available list sees
         ' the new entries.
         RaisePropertyChanged("AvailableTeacherLK")
         RaisePropertyChanged("Teacher_DisplayName")
         RaisePropertyChanged("TeacherID_DisplayName")
      End If

      ' This always returns True, both when every fetch failed and when the lists were already
      ' loaded. Failures show only as empty lists.
      Return True

   End Function
#End Region
#End Region
End Class
