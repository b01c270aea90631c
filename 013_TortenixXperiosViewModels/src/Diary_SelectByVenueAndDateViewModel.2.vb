' Wraps one Diary_SelectByVenueAndDateModel row for data binding: each exposed property reads from
' and writes through ItemModel, and each field gets a _Label, _Visible and _ToolTip companion,
' plus _IsChecked for three of the nullable fields and _Formatted for StartDateTime. Every setter
' follows one sequence: pass the value through ChangePropertyValue, raise change notifications
' only when it reports a change, then mark the model, this view model and, when Attached, the
' parent collection as modified, and finally hand the pre-change value to PropertyModified. While
' Bootstrapper.IsDesignMode is true, getters return fixed placeholder values instead of reading
' the model. The companion properties first ask the user hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) and fall back to built-in
' defaults only when those supply nothing.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class Diary_SelectByVenueAndDateViewModel
  Inherits ListItemBaseViewModel

#Region "IDataListItemViewModel Interface"

  ''' <summary>
  ''' Outside design mode the instance is linked to its collection and, if Attach is true, appended
  ''' to that collection's VmList. Attached is the flag every setter later checks before marking the
  ''' parent collection as modified. In design mode this constructor sets neither the parent nor
  ''' Attached.
  ''' </summary>
  Public Sub New(ParentCollection As Diary_SelectByVenueAndDateViewModelCollection, Attach As Boolean)
    MyBase.New()

    If Not Bootstrapper.IsDesignMode Then
      MyBase.ParentListCollection = ParentCollection
      Attached = Attach
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If

    ItemTypeDsc = "Diary_SelectByVenueAndDates"

    ' InitialiseViewModel runs before DefineMenuToolBar, and both run in either mode, after any
    ' attaching above has happened.
    InitialiseViewModel()

    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Builds a sample instance with a fresh collection and an empty model for designer previews.
  ''' While IsDesignMode is true the constructor skips attaching, so the fresh collection does not
  ''' receive this instance. The getters then return their placeholders rather than reading the
  ''' empty model.
  ''' </summary>
  Public Shared ReadOnly Property Diary_SelectByVenueAndDateViewModel_DesignMode As Diary_SelectByVenueAndDateViewModel
    Get
      Dim VM As New Diary_SelectByVenueAndDateViewModel(New Diary_SelectByVenueAndDateViewModelCollection, True)
      Dim ItemModel As New Models.Diary_SelectByVenueAndDateModel
      VM.ItemModelBase = ItemModel
      Return VM
    End Get
  End Property

#End Region

#Region "Collection Reference Property"

  ''' <summary>
  ''' Typed view of the base ParentListCollection. Because it is declared Shadows, code holding a
  ''' base-class reference still resolves to the base member, not this one.
  ''' </summary>
  Public Shadows ReadOnly Property ParentCollection As Diary_SelectByVenueAndDateViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property

#End Region

#Region "Model Property"

  ''' <summary>
  ''' Backed by the base ItemModelBase, so both names refer to the same object. While it is Nothing,
  ''' outside design mode, every getter below returns Nothing (the type's default for non-nullable
  ''' types) and every setter does nothing.
  ''' </summary>
  Public Shadows Property ItemModel As Models.Diary_SelectByVenueAndDateModel
    Set(value As Models.Diary_SelectByVenueAndDateModel)
      MyBase.ItemModelBase = value
    End Set
    Get
      Return MyBase.ItemModelBase
    End Get
  End Property

#End Region

#Region "Property Modified Checking"

#Enable Warning BC42016 ' Conversion from ' to ' implied

#End Region

#Region "Exposed Model Properties"

#Region "ActivityPlanDsc Property"

  ''' <summary>The Activity Plan Description</summary>
  <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
  Public Property ActivityPlanDsc As String
    Get
      ' The design-mode branch comes first, so designers show placeholder text even when no model
      ' has been assigned.
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityPlanDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ActivityPlanDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing value is dropped before anything else runs, so this string cannot be set to
      ' Nothing through the property. An empty string is still accepted and stored.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue = ItemModel.ActivityPlanDsc
          ' Only the PropertyChanged notification depends on ChangePropertyValue's result.
          ' MarkAsModified, both Modified flags and PropertyModified run unconditionally, so
          ' assigning the text already held still marks the row and its collection as modified.
          If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then RaisePropertyChanged("ActivityPlanDsc")
          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          Me.Modified = True
          ' OldValue was captured before ChangePropertyValue ran, so PropertyModified receives the
          ' pre-change text alongside the field name.
          PropertyModified("ActivityPlanDsc", OldValue, True)
        End If
      End If
    End Set
  End Property

