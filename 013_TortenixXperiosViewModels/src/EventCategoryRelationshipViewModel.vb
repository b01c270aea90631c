' Presents one event-to-activity-category relationship record to data-bound views. Its editable
' Guid fields read and write an EventCategoryRelationshipModel, while the read-only
' ActivityCategory_* and EventID_* fields read columns of the matching lookup entries. Each field
' has companion _Label, _Visible, _ToolTip or _Formatted members that first ask user code for an
' override, then fall back to a language string, a view-mode rule or a fixed format. An item
' either sits inside an EventCategoryRelationshipViewModelCollection and borrows its lookup lists
' and root view model, or stands alone and loads its own lookups. GetItemAsync fetches the model
' through EventCategoryRelationshipProxy and runs the linked-table and after-get hooks before
' clearing Modified, while SaveDataAsync places the proxy update between before-update and
' after-update user code.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class EventCategoryRelationshipViewModel
    Inherits ListModifyItemBaseViewModel

#Region " ItemModel Properties "

    ''' <summary>
    ''' Narrows the base ParentListCollection to the typed collection. DirectCast gives Nothing when
    ''' no parent is set and throws InvalidCastException if the base slot holds some other
    ''' collection type. Because the property uses Shadows rather than overriding, code that holds a
    ''' base-typed reference still sees the untyped member.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As EventCategoryRelationshipViewModelCollection
        Get
            Return DirectCast(ParentListCollection, EventCategoryRelationshipViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over the base ItemModelBase slot. The setter writes back to that same slot, so
    ''' the base class and every field property here share one model object. CType throws if the
    ''' slot holds a reference of an unrelated model type.
    ''' </summary>
    Public Shadows Property ItemModel() As EventCategoryRelationshipModel
        Get
            Return CType(ItemModelBase, EventCategoryRelationshipModel)
        End Get
        Set
            ItemModelBase = Value
        End Set
    End Property

#Region "ActivityCategory"

    ''' <summary>
    ''' Editable foreign key to an activity category. In design mode the getter returns a fixed
    ''' constant without touching ItemModel, so a designer can render without data. With no model it
    ''' returns Nothing, which Visual Basic turns into the default Guid value.
    ''' </summary>
    <VSEditor("tblEventCategoryRelationship", "ActivityCategory")>
    Public Property ActivityCategory() As Guid
        Get
            ' The design-mode test comes first, before any model access. If the model check came
            ' first, the getter would reach for data that does not exist at design time.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityCategory
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Guid)
            ' With no model attached, an assignment does nothing at all: no flag is set and no
            ' notification is raised, so the new value is dropped silently.
            If ItemModel IsNot Nothing Then

                ' The previous value is captured before ChangePropertyValue runs so that
                ' PropertyModified can receive it. For example, changing the category from A to B
                ' ends in PropertyModified("ActivityCategory", A, True).
                Dim RV As Guid = ItemModel.ActivityCategory

                ' Change notifications fire only when ChangePropertyValue returns True. The second
                ' notification, under the ActivityCategory_ActivityCategoryLK name, lets bindings
                ' that read the linked lookup entry refresh together with the key.
                If ChangePropertyValue(ItemModel.ActivityCategory, Value, "ActivityCategory") Then
                    RaisePropertyChanged("ActivityCategory")
                    'Also update the LUP 
                    RaisePropertyChanged("ActivityCategory_ActivityCategoryLK")
                End If
                ' This and the following steps run whether or not ChangePropertyValue reported a
                ' change. Assigning the current value again therefore still marks the model, this
                ' item and an attached parent collection as modified.
                ItemModel.MarkAsModified()

                ' Only attached items pass the modified flag up to their collection. The line
                ' dereferences ParentCollection, so an item flagged Attached must have a parent
                ' collection.
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If

                ' The item-level flag is the one SaveDataAsync and GetItemAsync clear once their
                ' work has fully succeeded.
                Modified = True

                ' PropertyModified runs last, after every modified flag is already set, so any
                ' handler behind it sees the item in its edited state. It receives the field name,
                ' the old value and True.
                PropertyModified("ActivityCategory", RV, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label resolves in two stages. UserGetLabelDsc may fill ID and return True as an
    ''' override. Otherwise GetLanguageString is asked for the "ActivityCategory" key, with the
    ''' readable text passed as its second argument.
    ''' </summary>
    Public ReadOnly Property ActivityCategory_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("ActivityCategory", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ActivityCategory", "Activity Category")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' User code decides first: Hide and Show are final. For this key field Notspecified falls
    ''' through to visible in every view mode. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins unless it comes back empty. Because Visual Basic's = treats
    ''' Nothing and "" as equal, a Nothing result also falls through to the language string under
    ''' the ActivityCategory_ToolTip key.
    ''' </summary>
    Public ReadOnly Property ActivityCategory_ToolTip() As String
        Get
            Dim RV As String = UserDefinedToolTip("ActivityCategory")
            If RV = "" Then
                RV = XperiosLanguage.GetLanguageString("ActivityCategory_ToolTip", "Enter Activity Category")
            End If
            Return RV
        End Get
    End Property

#End Region

#Region "ActivityCategoryRelationship"

    ''' <summary>
    ''' Identifier of this relationship row. The parameterless GetItemAsync reloads the record by
    ''' this value. The getter has the same design-mode, model and no-model branches as
    ''' ActivityCategory.
    ''' </summary>
    <VSEditor("tblEventCategoryRelationship", "ActivityCategoryRelationship")>
    Public Property ActivityCategoryRelationship() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityCategoryRelationship
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Guid)
            ' Follows the same write path as ActivityCategory. The one difference is that only
            ' this field's own notification is raised; no lookup-entry name is notified for it.
            If ItemModel IsNot Nothing Then

                Dim RV As Guid = ItemModel.ActivityCategoryRelationship

                ' Changing the identifier through this setter counts as an edit like any other
                ' field. The next SaveDataAsync therefore sends the model carrying the new value.
                If ChangePropertyValue(ItemModel.ActivityCategoryRelationship, Value, "ActivityCategoryRelationship") Then
                    RaisePropertyChanged("ActivityCategoryRelationship")
                End If
                ItemModel.MarkAsModified()

                If Me.Attached Then
                    ' The flag is passed up only for attached items, exactly as in the other key
                    ' setters.
                    ParentCollection.Modified = True
                End If

                Modified = True

                ' The old identifier captured above goes to PropertyModified, so handlers see both
                ' the previous value and the new one.
                PropertyModified("ActivityCategoryRelationship", RV, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' If user code supplies no label, it falls back to the language key
    ''' "ActivityCategoryRelationship".
    ''' </summary>
    Public ReadOnly Property ActivityCategoryRelationship_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("ActivityCategoryRelationship", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ActivityCategoryRelationship", "Activity Category Relationship")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Notspecified keeps the identifier visible in every view mode. Only an explicit Hide, or an
    ''' unrecognised enum value, removes it.
    ''' </summary>
    Public ReadOnly Property ActivityCategoryRelationship_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCategoryRelationship")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the ActivityCategoryRelationship_ToolTip language key when UserDefinedToolTip
    ''' returns "" or Nothing.
    ''' </summary>
    Public ReadOnly Property ActivityCategoryRelationship_ToolTip() As String
        Get
            Dim RV As String = UserDefinedToolTip("ActivityCategoryRelationship")
            If RV = "" Then
                RV = XperiosLanguage.GetLanguageString("ActivityCategoryRelationship_ToolTip", "Enter Activity Category Relationship")
            End If
            Return RV
        End Get
    End Property

#End Region

#Region "EventID"

    ''' <summary>
    ''' Editable foreign key to the event. Values are read from and written to ItemModel.EventID.
    ''' Design mode and the no-model case return the same kinds of result as the other key fields.
    ''' </summary>
    <VSEditor("tblEventCategoryRelationship", "EventID")>
    Public Property EventID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventID
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Guid)
            If ItemModel IsNot Nothing Then

                Dim RV As Guid = ItemModel.EventID

                ' Besides EventID itself, EventID_EventIDLK is notified so that bindings on the
                ' linked event entry refresh. This mirrors the activity-category setter.
                If ChangePropertyValue(ItemModel.EventID, Value, "EventID") Then
                    RaisePropertyChanged("EventID")
                    'Also update the LUP 
                    RaisePropertyChanged("EventID_EventIDLK")
                End If
                ' Marking the model happens even when the value is unchanged. Assigning the same
                ' event twice still leaves the model marked as modified.
                ItemModel.MarkAsModified()

                If Me.Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                ' As in the other setters, PropertyModified is reached even for a no-op
                ' assignment. Setting X over X reports PropertyModified("EventID", X, True).
                PropertyModified("EventID", RV, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' If user code gives no override, the label falls back to the "EventID" language key.
    ''' </summary>
    Public ReadOnly Property EventID_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID", ID)) Then
                ID = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' A key field, so Notspecified shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property EventID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' If no user tooltip is set, falls back to the EventID_ToolTip language key.
    ''' </summary>
    Public ReadOnly Property EventID_ToolTip() As String
        Get
            Dim RV As String = UserDefinedToolTip("EventID")
            If RV = "" Then
                RV = XperiosLanguage.GetLanguageString("EventID_ToolTip", "Enter Event ID")
            End If
            Return RV
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' The root of the view-model tree comes from the parent collection. A standalone item with no
    ''' ParentCollection has no root and returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Attach decides whether the new item registers itself in the parent's VmList. With Attach
    ''' True and ParentCollection Nothing, that registration throws a NullReferenceException. With
    ''' Attach False, a parentless standalone item is allowed, and it loads its own lookups later.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As EventCategoryRelationshipViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)

        MyBase.New()

        ' The typed parent is stored in the base slot that the shadowing ParentCollection property
        ' reads back.
        ParentListCollection = ParentCollection
        ' The null-conditional operator keeps a standalone item usable: with no parent collection,
        ' ParentViewModel is simply Nothing.
        ParentViewModel = ParentCollection?.ParentViewModel
        ' The model is assigned before InitialiseViewModel runs, so initialisation sees the data.
        ' A Nothing model is accepted, and EnsureItemLoadedAsync can fetch one later.
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Registration happens before ItemTypeDsc is set and before InitialiseViewModel runs. The
        ' collection therefore already holds the item while it is still being initialised.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        'ItemTypeDsc is displayed against the ItemList
        ItemTypeDsc = "EventCategoryRelationships"

        ' Called last, so the parent links, model, LKViewModel, Attached and ComplexViewModel set
        ' above are all in place when initialisation runs.
        InitialiseViewModel()

    End Sub

