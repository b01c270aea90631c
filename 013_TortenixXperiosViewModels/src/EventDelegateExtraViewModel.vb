' Exposes one extra item attached to an event delegate booking as a bindable view model: a cost,
' three linked keys, a VAT code and notes, plus read-only fields taken from the linked booking,
' the linked extra and the linked VAT code. Each editable getter reads from ItemModel when one is
' loaded and otherwise from the lookup row in LKEventDelegateExtraViewModel. Each setter writes
' ItemModel, raises change notifications, flags this item and its parent collection as modified
' and records an audit entry. Every field also gets _Label, _Visible and sometimes _Formatted or
' _ToolTip properties that ask the user-code hooks first and fall back to built-in rules.
' GetItemAsync loads the model by key, SaveDataAsync writes it back and then pushes a sync copy,
' and LoadLookupsAsync fills the VAT code list used for choices.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateExtraViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' Typed view of the base class's ParentListCollection. DirectCast passes Nothing through, so
  ''' this is Nothing for an item built without a collection, and the null checks in RootViewModel,
  ''' VATCodeLK and GetItemAsync rely on that.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As EventDelegateExtraViewModelCollection
    Get
      Return DirectCast(ParentListCollection, EventDelegateExtraViewModelCollection)
    End Get
  End Property
  ''' <summary>
  ''' Typed wrapper over ItemModelBase; Overloads hides the base member of the same name. The
  ''' getter's DirectCast throws InvalidCastException if ItemModelBase holds a model of another
  ''' type, so only EventDelegateExtraModel instances should be assigned through the base.
  ''' </summary>
  Public Overloads Property ItemModel() As EventDelegateExtraModel
    Get
      Return DirectCast(ItemModelBase, EventDelegateExtraModel)
    End Get
    Set(value As EventDelegateExtraModel)
      ItemModelBase = value
    End Set
  End Property


  
#Region "Cost"

  ''' <summary>
  ''' The user-code hook UserGetFormattedValue may supply the text through its ByRef argument; only
  ''' when it returns False is Cost formatted with the "c" specifier of the current culture. For
  ''' example, under a culture with a two-decimal currency, a Cost of 12.5 is shown as the currency
  ''' symbol followed by 12.50.
  ''' </summary>
  Public ReadOnly Property Cost_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("Cost", result) = False Then
        result = $"{Cost:c}"
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' The VSEditor attribute names the table tblEventDelegateExtra and column Cost. In design mode
  ''' the getter returns 1 so bound controls have a value without any model or lookup being present.
  ''' </summary>
  <VSEditor("tblEventDelegateExtra", "Cost")>
  Public Property Cost() As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      ' Source order is ItemModel first, then the lookup row, so a row shown from a lookup list
      ' without a loaded model still reports the lookup's Cost column; once GetItemAsync sets
      ' ItemModel the model value wins.
      If ItemModel IsNot Nothing Then
        Return ItemModel.Cost
      ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
        Return LKEventDelegateExtraViewModel.GetValue(Of Decimal)("Cost")
      End If

      ' Reached only when neither a model nor a lookup row exists; Nothing converts to 0 for
      ' Decimal, so Cost_Visible then hides the field in Standard view mode.
      Return Nothing
    End Get
    Set(value As Decimal)
      '1. Enough infor to make this change?
      If ItemModel Is Nothing Then Exit Property

      ' The old value is captured before ChangePropertyValue runs so the audit call at the end of
      ' the setter can report both sides of the change.
      Dim OrigValue As Decimal = ItemModel.Cost

      '2. Update Model and raise proeprty changed events     
      If ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost") = True Then
        RaisePropertyChanged("Cost")
        ' Cost_Formatted is derived from Cost, so bindings to the formatted text must be told to
        ' re-read it whenever Cost itself changes.
        RaisePropertyChanged("Cost_Formatted") 
      End If

      '6. Mark as modified and inform parent collection that there is a child modification
      ItemModel.MarkAsModified()
      ' The parent collection is only flagged for attached items; a detached item (Attach False in
      ' the constructor) is not in the collection's VmList and must not mark it dirty.
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      ' This flag and MarkAsModified run even when ChangePropertyValue reported no change, so
      ' assigning the same value still leaves the item marked modified and still writes an audit
      ' call with equal old and new values.
      Me.Modified = True

      '7. Audit field
      PropertyModified(Of Decimal)("Cost", OrigValue, True)

    End Set
  End Property

  ''' <summary>
  ''' UserGetLabelDsc can supply a custom label through its ByRef argument; otherwise the language
  ''' table is asked for key "Cost" with "Cost" as the default text.
  ''' </summary>
  Public ReadOnly Property Cost_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Cost", result) = False Then
        result = XperiosLanguage.GetLanguageString("Cost", "Cost")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visibility is decided in two tiers: a user-code answer of Hide or Show wins outright, and only
  ''' Notspecified falls through to the view-mode rule below.
  ''' </summary>
  Public ReadOnly Property Cost_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Cost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' In Standard view mode an empty amount is hidden. For example, a Cost of 0 returns
              ' False here, while the same 0 in any other view mode reaches Case Else and returns
              ' True.
              If Cost = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      ' Reached only if UserCodeCheckVisibility returns a value other than the three handled
      ' members, in which case the field is hidden.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' UserDefinedToolTip is asked first; its result is compared with "" using VB string equality, so
  ''' a Nothing result also falls back to the language string "Cost_ToolTip".
  ''' </summary>
  Public ReadOnly Property Cost_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("Cost")
      If result = "" Then
        result = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
      End If

      Return result
    End Get
  End Property
#End Region 'Cost


#Region "EventDelegate"

  ''' <summary>
  ''' Key of the linked event delegate booking, from column EventDelegate. Like Cost it reads
  ''' ItemModel first and the lookup row second; with neither present it returns the default Guid.
  ''' </summary>
  <VSEditor("tblEventDelegateExtra", "EventDelegate")>
  Public Property EventDelegate() As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      If ItemModel IsNot Nothing Then
        Return ItemModel.EventDelegate
      ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
        Return LKEventDelegateExtraViewModel.GetValue(Of Guid)("EventDelegate")
      End If

      Return Nothing
    End Get
    Set(value As Guid)
      '1. Enough infor to make this change?
      If ItemModel Is Nothing Then Exit Property

      Dim OrigValue As Guid = ItemModel.EventDelegate

      '2. Update Model and raise proeprty changed events     
      If ChangePropertyValue(Of Guid)(ItemModel.EventDelegate, value, "EventDelegate") = True Then
        RaisePropertyChanged("EventDelegate")
        ' EventDelegate_EventDelegateLK is raised alongside the key because the popup lookup and
        ' every EventDelegate_* read-only property further down depend on which booking this key
        ' points to.
        RaisePropertyChanged("EventDelegate_EventDelegateLK") 
      End If

      '6. Mark as modified and inform parent collection that there is a child modification
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      '7. Audit field
      PropertyModified(Of Guid)("EventDelegate", OrigValue, True)

    End Set
  End Property

  Public ReadOnly Property EventDelegate_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate", result) = False Then
        result = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' The inner Select Case has only Case Else, so when user code gives no answer the key is shown
  ''' in every view mode, unlike Cost and Notes which hide empty values in Standard mode.
  ''' </summary>
  Public ReadOnly Property EventDelegate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("EventDelegate")
      If result = "" Then
        result = XperiosLanguage.GetLanguageString("EventDelegate_ToolTip", "Enter Event Delegate")
      End If

      Return result
    End Get
  End Property
#End Region 'EventDelegate


#Region "EventDelegateExtra"

  ''' <summary>
  ''' Primary key of this extra. When no ItemModel is loaded the value comes from the lookup row's
  ''' "ID" column rather than a column named EventDelegateExtra, which is what lets GetItemAsync
  ''' find the record from a lookup-only row.
  ''' </summary>
  <VSEditor("tblEventDelegateExtra", "EventDelegateExtra")>
  Public Property EventDelegateExtra() As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      If ItemModel IsNot Nothing Then
        Return ItemModel.EventDelegateExtra
      ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
        Return LKEventDelegateExtraViewModel.GetValue(Of Guid)("ID")
      End If

      Return Nothing
    End Get
    Set(value As Guid)
      '1. Enough infor to make this change?
      If ItemModel Is Nothing Then Exit Property

      Dim OrigValue As Guid = ItemModel.EventDelegateExtra

      '2. Update Model and raise proeprty changed events     
      If ChangePropertyValue(Of Guid)(ItemModel.EventDelegateExtra, value, "EventDelegateExtra") = True Then
        ' No dependent property is raised here because no derived or popup property in this class
        ' is keyed on EventDelegateExtra.
        RaisePropertyChanged("EventDelegateExtra")
         
      End If

      '6. Mark as modified and inform parent collection that there is a child modification
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      '7. Audit field
      PropertyModified(Of Guid)("EventDelegateExtra", OrigValue, True)

    End Set
  End Property

  Public ReadOnly Property EventDelegateExtra_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegateExtra", result) = False Then
        result = XperiosLanguage.GetLanguageString("EventDelegateExtra", "Event Delegate Extra")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegateExtra_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegateExtra")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property EventDelegateExtra_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("EventDelegateExtra")
      If result = "" Then
        result = XperiosLanguage.GetLanguageString("EventDelegateExtra_ToolTip", "Enter Event Delegate Extra")
      End If

      Return result
    End Get
  End Property
