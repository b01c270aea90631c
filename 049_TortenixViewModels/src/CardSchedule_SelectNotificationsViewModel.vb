' Presents one row of card schedule notification data to a UI through change notifications,
' wrapping a CardSchedule_SelectNotificationsModel kept in the base's ItemModelBase. Each field
' has a value property over the model plus label, visibility and tooltip properties, and Amount
' and ScheduleDate add formatted text; each of these asks a user hook first and falls back to
' built-in text or rules. A write goes from a setter into the model, raises notifications, flags
' the model, the attached collection and the row, and ends in PropertyModified. ItemModel must be
' assigned before any field is set, since setters read it unchecked. In design mode getters return
' fixed placeholders.
#Region " Imports "

Imports System.Data.SqlClient
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core

#End Region

''' <summary>
''' One row in a CardSchedule_SelectNotificationsViewModelCollection. Each field exposes its value
''' plus _Label, _Visible and _ToolTip, and Amount and ScheduleDate also expose _Formatted. Every
''' assignment through a field setter marks the model and this row as modified, marks the
''' collection too when the row is attached, and passes the previous value to PropertyModified.
''' </summary>
Public Class CardSchedule_SelectNotificationsViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' This is assigned only by the constructor, and only outside design mode.
  ''' </summary>
  Public Property ParentCollection As CardSchedule_SelectNotificationsViewModelCollection
  ''' <summary>
  ''' This property holds no storage of its own, so the row and its base class always share one
  ''' model reference. Every field getter and setter goes through it, so assigning a different model
  ''' switches all fields to that model's values at once.
  ''' </summary>
  Public Property ItemModel As CardSchedule_SelectNotificationsModel
      Get
          ' The getter converts ItemModelBase to CardSchedule_SelectNotificationsModel. The base
          ' must hold that model type or Nothing.
          Return MyBase.ItemModelBase
      End Get
      Set(value As CardSchedule_SelectNotificationsModel)
          MyBase.ItemModelBase = value
      End Set
  End Property

  ''' <summary>
  ''' Attach decides whether the new row goes into the collection's vmList straight away. Passing
  ''' False gives a row that is not in the list and whose edits never set the collection's Modified
  ''' flag. Outside design mode ParentCollection must not be Nothing when Attach is True, because
  ''' its vmList is read.
  ''' </summary>
  Public Sub New(ParentCollection As CardSchedule_SelectNotificationsViewModelCollection, Attach As Boolean)
  ' In design mode the collection is neither stored nor joined and Attached keeps its default
  ' value. ParentCollection therefore stays Nothing, and the parent lookups at the end of the
  ' class return Nothing.
  If Not Bootstrapper.isDesignMode Then
    ' The collection is stored even when Attach is False, so a detached row can still reach
    ' ParentRecordCardViewModel and ParentContainerViewModel through it.
    Me.ParentCollection = ParentCollection
    ' Attached is set before the row joins vmList, and setters read it later to decide whether
    ' to flag the collection as modified.
    Me.Attached = Attach
    ' The row enters the list before ViewModelInitialisation runs, so code that reads vmList at
    ' this moment can see the row before its tab index, type description and toolbar are set.
    If Attach Then Me.ParentCollection.vmList.Add(Me)
  End If
  
  ' This runs in both modes. Only the toolbar setup inside it is skipped in design mode.
  ViewModelInitialisation()
End Sub

  ''' <summary>
  ''' Sets the defaults every new row starts with. The constructor calls it once, after any
  ''' attaching is done.
  ''' </summary>
  Private Sub ViewModelInitialisation()
  ' Every new row starts on the first tab, whatever tab another row in the same collection is
  ' showing.
  SelectedTabIndex = 0
  ' The type description is a fixed literal that is the same for every instance of this class,
  ' whatever the model holds.
  ItemTypeDsc = "CardSchedule_SelectNotificationss"

  If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Each read builds a new row, a new collection and a new model. Nothing is cached, so two reads
  ''' return two distinct objects that share no state.
  ''' </summary>
  Public Shared ReadOnly Property CardSchedule_SelectNotificationsViewModel_DesignMode As Tortenix.ViewModels.CardSchedule_SelectNotificationsViewModel
  Get
      ' The Attach argument has no effect while Bootstrapper.isDesignMode is True, because the
      ' constructor skips attaching then.
      Dim NewViewModel As New CardSchedule_SelectNotificationsViewModel(New CardSchedule_SelectNotificationsViewModelCollection, True)
      ' In design mode every getter returns a fixed placeholder without reading the model. The
      ' empty model only keeps ItemModel from being Nothing.
      Dim NewModel As New CardSchedule_SelectNotificationsModel
  
      ' Setting ItemModel writes ItemModelBase directly. None of the field setters run, so
      ' nothing is marked modified or recorded.
      NewViewModel.ItemModel = NewModel
  ' Outside design mode this same code would store the throwaway collection and add the row to its
  ' vmList, so that collection could then be reached only through the returned row.
  Return NewViewModel
  End Get
End Property