#Region " Lookups "

    ''' <summary>
    ''' Local lookup list, read back only when the item has no parent collection. Attached items
    ''' share the parent's list instead.
    ''' </summary>
    Private m_ActivityCategoryLK As List(Of LKActivityCategoryViewModel)
    ''' <summary>
    ''' Reads prefer the parent collection's list, so all items of one collection share one lookup.
    ''' The setter always writes the local field, which only a parentless item reads back. It raises
    ''' a notification under "ActivityCategory", not under this property's own name, and only when
    ''' ChangePropertyValue reports a change.
    ''' </summary>
    Public Property ActivityCategoryLK() As List(Of LKActivityCategoryViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ActivityCategoryLK
            Else
                Return m_ActivityCategoryLK
            End If
        End Get
        Set
            If ChangePropertyValue(m_ActivityCategoryLK, Value, "") Then
                RaisePropertyChanged("ActivityCategory")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the choices offered for the category, in priority order. A sequence from
    ''' GetAvailableLK wins and is copied into a new list by ToList. Otherwise the full lookup is
    ''' passed through FilterLookup under the "ActivityCategory" key. With no lookup at all the
    ''' result is Nothing, which is not the same as an empty list.
    ''' </summary>
    Public ReadOnly Property AvailableActivityCategoryLK() As List(Of LKActivityCategoryViewModel)
        Get
            Dim Available As IEnumerable(Of LKActivityCategoryViewModel) = GetAvailableLK(Of LKActivityCategoryViewModel)()
            If Available IsNot Nothing Then
                Return Available.ToList
            ElseIf ActivityCategoryLK IsNot Nothing Then
                Return FilterLookup("ActivityCategory", ActivityCategoryLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Local event lookup list for a standalone item, with the same parent-first rule as the
    ''' activity-category list.
    ''' </summary>
    Private m_EventLK As List(Of LKEventViewModel)
    ''' <summary>
    ''' Reads come from the parent collection when there is one. The setter writes the local field
    ''' and, on a change, notifies under "Event".
    ''' </summary>
    Public Property EventLK() As List(Of LKEventViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.EventLK
            Else
                Return m_EventLK
            End If
        End Get
        Set
            If ChangePropertyValue(m_EventLK, Value, "") Then
                RaisePropertyChanged("Event")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Makes the same three-way choice as AvailableActivityCategoryLK, using the "Event" filter
    ''' key. For a standalone item, LoadLookupsAsync replaces a failed lookup with an empty list, so
    ''' once it has run this returns a filtered list, possibly empty, unless GetAvailableLK supplies
    ''' one.
    ''' </summary>
    Public ReadOnly Property AvailableEventLK() As List(Of LKEventViewModel)
        Get
            Dim Available As IEnumerable(Of LKEventViewModel) = GetAvailableLK(Of LKEventViewModel)()
            If Available IsNot Nothing Then
                Return Available.ToList
            ElseIf EventLK IsNot Nothing Then
                Return FilterLookup("Event", EventLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Linked Tables "

#Region " ActivityCategory Linked Fields "

    Private m_ActivityCategory_ActivityCategoryLK As LKActivityCategoryViewModel
    ''' <summary>
    ''' Description of the linked activity category, read through the
    ''' ActivityCategory_ActivityCategoryLK entry. It returns Nothing when there is no matching
    ''' entry and a fixed sample string in design mode. The VSEditor attribute carries the source
    ''' table, the column and a 200-character limit.
    ''' </summary>
    <VSEditor("tblActivityCategory", "ActivityCategoryDsc", MaxLength:=200)>
    Public ReadOnly Property ActivityCategory_ActivityCategoryDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityCategoryDsc Value)"
            Else
                ' The lookup entry is read once into a local, so the Nothing check and the
                ' property read both use the same object.
                Dim RV As LKActivityCategoryViewModel = ActivityCategory_ActivityCategoryLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.ActivityCategoryDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user override key is the qualified ActivityCategory_ActivityCategoryDsc, but the
    ''' language fallback uses the bare ActivityCategoryDsc key, so the two lookups use different
    ''' names.
    ''' </summary>
    Public ReadOnly Property ActivityCategory_ActivityCategoryDsc_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("ActivityCategory_ActivityCategoryDsc", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ActivityCategoryDsc", "Activity Category")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Unlike the key fields, Notspecified here depends on the view mode. In ShowValue mode the
    ''' field hides when the description is Nothing or "", which Visual Basic's = treats alike. For
    ''' example, an item whose category has no lookup entry is hidden in that mode. Every other mode
    ''' shows the field.
    ''' </summary>
    Public ReadOnly Property ActivityCategory_ActivityCategoryDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCategory_ActivityCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If ActivityCategory_ActivityCategoryDsc = "" Then
                            Return False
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

    ''' <summary>
    ''' Falls back to the shared "Archive" language key, the same one EventID_Archive_Label uses.
    ''' Both archive labels therefore translate together unless user code overrides one of them.
    ''' </summary>
    Public ReadOnly Property ActivityCategory_Archive_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("ActivityCategory_Archive", ID)) Then
                ID = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' No value is tested here, so only user code can hide the archive entry.
    ''' </summary>
    Public ReadOnly Property ActivityCategory_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCategory_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " EventID Linked Fields "

    Private m_EventID_EventLK As LKEventViewModel
    ''' <summary>
    ''' Event description read from the linked EventID_EventLK entry; it is Nothing when no entry is
    ''' found. The EventID_* fields below follow the same read-through pattern, each with an empty
    ''' result that depends on its type.
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventID_EventDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EventDsc Value)"
            Else
                ' The entry is fetched once per read; every EventID_* getter repeats this lookup
                ' on its own.
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.EventDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language fallback text here is just "Event", under the EventDsc key.
    ''' </summary>
    Public ReadOnly Property EventID_EventDsc_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_EventDsc", ID)) Then
                ID = XperiosLanguage.GetLanguageString("EventDsc", "Event")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' In ShowValue mode the event description hides when it is Nothing or empty. In other view
    ''' modes it always shows unless user code says otherwise.
    ''' </summary>
    Public ReadOnly Property EventID_EventDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_EventDsc = "" Then
                            Return False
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

    ''' <summary>
    ''' A non-nullable Guid column, so a missing event entry gives the default Guid value instead of
    ''' Nothing. Its _Visible member makes no emptiness test.
    ''' </summary>
    <VSEditor("tblEvent", "CentreID")>
    Public ReadOnly Property EventID_CentreID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.CentreID
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user override key is EventID_CentreID; the language fallback uses CentreID.
    ''' </summary>
    Public ReadOnly Property EventID_CentreID_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_CentreID", ID)) Then
                ID = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code hides it, whatever the value.
    ''' </summary>
    Public ReadOnly Property EventID_CentreID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Venue text, with a 255-character limit in its VSEditor attribute. It is Nothing when no
    ''' event entry is found.
    ''' </summary>
    <VSEditor("tblEvent", "VenueDsc", MaxLength:=255)>
    Public ReadOnly Property EventID_VenueDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VenueDsc Value)"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.VenueDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_VenueDsc_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_VenueDsc", ID)) Then
                ID = XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' In ShowValue mode the venue hides when its text is Nothing or "".
    ''' </summary>
    Public ReadOnly Property EventID_VenueDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VenueDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_VenueDsc = "" Then
                            Return False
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

    ''' <summary>
    ''' A nullable Guid, so a missing event entry comes back as Nothing, and the visibility rule can
    ''' test it with Is Nothing.
    ''' </summary>
    <VSEditor("tblEvent", "VenueRoom")>
    Public ReadOnly Property EventID_VenueRoom() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.VenueRoom
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_VenueRoom_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_VenueRoom", ID)) Then
                ID = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Is Nothing fits the nullable result: in ShowValue mode the room is hidden only when no value
    ''' is present.
    ''' </summary>
    Public ReadOnly Property EventID_VenueRoom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_VenueRoom Is Nothing Then
                            Return False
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

    ''' <summary>
    ''' Date is a value type, so Return Nothing on a missing entry gives the default Date value. The
    ''' _Formatted and _Visible members below compare against CDate(Nothing) to spot that case.
    ''' </summary>
    <VSEditor("tblEvent", "StartDate")>
    Public ReadOnly Property EventID_StartDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.StartDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' User code may supply the text. Otherwise the date is formatted as dd-MMM-yy under the
    ''' current UI culture: a two-digit day, the month name abbreviated in that culture's language,
    ''' and a two-digit year. A missing entry gets no special case here and formats the default Date
    ''' value.
    ''' </summary>
    Public ReadOnly Property EventID_StartDate_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_StartDate", ID)) Then
                ID = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_StartDate)
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_StartDate_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_StartDate", ID)) Then
                ID = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' CDate(Nothing) is the default Date. In ShowValue mode the start date is therefore hidden
    ''' exactly when it equals that default, which includes the case of a missing event entry.
    ''' </summary>
    Public ReadOnly Property EventID_StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_StartDate = CDate(Nothing) Then
                            Return False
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

    ''' <summary>
    ''' Same shape as StartDate: it returns the default Date when no event entry is found.
    ''' </summary>
    <VSEditor("tblEvent", "EndDate")>
    Public ReadOnly Property EventID_EndDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.EndDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same UI-culture dd-MMM-yy fallback as the start date, so the two dates render
    ''' consistently.
    ''' </summary>
    Public ReadOnly Property EventID_EndDate_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_EndDate", ID)) Then
                ID = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_EndDate)
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_EndDate_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_EndDate", ID)) Then
                ID = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' In ShowValue mode the end date hides when it equals the default Date.
    ''' </summary>
    Public ReadOnly Property EventID_EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_EndDate = CDate(Nothing) Then
                            Return False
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

    ''' <summary>
    ''' A non-nullable Guid, like CentreID. A missing entry gives the default Guid, and visibility
    ''' does not depend on it.
    ''' </summary>
    <VSEditor("tblEvent", "AcademicYear")>
    Public ReadOnly Property EventID_AcademicYear() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.AcademicYear
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_AcademicYear_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_AcademicYear", ID)) Then
                ID = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character code column (MaxLength 1). The _Formatted member turns the code into display
    ''' text.
    ''' </summary>
    <VSEditor("tblEvent", "Frequency", MaxLength:=1)>
    Public ReadOnly Property EventID_Frequency() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "B"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.Frequency
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the code letter to a word when user code supplies none. For example, "W" gives "Weekly"
    ''' and "T" gives "Termly"; Nothing, and any letter other than B, D, M, T or W, gives "". The
    ''' Returns inside the Select leave the property directly, so ID is returned only when user code
    ''' filled it.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_Frequency", ID)) Then
                If EventID_Frequency Is Nothing Then
                    Return ""
                Else
                    Select Case EventID_Frequency
                        Case "B"
                            Return "BiWeekly"
                        Case "D"
                            Return "Daily"
                        Case "M"
                            Return "Monthly"
                        Case "T"
                            Return "Termly"
                        Case "W"
                            Return "Weekly"

                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_Frequency", ID)) Then
                ID = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' In ShowValue mode the frequency hides when the code is Nothing or "". It tests the raw code,
    ''' not the formatted text.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_Frequency = "" Then
                            Return False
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

    ''' <summary>
    ''' Per-option visibility for the BiWeekly choice: Notspecified means visible, so only user code
    ''' can hide it. The Daily, Monthly, Termly and Weekly members below follow the same rule under
    ''' their own keys.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_BiWeekly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_BiWeekly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule as BiWeekly, under the EventID_Frequency_Daily key.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Daily_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Daily")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Monthly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Termly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule, under the EventID_Frequency_Weekly key.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Weekly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Weekly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long text (MaxLength 10000), read straight from the event entry; it is Nothing when no entry
    ''' is found.
    ''' </summary>
    <VSEditor("tblEvent", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_FullDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.FullDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language fallback text is "Full", under the FullDsc key.
    ''' </summary>
    Public ReadOnly Property EventID_FullDsc_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_FullDsc", ID)) Then
                ID = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' In ShowValue mode the field hides when the full description is Nothing or "".
    ''' </summary>
    Public ReadOnly Property EventID_FullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_FullDsc = "" Then
                            Return False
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

    ''' <summary>
    ''' Audience text, with the same 10000-character attribute limit and the same Nothing result on
    ''' a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "Audience", MaxLength:=10000)>
    Public ReadOnly Property EventID_Audience() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.Audience
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_Audience_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_Audience", ID)) Then
                ID = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode when the audience text is empty.
    ''' </summary>
    Public ReadOnly Property EventID_Audience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_Audience = "" Then
                            Return False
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

    ''' <summary>
    ''' A nullable Guid section reference; it is Nothing on a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "ActivitySection")>
    Public ReadOnly Property EventID_ActivitySection() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.ActivitySection
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ActivitySection_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_ActivitySection", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' In ShowValue mode the section is hidden when no value is present.
    ''' </summary>
    Public ReadOnly Property EventID_ActivitySection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_ActivitySection Is Nothing Then
                            Return False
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

    ''' <summary>
    ''' A nullable Guid level reference with the same Nothing rule.
    ''' </summary>
    <VSEditor("tblEvent", "ActivityLevel")>
    Public ReadOnly Property EventID_ActivityLevel() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.ActivityLevel
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ActivityLevel_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_ActivityLevel", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode only when the level is Nothing.
    ''' </summary>
    Public ReadOnly Property EventID_ActivityLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_ActivityLevel Is Nothing Then
                            Return False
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

    ''' <summary>
    ''' Event code text, limited to 30 characters in its VSEditor attribute. It is Nothing when no
    ''' event entry is found.
    ''' </summary>
    <VSEditor("tblEvent", "EventCode", MaxLength:=30)>
    Public ReadOnly Property EventID_EventCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EventCode Value)"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.EventCode
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_EventCode_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_EventCode", ID)) Then
                ID = XperiosLanguage.GetLanguageString("EventCode", "Event Code")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' In ShowValue mode the code hides when it is Nothing or "".
    ''' </summary>
    Public ReadOnly Property EventID_EventCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_EventCode = "" Then
                            Return False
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

    ''' <summary>
    ''' Long text with a 10000-character attribute limit, read from the event entry.
    ''' </summary>
    <VSEditor("tblEvent", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property EventID_MinimumRequirements() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.MinimumRequirements
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_MinimumRequirements_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_MinimumRequirements", ID)) Then
                ID = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode when the requirements text is empty.
    ''' </summary>
    Public ReadOnly Property EventID_MinimumRequirements_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_MinimumRequirements = "" Then
                            Return False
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

    ''' <summary>
    ''' Instructions text, read in the same way as MinimumRequirements.
    ''' </summary>
    <VSEditor("tblEvent", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property EventID_Instructions() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Instructions Value)"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.Instructions
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_Instructions_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_Instructions", ID)) Then
                ID = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode when the instructions are empty.
    ''' </summary>
    Public ReadOnly Property EventID_Instructions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_Instructions = "" Then
                            Return False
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

    ''' <summary>
    ''' Byte column. A missing event entry explicitly returns 0, so an absent entry and a stored 0
    ''' look the same here.
    ''' </summary>
    <VSEditor("tblEvent", "AgeFrom")>
    Public ReadOnly Property EventID_AgeFrom() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return CByte(1)
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return 0
                Else
                    Return RV.AgeFrom
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_AgeFrom_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_AgeFrom", ID)) Then
                ID = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' No emptiness test, so an age of 0 still shows in ShowValue mode, unlike Cost or Capacity.
    ''' </summary>
    Public ReadOnly Property EventID_AgeFrom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte upper age; it returns 0 on a missing entry, like AgeFrom.
    ''' </summary>
    <VSEditor("tblEvent", "AgeTo")>
    Public ReadOnly Property EventID_AgeTo() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return CByte(1)
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return 0
                Else
                    Return RV.AgeTo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_AgeTo_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_AgeTo", ID)) Then
                ID = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Visible whatever the value, unless user code hides it.
    ''' </summary>
    Public ReadOnly Property EventID_AgeTo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid. A missing entry gives the default Guid value.
    ''' </summary>
    <VSEditor("tblEvent", "ServiceType")>
    Public ReadOnly Property EventID_ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.ServiceType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ServiceType_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_ServiceType", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount; it is 0 when no event entry is found.
    ''' </summary>
    <VSEditor("tblEvent", "Cost")>
    Public ReadOnly Property EventID_Cost() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDec(1)
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return 0
                Else
                    Return RV.Cost
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The currency format "c" has no explicit provider here, so it uses the current culture rather
    ''' than the UI culture used for the dates. For example, 12.5 shows with that culture's currency
    ''' symbol and decimal digits, such as 12.50 for a culture with two.
    ''' </summary>
    Public ReadOnly Property EventID_Cost_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_Cost", ID)) Then
                ID = String.Format("{0:c}", EventID_Cost)
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_Cost_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_Cost", ID)) Then
                ID = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' CDec(Nothing) is 0, so in ShowValue mode a zero cost is hidden in the same way as a missing
    ''' event entry.
    ''' </summary>
    Public ReadOnly Property EventID_Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_Cost = CDec(Nothing) Then
                            Return False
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

    ''' <summary>
    ''' Decimal deposit; it is 0 on a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "Deposit")>
    Public ReadOnly Property EventID_Deposit() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDec(1)
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return 0
                Else
                    Return RV.Deposit
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same current-culture currency format as Cost.
    ''' </summary>
    Public ReadOnly Property EventID_Deposit_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_Deposit", ID)) Then
                ID = String.Format("{0:c}", EventID_Deposit)
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_Deposit_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_Deposit", ID)) Then
                ID = XperiosLanguage.GetLanguageString("Deposit", "Deposit")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' A zero deposit hides in ShowValue mode, because it equals CDec(Nothing).
    ''' </summary>
    Public ReadOnly Property EventID_Deposit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Deposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_Deposit = CDec(Nothing) Then
                            Return False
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

    ''' <summary>
    ''' Decimal lead-delegate cost; it is 0 on a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "LeadDelegateCost")>
    Public ReadOnly Property EventID_LeadDelegateCost() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDec(1)
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return 0
                Else
                    Return RV.LeadDelegateCost
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses current-culture currency formatting unless user code supplies the text.
    ''' </summary>
    Public ReadOnly Property EventID_LeadDelegateCost_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_LeadDelegateCost", ID)) Then
                ID = String.Format("{0:c}", EventID_LeadDelegateCost)
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_LeadDelegateCost_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_LeadDelegateCost", ID)) Then
                ID = XperiosLanguage.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode when the amount is 0.
    ''' </summary>
    Public ReadOnly Property EventID_LeadDelegateCost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_LeadDelegateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_LeadDelegateCost = CDec(Nothing) Then
                            Return False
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

    ''' <summary>
    ''' Nullable Guid form reference; it is Nothing when no entry is found.
    ''' </summary>
    <VSEditor("tblEvent", "AdditionalInformationForm")>
    Public ReadOnly Property EventID_AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.AdditionalInformationForm
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_AdditionalInformationForm_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_AdditionalInformationForm", ID)) Then
                ID = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode only when no form is set.
    ''' </summary>
    Public ReadOnly Property EventID_AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_AdditionalInformationForm Is Nothing Then
                            Return False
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

    ''' <summary>
    ''' Integer column; it is 0 when no event entry is found.
    ''' </summary>
    <VSEditor("tblEvent", "Capacity")>
    Public ReadOnly Property EventID_Capacity() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return 0
                Else
                    Return RV.Capacity
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_Capacity_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_Capacity", ID)) Then
                ID = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' CInt(Nothing) is 0, so in ShowValue mode a capacity of 0 hides, exactly like a missing
    ''' entry.
    ''' </summary>
    Public ReadOnly Property EventID_Capacity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_Capacity = CInt(Nothing) Then
                            Return False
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

    ''' <summary>
    ''' Integer threshold; it is 0 on a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "Threshold")>
    Public ReadOnly Property EventID_Threshold() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return 0
                Else
                    Return RV.Threshold
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_Threshold_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_Threshold", ID)) Then
                ID = XperiosLanguage.GetLanguageString("Threshold", "Threshold")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' A threshold of 0 hides in ShowValue mode.
    ''' </summary>
    Public ReadOnly Property EventID_Threshold_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Threshold")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_Threshold = CInt(Nothing) Then
                            Return False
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

    ''' <summary>
    ''' Byte option code. A missing entry gives 0, which matches none of the named options.
    ''' </summary>
    <VSEditor("tblEvent", "OverCapacityOption")>
    Public ReadOnly Property EventID_OverCapacityOption() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return CByte(1)
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return 0
                Else
                    Return RV.OverCapacityOption
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps 1, 2 and 3 to "Dont Allow", "Allow" and "Add to waiting list". A value of 0, as from a
    ''' missing event entry, or any other value gives "". These texts are fixed, not language
    ''' strings, so only user code can replace them.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_OverCapacityOption", ID)) Then
                Select Case EventID_OverCapacityOption
                    Case 1
                        Return "Dont Allow"
                    Case 2
                        Return "Allow"
                    Case 3
                        Return "Add to waiting list"
                    Case Else
                        Return ""
                End Select
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_OverCapacityOption_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_OverCapacityOption", ID)) Then
                ID = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode, even when the code maps to no option.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility: Notspecified shows the option. The Allow and AddToWaitingList members
    ''' below follow the same rule.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_DontAllow_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_DontAllow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_OverCapacityOption_Allow_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_Allow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_OverCapacityOption_AddToWaitingList_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_AddToWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid ledger reference. A missing entry gives the default Guid value.
    ''' </summary>
    <VSEditor("tblEvent", "LedgerCode")>
    Public ReadOnly Property EventID_LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.LedgerCode
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_LedgerCode_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_LedgerCode", ID)) Then
                ID = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character status code. It is Nothing on a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
    Public ReadOnly Property EventID_EventStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.EventStatus
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' "C", "L" and "P" become "Cancelled", "Live" and "Pending", and Nothing or any other code
    ''' gives "". User code can replace the whole mapping by returning True from
    ''' UserGetFormattedValue.
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_EventStatus", ID)) Then
                If EventID_EventStatus Is Nothing Then
                    Return ""
                Else
                    Select Case EventID_EventStatus
                        Case "C"
                            Return "Cancelled"
                        Case "L"
                            Return "Live"
                        Case "P"
                            Return "Pending"

                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_EventStatus_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_EventStatus", ID)) Then
                ID = XperiosLanguage.GetLanguageString("EventStatus", "Event Status")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' In ShowValue mode the status hides when the raw code is Nothing or "".
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_EventStatus = "" Then
                            Return False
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

    ''' <summary>
    ''' Per-option visibility for Cancelled. The Live and Pending members below use the same rule.
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Cancelled_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_EventStatus_Live_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Live")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_EventStatus_Pending_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reason reference; it is Nothing when none is set or no entry exists.
    ''' </summary>
    <VSEditor("tblEvent", "ActivityCancelReason")>
    Public ReadOnly Property EventID_ActivityCancelReason() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.ActivityCancelReason
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ActivityCancelReason_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_ActivityCancelReason", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode when no cancel reason is present.
    ''' </summary>
    Public ReadOnly Property EventID_ActivityCancelReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_ActivityCancelReason Is Nothing Then
                            Return False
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

    ''' <summary>
    ''' Nullable Guid creator reference with the same Nothing rule.
    ''' </summary>
    <VSEditor("tblEvent", "CreatedBy")>
    Public ReadOnly Property EventID_CreatedBy() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.CreatedBy
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_CreatedBy_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_CreatedBy", ID)) Then
                ID = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_CreatedBy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_CreatedBy Is Nothing Then
                            Return False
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

    ''' <summary>
    ''' Nullable Guid approver reference; it is Nothing on a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "ApprovedBy")>
    Public ReadOnly Property EventID_ApprovedBy() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.ApprovedBy
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ApprovedBy_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_ApprovedBy", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ApprovedBy", "Approved By")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_ApprovedBy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ApprovedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_ApprovedBy Is Nothing Then
                            Return False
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

    ''' <summary>
    ''' A non-nullable Guid. A missing entry gives the default Guid value.
    ''' </summary>
    <VSEditor("tblEvent", "VATCode")>
    Public ReadOnly Property EventID_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.VATCode
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback text is "VATCode" exactly, without the space that other labels put between
    ''' words.
    ''' </summary>
    Public ReadOnly Property EventID_VATCode_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_VATCode", ID)) Then
                ID = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean column. It is False both in design mode and when no event entry is found, so a
    ''' missing entry reads as not requiring approval.
    ''' </summary>
    <VSEditor("tblEvent", "ApplicantsRequireApproval")>
    Public ReadOnly Property EventID_ApplicantsRequireApproval() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return False
                Else
                    Return RV.ApplicantsRequireApproval
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ApplicantsRequireApproval_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_ApplicantsRequireApproval", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_ApplicantsRequireApproval_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ApplicantsRequireApproval")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer code. Design mode returns 0, the same as a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "EvidenceRequired")>
    Public ReadOnly Property EventID_EvidenceRequired() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return 0
                Else
                    Return RV.EvidenceRequired
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' 0, 1 and 2 become "Not Required", "With Application" and "After Application". Because a
    ''' missing entry returns 0, it also shows "Not Required".
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_EvidenceRequired", ID)) Then
                Select Case EventID_EvidenceRequired
                    Case 0
                        Return "Not Required"
                    Case 1
                        Return "With Application"
                    Case 2
                        Return "After Application"
                    Case Else
                        Return ""
                End Select
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_EvidenceRequired_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_EvidenceRequired", ID)) Then
                ID = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Because CInt(Nothing) is 0, in ShowValue mode the field hides when the code is 0, which is
    ''' also the value shown as "Not Required".
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_EvidenceRequired = CInt(Nothing) Then
                            Return False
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

    ''' <summary>
    ''' Option visibility keys follow the option names No, WithApplication and AfterApplication.
    ''' Each option is visible unless user code hides it.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_No_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_EvidenceRequired_WithApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_WithApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_EvidenceRequired_AfterApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_AfterApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long evidence text, 10000 characters in its attribute, and Nothing on a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_EvidenceDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EvidenceDsc Value)"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.EvidenceDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_EvidenceDsc_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_EvidenceDsc", ID)) Then
                ID = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode when the evidence text is empty.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_EvidenceDsc = "" Then
                            Return False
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

    ''' <summary>
    ''' Nullable Guid teacher reference; it is Nothing on a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "PrimaryTeacherID")>
    Public ReadOnly Property EventID_PrimaryTeacherID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.PrimaryTeacherID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_PrimaryTeacherID_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_PrimaryTeacherID", ID)) Then
                ID = XperiosLanguage.GetLanguageString("PrimaryTeacherID", "Primary Teacher ID")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode only when no teacher is set.
    ''' </summary>
    Public ReadOnly Property EventID_PrimaryTeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_PrimaryTeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_PrimaryTeacherID Is Nothing Then
                            Return False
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

    ''' <summary>
    ''' Date column. It gives the default Date when no event entry is found.
    ''' </summary>
    <VSEditor("tblEvent", "OpenDate")>
    Public ReadOnly Property EventID_OpenDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.OpenDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same dd-MMM-yy UI-culture fallback as the other event dates.
    ''' </summary>
    Public ReadOnly Property EventID_OpenDate_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_OpenDate", ID)) Then
                ID = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_OpenDate)
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_OpenDate_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_OpenDate", ID)) Then
                ID = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' In ShowValue mode the open date hides when it equals the default Date.
    ''' </summary>
    Public ReadOnly Property EventID_OpenDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_OpenDate = CDate(Nothing) Then
                            Return False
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

    ''' <summary>
    ''' Close date, with the same default-Date rule as OpenDate.
    ''' </summary>
    <VSEditor("tblEvent", "CloseDate")>
    Public ReadOnly Property EventID_CloseDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.CloseDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_CloseDate_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_CloseDate", ID)) Then
                ID = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_CloseDate)
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_CloseDate_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_CloseDate", ID)) Then
                ID = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode when it equals CDate(Nothing).
    ''' </summary>
    Public ReadOnly Property EventID_CloseDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_CloseDate = CDate(Nothing) Then
                            Return False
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

    ''' <summary>
    ''' Boolean flag. It is False on a missing entry, so an absent event reads as not offering
    ''' installments.
    ''' </summary>
    <VSEditor("tblEvent", "OfferInstallments")>
    Public ReadOnly Property EventID_OfferInstallments() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return False
                Else
                    Return RV.OfferInstallments
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_OfferInstallments_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_OfferInstallments", ID)) Then
                ID = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_OfferInstallments_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Payment due date. It is the default Date when no entry is found.
    ''' </summary>
    <VSEditor("tblEvent", "PaymentDueBy")>
    Public ReadOnly Property EventID_PaymentDueBy() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.PaymentDueBy
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_PaymentDueBy_Formatted() As String
        Get
            Dim ID As String = ""
            If Not (UserGetFormattedValue("EventID_PaymentDueBy", ID)) Then
                ' Under the current UI culture, this gives the same day, abbreviated month and
                ' year layout as the other dates.
                ID = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_PaymentDueBy)
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_PaymentDueBy_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_PaymentDueBy", ID)) Then
                ID = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode when the due date equals the default Date.
    ''' </summary>
    Public ReadOnly Property EventID_PaymentDueBy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_PaymentDueBy = CDate(Nothing) Then
                            Return False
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

    ''' <summary>
    ''' Boolean flag. It is False both in design mode and when no event entry is found.
    ''' </summary>
    <VSEditor("tblEvent", "RequestExperience")>
    Public ReadOnly Property EventID_RequestExperience() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return False
                Else
                    Return RV.RequestExperience
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_RequestExperience_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_RequestExperience", ID)) Then
                ID = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_RequestExperience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag with the same False defaults as RequestExperience.
    ''' </summary>
    <VSEditor("tblEvent", "RequestReason")>
    Public ReadOnly Property EventID_RequestReason() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return False
                Else
                    Return RV.RequestReason
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_RequestReason_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_RequestReason", ID)) Then
                ID = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_RequestReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag. It is False in design mode and on a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "ImageExists")>
    Public ReadOnly Property EventID_ImageExists() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return False
                Else
                    Return RV.ImageExists
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ImageExists_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_ImageExists", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_ImageExists_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid discipline reference; it is Nothing on a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "ReportDiscipline")>
    Public ReadOnly Property EventID_ReportDiscipline() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.ReportDiscipline
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ReportDiscipline_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_ReportDiscipline", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_ReportDiscipline_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_ReportDiscipline Is Nothing Then
                            Return False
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

    ''' <summary>
    ''' Question text limited to 256 characters in its attribute. It is Nothing when no entry is
    ''' found.
    ''' </summary>
    <VSEditor("tblEvent", "ExperienceQuestion", MaxLength:=256)>
    Public ReadOnly Property EventID_ExperienceQuestion() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExperienceQuestion Value)"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.ExperienceQuestion
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ExperienceQuestion_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_ExperienceQuestion", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ExperienceQuestion", "Experience Question")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' In ShowValue mode the question hides when it is Nothing or "".
    ''' </summary>
    Public ReadOnly Property EventID_ExperienceQuestion_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ExperienceQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_ExperienceQuestion = "" Then
                            Return False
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

    ''' <summary>
    ''' Reason question text, with the same 256-character limit as ExperienceQuestion.
    ''' </summary>
    <VSEditor("tblEvent", "ReasonQuestion", MaxLength:=256)>
    Public ReadOnly Property EventID_ReasonQuestion() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReasonQuestion Value)"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.ReasonQuestion
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ReasonQuestion_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_ReasonQuestion", ID)) Then
                ID = XperiosLanguage.GetLanguageString("ReasonQuestion", "Reason Question")
            End If
            Return ID
        End Get
    End Property

    Public ReadOnly Property EventID_ReasonQuestion_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ReasonQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_ReasonQuestion = "" Then
                            Return False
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

    ''' <summary>
    ''' Tag text with a 4000-character attribute limit; it is Nothing on a missing entry.
    ''' </summary>
    <VSEditor("tblEvent", "Tags", MaxLength:=4000)>
    Public ReadOnly Property EventID_Tags() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                Dim RV As LKEventViewModel = EventID_EventLK
                If RV Is Nothing Then
                    Return Nothing
                Else
                    Return RV.Tags
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_Tags_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_Tags", ID)) Then
                ID = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ShowValue mode when the tag text is empty.
    ''' </summary>
    Public ReadOnly Property EventID_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.ShowValue Then
                        If EventID_Tags = "" Then
                            Return False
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

    ''' <summary>
    ''' Shares the "Archive" language key with ActivityCategory_Archive_Label, but has its own user
    ''' override key, EventID_Archive.
    ''' </summary>
    Public ReadOnly Property EventID_Archive_Label() As String
        Get
            Dim ID As String = ""
            If Not (UserGetLabelDsc("EventID_Archive", ID)) Then
                ID = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' No value is tested, so only user code can hide the event archive entry.
    ''' </summary>
    Public ReadOnly Property EventID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim VM As TortenixCoreEnums.ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region

#Region " ListModifyItemBaseViewModel Methods "

    ''' <summary>
    ''' Loads the record only when no model is attached. GetItemAsync(0) binds to the mask-only
    ''' overload, because an Integer cannot convert to Guid, so the mask is 0 and the ID comes from
    ''' the ActivityCategoryRelationship getter. If a model is already present, it returns a fresh
    ''' ServerReplyContext without calling the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Reloads using the identifier read from the current model through
    ''' ActivityCategoryRelationship, passing the dependants mask through unchanged.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Me.ActivityCategoryRelationship, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Fetches one relationship by ID and installs it as this item's model. It then runs the
    ''' linked-table and after-get hooks and clears Modified; the first step that fails decides the
    ''' returned context.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored on the instance before any early return, so hooks called later, and a
        ' skipped load too, see the requested dependants mask.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports that no update is needed, the method stops with a fresh
        ' context and leaves the current model, lookups and Modified flag untouched.
        If Not (Await UpdateRequiredAsync()) Then
            Return New ServerReplyContext
        End If
        ' Only a standalone item loads its lookups. Attached items read the parent collection's
        ' lists through ActivityCategoryLK and EventLK.
        If Me.ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' BeforeGetItem runs after the lookups are ready and before the server call.
        BeforeGetItem()

        Dim ModelRC As ServerModelReplyContext(Of EventCategoryRelationshipModel)
        ' A new proxy is built for each call, with UseMaster and False.
        Dim P As New EventCategoryRelationshipProxy(UseMaster, False)
        ModelRC = Await P.GetEventCategoryRelationshipModelAsync(ID)
        ' A failed server call is converted and returned before ItemModel is touched, so the item
        ' keeps its previous model.
        If Not (ModelRC.Success) Then
            Return ModelRC.ToServerReplyContext
        End If

        ' A successful call that returns no model is turned into a failure with a not-found error,
        ' and ResultInformation is cleared. For an ID g the message reads
        ' "EventCategoryRelationship with ID g not found".
        If ModelRC.Model Is Nothing Then
            ModelRC.ResultInformation = ""
            ModelRC.Success = False
            ModelRC.ErrorContext = New ErrorContext(String.Format("EventCategoryRelationship with ID {0} not found", ID), "", "")
            Return ModelRC.ToServerReplyContext
        Else
            ' The new model is installed before the linked-table and after-get steps so that they
            ' operate on it. If either step fails, the model stays replaced but Modified is not
            ' reset.
            ItemModel = ModelRC.Model
            Dim RV As ServerReplyContext = Await LoadLinkedTablesAsync()
            If Not (RV.Success) Then
                Return RV
            End If

            ' The after-get hook sees the new model and, when loaded, the lookups. A failure here
            ' returns its own context.
            RV = Await AfterGetItemAsync()
            If Not (RV.Success) Then
                Return RV
            End If
            ' Modified is cleared last, so a fully loaded item starts with no pending edits, while
            ' any earlier failure leaves the flag as it was.
            Modified = False
        End If

        ' On success the original model reply is converted and returned, not the contexts from the
        ' hooks.
        Return ModelRC.ToServerReplyContext
    End Function

#End Region

#Region " Object Reference Properties"

    ''' <summary>
    ''' Fills the two lookup lists once for a standalone item. Attached items skip the loading but
    ''' still run LoadLookupsCompletedAsync. Every path returns True, so GetItemAsync always records
    ''' the lookups as loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If ParentCollection Is Nothing Then
            If Not (LookupsLoaded) Then
                ' The flag is set before the first await. A second call that arrives while the
                ' lists are still downloading therefore skips loading, and a failed download is
                ' not retried later.
                LookupsLoaded = True
#Region " Field Lookups"

                'ActivityCategory (Lookup Field)
                Dim ActivityCategoryList As New List(Of LKActivityCategoryViewModel)
                ' ConfigureAwait(False) lets the continuation resume on a thread-pool thread. The
                ' list assignments and property-change notifications that follow may therefore run
                ' off the caller's synchronisation context. The lookup is requested with an empty
                ' filter string.
                Dim ActivityCategoryRC As ServerLKModelListReplyContext(Of LKActivityCategoryModel) = Await (New ActivityCategoryProxy(UseMaster, False)).ActivityCategoryLookupAsync("").ConfigureAwait(False)
                If ActivityCategoryRC.Success Then
                    ' Each returned model is wrapped in its own lookup view model, and the
                    ' complete list is assigned in one step afterwards.
                    For Each LM As LKActivityCategoryModel In ActivityCategoryRC.ModelList
                        ActivityCategoryList.Add(New LKActivityCategoryViewModel With {.LKActivityCategoryModel = LM})
                    Next

                    ' Assigning through the property runs ChangePropertyValue on the local field
                    ' and may raise the "ActivityCategory" notification.
                    ActivityCategoryLK = ActivityCategoryList
                Else
                    ' A failed lookup leaves an empty list rather than Nothing, so
                    ' AvailableActivityCategoryLK filters an empty list instead of returning
                    ' Nothing.
                    ActivityCategoryLK = New List(Of LKActivityCategoryViewModel)()
                End If

                ' These notifications let bound choice lists and display names re-read the new
                ' data. They are raised whether the lookup succeeded or not.
                RaisePropertyChanged("AvailableActivityCategoryLK")
                RaisePropertyChanged("ActivityCategory_DisplayName")
                'EventID (Lookup Field)
                Dim EventIDList As New List(Of LKEventViewModel)
                ' The event lookup follows the same pattern, also with ConfigureAwait(False) and
                ' an empty filter.
                Dim EventIDRC As ServerLKModelListReplyContext(Of LKEventModel) = Await (New EventProxy(UseMaster, False)).EventLookupAsync("").ConfigureAwait(False)
                If EventIDRC.Success Then
                    For Each LM As LKEventModel In EventIDRC.ModelList
                        EventIDList.Add(New LKEventViewModel With {.LKEventModel = LM})
                    Next

                    EventLK = EventIDList
                Else
                    ' On failure the event lookup also becomes an empty list, so the editor shows
                    ' no choices rather than failing on Nothing.
                    EventLK = New List(Of LKEventViewModel)()
                End If

                ' Notified whatever the outcome of the event lookup, like the category
                ' notifications above.
                RaisePropertyChanged("AvailableEventLK")
                RaisePropertyChanged("EventID_DisplayName")
#End Region
            End If
        End If
        ' The completion hook runs for every caller, including attached items and repeated calls
        ' that loaded nothing.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#End Region

#Region " Linked Object Methods"

    ''' <summary>
    ''' This record has no linked tables, so the method hands back a completed, fresh context
    ''' without calling the server.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' GetItemAsync calls this after the model arrives. With no linked tables it completes at once,
    ''' and the Success of its context decides whether GetItemAsync goes on to AfterGetItemAsync.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Saves in three ordered stages: user code before the update, the proxy update of ItemModel,
    ''' then user code after it. Each stage runs only if the one before succeeded, and the first
    ''' failing context is returned unchanged.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim RV As ServerReplyContext
        RV = Await BeforeUpdateUserCodeAsync()
        If RV.Success Then
            ' A new proxy sends the current ItemModel. Its reply replaces RV, so any information
            ' from the before-update context is not carried forward.
            RV = Await (New EventCategoryRelationshipProxy(UseMaster, False)).UpdateEventCategoryRelationshipModelAsync(ItemModel)
            If RV.Success Then
                RV = Await AfterUpdateUserCodeAsync()
                If RV.Success Then
                    ' Modified is cleared only when all three stages succeed, so a failed save
                    ' leaves the item flagged for another attempt.
                    Modified = False
                End If
            End If
        End If
        Return RV
    End Function

#End Region

End Class