#End Region 'EventDelegateExtra


#Region "EventExtra"

  ''' <summary>
  ''' Key of the linked event extra; the EventExtra_* read-only properties further down read from
  ''' the popup lookup tied to it.
  ''' </summary>
  <VSEditor("tblEventDelegateExtra", "EventExtra")>
  Public Property EventExtra() As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      If ItemModel IsNot Nothing Then
        Return ItemModel.EventExtra
      ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
        Return LKEventDelegateExtraViewModel.GetValue(Of Guid)("EventExtra")
      End If

      Return Nothing
    End Get
    Set(value As Guid)
      '1. Enough infor to make this change?
      If ItemModel Is Nothing Then Exit Property

      Dim OrigValue As Guid = ItemModel.EventExtra

      '2. Update Model and raise proeprty changed events     
      If ChangePropertyValue(Of Guid)(ItemModel.EventExtra, value, "EventExtra") = True Then
        RaisePropertyChanged("EventExtra")
        ' EventExtra_EventExtraLK is raised so the popup and the EventExtra_* fields re-read after
        ' the key changes.
        RaisePropertyChanged("EventExtra_EventExtraLK") 
      End If

      '6. Mark as modified and inform parent collection that there is a child modification
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      '7. Audit field
      PropertyModified(Of Guid)("EventExtra", OrigValue, True)

    End Set
  End Property

  Public ReadOnly Property EventExtra_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventExtra", result) = False Then
        result = XperiosLanguage.GetLanguageString("EventExtra", "Event Extra")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventExtra_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property EventExtra_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("EventExtra")
      If result = "" Then
        result = XperiosLanguage.GetLanguageString("EventExtra_ToolTip", "Enter Event Extra")
      End If

      Return result
    End Get
  End Property
#End Region 'EventExtra


#Region "Notes"

  ''' <summary>
  ''' Free-text notes, limited by the attribute to 1000 characters. The design-mode placeholder text
  ''' is returned before any model access.
  ''' </summary>
  <VSEditor("tblEventDelegateExtra", "Notes", MaxLength:=1000)>
  Public Property Notes() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"

      If ItemModel IsNot Nothing Then
        Return ItemModel.Notes
      ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
        Return LKEventDelegateExtraViewModel.GetValue(Of String)("Notes")
      End If

      Return Nothing
    End Get
    Set(value As String)
      '1. Enough infor to make this change?
      If value Is Nothing Then Exit Property
      ' Notes is the only setter here that also rejects a Nothing value on the line before; to
      ' clear the notes, assign an empty string instead.
      If ItemModel Is Nothing Then Exit Property

      Dim OrigValue As String = ItemModel.Notes

      '2. Update Model and raise proeprty changed events     
      If ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes") = True Then
        ' No _Formatted or popup property depends on Notes, so only its own name is raised.
        RaisePropertyChanged("Notes")
         
      End If

      '6. Mark as modified and inform parent collection that there is a child modification
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      '7. Audit field
      PropertyModified(Of String)("Notes", OrigValue, True)

    End Set
  End Property

  Public ReadOnly Property Notes_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Notes", result) = False Then
        result = XperiosLanguage.GetLanguageString("Notes", "Notes")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property Notes_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' VB string equality treats Nothing as equal to "", so both missing and empty notes
              ' are hidden in Standard view mode.
              If Notes = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property Notes_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("Notes")
      If result = "" Then
        result = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
      End If

      Return result
    End Get
  End Property
#End Region 'Notes


#Region "VATCode"

  ''' <summary>
  ''' Key of the VAT code applied to this extra. Its choices come from AvailableVATCodeLK, and the
  ''' VATCode_* read-only properties further down read from the popup lookup tied to it.
  ''' </summary>
  <VSEditor("tblEventDelegateExtra", "VATCode")>
  Public Property VATCode() As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      If ItemModel IsNot Nothing Then
        Return ItemModel.VATCode
      ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
        Return LKEventDelegateExtraViewModel.GetValue(Of Guid)("VATCode")
      End If

      Return Nothing
    End Get
    Set(value As Guid)
      '1. Enough infor to make this change?
      If ItemModel Is Nothing Then Exit Property

      Dim OrigValue As Guid = ItemModel.VATCode

      '2. Update Model and raise proeprty changed events     
      If ChangePropertyValue(Of Guid)(ItemModel.VATCode, value, "VATCode") = True Then
        RaisePropertyChanged("VATCode")
        ' VATCode_VATCodeLK is raised so the popup and VATCode_VATCodeDsc, VATCode_VATRate and
        ' VATCode_VATCodeRef re-read after the code changes.
        RaisePropertyChanged("VATCode_VATCodeLK") 
      End If

      '6. Mark as modified and inform parent collection that there is a child modification
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      '7. Audit field
      PropertyModified(Of Guid)("VATCode", OrigValue, True)

    End Set
  End Property

  Public ReadOnly Property VATCode_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("VATCode", result) = False Then
        ' The language key and default text are both "VATCode", so without a translation the label
        ' shows the raw column name.
        result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property VATCode_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property VATCode_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("VATCode")
      If result = "" Then
        result = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
      End If

      Return result
    End Get
  End Property
