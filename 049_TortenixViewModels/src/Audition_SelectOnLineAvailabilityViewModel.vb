' Wraps an Audition_SelectOnLineAvailabilityModel record so it can be bound to a form. Each stored
' field is exposed as a property with _Label, _Visible and _ToolTip companions, and Cost and the
' two dates also get _Formatted text. Getters read through ItemModel. Setters push the new value
' through ChangePropertyValue, raise change notifications, mark the model, this item and (when
' attached) the parent collection as modified, and then pass the old value to PropertyModified.
' Labels, visibility, tooltips, formatting and form size each ask a User* hook first and use
' built-in defaults only when the hook supplies nothing. The constructor links the item to its
' collection, can add it to the collection's vmList, and then sets the tab index, type text and
' toolbar.
Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' Me.Attached, Me.Modified, ItemModelBase, ViewMode and the User* hooks used throughout come from
''' the base class hierarchy and are not declared here.
''' </summary>
Public Class Audition_SelectOnLineAvailabilityViewModel
  Inherits ListItemBaseViewModel

#Region "Parent Collection (Mandatory)"
  ''' <summary>
  ''' The constructor sets this only outside design mode, so in design mode it stays Nothing.
  ''' Setters touch it only when Attached is True.
  ''' </summary>
  Public Property ParentCollection As Audition_SelectOnLineAvailabilityViewModelCollection
#End Region

#Region "ItemModel Property (Mandatory)"
  Public Property ItemModel As Audition_SelectOnLineAvailabilityModel
    Get
      ' The typed property has no storage of its own; getter and setter share ItemModelBase.
      ' DirectCast throws InvalidCastException if that slot holds another model type, and a
      ' Nothing slot comes back as Nothing.
      Return DirectCast(ItemModelBase, Audition_SelectOnLineAvailabilityModel)
    End Get
    Set(value As Audition_SelectOnLineAvailabilityModel)
      ItemModelBase = value
    End Set
  End Property
#End Region

