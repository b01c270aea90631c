' Presents one SLA request change event record to the UI. Each editable field reads from the
' loaded model first, then from a lookup row, and returns fixed placeholders in design mode, while
' setters write only into a loaded model and flag the item, and an attached item's collection, as
' modified. Read-only companions surface fields of the linked contact and linked request-change
' lookups, and each field has label, tooltip, formatted-text and visibility getters that ask
' user-code hooks first. GetItemAsync fetches by key through the proxy, loads lookups only for a
' standalone item, then runs the linked-table and after-load steps before clearing Modified.
' SaveDataAsync wraps the proxy update in before and after hooks and then pushes a reduced copy to
' the sync store. An item inside a collection shares that collection's root and request-change
' lookup list, while a detached item keeps its own list.
Imports Tortenix.Xperios.Core

Partial Public Class SLARequestChangeEventViewModel
  Inherits ListModifyItemBaseViewModel

#Region "ModelItem Link"

  ''' <summary>
  ''' Typed access to ParentListCollection. It is Nothing when the item was built without a
  ''' collection.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As SLARequestChangeEventViewModelCollection
    Get
      ' The untyped base field is converted to the typed collection on every read, so storing a
      ' different collection type in ParentListCollection would make this conversion fail.
      Return ParentListCollection
    End Get
  End Property

  ''' <summary>
  ''' Typed access to ItemModelBase. Assigning it raises no change notification and does not set
  ''' Modified.
  ''' </summary>
  Public Property ItemModel() As Models.SLARequestChangeEventModel
    Get
      ' Every data getter and setter reads the model through this property, so replacing
      ' ItemModelBase changes what all of them return from the next read onward.
      Return ItemModelBase
    End Get
    Set(ByVal value As Models.SLARequestChangeEventModel)
      ' GetItemAsync replaces the model through this setter after a successful load, before the
      ' linked-table and after-load steps run.
      ItemModelBase = value
    End Set
  End Property

#End Region

#Region "LK Navigation"

  ''' <summary>
  ''' This list is used only when the item has no parent collection; see SLARequestChangeLK.
  ''' </summary>
  Private m_SLARequestChangeLK As List(Of LKSLARequestChangeViewModel)
  Private m_ContactID_ContactLK As LKContactViewModel
  Private m_SLARequestChange_SLARequestChangeLK As LKSLARequestChangeViewModel

#End Region

