' Defines a list-row view model that exposes one diary record's fields to a bound UI, including
' contact names, activity plan, session number, start time and dispute details. Each data property
' reads from and writes to a typed model stored in the base class's ItemModelBase. Each field also
' has companion _Label, _Visible, _ToolTip and sometimes _Formatted or _IsChecked properties,
' which consult user-defined overrides first and fall back to built-in defaults. A write marks the
' model, this row and, when attached, the parent collection as modified, so save logic can find
' pending changes at each level. Outside design mode, the constructor links the row to its parent
' collection, and the parent-navigation properties depend on that link.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Diary_SelectUnconfirmedByVenueViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' Attach controls whether the row joins the parent's VmList; a row can also be built detached,
  ''' and then edits do not flag the parent collection as modified.
  ''' </summary>
  Public Sub New(ParentCollection As Diary_SelectUnconfirmedByVenueViewModelCollection, Attach As Boolean)
    MyBase.New()

    ' In design mode the parent link is skipped entirely, so ParentCollection stays Nothing and
    ' the ParentUpdateableViewModel and ParentContainerViewModel properties return Nothing.
    If Bootstrapper.IsDesignMode = False Then
      ' The parent must be assigned before the Add below, because ParentCollection casts
      ' ParentListCollection and would otherwise be Nothing.
      MyBase.ParentListCollection = ParentCollection
      Attached = Attach
      If Attach = True Then
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    ' These three steps run in both design and runtime mode, after the parent link is in place.
    ItemTypeDsc = "Diary_SelectUnconfirmedByVenues"
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub


  ''' <summary>
  ''' Builds a sample row for designers; under design mode the constructor ignores the new
  ''' collection, and the getters return placeholder text instead of reading the empty model.
  ''' </summary>
  Public Shared ReadOnly Property Diary_SelectUnconfirmedByVenueViewModel_DesignMode As Diary_SelectUnconfirmedByVenueViewModel
    Get
      Dim vm As New Diary_SelectUnconfirmedByVenueViewModel(New Diary_SelectUnconfirmedByVenueViewModelCollection, True)
      Dim DesignModel As New Models.Diary_SelectUnconfirmedByVenueModel
      vm.ItemModelBase = DesignModel
      Return vm
    End Get
  End Property

  ''' <summary>
  ''' The cast succeeds only when the base ParentListCollection holds this collection type or
  ''' Nothing.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As Diary_SelectUnconfirmedByVenueViewModelCollection
    Get
      Return CType(ParentListCollection, Diary_SelectUnconfirmedByVenueViewModelCollection)
    End Get
  End Property

  ''' <summary>
  ''' Typed view over ItemModelBase; it is Nothing until a model is assigned, and then every data
  ''' getter returns its empty or default value.
  ''' </summary>
  Public Property ItemModel() As Models.Diary_SelectUnconfirmedByVenueModel
    Get
      Return CType(ItemModelBase, Models.Diary_SelectUnconfirmedByVenueModel)
    End Get
    Set(value As Models.Diary_SelectUnconfirmedByVenueModel)
      ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' The attribute ties the property to a table column and caps the text at 100 characters for the
  ''' editor.
  ''' </summary>
  <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
  Public Property ActivityPlanDsc() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
      ' With no model the null-conditional yields Nothing rather than throwing.
      Return ItemModel?.ActivityPlanDsc
    End Get
    Set
      ' A Nothing assignment is ignored altogether, so the field can be cleared only with an empty
      ' string, not with Nothing.
      If Value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim oldValue As String = ItemModel.ActivityPlanDsc
          ' The change notification fires only when ChangePropertyValue returns True.
          If ChangePropertyValue(ItemModel.ActivityPlanDsc, Value, "ActivityPlanDsc") = True Then
            RaisePropertyChanged("ActivityPlanDsc")
          End If
          ' The modified flags and PropertyModified still run after ChangePropertyValue, whatever
          ' it returned.
          ItemModel.MarkAsModified()
          If Attached = True Then
            ' Flagging the collection as well as the row lets a parent-level save detect that some
            ' row changed.
            ParentCollection.Modified = True
          End If
          Me.Modified = True
          PropertyModified("ActivityPlanDsc", oldValue, True)
        End If
      End If
    End Set
  End Property
  Public ReadOnly Property ActivityPlanDsc_Label As String
    Get
      Dim Result As String = ""
      ' UserGetLabelDsc fills Result with a user-defined caption when one exists; otherwise a
      ' localized string with an English default is used.
      If UserGetLabelDsc("ActivityPlanDsc", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
    Get
      ' Any result other than the three cases named below hides the field.
      Select Case UserCodeCheckVisibility("ActivityPlanDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Hidden
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.UserExtended_Hidden
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' In view-only mode an empty field is hidden; in every other view mode it is shown. VB
          ' string comparison treats Nothing as equal to "", so a missing value is hidden too.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            If ActivityPlanDsc = "" Then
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
  Public ReadOnly Property ActivityPlanDsc_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("ActivityPlanDsc")
      ' In VB a Nothing string also equals "", so both a missing and an empty user tooltip fall
      ' back to the default text.
      If Result = "" Then
        Result = "Enter ActivityPlanDsc"
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Has no table name, unlike the other editor attributes here, so only the column name is given.
  ''' </summary>
  <VSEditor("", "ContactID")>
  Public Property ContactID() As Guid?
    Get
      ' Design mode returns the all-zero Guid so bound controls have a non-null value.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        ' Reports Nothing both when there is no model and when the model's ContactID has no value.
        If ItemModel.ContactID.HasValue() Then
          Return ItemModel?.ContactID
        End If
      End If
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim oldValue As Guid? = ItemModel.ContactID
        ' Unlike the string setters, this accepts Nothing, so assigning Nothing clears the contact
        ' link.
        If ChangePropertyValue(ItemModel.ContactID, Value, "ContactID") = True Then
          RaisePropertyChanged("ContactID")
          ' ContactID_Visible depends on HasValue in view-only mode, so it must refresh when the
          ' ID changes.
          RaisePropertyChanged("ContactID_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("ContactID", oldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ContactID_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("ContactID", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' Checkbox binding whose checked state mirrors whether a ContactID is present.
  ''' </summary>
  Public Property ContactID_IsChecked As Boolean
    Get
      ' Reads through the ContactID property, so it is True only when a model exists and its
      ' ContactID has a value.
      Return ContactID.HasValue()
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = ContactID.HasValue()
      If value = False Then
        ContactID = Nothing
      Else
        ContactID = Nothing
      End If
      RaisePropertyChanged("ContactID_IsChecked")
      RaisePropertyChanged("ContactID_Visible")
      PropertyModified("ContactID_IsChecked", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property ContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Hidden
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.UserExtended_Hidden
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            If ContactID.HasValue = False Then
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
  Public ReadOnly Property ContactID_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("ContactID")
      If Result = "" Then
        Result = "Enter ContactID"
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' A user formatter takes priority. Otherwise a set date is shown as a two-digit day, the UI
  ''' culture's abbreviated month and a two-digit year, and an unset date gives "".
  ''' </summary>
  Public ReadOnly Property CustomerDisputed_Formatted As String
    Get
      Dim Result As String = ""
      If UserGetFormattedValue("CustomerDisputed", Result) = False Then
        If CustomerDisputed.HasValue Then
          ' Only the date part is formatted, so any time of day is dropped from the display.
          Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CustomerDisputed)
        End If
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' Nullable date; Nothing means the record has not been disputed.
  ''' </summary>
  <VSEditor("tblDiary", "CustomerDisputed")>
  Public Property CustomerDisputed() As Date?
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        If ItemModel.CustomerDisputed.HasValue() Then
          Return ItemModel?.CustomerDisputed
        End If
      End If
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim oldValue As Date? = ItemModel.CustomerDisputed
        If ChangePropertyValue(ItemModel.CustomerDisputed, Value, "CustomerDisputed") = True Then
          RaisePropertyChanged("CustomerDisputed")
          ' The formatted text and visibility both derive from this value, so bound views need all
          ' three notifications.
          RaisePropertyChanged("CustomerDisputed_Formatted")
          RaisePropertyChanged("CustomerDisputed_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("CustomerDisputed", oldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property CustomerDisputed_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("CustomerDisputed", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("CustomerDisputed", "Customer Disputed")
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' Checkbox over the dispute date: checked means a date is present.
  ''' </summary>
  Public Property CustomerDisputed_IsChecked As Boolean
    Get
      Return CustomerDisputed.HasValue()
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = CustomerDisputed.HasValue()
      ' Unchecking clears the date. Checking stamps today's local date at midnight, and that date
      ' replaces any earlier one.
      If value = False Then
        CustomerDisputed = Nothing
      Else
        ' This goes through the CustomerDisputed setter, which does the modified flagging and
        ' raises the value, formatted and visibility notifications itself.
        CustomerDisputed = Now.Date()
      End If
      RaisePropertyChanged("CustomerDisputed_IsChecked")
      RaisePropertyChanged("CustomerDisputed_Visible")
      ' The old checkbox state is logged separately from the date change that the setter above
      ' already logged.
      PropertyModified("CustomerDisputed_IsChecked", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property CustomerDisputed_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CustomerDisputed")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Hidden
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.UserExtended_Hidden
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            If CustomerDisputed.HasValue = False Then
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
  Public ReadOnly Property CustomerDisputed_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("CustomerDisputed")
      If Result = "" Then
        Result = "Enter CustomerDisputed"
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Allows up to 1000 characters, ten times the cap on the activity plan text.
  ''' </summary>
  <VSEditor("tblDiary", "CustomerDisputedReason", MaxLength:=1000)>
  Public Property CustomerDisputedReason() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(CustomerDisputedReason Value)"
      Return ItemModel?.CustomerDisputedReason
    End Get
    Set
      If Value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim oldValue As String = ItemModel.CustomerDisputedReason
          If ChangePropertyValue(ItemModel.CustomerDisputedReason, Value, "CustomerDisputedReason") = True Then
            RaisePropertyChanged("CustomerDisputedReason")
          End If
          ItemModel.MarkAsModified()
          If Attached = True Then
            ParentCollection.Modified = True
          End If
          Me.Modified = True
          PropertyModified("CustomerDisputedReason", oldValue, True)
        End If
      End If
    End Set
  End Property
  Public ReadOnly Property CustomerDisputedReason_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("CustomerDisputedReason", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("CustomerDisputedReason", "Customer Disputed Reason")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property CustomerDisputedReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CustomerDisputedReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Hidden
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.UserExtended_Hidden
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' As with the other text fields, a Nothing reason compares equal to "" and is hidden
            ' in view-only mode.
            If CustomerDisputedReason = "" Then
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
  Public ReadOnly Property CustomerDisputedReason_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("CustomerDisputedReason")
      If Result = "" Then
        Result = "Enter CustomerDisputedReason"
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' A non-nullable key; with no model the getter returns Nothing, which for Guid is Guid.Empty.
  ''' </summary>
  <VSEditor("tblDiary", "DiaryID")>
  Public Property DiaryID() As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.DiaryID
      Return Nothing
    End Get
    Set
        ' Unlike the string setters there is no Nothing check, since a Guid value cannot be
        ' Nothing.
        If ItemModel IsNot Nothing Then
          Dim oldValue As Guid = ItemModel.DiaryID
          If ChangePropertyValue(ItemModel.DiaryID, Value, "DiaryID") = True Then
            RaisePropertyChanged("DiaryID")
          End If
          ItemModel.MarkAsModified()
          If Attached = True Then
            ParentCollection.Modified = True
          End If
          Me.Modified = True
          PropertyModified("DiaryID", oldValue, True)
        End If
    End Set
  End Property

  Public ReadOnly Property DiaryID_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("DiaryID", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' Visibility rules differ from the sibling fields: under Default the view mode is inspected but
  ''' every branch falls through to return True.
  ''' </summary>
  Public ReadOnly Property DiaryID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiaryID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Hidden
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.UserExtended_Hidden
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
                Select Case ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.Add
                    Case TortenixCoreEnums.ViewModeEnum.Edit
                    Case TortenixCoreEnums.ViewModeEnum.Clone
                    Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                End Select
                Return True

        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property DiaryID_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("DiaryID")
      If Result = "" Then
        Result = "Enter DiaryID"
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' This name comes from the contact table, while most other fields here map to the diary table.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public Property FirstName() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
      Return ItemModel?.FirstName
    End Get
    Set
      If Value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim oldValue As String = ItemModel.FirstName
          If ChangePropertyValue(ItemModel.FirstName, Value, "FirstName") = True Then
            RaisePropertyChanged("FirstName")
          End If
          ItemModel.MarkAsModified()
          If Attached = True Then
            ParentCollection.Modified = True
          End If
          Me.Modified = True
          PropertyModified("FirstName", oldValue, True)
        End If
      End If
    End Set
  End Property
  Public ReadOnly Property FirstName_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("FirstName", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Hidden
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.UserExtended_Hidden
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            If FirstName = "" Then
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
  Public ReadOnly Property FirstName_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("FirstName")
      If Result = "" Then
        Result = "Enter FirstName"
      End If
      Return Result
    End Get
  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public Property LastName() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
      Return ItemModel?.LastName
    End Get
    Set
      If Value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim oldValue As String = ItemModel.LastName
          If ChangePropertyValue(ItemModel.LastName, Value, "LastName") = True Then
            RaisePropertyChanged("LastName")
          End If
          ItemModel.MarkAsModified()
          If Attached = True Then
            ParentCollection.Modified = True
          End If
          Me.Modified = True
          PropertyModified("LastName", oldValue, True)
        End If
      End If
    End Set
  End Property
  Public ReadOnly Property LastName_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("LastName", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Hidden
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.UserExtended_Hidden
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            If LastName = "" Then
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
  Public ReadOnly Property LastName_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("LastName")
      If Result = "" Then
        Result = "Enter LastName"
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Integer field; with no model the getter gives 0.
  ''' </summary>
  <VSEditor("tblDiary", "SessionNo")>
  Public Property SessionNo() As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.SessionNo
      Return 0
    End Get
    Set
        If ItemModel IsNot Nothing Then
          Dim oldValue As Integer = ItemModel.SessionNo
          If ChangePropertyValue(ItemModel.SessionNo, Value, "SessionNo") = True Then
            RaisePropertyChanged("SessionNo")
          End If
          ItemModel.MarkAsModified()
          If Attached = True Then
            ParentCollection.Modified = True
          End If
          Me.Modified = True
          PropertyModified("SessionNo", oldValue, True)
        End If
    End Set
  End Property
  Public ReadOnly Property SessionNo_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("SessionNo", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property SessionNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SessionNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Hidden
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.UserExtended_Hidden
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' For an Integer, comparing with Nothing means comparing with 0, so a zero session
            ' number is hidden in view-only mode.
            If SessionNo = Nothing Then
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
  Public ReadOnly Property SessionNo_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("SessionNo")
      If Result = "" Then
        Result = "Enter SessionNo"
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' A user formatter wins. Otherwise the date uses the same day-month-year pattern as the dispute
  ''' date, so the time portion of StartDateTime never appears.
  ''' </summary>
  Public ReadOnly Property StartDateTime_Formatted As String
    Get
      Dim Result As String = ""
      If UserGetFormattedValue("StartDateTime", Result) = False Then
        Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblDiary", "StartDateTime")>
  Public Property StartDateTime() As Date
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      ' The model stores a nullable date, but this property exposes a plain Date by taking its
      ' Value.
      If ItemModel IsNot Nothing Then Return ItemModel.StartDateTime.Value
      ' Nothing here becomes Date's default, midnight on 1 January of year 1.
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim oldValue As Date = ItemModel.StartDateTime.Value
        ' The plain Date is wrapped in a nullable so that it matches the model's field type for
        ' ChangePropertyValue.
        If ChangePropertyValue(ItemModel.StartDateTime, New Date?(Value), "StartDateTime") = True Then
          RaisePropertyChanged("StartDateTime")
          RaisePropertyChanged("StartDateTime_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("StartDateTime", oldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property StartDateTime_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("StartDateTime", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property StartDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Hidden
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.UserExtended_Hidden
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' Compares against Date's default value, so only an unset or default start time is
            ' hidden in view-only mode.
            If StartDateTime = Nothing Then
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
  Public ReadOnly Property StartDateTime_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("StartDateTime")
      If Result = "" Then
        Result = "Enter StartDateTime"
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Passes the request up to the parent collection; a detached or design-mode row has no parent
  ''' and returns Nothing.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection?.ParentUpdateableViewModel
      End If
    End Get
  End Property

  ''' <summary>
  ''' Works like the updateable lookup above: it returns the parent collection's container, or
  ''' Nothing when the row has no parent link.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection?.ParentContainerViewModel
      End If
    End Get
  End Property

End Class
