' Wraps one row model as a bindable list item, with one block per field: the value property, then
' its label, visibility and tooltip companions. Each value getter returns a placeholder in design
' mode, reads from ItemModel otherwise, and returns the type's default when no model is set. Each
' setter writes through ChangePropertyValue, raises change notifications, flags the model, the
' item and (when attached) the parent collection as modified, and then calls PropertyModified with
' the old value. The companions first ask per-field user hooks and fall back to built-in defaults.
' Option Strict Off lets the design-mode date getter return a string literal that is converted
' implicitly to a DateTime.
Option Strict Off
Option Explicit On

Imports System
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class Diary_SelectInForceActivityPlansByVenueTeacherViewModel : Inherits ListItemBaseViewModel

  ''' <summary>
  ''' Casts the base ParentListCollection to the concrete collection type. It is Nothing until the
  ''' constructor assigns it, which never happens in design mode, and DirectCast throws if a
  ''' different collection type was stored.
  ''' </summary>
  Public ReadOnly Property ParentCollection As Diary_SelectInForceActivityPlansByVenueTeacherViewModelCollection
    Get
      Return DirectCast(ParentListCollection, Diary_SelectInForceActivityPlansByVenueTeacherViewModelCollection)
    End Get
  End Property
  ''' <summary>
  ''' Typed view over ItemModelBase. Setting it swaps the backing model without raising any property
  ''' notifications here, so bound views only refresh if the base class does so.
  ''' </summary>
  Public Property ItemModel As Diary_SelectInForceActivityPlansByVenueTeacherModel
    Get
      Return DirectCast(ItemModelBase, Diary_SelectInForceActivityPlansByVenueTeacherModel)
    End Get
    Set(value As Diary_SelectInForceActivityPlansByVenueTeacherModel)
      ItemModelBase = value
    End Set
  End Property

#Region " View Model Property Fields "

  ''' <summary>
  ''' With no model the getter returns Nothing, which for a Guid is Guid.Empty. A missing model
  ''' therefore reads the same as an empty plan id.
  ''' </summary>
  <VSEditor("#tmpExtract", "ActivityPlan")> _
  Public Property ActivityPlan As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ActivityPlan
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' Without a model the assignment is silently dropped. MarkAsModified and the Modified flags
      ' run even when ChangePropertyValue reports no change, so assigning the same value still
      ' marks the row dirty.
      If ItemModel Is Nothing Then Return
      Dim prevValue As Guid = ItemModel.ActivityPlan
      Dim changed As Boolean = ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan")
      If changed Then RaisePropertyChanged("ActivityPlan")
      ItemModel.MarkAsModified()
      ' Only attached items push dirtiness up to the collection. An item built with Attach False
      ' updates only its own Modified flag.
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True
      ' prevValue is captured before ChangePropertyValue runs, so PropertyModified receives the
      ' old value and the new one is already on the model.
      PropertyModified("ActivityPlan", prevValue)
    End Set
  End Property
  Public ReadOnly Property ActivityPlan_Label As String
    Get
      Dim tmp As String = ""
      ' A False result from UserGetLabelDsc means there is no user label, so the language lookup
      ' is used with the field name as key and an English default.
      If UserGetLabelDsc("ActivityPlan", tmp) = False Then Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan") Else Return tmp
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_Visible As Boolean
    Get
      Dim result As Boolean
      ' A user hook can force Hidden or Visible. SystemDecides applies the per-field rule shown in
      ' the comments, and any other enum value hides the field.
      Select Case UserCodeCheckVisibility("ActivityPlan")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
          ' This field has no hide rule, so both ViewMode branches return True.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hide When : N/A
            result = True
          Else
            result = True
          End If
        Case Else
          result = False
      End Select
      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_ToolTip As String
    Get
      ' An empty user tooltip is replaced by a fixed English prompt, and a non-empty one is
      ' returned as is.
      Dim result As String = UserDefinedToolTip("ActivityPlan")
      If result = "" Then result = "Enter ActivityPlan"
      Return result
    End Get
  End Property
  <VSEditor("#tmpExtract", "ActivityPlanDsc", MaxLength:=100)> _
  Public Property ActivityPlanDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityPlanDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ActivityPlanDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored before anything is flagged, so a binding cannot set the
      ' text to Nothing. An empty string is still accepted and stored.
      If value Is Nothing Then Return
      If ItemModel Is Nothing Then Return
      Dim prevValue As String = ItemModel.ActivityPlanDsc
      Dim changed As Boolean = ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc")
      If changed Then RaisePropertyChanged("ActivityPlanDsc")
      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ActivityPlanDsc", prevValue)
    End Set
  End Property
  Public ReadOnly Property ActivityPlanDsc_Label As String
    Get
      Dim tmp As String = ""
      If UserGetLabelDsc("ActivityPlanDsc", tmp) = False Then Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan") Else Return tmp
    End Get
  End Property
  Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
    Get
      Dim result As Boolean
      Select Case UserCodeCheckVisibility("ActivityPlanDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
          ' VB string equality treats Nothing and "" as equal, so in View mode both a missing and
          ' an empty description hide the field.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hide When : Blank
            If ActivityPlanDsc = "" Then result = False Else result = True
          Else
            result = True
          End If
        Case Else
          result = False
      End Select
      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityPlanDsc_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("ActivityPlanDsc")
      If result = "" Then result = "Enter ActivityPlanDsc"
      Return result
    End Get
  End Property
  <VSEditor("#tmpExtract", "RowNumber")> _
  Public Property RowNumber As System.Int64?
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        ' Passes the nullable through, so a model with no row number yields Nothing.
        If ItemModel.RowNumber.HasValue = True Then Return ItemModel.RowNumber Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Int64?)
      If ItemModel Is Nothing Then Return
      Dim prevValue As System.Int64? = ItemModel.RowNumber
      Dim changed As Boolean = ChangePropertyValue(ItemModel.RowNumber, value, "RowNumber")
      ' The visibility notification goes out with the value change because RowNumber_Visible is
      ' computed from RowNumber.
      If changed Then
        RaisePropertyChanged("RowNumber")
        RaisePropertyChanged("RowNumber_Visible")
      End If
      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("RowNumber", prevValue)
    End Set
  End Property
  Public ReadOnly Property RowNumber_Label As String
    Get
      Dim tmp As String = ""
      If UserGetLabelDsc("RowNumber", tmp) = False Then Return XperiosLanguage.GetLanguageString("RowNumber", "Row Number") Else Return tmp
    End Get
  End Property
  ''' <summary>
  ''' Checked means RowNumber has a value. Setting True does nothing to the value, and setting False
  ''' clears it through the RowNumber setter, which also marks the row modified. For example, with
  ''' RowNumber 5, setting False stores Nothing, and IsChecked then reads False.
  ''' </summary>
  Public Property RowNumber_IsChecked As Boolean
    Get
      Return (RowNumber.HasValue)
    End Get
    Set(value As Boolean)
      Dim prevValue As Boolean = (RowNumber.HasValue)
      If value = True Then
      Else
        RowNumber = Nothing
      End If
      RaisePropertyChanged("RowNumber_IsChecked")
      RaisePropertyChanged("RowNumber_Visible")
      PropertyModified("RowNumber_IsChecked", prevValue)
    End Set
  End Property
  Public ReadOnly Property RowNumber_Visible As Boolean
    Get
      Dim result As Boolean
      Select Case UserCodeCheckVisibility("RowNumber")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
          ' The Zero rule compares a nullable. When RowNumber is Nothing, the comparison yields
          ' Nothing, which If treats as False, so the Else branch shows the field. Only an actual
          ' 0 hides it.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hide When : Zero
            If RowNumber = 0 Then result = False Else result = True
          Else
            result = True
          End If
        Case Else
          result = False
      End Select
      Return result
    End Get
  End Property
  Public ReadOnly Property RowNumber_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("RowNumber")
      If result = "" Then result = "Enter RowNumber"
      Return result
    End Get
  End Property
  <VSEditor("#tmpExtract", "SessionNo")> _
  Public Property SessionNo As Int32
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.SessionNo
      Else
        ' Returning Nothing as Int32 gives 0, so with no model the Zero rule in SessionNo_Visible
        ' hides the field in View mode.
        Return Nothing
      End If
    End Get
    Set(value As Int32)
      If ItemModel Is Nothing Then Return
      Dim prevValue As Int32 = ItemModel.SessionNo
      Dim changed As Boolean = ChangePropertyValue(ItemModel.SessionNo, value, "SessionNo")
      If changed Then RaisePropertyChanged("SessionNo")
      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("SessionNo", prevValue)
    End Set
  End Property
  Public ReadOnly Property SessionNo_Label As String
    Get
      Dim tmp As String = ""
      If UserGetLabelDsc("SessionNo", tmp) = False Then Return XperiosLanguage.GetLanguageString("SessionNo", "Session No") Else Return tmp
    End Get
  End Property
  Public ReadOnly Property SessionNo_Visible As Boolean
    Get
      Dim result As Boolean
      Select Case UserCodeCheckVisibility("SessionNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hide When : Zero
            If SessionNo = 0 Then result = False Else result = True
          Else
            result = True
          End If
        Case Else
          result = False
      End Select
      Return result
    End Get
  End Property
  Public ReadOnly Property SessionNo_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("SessionNo")
      If result = "" Then result = "Enter SessionNo"
      Return result
    End Get
  End Property
  Public ReadOnly Property StartDateTime_Formatted As String
    Get
      Dim tmp As String = ""
      ' A user formatting hook wins when it returns True. Otherwise the date is formatted as
      ' two-digit day, abbreviated month and two-digit year in the current UI culture, so month
      ' names follow the user's language.
      If UserGetFormattedValue("StartDateTime", tmp) = False Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime) Else Return tmp
    End Get
  End Property
  <VSEditor("#tmpExtract", "StartDateTime")> _
  Public Property StartDateTime As System.DateTime
    Get
      If Bootstrapper.IsDesignMode Then
        ' Option Strict Off converts this string literal implicitly to the DateTime return type.
        Return "01-Jan-2000"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.StartDateTime
      Else
        ' Nothing as a DateTime is DateTime.MinValue, which the Blank rule in
        ' StartDateTime_Visible treats as empty.
        Return Nothing
      End If
    End Get
    Set(value As System.DateTime)
      If ItemModel Is Nothing Then Return
      Dim prevValue As System.DateTime = ItemModel.StartDateTime
      Dim changed As Boolean = ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime")
      ' StartDateTime_Formatted is derived from this value, so it is re-announced with it.
      If changed Then
        RaisePropertyChanged("StartDateTime")
        RaisePropertyChanged("StartDateTime_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("StartDateTime", prevValue)
    End Set
  End Property
  Public ReadOnly Property StartDateTime_Label As String
    Get
      Dim tmp As String = ""
      If UserGetLabelDsc("StartDateTime", tmp) = False Then Return XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time") Else Return tmp
    End Get
  End Property
  Public ReadOnly Property StartDateTime_Visible As Boolean
    Get
      Dim result As Boolean
      Select Case UserCodeCheckVisibility("StartDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hide When : Blank
            If StartDateTime = Nothing Then result = False Else result = True
          Else
            result = True
          End If
        Case Else
          result = False
      End Select
      Return result
    End Get
  End Property
  Public ReadOnly Property StartDateTime_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("StartDateTime")
      If result = "" Then result = "Enter StartDateTime"
      Return result
    End Get
  End Property
  <VSEditor("#tmpExtract", "Subject", MaxLength:=250)> _
  Public Property Subject As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Subject Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Subject
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' As with ActivityPlanDsc, a Nothing assignment is ignored and leaves the row unflagged.
      If value Is Nothing Then Return
      If ItemModel Is Nothing Then Return
      Dim prevValue As String = ItemModel.Subject
      Dim changed As Boolean = ChangePropertyValue(ItemModel.Subject, value, "Subject")
      If changed Then RaisePropertyChanged("Subject")
      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Subject", prevValue)
    End Set
  End Property
  Public ReadOnly Property Subject_Label As String
    Get
      Dim tmp As String = ""
      If UserGetLabelDsc("Subject", tmp) = False Then Return XperiosLanguage.GetLanguageString("Subject", "Subject") Else Return tmp
    End Get
  End Property
  Public ReadOnly Property Subject_Visible As Boolean
    Get
      Dim result As Boolean
      Select Case UserCodeCheckVisibility("Subject")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemDecides
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hide When : Blank
            If Subject = "" Then result = False Else result = True
          Else
            result = True
          End If
        Case Else
          result = False
      End Select
      Return result
    End Get
  End Property
  Public ReadOnly Property Subject_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Subject")
      If result = "" Then result = "Enter Subject"
      Return result
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Returns Nothing for a detached or design-mode item. Otherwise it delegates to the collection,
  ''' so an item never holds its own parent reference.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property
  Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

  ''' <summary>
  ''' In design mode the item is never linked to a collection, so ParentCollection stays Nothing and
  ''' Attached keeps its default. When Attach is True, the item appends itself to the collection's
  ''' VmList here at construction.
  ''' </summary>
  Public Sub New(ParentCollection As Diary_SelectInForceActivityPlansByVenueTeacherViewModelCollection, Attach As Boolean)
    MyBase.New()
    If Bootstrapper.IsDesignMode = False Then
      ParentListCollection = ParentCollection
      Me.Attached = (Attach = True)
      If Attach = True Then Me.ParentCollection.VmList.Add(Me)
    End If
    ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run.
    ItemTypeDsc = "Diary_SelectInForceActivityPlansByVenueTeachers"
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Builds a sample item for designers from a new empty collection and a new blank model. Outside
  ''' design mode, the constructor also adds this item to that throwaway collection's VmList.
  ''' </summary>
  Public Shared ReadOnly Property Diary_SelectInForceActivityPlansByVenueTeacherViewModel_DesignMode As Diary_SelectInForceActivityPlansByVenueTeacherViewModel
    Get
      Dim tmpVm As New Diary_SelectInForceActivityPlansByVenueTeacherViewModel(New Diary_SelectInForceActivityPlansByVenueTeacherViewModelCollection, True)
      Dim tmpM As New Models.Diary_SelectInForceActivityPlansByVenueTeacherModel
      tmpVm.ItemModelBase = tmpM
      Return tmpVm
    End Get
  End Property

End Class