#End Region 'VATCode

  ''' <summary>
  ''' Typed view of the base LKViewModel. It is Nothing for an item built without a lookup row until
  ''' InitLookupViewModel assigns one; the getters above test it before reading columns.
  ''' </summary>
  Public ReadOnly Property LKEventDelegateExtraViewModel() As LKEventDelegateExtraViewModel
    Get
      Return DirectCast(LKViewModel, LKEventDelegateExtraViewModel)
    End Get
  End Property

  ''' <summary>
  ''' Walks up through the parent collection to the root; a detached item built with no collection
  ''' has no root and returns Nothing rather than throwing.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing = True Then Return Nothing
      Return ParentCollection.RootViewModel
    End Get
  End Property

  ''' <summary>
  ''' Wires the item to its collection, model and optional lookup row. ParentViewModel is copied
  ''' from the collection so that an item always shares its collection's parent; with no collection
  ''' it is Nothing.
  ''' </summary>
  Public Sub New(ParentCollection As EventDelegateExtraViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
    Me.ParentListCollection = ParentCollection
    Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel

    'Always have a parent liveststCollection
    If Attach = True Then
      ' Adding to VmList happens only when Attach is True, and after ParentListCollection is set,
      ' so the collection's list and this item's ParentCollection point at each other from the
      ' moment the item joins.
      Me.ParentCollection.VmList.Add(Me)
    End If
    ' ItemTypeDsc is set before InitialiseViewModel so that call already sees the item's type
    ' description.
    ItemTypeDsc = "EventDelegateExtras"

    'Setup orginal state
    InitialiseViewModel()

  End Sub

  'Friend Overries
  Protected Overrides Sub InitLookupViewModel()

    ' Supplies an empty lookup row wrapping a new LKEventDelegateExtraModel, so
    ' LKEventDelegateExtraViewModel is no longer Nothing and the getters' GetValue calls have a
    ' row to read from.
    Me.LKViewModel = New LKEventDelegateExtraViewModel With {
      .LKEventDelegateExtraModel = New LKEventDelegateExtraModel
    }

  End Sub

#Region "Supporting LK ViewModels"
  ''' <summary>
  ''' Local VAT code list, read by VATCodeLK only when the item has no parent collection.
  ''' </summary>
  Private m_VATCodeLK As List(Of LKVATCodeViewModel) 'AddProperty
  ''' <summary>
  ''' Lookup view models for the three popups; the key setters above raise change notifications
  ''' under the matching names EventDelegate_EventDelegateLK, EventExtra_EventExtraLK and
  ''' VATCode_VATCodeLK.
  ''' </summary>
  Private m_EventDelegate_EventDelegateLK As LKEventDelegateViewModel
  Private m_EventExtra_EventExtraLK As LKEventExtraViewModel
  Private m_VATCode_VATCodeLK As LKVATCodeViewModel
#End Region 'Supporting LK ViewModels

#Region "Supporting LK Models"
  ''' <summary>
  ''' List of VAT code choices. Items in a collection share the collection's list; only a standalone
  ''' item uses m_VATCodeLK, so a value assigned through the setter is seen by the getter only when
  ''' ParentCollection is Nothing.
  ''' </summary>
  Property VATCodeLK() As List(Of LKVATCodeViewModel) 'AddProperty
    Get
      'Use parent collection if avalable
      If ParentCollection Is Nothing = False Then
        Return ParentCollection.VATCodeLK
      Else
        Return m_VATCodeLK
      End If

    End Get
    Set(value As List(Of LKVATCodeViewModel))
      ' An empty property name is passed to ChangePropertyValue and VATCode is raised instead, so
      ' bindings on the VAT code field refresh when the list of choices is replaced.
      If ChangePropertyValue(Of List(Of LKVATCodeViewModel))(m_VATCodeLK, value, "") = True Then
        RaisePropertyChanged("VATCode")
      End If
    End Set
  End Property
#End Region 'Supporting LK Models

#Region "Available LKModels"

  ''' <summary>
  ''' Choices for the VAT code picker. GetAvailableLK is tried first; only when it returns Nothing
  ''' is the full VATCodeLK list narrowed by FilterLookup for the "VATCode" field.
  ''' </summary>
  Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
    Get
      Dim lst As IEnumerable(Of LKVATCodeViewModel) = GetAvailableLK(Of LKVATCodeViewModel)()
      ' ToList copies the sequence into a new list, so callers get a List even when GetAvailableLK
      ' returns another kind of enumerable.
      If lst IsNot Nothing Then Return lst.ToList

      'Manual filter
      If VATCodeLK IsNot Nothing Then
        Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
      End If

      ' Nothing is returned only when both GetAvailableLK and VATCodeLK are Nothing, for example
      ' on a standalone item before LoadLookupsAsync has run.
      Return Nothing
    End Get
  End Property

#End Region 'Available LKModels
  
#Region "PopUp 'EventDelegate_EventDelegateLK' items"

#Region "fields EventDelegate_EventID"

  ''' <summary>
  ''' Read-only column EventID of the linked booking, from table tblEventDelegate. The value comes
  ''' from the popup lookup, not from ItemModel, so it follows the EventDelegate key.
  ''' </summary>
  <VSEditor("tblEventDelegate", "EventID")>
  Public ReadOnly Property EventDelegate_EventID() As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' The popup lookup is fetched once into a local so the null test and the read below use the
      ' same object.
      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      ' With no popup lookup the getter returns Nothing, which for Guid is the type's default
      ' value.
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.EventID
    End Get

  End Property

  Public ReadOnly Property EventDelegate_EventID_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_EventID", result) = False Then
        result = XperiosLanguage.GetLanguageString("EventID", "Event ID")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visibility has no empty-value rule in Standard mode because the nested Select has only Case
  ''' Else; the field shows unless user code hides it.
  ''' </summary>
  Public ReadOnly Property EventDelegate_EventID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_EventID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_EventID

#Region "fields EventDelegate_PupilID"

  ''' <summary>
  ''' Nullable key column PupilID of the linked booking; Nothing when the popup lookup is missing or
  ''' the booking has no pupil.
  ''' </summary>
  <VSEditor("tblEventDelegate", "PupilID")>
  Public ReadOnly Property EventDelegate_PupilID() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.PupilID
    End Get

  End Property

  Public ReadOnly Property EventDelegate_PupilID_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_PupilID", result) = False Then
        result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_PupilID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' Because PupilID is nullable, emptiness is tested with HasValue; a booking with no
              ' pupil is hidden in Standard view mode and shown in any other.
              If EventDelegate_PupilID.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_PupilID

#Region "fields EventDelegate_Debtor"

  ''' <summary>
  ''' Nullable key column Debtor of the linked booking, read through the popup lookup; Nothing when
  ''' either is absent.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Debtor")>
  Public ReadOnly Property EventDelegate_Debtor() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Debtor
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Debtor_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Debtor", result) = False Then
        result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Debtor_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_Debtor.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Debtor

#Region "fields EventDelegate_Booker"

  ''' <summary>
  ''' Nullable key column Booker of the linked booking, read through the popup lookup in the same
  ''' way as Debtor.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Booker")>
  Public ReadOnly Property EventDelegate_Booker() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Booker
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Booker_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Booker", result) = False Then
        result = XperiosLanguage.GetLanguageString("Booker", "Booker")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Booker_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Booker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' A booking with no booker key has HasValue False, so Standard view mode hides this
              ' field.
              If EventDelegate_Booker.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Booker

#Region "fields EventDelegate_Status"

  ''' <summary>
  ''' One-character status code of the linked booking. In design mode it returns "A", which
  ''' EventDelegate_Status_Formatted turns into "Active".
  ''' </summary>
  <VSEditor("tblEventDelegate", "Status", MaxLength:=1)>
  Public ReadOnly Property EventDelegate_Status() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "A"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Status
    End Get

  End Property

  ''' <summary>
  ''' Translates the one-letter status into display text unless user code supplies its own text.
  ''' Each Case returns directly, so result is returned only when the user-code hook filled it in.
  ''' </summary>
  Public ReadOnly Property EventDelegate_Status_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_Status", result) = False Then
        ' The status property is evaluated once for the whole Select Case; a code of "W", for
        ' example, returns "Waiting List".
        Select Case EventDelegate_Status
          ' VB compares strings with Nothing treated as "", so both a missing popup (Nothing) and
          ' an empty code land here and give an empty text.
          Case Nothing
            Return ""
          Case "A"
            Return "Active"
          Case "C"
            Return "Cancelled"
          Case "D"
            Return "Offer Declined"
          Case "E"
            Return "Evaluation Required"
          Case "I"
            Return "Invited from Waiting List"
          Case "M"
            Return "Modification Requested"
          Case "O"
            Return "OfferedPlace"
          Case "P"
            Return "Rejected - Pending Cancellation"
          Case "R"
            Return "RequestedCancellation"
          Case "U"
            Return "Upload Evidense"
          Case "W"
            Return "Waiting List"
          ' Any code not listed above, including a lower-case letter such as "a", gives an empty
          ' text, since the comparison is case-sensitive under the default Option Compare Binary.
          Case Else
            Return ""
        End Select
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_Status_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Status", result) = False Then
        result = XperiosLanguage.GetLanguageString("Status", "Status")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Status_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' Both Nothing and "" compare equal here, so a booking with no status is hidden in
              ' Standard view mode.
              If EventDelegate_Status = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' Per-status visibility used for the "A" (Active) choice. It consults only the user-code hook
  ''' and ignores view mode; Notspecified means shown.
  ''' </summary>
  Public ReadOnly Property EventDelegate_Status_Active_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status_Active")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Return True
      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' Same rule as the Active choice, for "C" (Cancelled): hidden only when user code returns Hide.
  ''' </summary>
  Public ReadOnly Property EventDelegate_Status_Cancelled_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status_Cancelled")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Status_OfferDeclined_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status_OfferDeclined")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Status_EvaluationRequired_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status_EvaluationRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Status_Invited_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status_Invited")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Status_ModificationRequested_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status_ModificationRequested")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Status_OfferedPlace_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status_OfferedPlace")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Return True
      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the "P" choice; the key name EventDelegate_Status_RejectedPendingCancellation
  ''' is what user code must match to hide it.
  ''' </summary>
  Public ReadOnly Property EventDelegate_Status_RejectedPendingCancellation_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status_RejectedPendingCancellation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Status_RequestedCancellation_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status_RequestedCancellation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Return True
      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the "U" choice. The key uses UploadEvidence while the display text in
  ''' EventDelegate_Status_Formatted is spelled differently, so user code must match the key as
  ''' written here.
  ''' </summary>
  Public ReadOnly Property EventDelegate_Status_UploadEvidence_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status_UploadEvidence")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Return True
      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the "W" choice; the user-code key is EventDelegate_Status_Waiting.
  ''' </summary>
  Public ReadOnly Property EventDelegate_Status_Waiting_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status_Waiting")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Return True
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Status

#Region "fields EventDelegate_StartDate"

  ''' <summary>
  ''' Nullable start date of the linked booking. Design mode returns a fixed placeholder date;
  ''' otherwise the value is Nothing when the popup lookup is missing or the date is unset.
  ''' </summary>
  <VSEditor("tblEventDelegate", "StartDate")>
  Public ReadOnly Property EventDelegate_StartDate() As DateTime?
    Get
      If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.StartDate
    End Get

  End Property

  ''' <summary>
  ''' Returns "" when the date has no value and user code supplies no text, since result stays
  ''' empty.
  ''' </summary>
  Public ReadOnly Property EventDelegate_StartDate_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_StartDate", result) = False Then
        If EventDelegate_StartDate.HasValue = True Then
          ' Formats with the current UI culture using dd-MMM-yy: a two-digit day, the culture's
          ' abbreviated month name and a two-digit year, separated by hyphens.
          Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_StartDate)
        End If
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_StartDate_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_StartDate", result) = False Then
        result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_StartDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_StartDate.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_StartDate

#Region "fields EventDelegate_FinishDate"

  ''' <summary>
  ''' Nullable finish date of the linked booking; the formatted and visibility rules match the start
  ''' date.
  ''' </summary>
  <VSEditor("tblEventDelegate", "FinishDate")>
  Public ReadOnly Property EventDelegate_FinishDate() As DateTime?
    Get
      If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.FinishDate
    End Get

  End Property

  Public ReadOnly Property EventDelegate_FinishDate_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_FinishDate", result) = False Then
        If EventDelegate_FinishDate.HasValue = True Then
          Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_FinishDate)
        End If
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_FinishDate_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_FinishDate", result) = False Then
        result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_FinishDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_FinishDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' An unset finish date is hidden in Standard view mode and shown as an empty field
              ' elsewhere.
              If EventDelegate_FinishDate.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_FinishDate

