' Presents one row of a contact's dashboard summary, grouped by activity group, as a bindable item
' whose properties read and write the typed model held in the base class's ItemModelBase. Each
' data field comes as a set of four members: a value property that passes through to the model, a
' _Label caption, a _Visible flag and a _ToolTip text, and FromDate also has a formatted display
' text. Writes go through ChangePropertyValue, and a change notice is raised only when that call
' returns True. In design mode the getters return fixed sample values, and the constructor neither
' records nor joins a parent collection. When a parent collection is set, it is also the route to
' the parent updateable and container view models.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' ViewMode, ChangePropertyValue, RaisePropertyChanged, ParentListCollection and the User* hooks
''' all come from ListItemBaseViewModel; this class only adds the typed field surface on top of them
''' and keeps no state of its own.
''' </summary>
Public Class Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' With Attach True the new item is both linked to ParentCollection and added to its VmList; with
  ''' Attach False it knows its parent but is not listed there. The item type text and
  ''' InitialiseViewModel run in every mode, so a design-mode item is still initialised even though
  ''' neither parent step ran.
  ''' </summary>
  Public Sub New(ParentCollection as Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection, Attach As Boolean)
    If Not Bootstrapper.IsDesignMode Then
      ' This must be assigned before the Add below, because the Add reaches the collection through
      ' the ParentCollection property, which reads this field. Passing Nothing with Attach True
      ' therefore fails at the Add with a NullReferenceException.
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach
      ' The item is listed by its parent only here; nothing else in this class adds it to or
      ' removes it from VmList.
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If
    ' Set outside the design-mode check and before InitialiseViewModel, so the item type is
    ' already recorded when initialisation runs, in either mode.
    Me.ItemTypeDsc = "Contact_SelectDashBoardSummaryByContact_ActivityGroupDscs"
    ' Runs last, after the parent link, the attach flag and the item type are in place.
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Typed read of the base ParentListCollection. It can be Nothing, which the two Parent*
  ''' properties at the end of the class test for before they delegate.
  ''' </summary>
  Public ReadOnly Property ParentCollection As Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection
    Get
      Return Me.ParentListCollection
    End Get
  End Property  
  
  ''' <summary>
  ''' Typed view over ItemModelBase. Every field property below reads and writes through it, so
  ''' assigning a new model switches all fields at once. This setter raises no field notices itself,
  ''' so any bound field refresh has to come from elsewhere.
  ''' </summary>
  Public Property ItemModel As Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModel
    Get
      Return MyBase.ItemModelBase
    End Get
    Set(value As Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModel)
      MyBase.ItemModelBase = Value
    End Set
  End Property
  
  
  ''' <summary>
  ''' Non-nullable academic year key. With no model the getter returns Nothing, which VB converts to
  ''' Guid's default value, so a missing model and an unset key read the same to callers.
  ''' </summary>
  <VSEditor("tblServiceRequest", "AcademicYear")>
  Public Property AcademicYear As Guid
    Get
      ' The design-mode branch is tested first, so a designer surface, which has no model, still
      ' gets a parsed sample key rather than reaching ItemModel.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
      ElseIf ItemModel Is Nothing Then
        ' Nothing in a Guid-returning getter becomes the structure's default value, not a null
        ' reference.
        Return Nothing
      Else
        Return ItemModel.AcademicYear
      End If
    End Get
    Set(Value as Guid)
      ' A missing model makes the write a silent no-op: no exception, no model change and no
      ' notice.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Guid = ItemModel.AcademicYear 
        ' ChangePropertyValue is given the model field, the new value and the property name, and
        ' the notice for AcademicYear is raised only when it returns True.
        If Me.ChangePropertyValue(ItemModel.AcademicYear, Value, "AcademicYear") Then
          RaisePropertyChanged("AcademicYear")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' Captions come from two tiers: a user override from UserGetLabelDsc keyed by the property name,
  ''' then the language string keyed AcademicYear with Academic Year as the default caption.
  ''' </summary>
  Public ReadOnly Property AcademicYear_Label As String 
    Get
      ' Starts empty, so if the hook reports success without assigning anything the caption is
      ' blank rather than the language string.
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("AcademicYear", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Hide gives False and Show gives True. AutoHideUnused gives True for this field in every view
  ''' mode, since no emptiness test is applied to this key. Any other result from
  ''' UserCodeCheckVisibility falls through to the final False.
  ''' </summary>
  Public ReadOnly Property AcademicYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      ' Reached only when UserCodeCheckVisibility returns something other than the three handled
      ' values.
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' Returns the user-defined tooltip for AcademicYear. No language-table fallback is consulted for
  ''' this field, so with no user tooltip the result is empty.
  ''' </summary>
  Public ReadOnly Property AcademicYear_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("AcademicYear")
      ' VB's = treats Nothing as equal to an empty string, so a Nothing from UserDefinedToolTip
      ' passes this test and is turned into an empty string before it is returned.
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Non-nullable activity key, tagged for the activity table by its editor attribute. It behaves
  ''' like AcademicYear: design mode gives a sample key, and no model gives the Guid default.
  ''' </summary>
  <VSEditor("tblActivity", "Activity")>
  Public Property Activity As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.Activity
      End If
    End Get
    Set(Value as Guid)
      ' The model is checked before anything else, so writes made before a model is assigned are
      ' dropped.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Guid = ItemModel.Activity 
        ' The notice is raised only when ChangePropertyValue returns True; Activity_Visible is not
        ' re-announced here.
        If Me.ChangePropertyValue(ItemModel.Activity, Value, "Activity") Then
          RaisePropertyChanged("Activity")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' The default caption Activity is the same as ActivityDsc's, but the lookup keys differ, so the
  ''' language table and user overrides can still tell the two apart.
  ''' </summary>
  Public ReadOnly Property Activity_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("Activity", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("Activity", "Activity")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' As with AcademicYear, AutoHideUnused never hides this key, even in Fill view mode.
  ''' </summary>
  Public ReadOnly Property Activity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Activity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' Plain user tooltip, with a Nothing result normalised to an empty string by the = test.
  ''' </summary>
  Public ReadOnly Property Activity_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("Activity")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Activity description text, with a maximum length of 100 declared in its editor attribute.
  ''' Neither the getter nor the setter here checks or trims the length.
  ''' </summary>
  <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
  Public Property ActivityDsc As String
    Get
      ' Design mode returns a non-empty sample, so the AutoHideUnused test in ActivityDsc_Visible
      ' does not hide it on a designer surface.
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityDsc Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ActivityDsc
      End If
    End Get
    Set(Value as String)
      ' A Nothing value is ignored before the model is even checked, so the stored text is kept
      ' and no notice is raised. An empty string is not Nothing and is passed on to
      ' ChangePropertyValue like any other text.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.ActivityDsc 
        ' The Curr snapshot taken above is not passed on; the change test depends only on
        ' ChangePropertyValue's result.
        If Me.ChangePropertyValue(ItemModel.ActivityDsc, Value, "ActivityDsc") Then
          RaisePropertyChanged("ActivityDsc")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' The default caption Activity is shared with the Activity key property; only the lookup key
  ''' ActivityDsc distinguishes it.
  ''' </summary>
  Public ReadOnly Property ActivityDsc_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("ActivityDsc", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Example: with AutoHideUnused, ViewMode Fill and an empty ActivityDsc, the result is False.
  ''' With no model the getter yields Nothing, which VB's = also treats as equal to an empty string,
  ''' so that row hides the field too. In any other view mode AutoHideUnused shows it.
  ''' </summary>
  Public ReadOnly Property ActivityDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            ' This reads the ActivityDsc property, not the model directly, so the design-mode
            ' sample and the no-model Nothing both take part in the test.
            If ActivityDsc = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only; an empty or Nothing result comes back as an empty string.
  ''' </summary>
  Public ReadOnly Property ActivityDsc_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("ActivityDsc")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Nullable activity group key. The getter returns Nothing both when no model is loaded and when
  ''' the model's value has no HasValue, so callers see one empty Guid? in either case.
  ''' </summary>
  <VSEditor("tblActivityGroup", "ActivityGroup")>
  Public Property ActivityGroup As Guid?
    Get
      ' In design mode the sample has a value, so ActivityGroup_Visible keeps the field shown on a
      ' designer surface.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        If ItemModel.ActivityGroup.HasValue = False Then
          Return Nothing
        Else
          Return ItemModel.ActivityGroup
        End If
      End If
    End Get
    Set(Value as Guid?)
      ' Unlike the text setters, a Nothing value is not filtered out here; it is passed to
      ' ChangePropertyValue, so the group can be cleared.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Guid? = ItemModel.ActivityGroup 
        If Me.ChangePropertyValue(ItemModel.ActivityGroup, Value, "ActivityGroup") Then
          RaisePropertyChanged("ActivityGroup")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' The default caption Activity Group is shared with ActivityGroupDsc under a different lookup
  ''' key.
  ''' </summary>
  Public ReadOnly Property ActivityGroup_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("ActivityGroup", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Under AutoHideUnused in Fill view mode, a group without a value hides the field. With no model
  ''' the getter returns Nothing, so such a row hides it as well.
  ''' </summary>
  Public ReadOnly Property ActivityGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If ActivityGroup.HasValue = False THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only, normalised to an empty string when missing.
  ''' </summary>
  Public ReadOnly Property ActivityGroup_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("ActivityGroup")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Activity group description text, with a maximum length of 30 declared in its editor attribute,
  ''' the shortest text limit in this class. The setter does not enforce it.
  ''' </summary>
  <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
  Public Property ActivityGroupDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityGroupDsc Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ActivityGroupDsc
      End If
    End Get
    Set(Value as String)
      ' Nothing is ignored here, the same as in the other text setters; an empty string is still
      ' written.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.ActivityGroupDsc 
        If Me.ChangePropertyValue(ItemModel.ActivityGroupDsc, Value, "ActivityGroupDsc") Then
          RaisePropertyChanged("ActivityGroupDsc")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' The default caption Activity Group is the same as ActivityGroup's, so only the key
  ''' ActivityGroupDsc separates their translations.
  ''' </summary>
  Public ReadOnly Property ActivityGroupDsc_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("ActivityGroupDsc", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Example: AutoHideUnused in Fill view mode with ActivityGroupDsc empty or Nothing returns
  ''' False; with a text such as the design sample it returns True.
  ''' </summary>
  Public ReadOnly Property ActivityGroupDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityGroupDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If ActivityGroupDsc = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property ActivityGroupDsc_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("ActivityGroupDsc")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Minimum age stored as a Byte, so it can hold only 0 to 255. With no model the getter's Nothing
  ''' converts to 0.
  ''' </summary>
  <VSEditor("tblProspectusItem", "AgeFrom")>
  Public Property AgeFrom As Byte
    Get
      ' The design-mode sample is 1, not 0.
      If Bootstrapper.IsDesignMode Then
        Return 1 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.AgeFrom
      End If
    End Get
    Set(Value as Byte)
      ' Writes with no model are dropped silently, as for every field here.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Byte = ItemModel.AgeFrom 
        If Me.ChangePropertyValue(ItemModel.AgeFrom, Value, "AgeFrom") Then
          RaisePropertyChanged("AgeFrom")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' Looks up the user override first, then the language string keyed AgeFrom with the default
  ''' caption Age From.
  ''' </summary>
  Public ReadOnly Property AgeFrom_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("AgeFrom", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' AutoHideUnused keeps this field shown in every view mode; unlike Duration and Quantity, a 0 is
  ''' not treated as unused.
  ''' </summary>
  Public ReadOnly Property AgeFrom_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AgeFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property AgeFrom_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("AgeFrom")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Maximum age as a Byte (0 to 255). It is independent of AgeFrom: nothing here checks the order
  ''' of the two values.
  ''' </summary>
  <VSEditor("tblProspectusItem", "AgeTo")>
  Public Property AgeTo As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.AgeTo
      End If
    End Get
    Set(Value as Byte)
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Byte = ItemModel.AgeTo 
        If Me.ChangePropertyValue(ItemModel.AgeTo, Value, "AgeTo") Then
          RaisePropertyChanged("AgeTo")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed AgeTo with the default caption Age To.
  ''' </summary>
  Public ReadOnly Property AgeTo_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("AgeTo", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused whatever the value or view mode.
  ''' </summary>
  Public ReadOnly Property AgeTo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AgeTo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property AgeTo_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("AgeTo")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Nullable contact key with the same handling as ActivityGroup: no model or no value gives
  ''' Nothing, and the setter accepts Nothing to clear it.
  ''' </summary>
  <VSEditor("tblContact", "ContactID")>
  Public Property ContactID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        If ItemModel.ContactID.HasValue = False Then
          Return Nothing
        Else
          Return ItemModel.ContactID
        End If
      End If
    End Get
    Set(Value as Guid?)
      ' Only a missing model blocks the write; the value itself is not checked.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Guid? = ItemModel.ContactID 
        If Me.ChangePropertyValue(ItemModel.ContactID, Value, "ContactID") Then
          RaisePropertyChanged("ContactID")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed ContactID with the default caption Contact
  ''' ID.
  ''' </summary>
  Public ReadOnly Property ContactID_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("ContactID", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Under AutoHideUnused in Fill view mode, a ContactID without a value hides the field, and so
  ''' does a row with no model.
  ''' </summary>
  Public ReadOnly Property ContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If ContactID.HasValue = False THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property ContactID_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("ContactID")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Contact name text, with a maximum length of 100 declared in its editor attribute and not
  ''' checked here.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public Property ContactName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ContactName Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ContactName
      End If
    End Get
    Set(Value as String)
      ' A Nothing name leaves the stored name untouched and raises nothing.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.ContactName 
        If Me.ChangePropertyValue(ItemModel.ContactName, Value, "ContactName") Then
          RaisePropertyChanged("ContactName")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed ContactName with the default caption
  ''' Contact Name.
  ''' </summary>
  Public ReadOnly Property ContactName_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("ContactName", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' In Fill view mode AutoHideUnused hides an empty or Nothing name; in other view modes it shows
  ''' it.
  ''' </summary>
  Public ReadOnly Property ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If ContactName = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property ContactName_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("ContactName")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Long description text, with a maximum length of 4000 declared in its editor attribute, the
  ''' largest limit in this class. It is not checked here.
  ''' </summary>
  <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
  Public Property DescriptionDetail As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DescriptionDetail Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.DescriptionDetail
      End If
    End Get
    Set(Value as String)
      ' A Nothing value is ignored, so a bound control that pushes Nothing cannot clear the stored
      ' text through this property.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.DescriptionDetail 
        If Me.ChangePropertyValue(ItemModel.DescriptionDetail, Value, "DescriptionDetail") Then
          RaisePropertyChanged("DescriptionDetail")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed DescriptionDetail with the default caption
  ''' Description Detail.
  ''' </summary>
  Public ReadOnly Property DescriptionDetail_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("DescriptionDetail", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' In Fill view mode AutoHideUnused hides an empty or Nothing description; in other view modes it
  ''' shows it.
  ''' </summary>
  Public ReadOnly Property DescriptionDetail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DescriptionDetail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If DescriptionDetail = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property DescriptionDetail_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("DescriptionDetail")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Integer duration. With no model the getter's Nothing converts to 0, which is also the value
  ''' Duration_Visible treats as unused.
  ''' </summary>
  <VSEditor("tblServiceRequest", "Duration")>
  Public Property Duration As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.Duration
      End If
    End Get
    Set(Value as Integer)
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Integer = ItemModel.Duration 
        ' A notice for Duration is raised on change; Duration_Visible, which depends on whether
        ' the value is 0, is not re-announced here.
        If Me.ChangePropertyValue(ItemModel.Duration, Value, "Duration") Then
          RaisePropertyChanged("Duration")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed Duration with the default caption
  ''' Duration.
  ''' </summary>
  Public ReadOnly Property Duration_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("Duration", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("Duration", "Duration")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Example: AutoHideUnused with ViewMode Fill and Duration 0 returns False, and a Duration of 5
  ''' returns True. A row with no model reads 0 and is hidden. Negative values are not 0, so they
  ''' stay shown.
  ''' </summary>
  Public ReadOnly Property Duration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Duration")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If Duration = 0 THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property Duration_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("Duration")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Frequency as a Byte, 0 to 255. The meaning of its numbers is not defined in this class.
  ''' </summary>
  <VSEditor("tblProspectusItem", "Frequency")>
  Public Property Frequency As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.Frequency
      End If
    End Get
    Set(Value as Byte)
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Byte = ItemModel.Frequency 
        If Me.ChangePropertyValue(ItemModel.Frequency, Value, "Frequency") Then
          RaisePropertyChanged("Frequency")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed Frequency with the default caption
  ''' Frequency.
  ''' </summary>
  Public ReadOnly Property Frequency_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("Frequency", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused in every view mode; a 0 is not treated as unused.
  ''' </summary>
  Public ReadOnly Property Frequency_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Frequency")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' Unlike most tooltips here, an empty user tooltip falls back to the language string keyed
  ''' Frequency_ToolTip with an empty default, so a language-table entry under that key is shown
  ''' when no user tooltip exists.
  ''' </summary>
  Public ReadOnly Property Frequency_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("Frequency")
      If ReturnValue = "" Then
        returnValue = XperiosLanguage.GetLanguageString("Frequency_ToolTip", "")
      End If      
      Return returnValue
    End Get
  End Property
  
  ''' <summary>
  ''' Display text for FromDate. A user formatter from UserGetFormattedValue takes priority.
  ''' Otherwise a set date is formatted as a two-digit day, an abbreviated month name and a
  ''' two-digit year, and an unset date gives an empty string.
  ''' </summary>
  Public ReadOnly Property FromDate_Formatted As String
    Get
      Dim returnValue as String = ""
      ' When the hook returns True, whatever returnValue holds after the call is returned, even if
      ' it is empty.
      If Not UserGetFormattedValue("FromDate", ReturnValue) Then
        If FromDate.HasValue Then
          ' Uses CurrentUICulture, so the month abbreviation follows the UI language. Because the
          ' year is cut to two digits, dates a century apart give the same text.
          ReturnValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
        End If
      End If
      Return returnValue  
    End Get
  End Property
  
  ''' <summary>
  ''' Nullable date. No model, or a model value without HasValue, gives Nothing, and the setter
  ''' accepts Nothing to clear it.
  ''' </summary>
  <VSEditor("tblServiceRequest", "FromDate")>
  Public Property FromDate As DateTime?
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design-mode sample is a fixed date, so FromDate_Formatted and FromDate_Visible have
        ' a value to show on a designer surface.
        Return CDate("01-Jan-2000") 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        If ItemModel.FromDate.HasValue = False Then
          Return Nothing
        Else
          Return ItemModel.FromDate
        End If
      End If
    End Get
    Set(Value as DateTime?)
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As DateTime? = ItemModel.FromDate 
        ' This is the only setter in the class that announces a second name: FromDate_Formatted is
        ' derived from FromDate, and without that notice a bound formatted display would keep
        ' showing the old date.
        If Me.ChangePropertyValue(ItemModel.FromDate, Value, "FromDate") Then
          RaisePropertyChanged("FromDate")
          RaisePropertyChanged("FromDate_Formatted")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed FromDate with the default caption From
  ''' Date.
  ''' </summary>
  Public ReadOnly Property FromDate_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("FromDate", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("FromDate", "From Date")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' In Fill view mode AutoHideUnused hides the field when FromDate has no value, including when no
  ''' model is loaded.
  ''' </summary>
  Public ReadOnly Property FromDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FromDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If FromDate.HasValue = False THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property FromDate_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("FromDate")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Nullable prospectus key, tagged for the prospectus table by its editor attribute; it follows
  ''' the same nullable pattern as ContactID.
  ''' </summary>
  <VSEditor("tblProspectus", "Prospectus")>
  Public Property Prospectus As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        If ItemModel.Prospectus.HasValue = False Then
          Return Nothing
        Else
          Return ItemModel.Prospectus
        End If
      End If
    End Get
    Set(Value as Guid?)
      ' Nothing is accepted and passed on, so the key can be cleared.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Guid? = ItemModel.Prospectus 
        If Me.ChangePropertyValue(ItemModel.Prospectus, Value, "Prospectus") Then
          RaisePropertyChanged("Prospectus")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' The default caption Prospectus is shared with ProspectusDsc under a different lookup key.
  ''' </summary>
  Public ReadOnly Property Prospectus_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("Prospectus", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' In Fill view mode AutoHideUnused hides the field when Prospectus has no value.
  ''' </summary>
  Public ReadOnly Property Prospectus_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Prospectus")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If Prospectus.HasValue = False THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property Prospectus_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("Prospectus")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Prospectus description text, with a maximum length of 100 declared in its editor attribute and
  ''' not checked here.
  ''' </summary>
  <VSEditor("tblProspectus", "ProspectusDsc", MaxLength:=100)>
  Public Property ProspectusDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ProspectusDsc Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ProspectusDsc
      End If
    End Get
    Set(Value as String)
      ' A Nothing value is skipped; any non-Nothing text, including an empty one, reaches
      ' ChangePropertyValue.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.ProspectusDsc 
        If Me.ChangePropertyValue(ItemModel.ProspectusDsc, Value, "ProspectusDsc") Then
          RaisePropertyChanged("ProspectusDsc")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' The default caption Prospectus is the same as the Prospectus key property's; only the key
  ''' ProspectusDsc differs.
  ''' </summary>
  Public ReadOnly Property ProspectusDsc_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("ProspectusDsc", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("ProspectusDsc", "Prospectus")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' In Fill view mode AutoHideUnused hides an empty or Nothing description.
  ''' </summary>
  Public ReadOnly Property ProspectusDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ProspectusDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If ProspectusDsc = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property ProspectusDsc_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("ProspectusDsc")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Non-nullable prospectus item key. A missing model yields the Guid default, and the setter has
  ''' no way to clear it to Nothing.
  ''' </summary>
  <VSEditor("tblProspectusItem", "ProspectusItem")>
  Public Property ProspectusItem As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ProspectusItem
      End If
    End Get
    Set(Value as Guid)
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Guid = ItemModel.ProspectusItem 
        If Me.ChangePropertyValue(ItemModel.ProspectusItem, Value, "ProspectusItem") Then
          RaisePropertyChanged("ProspectusItem")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed ProspectusItem with the default caption
  ''' Prospectus Item.
  ''' </summary>
  Public ReadOnly Property ProspectusItem_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("ProspectusItem", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused in every view mode.
  ''' </summary>
  Public ReadOnly Property ProspectusItem_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ProspectusItem")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property ProspectusItem_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("ProspectusItem")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Integer quantity. With no model the getter's Nothing converts to 0, which Quantity_Visible
  ''' treats as unused.
  ''' </summary>
  <VSEditor("tblServiceRequest", "Quantity")>
  Public Property Quantity As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.Quantity
      End If
    End Get
    Set(Value as Integer)
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Integer = ItemModel.Quantity 
        If Me.ChangePropertyValue(ItemModel.Quantity, Value, "Quantity") Then
          RaisePropertyChanged("Quantity")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed Quantity with the default caption
  ''' Quantity.
  ''' </summary>
  Public ReadOnly Property Quantity_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("Quantity", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Example: AutoHideUnused with ViewMode Fill hides a Quantity of 0 and shows a Quantity of 3;
  ''' outside Fill view mode both are shown.
  ''' </summary>
  Public ReadOnly Property Quantity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Quantity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If Quantity = 0 THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' Like Frequency and ServiceType, an empty user tooltip falls back to the language string keyed
  ''' Quantity_ToolTip with an empty default.
  ''' </summary>
  Public ReadOnly Property Quantity_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("Quantity")
      If ReturnValue = "" Then
        returnValue = XperiosLanguage.GetLanguageString("Quantity_ToolTip", "")
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Non-nullable service request key; a missing model yields the Guid default.
  ''' </summary>
  <VSEditor("tblServiceRequest", "ServiceRequest")>
  Public Property ServiceRequest As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ServiceRequest
      End If
    End Get
    Set(Value as Guid)
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Guid = ItemModel.ServiceRequest 
        If Me.ChangePropertyValue(ItemModel.ServiceRequest, Value, "ServiceRequest") Then
          RaisePropertyChanged("ServiceRequest")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed ServiceRequest with the default caption
  ''' Service Request.
  ''' </summary>
  Public ReadOnly Property ServiceRequest_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("ServiceRequest", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("ServiceRequest", "Service Request")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused in every view mode.
  ''' </summary>
  Public ReadOnly Property ServiceRequest_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceRequest")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property ServiceRequest_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("ServiceRequest")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Non-nullable service type key; a missing model yields the Guid default.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceType")>
  Public Property ServiceType As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ServiceType
      End If
    End Get
    Set(Value as Guid)
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Guid = ItemModel.ServiceType 
        If Me.ChangePropertyValue(ItemModel.ServiceType, Value, "ServiceType") Then
          RaisePropertyChanged("ServiceType")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed ServiceType with the default caption
  ''' Service Type.
  ''' </summary>
  Public ReadOnly Property ServiceType_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("ServiceType", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused in every view mode.
  ''' </summary>
  Public ReadOnly Property ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' Falls back to the language string keyed ServiceType_ToolTip, with an empty default, when no
  ''' user tooltip is set.
  ''' </summary>
  Public ReadOnly Property ServiceType_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("ServiceType")
      If ReturnValue = "" Then
        returnValue = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "")
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Byte option code, 0 to 255, tagged for the service type table. Its values are passed through
  ''' unchanged and have no meaning assigned in this class.
  ''' </summary>
  <VSEditor("tblServiceType", "StartDateOption")>
  Public Property StartDateOption As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.StartDateOption
      End If
    End Get
    Set(Value as Byte)
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Byte = ItemModel.StartDateOption 
        If Me.ChangePropertyValue(ItemModel.StartDateOption, Value, "StartDateOption") Then
          RaisePropertyChanged("StartDateOption")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed StartDateOption with the default caption
  ''' Start Date Option.
  ''' </summary>
  Public ReadOnly Property StartDateOption_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("StartDateOption", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused in every view mode; a 0 code is not treated as unused.
  ''' </summary>
  Public ReadOnly Property StartDateOption_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDateOption")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property StartDateOption_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("StartDateOption")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Nullable teacher key. No model or no value gives Nothing, and the setter accepts Nothing to
  ''' clear it.
  ''' </summary>
  <VSEditor("tblProspectusItem", "TeacherID")>
  Public Property TeacherID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        If ItemModel.TeacherID.HasValue = False Then
          Return Nothing
        Else
          Return ItemModel.TeacherID
        End If
      End If
    End Get
    Set(Value as Guid?)
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Guid? = ItemModel.TeacherID 
        If Me.ChangePropertyValue(ItemModel.TeacherID, Value, "TeacherID") Then
          RaisePropertyChanged("TeacherID")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TeacherID with the default caption Teacher
  ''' ID.
  ''' </summary>
  Public ReadOnly Property TeacherID_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TeacherID", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' In Fill view mode AutoHideUnused hides the field when TeacherID has no value.
  ''' </summary>
  Public ReadOnly Property TeacherID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If TeacherID.HasValue = False THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property TeacherID_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("TeacherID")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' First of six parallel term caption texts, TermDsc1 to TermDsc6, each with a maximum length of
  ''' 50 declared in its editor attribute and each backed by its own model field.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "TermDsc1", MaxLength:=50)>
  Public Property TermDsc1 As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' All six term captions return the same design-mode sample, so they look identical on a
        ' designer surface.
        Return "(AcademicYearTermDsc Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermDsc1
      End If
    End Get
    Set(Value as String)
      ' A Nothing caption is ignored; an empty caption is written.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.TermDsc1 
        If Me.ChangePropertyValue(ItemModel.TermDsc1, Value, "TermDsc1") Then
          RaisePropertyChanged("TermDsc1")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermDsc1 with the default caption Term Dsc
  ''' 1.
  ''' </summary>
  Public ReadOnly Property TermDsc1_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermDsc1", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermDsc1", "Term Dsc 1")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' In Fill view mode AutoHideUnused hides an empty or Nothing caption, so unused term columns
  ''' drop out of a filled view.
  ''' </summary>
  Public ReadOnly Property TermDsc1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermDsc1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If TermDsc1 = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' The tooltip key is AcademicYearTermDsc, not TermDsc1. All six term captions read this one key,
  ''' so a single user tooltip applies to every term column.
  ''' </summary>
  Public ReadOnly Property TermDsc1_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("AcademicYearTermDsc")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Second term caption, handled exactly like TermDsc1 but backed by its own model field.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "TermDsc2", MaxLength:=50)>
  Public Property TermDsc2 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AcademicYearTermDsc Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermDsc2
      End If
    End Get
    Set(Value as String)
      ' A Nothing value is skipped without touching the model.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.TermDsc2 
        If Me.ChangePropertyValue(ItemModel.TermDsc2, Value, "TermDsc2") Then
          RaisePropertyChanged("TermDsc2")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermDsc2 with the default caption Term Dsc
  ''' 2.
  ''' </summary>
  Public ReadOnly Property TermDsc2_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermDsc2", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermDsc2", "Term Dsc 2")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Hidden under AutoHideUnused in Fill view mode when empty or Nothing.
  ''' </summary>
  Public ReadOnly Property TermDsc2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermDsc2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If TermDsc2 = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' Shares the AcademicYearTermDsc tooltip key with the other five term captions.
  ''' </summary>
  Public ReadOnly Property TermDsc2_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("AcademicYearTermDsc")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Third term caption, with the same 50-character attribute limit, not checked here.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "TermDsc3", MaxLength:=50)>
  Public Property TermDsc3 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AcademicYearTermDsc Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermDsc3
      End If
    End Get
    Set(Value as String)
      ' A Nothing value is skipped.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.TermDsc3 
        If Me.ChangePropertyValue(ItemModel.TermDsc3, Value, "TermDsc3") Then
          RaisePropertyChanged("TermDsc3")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermDsc3 with the default caption Term Dsc
  ''' 3.
  ''' </summary>
  Public ReadOnly Property TermDsc3_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermDsc3", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermDsc3", "Term Dsc 3")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Hidden under AutoHideUnused in Fill view mode when empty or Nothing.
  ''' </summary>
  Public ReadOnly Property TermDsc3_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermDsc3")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If TermDsc3 = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' Shares the AcademicYearTermDsc tooltip key.
  ''' </summary>
  Public ReadOnly Property TermDsc3_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("AcademicYearTermDsc")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Fourth term caption, backed by the model's TermDsc4.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "TermDsc4", MaxLength:=50)>
  Public Property TermDsc4 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AcademicYearTermDsc Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermDsc4
      End If
    End Get
    Set(Value as String)
      ' A Nothing value is skipped.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.TermDsc4 
        If Me.ChangePropertyValue(ItemModel.TermDsc4, Value, "TermDsc4") Then
          RaisePropertyChanged("TermDsc4")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermDsc4 with the default caption Term Dsc
  ''' 4.
  ''' </summary>
  Public ReadOnly Property TermDsc4_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermDsc4", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermDsc4", "Term Dsc 4")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Hidden under AutoHideUnused in Fill view mode when empty or Nothing.
  ''' </summary>
  Public ReadOnly Property TermDsc4_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermDsc4")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If TermDsc4 = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' Shares the AcademicYearTermDsc tooltip key.
  ''' </summary>
  Public ReadOnly Property TermDsc4_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("AcademicYearTermDsc")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Fifth term caption, backed by the model's TermDsc5.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "TermDsc5", MaxLength:=50)>
  Public Property TermDsc5 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AcademicYearTermDsc Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermDsc5
      End If
    End Get
    Set(Value as String)
      ' A Nothing value is skipped.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.TermDsc5 
        If Me.ChangePropertyValue(ItemModel.TermDsc5, Value, "TermDsc5") Then
          RaisePropertyChanged("TermDsc5")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermDsc5 with the default caption Term Dsc
  ''' 5.
  ''' </summary>
  Public ReadOnly Property TermDsc5_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermDsc5", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermDsc5", "Term Dsc 5")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Hidden under AutoHideUnused in Fill view mode when empty or Nothing.
  ''' </summary>
  Public ReadOnly Property TermDsc5_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermDsc5")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If TermDsc5 = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' Shares the AcademicYearTermDsc tooltip key.
  ''' </summary>
  Public ReadOnly Property TermDsc5_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("AcademicYearTermDsc")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Sixth and last term caption, backed by the model's TermDsc6.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "TermDsc6", MaxLength:=50)>
  Public Property TermDsc6 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AcademicYearTermDsc Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermDsc6
      End If
    End Get
    Set(Value as String)
      ' A Nothing value is skipped.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.TermDsc6 
        If Me.ChangePropertyValue(ItemModel.TermDsc6, Value, "TermDsc6") Then
          RaisePropertyChanged("TermDsc6")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermDsc6 with the default caption Term Dsc
  ''' 6.
  ''' </summary>
  Public ReadOnly Property TermDsc6_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermDsc6", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermDsc6", "Term Dsc 6")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Hidden under AutoHideUnused in Fill view mode when empty or Nothing.
  ''' </summary>
  Public ReadOnly Property TermDsc6_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermDsc6")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If TermDsc6 = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' Shares the AcademicYearTermDsc tooltip key.
  ''' </summary>
  Public ReadOnly Property TermDsc6_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("AcademicYearTermDsc")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' First of six Boolean term flags, TermRequired1 to TermRequired6. With no model the getter's
  ''' Nothing converts to False, the same value design mode returns, so a missing model and an unset
  ''' flag read alike. Nothing in this class links a flag to the TermDsc caption with the same
  ''' number.
  ''' </summary>
  <VSEditor("tblServiceRequest", "TermRequired1")>
  Public Property TermRequired1 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermRequired1
      End If
    End Get
    Set(Value as Boolean)
      ' Both True and False are passed on; only a missing model stops the write.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Boolean = ItemModel.TermRequired1 
        If Me.ChangePropertyValue(ItemModel.TermRequired1, Value, "TermRequired1") Then
          RaisePropertyChanged("TermRequired1")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermRequired1 with the default caption
  ''' Term Required 1.
  ''' </summary>
  Public ReadOnly Property TermRequired1_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermRequired1", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermRequired1", "Term Required 1")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused in every view mode; False is not treated as unused.
  ''' </summary>
  Public ReadOnly Property TermRequired1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermRequired1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only, under its own key rather than a shared one.
  ''' </summary>
  Public ReadOnly Property TermRequired1_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("TermRequired1")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Second term flag; it reads False with no model.
  ''' </summary>
  <VSEditor("tblServiceRequest", "TermRequired2")>
  Public Property TermRequired2 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermRequired2
      End If
    End Get
    Set(Value as Boolean)
      ' A missing model drops the write.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Boolean = ItemModel.TermRequired2 
        If Me.ChangePropertyValue(ItemModel.TermRequired2, Value, "TermRequired2") Then
          RaisePropertyChanged("TermRequired2")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermRequired2 with the default caption
  ''' Term Required 2.
  ''' </summary>
  Public ReadOnly Property TermRequired2_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermRequired2", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermRequired2", "Term Required 2")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused in every view mode.
  ''' </summary>
  Public ReadOnly Property TermRequired2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermRequired2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property TermRequired2_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("TermRequired2")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Third term flag; it reads False with no model.
  ''' </summary>
  <VSEditor("tblServiceRequest", "TermRequired3")>
  Public Property TermRequired3 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermRequired3
      End If
    End Get
    Set(Value as Boolean)
      ' A missing model drops the write.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Boolean = ItemModel.TermRequired3 
        If Me.ChangePropertyValue(ItemModel.TermRequired3, Value, "TermRequired3") Then
          RaisePropertyChanged("TermRequired3")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermRequired3 with the default caption
  ''' Term Required 3.
  ''' </summary>
  Public ReadOnly Property TermRequired3_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermRequired3", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermRequired3", "Term Required 3")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused in every view mode.
  ''' </summary>
  Public ReadOnly Property TermRequired3_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermRequired3")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property TermRequired3_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("TermRequired3")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Fourth term flag; it reads False with no model.
  ''' </summary>
  <VSEditor("tblServiceRequest", "TermRequired4")>
  Public Property TermRequired4 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermRequired4
      End If
    End Get
    Set(Value as Boolean)
      ' A missing model drops the write.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Boolean = ItemModel.TermRequired4 
        If Me.ChangePropertyValue(ItemModel.TermRequired4, Value, "TermRequired4") Then
          RaisePropertyChanged("TermRequired4")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermRequired4 with the default caption
  ''' Term Required 4.
  ''' </summary>
  Public ReadOnly Property TermRequired4_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermRequired4", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermRequired4", "Term Required 4")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused in every view mode.
  ''' </summary>
  Public ReadOnly Property TermRequired4_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermRequired4")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property TermRequired4_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("TermRequired4")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Fifth term flag; it reads False with no model.
  ''' </summary>
  <VSEditor("tblServiceRequest", "TermRequired5")>
  Public Property TermRequired5 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermRequired5
      End If
    End Get
    Set(Value as Boolean)
      ' A missing model drops the write.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Boolean = ItemModel.TermRequired5 
        If Me.ChangePropertyValue(ItemModel.TermRequired5, Value, "TermRequired5") Then
          RaisePropertyChanged("TermRequired5")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermRequired5 with the default caption
  ''' Term Required 5.
  ''' </summary>
  Public ReadOnly Property TermRequired5_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermRequired5", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermRequired5", "Term Required 5")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused in every view mode.
  ''' </summary>
  Public ReadOnly Property TermRequired5_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermRequired5")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property TermRequired5_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("TermRequired5")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Sixth term flag; it reads False with no model.
  ''' </summary>
  <VSEditor("tblServiceRequest", "TermRequired6")>
  Public Property TermRequired6 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.TermRequired6
      End If
    End Get
    Set(Value as Boolean)
      ' A missing model drops the write.
      If ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As Boolean = ItemModel.TermRequired6 
        If Me.ChangePropertyValue(ItemModel.TermRequired6, Value, "TermRequired6") Then
          RaisePropertyChanged("TermRequired6")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed TermRequired6 with the default caption
  ''' Term Required 6.
  ''' </summary>
  Public ReadOnly Property TermRequired6_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("TermRequired6", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("TermRequired6", "Term Required 6")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Shown under AutoHideUnused in every view mode.
  ''' </summary>
  Public ReadOnly Property TermRequired6_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TermRequired6")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property TermRequired6_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("TermRequired6")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property
  
  
  ''' <summary>
  ''' Title text, with a maximum length of 200 declared in its editor attribute. Unlike the other
  ''' fields, the attribute names no source table.
  ''' </summary>
  <VSEditor("", "Title", MaxLength:=200)>
  Public Property Title As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Title Value)" 
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.Title
      End If
    End Get
    Set(Value as String)
      ' A Nothing title is ignored; the stored title stays and no notice is raised.
      If Value Is Nothing Then
      ElseIf ItemModel Is Nothing Then
        Return
      Else
        Dim Curr As String = ItemModel.Title 
        If Me.ChangePropertyValue(ItemModel.Title, Value, "Title") Then
          RaisePropertyChanged("Title")
        End If
      End If
    End Set
  End Property
  
  ''' <summary>
  ''' User override first, then the language string keyed Title with the default caption Title.
  ''' </summary>
  Public ReadOnly Property Title_Label As String 
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("Title", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("Title", "Title")
      End If 
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' In Fill view mode AutoHideUnused hides an empty or Nothing title; a row with no model
  ''' therefore hides it too.
  ''' </summary>
  Public ReadOnly Property Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideUnused
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Fill Then
            If Title = "" THen
              Return False
            End If
          End If
          Return True

      End Select
      Return False

    End Get
  End Property  
  
  ''' <summary>
  ''' User tooltip only.
  ''' </summary>
  Public ReadOnly Property Title_ToolTip As String 
    Get
      Dim returnValue as String = UserDefinedToolTip("Title")
      If ReturnValue = "" Then
        returnValue = ""
      End If      
      Return returnValue
    End Get
  End Property


   ''' <summary>
   ''' Passes through to the parent collection's updateable view model. It returns Nothing when the
   ''' item has no parent collection, so callers must handle a detached item.
   ''' </summary>
   Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
     Get
       If Me.ParentCollection Is Nothing Then
         Return Nothing
       Else
         Return Me.ParentCollection.ParentUpdateableViewModel
       End If
     End Get
   End Property


   ''' <summary>
   ''' Passes through to the parent collection's container view model, with the same Nothing result
   ''' when no parent collection is set.
   ''' </summary>
   Public ReadOnly Property ParentContainerViewModel as IContainerViewModel
     Get
       If Me.ParentCollection Is Nothing Then
         Return Nothing
       Else
         Return Me.ParentCollection.ParentContainerViewModel
       End If
     End Get
   End Property


End Class