#Region "Dependancy properties"

  ''' <summary>
  ''' DirectCast throws when LKViewModel holds another lookup type. Nothing passes through as
  ''' Nothing, which the getters treat as having no lookup row.
  ''' </summary>
  Public Overloads ReadOnly Property LKSLARequestChangeEventViewModel As LKSLARequestChangeEventViewModel
    Get
      ' Every lookup fallback in the data getters goes through this cast, so the cast is evaluated
      ' on each read rather than once.
      Return DirectCast(Me.LKViewModel, LKSLARequestChangeEventViewModel)
    End Get
  End Property

  ''' <summary>
  ''' A detached item has no root, so callers get Nothing rather than an error.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      ' The root is asked of the collection on each read rather than stored, so it always matches
      ' the collection's current answer.
      Return Me.ParentCollection.RootViewModel
    End Get
  End Property

  ''' <summary>
  ''' ParentListCollection is set first because ParentCollection reads it. When Attach is True the
  ''' collection must not be Nothing, since the add below uses it without a null check.
  ''' InitialiseViewModel runs last so that it sees every field set here.
  ''' </summary>
  Public Sub New(ParentCollection As SLARequestChangeEventViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
    Me.ParentListCollection = ParentCollection
    ' The null-conditional allows an item to be built without a collection, in which case
    ' ParentViewModel is Nothing.
    Me.ParentViewModel = ParentCollection?.ParentViewModel
    ' The model may be Nothing here; the getters then fall back to the LKViewModel passed below,
    ' and setters ignore every assignment until a model is loaded.
    ItemModelBase = ItemModel
    ' Setters read this flag on each assignment to decide whether to flag the collection; they do
    ' not check whether the item is actually in VmList.
    Me.Attached = Attach
    MyBase.ComplexViewModel = ComplexViewModel
    ' With no lookup passed and no model, every data getter outside design mode returns Nothing,
    ' which becomes the type's default value for Guid, Date and similar properties.
    Me.LKViewModel = LKViewModel
    ' Attached items join the collection's VmList here, and their setters later also mark the
    ' collection as modified.
    If Attach Then Me.ParentCollection.VmList.Add(Me)
    ' The type description is a fixed text and depends neither on the model nor on the collection.
    ItemTypeDsc = "SLARequestChangeEvents"
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Replaces the lookup view model with a new one that holds an empty lookup model.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    ' Any lookup passed to the constructor is replaced. The new object has exactly the type that
    ' LKSLARequestChangeEventViewModel casts to, so that cast succeeds afterwards.
    Me.LKViewModel = New LKSLARequestChangeEventViewModel() With {.LKSLARequestChangeEventModel = New Models.LKSLARequestChangeEventModel}
  End Sub

#End Region

#Region "Data Properties"

#Region "ContactID"

  ''' <summary>
  ''' The attribute names the table and column that this property edits. The same pairing marks each
  ''' bound field below, and MaxLength is added for every text field.
  ''' </summary>
  <VSEditor("tblSLARequestChangeEvent", "ContactID")>
  Public Property ContactID As Guid
    Get
      ' Values come from a design-time placeholder first, then the loaded model, then the lookup
      ' row. With none of these the getter returns Nothing, which for a Guid is Guid.Empty.
      If Bootstrapper.IsDesignMode Then
        ' In design mode a fixed placeholder key is returned, and neither ItemModel nor the lookup
        ' is read.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' A loaded model always takes precedence, even when a lookup row with a different value is
        ' also present.
        Return ItemModel.ContactID
      ElseIf LKSLARequestChangeEventViewModel IsNot Nothing Then
        ' The lookup row is read under the column name "ContactID", the same as the property name.
        Return LKSLARequestChangeEventViewModel.GetValue(Of Guid)("ContactID")
      End If
      Return Nothing
    End Get
    Set(ByVal Value As Guid)
      ' Setters do nothing while no model is loaded, so a value assigned to an item backed only by
      ' a lookup row is not kept.
      If ItemModel IsNot Nothing Then
        ' The old value is read before ChangePropertyValue writes the new one, so PropertyModified
        ' can report the value as it was before the edit.
        Dim PreviousValue = ItemModel.ContactID
        ' Change notifications go out only when ChangePropertyValue reports a change. The marking
        ' steps below run even when the same value is assigned again, so such an assignment still
        ' marks the record modified.
        If ChangePropertyValue(ItemModel.ContactID, Value, "ContactID") Then
          RaisePropertyChanged("ContactID")
          ' The related lookup property is announced as well, so bindings that depend on the
          ' contact refresh.
          RaisePropertyChanged("ContactID_ContactIDLK")
        End If
        ' The model is marked as well as the view model, so both layers record the edit whatever
        ' the change check above returned.
        ItemModel.MarkAsModified()
        ' Only an attached item flags its collection; a detached item marks just itself.
        If Attached Then ParentCollection.Modified = True
        ' In this class Modified is cleared only by a successful GetItemAsync load or by a fully
        ' successful SaveDataAsync.
        Modified = True
        ' PropertyModified runs last, after the item and the collection are already flagged, and
        ' receives the field name, the value before the write and True.
        PropertyModified("ContactID", PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ContactID_Label As String
    Get
      ' LabelDsc is handed to the user-code hook, which may fill it. When the hook returns False,
      ' the language lookup overwrites it with the translation for "ContactID".
      Dim LabelDsc As String = ""
      ' A label from user code takes precedence. Otherwise the language string for the key is
      ' used, with the English text as its fallback.
      If Not UserGetLabelDsc("ContactID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Visible As Boolean
    Get
      ' User code can force Hide or Show. When it gives no answer, the field is shown. Any other
      ' result hides the field.
      Select Case UserCodeCheckVisibility("ContactID")
        ' The three named cases exclude one another, so their order does not change the result.
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          ' Both branches show the field, so the contact ID appears in every view mode unless user
          ' code hides it.
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            Return True
          End If
        Case Else
          ' Any result other than the three named values hides the field, so an unexpected value
          ' from user code leads to hiding rather than showing.
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ToolTip As String
    Get
      ' The getter assigns its own name as the return value. A tooltip from user code is used
      ' unless it is empty, and Nothing also counts as empty in this comparison.
      ContactID_ToolTip = UserDefinedToolTip("ContactID")
      If ContactID_ToolTip = "" Then ContactID_ToolTip = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
    End Get
  End Property

#End Region

#Region "EventDateTime"

  Public ReadOnly Property EventDateTime_Formatted As String
    Get
      Dim FormattedText As String = ""
      ' When the hook returns True its text is used as given, so a hook that leaves the text empty
      ' produces an empty string instead of a date.
      If Not UserGetFormattedValue("EventDateTime", FormattedText) Then
        ' The pattern gives a two-digit day, an abbreviated month name taken from the UI culture
        ' and a two-digit year. The time of day is not shown. An unset value still produces text
        ' rather than an empty string.
        FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDateTime)
      End If
      ' Both paths reach this line, since neither branch returns early.
      Return FormattedText
    End Get
  End Property

  ''' <summary>
  ''' The property is a non-nullable Date, so an absent value reads as Date.MinValue and never as
  ''' Nothing.
  ''' </summary>
  <VSEditor("tblSLARequestChangeEvent", "EventDateTime")>
  Public Property EventDateTime As Date
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns a fixed placeholder date that CDate parses from text.
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        ' The model's value is returned without a check, so a model with an unset date yields
        ' Date.MinValue.
        Return ItemModel.EventDateTime
      ElseIf LKSLARequestChangeEventViewModel IsNot Nothing Then
        ' The lookup row is asked for "EventDateTime", and GetValue converts the result to Date.
        Return LKSLARequestChangeEventViewModel.GetValue(Of Date)("EventDateTime")
      End If

      ' Nothing becomes Date.MinValue here, which EventDateTime_Visible treats as unset outside
      ' search mode.
      Return Nothing
    End Get
    Set(ByVal Value As Date)
      ' A Date cannot be Nothing, so no Value check is made as in the text setters; an assigned
      ' Nothing arrives as Date.MinValue and is stored like any other date.
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.EventDateTime
        If ChangePropertyValue(ItemModel.EventDateTime, Value, "EventDateTime") Then
          RaisePropertyChanged("EventDateTime")
          ' The formatted text is derived from this value, so it is announced too.
          ' EventDateTime_Visible also depends on the value but is not announced here.
          RaisePropertyChanged("EventDateTime_Formatted")
        End If
        ItemModel.MarkAsModified()
        ' The collection is flagged on every call, even when the same date is assigned again.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' Only the value before the write goes to PropertyModified; the new value is already in
        ' the model at this point.
        PropertyModified("EventDateTime", PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property EventDateTime_Label As String
    Get
      Dim LabelDsc As String = ""
      ' Here the hook key and the language key are both "EventDateTime". For the embedded contact
      ' and request fields further down, the two keys differ.
      If Not UserGetLabelDsc("EventDateTime", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("EventDateTime", "Event Date Time")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property EventDateTime_Visible As Boolean
    Get
      ' User code is asked first, under the property's own name.
      Select Case UserCodeCheckVisibility("EventDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          ' Search-and-select mode shows the field even when no date is set.
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' An unset date, which reads as Date.MinValue, hides the field outside search mode.
            If EventDateTime = Date.MinValue Then Return False
            ' Any date other than Date.MinValue shows the field.
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property EventDateTime_ToolTip As String
    Get
      EventDateTime_ToolTip = UserDefinedToolTip("EventDateTime")
      ' The language key adds "_ToolTip" to the field name. The second argument is the fallback
      ' text used when no translation exists.
      If EventDateTime_ToolTip = "" Then EventDateTime_ToolTip = XperiosLanguage.GetLanguageString("EventDateTime_ToolTip", "Enter Event Date Time")
    End Get
  End Property

#End Region

#Region "EventDetail"

  ''' <summary>
  ''' The attribute declares a maximum of 4000 characters, but the setter neither checks nor trims
  ''' the length.
  ''' </summary>
  <VSEditor("tblSLARequestChangeEvent", "EventDetail", MaxLength:=4000)>
  Public Property EventDetail As String
    Get
      ' Design mode returns placeholder text built from the field name.
      If Bootstrapper.IsDesignMode Then
        Return "(EventDetail Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.EventDetail
      ElseIf LKSLARequestChangeEventViewModel IsNot Nothing Then
        ' GetValue(Of String) reads the detail text from the lookup row under the same column
        ' name.
        Return LKSLARequestChangeEventViewModel.GetValue(Of String)("EventDetail")
      End If
      ' When there is no source this returns Nothing, not an empty string; EventDetail_Visible
      ' treats the two the same way.
      Return Nothing
    End Get
    Set(ByVal Value As String)
      ' Assigning Nothing is ignored, so Nothing cannot clear this field; an empty string is
      ' needed to clear it.
      If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        ' The old text is captured before the write so that the text before the edit can be
        ' reported.
        Dim PreviousValue = ItemModel.EventDetail
        If ChangePropertyValue(ItemModel.EventDetail, Value, "EventDetail") Then
          ' Only EventDetail is announced. EventDetail_Visible depends on whether the text is
          ' empty but is not announced.
          RaisePropertyChanged("EventDetail")
        End If
        ' This line runs even when the text is unchanged, so assigning the same detail again still
        ' marks the model.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("EventDetail", PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property EventDetail_Label As String
    Get
      Dim LabelDsc As String = ""
      ' The hook key and the language key are both the column name "EventDetail"; the English text
      ' is the fallback when no translation exists.
      If Not UserGetLabelDsc("EventDetail", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("EventDetail", "Event Detail")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property EventDetail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDetail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          ' In search-and-select mode the field is shown even when the detail is empty.
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Visual Basic "=" treats Nothing and "" as equal, so a missing detail and an empty
            ' one both hide the field outside search mode.
            If EventDetail = "" Then Return False
            ' Any text other than an empty one shows the field, including text made only of
            ' spaces, because nothing is trimmed.
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property EventDetail_ToolTip As String
    Get
      EventDetail_ToolTip = UserDefinedToolTip("EventDetail")
      If EventDetail_ToolTip = "" Then EventDetail_ToolTip = XperiosLanguage.GetLanguageString("EventDetail_ToolTip", "Enter Event Detail")
    End Get
  End Property

#End Region

#Region "EventType"

  Public ReadOnly Property EventType_Formatted As String
    Get
      ' The text starts empty, and that is what the hook path returns when the hook supplies
      ' nothing.
      Dim FormattedText As String = ""
      ' Formatting supplied by user code replaces the built-in names.
      If Not UserGetFormattedValue("EventType", FormattedText) Then
        ' Only the exact codes "A" and "S" get names; every other code gives an empty string. The
        ' Nothing case also catches "", because Visual Basic string comparison treats the two as
        ' equal.
        Select Case EventType
          Case Nothing : Return ""
          ' For example, design mode makes EventType return "A", so this getter gives "Admin"
          ' there.
          Case "A" : Return "Admin"
          Case "S" : Return "School"
          ' Any other code, such as "X", gives an empty string rather than the raw code.
          Case Else : Return ""
        End Select
      End If
      ' This line is reached only when the hook supplied the text, because every branch of the
      ' Select above returns directly.
      Return FormattedText
    End Get
  End Property

  ''' <summary>
  ''' The one-character limit matches the single-letter codes that EventType_Formatted names.
  ''' </summary>
  <VSEditor("tblSLARequestChangeEvent", "EventType", MaxLength:=1)>
  Public Property EventType As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "A"
      ElseIf ItemModel IsNot Nothing Then
        ' The model's code is returned as stored; it is not checked against "A" or "S".
        Return ItemModel.EventType
      ElseIf LKSLARequestChangeEventViewModel IsNot Nothing Then
        ' With only a lookup row, the code is read from it under the column name "EventType".
        Return LKSLARequestChangeEventViewModel.GetValue(Of String)("EventType")
      End If
      Return Nothing
    End Get
    Set(ByVal Value As String)
      ' Assigning Nothing is ignored here as well.
      If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        ' The old code is captured before the write for PropertyModified below.
        Dim PreviousValue = ItemModel.EventType
        If ChangePropertyValue(ItemModel.EventType, Value, "EventType") Then
          RaisePropertyChanged("EventType")
          ' The formatted name depends on the code, so it is announced along with it.
          RaisePropertyChanged("EventType_Formatted")
        End If
        ' Marking continues even when the same code is assigned again.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("EventType", PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property EventType_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("EventType", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("EventType", "Event Type")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property EventType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          ' Search-and-select mode shows the field even when no code is set.
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' A missing or empty code hides the field. Any other code keeps it visible, even one
            ' that EventType_Formatted does not name.
            If EventType = "" Then Return False
            ' For example, "S" and "X" both reach this line and show the field.
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Visibility of the "Admin" choice. Only user code can hide it; by default it is shown.
  ''' </summary>
  Public ReadOnly Property EventType_Admin_Visible As Boolean
    Get
      ' The hook key joins the field name and the choice name, so user code can target this one
      ' option.
      Select Case UserCodeCheckVisibility("EventType_Admin")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          ' The stored code is not checked, so the Admin choice stays available even while another
          ' code is selected.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Visibility of the "School" choice. Only user code can hide it; by default it is shown.
  ''' </summary>
  Public ReadOnly Property EventType_School_Visible As Boolean
    Get
      ' The key is "EventType_School", separate from the Admin switch, so user code can hide the
      ' two choices independently.
      Select Case UserCodeCheckVisibility("EventType_School")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          ' Shown by default, whatever EventType currently holds.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property EventType_ToolTip As String
    Get
      EventType_ToolTip = UserDefinedToolTip("EventType")
      If EventType_ToolTip = "" Then EventType_ToolTip = XperiosLanguage.GetLanguageString("EventType_ToolTip", "Enter Event Type")
    End Get
  End Property