#Region "fields EventDelegate_LeaveRequestDate"

  ''' <summary>
  ''' Nullable date of the leave request on the linked booking, read through the popup lookup.
  ''' </summary>
  <VSEditor("tblEventDelegate", "LeaveRequestDate")>
  Public ReadOnly Property EventDelegate_LeaveRequestDate() As DateTime?
    Get
      If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.LeaveRequestDate
    End Get

  End Property

  Public ReadOnly Property EventDelegate_LeaveRequestDate_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_LeaveRequestDate", result) = False Then
        If EventDelegate_LeaveRequestDate.HasValue = True Then
          ' Uses the UI culture, while currency fields use the current culture through string
          ' interpolation; the two can differ when a user's UI language and regional format
          ' differ.
          Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_LeaveRequestDate)
        End If
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_LeaveRequestDate_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_LeaveRequestDate", result) = False Then
        result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveRequestDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_LeaveRequestDate.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_LeaveRequestDate

#Region "fields EventDelegate_LeaveRequestInfo"

  ''' <summary>
  ''' Leave request text of the linked booking, limited by the attribute to 1000 characters.
  ''' </summary>
  <VSEditor("tblEventDelegate", "LeaveRequestInfo", MaxLength:=1000)>
  Public ReadOnly Property EventDelegate_LeaveRequestInfo() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(LeaveRequestInfo Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.LeaveRequestInfo
    End Get

  End Property

  Public ReadOnly Property EventDelegate_LeaveRequestInfo_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_LeaveRequestInfo", result) = False Then
        result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveRequestInfo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' Nothing and "" both hide the text in Standard view mode.
              If EventDelegate_LeaveRequestInfo = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_LeaveRequestInfo

#Region "fields EventDelegate_LeaveReasonInfo"

  ''' <summary>
  ''' Leave reason text of the linked booking, limited to 1000 characters.
  ''' </summary>
  <VSEditor("tblEventDelegate", "LeaveReasonInfo", MaxLength:=1000)>
  Public ReadOnly Property EventDelegate_LeaveReasonInfo() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(LeaveReasonInfo Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.LeaveReasonInfo
    End Get

  End Property

  Public ReadOnly Property EventDelegate_LeaveReasonInfo_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_LeaveReasonInfo", result) = False Then
        result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveReasonInfo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_LeaveReasonInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_LeaveReasonInfo = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_LeaveReasonInfo

#Region "fields EventDelegate_LeaveReason"

  ''' <summary>
  ''' Nullable key LeaveReason of the linked booking; HasValue decides visibility in Standard view
  ''' mode.
  ''' </summary>
  <VSEditor("tblEventDelegate", "LeaveReason")>
  Public ReadOnly Property EventDelegate_LeaveReason() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.LeaveReason
    End Get

  End Property

  Public ReadOnly Property EventDelegate_LeaveReason_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_LeaveReason", result) = False Then
        result = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveReason_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_LeaveReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_LeaveReason.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_LeaveReason

#Region "fields EventDelegate_ApplicationDateTime"

  ''' <summary>
  ''' Application date and time of the linked booking. The type is not nullable, so a missing popup
  ''' lookup yields Nothing, which converts to Date.MinValue.
  ''' </summary>
  <VSEditor("tblEventDelegate", "ApplicationDateTime")>
  Public ReadOnly Property EventDelegate_ApplicationDateTime() As DateTime
    Get
      If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.ApplicationDateTime
    End Get

  End Property

  Public ReadOnly Property EventDelegate_ApplicationDateTime_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_ApplicationDateTime", result) = False Then
        ' No HasValue guard is possible on a non-nullable DateTime, so the value is always
        ' formatted, including the Date.MinValue returned when the popup lookup is missing.
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ApplicationDateTime)
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_ApplicationDateTime_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_ApplicationDateTime", result) = False Then
        result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ApplicationDateTime_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_ApplicationDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' Date.MinValue stands for empty here, so a missing popup lookup hides this field in
              ' Standard view mode.
              If EventDelegate_ApplicationDateTime = Date.MinValue Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_ApplicationDateTime

#Region "fields EventDelegate_ApplicationRef"

  ''' <summary>
  ''' Application reference text of the linked booking, limited to 20 characters.
  ''' </summary>
  <VSEditor("tblEventDelegate", "ApplicationRef", MaxLength:=20)>
  Public ReadOnly Property EventDelegate_ApplicationRef() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(ApplicationRef Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.ApplicationRef
    End Get

  End Property

  Public ReadOnly Property EventDelegate_ApplicationRef_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_ApplicationRef", result) = False Then
        result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ApplicationRef_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_ApplicationRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_ApplicationRef = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_ApplicationRef

#Region "fields EventDelegate_DiscountCodeID"

  ''' <summary>
  ''' Nullable key DiscountCodeID of the linked booking, read through the popup lookup.
  ''' </summary>
  <VSEditor("tblEventDelegate", "DiscountCodeID")>
  Public ReadOnly Property EventDelegate_DiscountCodeID() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.DiscountCodeID
    End Get

  End Property

  Public ReadOnly Property EventDelegate_DiscountCodeID_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_DiscountCodeID", result) = False Then
        result = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DiscountCodeID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_DiscountCodeID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_DiscountCodeID.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_DiscountCodeID

#Region "fields EventDelegate_Bursary1"

  ''' <summary>
  ''' Nullable key Bursary1 of the linked booking; Bursary2 below follows the same pattern.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Bursary1")>
  Public ReadOnly Property EventDelegate_Bursary1() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Bursary1
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Bursary1_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Bursary1", result) = False Then
        result = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Bursary1_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Bursary1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_Bursary1.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Bursary1

#Region "fields EventDelegate_Bursary2"

  ''' <summary>
  ''' Nullable key Bursary2 of the linked booking.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Bursary2")>
  Public ReadOnly Property EventDelegate_Bursary2() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Bursary2
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Bursary2_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Bursary2", result) = False Then
        result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Bursary2_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Bursary2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_Bursary2.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Bursary2

#Region "fields EventDelegate_DepositBursary1Amt"

  ''' <summary>
  ''' Deposit amount covered by the first bursary, non-nullable Decimal; a missing popup lookup
  ''' gives 0.
  ''' </summary>
  <VSEditor("tblEventDelegate", "DepositBursary1Amt")>
  Public ReadOnly Property EventDelegate_DepositBursary1Amt() As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.DepositBursary1Amt
    End Get

  End Property

  Public ReadOnly Property EventDelegate_DepositBursary1Amt_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_DepositBursary1Amt", result) = False Then
        ' Formats with the "c" specifier of the current culture; with no popup the amount is 0 and
        ' still shows as a zero currency value.
        Return $"{EventDelegate_DepositBursary1Amt:c}"
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_DepositBursary1Amt_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_DepositBursary1Amt", result) = False Then
        result = XperiosLanguage.GetLanguageString("DepositBursary1Amt", "Deposit Bursary 1 Amt")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DepositBursary1Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_DepositBursary1Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' Comparing a Decimal with Nothing compares with 0, so a zero deposit amount is
              ' hidden in Standard view mode.
              If EventDelegate_DepositBursary1Amt = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_DepositBursary1Amt

#Region "fields EventDelegate_DepositBursary2Amt"

  ''' <summary>
  ''' Deposit amount covered by the second bursary, with the same formatting and visibility rules as
  ''' the first.
  ''' </summary>
  <VSEditor("tblEventDelegate", "DepositBursary2Amt")>
  Public ReadOnly Property EventDelegate_DepositBursary2Amt() As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.DepositBursary2Amt
    End Get

  End Property

  Public ReadOnly Property EventDelegate_DepositBursary2Amt_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_DepositBursary2Amt", result) = False Then
        Return $"{EventDelegate_DepositBursary2Amt:c}"
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_DepositBursary2Amt_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_DepositBursary2Amt", result) = False Then
        result = XperiosLanguage.GetLanguageString("DepositBursary2Amt", "Deposit Bursary 2 Amt")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DepositBursary2Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_DepositBursary2Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_DepositBursary2Amt = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_DepositBursary2Amt

#Region "fields EventDelegate_DepositInvoiceTransID"

  ''' <summary>
  ''' Nullable key DepositInvoiceTransID of the linked booking.
  ''' </summary>
  <VSEditor("tblEventDelegate", "DepositInvoiceTransID")>
  Public ReadOnly Property EventDelegate_DepositInvoiceTransID() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.DepositInvoiceTransID
    End Get

  End Property

  Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_DepositInvoiceTransID", result) = False Then
        result = XperiosLanguage.GetLanguageString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_DepositInvoiceTransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_DepositInvoiceTransID.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_DepositInvoiceTransID

#Region "fields EventDelegate_Bursary1Amt"

  ''' <summary>
  ''' Amount covered by the first bursary; 0 when the popup lookup is missing.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Bursary1Amt")>
  Public ReadOnly Property EventDelegate_Bursary1Amt() As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Bursary1Amt
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Bursary1Amt_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_Bursary1Amt", result) = False Then
        Return $"{EventDelegate_Bursary1Amt:c}"
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_Bursary1Amt_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Bursary1Amt", result) = False Then
        result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Bursary1Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Bursary1Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' A zero amount equals Nothing for Decimal, so it is hidden in Standard view mode.
              If EventDelegate_Bursary1Amt = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Bursary1Amt

#Region "fields EventDelegate_Bursary2Amt"

  ''' <summary>
  ''' Amount covered by the second bursary, same rules as Bursary1Amt.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Bursary2Amt")>
  Public ReadOnly Property EventDelegate_Bursary2Amt() As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Bursary2Amt
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Bursary2Amt_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_Bursary2Amt", result) = False Then
        Return $"{EventDelegate_Bursary2Amt:c}"
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_Bursary2Amt_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Bursary2Amt", result) = False Then
        result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Bursary2Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Bursary2Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_Bursary2Amt = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Bursary2Amt

#Region "fields EventDelegate_InvoiceTransID"

  ''' <summary>
  ''' Nullable key InvoiceTransID of the linked booking.
  ''' </summary>
  <VSEditor("tblEventDelegate", "InvoiceTransID")>
  Public ReadOnly Property EventDelegate_InvoiceTransID() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.InvoiceTransID
    End Get

  End Property

  Public ReadOnly Property EventDelegate_InvoiceTransID_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_InvoiceTransID", result) = False Then
        result = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_InvoiceTransID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_InvoiceTransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_InvoiceTransID.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_InvoiceTransID

#Region "fields EventDelegate_InterestSource"

  ''' <summary>
  ''' Nullable key InterestSource of the linked booking.
  ''' </summary>
  <VSEditor("tblEventDelegate", "InterestSource")>
  Public ReadOnly Property EventDelegate_InterestSource() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.InterestSource
    End Get

  End Property

  Public ReadOnly Property EventDelegate_InterestSource_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_InterestSource", result) = False Then
        result = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_InterestSource_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_InterestSource")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_InterestSource.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_InterestSource

#Region "fields EventDelegate_AdditionalInformationForm"

  ''' <summary>
  ''' Nullable key AdditionalInformationForm of the linked booking.
  ''' </summary>
  <VSEditor("tblEventDelegate", "AdditionalInformationForm")>
  Public ReadOnly Property EventDelegate_AdditionalInformationForm() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.AdditionalInformationForm
    End Get

  End Property

  Public ReadOnly Property EventDelegate_AdditionalInformationForm_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_AdditionalInformationForm", result) = False Then
        result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_AdditionalInformationForm_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_AdditionalInformationForm.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_AdditionalInformationForm

#Region "fields EventDelegate_OfferDate"

  ''' <summary>
  ''' Nullable offer date of the linked booking, formatted and shown like the other nullable dates.
  ''' </summary>
  <VSEditor("tblEventDelegate", "OfferDate")>
  Public ReadOnly Property EventDelegate_OfferDate() As DateTime?
    Get
      If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.OfferDate
    End Get

  End Property

  Public ReadOnly Property EventDelegate_OfferDate_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_OfferDate", result) = False Then
        If EventDelegate_OfferDate.HasValue = True Then
          Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_OfferDate)
        End If
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_OfferDate_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_OfferDate", result) = False Then
        result = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_OfferDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_OfferDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_OfferDate.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_OfferDate

#Region "fields EventDelegate_InviteDate"

  ''' <summary>
  ''' Nullable invite date of the linked booking.
  ''' </summary>
  <VSEditor("tblEventDelegate", "InviteDate")>
  Public ReadOnly Property EventDelegate_InviteDate() As DateTime?
    Get
      If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.InviteDate
    End Get

  End Property

  Public ReadOnly Property EventDelegate_InviteDate_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_InviteDate", result) = False Then
        If EventDelegate_InviteDate.HasValue = True Then
          Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_InviteDate)
        End If
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_InviteDate_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_InviteDate", result) = False Then
        result = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_InviteDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_InviteDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_InviteDate.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_InviteDate

#Region "fields EventDelegate_ChangeRequestDate"

  ''' <summary>
  ''' Nullable change request date of the linked booking.
  ''' </summary>
  <VSEditor("tblEventDelegate", "ChangeRequestDate")>
  Public ReadOnly Property EventDelegate_ChangeRequestDate() As DateTime?
    Get
      If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.ChangeRequestDate
    End Get

  End Property

  Public ReadOnly Property EventDelegate_ChangeRequestDate_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_ChangeRequestDate", result) = False Then
        If EventDelegate_ChangeRequestDate.HasValue = True Then
          Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ChangeRequestDate)
        End If
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_ChangeRequestDate_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_ChangeRequestDate", result) = False Then
        result = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ChangeRequestDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_ChangeRequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_ChangeRequestDate.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_ChangeRequestDate