#Enable Warning BC42016 ' Conversion from ' to ' implied
  ''' <summary>
  ''' A label supplied through UserGetLabelDsc wins. Otherwise XperiosLanguage is asked for the
  ''' field key, with the literal English caption passed alongside it.
  ''' </summary>
  Public ReadOnly Property ActivityPlanDsc_Label As String
    Get
      Dim S As String = ""
      If Not UserGetLabelDsc("ActivityPlanDsc", S) Then
        S = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
      End If
      Return S
    End Get
  End Property

  ''' <summary>
  ''' UserCodeCheckVisibility decides first: No hides the field, Yes shows it, and Auto applies the
  ''' view-mode rule. Any other result hides it. Under Auto, ViewMode 0 hides an empty description
  ''' and every other ViewMode shows the field.
  ''' </summary>
  Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlanDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case 0
              ' In VB string comparison Nothing equals "", so a null description, or a missing
              ' model outside design mode, also hides the field here.
              If ActivityPlanDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A user tooltip wins only when non-empty. Because Nothing and "" compare equal in VB, a Nothing
  ''' result also falls back to the generic prompt.
  ''' </summary>
  Public ReadOnly Property ActivityPlanDsc_ToolTip As String
    Get
      Dim S As String = Me.UserDefinedToolTip("ActivityPlanDsc")
      Return If(S <> "", S, "Enter ActivityPlanDsc")
    End Get
  End Property
#End Region

#Region "ActivityPlanYear Property"

  ''' <summary>The Activity Plan Year ID</summary>
  <VSEditor("tblDiary", "ActivityPlanYear")>
  Public Property ActivityPlanYear As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.ActivityPlanYear.HasValue Then Return ItemModel.ActivityPlanYear Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Unlike the string setters, this nullable setter accepts Nothing, which is how an existing
      ' year is cleared.
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.ActivityPlanYear
        If ChangePropertyValue(ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
          RaisePropertyChanged("ActivityPlanYear")
          ' The _Visible companion is re-raised because its Auto rule in ViewMode 0 depends on
          ' whether the year has a value.
          RaisePropertyChanged("ActivityPlanYear_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("ActivityPlanYear", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ActivityPlanYear_Label As String
    Get
      Dim S As String = ""
      If Not UserGetLabelDsc("ActivityPlanYear", S) Then
        S = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
      End If
      Return S
    End Get
  End Property

  Public Property ActivityPlanYear_IsChecked As Boolean
    Get
      ' The checked state is derived from ActivityPlanYear.HasValue, not stored separately, so it
      ' cannot drift from the underlying value.
      Return ActivityPlanYear.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ActivityPlanYear.HasValue

      If Not value Then
        ActivityPlanYear = Nothing
      Else
        ActivityPlanYear = Nothing
      End If

      ' These notifications and PropertyModified are raised unconditionally, even when the checked
      ' state did not change. OldValue records whether a year existed before the assignment.
      RaisePropertyChanged("ActivityPlanYear_IsChecked")
      RaisePropertyChanged("ActivityPlanYear_Visible")
      PropertyModified("ActivityPlanYear_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property ActivityPlanYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlanYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case 0
              ' This nullable Guid has no empty-text form, so visibility in ViewMode 0 keys on
              ' HasValue instead.
              If Not ActivityPlanYear.HasValue Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ActivityPlanYear_ToolTip As String
    Get
      Dim S As String = Me.UserDefinedToolTip("ActivityPlanYear")
      Return If(S <> "", S, "Enter ActivityPlanYear")
    End Get
  End Property
#End Region

#Region "DayNo Property"

  ''' <summary>Day No</summary>
  <VSEditor("", "DayNo")>
  Public Property DayNo As Integer?
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.DayNo.HasValue Then Return ItemModel.DayNo Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Integer?)
      ' Nothing is accepted and stored, so clearing DayNo goes through this same path and raises
      ' both notifications when the value actually changes.
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.DayNo
        If ChangePropertyValue(ItemModel.DayNo, value, "DayNo") Then
          RaisePropertyChanged("DayNo")
          RaisePropertyChanged("DayNo_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("DayNo", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DayNo_Label As String
    Get
      Dim S As String = ""
      If Not UserGetLabelDsc("DayNo", S) Then
        S = XperiosLanguage.GetLanguageString("DayNo", "Day No")
      End If
      Return S
    End Get
  End Property

  Public Property DayNo_IsChecked As Boolean
    Get
      ' The checked state mirrors DayNo.HasValue.
      Return DayNo.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = DayNo.HasValue

      ' Checking the box leaves DayNo untouched. Only unchecking changes data, by clearing DayNo
      ' through its setter, which marks the row as modified.
      If value Then
      Else
        DayNo = Nothing
      End If

      ' The checked and visible notifications are raised unconditionally after the branch.
      ' PropertyModified gets whether a day number existed beforehand.
      RaisePropertyChanged("DayNo_IsChecked")
      RaisePropertyChanged("DayNo_Visible")
      PropertyModified("DayNo_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property DayNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DayNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case 0
              ' In ViewMode 0 a day number of 0 hides the field, while any other number, such as
              ' 3, shows it.
              If If(DayNo = 0, True, False) Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DayNo_ToolTip As String
    Get
      Dim S As String = Me.UserDefinedToolTip("DayNo")
      Return If(S <> "", S, "Enter DayNo")
    End Get
  End Property
#End Region

#Region "DiaryEntryType Property"

  ''' <summary>The Diary Entry Type</summary>
  <VSEditor("tblDiary", "DiaryEntryType", MaxLength:=1)>
  Public Property DiaryEntryType As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DiaryEntryType Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DiaryEntryType
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue = ItemModel.DiaryEntryType
          If ChangePropertyValue(ItemModel.DiaryEntryType, value, "DiaryEntryType") Then RaisePropertyChanged("DiaryEntryType")
          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          Me.Modified = True
          PropertyModified("DiaryEntryType", OldValue, True)
        End If
      End If
    End Set
  End Property

#Enable Warning BC42016 ' Conversion from ' to ' implied
  Public ReadOnly Property DiaryEntryType_Label As String
    Get
      Dim S As String = ""
      If Not UserGetLabelDsc("DiaryEntryType", S) Then
        S = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
      End If
      Return S
    End Get
  End Property

  Public ReadOnly Property DiaryEntryType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiaryEntryType")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case 0
              If DiaryEntryType = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DiaryEntryType_ToolTip As String
    Get
      Dim S As String = Me.UserDefinedToolTip("DiaryEntryType")
      Return If(S <> "", S, "Enter DiaryEntryType")
    End Get
  End Property
#End Region

#Region "DiaryID Property"

  ''' <summary>The primary record identifier for the Bookings table</summary>
  <VSEditor("tblDiary", "DiaryID")>
  Public Property DiaryID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DiaryID
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' This setter has no Nothing check of its own, so it always reaches the model whenever a
      ' model is present.
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.DiaryID
        If ChangePropertyValue(ItemModel.DiaryID, value, "DiaryID") Then
          RaisePropertyChanged("DiaryID")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("DiaryID", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DiaryID_Label As String
    Get
      Dim S As String = ""
      If Not UserGetLabelDsc("DiaryID", S) Then
        S = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
      End If
      Return S
    End Get
  End Property

  ''' <summary>
  ''' Under Auto the identifier is shown in every ViewMode. Only an explicit No, or a result outside
  ''' the three known values, hides it.
  ''' </summary>
  Public ReadOnly Property DiaryID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiaryID")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DiaryID_ToolTip As String
    Get
      Dim S As String = Me.UserDefinedToolTip("DiaryID")
      Return If(S <> "", S, "Enter DiaryID")
    End Get
  End Property
#End Region

#Region "Duration Property"

  ''' <summary>The Diary Item's Duration</summary>
  <VSEditor("tblDiary", "Duration")>
  Public Property Duration As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Duration
      Else
        ' For an Integer property, Nothing converts to 0, so a missing model reads as a duration
        ' of 0. The Auto rule in ViewMode 0 then hides the field.
        Return Nothing
      End If
    End Get
    Set(value As Integer)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.Duration
        ' Only Duration itself is re-raised here. Duration_Visible is not included in the
        ' notification.
        If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then
          RaisePropertyChanged("Duration")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("Duration", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Duration_Label As String
    Get
      Dim S As String = ""
      If Not UserGetLabelDsc("Duration", S) Then
        S = XperiosLanguage.GetLanguageString("Duration", "Duration")
      End If
      Return S
    End Get
  End Property

  Public ReadOnly Property Duration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Duration")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case 0
              ' A zero duration, whether stored or coming from a missing model, counts as empty
              ' for the ViewMode 0 rule.
              If Duration = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Duration_ToolTip As String
    Get
      Dim S As String = Me.UserDefinedToolTip("Duration")
      Return If(S <> "", S, "Enter Duration")
    End Get
  End Property
#End Region

#Region "FirstName Property"

  ''' <summary>The First Name</summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public Property FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.FirstName
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Like the other string setters, a Nothing value skips the model update, the modified flags
      ' and PropertyModified entirely.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue = ItemModel.FirstName
          If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then RaisePropertyChanged("FirstName")
          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          Me.Modified = True
          PropertyModified("FirstName", OldValue, True)
        End If
      End If
    End Set
  End Property

#Enable Warning BC42016 ' Conversion from ' to ' implied
  Public ReadOnly Property FirstName_Label As String
    Get
      Dim S As String = ""
      If Not UserGetLabelDsc("FirstName", S) Then
        S = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
      Return S
    End Get
  End Property

  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case 0
              ' A blank or Nothing first name hides the field in ViewMode 0; other view modes
              ' always show it.
              If FirstName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FirstName_ToolTip As String
    Get
      Dim S As String = Me.UserDefinedToolTip("FirstName")
      Return If(S <> "", S, "Enter FirstName")
    End Get
  End Property
#End Region

#Region "LastName Property"

  ''' <summary>The Last Name</summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public Property LastName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.LastName
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Same Nothing guard as FirstName, so a last name can be blanked with "" but not set to
      ' Nothing.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue = ItemModel.LastName
          If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then RaisePropertyChanged("LastName")
          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          Me.Modified = True
          PropertyModified("LastName", OldValue, True)
        End If
      End If
    End Set
  End Property

#Enable Warning BC42016 ' Conversion from ' to ' implied
  Public ReadOnly Property LastName_Label As String
    Get
      Dim S As String = ""
      If Not UserGetLabelDsc("LastName", S) Then
        S = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return S
    End Get
  End Property

  Public ReadOnly Property LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case 0
              ' An empty last name hides the field only in ViewMode 0 under Auto.
              If LastName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LastName_ToolTip As String
    Get
      Dim S As String = Me.UserDefinedToolTip("LastName")
      Return If(S <> "", S, "Enter LastName")
    End Get
  End Property
#End Region

#Region "ServiceTypeCategory Property"

  ''' <summary>What is the Service Type Category (0= Not Related To Product or Delivery, 1=Related to a Delivery, 3=Related to a Product</summary>
  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public Property ServiceTypeCategory As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ServiceTypeCategory
      Else
        ' For a Byte property, Nothing converts to 0, so a missing model reads as category 0.
        Return Nothing
      End If
    End Get
    Set(value As Byte)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.ServiceTypeCategory
        If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
          RaisePropertyChanged("ServiceTypeCategory")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("ServiceTypeCategory", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ServiceTypeCategory_Label As String
    Get
      Dim S As String = ""
      If Not UserGetLabelDsc("ServiceTypeCategory", S) Then
        S = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
      End If
      Return S
    End Get
  End Property

  ''' <summary>
  ''' Always shown under Auto, so a category of 0 still appears in ViewMode 0, unlike a zero
  ''' Duration.
  ''' </summary>
  Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceTypeCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ServiceTypeCategory_ToolTip As String
    Get
      Dim S As String = Me.UserDefinedToolTip("ServiceTypeCategory")
      Return If(S <> "", S, "Enter ServiceTypeCategory")
    End Get
  End Property
#End Region

#Region "StartDateTime Property"

  ''' <summary>
  ''' UserGetFormattedValue can supply the text. Otherwise a set date is formatted as dd-MMM-yy
  ''' under the current UI culture: a two-digit day, the culture's abbreviated month name and a
  ''' two-digit year, with the time part dropped. An unset date gives an empty string.
  ''' </summary>
  Public ReadOnly Property StartDateTime_Formatted As String
    Get
      Dim S As String = ""
      If Not UserGetFormattedValue("StartDateTime", S) Then
        If StartDateTime.HasValue Then
          S = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
        End If
      End If
      Return S
    End Get
  End Property

  ''' <summary>The Start Date Time</summary>
  <VSEditor("tblDiary", "StartDateTime")>
  Public Property StartDateTime As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.StartDateTime.HasValue Then Return ItemModel.StartDateTime Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.StartDateTime
        ' StartDateTime_Formatted and StartDateTime_Visible are both derived from this value, so
        ' they are re-raised with it on every real change.
        If ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then
          RaisePropertyChanged("StartDateTime")
          RaisePropertyChanged("StartDateTime_Formatted")
          RaisePropertyChanged("StartDateTime_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("StartDateTime", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property StartDateTime_Label As String
    Get
      Dim S As String = ""
      If Not UserGetLabelDsc("StartDateTime", S) Then
        S = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
      End If
      Return S
    End Get
  End Property

  Public Property StartDateTime_IsChecked As Boolean
    Get
      ' The checked state mirrors StartDateTime.HasValue.
      Return StartDateTime.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = StartDateTime.HasValue

      ' Unchecking clears the start. Checking sets it to today's local date at midnight, replacing
      ' any start already held, including its time of day.
      If Not value Then
        StartDateTime = Nothing
      Else
        StartDateTime = Date.Now.Date
      End If

      ' Raised regardless of whether the checked state changed. OldValue records whether a start
      ' existed before the assignment.
      RaisePropertyChanged("StartDateTime_IsChecked")
      RaisePropertyChanged("StartDateTime_Visible")
      PropertyModified("StartDateTime_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property StartDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case 0
              ' In ViewMode 0 an unset start hides the field; once a date is set, it shows.
              If Not StartDateTime.HasValue Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StartDateTime_ToolTip As String
    Get
      Dim S As String = Me.UserDefinedToolTip("StartDateTime")
      Return If(S <> "", S, "Enter StartDateTime")
    End Get
  End Property
#End Region

#Region "TaskResultDsc Property"

  ''' <summary>The Result of this Diary Entry</summary>
  <VSEditor("", "TaskResultDsc", MaxLength:=30)>
  Public Property TaskResultDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(TaskResultDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TaskResultDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing result is ignored here, as in the other string setters, so an existing result
      ' can be emptied only by assigning "".
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue = ItemModel.TaskResultDsc
          If ChangePropertyValue(ItemModel.TaskResultDsc, value, "TaskResultDsc") Then RaisePropertyChanged("TaskResultDsc")
          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          Me.Modified = True
          PropertyModified("TaskResultDsc", OldValue, True)
        End If
      End If
    End Set
  End Property

#Enable Warning BC42016 ' Conversion from ' to ' implied
  Public ReadOnly Property TaskResultDsc_Label As String
    Get
      Dim S As String = ""
      If Not UserGetLabelDsc("TaskResultDsc", S) Then
        S = XperiosLanguage.GetLanguageString("TaskResultDsc", "Task Result")
      End If
      Return S
    End Get
  End Property

  Public ReadOnly Property TaskResultDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TaskResultDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case 0
              ' A blank or Nothing task result hides the field in ViewMode 0 under Auto.
              If TaskResultDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TaskResultDsc_ToolTip As String
    Get
      ' A user tooltip wins when non-empty; otherwise the generic prompt is shown.
      Dim S As String = Me.UserDefinedToolTip("TaskResultDsc")
      Return If(S <> "", S, "Enter TaskResultDsc")
    End Get
  End Property
#End Region

#End Region

End Class
