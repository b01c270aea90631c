' Edits one form item. Each stored field is a property that reads from the item model, falls back
' to the lookup view model when no model is set, and returns a fixed sample in design mode. Each
' setter that accepts its value writes into the model, flags the model, the parent collection
' (when attached) and this view model as modified, and then calls PropertyModified. That hub
' re-raises the type-dependent visibilities and asks the parent collection to rebuild or reorder
' its list, which is how SequenceNo swaps made by the shuffle methods reach the shown list.
' GetItem loads the model through the proxy and clears Modified, and Save runs checks, user hooks
' and the update in order before sending a sync copy through UpdateLKData. The validation formula
' is fetched separately by ReadValidFormula, which the ValidFormula getter starts, and is tracked
' with read, reading and modified flags on the model.
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports System.Threading.Tasks
Imports System.Collections.ObjectModel
Imports Ensemble = Tortenix.ViewModels.EnsembleViewModel
Imports System.Collections.Generic

''' <summary>
''' View model for one item on a form. It wraps a TortenixFormItemModel, exposes each field with
''' its label, tooltip and visibility, shows limits only for the types that use them, and handles
''' reordering, loading, saving and the sync update.
''' </summary>
Public Class TortenixFormItemViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' Owning collection. It is Nothing for a standalone item, and then ParentRecordCardViewModel and
  ''' ParentContainerViewModel return Nothing while TortenixFormLK becomes readable.
  ''' </summary>
  Private m_ParentCollection As TortenixFormItemViewModelCollection
  Public Property ParentCollection As TortenixFormItemViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(value As TortenixFormItemViewModelCollection)
      ' ChangePropertyValue gets an empty name here, so the ParentCollection notice is raised on
      ' the next line. Only a real change also copies the collection into the base class's
      ' ParentListCollection, which keeps both references on the same object.
      If (ChangePropertyValue(Me.m_ParentCollection, value, "")) Then
        RaisePropertyChanged("ParentCollection")
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property

  Public Property ItemModel() As TortenixFormItemModel
    Set(value As TortenixFormItemModel)
      ' The typed model is kept in the base class's ItemModelBase, so ItemModel and ItemModelBase
      ' are two names for one object. GetItem sets it through ItemModel and the design-mode
      ' instance through ItemModelBase.
      ItemModelBase = value
    End Set
    Get
      Return ItemModelBase
    End Get
  End Property

  <VSEditor("tblTortenixFormItem", "TortenixFormItem")>
  Public Property TortenixFormItem As Guid
    Set(value As Guid)
      ' Setter pattern shared by the field properties. OldValue is read before the change so
      ' PropertyModified can report it. The change notice is raised only when ChangePropertyValue
      ' reports a change, but the model, the parent collection (only when attached) and this view
      ' model are flagged modified and PropertyModified is called even when the value was the
      ' same. Setters read ItemModel directly, so a model must be set before any field is
      ' assigned.
      Dim OldValue As Guid = ItemModel.TortenixFormItem
      If (ChangePropertyValue(ItemModel.TortenixFormItem, value, "TortenixFormItem")) Then
        RaisePropertyChanged("TortenixFormItem")
      End If
      ItemModel.MarkAsModified()
      If (Attached) Then
        ' An attached item is one the constructor added to ParentCollection.vmList, and that
        ' needed a parent collection at that point.
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("TortenixFormItem", OldValue, True)
    End Set
    Get
      ' Getter order shared by the field properties: the design-mode sample first, then ItemModel,
      ' then the lookup view model created by InitLookupViewModel, and Nothing when neither
      ' exists. For this field the lookup is read under the key ID rather than under the property
      ' name, unlike the other fields.
      If (Bootstrapper.isDesignMode = True) Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If (ItemModel IsNot Nothing) Then
          Return ItemModel.TortenixFormItem
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of Guid)("ID")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property TortenixFormItem_Label() As String
    Get
      Dim TempS As String = ""
      ' UserGetLabelDsc returns True when it has filled TempS with a label. Otherwise the Ensemble
      ' text for the key is used, with the English default as the second argument. Each field
      ' _Label property below uses this same fallback.
      If (Not UserGetLabelDsc("TortenixFormItem", TempS)) Then
        TempS = Ensemble.GetTextString("TortenixFormItem", "Tortenix Form Item")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property TortenixFormItem_Visible() As Boolean
    Get
      ' The hook's result is matched as a number: 0 hides the field, 1 and 2 show it, and anything
      ' else hides it. UserCodeCheckVisibility returns VisibleDefault for this name. Unlike the
      ' text and limit fields further down, case 2 here adds no test on the field's value.
      Select Case UserCodeCheckVisibility("TortenixFormItem")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TortenixFormItem_ToolTip() As String
    Get
      ' UserDefinedToolTip supplies a custom tooltip. An empty result falls back to the fixed
      ' prompt, and VB string comparison treats Nothing the same as an empty string. Each _ToolTip
      ' property follows this shape.
      Dim TempS As String = UserDefinedToolTip("TortenixFormItem")
      If (TempS = "") Then
        TempS = "Enter TortenixFormItem"
      End If
      Return TempS
    End Get
  End Property

  <VSEditor("tblTortenixFormItem", "TortenixForm")>
  Public Property TortenixForm As Guid
    Set(value As Guid)
      ' Same setter pattern as TortenixFormItem. A TortenixFormLK assignment also raises the
      ' TortenixForm notice, so bindings on this value re-read it once lookups arrive.
      Dim OldValue As Guid = ItemModel.TortenixForm
      If (ChangePropertyValue(ItemModel.TortenixForm, value, "TortenixForm")) Then
        RaisePropertyChanged("TortenixForm")
      End If
      ItemModel.MarkAsModified()
      If (Attached) Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("TortenixForm", OldValue, True)
    End Set
    Get
      If (Bootstrapper.isDesignMode = True) Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If (ItemModel IsNot Nothing) Then
          Return ItemModel.TortenixForm
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of Guid)("TortenixForm")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property TortenixForm_Label() As String
    Get
      Dim TempS As String = ""
      If (Not UserGetLabelDsc("TortenixForm", TempS)) Then
        TempS = Ensemble.GetTextString("TortenixForm", "Tortenix Form")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property TortenixForm_Visible() As Boolean
    Get
      ' Matched the same way as TortenixFormItem_Visible. UserCodeCheckVisibility also returns
      ' VisibleDefault for this name.
      Select Case UserCodeCheckVisibility("TortenixForm")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TortenixForm_ToolTip() As String
    Get
      Dim TempS As String = UserDefinedToolTip("TortenixForm")
      If (TempS = "") Then
        TempS = "Enter TortenixForm"
      End If
      Return TempS
    End Get
  End Property

  Public ReadOnly Property TortenixFormItemType_Formatted() As String
    Get
      Dim S As String = ""
      ' UserGetFormattedValue can supply the text. When it returns False, the type number is
      ' translated here. These texts must match TortenixFormItemTypeList entry for entry, because
      ' SelectedTortenixFormItemType returns this text as the selected entry and maps it back in
      ' its setter. For example, type 3 gives Text Box Single Line, the third list entry.
      If Not UserGetFormattedValue("TortenixFormItemType", S) Then


        ' Do the translation here for SpinnerList Values

        Select Case TortenixFormItemType
          Case 1

            ' The trailing space is part of the text, and the list entry and the
            ' SelectedTortenixFormItemType setter carry it too.
            S = "Label "
          Case 2

            S = "Numeric"
          Case 3

            S = "Text Box Single Line"
          Case 4

            S = "Text Box Multi Line"
          Case 5

            S = "Date"
          Case 6

            S = "Email"
          Case 7

            S = "CheckBox"
          Case 8

            S = "CheckBox and Text"
          Case 9

            S = "Dropdown"
          ' Numbers outside 1 to 9 give an empty string, which matches no entry in
          ' TortenixFormItemTypeList.
          Case Else
            S = ""
        End Select


      End If

      Return S
    End Get

  End Property

  <VSEditor("tblTortenixFormItem", "TortenixFormItemType")>
  Public Property TortenixFormItemType As System.Nullable(Of Byte)
    Set(value As System.Nullable(Of Byte))

      ' Nothing is ignored, so the type cannot be cleared through this setter and no change is
      ' reported for it.
      If (value Is Nothing) Then
        Exit Property
      End If
      Dim OldValue As System.Nullable(Of Byte) = ItemModel.TortenixFormItemType
      ' The nullable is unwrapped before it is stored. Both the type and its formatted text are
      ' announced, because TortenixFormItemType_Formatted is derived from this value.
      If (ChangePropertyValue(ItemModel.TortenixFormItemType, value.Value, "TortenixFormItemType")) Then
        RaisePropertyChanged("TortenixFormItemType")
        RaisePropertyChanged("TortenixFormItemType_Formatted")

      End If
      ItemModel.MarkAsModified()
      If (Attached) Then
        ParentCollection.Modified = True
      End If
      Modified = True
      ' Reporting this name makes PropertyModified re-raise the limit and validation visibilities
      ' and ask the parent collection to rebuild its list, since which limits apply depends on the
      ' type.
      PropertyModified("TortenixFormItemType", OldValue, True)
    End Set
    Get
      If (Bootstrapper.isDesignMode = True) Then
        ' Design mode reports type 1, the Label entry.
        Return 1
      Else
        If (ItemModel IsNot Nothing) Then
          Return ItemModel.TortenixFormItemType
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of System.Nullable(Of Byte))("TortenixFormItemType")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property TortenixFormItemType_Label() As String
    Get
      Dim TempS As String = ""
      If (Not UserGetLabelDsc("TortenixFormItemType", TempS)) Then
        TempS = Ensemble.GetTextString("TortenixFormItemType", "Tortenix Form Item Type")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property TortenixFormItemType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixFormItemType")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TortenixFormItemType_ToolTip() As String
    Get
      Dim TempS As String = UserDefinedToolTip("TortenixFormItemType")
      If (TempS = "") Then
        TempS = "Enter TortenixFormItemType"
      End If
      Return TempS
    End Get
  End Property

  <VSEditor("tblTortenixFormItem", "SequenceNo")>
  Public Property SequenceNo As Byte
    Set(value As Byte)
      ' Same setter pattern. Reporting SequenceNo makes PropertyModified ask the parent collection
      ' to re-raise vmFilteredListOrdered, so each swap made by the shuffle methods reorders the
      ' shown list. The value is a Byte, so numbers run from 0 to 255.
      Dim OldValue As Byte = ItemModel.SequenceNo
      If (ChangePropertyValue(ItemModel.SequenceNo, value, "SequenceNo")) Then
        RaisePropertyChanged("SequenceNo")
      End If
      ItemModel.MarkAsModified()
      If (Attached) Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("SequenceNo", OldValue, True)
    End Set
    Get
      If (Bootstrapper.isDesignMode = True) Then
        Return 1
      Else
        If (ItemModel IsNot Nothing) Then
          Return ItemModel.SequenceNo
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of Byte)("SequenceNo")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property SequenceNo_Label() As String
    Get
      Dim TempS As String = ""
      If (Not UserGetLabelDsc("SequenceNo", TempS)) Then
        TempS = Ensemble.GetTextString("SequenceNo", "Sequence No")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property SequenceNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SequenceNo")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SequenceNo_ToolTip() As String
    Get
      Dim TempS As String = UserDefinedToolTip("SequenceNo")
      If (TempS = "") Then
        TempS = "Enter SequenceNo"
      End If
      Return TempS
    End Get
  End Property

  <VSEditor("tblTortenixFormItem", "Label", MaxLength:=1024)>
  Public Property Label As String
    Set(value As String)
      ' Nothing is ignored, but an empty string is stored. The 1024-character limit is carried by
      ' the VSEditor attribute, and this setter stores the value as given.
      If (value Is Nothing) Then
        Exit Property
      End If
      Dim OldValue As String = ItemModel.Label
      If (ChangePropertyValue(ItemModel.Label, value, "Label")) Then
        RaisePropertyChanged("Label")
      End If
      ItemModel.MarkAsModified()
      If (Attached) Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("Label", OldValue, True)
    End Set
    Get
      If (Bootstrapper.isDesignMode = True) Then
        Return "(Label Value)"
      Else
        If (ItemModel IsNot Nothing) Then
          Return ItemModel.Label
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of String)("Label")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property Label_Label() As String
    Get
      Dim TempS As String = ""
      If (Not UserGetLabelDsc("Label", TempS)) Then
        TempS = Ensemble.GetTextString("Label", "Label")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property Label_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Label")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            ' When the hook's result matches 2 in Input mode, an empty Label hides the field. VB
            ' string comparison treats Nothing as equal to an empty string, so an unset Label
            ' hides it too.
            If (Label = "") Then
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
  Public ReadOnly Property Label_ToolTip() As String
    Get
      Dim TempS As String = UserDefinedToolTip("Label")
      If (TempS = "") Then
        TempS = "Enter Label"
      End If
      Return TempS
    End Get
  End Property

  <VSEditor("tblTortenixFormItem", "SubLabel", MaxLength:=1024)>
  Public Property SubLabel As String
    Set(value As String)
      ' Nothing is ignored, as for Label.
      If (value Is Nothing) Then
        Exit Property
      End If
      Dim OldValue As String = ItemModel.SubLabel
      If (ChangePropertyValue(ItemModel.SubLabel, value, "SubLabel")) Then
        RaisePropertyChanged("SubLabel")
      End If
      ItemModel.MarkAsModified()
      If (Attached) Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("SubLabel", OldValue, True)
    End Set
    Get
      If (Bootstrapper.isDesignMode = True) Then
        Return "(SubLabel Value)"
      Else
        If (ItemModel IsNot Nothing) Then
          Return ItemModel.SubLabel
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of String)("SubLabel")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property SubLabel_Label() As String
    Get
      Dim TempS As String = ""
      If (Not UserGetLabelDsc("SubLabel", TempS)) Then
        TempS = Ensemble.GetTextString("SubLabel", "Sub Label")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property SubLabel_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubLabel")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            ' Same Input-mode rule as Label_Visible: an empty or Nothing SubLabel hides the field
            ' when the hook's result matches 2.
            If (SubLabel = "") Then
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
  Public ReadOnly Property SubLabel_ToolTip() As String
    Get
      Dim TempS As String = UserDefinedToolTip("SubLabel")
      If (TempS = "") Then
        TempS = "Enter SubLabel"
      End If
      Return TempS
    End Get
  End Property

  <VSEditor("tblTortenixFormItem", "MinValue")>
  Public Property MinValue As Integer
    Set(value As Integer)
      ' Same setter pattern. UserCodeCheckVisibility gives MinValue VisibleTrue only for type 2,
      ' and FormItemTypeDetailDsc prints it together with MaxValue in the numeric range.
      Dim OldValue As Integer = ItemModel.MinValue
      If (ChangePropertyValue(ItemModel.MinValue, value, "MinValue")) Then
        RaisePropertyChanged("MinValue")
      End If
      ItemModel.MarkAsModified()
      If (Attached) Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("MinValue", OldValue, True)
    End Set
    Get
      If (Bootstrapper.isDesignMode = True) Then
        Return 1
      Else
        If (ItemModel IsNot Nothing) Then
          Return ItemModel.MinValue
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of Integer)("MinValue")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property MinValue_Label() As String
    Get
      Dim TempS As String = ""
      If (Not UserGetLabelDsc("MinValue", TempS)) Then
        TempS = Ensemble.GetTextString("MinValue", "Min Value")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property MinValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("MinValue")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            ' In Input mode with a hook result matching 2, a MinValue of 0 hides the field.
            ' MaxValue, MinChar and MaxChar below use the same zero test.
            If (MinValue = 0) Then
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
  Public ReadOnly Property MinValue_ToolTip() As String
    Get
      Dim TempS As String = UserDefinedToolTip("MinValue")
      If (TempS = "") Then
        TempS = "Enter MinValue"
      End If
      Return TempS
    End Get
  End Property

  <VSEditor("tblTortenixFormItem", "MaxValue")>
  Public Property MaxValue As Integer
    Set(value As Integer)
      ' Same setter pattern. Like MinValue, it gets VisibleTrue only for type 2.
      Dim OldValue As Integer = ItemModel.MaxValue
      If (ChangePropertyValue(ItemModel.MaxValue, value, "MaxValue")) Then
        RaisePropertyChanged("MaxValue")
      End If
      ItemModel.MarkAsModified()
      If (Attached) Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("MaxValue", OldValue, True)
    End Set
    Get
      If (Bootstrapper.isDesignMode = True) Then
        Return 1
      Else
        If (ItemModel IsNot Nothing) Then
          Return ItemModel.MaxValue
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of Integer)("MaxValue")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property MaxValue_Label() As String
    Get
      Dim TempS As String = ""
      If (Not UserGetLabelDsc("MaxValue", TempS)) Then
        TempS = Ensemble.GetTextString("MaxValue", "Max Value")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property MaxValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("MaxValue")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            If (MaxValue = 0) Then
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
  Public ReadOnly Property MaxValue_ToolTip() As String
    Get
      Dim TempS As String = UserDefinedToolTip("MaxValue")
      If (TempS = "") Then
        TempS = "Enter MaxValue"
      End If
      Return TempS
    End Get
  End Property

  <VSEditor("tblTortenixFormItem", "ValidRegex", MaxLength:=255)>
  Public Property ValidRegex As String
    Set(value As String)
      ' Nothing is ignored. UserCodeCheckVisibility returns VisibleFalse for ValidRegex whatever
      ' the type, yet a non-empty value is still copied by UpdateLKData and noted in
      ' FormItemTypeDetailDsc.
      If (value Is Nothing) Then
        Exit Property
      End If
      Dim OldValue As String = ItemModel.ValidRegex
      If (ChangePropertyValue(ItemModel.ValidRegex, value, "ValidRegex")) Then
        RaisePropertyChanged("ValidRegex")
      End If
      ItemModel.MarkAsModified()
      If (Attached) Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("ValidRegex", OldValue, True)
    End Set
    Get
      If (Bootstrapper.isDesignMode = True) Then
        Return "(ValidRegex Value)"
      Else
        If (ItemModel IsNot Nothing) Then
          Return ItemModel.ValidRegex
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of String)("ValidRegex")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property ValidRegex_Label() As String
    Get
      Dim TempS As String = ""
      If (Not UserGetLabelDsc("ValidRegex", TempS)) Then
        TempS = Ensemble.GetTextString("ValidRegex", "Valid Regex")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property ValidRegex_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ValidRegex")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            If (ValidRegex = "") Then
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
  Public ReadOnly Property ValidRegex_ToolTip() As String
    Get
      Dim TempS As String = UserDefinedToolTip("ValidRegex")
      If (TempS = "") Then
        TempS = "Enter ValidRegex"
      End If
      Return TempS
    End Get
  End Property

  <VSEditor("tblTortenixFormItem", "ValidFormula", MaxLength:=10000)>
  Public Property ValidFormula As String
    Set(value As String)
      ' Nothing is ignored. The VSEditor attribute allows up to 10000 characters.
      If (value Is Nothing) Then
        Exit Property
      End If
      Dim OldValue As String = ItemModel.ValidFormula
      If (ChangePropertyValue(ItemModel.ValidFormula, value, "ValidFormula")) Then
        RaisePropertyChanged("ValidFormula")
      End If
      ' ValidFormula_Modified marks a local edit. ReadValidFormula then leaves the value alone
      ' when its fetch completes, and UpdateLKData sends this value instead of fetching the
      ' formula again.
      ItemModel.ValidFormula_Modified = True
      ItemModel.MarkAsModified()
      If (Attached) Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("ValidFormula", OldValue, True)
    End Set
    Get
      If (Bootstrapper.isDesignMode = True) Then
        Return "(ValidFormula Value)"
      Else
        If (ItemModel IsNot Nothing) Then
          ' The formula is fetched lazily on first read. ReadValidFormula is an Async Sub and is
          ' not awaited, so this getter returns whatever the model holds now, which may not be
          ' loaded yet. Bindings refresh when the read completes. The Reading flag stops a
          ' second request while one is pending. Items not yet saved (Added) never fetch.
          If Not (ItemModel.ObjectState = ObjectStateEnum.Added) AndAlso ItemModel.ValidFormula_Read = False AndAlso ItemModel.ValidFormula_Reading = False Then
            ReadValidFormula()
          End If
          Return ItemModel.ValidFormula
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of String)("ValidFormula")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property ValidFormula_Label() As String
    Get
      Dim TempS As String = ""
      If (Not UserGetLabelDsc("ValidFormula", TempS)) Then
        TempS = Ensemble.GetTextString("ValidFormula", "Valid Formula")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property ValidFormula_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ValidFormula")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            ' Reading ValidFormula here can start the background fetch, so binding this visibility
            ' is enough to load the formula. ReadValidFormula re-raises this property when the
            ' fetch completes, so the Input-mode test is run again on the loaded value.
            If (ValidFormula = "") Then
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
  Public ReadOnly Property ValidFormula_ToolTip() As String
    Get
      Dim TempS As String = UserDefinedToolTip("ValidFormula")
      If (TempS = "") Then
        TempS = "Enter ValidFormula"
      End If
      Return TempS
    End Get
  End Property

  <VSEditor("tblTortenixFormItem", "MaxChar")>
  Public Property MaxChar As Integer
    Set(value As Integer)
      Dim OldValue As Integer = ItemModel.MaxChar
      ' Same setter pattern. UserCodeCheckVisibility gives MaxChar and MinChar VisibleTrue only
      ' for types 3, 4 and 8.
      If (ChangePropertyValue(ItemModel.MaxChar, value, "MaxChar")) Then
        RaisePropertyChanged("MaxChar")
      End If
      ItemModel.MarkAsModified()
      If (Attached) Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("MaxChar", OldValue, True)
    End Set
    Get
      If (Bootstrapper.isDesignMode = True) Then
        Return 1
      Else
        If (ItemModel IsNot Nothing) Then
          Return ItemModel.MaxChar
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of Integer)("MaxChar")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property MaxChar_Label() As String
    Get
      Dim TempS As String = ""
      If (Not UserGetLabelDsc("MaxChar", TempS)) Then
        TempS = Ensemble.GetTextString("MaxChar", "Max Char")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property MaxChar_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("MaxChar")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            ' A MaxChar of 0 hides the field in Input mode. FormItemTypeDetailDsc likewise leaves
            ' out a character limit of 0.
            If (MaxChar = 0) Then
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
  Public ReadOnly Property MaxChar_ToolTip() As String
    Get
      Dim TempS As String = UserDefinedToolTip("MaxChar")
      If (TempS = "") Then
        TempS = "Enter MaxChar"
      End If
      Return TempS
    End Get
  End Property

  <VSEditor("tblTortenixFormItem", "MinChar")>
  Public Property MinChar As Integer
    Set(value As Integer)
      Dim OldValue As Integer = ItemModel.MinChar
      ' Same setter pattern as MaxChar.
      If (ChangePropertyValue(ItemModel.MinChar, value, "MinChar")) Then
        RaisePropertyChanged("MinChar")
      End If
      ItemModel.MarkAsModified()
      If (Attached) Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("MinChar", OldValue, True)
    End Set
    Get
      If (Bootstrapper.isDesignMode = True) Then
        Return 1
      Else
        If (ItemModel IsNot Nothing) Then
          Return ItemModel.MinChar
        ElseIf (LKTortenixFormItemViewModel IsNot Nothing) Then
          Return LKTortenixFormItemViewModel.GetValue(Of Integer)("MinChar")
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property MinChar_Label() As String
    Get
      Dim TempS As String = ""
      If (Not UserGetLabelDsc("MinChar", TempS)) Then
        TempS = Ensemble.GetTextString("MinChar", "Min Char")
      End If
      Return TempS
    End Get
  End Property
  Public ReadOnly Property MinChar_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("MinChar")
        Case 0
          Return False
        Case 1
          Return True
        Case 2
          If (ViewMode = TortenixCoreEnums.ViewModeEnum.Input) Then
            If (MinChar = 0) Then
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
  Public ReadOnly Property MinChar_ToolTip() As String
    Get
      Dim TempS As String = UserDefinedToolTip("MinChar")
      If (TempS = "") Then
        TempS = "Enter MinChar"
      End If
      Return TempS
    End Get
  End Property

  Public ReadOnly Property FormWidth As Integer
    Get
      ' A positive width from UserGetFormWidth is used, and zero or a negative value falls back to
      ' 800. The hook is called twice, once to test and once to return. For example, 0 gives 800
      ' and 1024 gives 1024.
      If (UserGetFormWidth() > 0) Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If

    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule as FormWidth, with 560 as the fallback height.
      If (UserGetFormHeight() > 0) Then
        Return UserGetFormHeight()
      Else
        Return 560
      End If

    End Get
  End Property


  Private WithEvents vmLK As ObservableCollection(Of ILKTortenixFormItemViewModel)

  ''' <summary>
  ''' Returns the base class's LKViewModel, which InitLookupViewModel fills. The field getters read
  ''' from it only when ItemModel is Nothing.
  ''' </summary>
  Public ReadOnly Property LKTortenixFormItemViewModel As LKTortenixFormItemViewModel
    Get
      Return LKViewModel
    End Get
  End Property

  Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
    Get
      ' A standalone item has no parent collection, so both parent view model properties return
      ' Nothing.
      If (ParentCollection Is Nothing) Then
        Return Nothing
      End If

      Return ParentCollection.ParentRecordCardViewModel

    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      If (ParentCollection Is Nothing) Then
        Return Nothing
      End If

      Return ParentCollection.ParentContainerViewModel

    End Get
  End Property

  Public Sub New(ParentCollection As TortenixFormItemViewModelCollection, Attach As Boolean)
    ' Assigning through the property also sets the base ParentListCollection. Attach needs a
    ' collection that is not Nothing, because the item adds itself to that collection's vmList.
    ' With Attach False the item stays out of the list but still knows its parent.
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If (Attach) Then
      Me.ParentCollection.vmList.Add(Me)
    End If

    ' Do any initialisation here


    ViewModelInitialisation()
  End Sub

  Private Sub ViewModelInitialisation()

    ' Starts on the first tab and gives the base class the item type description. The menu toolbar
    ' is built only outside the designer.
    SelectedTabIndex = 0
    ItemTypeDsc = "TortenixFormItems"
    If (Not Tortenix.Core.ViewModels.Bootstrapper.isDesignMode()) Then
      DefineMenuToolBar()
    End If

  End Sub

  ''' <summary>
  ''' Left empty, so GetItem's call here, made right after the model is stored, loads nothing
  ''' further.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()

  End Sub

  Protected Overrides Sub InitLookupViewModel()
    ' Creates a lookup view model holding a fresh, empty lookup model and stores it in the base
    ' class's LKViewModel. The field getters fall back to it when no item model is set.
    Dim TempVM As New LKTortenixFormItemViewModel()
    TempVM.LKTortenixFormItemModel = New Tortenix.Models.LKTortenixFormItemModel()

    Me.LKViewModel = TempVM
  End Sub

  ''' <summary>
  ''' Form lookup list, usable only for a standalone item and filled by LoadLookups.
  ''' </summary>
  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)

  Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      ' The list is served only when there is no parent collection, and reading it with one set
      ' throws. GetItem loads lookups only in the standalone case.
      If (ParentCollection Is Nothing) Then
        Return m_TortenixFormLK
      Else
        Throw New Exception("You cannot refer to TortenixFormLK When using this model with a parent collection")
      End If

    End Get

    Set(value As List(Of LKTortenixFormViewModel))
      ' The empty name keeps ChangePropertyValue from raising its own notice. A real change raises
      ' TortenixForm instead, so bindings on the form value re-read it.
      If (ChangePropertyValue(Me.m_TortenixFormLK, value, "")) Then
        RaisePropertyChanged("TortenixForm")
      End If

    End Set

  End Property

  Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      ' The base class's GetAvailableLK is tried first, and its list is used whenever it returns
      ' one.
      Dim TempAvailableList As IEnumerable(Of LKTortenixFormViewModel) = GetAvailableLK(Of LKTortenixFormViewModel)()
      If (TempAvailableList IsNot Nothing) Then
        Return TempAvailableList.ToList()
      Else
        ' Reached only when GetAvailableLK returns Nothing. With a parent collection set, the
        ' TortenixFormLK getter throws at this point. Archived forms are left out of the result.
        If (TortenixFormLK IsNot Nothing) Then
          ' This is only designed for items that do not have a parent !!!
          Return TortenixFormLK.Where(Function(x) x.Archive = False).ToList()

        End If

      End If
      ' Nothing is returned when neither the base nor the standalone list supplies anything.
      Return Nothing
    End Get

  End Property

  Public Shared ReadOnly Property TortenixFormItemViewModel_DesignMode As TortenixFormItemViewModel
    Get
      ' The design-mode instance is attached to a new, empty collection, so it adds itself to that
      ' collection's vmList. It then gets a blank model.
      Dim TempVM =
          New TortenixFormItemViewModel(New TortenixFormItemViewModelCollection(), True)


      Dim TempM As New TortenixFormItemModel
      TempVM.ItemModelBase = TempM
      Return TempVM
    End Get
  End Property

  Public ReadOnly Property FormItemTypeDetailDsc As String
    Get
      ' Builds a one-line description from the type and its limits. For example, type 2 with
      ' MinValue 1 and MaxValue 10 gives Numeric (Range 1 to 10), and type 3 with MinChar 0 and
      ' MaxChar 40 gives Single Line Text Box Max: 40 Chars, since a character limit of 0 is left
      ' out. For types 3 and 4 the wording differs from TortenixFormItemType_Formatted.
      Dim S As String = ""
      ' Do the translation here for SpinnerList Values

      Select Case TortenixFormItemType
        Case 1

          S = "Label "
        Case 2

          ' The numeric range is printed even when either limit is 0, unlike the character limits.
          S = $"Numeric (Range {MinValue} to {MaxValue})"
        Case 3

          S = "Single Line Text Box"
          If (MinChar <> 0) Then S &= $" Min: {MinChar} Chars"
          If (MaxChar <> 0) Then S &= $" Max: {MaxChar} Chars"
        Case 4

          S = "Multi Line Text Box"
          If (MinChar <> 0) Then S &= $" Min: {MinChar} Chars"
          If (MaxChar <> 0) Then S &= $" Max: {MaxChar} Chars"
        Case 5

          S = "Date"
        Case 6

          S = "Email"
        Case 7

          S = "CheckBox"
        Case 8

          S = "CheckBox and Text"
          If (MinChar <> 0) Then S &= $" Min: {MinChar} Chars"
          If (MaxChar <> 0) Then S &= $" Max: {MaxChar} Chars"
        Case 9

          S = "Dropdown"
        ' Other type numbers leave S empty, so the result may hold only the validation notes.
        Case Else
      End Select

      ' Reading ValidFormula here can start the background fetch, and until it completes a stored
      ' formula does not yet add its note. Nothing compares equal to an empty string, so unset
      ' values add no note. For example, type 7 with a regex set gives CheckBox (Validation Regex
      ' applied).
      If (Me.ValidFormula <> "") Then S &= " (Validation Formula applied)"
      If (Me.ValidRegex <> "") Then S &= " (Validation Regex applied)"

      Return S
    End Get
  End Property

  ''' <summary>
  ''' Public auto property used as the cache behind TortenixFormItemTypeList.
  ''' </summary>
  Public Property m_TortenixFormItemTypeList As List(Of String)

  Public ReadOnly Property TortenixFormItemTypeList As List(Of String)
    Get
      ' Built on first use, and rebuilt if the cache is Nothing or has been emptied. Position
      ' gives the type: entry 0 is type 1 and entry 8 is type 9, matching
      ' TortenixFormItemType_Formatted and the SelectedTortenixFormItemType setter.
      If (m_TortenixFormItemTypeList Is Nothing OrElse m_TortenixFormItemTypeList.Count = 0) Then
        m_TortenixFormItemTypeList = New List(Of String)
        m_TortenixFormItemTypeList.Add("Label ")
        m_TortenixFormItemTypeList.Add("Numeric")
        m_TortenixFormItemTypeList.Add("Text Box Single Line")
        m_TortenixFormItemTypeList.Add("Text Box Multi Line")
        m_TortenixFormItemTypeList.Add("Date")
        m_TortenixFormItemTypeList.Add("Email")
        m_TortenixFormItemTypeList.Add("CheckBox")
        m_TortenixFormItemTypeList.Add("CheckBox and Text")
        m_TortenixFormItemTypeList.Add("Dropdown")
      End If
      Return m_TortenixFormItemTypeList
    End Get
  End Property

  Public Property SelectedTortenixFormItemType As String
    Get
      ' The selected entry is the formatted text of the current type, so a bound dropdown finds it
      ' in TortenixFormItemTypeList.
      Return TortenixFormItemType_Formatted
    End Get
    Set(value As String)
      ' Reading .Value requires the type to be set when this setter runs. The text is mapped back
      ' through the TortenixFormItemType setter, which reports its own change before this setter
      ' reports its own.
      Dim OldValue As Byte = TortenixFormItemType.Value
      Select Case value
        ' The trailing space must match the entry in TortenixFormItemTypeList exactly.
        Case "Label "
          TortenixFormItemType = 1
        Case "Numeric"
          TortenixFormItemType = 2
        Case "Text Box Single Line"
          TortenixFormItemType = 3
        Case "Text Box Multi Line"
          TortenixFormItemType = 4
        Case "Date"
          TortenixFormItemType = 5
        Case "Email"
          TortenixFormItemType = 6
        Case "CheckBox"
          TortenixFormItemType = 7
        Case "CheckBox and Text"
          TortenixFormItemType = 8
        Case "Dropdown"
          TortenixFormItemType = 9
        ' Unrecognised text falls back to type 1. For example, CheckBox with a trailing space maps
        ' to 1, not 7.
        Case Else
          TortenixFormItemType = 1
      End Select
      PropertyModified("SelectedTortenixFormItemType", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property TortenixFormItemType_ImagePath As String
    Get
      ' Each type number from 1 to 9 maps to its own fixed string, and any other number yields
      ' Nothing.
      Dim S As String = ""
      Select Case TortenixFormItemType
        Case 1
          S = "M9.4614787,7.2521966C8.897512,7.2521966 8.3335462,7.4671911 7.9035716,7.8961795 7.0456223,8.7541569 7.0456223,10.15112 7.9035716,11.010097 8.7355218,11.842075 10.186436,11.842075 11.018386,11.010097 11.876336,10.15112 11.876336,8.7541569 11.018386,7.8961795 10.588412,7.4671911 10.024445,7.2521966 9.4614787,7.2521966z M9.4617286,5.2529996C10.537916,5.2529991 11.613851,5.6627386 12.432303,6.4822172 14.069206,8.1201742 14.069206,10.786103 12.432303,12.424061 11.639349,13.217039 10.583413,13.655028 9.4614787,13.655028 8.3395457,13.655028 7.283608,13.217039 6.4896555,12.424061 4.8527527,10.786103 4.8527527,8.1201742 6.4896555,6.4822172 7.3091063,5.6627386 8.3855424,5.2529991 9.4617286,5.2529996z M12.752985,2.0839849L3.0529771,3.0440679 2.0839834,12.737062 18.512992,29.166996 29.173999,18.505007z M13.497004,0L32.002,18.505007 18.512992,31.994999 0,13.481081 1.2249749,1.2160647z"
        Case 2
          S = "M16.200073,7.3999774C15.800049,7.8000023 15.400024,8.0000154 15,8.3999788 14.400024,8.599992 14,8.8000042 13.800049,9.0000174 13.200073,9.1999685 13,9.3999807 12.400024,9.5999939 11.800049,9.8000061 11.400024,10.000019 11,10.000019L11,12.6C11.800049,12.399986 12.400024,12.000023 13,11.80001 13.600098,11.599998 14.200073,11.199972 14.600098,10.800008L14.600098,25.400012 17.400024,25.400012 17.400024,7.3999774z M16,0C24.800049,-1.8527498E-07 32,7.1999647 32,16.00003 32,24.800035 24.800049,31.999999 16,31.999999 7.2000732,31.999999 0,24.800035 0,16.00003 0,7.1999647 7.2000732,-1.8527498E-07 16,0z"
        Case 3
          S = "M0,0L2.42099,0 29.57901,0 32,0 32,3.1640015 32,7.9620361 31.031982,7.9620361 30.143982,3.1640015 17.703003,3.1640015 17.703003,29.751038 21.39801,29.751038 21.39801,32 11.328003,32 11.328003,29.751038 14.298004,29.751038 14.298004,3.1640015 1.8399963,3.1640015 0.96800232,7.9620361 0,7.9620361 0,3.1640015z"
        Case 4
          S = "M27.468994,1.2859511L32,7.5940024 28.493011,7.5940024 28.493011,23.566981 32,23.566981 27.468994,29.876985 22.937012,23.566981 26.444,23.566981 26.444,7.5940024 22.937012,7.5940024z M0,0L2.131012,0 18.124023,0 20.255005,0 20.255005,2.9859649 20.255005,7.522957 19.402008,7.522957 18.631012,2.9859649 11.619019,2.9859649 11.619019,28.12503 14.868011,28.12503 14.868011,30.253999 6.0280151,30.253999 6.0280151,28.12503 8.6350098,28.12503 8.6350098,2.9859649 1.6240234,2.9859649 0.85202026,7.522957 0,7.522957 0,2.9859649z"
        Case 5
          S = "M17.097015,25.169055L20.430007,25.169055 20.430007,28.607006 17.097015,28.607006z M11.537013,25.169055L14.870005,25.169055 14.870005,28.607006 11.537013,28.607006z M5.9770029,25.169033L9.3100028,25.169033 9.3100028,28.607034 5.9770029,28.607034z M22.655994,20.608029L25.988987,20.608029 25.988987,24.046041 22.655994,24.046041z M17.097015,20.608029L20.430007,20.608029 20.430007,24.046041 17.097015,24.046041z M11.537013,20.608029L14.870005,20.608029 14.870005,24.046041 11.537013,24.046041z M5.9770101,20.608029L9.3100023,20.608029 9.3100023,24.046041 5.9770101,24.046041z M22.655994,15.988025L25.988987,15.988025 25.988987,19.426036 22.655994,19.426036z M17.097015,15.988025L20.430007,15.988025 20.430007,19.426036 17.097015,19.426036z M11.537013,15.988025L14.870005,15.988025 14.870005,19.426036 11.537013,19.426036z M5.9770101,15.988025L9.3100023,15.988025 9.3100023,19.426036 5.9770101,19.426036z M22.655994,11.448003L25.988987,11.448003 25.988987,14.886014 22.655994,14.886014z M17.097015,11.448003L20.430007,11.448003 20.430007,14.886014 17.097015,14.886014z M11.537013,11.448003L14.870005,11.448003 14.870005,14.886014 11.537013,14.886014z M1.9999998,9.6550322L1.9999998,30.000002 30,30.000002 30,9.6550322z M1.9999998,5.1310177L1.9999998,7.6550331 30,7.6550331 30,5.1310177 27,5.1310177 27,6 25,6 25,5.1310177 8,5.1310177 8,6 5.9999999,6 5.9999999,5.1310177z M5.9999999,0L8,0 8,3.1310196 25,3.1310196 25,0 27,0 27,3.1310196 32,3.1310196 32,32 0,32 0,3.1310196 5.9999999,3.1310196z"
        Case 6
          S = "M0,0.85201934L0.024002075,0.85201934 7.5710008,8.2449855 15.976002,16.49699 24.381009,8.2449855 31.928008,0.85201934 32.000001,0.85201934 32.000001,23.452 0,23.452z M1.902001,0L16.000003,0 30.096999,0 23.049009,5.9290093 16.000003,11.858019 8.9509985,5.9290093z"
        Case 7
          S = "M23.699997,8.8999939L26.099991,11.699997 13.099991,23.099991 5.8000031,14.599991 8.5999908,12.199997 13.5,17.899994z M1.6999969,1.6999969L1.6999969,30.300003 30.300003,30.300003 30.300003,1.6999969z M0,0L32,0 32,32 0,32z"
        Case 8
          S = "M27.440002,23.633999L32,23.633999 32,28.353 27.440002,28.353z M0,23.633999L4.5610352,23.633999 4.5610352,28.353 0,28.353z M6.9980469,3.9999996L25.004028,3.9999996 25.004028,8.6019962 18.356018,8.6019962 18.356018,24.351993 13.585999,24.351993 13.585999,8.6019962 6.9980469,8.6019962z M27.440002,0L32,0 32,4.7190011 27.440002,4.7190011z M0,0L4.5610352,0 4.5610352,4.7190011 0,4.7190011z"
        Case 9
          S = "M23.200012,19.899989C23.600006,20.100001 23.900024,20.200008 24.100006,20.399989 24.400024,20.600001 24.600006,20.700008 24.800018,20.899989 25,21.100001 25.100006,21.299983 25.200012,21.499995 25.300018,21.700008 25.300018,21.899989 25.300018,22.200008 25.300018,22.700008 25.100006,23.100001 24.800018,23.299983 24.5,23.6 24,23.700006 23.300018,23.700006 22.600006,23.700006 22.100006,23.6 21.800018,23.299983 21.5,22.999995 21.300018,22.600001 21.300018,22.100001 21.300018,21.899989 21.300018,21.700008 21.400024,21.499995 21.5,21.299983 21.600006,21.100001 21.800018,20.999995 22,20.799983 22.200012,20.700008 22.400024,20.499995 22.600006,20.299983 22.900024,20.100001 23.200012,19.899989z M23.300018,15.299984C23.600006,15.299984 23.800018,15.299984 24,15.39999 24.200012,15.499996 24.400024,15.600002 24.5,15.700008 24.600006,15.799984 24.800018,15.999996 24.800018,16.200008 24.900024,16.399989 24.900024,16.600001 24.900024,16.799983 24.900024,17.200008 24.800018,17.600001 24.5,17.899989 24.200012,18.200008 23.800018,18.499995 23.300018,18.799983 23,18.600001 22.700012,18.499995 22.5,18.299983 22.300018,18.200008 22.100006,17.999995 21.900024,17.799983 21.800018,17.600001 21.600006,17.499995 21.600006,17.299983 21.5,17.100001 21.5,16.899989 21.5,16.700008 21.5,16.299983 21.600006,15.89999 21.900024,15.600002 22.300018,15.499996 22.700012,15.299984 23.300018,15.299984z M23.400024,14.299984C22.900024,14.299984 22.400024,14.39999 22,14.499996 21.600006,14.600002 21.300018,14.799984 21,14.999996 20.700012,15.200008 20.5,15.499996 20.400024,15.799984 20.300018,16.100001 20.200012,16.399989 20.200012,16.799983 20.200012,17.100001 20.200012,17.299983 20.300018,17.600001 20.400024,17.799983 20.5,18.100001 20.700012,18.299983 20.900024,18.499995 21.100006,18.700008 21.300018,18.899989 21.5,19.100001 21.800018,19.299983 22.100006,19.399989 21.700012,19.600001 21.400024,19.799983 21.100006,19.999995 20.800018,20.200008 20.600006,20.399989 20.400024,20.600001 20.200012,20.799983 20.100006,21.100001 20,21.299983 19.900024,21.600001 19.800018,21.899989 19.800018,22.200008 19.800018,22.600001 19.900024,22.999995 20,23.299983 20.200012,23.6 20.400024,23.899987 20.700012,24.1 21,24.299981 21.300018,24.499993 21.700012,24.6 22.100006,24.700006 22.600006,24.799981 23.100006,24.799981 23.700012,24.799981 24.200012,24.700006 24.600006,24.6 25,24.499993 25.400024,24.299981 25.700012,24.1 26,23.899987 26.200012,23.6 26.400024,23.200008 26.600006,22.899989 26.600006,22.499995 26.600006,21.999995 26.600006,21.700008 26.5,21.399989 26.400024,21.200008 26.300018,20.999995 26.200012,20.700008 26,20.499995 25.800018,20.299983 25.600006,20.100001 25.300018,19.899989 25,19.700008 24.700012,19.499995 24.300018,19.299983 24.600006,19.100001 24.900024,18.999995 25.100006,18.799983 25.300018,18.600001 25.5,18.399989 25.700012,18.200008 25.900024,17.999995 26,17.700008 26.100006,17.499995 26.200012,17.299983 26.200012,16.999995 26.200012,16.700008 26.200012,16.399989 26.100006,16.100001 26,15.799984 25.900024,15.499996 25.700012,15.299984 25.5,14.999996 25.300018,14.799984 25,14.600002 24.600006,14.499996 24.300018,14.299984 23.900024,14.299984 23.400024,14.299984z M14.700012,10.399991L31.5,10.399991C31.800018,10.399991,32,10.600003,32,10.899991L32,27.1C32,27.399987,31.800018,27.6,31.5,27.6L14.700012,27.6C14.400024,27.6,14.200012,27.399987,14.200012,27.1L14.200012,10.899991C14.200012,10.600003,14.400024,10.399991,14.700012,10.399991z M1.2000122,1.2000117L1.2000122,7.799986 22.400024,7.799986 22.400024,1.2000117z M23.900024,0L30.400024,0C31.100006,-7.3170668E-08,31.600006,0.60000588,31.600006,1.2000117L31.600006,7.799986C31.600006,8.4999982,31,8.9999982,30.400024,8.9999982L23.900024,8.9999982z M1.2000122,0L23.5,0 23.5,8.9999982 1.2000122,8.9999982C0.6000061,8.9999982,0,8.4999982,0,7.799986L0,1.2000117C0,0.60000588,0.6000061,-7.3170668E-08,1.2000122,0z"
        Case Else
          S = Nothing
      End Select
      Return S
    End Get
  End Property

#Region "List Label Text "

  ' Define the list label here

  Public ReadOnly Property ListForm_Label() As String
    Get
      ' Looked up by key, with the English text as the default.
      Return Language.GetLanguageString("ListForm_Label", "List of Items on Form")

    End Get
  End Property
  Public ReadOnly Property ItemDetail_Label() As String
    Get
      ' Looked up under its own key, so it can be translated apart from ListForm_Label.
      Return Language.GetLanguageString("ItemDetail_Label", "List of Items on Form")

    End Get
  End Property

#End Region

  ''' <summary>
  ''' Overrides the base hook that each _Visible property calls, deciding by item type. Type 2 gets
  ''' VisibleTrue for MinValue and MaxValue. Types 3, 4 and 8 get it for MinChar and MaxChar. Types
  ''' 2, 3, 4, 5, 8 and 9 get it for ValidFormula. ValidRegex gets VisibleFalse whatever the type,
  ''' and every other name gets VisibleDefault. For example, type 6 gets VisibleFalse for all six
  ''' limit and validation fields. The result is computed afresh on each read, so a type change must
  ''' be followed by RefreshVisibilities.
  ''' </summary>
  Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
    Select Case PropertyName
      Case "MinValue"
        Return If(TortenixFormItemType = 2, TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue, TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse)
      Case "MaxValue"
        Return If(TortenixFormItemType = 2, TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue, TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse)

      Case "MinChar"
        Return If(TortenixFormItemType = 3 Or TortenixFormItemType = 4 Or TortenixFormItemType = 8, TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue, TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse)

      Case "MaxChar"
        Return If(TortenixFormItemType = 3 Or TortenixFormItemType = 4 Or TortenixFormItemType = 8, TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue, TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse)

      Case "ValidFormula"
        Return If(TortenixFormItemType = 2 Or TortenixFormItemType = 3 Or TortenixFormItemType = 4 Or TortenixFormItemType = 5 Or TortenixFormItemType = 8 Or TortenixFormItemType = 9, TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue, TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse)

      Case "ValidRegex"
        Return TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse


      Case Else
        Return TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault

    End Select
  End Function

  Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
    ' The base handling runs first, then the notices specific to this item.
    MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    Select Case PropertyName
      ' Both names are listed because the SelectedTortenixFormItemType setter assigns
      ' TortenixFormItemType and then reports itself. A change made through the dropdown
      ' therefore refreshes visibilities twice.
      Case "SelectedTortenixFormItemType", "TortenixFormItemType"
        RefreshVisibilities()


    End Select

    Select Case PropertyName

      ' An item with no parent collection skips these notifications. A Label or type change
      ' rebuilds the collection's list.
      Case "Label", "TortenixFormItemType"
        Me.ParentCollection?.RefreshCollectionList()

      ' A sequence change only needs the ordered view re-raised, not a rebuilt list.
      Case "SequenceNo"
        Me.ParentCollection?.RaisePropertyChanged("vmFilteredListOrdered")

    End Select
  End Sub

  ''' <summary>
  ''' Raises the six visibilities that UserCodeCheckVisibility ties to the item type. A field added
  ''' to that rule needs a line here as well.
  ''' </summary>
  Public Sub RefreshVisibilities()
    RaisePropertyChanged("MinValue_Visible")
    RaisePropertyChanged("MaxValue_Visible")
    RaisePropertyChanged("MinChar_Visible")
    RaisePropertyChanged("MaxChar_Visible")
    RaisePropertyChanged("ValidFormula_Visible")
    RaisePropertyChanged("ValidRegex_Visible")
  End Sub

  Public Sub ShuffleFormsUpwards()
    ' An overflow from the Byte arithmetic below is caught and ends the shuffle without a message.
    ' Numbers already changed before it keep their new values.
    Try
      Dim oldvalue As Byte = Me.SequenceNo
      'Need to decide which direction to swap, depending on the direction in which we are shuffling

      Dim NextItem As TortenixFormItemViewModel = Me.ParentCollection.vmFilteredList.Where(Function(x) x.SequenceNo < Me.SequenceNo).LastOrDefault
      If (NextItem IsNot Nothing) Then
        Me.SequenceNo = NextItem.SequenceNo
        NextItem.SequenceNo = oldvalue

      Else
        ' Reached when no item has a lower number.
        Dim newseq As Integer = 1
        ' Each element is compared with the number this item had before the shuffle, so every
        ' tied item is renumbered.
        For Each Item In Me.ParentCollection.vmFilteredList.Where(Function(x) x.SequenceNo = oldvalue).ToList()
          ' Tied items, this one included, are raised by 1, 2, 3 and so on in list order. Example:
          ' two items both at 0 become 1 and 2. Byte plus Integer is computed as Integer and
          ' checked when stored back, so a result above 255 throws OverflowException, which is an
          ' ArithmeticException.
          Item.SequenceNo = Item.SequenceNo + newseq
          newseq += 1
        Next

      End If

      ' Tells bindings on the parent's vmFilteredList to re-read it after the numbers change.
      Me.ParentCollection.RaisePropertyChanged("vmFilteredList")
    Catch ex As ArithmeticException

    End Try

  End Sub

  Public Sub ShuffleFormsDownwards()
    Try
      ' Requires a parent collection. FirstOrDefault over the higher numbers below picks the
      ' nearest one below when vmFilteredList is sorted by SequenceNo. Example with 1, 2 and 3 and
      ' this item at 1: this item becomes 2 and the other becomes 1.
      Dim oldvalue As Byte = Me.SequenceNo

      'Need to decide which direction to swap, depending on the direction in which we are shuffling
      Dim NextItem As TortenixFormItemViewModel = Me.ParentCollection.vmFilteredList.Where(Function(x) x.SequenceNo > Me.SequenceNo).FirstOrDefault

      If (NextItem IsNot Nothing) Then
        Me.SequenceNo = NextItem.SequenceNo
        NextItem.SequenceNo = oldvalue
      Else

        ' Reached when nothing has a higher number. Tied items are each lowered by one. Each
        ' element is compared with the number this item had before the shuffle, so every tied
        ' item is renumbered. A Byte at 0 cannot go lower, and the subtraction throws
        ' OverflowException.
        For Each Item In Me.ParentCollection.vmFilteredList.Where(Function(x) x.SequenceNo = oldvalue).ToList()
          Item.SequenceNo = Item.SequenceNo - 1
        Next

      End If

      ' Same notice as in ShuffleFormsUpwards.
      Me.ParentCollection.RaisePropertyChanged("vmFilteredList")
    Catch ex As ArithmeticException

    End Try

  End Sub

  ''' <summary>
  ''' Fetches the validation formula in the background, started from the ValidFormula getter and not
  ''' awaited. Reading is set before the await so that further reads start no second request, and it
  ''' is cleared after either outcome.
  ''' </summary>
  Private Async Sub ReadValidFormula()
    ItemModel.ValidFormula_Reading = True
    Dim TempDP = New DataProxy.TortenixFormItemProxy()

    ' The item's own ID, read through the TortenixFormItem property, is the key for the fetch.
    Dim TempReply As ServerObjectReplyContext(Of String) = Await TempDP.GetTortenixFormItemValidFormulaAsync(TortenixFormItem, False)

    If TempReply.Success Then
      ' Marking Read stops the getter from fetching again, even when a local edit keeps the server
      ' value from being copied.
      ItemModel.ValidFormula_Read = True
      ' A formula the user has already edited is kept.
      If Not ItemModel.ValidFormula_Modified Then ItemModel.ValidFormula = TempReply.ReplyObject
      RaisePropertyChanged("ValidFormula")
      RaisePropertyChanged("ValidFormula_Visible")
      ' Reported with an empty old value and False as the modified argument, whereas the field
      ' setters pass True.
      PropertyModified(Of String)("ValidFormula", "", False)

    Else
      ' On failure the error is shown and Read stays False, so the next read of ValidFormula asks
      ' again.
      DisplayErrorMessage("Get TortenixFormItem ValidFormula", TempReply.ErrorContext, Nothing)

    End If
    ItemModel.ValidFormula_Reading = False

  End Sub

  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    ' Stores the ID first, because the parameterless overload fetches by Me.ID.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    ' Don't fetch the data object if there is a parent record card !!!
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' UpdateRequired from the base decides whether a fetch is needed. When it returns False,
    ' nothing is loaded and a new ServerReplyContext is returned.
    If (UpdateRequired()) Then
      ' Lookups are loaded only for a standalone item. That keeps the load away from
      ' TortenixFormLK, whose getter throws when there is a parent collection.
      If (Me.ParentCollection Is Nothing) Then
        LookupsLoaded = Await LoadLookups()

      End If
      ' BeforeGetItem and AfterGetItem bracket the fetch and the model swap, giving hooks a place
      ' before and after the load.
      BeforeGetItem()

      Dim TempDP = New DataProxy.TortenixFormItemProxy()

      Dim TempReply As ServerModelReplyContext(Of TortenixFormItemModel) = Await TempDP.GetTortenixFormItemAsync(ID, False)
      If (TempReply.Success) Then
        ' A successful reply without a model is turned into a failure, with a not-found message
        ' naming the requested ID.
        If (TempReply.Model Is Nothing) Then
          TempReply.ResultInformation = ""
          TempReply.Success = False
          TempReply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext($"TortenixFormItem with ID {ID} not found", "", "")
          Return TempReply.ToServerReplyContext
        Else
          ' The new model replaces the old one, so the formula flags are now those of the new
          ' model. Modified is cleared last, so loading does not count as an edit.
          ItemModel = TempReply.Model
          LoadLinkedTables()
          ' Do Calculated fields here
          AfterGetItem()

          RaisePropertyChanged("")
          Modified = False


        End If
      End If
      ' A failed reply from the proxy is passed on unchanged.
      Return TempReply.ToServerReplyContext

    Else
      Return New ServerReplyContext()
    End If

  End Function

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' Each step runs only if the one before succeeded, and the first failing reply is returned.
    ' The steps are OKToSave, BeforeUpdateUserCode, the proxy update and AfterUpdateUserCode; then
    ' Modified is cleared and the sync copy is sent.
    Dim TempReply As ServerReplyContext = OKToSave()
    If (TempReply.Success) Then
      TempReply = Await BeforeUpdateUserCode()
      If (TempReply.Success) Then
        Dim TempDP = New DataProxy.TortenixFormItemProxy()
        TempReply = Await TempDP.UpdateTortenixFormItemAsync(ItemModel, False)
        If (TempReply.Success) Then
          TempReply = Await AfterUpdateUserCode()
          If (TempReply.Success) Then
            Modified = False
            ' UpdateLKData runs after Modified is cleared and returns no reply, so its outcome
            ' does not change what Save returns.
            Await UpdateLKData(TempDP)
          End If

          ' There is no need to reset the original values as it is not really released to the user.
        End If

      End If

    End If
    Return TempReply
  End Function

  Public Async Function UpdateLKData(TortenixFormItemProxy As TortenixFormItemProxy) As Task

    ' Added or modified items send a full sync copy, and deleted items send a delete by ID. An
    ' item that is neither sends nothing. The copy is built from the view model properties, so it
    ' reflects the model's current values.
    If (ItemModel.WasAddedOrModified) Then
      Dim TempLK As New syncTortenixFormItemModel
      TempLK.TortenixFormItem = TortenixFormItem
      TempLK.TortenixForm = TortenixForm
      ' Reading .Value requires the item type to be set.
      TempLK.TortenixFormItemType = TortenixFormItemType.Value
      TempLK.SequenceNo = SequenceNo
      TempLK.Label = Label
      TempLK.SubLabel = SubLabel
      TempLK.MinValue = MinValue
      TempLK.MaxValue = MaxValue
      TempLK.ValidRegex = ValidRegex
      ' A formula that is neither loaded nor edited is fetched from the server before it is
      ' copied. If that fetch fails, the error is shown and nothing is sent.
      If ItemModel.ValidFormula_Read OrElse ItemModel.ValidFormula_Modified Then
        TempLK.ValidFormula = ValidFormula
      Else
        Dim FormulaReply As ServerObjectReplyContext(Of String) = Await TortenixFormItemProxy.GetTortenixFormItemValidFormulaAsync(TortenixFormItem, False)
        If Not FormulaReply.Success Then
          DisplayErrorMessage("Get TortenixFormItem ValidFormula", FormulaReply.ErrorContext, Nothing)
          Exit Function
        End If
        TempLK.ValidFormula = FormulaReply.ReplyObject
      End If
      TempLK.MaxChar = MaxChar
      TempLK.MinChar = MinChar


      Dim TempReply As ServerReplyContext = Await TortenixFormItemProxy.UpdateTortenixFormItemToSyncAsync(True, TempLK, False)
    ElseIf (ItemModel.WasDeleted) Then
      ' The delete is sent by this item's ID alone.
      Dim TempReply As ServerReplyContext = Await TortenixFormItemProxy.DeleteTortenixFormItemToSyncAsync(True, TortenixFormItem, False)

    End If

  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' LookupsLoaded is set before the await, so a second call made while the load is running
    ' returns True without loading again.
    If (Not LookupsLoaded) Then
      LookupsLoaded = True


      Dim TempDP = New DataProxy.TortenixFormProxy()
      ' ConfigureAwait(False) lets the rest of this method run without returning to the caller's
      ' context, so the assignment and notices below may be raised on another thread.
      Dim TempReply As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await TempDP.TortenixFormLookupAsync("", False).ConfigureAwait(False)

      ' The local list shares the property's name, and Me. picks out the property when it is
      ' assigned.
      Dim TortenixFormLK As New List(Of LKTortenixFormViewModel)
      If (TempReply.Success) Then
        For Each m In TempReply.ModelList

          Dim TempVM = New LKTortenixFormViewModel()
          TempVM.LKTortenixFormModel = m
          TortenixFormLK.Add(TempVM)
        Next
        ' Assigning the property raises a change for TortenixForm through its setter; no change
        ' is raised for TortenixFormLK itself.
        Me.TortenixFormLK = TortenixFormLK
      Else
        ' On failure an empty list is stored rather than Nothing, so AvailableTortenixFormLK
        ' returns an empty list when the base offers none.
        Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
      End If

      ' Bindings on the available list and the form display name re-read once the lookup list has
      ' been replaced.
      RaisePropertyChanged("AvailableTortenixFormLK")
      RaisePropertyChanged("TortenixForm_DisplayName")

      RaisePropertyChanged("TortenixForm_DisplayName")
    End If
    ' Returns True whether or not the lookup request succeeded, and GetItem stores that result in
    ' LookupsLoaded.
    Return True
  End Function

End Class