#Region "fields EventDelegate_ChangeRequestInfo"

  ''' <summary>
  ''' Change request text of the linked booking, limited to 1000 characters.
  ''' </summary>
  <VSEditor("tblEventDelegate", "ChangeRequestInfo", MaxLength:=1000)>
  Public ReadOnly Property EventDelegate_ChangeRequestInfo() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(ChangeRequestInfo Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.ChangeRequestInfo
    End Get

  End Property

  Public ReadOnly Property EventDelegate_ChangeRequestInfo_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_ChangeRequestInfo", result) = False Then
        result = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ChangeRequestInfo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_ChangeRequestInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_ChangeRequestInfo = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_ChangeRequestInfo

#Region "fields EventDelegate_LeadDelegateQty"

  ''' <summary>
  ''' Lead delegate count of the linked booking, non-nullable Integer. No _Formatted property exists
  ''' for counts, so bindings show the raw number.
  ''' </summary>
  <VSEditor("tblEventDelegate", "LeadDelegateQty")>
  Public ReadOnly Property EventDelegate_LeadDelegateQty() As Integer
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.LeadDelegateQty
    End Get

  End Property


  Public ReadOnly Property EventDelegate_LeadDelegateQty_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_LeadDelegateQty", result) = False Then
        result = XperiosLanguage.GetLanguageString("LeadDelegateQty", "Lead Delegate Qty")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeadDelegateQty_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_LeadDelegateQty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' Integer compared with Nothing compares with 0, so a count of 0 is hidden in
              ' Standard view mode while a count of 1 is shown.
              If EventDelegate_LeadDelegateQty = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_LeadDelegateQty

#Region "fields EventDelegate_DelegateQty"

  ''' <summary>
  ''' Total delegate count of the linked booking; 0 when the popup lookup is missing.
  ''' </summary>
  <VSEditor("tblEventDelegate", "DelegateQty")>
  Public ReadOnly Property EventDelegate_DelegateQty() As Integer
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.DelegateQty
    End Get

  End Property


  Public ReadOnly Property EventDelegate_DelegateQty_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_DelegateQty", result) = False Then
        result = XperiosLanguage.GetLanguageString("DelegateQty", "Delegate Qty")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DelegateQty_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_DelegateQty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_DelegateQty = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_DelegateQty

#Region "fields EventDelegate_DelegateType1Qty"

  ''' <summary>
  ''' Count for delegate type 1 of the linked booking; types 2 to 4 below follow the same pattern.
  ''' </summary>
  <VSEditor("tblEventDelegate", "DelegateType1Qty")>
  Public ReadOnly Property EventDelegate_DelegateType1Qty() As Integer
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.DelegateType1Qty
    End Get

  End Property


  Public ReadOnly Property EventDelegate_DelegateType1Qty_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_DelegateType1Qty", result) = False Then
        result = XperiosLanguage.GetLanguageString("DelegateType1Qty", "Delegate Type 1 Qty")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DelegateType1Qty_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_DelegateType1Qty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_DelegateType1Qty = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_DelegateType1Qty

#Region "fields EventDelegate_DelegateType2Qty"

  ''' <summary>
  ''' Count for delegate type 2.
  ''' </summary>
  <VSEditor("tblEventDelegate", "DelegateType2Qty")>
  Public ReadOnly Property EventDelegate_DelegateType2Qty() As Integer
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.DelegateType2Qty
    End Get

  End Property


  Public ReadOnly Property EventDelegate_DelegateType2Qty_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_DelegateType2Qty", result) = False Then
        result = XperiosLanguage.GetLanguageString("DelegateType2Qty", "Delegate Type 2 Qty")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DelegateType2Qty_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_DelegateType2Qty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_DelegateType2Qty = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_DelegateType2Qty

#Region "fields EventDelegate_DelegateType3Qty"

  ''' <summary>
  ''' Count for delegate type 3.
  ''' </summary>
  <VSEditor("tblEventDelegate", "DelegateType3Qty")>
  Public ReadOnly Property EventDelegate_DelegateType3Qty() As Integer
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.DelegateType3Qty
    End Get

  End Property


  Public ReadOnly Property EventDelegate_DelegateType3Qty_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_DelegateType3Qty", result) = False Then
        result = XperiosLanguage.GetLanguageString("DelegateType3Qty", "Delegate Type 3 Qty")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DelegateType3Qty_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_DelegateType3Qty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_DelegateType3Qty = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_DelegateType3Qty

#Region "fields EventDelegate_DelegateType4Qty"

  ''' <summary>
  ''' Count for delegate type 4.
  ''' </summary>
  <VSEditor("tblEventDelegate", "DelegateType4Qty")>
  Public ReadOnly Property EventDelegate_DelegateType4Qty() As Integer
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.DelegateType4Qty
    End Get

  End Property


  Public ReadOnly Property EventDelegate_DelegateType4Qty_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_DelegateType4Qty", result) = False Then
        result = XperiosLanguage.GetLanguageString("DelegateType4Qty", "Delegate Type 4 Qty")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DelegateType4Qty_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_DelegateType4Qty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_DelegateType4Qty = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_DelegateType4Qty