#End Region

#Region "SLARequestChange"

  ''' <summary>
  ''' This key links the event to its request change. The embedded SLARequestChange_ fields further
  ''' down read the linked request row through SLARequestChange_SLARequestChangeLK.
  ''' </summary>
  <VSEditor("tblSLARequestChangeEvent", "SLARequestChange")>
  Public Property SLARequestChange As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns a fixed placeholder key without reading any source.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.SLARequestChange
      ElseIf LKSLARequestChangeEventViewModel IsNot Nothing Then
        ' The link is stored in the lookup row under its own column name, whereas the event's own
        ' key is read from "ID".
        Return LKSLARequestChangeEventViewModel.GetValue(Of Guid)("SLARequestChange")
      End If
      Return Nothing
    End Get
    Set(ByVal Value As Guid)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.SLARequestChange
        ' The setter only announces the lookup property here; it does not fetch a new request row
        ' itself.
        If ChangePropertyValue(ItemModel.SLARequestChange, Value, "SLARequestChange") Then
          RaisePropertyChanged("SLARequestChange")
          ' The linked request lookup is announced as well, so the embedded request fields
          ' refresh.
          RaisePropertyChanged("SLARequestChange_SLARequestChangeLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("SLARequestChange", PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property SLARequestChange_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("SLARequestChange", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("SLARequestChange", "SLARequest Change")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' No empty check is made on the link key, so even an unset link is shown outside
            ' search mode.
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_ToolTip As String
    Get
      SLARequestChange_ToolTip = UserDefinedToolTip("SLARequestChange")
      If SLARequestChange_ToolTip = "" Then SLARequestChange_ToolTip = XperiosLanguage.GetLanguageString("SLARequestChange_ToolTip", "Enter SLARequest Change")
    End Get
  End Property

#End Region

#Region "SLARequestEvent"

  ''' <summary>
  ''' This is the record's key. GetItemAsync and both sync calls use it.
  ''' </summary>
  <VSEditor("tblSLARequestChangeEvent", "SLARequestEvent")>
  Public Property SLARequestEvent As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.SLARequestEvent
      ElseIf LKSLARequestChangeEventViewModel IsNot Nothing Then
        ' The lookup row holds the event key under "ID", not under this property's name.
        Return LKSLARequestChangeEventViewModel.GetValue(Of Guid)("ID")
      End If
      ' With no model and no lookup this returns the default Guid, and a GetItemAsync call without
      ' an ID passes that value to the proxy.
      Return Nothing
    End Get
    Set(ByVal Value As Guid)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.SLARequestEvent
        ' Changing the key does not reload anything; the next GetItemAsync call without an ID
        ' fetches by the new value.
        If ChangePropertyValue(ItemModel.SLARequestEvent, Value, "SLARequestEvent") Then
          RaisePropertyChanged("SLARequestEvent")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("SLARequestEvent", PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property SLARequestEvent_Label As String
    Get
      Dim LabelDsc As String = ""
      ' The key's label uses the language key "SLARequestEvent", and the user-code hook is asked
      ' under the same name first.
      If Not UserGetLabelDsc("SLARequestEvent", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("SLARequestEvent", "SLARequest Event")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestEvent_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestEvent")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' The key is shown in every mode, since no empty check applies to it.
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SLARequestEvent_ToolTip As String
    Get
      SLARequestEvent_ToolTip = UserDefinedToolTip("SLARequestEvent")
      If SLARequestEvent_ToolTip = "" Then SLARequestEvent_ToolTip = XperiosLanguage.GetLanguageString("SLARequestEvent_ToolTip", "Enter SLARequest Event")
    End Get
  End Property

#End Region


#End Region

#Region "Virtual Properties (Embedded LK Fields)"

#Region "ContactID (LK:Contact)"

  ''' <summary>
  ''' From here on the properties are read-only views of the linked contact lookup, and the
  ''' attribute names tblContact as their source table.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property ContactID_ContactName As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design placeholder includes the column name, so each embedded field shows different
        ' text in the designer.
        Return "(ContactName Value)"
      Else
        ' The null-conditional gives Nothing when no contact lookup is attached. The visibility
        ' rule treats that as empty.
        Return ContactID_ContactLK?.ContactName
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactName_Label As String
    Get
      Dim LabelDsc As String = ""
      ' The hook key carries the "ContactID_" prefix, but the language key is the bare column name
      ' "ContactName", so the translation is looked up under the contact column rather than under
      ' this property.
      If Not UserGetLabelDsc("ContactID_ContactName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' For example, with no contact lookup attached the getter returns Nothing, which
            ' equals "" here, so the field is hidden outside search mode.
            If ContactID_ContactName = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property ContactID_Individual As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns False for this flag.
        Return False
      Else
        ' The null-conditional gives a nullable Boolean, which is converted to the property's
        ' Boolean type on return.
        Return ContactID_ContactLK?.Individual
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Individual_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_Individual", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Individual", "Individual")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Both branches return True, so True and False values alike are displayed.
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute limits the title to 10 characters.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property ContactID_Title As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Title Value)"
      Else
        ' Returns Nothing when no contact lookup is attached.
        Return ContactID_ContactLK?.Title
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Title_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_Title", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Nothing is trimmed, so a title made of spaces counts as present and shows the field.
            If ContactID_Title = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property ContactID_FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      Else
        Return ContactID_ContactLK?.FirstName
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_FirstName_Label As String
    Get
      Dim LabelDsc As String = ""
      ' The hook key "ContactID_FirstName" and the language key "FirstName" differ, as they do for
      ' every embedded contact field.
      If Not UserGetLabelDsc("ContactID_FirstName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Hidden outside search mode when the first name is missing or empty.
            If ContactID_FirstName = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
  Public ReadOnly Property ContactID_MiddleName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(MiddleName Value)"
      Else
        ' A missing or empty middle name gives Nothing or "", and the visibility check below hides
        ' the field in both cases.
        Return ContactID_ContactLK?.MiddleName
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_MiddleName_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_MiddleName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_MiddleName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If ContactID_MiddleName = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property ContactID_LastName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      Else
        Return ContactID_ContactLK?.LastName
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_LastName_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_LastName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' The same empty rule applies as for the other name parts: Nothing and "" both hide
            ' the field.
            If ContactID_LastName = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
  Public ReadOnly Property ContactID_KnownAs As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(KnownAs Value)"
      Else
        Return ContactID_ContactLK?.KnownAs
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_KnownAs_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_KnownAs", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_KnownAs")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If ContactID_KnownAs = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property ContactID_Email As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Email Value)"
      Else
        ' The email text is passed through unchanged; this getter checks no format.
        Return ContactID_ContactLK?.Email
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Email_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_Email", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Email", "Email")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If ContactID_Email = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public ReadOnly Property ContactID_WorkEmail As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(WorkEmail Value)"
      Else
        ' Read separately from ContactID_Email, so the two addresses can differ and each has its
        ' own visibility.
        Return ContactID_ContactLK?.WorkEmail
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_WorkEmail_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_WorkEmail", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_WorkEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If ContactID_WorkEmail = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The limit here is 256 characters, more than any other embedded contact text field except the
  ''' notes and the tags.
  ''' </summary>
  <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
  Public ReadOnly Property ContactID_WebSiteURL As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(WebSiteURL Value)"
      Else
        Return ContactID_ContactLK?.WebSiteURL
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_WebSiteURL_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_WebSiteURL", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_WebSiteURL")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If ContactID_WebSiteURL = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property ContactID_LandLine1 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LandLine1 Value)"
      Else
        ' Phone numbers are held as text of up to 20 characters, so the getter passes them through
        ' with no numeric parsing.
        Return ContactID_ContactLK?.LandLine1
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_LandLine1_Label As String
    Get
      Dim LabelDsc As String = ""
      ' The language key "LandLine1" is the column name; the hook key adds the "ContactID_"
      ' prefix.
      If Not UserGetLabelDsc("ContactID_LandLine1", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' This check looks only at the first land line, so a contact with only a second land
            ' line shows just that field.
            If ContactID_LandLine1 = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
  Public ReadOnly Property ContactID_LandLine2 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LandLine2 Value)"
      Else
        Return ContactID_ContactLK?.LandLine2
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_LandLine2_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_LandLine2", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LandLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Hidden when empty, regardless of the first land line.
            If ContactID_LandLine2 = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property ContactID_Mobile1 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Mobile1 Value)"
      Else
        Return ContactID_ContactLK?.Mobile1
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Mobile1_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_Mobile1", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' An empty first mobile hides this field even when the second mobile is set, because
            ' each field is judged on its own value.
            If ContactID_Mobile1 = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
  Public ReadOnly Property ContactID_Mobile2 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Mobile2 Value)"
      Else
        Return ContactID_ContactLK?.Mobile2
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Mobile2_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_Mobile2", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Mobile2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If ContactID_Mobile2 = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property ContactID_AddressLine1 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AddressLine1 Value)"
      Else
        Return ContactID_ContactLK?.AddressLine1
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_AddressLine1_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_AddressLine1", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Each address line is judged alone, so a contact with only a second line shows that
            ' line but not the first.
            If ContactID_AddressLine1 = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property ContactID_AddressLine2 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AddressLine2 Value)"
      Else
        Return ContactID_ContactLK?.AddressLine2
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_AddressLine2_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_AddressLine2", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If ContactID_AddressLine2 = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property ContactID_Town As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Town Value)"
      Else
        Return ContactID_ContactLK?.Town
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Town_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_Town", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Town", "Town")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' An empty town hides this field even when other parts of the address are present.
            If ContactID_Town = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property ContactID_County As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(County Value)"
      Else
        Return ContactID_ContactLK?.County
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_County_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_County", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("County", "County")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If ContactID_County = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property ContactID_PostCode As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PostCode Value)"
      Else
        Return ContactID_ContactLK?.PostCode
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_PostCode_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_PostCode", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' A post code made of spaces counts as present, since the comparison does not trim.
            If ContactID_PostCode = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' At most three characters, as the attribute declares.
  ''' </summary>
  <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property ContactID_CountryCode As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(CountryCode Value)"
      Else
        Return ContactID_ContactLK?.CountryCode
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_CountryCode_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_CountryCode", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_CountryCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' An empty or missing country code hides the field outside search mode.
            If ContactID_CountryCode = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "CreatedDate")>
  Public ReadOnly Property ContactID_CreatedDate As Date
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns the same fixed placeholder date that the other date fields use.
        Return CDate("01-Jan-2000")
      Else
        ' The nullable result of the null-conditional is converted to the property's non-nullable
        ' Date type on return.
        Return ContactID_ContactLK?.CreatedDate
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_CreatedDate_Formatted As String
    Get
      Dim FormattedText As String = ""
      If Not UserGetFormattedValue("ContactID_CreatedDate", FormattedText) Then
        ' A non-nullable date needs no HasValue check, so an unset created date still yields
        ' formatted text for Date.MinValue.
        FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
      End If
      Return FormattedText
    End Get
  End Property

  Public ReadOnly Property ContactID_CreatedDate_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_CreatedDate", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Date.MinValue counts as unset and hides the field outside search mode.
            If ContactID_CreatedDate = Date.MinValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ActiveToDate")>
  Public ReadOnly Property ContactID_ActiveToDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design value has a value, so in design mode both the formatted text and the
        ' visibility check treat the date as present.
        Return CDate("01-Jan-2000")
      Else
        ' Returns Nothing when no contact lookup is attached or when the lookup's date itself has
        ' no value.
        Return ContactID_ContactLK?.ActiveToDate
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
    Get
      Dim FormattedText As String = ""
      If Not UserGetFormattedValue("ContactID_ActiveToDate", FormattedText) Then
        ' A missing date formats to an empty string rather than to a placeholder date.
        If ContactID_ActiveToDate.HasValue Then
          ' The nullable is boxed together with its value, so the date pattern is applied to the
          ' underlying Date.
          FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
        End If
      End If
      Return FormattedText
    End Get
  End Property

  Public ReadOnly Property ContactID_ActiveToDate_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_ActiveToDate", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Outside search mode the field is shown only when a date is present.
            If Not ContactID_ActiveToDate.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property ContactID_ContactCategory As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns 0, so the formatted text reads "None" and the field is hidden
        ' outside search mode.
        Return 0
      Else
        ' The null-conditional result is converted to Integer on return.
        Return ContactID_ContactLK?.ContactCategory
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_Formatted As String
    Get
      Dim FormattedText As String = ""
      If Not UserGetFormattedValue("ContactID_ContactCategory", FormattedText) Then
        ' Every listed category code is a single power of two, and each case matches one exact
        ' value. A value that matches no single case, such as 3, shows as an empty string. The
        ' order of the cases makes no difference.
        Select Case ContactID_ContactCategory
          ' Category 0 is named "None", and ContactID_ContactCategory_Visible treats this same
          ' value as unset.
          Case 0 : Return "None"
          Case 1 : Return "User"
          Case 1024 : Return "XperiosTeacher"
          Case 128 : Return "Prospect"
          Case 16 : Return "Centre"
          Case 16384 : Return "Repairer"
          Case 2 : Return "Debtor"
          Case 256 : Return "ParentGuardian"
          Case 32 : Return "Teacher"
          Case 32768 : Return "XperiosCustomer"
          Case 4 : Return "Creditor"
          Case 512 : Return "Pupil"
          Case 64 : Return "Booker"
          Case 8 : Return "School"
          Case 8192 : Return "XperiosUser"
          ' For example, 40 contains both 32 and 8 but matches no single case, so it shows as an
          ' empty string.
          Case Else : Return ""
        End Select
      End If
      ' Reached only when the hook supplied the text, since every branch of the Select returns
      ' directly.
      Return FormattedText
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_ContactCategory", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' For an Integer, "= Nothing" compares with 0, so the "None" category hides the field
            ' outside search mode.
            If ContactID_ContactCategory = Nothing Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Each category choice has its own visibility switch. Only user code can hide one; by default it
  ''' is shown.
  ''' </summary>
  Public ReadOnly Property ContactID_ContactCategory_None_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_None")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          ' The contact's stored category is not checked, so this choice is offered whatever the
          ' value is.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_User_Visible As Boolean
    Get
      ' The key is "ContactID_ContactCategory_User", so user code can hide this one choice.
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_User")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible As Boolean
    Get
      ' Each choice reads its own hook key, so hiding one category leaves the others visible.
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_Centre_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible As Boolean
    Get
      ' This choice matches code 16384, which ContactID_ContactCategory_Formatted names
      ' "Repairer", and its switch is read under that same name.
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible As Boolean
    Get
      ' This choice matches code 256, which the formatted text names "ParentGuardian".
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible As Boolean
    Get
      ' This choice matches code 512, shown as "Pupil" in the formatted text.
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_Booker_Visible As Boolean
    Get
      ' This choice matches code 64, shown as "Booker".
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_School_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_School")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The notes allow up to 10000 characters, the largest limit among the embedded fields.
  ''' </summary>
  <VSEditor("tblContact", "Notes", MaxLength:=10000)>
  Public ReadOnly Property ContactID_Notes As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Notes Value)"
      Else
        Return ContactID_ContactLK?.Notes
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Notes_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_Notes", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If ContactID_Notes = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property ContactID_ZendevioContactID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns a fixed placeholder key that has a value, so the field counts as
        ' present there.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return ContactID_ContactLK?.ZendevioContactID
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_ZendevioContactID_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_ZendevioContactID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Any key that is present shows the field, whatever its value; only a missing key
            ' hides it.
            If Not ContactID_ZendevioContactID.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "BusinessType")>
  Public ReadOnly Property ContactID_BusinessType As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return ContactID_ContactLK?.BusinessType
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_BusinessType_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_BusinessType", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_BusinessType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' A nullable key with no value hides the field outside search mode.
            If Not ContactID_BusinessType.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Longitude")>
  Public ReadOnly Property ContactID_Longitude As Single
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns 1.0, which is not zero, so the visibility rule keeps the field
        ' shown.
        Return CSng(1.0)
      Else
        ' The null-conditional result is converted to Single on return.
        Return ContactID_ContactLK?.Longitude
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Longitude_Formatted As String
    Get
      Dim FormattedText As String = ""
      If Not UserGetFormattedValue("ContactID_Longitude", FormattedText) Then
        ' With no format provider, String.Format uses the current culture rather than the UI
        ' culture used for the dates, so the decimal separator follows CurrentCulture.
        FormattedText = String.Format("{0}", ContactID_Longitude)
      End If
      Return FormattedText
    End Get
  End Property

  Public ReadOnly Property ContactID_Longitude_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_Longitude", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Longitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Longitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' A value of exactly 0.0 counts as unset and hides the field outside search mode.
            If ContactID_Longitude = CSng(0.0) Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Latitude")>
  Public ReadOnly Property ContactID_Latitude As Single
    Get
      If Bootstrapper.IsDesignMode Then
        Return CSng(1.0)
      Else
        Return ContactID_ContactLK?.Latitude
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Latitude_Formatted As String
    Get
      Dim FormattedText As String = ""
      If Not UserGetFormattedValue("ContactID_Latitude", FormattedText) Then
        ' For example, a latitude of 51.5 is formatted as "51.5" under a culture that uses a point
        ' as decimal separator and as "51,5" under one that uses a comma.
        FormattedText = String.Format("{0}", ContactID_Latitude)
      End If
      Return FormattedText
    End Get
  End Property

  Public ReadOnly Property ContactID_Latitude_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_Latitude", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Latitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Latitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' A value of exactly 0.0 counts as unset and hides the field outside search mode.
            If ContactID_Latitude = CSng(0.0) Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return ContactID_ContactLK?.BlockAllCommunication
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_BlockAllCommunication", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' A Boolean flag has no empty state, so it always shows unless user code hides it.
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The tags are held as one text value of up to 4000 characters, and this getter does not split
  ''' them.
  ''' </summary>
  <VSEditor("tblContact", "Tags", MaxLength:=4000)>
  Public ReadOnly Property ContactID_Tags As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Tags Value)"
      Else
        Return ContactID_ContactLK?.Tags
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Tags_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_Tags", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If ContactID_Tags = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID_Archive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_Archive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            ' Both branches return True, so this switch depends only on the user-code hook.
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "AnonymisedDate")>
  Public ReadOnly Property ContactID_AnonymisedDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return ContactID_ContactLK?.AnonymisedDate
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
    Get
      Dim FormattedText As String = ""
      If Not UserGetFormattedValue("ContactID_AnonymisedDate", FormattedText) Then
        If ContactID_AnonymisedDate.HasValue Then
          FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
        End If
      End If
      Return FormattedText
    End Get
  End Property

  Public ReadOnly Property ContactID_AnonymisedDate_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_AnonymisedDate", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If Not ContactID_AnonymisedDate.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "UserArchive")>
  Public ReadOnly Property ContactID_UserArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' Converted to Boolean on return from the nullable null-conditional result, like the other
        ' archive flags.
        Return ContactID_ContactLK?.UserArchive
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_UserArchive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_UserArchive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_UserArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_UserArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Archive flags are shown in every mode, set or not, unless user code hides them.
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "DebtorArchive")>
  Public ReadOnly Property ContactID_DebtorArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return ContactID_ContactLK?.DebtorArchive
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_DebtorArchive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_DebtorArchive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_DebtorArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_DebtorArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "SchoolArchive")>
  Public ReadOnly Property ContactID_SchoolArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return ContactID_ContactLK?.SchoolArchive
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_SchoolArchive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_SchoolArchive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_SchoolArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "CentreArchive")>
  Public ReadOnly Property ContactID_CentreArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return ContactID_ContactLK?.CentreArchive
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_CentreArchive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_CentreArchive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_CentreArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_CentreArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "TeacherArchive")>
  Public ReadOnly Property ContactID_TeacherArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return ContactID_ContactLK?.TeacherArchive
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_TeacherArchive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_TeacherArchive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_TeacherArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "BookerArchive")>
  Public ReadOnly Property ContactID_BookerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return ContactID_ContactLK?.BookerArchive
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_BookerArchive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_BookerArchive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_BookerArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_BookerArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "PupilArchive")>
  Public ReadOnly Property ContactID_PupilArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return ContactID_ContactLK?.PupilArchive
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_PupilArchive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_PupilArchive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_PupilArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_PupilArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "RepairerArchive")>
  Public ReadOnly Property ContactID_RepairerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return ContactID_ContactLK?.RepairerArchive
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_RepairerArchive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_RepairerArchive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_RepairerArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "CustomerArchive")>
  Public ReadOnly Property ContactID_CustomerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return ContactID_ContactLK?.CustomerArchive
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_CustomerArchive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_CustomerArchive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_CustomerArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The account number is text of up to 30 characters, so leading zeros and letters stay as
  ''' stored.
  ''' </summary>
  <VSEditor("", "AccountNo", MaxLength:=30)>
  Public ReadOnly Property ContactID_AccountNo As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AccountNo Value)"
      Else
        Return ContactID_ContactLK?.AccountNo
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_AccountNo_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_AccountNo", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_AccountNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_AccountNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If ContactID_AccountNo = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "CustomerNo")>
  Public ReadOnly Property ContactID_CustomerNo As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns 1, which is not zero, so the field stays visible.
        Return 1
      Else
        ' Converted to Integer on return from the nullable null-conditional result.
        Return ContactID_ContactLK?.CustomerNo
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_CustomerNo_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_CustomerNo", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_CustomerNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' A customer number of 0 counts as unset.
            If ContactID_CustomerNo = 0 Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute names tblSchool for this key and the next two area keys, although all three are
  ''' read from the contact lookup.
  ''' </summary>
  <VSEditor("tblSchool", "SchoolArea")>
  Public ReadOnly Property ContactID_SchoolArea As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return ContactID_ContactLK?.SchoolArea
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_SchoolArea_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_SchoolArea", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_SchoolArea_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Each area key is checked only on its own HasValue, so a contact may show one area
            ' and hide the others.
            If Not ContactID_SchoolArea.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSchool", "CentreArea")>
  Public ReadOnly Property ContactID_CentreArea As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return ContactID_ContactLK?.CentreArea
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_CentreArea_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_CentreArea", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_CentreArea_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_CentreArea")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If Not ContactID_CentreArea.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSchool", "TeacherArea")>
  Public ReadOnly Property ContactID_TeacherArea As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return ContactID_ContactLK?.TeacherArea
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_TeacherArea_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_TeacherArea", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_TeacherArea_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If Not ContactID_TeacherArea.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "SchoolName", MaxLength:=100)>
  Public ReadOnly Property ContactID_SchoolName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SchoolName Value)"
      Else
        Return ContactID_ContactLK?.SchoolName
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_SchoolName_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ContactID_SchoolName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_SchoolName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_SchoolName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' A missing or empty school name hides the field outside search mode.
            If ContactID_SchoolName = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' From here on the properties read the linked request-change lookup instead of the contact, and
  ''' the attribute names tblSLARequestChange as their source.
  ''' </summary>
  <VSEditor("tblSLARequestChange", "RequestDate")>
  Public ReadOnly Property SLARequestChange_RequestDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' The null-conditional gives Nothing when no request lookup is attached, and the field
        ' then shows no date.
        Return SLARequestChange_SLARequestChangeLK?.RequestDate
      End If
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequestDate_Formatted As String
    Get
      Dim FormattedText As String = ""
      If Not UserGetFormattedValue("SLARequestChange_RequestDate", FormattedText) Then
        If SLARequestChange_RequestDate.HasValue Then
          ' The nullable is boxed together with its value before formatting, and the pattern
          ' produces only day, month and year.
          FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SLARequestChange_RequestDate)
        End If
      End If
      Return FormattedText
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequestDate_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("SLARequestChange_RequestDate", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequestDate", "Request Date")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequestDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange_RequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            If Not SLARequestChange_RequestDate.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSLARequestChange", "ContactID")>
  Public ReadOnly Property SLARequestChange_ContactID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Converted to the non-nullable Guid type on return from the nullable null-conditional
        ' result.
        Return SLARequestChange_SLARequestChangeLK?.ContactID
      End If
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_ContactID_Label As String
    Get
      Dim LabelDsc As String = ""
      ' The language key "ContactID" is the same one that ContactID_Label uses, so both labels
      ' show the same translation unless their separate hook keys supply different text.
      If Not UserGetLabelDsc("SLARequestChange_ContactID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_ContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange_ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' No empty check is made, so the request's contact key is shown in every mode.
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSLARequestChange", "SchoolID")>
  Public ReadOnly Property SLARequestChange_SchoolID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return SLARequestChange_SLARequestChangeLK?.SchoolID
      End If
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_SchoolID_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("SLARequestChange_SchoolID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_SchoolID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange_SchoolID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Like the contact key above, the school key is shown in every mode.
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSLARequestChange", "ActivityPlan")>
  Public ReadOnly Property SLARequestChange_ActivityPlan As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return SLARequestChange_SLARequestChangeLK?.ActivityPlan
      End If
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_ActivityPlan_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("SLARequestChange_ActivityPlan", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_ActivityPlan_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange_ActivityPlan")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Outside search mode, only a missing activity plan hides the field.
            If Not SLARequestChange_ActivityPlan.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSLARequestChange", "Activity")>
  Public ReadOnly Property SLARequestChange_Activity As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return SLARequestChange_SLARequestChangeLK?.Activity
      End If
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_Activity_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("SLARequestChange_Activity", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Activity", "Activity")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_Activity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange_Activity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Activity is read separately from ActivityPlan, and each field hides only when its
            ' own value is missing.
            If Not SLARequestChange_Activity.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSLARequestChange", "RequiredWeekStart")>
  Public ReadOnly Property SLARequestChange_RequiredWeekStart As Date
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' The result is converted to the property's non-nullable Date type on return.
        Return SLARequestChange_SLARequestChangeLK?.RequiredWeekStart
      End If
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequiredWeekStart_Formatted As String
    Get
      Dim FormattedText As String = ""
      If Not UserGetFormattedValue("SLARequestChange_RequiredWeekStart", FormattedText) Then
        ' This non-nullable date gets no HasValue check, so Date.MinValue is formatted like any
        ' other value.
        FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SLARequestChange_RequiredWeekStart)
      End If
      Return FormattedText
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequiredWeekStart_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("SLARequestChange_RequiredWeekStart", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequiredWeekStart", "Required Week Start")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequiredWeekStart_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange_RequiredWeekStart")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Date.MinValue counts as unset and hides the field outside search mode.
            If SLARequestChange_RequiredWeekStart = Date.MinValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSLARequestChange", "RequiredDayNo")>
  Public ReadOnly Property SLARequestChange_RequiredDayNo As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns 1 as a Byte.
        Return CByte(1)
      Else
        ' The result is converted to Byte on return, so the day number lies in the range 0 to 255.
        Return SLARequestChange_SLARequestChangeLK?.RequiredDayNo
      End If
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequiredDayNo_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("SLARequestChange_RequiredDayNo", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequiredDayNo", "Required Day No")
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' A day number of 0 is not treated as unset here; the field shows in every view mode unless user
  ''' code hides it.
  ''' </summary>
  Public ReadOnly Property SLARequestChange_RequiredDayNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange_RequiredDayNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSLARequestChange", "RequiredTime")>
  Public ReadOnly Property SLARequestChange_RequiredTime As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return SLARequestChange_SLARequestChangeLK?.RequiredTime
      End If
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequiredTime_Formatted As String
    Get
      Dim FormattedText As String = ""
      If Not UserGetFormattedValue("SLARequestChange_RequiredTime", FormattedText) Then
        If SLARequestChange_RequiredTime.HasValue Then
          FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SLARequestChange_RequiredTime)
        End If
      End If
      Return FormattedText
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequiredTime_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("SLARequestChange_RequiredTime", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequiredTime", "Required Time")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequiredTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange_RequiredTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' A missing time hides the field outside search mode.
            If Not SLARequestChange_RequiredTime.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSLARequestChange", "RequiredDuration")>
  Public ReadOnly Property SLARequestChange_RequiredDuration As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns 1, which passes the non-zero check in the visibility rule.
        Return 1
      Else
        Return SLARequestChange_SLARequestChangeLK?.RequiredDuration
      End If
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequiredDuration_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("SLARequestChange_RequiredDuration", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequiredDuration", "Required Duration")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_RequiredDuration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange_RequiredDuration")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' A duration of 0 counts as unset.
            If SLARequestChange_RequiredDuration = 0 Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSLARequestChange", "Actioned")>
  Public ReadOnly Property SLARequestChange_Actioned As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return SLARequestChange_SLARequestChangeLK?.Actioned
      End If
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_Actioned_Formatted As String
    Get
      Dim FormattedText As String = ""
      If Not UserGetFormattedValue("SLARequestChange_Actioned", FormattedText) Then
        If SLARequestChange_Actioned.HasValue Then
          FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SLARequestChange_Actioned)
        End If
      End If
      Return FormattedText
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_Actioned_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("SLARequestChange_Actioned", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Actioned", "Actioned")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_Actioned_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange_Actioned")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' A missing actioned date hides this field outside search mode, and any date that is
            ' present shows it.
            If Not SLARequestChange_Actioned.HasValue Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSLARequestChange", "Notes", MaxLength:=4000)>
  Public ReadOnly Property SLARequestChange_Notes As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Notes Value)"
      Else
        Return SLARequestChange_SLARequestChangeLK?.Notes
      End If
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_Notes_Label As String
    Get
      Dim LabelDsc As String = ""
      ' This label shares the language key "Notes" with ContactID_Notes_Label, but the hook keys
      ' differ, so user code can relabel each one separately.
      If Not UserGetLabelDsc("SLARequestChange_Notes", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SLARequestChange_Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ComponentViewMode.SearchAndSelect Then
            Return True
          Else
            ' Missing or empty request notes hide the field outside search mode.
            If SLARequestChange_Notes = "" Then Return False
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

#Region "Standard ViewModel Overrides"

  ''' <summary>
  ''' Fetches the record only when no model is held yet. Otherwise it answers with a default reply
  ''' and makes no server call, even if the held model is out of date.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    If ItemModel Is Nothing Then
      ' GetItemAsync still applies UpdateRequiredAsync, so even with no model held the reply may
      ' be a default one with nothing loaded.
      Return Await GetItemAsync()
    Else
      ' A new default reply is returned without any server call.
      Return New ServerReplyContext
    End If
  End Function

  Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The key comes from SLARequestEvent, which reads the model first and then the lookup row's
    ' "ID" value. With neither present the key is an empty Guid.
    Return Await GetItemAsync(SLARequestEvent, IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' Loads one event by key. It runs only when UpdateRequiredAsync allows it. Otherwise it returns
  ''' a default reply and leaves the current model untouched. A successful call that finds no record
  ''' becomes a failed reply with a not-found error, and ItemModel keeps its old value.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The mask is stored before the update check, so it is recorded even when no load follows.
    Me.IncludeDependantsMask = IncludeDependantsMask
    If Await UpdateRequiredAsync() Then
      ' A standalone item loads its own lookups. An item inside a collection reads
      ' SLARequestChangeLK from the parent collection instead, so nothing is loaded here for it.
      If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
      ' BeforeGetItem runs after any lookup load and before the proxy call, so it sees the lookups
      ' but still the old model.
      BeforeGetItem()
      'Read the model data
      Dim ModelReply As ServerModelReplyContext(Of Models.SLARequestChangeEventModel) = Await New DataProxy.SLARequestChangeEventProxy(UseMaster, False).GetSLARequestChangeEventModelAsync(ID)

      If ModelReply.Success Then
        If ModelReply.Model Is Nothing Then
          ' ResultInformation is cleared so that the not-found reply carries only the error.
          ModelReply.ResultInformation = ""
          ModelReply.Success = False
          ' The message includes the requested key through string interpolation.
          ModelReply.ErrorContext = New ErrorContext($"SLARequestChangeEvent with ID {ID} not found", "", "")
          ' Returning here skips the linked tables, the after-load hook and the clearing of
          ' Modified.
          Return ModelReply.ToServerReplyContext
        End If
        ' ItemModel is replaced before the linked tables and the after-load hook run, because both
        ' work on the newly loaded record.
        ItemModel = ModelReply.Model
        'Load Linked Tables
        Dim LinkedTablesReply As ServerReplyContext = Await LoadLinkedTablesAsync()
        Dim AfterGetItemReply As ServerReplyContext = Await AfterGetItemAsync()
        ' Cleared last, so values set during loading or by the after-load hook do not count as
        ' edits.
        Modified = False
      End If
      ' When the proxy call itself fails, its reply is passed back unchanged and the previous
      ' ItemModel stays in place.
      Return ModelReply.ToServerReplyContext
    End If
    ' Modified is not cleared on this path, so pending edits stay flagged.
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Returns a default reply and does no loading.
  ''' </summary>
  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    ' Task.FromResult wraps a reply that is already complete, so awaiting it finishes at once.
    Return Await Task.FromResult(New ServerReplyContext)

  End Function

  ''' <summary>
  ''' No linked tables are loaded for this record; the method returns a default reply.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

    ' GetItemAsync awaits this right after replacing ItemModel. Because it returns at once,
    ' control passes straight on to AfterGetItemAsync.
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' Saving runs in a fixed order: user code before the update, the proxy update, user code after
  ''' the update, then the sync update. Each step runs only when the step before it succeeded, and
  ''' the first failing reply is the one returned. On any failure Modified stays True, so the record
  ''' can be saved again.
  ''' </summary>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    ' A failed reply from the before-update hook stops the save before anything is sent to the
    ' server.
    Dim SLARequestChangeEventReply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
    If SLARequestChangeEventReply.Success Then
      ' UseMaster and False are passed here just as in GetItemAsync.
      Dim DataProxy As New DataProxy.SLARequestChangeEventProxy(UseMaster, False)
      ' The whole model goes to the update, whereas the sync step afterwards sends a reduced copy.
      SLARequestChangeEventReply = Await DataProxy.UpdateSLARequestChangeEventModelAsync(ItemModel)
      If SLARequestChangeEventReply.Success Then
        ' The after-update hook runs only after the server has accepted the update. If the hook
        ' fails, its reply is returned and Modified stays True even though the server already
        ' holds the change.
        SLARequestChangeEventReply = Await AfterUpdateUserCodeAsync()
        If SLARequestChangeEventReply.Success Then
          ' Modified is cleared before the sync step, so a failing sync still leaves the item
          ' counted as saved.
          Modified = False
          ' Sync data is sent only after a fully successful save, through the same proxy instance.
          ' Its outcome does not change the reply returned by SaveDataAsync.
          Await UpdateLKDataAsync(DataProxy)
        End If
      End If
    End If
    Return SLARequestChangeEventReply
  End Function

#End Region

  ''' <summary>
  ''' Copies the saved state to the sync store. When both flags hold, added or modified takes
  ''' precedence over deleted. A record that is neither sends nothing. ItemModel must not be Nothing
  ''' here.
  ''' </summary>
  Public Async Function UpdateLKDataAsync(SLARequestChangeEventProxy As DataProxy.SLARequestChangeEventProxy) As Task
    If ItemModel.WasAddedOrModified Then
      ' The model sent is new and carries only these six fields, built from the view-model
      ' properties rather than taken from ItemModel itself.
      Await SLARequestChangeEventProxy.UpdateSLARequestChangeEventToSyncAsync(True, New Models.SLARequestChangeEventModel With {.SLARequestEvent = SLARequestEvent, .SLARequestChange = SLARequestChange, .ContactID = ContactID, .EventType = EventType, .EventDateTime = EventDateTime, .EventDetail = EventDetail})
    ElseIf ItemModel.WasDeleted Then
      ' Only the event key is needed to remove the sync copy.
      Await SLARequestChangeEventProxy.DeleteSLARequestChangeEventToSyncAsync(True, SLARequestEvent)
    End If
  End Function

#Region "Lookup Fields"

  ''' <summary>
  ''' Loads the request-change lookup list and publishes it through SLARequestChangeLK. It returns
  ''' True whether or not the server call succeeded. A failed call leaves an empty list, not
  ''' Nothing.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' Once set, the flag is not cleared in this method, so later calls do not retry a failed load.
    If LookupsLoaded Then Return True
    ' The flag is set before the first await. A second call made while the lookup request is still
    ' running therefore returns True at once instead of starting another request.
    LookupsLoaded = True
    ' ConfigureAwait(False) lets the rest of this method, including the change notifications
    ' below, continue on a thread other than the caller's.
    Dim LK As ServerLKModelListReplyContext(Of Models.LKSLARequestChangeModel) = Await New DataProxy.SLARequestChangeProxy(UseMaster, False).SLARequestChangeLookupAsync("").ConfigureAwait(False)
    ' The list is built separately and published in one assignment, so bindings never see it half
    ' filled.
    Dim LKRecords As New List(Of LKSLARequestChangeViewModel)
    If LK.Success Then
      For Each LKItemModel In LK.ModelList
        ' Each lookup model is wrapped in its own view model, in the order the server returned
        ' them.
        LKRecords.Add(New LKSLARequestChangeViewModel With {.LKSLARequestChangeModel = LKItemModel})
      Next
      ' Assigning through the property raises a notification only when ChangePropertyValue reports
      ' a change.
      SLARequestChangeLK = LKRecords
    Else
      ' An empty list lets lookup bindings and AvailableSLARequestChangeLK work with no rows after
      ' a failed call.
      SLARequestChangeLK = New List(Of LKSLARequestChangeViewModel)
    End If
    ' Both properties are read from the new list, so they are announced again once it is set.
    RaisePropertyChanged("AvailableSLARequestChangeLK")
    RaisePropertyChanged("SLARequestChange_DisplayName")
    ' The completion hook runs after the new list and its notifications are in place.
    Await LoadLookupsCompletedAsync()
    ' True is returned whatever the server replied, in line with the flag set above.
    Return True
  End Function

#End Region

#Region "Common Fields"

  ''' <summary>
  ''' SLARequestChange (LK:SLARequestChange)
  ''' </summary>
  Public Property SLARequestChangeLK As List(Of LKSLARequestChangeViewModel)
    Get
      ' Items inside a collection share the collection's lookup list. Only a standalone item uses
      ' its own field, which LoadLookupsAsync fills.
      If ParentCollection IsNot Nothing Then
        ' The collection's list is returned directly, so every item in it sees the same instance.
        Return ParentCollection.SLARequestChangeLK
      Else
        ' For a standalone item this stays Nothing until LoadLookupsAsync assigns a list.
        Return m_SLARequestChangeLK
      End If
    End Get
    Set(ByVal Value As List(Of LKSLARequestChangeViewModel))
      ' The notification raised names "SLARequestChange", so bindings on the link key refresh when
      ' the list is replaced.
      If ChangePropertyValue(m_SLARequestChangeLK, Value, "") Then RaisePropertyChanged("SLARequestChange")
    End Set
  End Property

  ''' <summary>
  ''' Collection of LK values for the SLARequestChange LK, filtered by what is current selected
  ''' </summary>
  Public ReadOnly Property AvailableSLARequestChangeLK As List(Of LKSLARequestChangeViewModel)
    Get
      ' A list supplied by GetAvailableLK takes precedence and is copied with ToList. Otherwise
      ' the full lookup list is filtered for the "SLARequestChange" field. While neither source
      ' exists the result is Nothing.
      Dim AvailableLK = GetAvailableLK(Of LKSLARequestChangeViewModel)()
      ' ToList builds a new list, so callers that change the result leave the source from
      ' GetAvailableLK unchanged.
      If AvailableLK IsNot Nothing Then Return AvailableLK.ToList
      ' FilterLookup receives the field name "SLARequestChange" together with the full lookup
      ' list.
      If SLARequestChangeLK IsNot Nothing Then Return FilterLookup(Of LKSLARequestChangeViewModel)("SLARequestChange", SLARequestChangeLK)
      ' Nothing is returned while no available list is supplied and the lookup list has not been
      ' loaded.
      Return Nothing
    End Get
  End Property

#End Region


End Class