#Region "Property: Audition"
  <VSEditor("tblAudition", "Audition")>
  Public Property Audition As Guid
    Get
      ' At design time the getter returns a fixed placeholder without touching ItemModel, so a
      ' designer can render the item without a model.
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      If ItemModel Is Nothing = False Then
        Return ItemModel.Audition
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' The old value is read first so that PropertyModified at the end receives the value from
      ' before the change.
      Dim oOldValue As Guid = ItemModel.Audition
      ' The notification fires only when ChangePropertyValue returns True. The modified
      ' bookkeeping below runs either way, so assigning the same value still marks the record as
      ' modified.
      If ChangePropertyValue(ItemModel.Audition, value, "Audition") = True Then
        RaisePropertyChanged("Audition")
      End If

      ItemModel.MarkAsModified()
      ' Only attached items raise the parent collection's Modified flag. An item built with Attach
      ' False changes only its own flag.
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      ' By the time PropertyModified runs, the model, the item and (if attached) the collection
      ' are already marked modified.
      PropertyModified("Audition", oOldValue, True)
    End Set
  End Property
  Public ReadOnly Property Audition_Label As String
    Get
      Dim result As String = ""
      ' UserGetLabelDsc gets the first chance to fill result. Only when it returns False does
      ' EnsembleViewModel.GetTextString get called, with the field key and a default caption.
      If Not UserGetLabelDsc("Audition", result) Then
        result = EnsembleViewModel.GetTextString("Audition", "Audition")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property Audition_Visible As Boolean
    Get
      ' Visibility resolves in three tiers: the user hook can force Hide or Display, Default falls
      ' to the built-in rule, and any other value reaches the Return False after the Select.
      Select Case UserCodeCheckVisibility("Audition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Display
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Under Default this field is shown in every view mode, Details included.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
            Return True
          Else
            Return True
          End If
      End Select
      ' Reached only when the hook returns a value that none of the three Case branches match.
      Return False
    End Get
  End Property

  Public ReadOnly Property Audition_ToolTip As String
    Get
      ' An empty string from UserDefinedToolTip counts as no override. VB's = treats Nothing as
      ' equal to "", so a Nothing result also falls back to the "Enter ..." text.
      Dim result As String = Me.UserDefinedToolTip("Audition")
      If result = "" Then result = "Enter Audition"
      Return result
    End Get
  End Property
#End Region

#Region "Property: AuditionDsc"
  <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
  Public Property AuditionDsc As String
    Get
      If isDesignMode Then Return "(AuditionDsc Value)"

      If ItemModel Is Nothing = False Then
        Return ItemModel.AuditionDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' String setters ignore Nothing entirely: no change, no notification and no modified flag.
      ' An empty string is still stored and still marks the record modified.
      If value Is Nothing = False Then
        Dim oOldValue As String = ItemModel.AuditionDsc
        If ChangePropertyValue(ItemModel.AuditionDsc, value, "AuditionDsc") = True Then
          RaisePropertyChanged("AuditionDsc")
        End If

        ItemModel.MarkAsModified()
        If Me.Attached = True Then Me.ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("AuditionDsc", oOldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property AuditionDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AuditionDsc", result) Then
        result = EnsembleViewModel.GetTextString("AuditionDsc", "Audition")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property AuditionDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Display
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
            ' In Details view an empty description hides the field. Because VB treats Nothing as
            ' "", a missing model (the getter returns Nothing) hides it too.
            If AuditionDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property AuditionDsc_ToolTip As String
    Get
      Dim result As String = Me.UserDefinedToolTip("AuditionDsc")
      If result = "" Then result = "Enter AuditionDsc"
      Return result
    End Get
  End Property
#End Region

#Region "Property: Cost"

  ''' <summary>
  ''' The hook wins first. Otherwise the "c" format uses the current culture, e.g. Cost 1234.5 under
  ''' en-US gives "$1,234.50".
  ''' </summary>
  Public ReadOnly Property Cost_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("Cost", result) Then
        result = String.Format("{0:c}", Cost)
      End If
      Return result
    End Get
  End Property

  <VSEditor("tblAudition", "Cost")>
  Public Property Cost As Decimal
    Get
      If isDesignMode Then Return 1

      If ItemModel Is Nothing = False Then
        Return ItemModel.Cost
      Else
        ' Return Nothing from a Decimal getter yields 0, so with no model Cost reads 0 and
        ' Cost_Visible hides it in Details view.
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      Dim oOldValue As Decimal = ItemModel.Cost
      If ChangePropertyValue(ItemModel.Cost, value, "Cost") = True Then
        ' Cost_Formatted is derived from Cost, so both notifications are raised to keep bound
        ' formatted text in step with the value.
        RaisePropertyChanged("Cost")
        RaisePropertyChanged("Cost_Formatted")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("Cost", oOldValue, True)
    End Set
  End Property
  Public ReadOnly Property Cost_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Cost", result) Then
        result = EnsembleViewModel.GetTextString("Cost", "Cost")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property Cost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Cost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Display
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
            ' A zero cost is hidden in Details view: Cost 0 gives False, Cost 0.01 gives True.
            If Cost = 0 Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Cost_ToolTip As String
    Get
      Dim result As String = Me.UserDefinedToolTip("Cost")
      If result = "" Then result = "Enter Cost"
      Return result
    End Get
  End Property
#End Region

#Region "Property: FullDsc"
  ''' <summary>
  ''' MaxLength in the VSEditor attribute is metadata only. The setter below neither truncates nor
  ''' rejects longer text, and the same holds for AuditionDsc and AuditionCode.
  ''' </summary>
  <VSEditor("tblAudition", "FullDsc", MaxLength:=10000)>
  Public Property FullDsc As String
    Get
      If isDesignMode Then Return "(FullDsc Value)"

      If ItemModel Is Nothing = False Then
        Return ItemModel.FullDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value Is Nothing = False Then
        Dim oOldValue As String = ItemModel.FullDsc
        If ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") = True Then
          RaisePropertyChanged("FullDsc")
        End If

        ItemModel.MarkAsModified()
        If Me.Attached = True Then Me.ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("FullDsc", oOldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property FullDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("FullDsc", result) Then
        result = EnsembleViewModel.GetTextString("FullDsc", "Full")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property FullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Display
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
            If FullDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property FullDsc_ToolTip As String
    Get
      Dim result As String = Me.UserDefinedToolTip("FullDsc")
      If result = "" Then result = "Enter FullDsc"
      Return result
    End Get
  End Property
#End Region

#Region "Property: AgeFrom"
  ''' <summary>
  ''' Byte holds 0 to 255. Under Option Strict a wider number must be converted explicitly before
  ''' assignment, and CByte on an out-of-range value throws OverflowException before this setter
  ''' runs.
  ''' </summary>
  <VSEditor("tblAudition", "AgeFrom")>
  Public Property AgeFrom As Byte
    Get
      If isDesignMode Then Return 1

      If ItemModel Is Nothing = False Then
        Return ItemModel.AgeFrom
      Else
        ' With no model, Nothing becomes 0 for a Byte.
        Return Nothing
      End If
    End Get
    Set(value As Byte)
      ' Each age bound is stored independently; nothing here compares AgeFrom with AgeTo.
      Dim oOldValue As Byte = ItemModel.AgeFrom
      If ChangePropertyValue(ItemModel.AgeFrom, value, "AgeFrom") = True Then
        RaisePropertyChanged("AgeFrom")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("AgeFrom", oOldValue, True)
    End Set
  End Property
  Public ReadOnly Property AgeFrom_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AgeFrom", result) Then
        result = EnsembleViewModel.GetTextString("AgeFrom", "Age From")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property AgeFrom_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AgeFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Display
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Unlike Cost, an age of 0 does not hide this field in Details view.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property AgeFrom_ToolTip As String
    Get
      Dim result As String = Me.UserDefinedToolTip("AgeFrom")
      If result = "" Then result = "Enter AgeFrom"
      Return result
    End Get
  End Property
#End Region

#Region "Property: AgeTo"
  <VSEditor("tblAudition", "AgeTo")>
  Public Property AgeTo As Byte
    Get
      If isDesignMode Then Return 1

      If ItemModel Is Nothing = False Then
        Return ItemModel.AgeTo
      Else
        Return Nothing
      End If
    End Get
    Set(value As Byte)
      ' As with AgeFrom, the value is stored without any check against the other bound.
      Dim oOldValue As Byte = ItemModel.AgeTo
      If ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo") = True Then
        RaisePropertyChanged("AgeTo")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("AgeTo", oOldValue, True)
    End Set
  End Property
  Public ReadOnly Property AgeTo_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AgeTo", result) Then
        result = EnsembleViewModel.GetTextString("AgeTo", "Age To")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property AgeTo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AgeTo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Display
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property AgeTo_ToolTip As String
    Get
      Dim result As String = Me.UserDefinedToolTip("AgeTo")
      If result = "" Then result = "Enter AgeTo"
      Return result
    End Get
  End Property
#End Region

#Region "Property: StartDate"

  Public ReadOnly Property StartDate_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("StartDate", result) Then
        ' Uses CurrentUICulture rather than CurrentCulture, so month abbreviations follow the UI
        ' language. For example, 1 Jan 2000 under an English UI culture gives "01-Jan-00".
        result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
      End If
      Return result
    End Get
  End Property

  <VSEditor("tblAudition", "StartDate")>
  Public Property StartDate As Date
    Get
      ' CDate parses this literal using the current culture's date rules.
      If isDesignMode Then Return CDate("01-Jan-2000")

      If ItemModel Is Nothing = False Then
        Return ItemModel.StartDate
      Else
        ' With no model, Nothing becomes Date.MinValue, which StartDate_Visible treats as unset.
        Return Nothing
      End If
    End Get
    Set(value As Date)
      Dim oOldValue As Date = ItemModel.StartDate
      If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") = True Then
        RaisePropertyChanged("StartDate")
        ' StartDate_Formatted depends on StartDate, so it is notified alongside it.
        RaisePropertyChanged("StartDate_Formatted")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("StartDate", oOldValue, True)
    End Set
  End Property
  Public ReadOnly Property StartDate_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("StartDate", result) Then
        result = EnsembleViewModel.GetTextString("StartDate", "Start Date")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Display
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
            ' Comparing a Date to Nothing tests against Date.MinValue (1 Jan 0001), so an unset
            ' date hides the field in Details view.
            If StartDate = Nothing Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property StartDate_ToolTip As String
    Get
      Dim result As String = Me.UserDefinedToolTip("StartDate")
      If result = "" Then result = "Enter StartDate"
      Return result
    End Get
  End Property
#End Region

#Region "Property: EndDate"

  Public ReadOnly Property EndDate_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("EndDate", result) Then
        ' Uses the same dd-MMM-yy pattern and CurrentUICulture as StartDate_Formatted, so both
        ' dates render alike.
        result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
      End If
      Return result
    End Get
  End Property

  <VSEditor("tblAudition", "EndDate")>
  Public Property EndDate As Date
    Get
      If isDesignMode Then Return CDate("01-Jan-2000")

      If ItemModel Is Nothing = False Then
        Return ItemModel.EndDate
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date)
      ' The end date is stored without any comparison to StartDate.
      Dim oOldValue As Date = ItemModel.EndDate
      If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") = True Then
        RaisePropertyChanged("EndDate")
        RaisePropertyChanged("EndDate_Formatted")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("EndDate", oOldValue, True)
    End Set
  End Property
  Public ReadOnly Property EndDate_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EndDate", result) Then
        result = EnsembleViewModel.GetTextString("EndDate", "End Date")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property EndDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EndDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Display
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
            ' Same Date.MinValue test as StartDate: an unset end date is hidden in Details view.
            If EndDate = Nothing Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property EndDate_ToolTip As String
    Get
      Dim result As String = Me.UserDefinedToolTip("EndDate")
      If result = "" Then result = "Enter EndDate"
      Return result
    End Get
  End Property
#End Region

#Region "Property: AuditionCode"
  <VSEditor("tblAudition", "AuditionCode", MaxLength:=30)>
  Public Property AuditionCode As String
    Get
      If isDesignMode Then Return "(AuditionCode Value)"

      If ItemModel Is Nothing = False Then
        Return ItemModel.AuditionCode
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value Is Nothing = False Then
        Dim oOldValue As String = ItemModel.AuditionCode
        If ChangePropertyValue(ItemModel.AuditionCode, value, "AuditionCode") = True Then
          RaisePropertyChanged("AuditionCode")
        End If

        ItemModel.MarkAsModified()
        If Me.Attached = True Then Me.ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("AuditionCode", oOldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property AuditionCode_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AuditionCode", result) Then
        result = EnsembleViewModel.GetTextString("AuditionCode", "Audition Code")
      End If
      Return result
    End Get
  End Property
  Public ReadOnly Property AuditionCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Display
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
            ' An empty or missing code hides the field in Details view; other view modes always
            ' show it.
            If AuditionCode = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property AuditionCode_ToolTip As String
    Get
      Dim result As String = Me.UserDefinedToolTip("AuditionCode")
      If result = "" Then result = "Enter AuditionCode"
      Return result
    End Get
  End Property
#End Region

#Region "Property: ActivityLevel"
  ''' <summary>
  ''' This field is a nullable Guid. HasValue records whether a level is chosen, and both
  ''' ActivityLevel_IsChecked and ActivityLevel_Visible key off it.
  ''' </summary>
  <VSEditor("tblAudition", "ActivityLevel")>
  Public Property ActivityLevel As Guid?
    Get
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      If ItemModel Is Nothing = False Then
        ' Returns the model's Nullable as is when it has a value; otherwise Nothing, an empty
        ' Guid? whose HasValue is False.
        If ItemModel.ActivityLevel.HasValue Then
          Return ItemModel.ActivityLevel
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Assigning Nothing clears the level and still runs the full modified bookkeeping below.
      Dim oOldValue As Guid? = ItemModel.ActivityLevel
      If ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel") = True Then
        RaisePropertyChanged("ActivityLevel")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("ActivityLevel", oOldValue, True)
    End Set
  End Property
  Public ReadOnly Property ActivityLevel_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityLevel", result) Then
        result = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Checkbox view of the nullable field: the getter is True whenever a level is set.
  ''' </summary>
  Public Property ActivityLevel_IsChecked() As Boolean
    Get
      Return ActivityLevel.HasValue
    End Get
    Set(value As Boolean)
      Dim ov As Boolean = ActivityLevel.HasValue
      ' Only unchecking acts. False clears ActivityLevel through its setter, with all its
      ' notifications and modified flags. True leaves the value as it is, so the box reads checked
      ' again only once a level is assigned.
      If value = False Then
        ActivityLevel = Nothing
      End If
      ' Both notifications are raised even when the checked state does not change. _Visible is
      ' refreshed because in Details view it depends on HasValue.
      RaisePropertyChanged("ActivityLevel_IsChecked")
      RaisePropertyChanged("ActivityLevel_Visible")
      ' The old value reported here is the previous checked state, not the Guid.
      PropertyModified("ActivityLevel_IsChecked", ov, True)
    End Set
  End Property
  Public ReadOnly Property ActivityLevel_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityLevel")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Display
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
            ' In Details view an unset level hides the field; other view modes always show it.
            If ActivityLevel.HasValue = False Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ActivityLevel_ToolTip As String
    Get
      Dim result As String = Me.UserDefinedToolTip("ActivityLevel")
      If result = "" Then result = "Enter ActivityLevel"
      Return result
    End Get
  End Property
#End Region

#Region "Property: ActivitySection"
  ''' <summary>
  ''' Follows the same nullable pattern as ActivityLevel, with its own _IsChecked and _Visible
  ''' companions.
  ''' </summary>
  <VSEditor("tblAudition", "ActivitySection")>
  Public Property ActivitySection As Guid?
    Get
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      If ItemModel Is Nothing = False Then
        If ItemModel.ActivitySection.HasValue Then
          Return ItemModel.ActivitySection
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim oOldValue As Guid? = ItemModel.ActivitySection
      If ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection") = True Then
        RaisePropertyChanged("ActivitySection")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("ActivitySection", oOldValue, True)
    End Set
  End Property
  Public ReadOnly Property ActivitySection_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivitySection", result) Then
        result = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
      End If
      Return result
    End Get
  End Property

  Public Property ActivitySection_IsChecked() As Boolean
    Get
      Return ActivitySection.HasValue
    End Get
    Set(value As Boolean)
      Dim ov As Boolean = ActivitySection.HasValue
      ' Unchecking clears ActivitySection through its setter; checking leaves it unchanged until a
      ' section is assigned.
      If value = False Then
        ActivitySection = Nothing
      End If
      RaisePropertyChanged("ActivitySection_IsChecked")
      RaisePropertyChanged("ActivitySection_Visible")
      PropertyModified("ActivitySection_IsChecked", ov, True)
    End Set
  End Property
  Public ReadOnly Property ActivitySection_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivitySection")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Display
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
            ' An unset section hides the field in Details view.
            If ActivitySection.HasValue = False Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ActivitySection_ToolTip As String
    Get
      Dim result As String = Me.UserDefinedToolTip("ActivitySection")
      If result = "" Then result = "Enter ActivitySection"
      Return result
    End Get
  End Property
#End Region

  ''' <summary>
  ''' A positive hook value wins and zero or negative falls back to 800: hook 1024 gives 1024, hook
  ''' 0 gives 800. When the value is positive, the hook is called twice.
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
  ''' <summary>
  ''' Same rule as FormWidth with a fallback of 300: hook 450 gives 450, hook -1 gives 300.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 300
      End If
    End Get
  End Property

  ''' <summary>
  ''' Delegates to the parent collection and returns Nothing when there is none, as in design mode.
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property
  ''' <summary>
  ''' Same delegation as ParentRecordCardViewModel, returning the collection's container instead.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

  ''' <summary>
  ''' Outside design mode the collection and attachment flag are stored before
  ''' ViewModelInitialisation runs, so DefineMenuToolBar runs with them already set. In design mode
  ''' neither is stored and the item is never added to a list.
  ''' </summary>
  Public Sub New(ParentCollection As Audition_SelectOnLineAvailabilityViewModelCollection, Attach As Boolean)
    If isDesignMode = False Then
      Me.ParentCollection = ParentCollection
      Me.Attached = Attach

      ' The item adds itself to vmList here, so callers that also add it would list it twice.
      If Attach = True Then
        Me.ParentCollection.vmList.Add(Me)
      End If
    End If

    ' Runs in both modes; the toolbar step inside is skipped at design time.
    ViewModelInitialisation()
  End Sub

  Private Sub ViewModelInitialisation()
    SelectedTabIndex = 0
    ItemTypeDsc = "Audition_SelectOnLineAvailabilitys"
    If isDesignMode = False Then
      DefineMenuToolBar()
    End If
  End Sub

  ''' <summary>
  ''' Designer sample: each read builds a new item with a fresh collection and an empty model.
  ''' Because the constructor checks isDesignMode, the collection is linked and vmList updated only
  ''' when this getter runs outside design mode.
  ''' </summary>
  Public Shared ReadOnly Property Audition_SelectOnLineAvailabilityViewModel_DesignMode As Audition_SelectOnLineAvailabilityViewModel
    Get
      Dim oVM As New Audition_SelectOnLineAvailabilityViewModel(New Audition_SelectOnLineAvailabilityViewModelCollection, True)
      Dim oItem As New Audition_SelectOnLineAvailabilityModel
      ' Setting ItemModelBase directly stores the same object that the typed ItemModel setter
      ' would.
      oVM.ItemModelBase = oItem
      Return oVM
    End Get
  End Property

End Class