#Region "fields EventDelegate_Remission"

  ''' <summary>
  ''' Nullable key Remission of the linked booking.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Remission")>
  Public ReadOnly Property EventDelegate_Remission() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Remission
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Remission_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Remission", result) = False Then
        result = XperiosLanguage.GetLanguageString("Remission", "Remission")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Remission_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Remission")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_Remission.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Remission

#Region "fields EventDelegate_Subsidy"

  ''' <summary>
  ''' Nullable key Subsidy of the linked booking.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Subsidy")>
  Public ReadOnly Property EventDelegate_Subsidy() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Subsidy
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Subsidy_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Subsidy", result) = False Then
        result = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Subsidy_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Subsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_Subsidy.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Subsidy

#Region "fields EventDelegate_DiscountDsc"

  ''' <summary>
  ''' Discount description of the linked booking, limited to 255 characters; its default label text
  ''' is "Discount", the same as the amount's label below.
  ''' </summary>
  <VSEditor("tblEventDelegate", "DiscountDsc", MaxLength:=255)>
  Public ReadOnly Property EventDelegate_DiscountDsc() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(DiscountDsc Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.DiscountDsc
    End Get

  End Property

  Public ReadOnly Property EventDelegate_DiscountDsc_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_DiscountDsc", result) = False Then
        result = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DiscountDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_DiscountDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_DiscountDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_DiscountDsc

#Region "fields EventDelegate_Discount"

  ''' <summary>
  ''' Discount amount of the linked booking; 0 when the popup lookup is missing.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Discount")>
  Public ReadOnly Property EventDelegate_Discount() As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Discount
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Discount_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_Discount", result) = False Then
        Return $"{EventDelegate_Discount:c}"
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_Discount_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Discount", result) = False Then
        result = XperiosLanguage.GetLanguageString("Discount", "Discount")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Discount_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Discount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' A zero discount is hidden in Standard view mode.
              If EventDelegate_Discount = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Discount

#Region "fields EventDelegate_Narrative"

  ''' <summary>
  ''' Narrative text of the linked booking, limited to 255 characters.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Narrative", MaxLength:=255)>
  Public ReadOnly Property EventDelegate_Narrative() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Narrative Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Narrative
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Narrative_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Narrative", result) = False Then
        result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Narrative_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Narrative")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_Narrative = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Narrative

#Region "fields EventDelegate_Reason"

  ''' <summary>
  ''' Reason text of the linked booking, limited by the attribute to 10000 characters.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Reason", MaxLength:=10000)>
  Public ReadOnly Property EventDelegate_Reason() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Reason Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Reason
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Reason_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Reason", result) = False Then
        result = XperiosLanguage.GetLanguageString("Reason", "Reason")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Reason_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Reason")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_Reason = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Reason

#Region "fields EventDelegate_Experience"

  ''' <summary>
  ''' Experience text of the linked booking, limited to 10000 characters.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Experience", MaxLength:=10000)>
  Public ReadOnly Property EventDelegate_Experience() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Experience Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Experience
    End Get

  End Property

  Public ReadOnly Property EventDelegate_Experience_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_Experience", result) = False Then
        result = XperiosLanguage.GetLanguageString("Experience", "Experience")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Experience_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Experience")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_Experience = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_Experience

#Region "fields EventDelegate_VATCode"

  ''' <summary>
  ''' VAT code of the linked booking, distinct from this extra's own VATCode property; non-nullable,
  ''' so it is always shown unless user code hides it.
  ''' </summary>
  <VSEditor("tblEventDelegate", "VATCode")>
  Public ReadOnly Property EventDelegate_VATCode() As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.VATCode
    End Get

  End Property

  Public ReadOnly Property EventDelegate_VATCode_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_VATCode", result) = False Then
        result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_VATCode_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_VATCode

#Region "fields EventDelegate_EventDsc"

  ''' <summary>
  ''' The attribute names table tblEvent rather than tblEventDelegate, yet the value still comes
  ''' from the same booking popup lookup.
  ''' </summary>
  <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
  Public ReadOnly Property EventDelegate_EventDsc() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(EventDsc Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.EventDsc
    End Get

  End Property

  Public ReadOnly Property EventDelegate_EventDsc_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_EventDsc", result) = False Then
        result = XperiosLanguage.GetLanguageString("EventDsc", "Event")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_EventDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_EventDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_EventDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_EventDsc

#Region "fields EventDelegate_ServiceType"

  ''' <summary>
  ''' Service type key from the tblEvent columns of the popup lookup; always shown unless user code
  ''' hides it.
  ''' </summary>
  <VSEditor("tblEvent", "ServiceType")>
  Public ReadOnly Property EventDelegate_ServiceType() As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.ServiceType
    End Get

  End Property

  Public ReadOnly Property EventDelegate_ServiceType_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_ServiceType", result) = False Then
        result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ServiceType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_ServiceType

#Region "fields EventDelegate_AcademicYear"

  ''' <summary>
  ''' Academic year key from the tblEvent columns of the popup lookup.
  ''' </summary>
  <VSEditor("tblEvent", "AcademicYear")>
  Public ReadOnly Property EventDelegate_AcademicYear() As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.AcademicYear
    End Get

  End Property

  Public ReadOnly Property EventDelegate_AcademicYear_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_AcademicYear", result) = False Then
        result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_AcademicYear_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_AcademicYear

#Region "fields EventDelegate_ServiceTypeDsc"

  ''' <summary>
  ''' Service type description from table tblServiceType, limited to 100 characters; its default
  ''' label is "Service Type", the same as the key's label.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
  Public ReadOnly Property EventDelegate_ServiceTypeDsc() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeDsc Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.ServiceTypeDsc
    End Get

  End Property

  Public ReadOnly Property EventDelegate_ServiceTypeDsc_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_ServiceTypeDsc", result) = False Then
        result = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ServiceTypeDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_ServiceTypeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_ServiceTypeDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_ServiceTypeDsc

#Region "fields EventDelegate_ServiceTypeCategory"

  ''' <summary>
  ''' Service type category as a Byte; a missing popup lookup converts Nothing to 0.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public ReadOnly Property EventDelegate_ServiceTypeCategory() As Byte
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.ServiceTypeCategory
    End Get

  End Property


  Public ReadOnly Property EventDelegate_ServiceTypeCategory_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_ServiceTypeCategory", result) = False Then
        result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ServiceTypeCategory_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_ServiceTypeCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_ServiceTypeCategory

#Region "fields EventDelegate_FirstName"

  ''' <summary>
  ''' First name from table tblContact, limited to 30 characters, read through the booking popup
  ''' lookup.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property EventDelegate_FirstName() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.FirstName
    End Get

  End Property

  Public ReadOnly Property EventDelegate_FirstName_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_FirstName", result) = False Then
        result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_FirstName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_FirstName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_FirstName

#Region "fields EventDelegate_LastName"

  ''' <summary>
  ''' Last name from table tblContact, limited to 30 characters.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property EventDelegate_LastName() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.LastName
    End Get

  End Property

  Public ReadOnly Property EventDelegate_LastName_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_LastName", result) = False Then
        result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LastName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventDelegate_LastName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_LastName

#Region "fields EventDelegate_BlockAllCommunication"

  ''' <summary>
  ''' Contact flag BlockAllCommunication. Design mode returns False.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property EventDelegate_BlockAllCommunication() As Boolean
    Get
      If Bootstrapper.IsDesignMode = True Then Return False

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      ' For Boolean, Nothing converts to False, so a missing popup lookup reports False.
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.BlockAllCommunication
    End Get

  End Property

  Public ReadOnly Property EventDelegate_BlockAllCommunication_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_BlockAllCommunication", result) = False Then
        result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_BlockAllCommunication_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_BlockAllCommunication

#Region "fields EventDelegate_TransValue"

  ''' <summary>
  ''' Transaction value with an empty table name in the attribute; nullable Decimal read through the
  ''' popup lookup.
  ''' </summary>
  <VSEditor("", "TransValue")>
  Public ReadOnly Property EventDelegate_TransValue() As Decimal?
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.TransValue
    End Get

  End Property

  Public ReadOnly Property EventDelegate_TransValue_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_TransValue", result) = False Then
        ' Interpolation of a Decimal? with no value produces an empty string, so an unset value
        ' shows as "" rather than a zero currency amount.
        Return $"{EventDelegate_TransValue:c}"
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_TransValue_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_TransValue", result) = False Then
        result = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_TransValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' Comparing a Decimal? with no value against 0 yields Nothing, which If treats as
              ' False, so an unset value goes to the Else branch and is shown; only an actual 0 is
              ' hidden.
              If EventDelegate_TransValue = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_TransValue

#Region "fields EventDelegate_PaidValue"

  ''' <summary>
  ''' Paid value with an empty table name in the attribute; nullable Decimal with the same
  ''' formatting and visibility rules as TransValue.
  ''' </summary>
  <VSEditor("", "PaidValue")>
  Public ReadOnly Property EventDelegate_PaidValue() As Decimal?
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.PaidValue
    End Get

  End Property

  Public ReadOnly Property EventDelegate_PaidValue_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventDelegate_PaidValue", result) = False Then
        Return $"{EventDelegate_PaidValue:c}"
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventDelegate_PaidValue_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDelegate_PaidValue", result) = False Then
        result = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_PaidValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_PaidValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' An actual 0 hides the field in Standard view mode; an unset value is shown, as
              ' with TransValue.
              If EventDelegate_PaidValue = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventDelegate_PaidValue
#End Region 'PopUp 'EventDelegate_EventDelegateLK' items

#Region "PopUp 'EventExtra_EventExtraLK' items"

#Region "fields EventExtra_EventExtraDsc"

  ''' <summary>
  ''' Description of the linked event extra, limited to 50 characters. The value comes from the
  ''' EventExtra popup lookup and follows the EventExtra key.
  ''' </summary>
  <VSEditor("tblEventExtra", "EventExtraDsc", MaxLength:=50)>
  Public ReadOnly Property EventExtra_EventExtraDsc() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(EventExtraDsc Value)"

      ' The extra's popup lookup is fetched once into a local; Nothing here makes the getter
      ' return Nothing.
      Dim LKPopUp As LKEventExtraViewModel = EventExtra_EventExtraLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.EventExtraDsc
    End Get

  End Property

  Public ReadOnly Property EventExtra_EventExtraDsc_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventExtra_EventExtraDsc", result) = False Then
        result = XperiosLanguage.GetLanguageString("EventExtraDsc", "Event Extra")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventExtra_EventExtraDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra_EventExtraDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventExtra_EventExtraDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventExtra_EventExtraDsc

#Region "fields EventExtra_EventExtraInfo"

  ''' <summary>
  ''' Information text of the linked event extra, limited to 1000 characters.
  ''' </summary>
  <VSEditor("tblEventExtra", "EventExtraInfo", MaxLength:=1000)>
  Public ReadOnly Property EventExtra_EventExtraInfo() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(EventExtraInfo Value)"

      Dim LKPopUp As LKEventExtraViewModel = EventExtra_EventExtraLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.EventExtraInfo
    End Get

  End Property

  Public ReadOnly Property EventExtra_EventExtraInfo_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventExtra_EventExtraInfo", result) = False Then
        result = XperiosLanguage.GetLanguageString("EventExtraInfo", "Event Extra Info")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventExtra_EventExtraInfo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra_EventExtraInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventExtra_EventExtraInfo = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventExtra_EventExtraInfo

#Region "fields EventExtra_EventID"

  ''' <summary>
  ''' Event key of the linked event extra; always shown unless user code hides it.
  ''' </summary>
  <VSEditor("tblEventExtra", "EventID")>
  Public ReadOnly Property EventExtra_EventID() As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventExtraViewModel = EventExtra_EventExtraLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.EventID
    End Get

  End Property

  Public ReadOnly Property EventExtra_EventID_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventExtra_EventID", result) = False Then
        result = XperiosLanguage.GetLanguageString("EventID", "Event ID")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventExtra_EventID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra_EventID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventExtra_EventID

#Region "fields EventExtra_EventExtraTags"

  ''' <summary>
  ''' Tags text of the linked event extra, limited to 256 characters.
  ''' </summary>
  <VSEditor("tblEventExtra", "EventExtraTags", MaxLength:=256)>
  Public ReadOnly Property EventExtra_EventExtraTags() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(EventExtraTags Value)"

      Dim LKPopUp As LKEventExtraViewModel = EventExtra_EventExtraLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.EventExtraTags
    End Get

  End Property

  Public ReadOnly Property EventExtra_EventExtraTags_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventExtra_EventExtraTags", result) = False Then
        result = XperiosLanguage.GetLanguageString("EventExtraTags", "Event Extra Tags")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventExtra_EventExtraTags_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra_EventExtraTags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventExtra_EventExtraTags = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventExtra_EventExtraTags

#Region "fields EventExtra_EventExtraFee"

  ''' <summary>
  ''' Fee of the linked event extra; 0 when the popup lookup is missing.
  ''' </summary>
  <VSEditor("tblEventExtra", "EventExtraFee")>
  Public ReadOnly Property EventExtra_EventExtraFee() As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventExtraViewModel = EventExtra_EventExtraLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.EventExtraFee
    End Get

  End Property

  Public ReadOnly Property EventExtra_EventExtraFee_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EventExtra_EventExtraFee", result) = False Then
        ' Formatted as currency with the current culture unless user code supplies text.
        Return $"{EventExtra_EventExtraFee:c}"
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property EventExtra_EventExtraFee_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventExtra_EventExtraFee", result) = False Then
        result = XperiosLanguage.GetLanguageString("EventExtraFee", "Event Extra Fee")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventExtra_EventExtraFee_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra_EventExtraFee")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' A zero fee is hidden in Standard view mode.
              If EventExtra_EventExtraFee = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventExtra_EventExtraFee

#Region "fields EventExtra_LedgerCode"

  ''' <summary>
  ''' Ledger code key of the linked event extra; always shown unless user code hides it.
  ''' </summary>
  <VSEditor("tblEventExtra", "LedgerCode")>
  Public ReadOnly Property EventExtra_LedgerCode() As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventExtraViewModel = EventExtra_EventExtraLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.LedgerCode
    End Get

  End Property

  Public ReadOnly Property EventExtra_LedgerCode_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventExtra_LedgerCode", result) = False Then
        result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventExtra_LedgerCode_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra_LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventExtra_LedgerCode

#Region "fields EventExtra_VATCode"

  ''' <summary>
  ''' VAT code of the linked event extra, nullable here unlike the booking's VAT code, so HasValue
  ''' drives visibility.
  ''' </summary>
  <VSEditor("tblEventExtra", "VATCode")>
  Public ReadOnly Property EventExtra_VATCode() As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Dim LKPopUp As LKEventExtraViewModel = EventExtra_EventExtraLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.VATCode
    End Get

  End Property

  Public ReadOnly Property EventExtra_VATCode_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventExtra_VATCode", result) = False Then
        result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventExtra_VATCode_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra_VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventExtra_VATCode.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventExtra_VATCode

#Region "fields EventExtra_SelectionGroup"

  ''' <summary>
  ''' Selection group number of the linked event extra; 0 when the popup lookup is missing.
  ''' </summary>
  <VSEditor("tblEventExtra", "SelectionGroup")>
  Public ReadOnly Property EventExtra_SelectionGroup() As Integer
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventExtraViewModel = EventExtra_EventExtraLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.SelectionGroup
    End Get

  End Property


  Public ReadOnly Property EventExtra_SelectionGroup_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventExtra_SelectionGroup", result) = False Then
        result = XperiosLanguage.GetLanguageString("SelectionGroup", "Selection Group")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventExtra_SelectionGroup_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra_SelectionGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' A group of 0 is hidden in Standard view mode.
              If EventExtra_SelectionGroup = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventExtra_SelectionGroup

#Region "fields EventExtra_Capacity"

  ''' <summary>
  ''' Capacity of the linked event extra; a capacity of 0 is hidden in Standard view mode.
  ''' </summary>
  <VSEditor("tblEventExtra", "Capacity")>
  Public ReadOnly Property EventExtra_Capacity() As Integer
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventExtraViewModel = EventExtra_EventExtraLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Capacity
    End Get

  End Property


  Public ReadOnly Property EventExtra_Capacity_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventExtra_Capacity", result) = False Then
        result = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventExtra_Capacity_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra_Capacity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventExtra_Capacity = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventExtra_Capacity

#Region "fields EventExtra_Position"

  ''' <summary>
  ''' Position of the linked event extra; a position of 0 is hidden in Standard view mode.
  ''' </summary>
  <VSEditor("tblEventExtra", "Position")>
  Public ReadOnly Property EventExtra_Position() As Integer
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKEventExtraViewModel = EventExtra_EventExtraLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.Position
    End Get

  End Property


  Public ReadOnly Property EventExtra_Position_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventExtra_Position", result) = False Then
        result = XperiosLanguage.GetLanguageString("Position", "Position")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventExtra_Position_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra_Position")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If EventExtra_Position = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields EventExtra_Position
#End Region 'PopUp 'EventExtra_EventExtraLK' items

#Region "PopUp 'VATCode_VATCodeLK' items"

#Region "fields VATCode_VATCodeDsc"

  ''' <summary>
  ''' Description of the VAT code chosen for this extra, limited to 30 characters, read through the
  ''' VAT code popup lookup.
  ''' </summary>
  <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
  Public ReadOnly Property VATCode_VATCodeDsc() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(VATCodeDsc Value)"

      ' The VAT code popup lookup is fetched once into a local before use.
      Dim LKPopUp As LKVATCodeViewModel = VATCode_VATCodeLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.VATCodeDsc
    End Get

  End Property

  Public ReadOnly Property VATCode_VATCodeDsc_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("VATCode_VATCodeDsc", result) = False Then
        result = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property VATCode_VATCodeDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If VATCode_VATCodeDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields VATCode_VATCodeDsc

#Region "fields VATCode_VATRate"

  ''' <summary>
  ''' Rate of the chosen VAT code; 0 when the popup lookup is missing.
  ''' </summary>
  <VSEditor("tblVATCode", "VATRate")>
  Public ReadOnly Property VATCode_VATRate() As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1

      Dim LKPopUp As LKVATCodeViewModel = VATCode_VATCodeLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.VATRate
    End Get

  End Property

  Public ReadOnly Property VATCode_VATRate_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("VATCode_VATRate", result) = False Then
        ' No format specifier is given, so the Decimal's own ToString is used with its stored
        ' scale; a rate stored as 20.00 shows as "20.00" and one stored as 20 shows as "20".
        Return $"{VATCode_VATRate}"
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property VATCode_VATRate_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("VATCode_VATRate", result) = False Then
        result = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property VATCode_VATRate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              ' A rate of 0 is hidden in Standard view mode, so a zero-rated code shows no rate
              ' there.
              If VATCode_VATRate = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields VATCode_VATRate

#Region "fields VATCode_VATCodeRef"

  ''' <summary>
  ''' Reference text of the chosen VAT code, limited to 30 characters.
  ''' </summary>
  <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
  Public ReadOnly Property VATCode_VATCodeRef() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(VATCodeRef Value)"

      Dim LKPopUp As LKVATCodeViewModel = VATCode_VATCodeLK()
      If LKPopUp Is Nothing Then Return Nothing

      Return LKPopUp.VATCodeRef
    End Get

  End Property

  Public ReadOnly Property VATCode_VATCodeRef_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("VATCode_VATCodeRef", result) = False Then
        result = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property VATCode_VATCodeRef_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ETreeViewMode.Standard
              If VATCode_VATCodeRef = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields VATCode_VATCodeRef

#Region "fields VATCode_Archive"


  ''' <summary>
  ''' Label for the VAT code's Archive field; user code may override it, otherwise the language key
  ''' "Archive" is used.
  ''' </summary>
  Public ReadOnly Property VATCode_Archive_Label() As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("VATCode_Archive", result) = False Then
        result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' The Archive field is shown in every view mode unless user code returns Hide.
  ''' </summary>
  Public ReadOnly Property VATCode_Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
#End Region 'fields VATCode_Archive
#End Region 'PopUp 'VATCode_VATCodeLK' items

  ''' <summary>
  ''' Loads the model only when none is present; an item that already has ItemModel gets a fresh
  ''' reply without any server call.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    If ItemModel Is Nothing Then
      ' Passing 0 as the mask goes through the overload that takes its key from
      ' EventDelegateExtra, which without a model reads the lookup row's "ID" column.
      Return Await GetItemAsync(0)
    Else
      Return New ServerReplyContext
    End If
  End Function

  ''' <summary>
  ''' Uses the current EventDelegateExtra value as the key, so this overload works both for a loaded
  ''' model and for a lookup-only row.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Return Await GetItemAsync(EventDelegateExtra, IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' Fetches the record by ID and installs it as ItemModel. The mask is stored on the instance
  ''' first so the hooks called later can read it.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When UpdateRequiredAsync says no reload is needed, a fresh reply is returned and the current
    ' model is left untouched.
    If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

    ' Only a standalone item loads its own lookups; items in a collection read the shared
    ' VATCodeLK list from the collection instead.
    If ParentCollection Is Nothing Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    BeforeGetItem()
    ' A new proxy is created per call with UseMaster and False as its arguments.
    Dim result As ServerModelReplyContext(Of EventDelegateExtraModel) = Await New EventDelegateExtraProxy(UseMaster, False).GetEventDelegateExtraModelAsync(ID)
    If result.Success Then
      ' A successful call with no model means the ID does not exist; the reply is turned into a
      ' failure with a not-found message so callers see Success False.
      If result.Model Is Nothing Then
        result.ResultInformation = ""
        result.Success = False
        result.ErrorContext = New ErrorContext($"EventDelegateExtra with ID {ID} not found", "", "")
        Return result.ToServerReplyContext
      End If

      ' The model is installed before linked tables and the after-hook run, because both may read
      ' it through the properties above.
      ItemModel = result.Model
      Await LoadLinkedTablesAsync()
      Await AfterGetItemAsync()
      ' Clearing Modified last marks the freshly loaded state as unchanged, after any hook has
      ' run.
      Modified = False
    End If

    Return result.ToServerReplyContext
  End Function

  ''' <summary>
  ''' Returns a fresh reply without any server call; this entity has no linked tables to fetch.
  ''' </summary>
  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' Returns a fresh reply without any server call, so GetItemAsync proceeds straight to
  ''' AfterGetItemAsync.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' Saves in a fixed chain: user-code before-hook, proxy update, user-code after-hook, then
  ''' clearing Modified and pushing sync data. Each step runs only if the previous reply succeeded,
  ''' and the first failing reply is returned as is.
  ''' </summary>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    Dim result As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
    If result.Success Then
      Dim proxy As New EventDelegateExtraProxy(UseMaster, False)
      ' The whole ItemModel is sent, so every change made through the setters above goes in a
      ' single update.
      result = Await proxy.UpdateEventDelegateExtraModelAsync(ItemModel)
      If result.Success Then
        result = Await AfterUpdateUserCodeAsync()
        If result.Success Then
          ' Modified stays True if any earlier step failed, so the item remains dirty and can be
          ' saved again.
          Modified = False
          ' The same proxy used for the update is passed on so the sync calls share its settings.
          Await UpdateLKDataAsync(proxy)
        End If
      End If
    End If

    Return result
  End Function

  ''' <summary>
  ''' Pushes a sync copy of this extra after a save, chosen by the model's own state flags. A model
  ''' that was neither added, modified nor deleted sends nothing.
  ''' </summary>
  Public Async Function UpdateLKDataAsync(EventDelegateExtraProxy As EventDelegateExtraProxy) As Task
    If ItemModel.WasAddedOrModified() Then
      ' The sync model is built through the view model's getters, which read ItemModel because a
      ' model is always loaded at this point in SaveDataAsync.
      Dim syncModel As New EventDelegateExtraModel With {
        .EventDelegateExtra = EventDelegateExtra,
        .EventExtra = EventExtra,
        .EventDelegate = EventDelegate,
        .Cost = Cost,
        .VATCode = VATCode,
        .Notes = Notes
      }
      ' Sends the six copied values; the first argument is passed as True.
      Await EventDelegateExtraProxy.UpdateEventDelegateExtraToSyncAsync(True, syncModel)
    ElseIf ItemModel.WasDeleted() Then
      ' For a deleted model only the key is sent, taken from EventDelegateExtra.
      Await EventDelegateExtraProxy.DeleteEventDelegateExtraToSyncAsync(True, EventDelegateExtra)
    End If
  End Function

  ''' <summary>
  ''' Fills the VAT code choices once per instance. The method returns True on every path, so
  ''' GetItemAsync always sets LookupsLoaded to True.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    If LookupsLoaded = False Then
      ' The flag is set before the await, so a second call made while the first is still waiting
      ' skips the load and goes straight to LoadLookupsCompletedAsync.
      LookupsLoaded = True

      ' An empty filter string is passed to the lookup. ConfigureAwait(False) lets the rest of
      ' this method resume off the calling thread, so the assignments and notifications below may
      ' run on a thread-pool thread.
      Dim lkReply As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await New VATCodeProxy(UseMaster, False).VATCodeLookupAsync("").ConfigureAwait(False)
      Dim lst As New List(Of LKVATCodeViewModel)
      If lkReply.Success Then
        ' Each returned model is wrapped in its own LKVATCodeViewModel so the picker binds to view
        ' models rather than raw lookup models.
        For Each lkModel As LKVATCodeModel In lkReply.ModelList
          lst.Add(New LKVATCodeViewModel With {.LKVATCodeModel = lkModel})
        Next
        VATCodeLK = lst
      Else
        ' On failure an empty list is stored, so VATCodeLK is non-Nothing and AvailableVATCodeLK
        ' filters an empty list instead of returning Nothing.
        VATCodeLK = New List(Of LKVATCodeViewModel)
      End If

      ' These notifications run only when the load actually happened, telling the picker and the
      ' VAT code display name to re-read.
      RaisePropertyChanged("AvailableVATCodeLK")
      RaisePropertyChanged("VATCode_DisplayName")
    End If

    ' The completion hook runs on every call, including calls that skipped the load because
    ' lookups were already loaded.
    Await LoadLookupsCompletedAsync()
    Return True
  End Function

End Class