#Region " CardSchedule "

  ''' <summary>
  ''' The attribute's second argument matches the property name, which is the same key used for this
  ''' field's label, visibility and tooltip lookups.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "CardSchedule")>
  Public Property CardSchedule As Guid
      Get
          ' The flag is checked on every read, not once at construction, so the same instance
          ' shows placeholders whenever Bootstrapper.isDesignMode is True, even if it holds a
          ' model with real values.
          If Bootstrapper.isDesignMode Then
              Return Guid.Parse("00000000-0000-0000-0000-000000000000")
          Else
              ' With no model, the getter returns the default of the property's type instead of
              ' failing. This is Nothing for strings, 0 for numbers and DateTime.MinValue for
              ' dates.
              If ItemModel IsNot Nothing Then
                  ' The value is read from the model on every call. The row keeps no copy of its
                  ' own, so a value written to the model through another reference is returned
                  ' here too.
                  Return ItemModel.CardSchedule
              Else
                  Return Nothing
              End If
          End If
      End Get
      Set(value As Guid)
          ' Read before ChangePropertyValue so that PropertyModified receives the value from
          ' before this assignment. The setter uses ItemModel directly, so ItemModel must be set
          ' before any field is assigned; only the getter allows ItemModel to be Nothing.
          Dim previousValue As Guid = ItemModel.CardSchedule
          ' ChangePropertyValue decides only whether change notifications fire. The steps after
          ' this block run on every assignment, so storing the same value again still marks the
          ' model, the collection and this row as modified and still records a PropertyModified
          ' entry.
          If ChangePropertyValue(ItemModel.CardSchedule, value, "CardSchedule") Then
              RaisePropertyChanged("CardSchedule")
          End If

          ' The model is flagged first, then the collection, then the row. PropertyModified runs
          ' only after all three flags are set, so code it reaches sees the full modified state.
          ItemModel.MarkAsModified()
          ' Only an attached row flags its collection. A detached row, or one built in design
          ' mode where ParentCollection is never stored, changes only its own flags.
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          ' The field name passed here is the same literal used for the change notification above,
          ' so a handler can match a PropertyModified entry to the notification for the same
          ' field.
          PropertyModified("CardSchedule", previousValue, True)
      End Set
  End Property
  Public ReadOnly Property CardSchedule_Label As String
      Get
          ' Starting from an empty string means that if UserGetLabelDsc returns True without
          ' writing any text, the label is empty rather than the language default.
          Dim labelText As String = ""
          ' When UserGetLabelDsc returns True, its text is used as the label. Otherwise the
          ' label comes from Language.GetLanguageString for the same key.
          If Not UserGetLabelDsc("CardSchedule", labelText) Then
              ' The second argument is the spaced default text for this key. What comes back when
              ' no translation exists is decided inside Language.GetLanguageString.
              labelText = Language.GetLanguageString("CardSchedule", "Card Schedule")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property CardSchedule_Visible As Boolean
      Get
          ' The user hook is asked again on every read with the field key, and its ForceHide or
          ' ForceShow answer overrides every view-mode rule below.
          Select Case UserCodeCheckVisibility("CardSchedule")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  ' Both view-mode branches return True because this field has no empty-value
                  ' test. Unless user code forces it hidden, it is always shown.
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      ' Reached only when UserCodeCheckVisibility returns a value other than the three handled
      ' cases. Any such value hides the field.
      Return False
      End Get
  End Property
  Public ReadOnly Property CardSchedule_ToolTip As String
      Get
          ' Any non-empty text from UserDefinedToolTip is used exactly as returned. The fallback
          ' below is a fixed English phrase and is not passed through Language.
          Dim temp_ToolTip As String = UserDefinedToolTip("CardSchedule")
          ' VB's = treats Nothing as "", so a user tooltip of Nothing also falls back to the
          ' default "Enter ..." text.
          If temp_ToolTip = "" Then temp_ToolTip = "Enter CardSchedule"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " CardScheduleLine "

  ''' <summary>
  ''' This field works like CardSchedule but reads and writes the model's CardScheduleLine member.
  ''' The two Guids are independent, and setting one neither changes nor notifies the other.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "CardScheduleLine")>
  Public Property CardScheduleLine As Guid
      Get
          If Bootstrapper.isDesignMode Then
              Return Guid.Parse("00000000-0000-0000-0000-000000000000")
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.CardScheduleLine
              Else
                  Return Nothing
              End If
          End If
      End Get
      Set(value As Guid)
          ' This read needs ItemModel to be set, just as the CardSchedule setter does. Only the
          ' getter above tolerates a missing model.
          Dim previousValue As Guid = ItemModel.CardScheduleLine
          If ChangePropertyValue(ItemModel.CardScheduleLine, value, "CardScheduleLine") Then
              RaisePropertyChanged("CardScheduleLine")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("CardScheduleLine", previousValue, True)
      End Set
  End Property
  Public ReadOnly Property CardScheduleLine_Label As String
      Get
          Dim labelText As String = ""
          ' The label key and the field name are the same here. The default text splits the name
          ' into words, giving "Card Schedule Line".
          If Not UserGetLabelDsc("CardScheduleLine", labelText) Then
              labelText = Language.GetLanguageString("CardScheduleLine", "Card Schedule Line")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property CardScheduleLine_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("CardScheduleLine")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  ' This field has no empty-value test in either branch, so once the user hook
                  ' returns None it is shown in every view mode, whatever its value.
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property CardScheduleLine_ToolTip As String
      Get
          ' A tooltip from the user hook replaces the default only when it is non-empty. Returning
          ' an empty string leaves "Enter CardScheduleLine" in place.
          Dim temp_ToolTip As String = UserDefinedToolTip("CardScheduleLine")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter CardScheduleLine"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " Amount "

  ''' <summary>
  ''' This property reads Amount through its getter, so in design mode it formats the placeholder 1.
  ''' Under en-US that gives "$1.00", and under en-GB it gives "£1.00".
  ''' </summary>
  Public ReadOnly Property Amount_Formatted As String
      Get
          Dim temp_Formatted As String = ""
          ' UserGetFormattedValue is tried first with the field key. Only when it returns False
          ' does the culture currency format apply.
          If Not UserGetFormattedValue("Amount", temp_Formatted) Then
              ' "{0:c}" uses the current thread culture's currency symbol, grouping and
              ' decimals. For example, 1234.5 becomes "£1,234.50" under en-GB and "$1,234.50"
              ' under en-US. When the user formatter returns True, its text replaces this
              ' entirely.
              temp_Formatted = String.Format("{0:c}", Amount)
          End If
          Return temp_Formatted
      End Get
  End Property

  <Tortenix.Core.VSEditor("", "Amount")>
  Public Property Amount As Decimal
      Get
          ' The design-mode placeholder is the Decimal 1, not zero. A designer in read-only mode
          ' therefore still shows Amount, because Amount_Visible hides only zero.
          If Bootstrapper.isDesignMode Then
              Return 1
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.Amount
              Else
                  ' With no model this gives 0D, which Amount_Formatted shows as a zero currency
                  ' amount, for example "$0.00" under en-US. Amount_Visible hides it in read-only
                  ' mode.
                  Return Nothing
              End If
          End If
      End Get
      Set(value As Decimal)
          ' Decimal keeps trailing zeros, so previousValue holds the model's value exactly as
          ' stored, for example 10.50 rather than 10.5.
          Dim previousValue As Decimal = ItemModel.Amount
          If ChangePropertyValue(ItemModel.Amount, value, "Amount") Then
              RaisePropertyChanged("Amount")
          ' Amount_Formatted is derived from Amount, so bindings to it need their own
          ' notification. Without this line the formatted text stays stale after Amount changes.
          RaisePropertyChanged("Amount_Formatted")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("Amount", previousValue, True)
      End Set
  End Property
  Public ReadOnly Property Amount_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("Amount", labelText) Then
              labelText = Language.GetLanguageString("Amount", "Amount")
          End If
          Return labelText
      End Get
  End Property

  ''' <summary>
  ''' Visibility follows the same order as the other fields: the user hook first, then the view
  ''' mode. Only read-only mode looks at the value itself.
  ''' </summary>
  Public ReadOnly Property Amount_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("Amount")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      ' Decimal comparison ignores scale, so 0.00 counts as zero and is hidden
                      ' here. An amount of -0.01 is still shown.
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' Read-only mode hides a zero amount, including the 0 returned when
                          ' ItemModel is Nothing. Negative amounts are still shown, and in every
                          ' other view mode the field shows whatever its value.
                          If Amount = 0 Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property Amount_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("Amount")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter Amount"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " CardTransRef "

  ''' <summary>
  ''' MaxLength 100 exists only on the attribute. The setter below stores a longer string whole, so
  ''' only code that reads the attribute can limit the length.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "CardTransRef", MaxLength:=100)>
  Public Property CardTransRef As String
      Get
          If Bootstrapper.isDesignMode Then
              Return "(CardTransRef Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.CardTransRef
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          ' An assignment of Nothing is ignored completely: the model keeps its old value, and
          ' nothing is marked modified or recorded. An empty string goes through the normal
          ' path.
          If value Is Nothing Then Exit Property
          ' Past the Nothing check, an empty string is read, compared and recorded like any other
          ' value, so clearing the field to "" marks the row as modified.
          Dim previousValue As String = ItemModel.CardTransRef
          If ChangePropertyValue(ItemModel.CardTransRef, value, "CardTransRef") Then
              ' The setter raises a notification only for CardTransRef. CardTransRef_Visible
              ' depends on this value in read-only mode, but this setter raises nothing for it.
              RaisePropertyChanged("CardTransRef")
          End If

          ItemModel.MarkAsModified()
          ' When Attached is True, ParentCollection must be set. A row created with Attach True
          ' outside design mode always has it from the constructor.
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("CardTransRef", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property CardTransRef_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("CardTransRef", labelText) Then
              labelText = Language.GetLanguageString("CardTransRef", "Card Trans Ref")
          End If
          Return labelText
      End Get
  End Property

  ''' <summary>
  ''' The user hook can force this field shown or hidden whatever its value. Only with None does an
  ''' empty reference hide it in read-only mode.
  ''' </summary>
  Public ReadOnly Property CardTransRef_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("CardTransRef")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' In VB, comparing a String to "" with = is also True for Nothing. A
                          ' missing reference and an empty one are therefore both hidden in
                          ' read-only mode.
                          If CardTransRef = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property CardTransRef_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("CardTransRef")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter CardTransRef"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " CustomerRef "

  ''' <summary>
  ''' This field follows the same pattern as CardTransRef, but its attribute declares MaxLength 50.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "CustomerRef", MaxLength:=50)>
  Public Property CustomerRef As String
      Get
          If Bootstrapper.isDesignMode Then
              Return "(CustomerRef Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.CustomerRef
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          ' An assignment of Nothing leaves the model and every modified flag untouched, so code
          ' cannot clear CustomerRef to Nothing through this property.
          If value Is Nothing Then Exit Property
          Dim previousValue As String = ItemModel.CustomerRef
          If ChangePropertyValue(ItemModel.CustomerRef, value, "CustomerRef") Then
              RaisePropertyChanged("CustomerRef")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("CustomerRef", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property CustomerRef_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("CustomerRef", labelText) Then
              labelText = Language.GetLanguageString("CustomerRef", "Customer Ref")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property CustomerRef_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("CustomerRef")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' The test matches only an empty string or Nothing. A reference of three
                          ' spaces is not equal to "", so it is still shown in read-only mode.
                          If CustomerRef = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property CustomerRef_ToolTip As String
      Get
          ' This field's tooltip key is the same as its property name, unlike the Debtor* contact
          ' fields below.
          Dim temp_ToolTip As String = UserDefinedToolTip("CustomerRef")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter CustomerRef"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " Debtor "

  ''' <summary>
  ''' Debtor holds a Guid and has no empty-value test, so it is always shown unless user code hides
  ''' it.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "Debtor")>
  Public Property Debtor As Guid
      Get
          If Bootstrapper.isDesignMode Then
              Return Guid.Parse("00000000-0000-0000-0000-000000000000")
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.Debtor
              Else
                  ' A value type cannot hold Nothing, so this returns the Guid type's default when
                  ' there is no model.
                  Return Nothing
              End If
          End If
      End Get
      Set(value As Guid)
          ' Assigning Nothing to this Guid property passes the type's default value. Unlike the
          ' string setters, this one stores, flags and records that value.
          Dim previousValue As Guid = ItemModel.Debtor
          If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
              RaisePropertyChanged("Debtor")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("Debtor", previousValue, True)
      End Set
  End Property
  Public ReadOnly Property Debtor_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("Debtor", labelText) Then
              labelText = Language.GetLanguageString("Debtor", "Debtor")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property Debtor_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("Debtor")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' The read-only branch and the other branch both return True, so
                          ' ViewMode has no effect on this field.
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property Debtor_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("Debtor")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter Debtor"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " Narrative "

  ''' <summary>
  ''' This field has MaxLength 131 on its attribute, and as with the other string fields the setter
  ''' does not enforce it.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "Narrative", MaxLength:=131)>
  Public Property Narrative As String
      Get
          If Bootstrapper.isDesignMode Then
              Return "(Narrative Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.Narrative
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          ' The Nothing check comes before previousValue is read, so an ignored assignment also
          ' skips every model read.
          If value Is Nothing Then Exit Property
          Dim previousValue As String = ItemModel.Narrative
          If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
              RaisePropertyChanged("Narrative")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          ' previousValue can be Nothing here if the model's Narrative was never set, because only
          ' incoming values are checked for Nothing.
          PropertyModified("Narrative", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property Narrative_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("Narrative", labelText) Then
              labelText = Language.GetLanguageString("Narrative", "Narrative")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property Narrative_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("Narrative")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' In read-only mode a narrative that is Nothing or "" is hidden. Any
                          ' other text, including whitespace, is shown.
                          If Narrative = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property Narrative_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("Narrative")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter Narrative"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " ServiceType "

  ''' <summary>
  ''' ServiceType is another Guid field with the same storage, tracking and always-visible behaviour
  ''' as Debtor.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "ServiceType")>
  Public Property ServiceType As Guid
      Get
          If Bootstrapper.isDesignMode Then
              Return Guid.Parse("00000000-0000-0000-0000-000000000000")
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.ServiceType
              Else
                  Return Nothing
              End If
          End If
      End Get
      Set(value As Guid)
          Dim previousValue As Guid = ItemModel.ServiceType
          ' Reassigning the current Guid still runs the tracking steps after this block, even if
          ' no notification fires.
          If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
              RaisePropertyChanged("ServiceType")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("ServiceType", previousValue, True)
      End Set
  End Property
  Public ReadOnly Property ServiceType_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("ServiceType", labelText) Then
              labelText = Language.GetLanguageString("ServiceType", "Service Type")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property ServiceType_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("ServiceType")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' Like the other Guid fields, ServiceType is shown in every view mode
                          ' unless the user hook hides it.
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property ServiceType_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("ServiceType")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter ServiceType"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " SourceType "

  ''' <summary>
  ''' SourceType is an Integer field. Unlike Attempts, it is hidden in read-only mode when its value
  ''' is zero.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "SourceType")>
  Public Property SourceType As Integer
      Get
          If Bootstrapper.isDesignMode Then
              ' The design-mode placeholder is 1, which is non-zero, so designers also show
              ' SourceType in read-only mode.
              Return 1
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.SourceType
              Else
                  ' With no model this returns 0. SourceType_Visible treats that 0 the same as a
                  ' stored zero.
                  Return Nothing
              End If
          End If
      End Get
      Set(value As Integer)
          ' The Integer is copied by value, so previousValue keeps the old number even after
          ' ChangePropertyValue writes the model.
          Dim previousValue As Integer = ItemModel.SourceType
          If ChangePropertyValue(ItemModel.SourceType, value, "SourceType") Then
              RaisePropertyChanged("SourceType")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("SourceType", previousValue, True)
      End Set
  End Property
  Public ReadOnly Property SourceType_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("SourceType", labelText) Then
              labelText = Language.GetLanguageString("SourceType", "Source Type")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property SourceType_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("SourceType")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' A SourceType of zero counts as empty and is hidden in read-only
                          ' mode. This includes the 0 returned when there is no ItemModel.
                          If SourceType = 0 Then Return False
                          ' Only exactly zero is hidden. For example -1 and 5 are both shown in
                          ' read-only mode.
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property SourceType_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("SourceType")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter SourceType"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " ScheduleDate "

  Public ReadOnly Property ScheduleDate_Formatted As String
      Get
          Dim temp_Formatted As String = ""
          If Not UserGetFormattedValue("ScheduleDate", temp_Formatted) Then
              ' This uses CurrentUICulture, while Amount_Formatted uses the current culture, so
              ' the month abbreviation follows the UI language even when the currency does not.
              ' The pattern is a two-digit day, an abbreviated month and a two-digit year: the
              ' fifth of March in English gives "05-Mar-" followed by the last two digits of the
              ' year.
              temp_Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduleDate)
          End If
          ' With no model the date is DateTime.MinValue, which formats as "01-Jan-01" under an
          ' English UI culture, because yy takes the last two digits of year 1.
          Return temp_Formatted
      End Get
  End Property

  ''' <summary>
  ''' ScheduleDate is the only DateTime field. Its formatted text and its read-only visibility both
  ''' depend on the value returned by this getter.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "ScheduleDate")>
  Public Property ScheduleDate As DateTime
      Get
          If Bootstrapper.isDesignMode Then
              ' The string literal is converted to DateTime by Visual Basic when it is returned.
              ' Under an English UI culture ScheduleDate_Formatted then shows "01-Jan-00".
              Return "01-Jan-2000"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.ScheduleDate
              Else
                  Return Nothing
              End If
          End If
      End Get
      Set(value As DateTime)
          Dim previousValue As DateTime = ItemModel.ScheduleDate
          ' ChangePropertyValue compares full DateTime values. Two dates on the same day with
          ' different times therefore count as different, even though ScheduleDate_Formatted shows
          ' them the same.
          If ChangePropertyValue(ItemModel.ScheduleDate, value, "ScheduleDate") Then
              RaisePropertyChanged("ScheduleDate")
          ' ScheduleDate_Formatted is derived from ScheduleDate and needs its own notification,
          ' just as Amount_Formatted does.
          RaisePropertyChanged("ScheduleDate_Formatted")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("ScheduleDate", previousValue, True)
      End Set
  End Property
  Public ReadOnly Property ScheduleDate_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("ScheduleDate", labelText) Then
              labelText = Language.GetLanguageString("ScheduleDate", "Schedule Date")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property ScheduleDate_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("ScheduleDate")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' Comparing a DateTime to Nothing tests for DateTime.MinValue. That is
                          ' what the getter returns when ItemModel is Nothing, so an unset date
                          ' is hidden in read-only mode.
                          If ScheduleDate = Nothing Then Return False
                          ' Any date other than DateTime.MinValue is shown, including the
                          ' design-mode placeholder and any time on the first day of year 1 that
                          ' is not exactly midnight.
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property ScheduleDate_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("ScheduleDate")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter ScheduleDate"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " Attempts "

  ''' <summary>
  ''' Attempts is a Byte, so its values are limited to 0 through 255. Like the Guid fields, it has
  ''' no empty-value test.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "Attempts")>
  Public Property Attempts As Byte
      Get
          If Bootstrapper.isDesignMode Then
              ' The design-mode placeholder is the Byte 1.
              Return 1
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.Attempts
              Else
                  Return Nothing
              End If
          End If
      End Get
      Set(value As Byte)
          ' An Integer above 255 fails with an overflow in the conversion to Byte before this
          ' setter runs, so out-of-range values never reach the model.
          Dim previousValue As Byte = ItemModel.Attempts
          If ChangePropertyValue(ItemModel.Attempts, value, "Attempts") Then
              RaisePropertyChanged("Attempts")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("Attempts", previousValue, True)
      End Set
  End Property
  Public ReadOnly Property Attempts_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("Attempts", labelText) Then
              labelText = Language.GetLanguageString("Attempts", "Attempts")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property Attempts_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("Attempts")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' Unlike SourceType, an Attempts value of 0 is still shown in read-only
                          ' mode, because neither branch tests the value.
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property Attempts_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("Attempts")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter Attempts"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " Last4Digits "

  ''' <summary>
  ''' MaxLength 4 is declared only on the attribute. A value such as "12345" is stored whole by the
  ''' setter below.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "Last4Digits", MaxLength:=4)>
  Public Property Last4Digits As String
      Get
          If Bootstrapper.isDesignMode Then
              Return "(Last4Digits Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.Last4Digits
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          ' An empty string is not Nothing, so assigning "" stores it, flags the row and, in
          ' read-only mode, hides the field.
          If value Is Nothing Then Exit Property
          Dim previousValue As String = ItemModel.Last4Digits
          If ChangePropertyValue(ItemModel.Last4Digits, value, "Last4Digits") Then
              RaisePropertyChanged("Last4Digits")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("Last4Digits", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property Last4Digits_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("Last4Digits", labelText) Then
              labelText = Language.GetLanguageString("Last4Digits", "Last 4Digits")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property Last4Digits_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("Last4Digits")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' Nothing and "" are both hidden in read-only mode. The length and
                          ' content of any other value are not checked.
                          If Last4Digits = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property Last4Digits_ToolTip As String
      Get
          ' This field's tooltip key is the full property name, so its default text is "Enter
          ' Last4Digits".
          Dim temp_ToolTip As String = UserDefinedToolTip("Last4Digits")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter Last4Digits"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " InvoiceTransID "

  ''' <summary>
  ''' InvoiceTransID works like the other Guid fields: the value comes straight from the model and
  ''' the field is always visible unless user code hides it.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "InvoiceTransID")>
  Public Property InvoiceTransID As Guid
      Get
          If Bootstrapper.isDesignMode Then
              Return Guid.Parse("00000000-0000-0000-0000-000000000000")
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.InvoiceTransID
              Else
                  Return Nothing
              End If
          End If
      End Get
      Set(value As Guid)
          ' As with every value-type setter here, no Nothing check applies. An assignment always
          ' reaches ChangePropertyValue and the tracking steps after it.
          Dim previousValue As Guid = ItemModel.InvoiceTransID
          If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
              RaisePropertyChanged("InvoiceTransID")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("InvoiceTransID", previousValue, True)
      End Set
  End Property
  Public ReadOnly Property InvoiceTransID_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("InvoiceTransID", labelText) Then
              labelText = Language.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("InvoiceTransID")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' Neither view-mode branch tests the value, so the field is shown even
                          ' when it holds the type's default.
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property InvoiceTransID_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("InvoiceTransID")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter InvoiceTransID"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " Status "

  ''' <summary>
  ''' Status is declared with MaxLength 1, Last4Digits with 4 and Expires with 5. This setter
  ''' stores the value as given, without trimming or a length check of its own.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "Status", MaxLength:=1)>
  Public Property Status As String
      Get
          If Bootstrapper.isDesignMode Then
              Return "(Status Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.Status
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          ' Nothing is ignored here, but a string longer than the declared MaxLength of 1, such as
          ' "AB", is stored as given.
          If value Is Nothing Then Exit Property
          Dim previousValue As String = ItemModel.Status
          If ChangePropertyValue(ItemModel.Status, value, "Status") Then
              RaisePropertyChanged("Status")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("Status", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property Status_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("Status", labelText) Then
              labelText = Language.GetLanguageString("Status", "Status")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property Status_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("Status")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' A status of a single space is not equal to "", so it is still shown in
                          ' read-only mode.
                          If Status = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  ''' <summary>
  ''' The fallback tooltip is the fixed text "Enter Status". Only UserDefinedToolTip can replace it.
  ''' </summary>
  Public ReadOnly Property Status_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("Status")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter Status"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " Expires "

  ''' <summary>
  ''' Expires is a plain string with MaxLength 5 on its attribute. The setter stores it without
  ''' parsing it or checking it as a date.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "Expires", MaxLength:=5)>
  Public Property Expires As String
      Get
          If Bootstrapper.isDesignMode Then
              Return "(Expires Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.Expires
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          ' As with the other string setters, Nothing leaves the stored value unchanged, so code
          ' cannot clear Expires to Nothing through this property.
          If value Is Nothing Then Exit Property
          Dim previousValue As String = ItemModel.Expires
          If ChangePropertyValue(ItemModel.Expires, value, "Expires") Then
              RaisePropertyChanged("Expires")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("Expires", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property Expires_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("Expires", labelText) Then
              labelText = Language.GetLanguageString("Expires", "Expires")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property Expires_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("Expires")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' An empty or Nothing expiry is hidden in read-only mode. Any non-empty
                          ' text is shown, whatever its form.
                          If Expires = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property Expires_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("Expires")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter Expires"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " DebtorTitle "

  ''' <summary>
  ''' The Debtor* fields pass "tblContact" as the first VSEditor argument, while every other field
  ''' passes an empty string.
  ''' </summary>
  <Tortenix.Core.VSEditor("tblContact", "DebtorTitle", MaxLength:=10)>
  Public Property DebtorTitle As String
      Get
          If Bootstrapper.isDesignMode Then
              ' The design-mode placeholder uses the shorter name "Title", matching the tooltip
              ' key rather than the property name.
              Return "(Title Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.DebtorTitle
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          ' This setter follows the same Nothing rule as every other string field, so a Nothing
          ' title never reaches the model.
          If value Is Nothing Then Exit Property
          Dim previousValue As String = ItemModel.DebtorTitle
          If ChangePropertyValue(ItemModel.DebtorTitle, value, "DebtorTitle") Then
              RaisePropertyChanged("DebtorTitle")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("DebtorTitle", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property DebtorTitle_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("DebtorTitle", labelText) Then
              labelText = Language.GetLanguageString("DebtorTitle", "Debtor Title")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property DebtorTitle_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("DebtorTitle")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' The empty test uses the full property name through the DebtorTitle
                          ' getter, even though the tooltip uses the shorter key.
                          If DebtorTitle = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property DebtorTitle_ToolTip As String
      Get
          ' The tooltip key is "Title", not the "DebtorTitle" used for the label and visibility.
          ' A user tooltip for this field has to be defined under the shorter key.
          Dim temp_ToolTip As String = UserDefinedToolTip("Title")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter Title"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " DebtorFirstName "

  ''' <summary>
  ''' DebtorFirstName is another tblContact field, with MaxLength 30 declared on its attribute.
  ''' </summary>
  <Tortenix.Core.VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
  Public Property DebtorFirstName As String
      Get
          If Bootstrapper.isDesignMode Then
              ' As with DebtorTitle, the placeholder uses the shorter "FirstName" name instead of
              ' the full property name.
              Return "(FirstName Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.DebtorFirstName
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          If value Is Nothing Then Exit Property
          Dim previousValue As String = ItemModel.DebtorFirstName
          If ChangePropertyValue(ItemModel.DebtorFirstName, value, "DebtorFirstName") Then
              RaisePropertyChanged("DebtorFirstName")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("DebtorFirstName", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property DebtorFirstName_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("DebtorFirstName", labelText) Then
              labelText = Language.GetLanguageString("DebtorFirstName", "Debtor First Name")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property DebtorFirstName_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("DebtorFirstName")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' In read-only mode Nothing or "" hides the first name. Any other value
                          ' is shown.
                          If DebtorFirstName = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property DebtorFirstName_ToolTip As String
      Get
          ' The tooltip key is "FirstName", not "DebtorFirstName" as used for the label and
          ' visibility.
          Dim temp_ToolTip As String = UserDefinedToolTip("FirstName")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter FirstName"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " DebtorLastName "

  ''' <summary>
  ''' DebtorLastName matches DebtorFirstName: it is a tblContact field with MaxLength 30 declared on
  ''' its attribute.
  ''' </summary>
  <Tortenix.Core.VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
  Public Property DebtorLastName As String
      Get
          If Bootstrapper.isDesignMode Then
              Return "(LastName Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.DebtorLastName
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          ' A Nothing assignment exits before the model is touched, so previousValue and
          ' PropertyModified are never reached for it.
          If value Is Nothing Then Exit Property
          Dim previousValue As String = ItemModel.DebtorLastName
          If ChangePropertyValue(ItemModel.DebtorLastName, value, "DebtorLastName") Then
              RaisePropertyChanged("DebtorLastName")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("DebtorLastName", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property DebtorLastName_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("DebtorLastName", labelText) Then
              labelText = Language.GetLanguageString("DebtorLastName", "Debtor Last Name")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property DebtorLastName_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("DebtorLastName")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          If DebtorLastName = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property DebtorLastName_ToolTip As String
      Get
          ' The tooltip key is "LastName", not "DebtorLastName" as used for the label and
          ' visibility.
          Dim temp_ToolTip As String = UserDefinedToolTip("LastName")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter LastName"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " DebtorEmail "

  ''' <summary>
  ''' DebtorEmail is a tblContact field with MaxLength 100 on its attribute. Its placeholder and
  ''' tooltip use the shorter "Email" name.
  ''' </summary>
  <Tortenix.Core.VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
  Public Property DebtorEmail As String
      Get
          If Bootstrapper.isDesignMode Then
              ' The design-mode placeholder is plain text, so nothing checks that it has the form
              ' of an email address.
              Return "(Email Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.DebtorEmail
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          If value Is Nothing Then Exit Property
          Dim previousValue As String = ItemModel.DebtorEmail
          ' The address is stored as given. Its format is not checked, and neither is the declared
          ' MaxLength.
          If ChangePropertyValue(ItemModel.DebtorEmail, value, "DebtorEmail") Then
              RaisePropertyChanged("DebtorEmail")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("DebtorEmail", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property DebtorEmail_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("DebtorEmail", labelText) Then
              labelText = Language.GetLanguageString("DebtorEmail", "Debtor Email")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property DebtorEmail_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("DebtorEmail")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          If DebtorEmail = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property DebtorEmail_ToolTip As String
      Get
          ' The tooltip key is "Email", not "DebtorEmail" as used for the label and visibility.
          Dim temp_ToolTip As String = UserDefinedToolTip("Email")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter Email"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " ReplyEmail "

  ''' <summary>
  ''' ReplyEmail is not one of the tblContact fields. Its attribute's first argument is empty, and
  ''' its tooltip key is the full property name.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "ReplyEmail", MaxLength:=128)>
  Public Property ReplyEmail As String
      Get
          If Bootstrapper.isDesignMode Then
              Return "(ReplyEmail Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.ReplyEmail
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          ' A Nothing reply address is ignored, while "" is stored and, in read-only mode, hides
          ' the field.
          If value Is Nothing Then Exit Property
          Dim previousValue As String = ItemModel.ReplyEmail
          If ChangePropertyValue(ItemModel.ReplyEmail, value, "ReplyEmail") Then
              RaisePropertyChanged("ReplyEmail")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("ReplyEmail", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property ReplyEmail_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("ReplyEmail", labelText) Then
              labelText = Language.GetLanguageString("ReplyEmail", "Reply Email")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property ReplyEmail_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("ReplyEmail")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' The field is hidden in read-only mode only when it is Nothing or "".
                          ' The content of any other value is not checked.
                          If ReplyEmail = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property ReplyEmail_ToolTip As String
      Get
          Dim temp_ToolTip As String = UserDefinedToolTip("ReplyEmail")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter ReplyEmail"
          Return temp_ToolTip
      End Get
  End Property
#End Region

#Region " EnquiryTelNo "

  ''' <summary>
  ''' EnquiryTelNo is a string field with MaxLength 30 on its attribute. It stores any text, with no
  ''' check for digits or format.
  ''' </summary>
  <Tortenix.Core.VSEditor("", "EnquiryTelNo", MaxLength:=30)>
  Public Property EnquiryTelNo As String
      Get
          If Bootstrapper.isDesignMode Then
              Return "(EnquiryTelNo Value)"
          Else
              If ItemModel IsNot Nothing Then
                  Return ItemModel.EnquiryTelNo
              Else
                  Return Nothing
              End If

          End If
      End Get
      Set(value As String)
          ' Past the Nothing check, "" and any other string go through the full tracking path.
          If value Is Nothing Then Exit Property
          Dim previousValue As String = ItemModel.EnquiryTelNo
          If ChangePropertyValue(ItemModel.EnquiryTelNo, value, "EnquiryTelNo") Then
              RaisePropertyChanged("EnquiryTelNo")
          End If

          ItemModel.MarkAsModified()
          If Attached Then ParentCollection.Modified = True
          MyBase.Modified = True
          PropertyModified("EnquiryTelNo", previousValue, True)
      End Set
  End Property

  Public ReadOnly Property EnquiryTelNo_Label As String
      Get
          Dim labelText As String = ""
          If Not UserGetLabelDsc("EnquiryTelNo", labelText) Then
              labelText = Language.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
          End If
          Return labelText
      End Get
  End Property

  Public ReadOnly Property EnquiryTelNo_Visible As Boolean
      Get
          Select Case UserCodeCheckVisibility("EnquiryTelNo")
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.None
                  Select Case Me.ViewMode
                      Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                          ' In read-only mode Nothing or "" hides the number. Any other value is
                          ' shown.
                          If EnquiryTelNo = "" Then Return False
                          Return True

                      Case Else
                          Return True

                  End Select
          End Select
      Return False
      End Get
  End Property
  Public ReadOnly Property EnquiryTelNo_ToolTip As String
      Get
          ' The tooltip key and the default text both use the full property name, as for
          ' ReplyEmail.
          Dim temp_ToolTip As String = UserDefinedToolTip("EnquiryTelNo")
          If temp_ToolTip = "" Then temp_ToolTip = "Enter EnquiryTelNo"
          Return temp_ToolTip
      End Get
  End Property
#End Region

  Public ReadOnly Property FormWidth As Integer
      Get
          ' A user width of zero or less counts as unset and falls back to 800. The height below
          ' falls back to 300 in the same way, and each dimension is checked on its own.
          If UserGetFormWidth() > 0 Then
              ' The hook is called a second time to get the value that is returned. For example a
              ' user width of 1024 is returned as 1024, while 0 or -5 gives 800.
              Return UserGetFormWidth()
          Else
              Return 800
          End If
      End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
      Get
          ' A user height of 450 is returned unchanged. A height of 0 gives 300, whatever the
          ' width hook returned.
          If UserGetFormHeight() > 0 Then
              Return UserGetFormHeight()
          Else
              Return 300
          End If
      End Get
  End Property

  ''' <summary>
  ''' The record card is found only through the collection. The row keeps no reference of its own,
  ''' so giving the row a different ParentCollection changes what this returns.
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
      Get
          ' This returns Nothing when the row has no collection, which is always the case for a
          ' row built in design mode.
          If ParentCollection Is Nothing Then Return Nothing
          ' The value is read from the collection on every call and never cached in the row.
          Return ParentCollection.ParentRecordCardViewModel
      End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
      Get
          ' Like ParentRecordCardViewModel, this returns Nothing whenever ParentCollection is
          ' Nothing.
          If ParentCollection Is Nothing Then Return Nothing
          ' As with the record card, the container comes from the collection on each read, so it
          ' follows whatever collection the row currently holds.
          Return ParentCollection.ParentContainerViewModel
      End Get
  End Property

End Class
