' Wraps one form-item record for data binding. Each field property reads from the loaded
' TortenixFormItemModel, or from the lookup row when no model is loaded. Writes go into the model
' and flag the model, the item and any attached parent collection as modified. Each field has
' companion _Label, _Visible and _ToolTip properties that consult user hooks first and then fall
' back to language strings or view-mode rules. The item-type byte decides which fields show: its
' setter reaches PropertyModified, which calls RefreshVisibilities and raises the derived
' description. Loading goes through GetItemAsync and the data proxy, saving through SaveDataAsync,
' and the shuffle methods reorder items by swapping or renumbering SequenceNo within the parent
' collection.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TortenixFormItemViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' Lists every member of TortenixFormItemTypeEnum with its caption, as returned by
  ''' CoreFunctions.GetEnumList. The list is sorted by caption text, not by numeric value, so a
  ''' bound list shows the types alphabetically. Both the enum list and the sort are rebuilt on each
  ''' read.
  ''' </summary>
  Public ReadOnly Property TortenixFormItemTypeEnums As IEnumerable(Of KeyValuePair(Of TortenixFormItemModel.TortenixFormItemTypeEnum, String))
    Get
      Dim allTypeEnums As List(Of KeyValuePair(Of TortenixFormItemModel.TortenixFormItemTypeEnum, String)) = CoreFunctions.GetEnumList(Of TortenixFormItemModel.TortenixFormItemTypeEnum)()
      ' OrderBy is deferred, so the sort runs each time the returned sequence is enumerated, not
      ' when the getter returns.
      Return allTypeEnums.OrderBy(Function(x) x.Value)
    End Get
  End Property

  ''' <summary>
  ''' Picks the entry of TortenixFormItemTypeEnums whose key equals the stored type byte. When the
  ''' type is Nothing, the comparison yields Nothing, which Where treats as false. That case, and a
  ''' byte matching no member, both leave no entry, so the default pair comes back with a Nothing
  ''' caption. RefreshVisibilities raises this name so bindings re-read it after a type change.
  ''' </summary>
  Public ReadOnly Property SelectedTortenixFormItemType As KeyValuePair(Of TortenixFormItemModel.TortenixFormItemTypeEnum, String)
    Get
      Dim result As KeyValuePair(Of TortenixFormItemModel.TortenixFormItemTypeEnum, String)
      result = Me.TortenixFormItemTypeEnums.Where(Function(x) x.Key = Me.TortenixFormItemType).FirstOrDefault()
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Shadows the base property with the typed collection. DirectCast throws if the base holds a
  ''' collection of some other type, and passes a Nothing base collection through as Nothing.
  ''' RootViewModel and the SequenceNo notification check for that Nothing.
  ''' </summary>
  Public Shadows ReadOnly Property ParentCollection As TortenixFormItemViewModelCollection
    Get
      Return DirectCast(MyBase.ParentListCollection, TortenixFormItemViewModelCollection)
    End Get
  End Property

  ''' <summary>
  ''' Typed view of the base ItemModelBase. Reads and writes here share that one base slot with the
  ''' constructor's ItemModel argument. Every field setter below does nothing while the slot is
  ''' Nothing.
  ''' </summary>
  Public Shadows Property ItemModel As TortenixFormItemModel
    Get
      Return DirectCast(MyBase.ItemModelBase, TortenixFormItemModel)
    End Get
    Set(value As TortenixFormItemModel)
      MyBase.ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' Getter order: design mode returns a fixed placeholder, then the loaded model, then the lookup
  ''' row's ColumnName column, and Nothing when neither exists. VSEditor ties the field to column
  ''' ColumnName of tblTortenixFormItem with a 128-character limit.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "ColumnName", MaxLength:=128)>
  Public Property ColumnName As String
    Get
      Dim result As String
      ' Design mode returns placeholder values, so the designer never touches ItemModel or the
      ' lookup row.
      If Bootstrapper.IsDesignMode Then
        result = "(ColumnName Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.ColumnName
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of String)("ColumnName")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As String)
      ' Nothing is ignored, and nothing happens until a model is loaded. The model and both flags
      ' are marked modified even when ChangePropertyValue reports no change, so re-entering the
      ' same text still counts as an edit.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        ' The previous value is captured before the write so PropertyModified can receive it as
        ' the old value.
        Dim OldValue As String = Me.ItemModel.ColumnName
        If Me.ChangePropertyValue(Me.ItemModel.ColumnName, value, "ColumnName") Then
          Me.RaisePropertyChanged("ColumnName")
        End If
        Me.ItemModel.MarkAsModified()
        ' ParentCollection is touched only while attached, because a detached item can be built
        ' with a Nothing collection.
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        ' PropertyModified runs after the model and both Modified flags are updated, so its
        ' handlers and the base logic see the new state.
        Me.PropertyModified("ColumnName", OldValue)
      End If
    End Set
  End Property


  ''' <summary>
  ''' UserGetLabelDsc fills result and returns True when user code supplies a caption. Otherwise the
  ''' language string keyed ColumnName is used, with Column Name as its fallback text.
  ''' </summary>
  Public ReadOnly Property ColumnName_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ColumnName", result) Then
        result = XperiosLanguage.GetLanguageString("ColumnName", "Column Name")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' UserCodeCheckVisibility in this class answers Show or Hide for ColumnName based on the item
  ''' type, so that rule decides. The Notspecified branch hides an empty value in ShowLookup mode.
  ''' There Nothing also counts as empty, because Visual Basic compares a Nothing string equal to an
  ''' empty one.
  ''' </summary>
  Public ReadOnly Property ColumnName_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("ColumnName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ShowLookup Then
            If Me.ColumnName = "" Then
              Result = False
            Else
              Result = True
            End If
          Else
            Result = True
          End If
        ' Any answer other than the three known members hides the field.
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' A user-defined tooltip wins. An empty or Nothing answer falls back to the language string
  ''' keyed ColumnName_ToolTip.
  ''' </summary>
  Public ReadOnly Property ColumnName_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("ColumnName")
      If result = "" Then result = XperiosLanguage.GetLanguageString("ColumnName_ToolTip", "Enter Column Name")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Same read order as ColumnName. VSEditor limits the text to 1024 characters.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "Label", MaxLength:=1024)>
  Public Property Label As String
    Get
      Dim result As String
      If Bootstrapper.IsDesignMode Then
        result = "(Label Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.Label
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of String)("Label")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As String)
      ' A Nothing value is dropped, so binding cannot set the label to Nothing, but an empty
      ' string is written.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = Me.ItemModel.Label
        If Me.ChangePropertyValue(Me.ItemModel.Label, value, "Label") Then
          Me.RaisePropertyChanged("Label")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("Label", OldValue)
      End If
    End Set
  End Property


  ''' <summary>
  ''' The language key Label and the fallback text are both Label; UserGetLabelDsc still takes
  ''' precedence.
  ''' </summary>
  Public ReadOnly Property Label_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Label", result) Then
        result = XperiosLanguage.GetLanguageString("Label", "Label")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' UserCodeCheckVisibility returns Notspecified for Label, so this default applies. In ShowLookup
  ''' mode an empty or Nothing label hides the field; in every other mode the field shows.
  ''' </summary>
  Public ReadOnly Property Label_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("Label")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ShowLookup Then
            If Me.Label = "" Then
              Result = False
            Else
              Result = True
            End If
          Else
            Result = True
          End If
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property Label_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("Label")
      If result = "" Then result = XperiosLanguage.GetLanguageString("Label_ToolTip", "Enter Label")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Integer limit. Design mode shows 1, and the fallback when neither a model nor a lookup row
  ''' exists is 0.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "MaxChar")>
  Public Property MaxChar As Integer
    Get
      Dim result As Integer
      If Bootstrapper.IsDesignMode Then
        result = 1
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.MaxChar
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of Integer)("MaxChar")
      Else
        result = 0
      End If
      Return result
    End Get
    Set(value As Integer)
      ' Unlike the string setters, every integer is written, 0 included, as long as a model is
      ' loaded.
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Integer = Me.ItemModel.MaxChar
        If Me.ChangePropertyValue(Me.ItemModel.MaxChar, value, "MaxChar") Then
          Me.RaisePropertyChanged("MaxChar")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("MaxChar", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property MaxChar_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("MaxChar", result) Then
        result = XperiosLanguage.GetLanguageString("MaxChar", "Max Char")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Comparing an Integer with Nothing compares it with 0, so in lookup mode a zero limit would
  ''' hide the field. The override below already shows MaxChar only for the two text-box types and
  ''' CheckBoxAndText, and hides it otherwise.
  ''' </summary>
  Public ReadOnly Property MaxChar_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("MaxChar")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ShowLookup Then
            If Me.MaxChar = Nothing Then
              Result = False
            Else
              Result = True
            End If
          Else
            Result = True
          End If
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property MaxChar_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("MaxChar")
      If result = "" Then result = XperiosLanguage.GetLanguageString("MaxChar_ToolTip", "Enter Max Char")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Upper bound for Numeric items. FormItemTypeDetailDsc prints it as the second number of the
  ''' range.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "MaxValue")>
  Public Property MaxValue As Integer
    Get
      Dim result As Integer
      If Bootstrapper.IsDesignMode Then
        result = 1
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.MaxValue
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of Integer)("MaxValue")
      Else
        result = 0
      End If
      Return result
    End Get
    Set(value As Integer)
      ' Written whenever a model is loaded. Nothing here checks it against MinValue, so a range
      ' such as 10 to 1 is stored as given.
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Integer = Me.ItemModel.MaxValue
        If Me.ChangePropertyValue(Me.ItemModel.MaxValue, value, "MaxValue") Then
          Me.RaisePropertyChanged("MaxValue")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("MaxValue", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property MaxValue_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("MaxValue", result) Then
        result = XperiosLanguage.GetLanguageString("MaxValue", "Max Value")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' The override shows MaxValue only when the type equals the Numeric member, whatever the view
  ''' mode.
  ''' </summary>
  Public ReadOnly Property MaxValue_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("MaxValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ShowLookup Then
            If Me.MaxValue = Nothing Then
              Result = False
            Else
              Result = True
            End If
          Else
            Result = True
          End If
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property MaxValue_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("MaxValue")
      If result = "" Then result = XperiosLanguage.GetLanguageString("MaxValue_ToolTip", "Enter Max Value")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Minimum character count. FormItemTypeDetailDsc leaves it out of the summary when it is 0.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "MinChar")>
  Public Property MinChar As Integer
    Get
      Dim result As Integer
      If Bootstrapper.IsDesignMode Then
        result = 1
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.MinChar
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of Integer)("MinChar")
      Else
        result = 0
      End If
      Return result
    End Get
    Set(value As Integer)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Integer = Me.ItemModel.MinChar
        If Me.ChangePropertyValue(Me.ItemModel.MinChar, value, "MinChar") Then
          Me.RaisePropertyChanged("MinChar")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("MinChar", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property MinChar_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("MinChar", result) Then
        result = XperiosLanguage.GetLanguageString("MinChar", "Min Char")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visibility matches MaxChar: shown for the two text-box types and CheckBoxAndText, hidden for
  ''' every other type and for a Nothing type.
  ''' </summary>
  Public ReadOnly Property MinChar_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("MinChar")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ShowLookup Then
            If Me.MinChar = Nothing Then
              Result = False
            Else
              Result = True
            End If
          Else
            Result = True
          End If
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property MinChar_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("MinChar")
      If result = "" Then result = XperiosLanguage.GetLanguageString("MinChar_ToolTip", "Enter Min Char")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Lower bound for Numeric items, printed first in the FormItemTypeDetailDsc range.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "MinValue")>
  Public Property MinValue As Integer
    Get
      Dim result As Integer
      If Bootstrapper.IsDesignMode Then
        result = 1
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.MinValue
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of Integer)("MinValue")
      Else
        result = 0
      End If
      Return result
    End Get
    Set(value As Integer)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Integer = Me.ItemModel.MinValue
        If Me.ChangePropertyValue(Me.ItemModel.MinValue, value, "MinValue") Then
          Me.RaisePropertyChanged("MinValue")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("MinValue", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property MinValue_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("MinValue", result) Then
        result = XperiosLanguage.GetLanguageString("MinValue", "Min Value")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Shown only for Numeric items, the same rule as MaxValue.
  ''' </summary>
  Public ReadOnly Property MinValue_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("MinValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ShowLookup Then
            If Me.MinValue = Nothing Then
              Result = False
            Else
              Result = True
            End If
          Else
            Result = True
          End If
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property MinValue_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("MinValue")
      If result = "" Then result = XperiosLanguage.GetLanguageString("MinValue_ToolTip", "Enter Min Value")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Key of the owning form; without a model it comes from the lookup row's TortenixForm column.
  ''' UpdateLKDataAsync copies it into the sync model.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "TortenixForm")>
  Public Property TortenixForm As Guid
    Get
      Dim result As Guid
      If Bootstrapper.IsDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.TortenixForm
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of Guid)("TortenixForm")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Guid)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Guid = Me.ItemModel.TortenixForm
        If Me.ChangePropertyValue(Me.ItemModel.TortenixForm, value, "TortenixForm") Then
          Me.RaisePropertyChanged("TortenixForm")
          ' Also notifies TortenixForm_TortenixFormLK so bindings on that name re-read after the
          ' form key changes.
          Me.RaisePropertyChanged("TortenixForm_TortenixFormLK")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("TortenixForm", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property TortenixForm_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TortenixForm", result) Then
        result = XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' UserCodeCheckVisibility returns Notspecified for this name, so the field shows in every view
  ''' mode.
  ''' </summary>
  Public ReadOnly Property TortenixForm_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim cvm As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
          Result = True
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property TortenixForm_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("TortenixForm")
      If result = "" Then result = XperiosLanguage.GetLanguageString("TortenixForm_ToolTip", "Enter Tortenix Form")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Key of this item. Without a model, the lookup row supplies it from its ID column rather than
  ''' from a TortenixFormItem column. GetItemAsync without an ID loads by this value, so a
  ''' lookup-only item can still fetch its full model.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "TortenixFormItem")>
  Public Property TortenixFormItem As Guid
    Get
      Dim result As Guid
      If Bootstrapper.IsDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.TortenixFormItem
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of Guid)("ID")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Guid)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Guid = Me.ItemModel.TortenixFormItem
        ' The key is written like any other field, so the same modified flags and PropertyModified
        ' notice follow a key change.
        If Me.ChangePropertyValue(Me.ItemModel.TortenixFormItem, value, "TortenixFormItem") Then
          Me.RaisePropertyChanged("TortenixFormItem")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("TortenixFormItem", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property TortenixFormItem_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TortenixFormItem", result) Then
        result = XperiosLanguage.GetLanguageString("TortenixFormItem", "Tortenix Form Item")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Notspecified for this name as well, so the key field shows in every view mode.
  ''' </summary>
  Public ReadOnly Property TortenixFormItem_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixFormItem")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim cvm As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
          Result = True
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property TortenixFormItem_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("TortenixFormItem")
      If result = "" Then result = XperiosLanguage.GetLanguageString("TortenixFormItem_ToolTip", "Enter Tortenix Form Item")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' This is a formatted string for the display of the value of TortenixFormItemType
  ''' </summary>
  Public ReadOnly Property TortenixFormItemType_Formatted As String
    Get
      Dim result As String = ""
      ' A UserGetFormattedValue override wins. Otherwise codes 1 to 9 map to captions that must
      ' stay identical to TortenixFormItemTypeList and to the Select in
      ' CurrentTortenixFormItemType.
      If Not UserGetFormattedValue("TortenixFormItemType", result) Then
        ' When the type is Nothing, each equality yields Nothing, which counts as false, so the
        ' empty caption results. For example, a stored 4 gives Text Box Multi Line and a stored 12
        ' gives an empty string.
        Dim ValueList As Byte? = Me.TortenixFormItemType
        If ValueList = 1 Then
          result = "Label"
        ElseIf ValueList = 2 Then
          result = "Numeric"
        ElseIf ValueList = 3 Then
          result = "Text Box Single Line"
        ElseIf ValueList = 4 Then
          result = "Text Box Multi Line"
        ElseIf ValueList = 5 Then
          result = "Date Value"
        ElseIf ValueList = 6 Then
          result = "Email"
        ElseIf ValueList = 7 Then
          result = "CheckBox"
        ElseIf ValueList = 8 Then
          result = "CheckBox and Text"
        ElseIf ValueList = 9 Then
          result = "Dropdown"
        Else
          result = ""
        End If
      End If
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Nullable byte code of the item type. Design mode returns 1, and it is Nothing without a model
  ''' or lookup row. UserCodeCheckVisibility, the caption, the detail description and the image
  ''' string all read this value.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "TortenixFormItemType")>
  Public Property TortenixFormItemType As Byte?
    Get
      Dim result As Byte?
      If Bootstrapper.IsDesignMode Then
        result = 1
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.TortenixFormItemType
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of Byte?)("TortenixFormItemType")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Byte?)
      ' Nothing is dropped, so a loaded item cannot lose its type through binding; only
      ' value.Value reaches the model.
      If value.HasValue AndAlso Me.ItemModel IsNot Nothing Then
        Dim OldValue As Byte? = Me.ItemModel.TortenixFormItemType
        If Me.ChangePropertyValue(Me.ItemModel.TortenixFormItemType, value.Value, "TortenixFormItemType") Then
          Me.RaisePropertyChanged("TortenixFormItemType")
          ' TortenixFormItemType_Formatted is derived from the type, so it is raised together
          ' with it.
          Me.RaisePropertyChanged("TortenixFormItemType_Formatted")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        ' Through the override of PropertyModified, this call also refreshes the visibility flags
        ' and raises FormItemTypeDetailDsc.
        Me.PropertyModified("TortenixFormItemType", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property TortenixFormItemType_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TortenixFormItemType", result) Then
        result = XperiosLanguage.GetLanguageString("TortenixFormItemType", "Tortenix Form Item Type")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Notspecified for this name, so the type selector always shows.
  ''' </summary>
  Public ReadOnly Property TortenixFormItemType_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixFormItemType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim cvm As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
          Result = True
      End Select
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Names such as TortenixFormItemType_Label fall to Case Else in this class's
  ''' UserCodeCheckVisibility and come back Notspecified. This flag and the similar per-option flags
  ''' below therefore yield True.
  ''' </summary>
  Public ReadOnly Property TortenixFormItemType_Label_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixFormItemType_Label")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Result = True
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Same pattern for the Numeric option; True under this class's override.
  ''' </summary>
  Public ReadOnly Property TortenixFormItemType_Numeric_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixFormItemType_Numeric")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Result = True
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property TortenixFormItemType_TextBoxSingleLine_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixFormItemType_TextBoxSingleLine")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Result = True
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property TortenixFormItemType_TextBoxMultiLine_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixFormItemType_TextBoxMultiLine")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Result = True
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property TortenixFormItemType_DateValue_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixFormItemType_DateValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Result = True
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property TortenixFormItemType_Email_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixFormItemType_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Result = True
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property TortenixFormItemType_CheckBox_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixFormItemType_CheckBox")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Result = True
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property TortenixFormItemType_CheckBoxAndText_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixFormItemType_CheckBoxAndText")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Result = True
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Last per-option flag, for Dropdown; like the others it yields True unless
  ''' UserCodeCheckVisibility answers Hide for its name.
  ''' </summary>
  Public ReadOnly Property TortenixFormItemType_Dropdown_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("TortenixFormItemType_Dropdown")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Result = True
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property TortenixFormItemType_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("TortenixFormItemType")
      If result = "" Then result = XperiosLanguage.GetLanguageString("TortenixFormItemType_ToolTip", "Enter Tortenix Form Item Type")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Byte position of the item within its form, so values run from 0 to 255. The shuffle methods
  ''' swap or renumber it and rely on byte overflow exceptions to stop at either end.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "SequenceNo")>
  Public Property SequenceNo As Byte
    Get
      Dim result As Byte
      If Bootstrapper.IsDesignMode Then
        result = 1
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.SequenceNo
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of Byte)("SequenceNo")
      Else
        result = 0
      End If
      Return result
    End Get
    Set(value As Byte)
      ' Any byte is accepted. Through PropertyModified, a change here makes the parent collection
      ' raise VmFilteredList.
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Byte = Me.ItemModel.SequenceNo
        If Me.ChangePropertyValue(Me.ItemModel.SequenceNo, value, "SequenceNo") Then
          Me.RaisePropertyChanged("SequenceNo")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("SequenceNo", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property SequenceNo_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("SequenceNo", result) Then
        result = XperiosLanguage.GetLanguageString("SequenceNo", "Sequence No")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Notspecified for this name, so the sequence number always shows.
  ''' </summary>
  Public ReadOnly Property SequenceNo_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("SequenceNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim cvm As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
          Result = True
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property SequenceNo_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("SequenceNo")
      If result = "" Then result = XperiosLanguage.GetLanguageString("SequenceNo_ToolTip", "Enter Sequence No")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Secondary caption text, limited to 1024 characters, with the same read order and the same
  ''' Nothing-dropping setter as Label.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "SubLabel", MaxLength:=1024)>
  Public Property SubLabel As String
    Get
      Dim result As String
      If Bootstrapper.IsDesignMode Then
        result = "(SubLabel Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.SubLabel
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of String)("SubLabel")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = Me.ItemModel.SubLabel
        If Me.ChangePropertyValue(Me.ItemModel.SubLabel, value, "SubLabel") Then
          Me.RaisePropertyChanged("SubLabel")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("SubLabel", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property SubLabel_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("SubLabel", result) Then
        result = XperiosLanguage.GetLanguageString("SubLabel", "Sub Label")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Same rule as Label: hidden only when empty in ShowLookup mode.
  ''' </summary>
  Public ReadOnly Property SubLabel_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("SubLabel")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ShowLookup Then
            If Me.SubLabel = "" Then
              Result = False
            Else
              Result = True
            End If
          Else
            Result = True
          End If
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property SubLabel_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("SubLabel")
      If result = "" Then result = XperiosLanguage.GetLanguageString("SubLabel_ToolTip", "Enter Sub Label")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Formula text of up to 10000 characters. A non-empty value adds a note to
  ''' FormItemTypeDetailDsc.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "ValidFormula", MaxLength:=10000)>
  Public Property ValidFormula As String
    Get
      Dim result As String
      If Bootstrapper.IsDesignMode Then
        result = "(ValidFormula Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.ValidFormula
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of String)("ValidFormula")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = Me.ItemModel.ValidFormula
        If Me.ChangePropertyValue(Me.ItemModel.ValidFormula, value, "ValidFormula") Then
          Me.RaisePropertyChanged("ValidFormula")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("ValidFormula", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property ValidFormula_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ValidFormula", result) Then
        result = XperiosLanguage.GetLanguageString("ValidFormula", "Valid Formula")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' The override shows ValidFormula only for Dropdown items.
  ''' </summary>
  Public ReadOnly Property ValidFormula_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("ValidFormula")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ShowLookup Then
            If Me.ValidFormula = "" Then
              Result = False
            Else
              Result = True
            End If
          Else
            Result = True
          End If
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property ValidFormula_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("ValidFormula")
      If result = "" Then result = XperiosLanguage.GetLanguageString("ValidFormula_ToolTip", "Enter Valid Formula")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Pattern text of up to 255 characters. A non-empty value adds a note to FormItemTypeDetailDsc
  ''' even though the field itself is never shown.
  ''' </summary>
  <VSEditor("tblTortenixFormItem", "ValidRegex", MaxLength:=255)>
  Public Property ValidRegex As String
    Get
      Dim result As String
      If Bootstrapper.IsDesignMode Then
        result = "(ValidRegex Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.ValidRegex
      ElseIf Me.LKTortenixFormItemViewModel IsNot Nothing Then
        result = Me.LKTortenixFormItemViewModel.GetValue(Of String)("ValidRegex")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = Me.ItemModel.ValidRegex
        If Me.ChangePropertyValue(Me.ItemModel.ValidRegex, value, "ValidRegex") Then
          Me.RaisePropertyChanged("ValidRegex")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("ValidRegex", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property ValidRegex_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ValidRegex", result) Then
        result = XperiosLanguage.GetLanguageString("ValidRegex", "Valid Regex")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' The override answers Hide for ValidRegex for every type, so this is always False.
  ''' </summary>
  Public ReadOnly Property ValidRegex_Visible As Boolean
    Get
      Dim Result As Boolean
      Select Case UserCodeCheckVisibility("ValidRegex")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ShowLookup Then
            If Me.ValidRegex = "" Then
              Result = False
            Else
              Result = True
            End If
          Else
            Result = True
          End If
        Case Else
          Result = False
      End Select
      Return Result
    End Get
  End Property

  Public ReadOnly Property ValidRegex_ToolTip As String
    Get
      Dim result As String = ""
      result = Me.UserDefinedToolTip("ValidRegex")
      If result = "" Then result = XperiosLanguage.GetLanguageString("ValidRegex_ToolTip", "Enter Valid Regex")
      Return result
    End Get
  End Property


  ''' <summary>
  ''' Typed view of the base lookup view model. CType throws if the base holds a lookup view model
  ''' of another type, and returns Nothing when the base holds none. The field getters use it only
  ''' when ItemModel is Nothing.
  ''' </summary>
  Public ReadOnly Property LKTortenixFormItemViewModel As LKTortenixFormItemViewModel
    Get
      Return CType(MyBase.LKViewModel, LKTortenixFormItemViewModel)
    End Get
  End Property

  ''' <summary>
  ''' An item with no collection has no root, so Nothing is returned rather than following the
  ''' chain.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      If Me.ParentCollection Is Nothing Then Return Nothing
      Return Me.ParentCollection.RootViewModel
    End Get
  End Property


#Region "Constructors and Destructores"

  ''' <summary>
  ''' Sets the base collection, parent, model, lookup row and Attached flag before anything reads
  ''' them. ParentCollection may be Nothing, since the parent lookup uses ?. , but Attach must then
  ''' be False, or VmList.Add fails on the missing collection. InitialiseViewModel runs last, so it
  ''' sees every field set.
  ''' </summary>
  Public Sub New(ParentCollection As TortenixFormItemViewModelCollection, Attach As Boolean, ItemModel As Xperios.Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
    MyBase.ParentListCollection = ParentCollection
    MyBase.ParentViewModel = ParentCollection?.ParentViewModel
    MyBase.ItemModelBase = ItemModel
    MyBase.LKViewModel = LKViewModel
    MyBase.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    ' Attaching registers the item in the collection's VmList as part of construction.
    If Attach Then Me.ParentCollection.VmList.Add(Me)
    Me.ItemTypeDsc = "TortenixFormItems"
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Supplies a fresh lookup view model holding an empty LKTortenixFormItemModel, replacing
  ''' whatever lookup view model the base held.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim LKVM As New LKTortenixFormItemViewModel With {
      .LKTortenixFormItemModel = New Models.LKTortenixFormItemModel
    }
    MyBase.LKViewModel = LKVM
  End Sub

#End Region 'Constructors and Destructores


  'User controlled properties

  Public ReadOnly Property FormItemTypeDetailDsc As String
    Get
      ' Builds a one-line summary from the type code. Numeric shows the range: MinValue 1 and
      ' MaxValue 10 give Numeric (Range 1 to 10). Text types add limits only when they are
      ' non-zero: code 3 with MinChar 0 and MaxChar 50 gives Single Line Text Box Max: 50 Chars. A
      ' Nothing or unknown code leaves the base text empty.
      Dim result As String = ""
      Dim ValueList As Byte? = Me.TortenixFormItemType
      If ValueList = 1 Then
        ' The caption keeps a trailing space, so with a validation note appended the result
        ' contains two spaces.
        result = "Label "
      ElseIf ValueList = 2 Then
        result = $"Numeric (Range {MinValue} to {MaxValue})"
      ElseIf ValueList = 3 Then
        result = "Single Line Text Box"
        If MinChar <> 0 Then
          result &= $" Min: {MinChar} Chars"
        End If
        If MaxChar <> 0 Then
          result &= $" Max: {MaxChar} Chars"
        End If
      ElseIf ValueList = 4 Then
        result = "Multi Line Text Box"
        If MinChar <> 0 Then
          result &= $" Min: {MinChar} Chars"
        End If
        If MaxChar <> 0 Then
          result &= $" Max: {MaxChar} Chars"
        End If
      ElseIf ValueList = 5 Then
        result = "Date"
      ElseIf ValueList = 6 Then
        result = "Email"
      ElseIf ValueList = 7 Then
        result = "CheckBox"
      ElseIf ValueList = 8 Then
        result = "CheckBox and Text"
        If MinChar <> 0 Then
          result &= $" Min: {MinChar} Chars"
        End If
        If MaxChar <> 0 Then
          result &= $" Max: {MaxChar} Chars"
        End If
      ElseIf ValueList = 9 Then
        result = "Dropdown"
      End If
      ' Nothing compares equal to an empty string, so only real text adds these notes. Both notes
      ' can appear, formula first. For example, code 5 with a formula gives Date (Validation
      ' Formula applied).
      If Me.ValidFormula <> "" Then result &= " (Validation Formula applied)"
      If Me.ValidRegex <> "" Then result &= " (Validation Regex applied)"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Backing store for the caption list. It stays Nothing until TortenixFormItemTypeList first
  ''' builds it or a caller assigns one.
  ''' </summary>
  Private _m_TortenixFormItemTypeList As List(Of String)

  ''' <summary>
  ''' Lets a caller supply its own captions. A list with at least one entry is returned unchanged by
  ''' TortenixFormItemTypeList.
  ''' </summary>
  Public Property m_TortenixFormItemTypeList As List(Of String)
    Get
      Return Me._m_TortenixFormItemTypeList
    End Get
    Set(value As List(Of String))
      Me._m_TortenixFormItemTypeList = value
    End Set
  End Property


  ''' <summary>
  ''' Its default captions are exactly the texts the CurrentTortenixFormItemType setter matches, in
  ''' the same order.
  ''' </summary>
  Public ReadOnly Property TortenixFormItemTypeList As List(Of String)
    Get
      ' Built on first use, and rebuilt whenever the list is Nothing or empty, so assigning an
      ' empty list through m_TortenixFormItemTypeList restores the defaults. The order follows
      ' the codes 1 to 9 of TortenixFormItemType_Formatted.
      If Me.m_TortenixFormItemTypeList Is Nothing OrElse Me.m_TortenixFormItemTypeList.Count = 0 Then
        ' A new list is created rather than filling the current empty one, so an empty list
        ' assigned by a caller is left as it was.
        Me.m_TortenixFormItemTypeList = New List(Of String)
        Me.m_TortenixFormItemTypeList.Add("Label")
        Me.m_TortenixFormItemTypeList.Add("Numeric")
        Me.m_TortenixFormItemTypeList.Add("Text Box Single Line")
        Me.m_TortenixFormItemTypeList.Add("Text Box Multi Line")
        Me.m_TortenixFormItemTypeList.Add("Date Value")
        Me.m_TortenixFormItemTypeList.Add("Email")
        Me.m_TortenixFormItemTypeList.Add("CheckBox")
        Me.m_TortenixFormItemTypeList.Add("CheckBox and Text")
        Me.m_TortenixFormItemTypeList.Add("Dropdown")
      End If
      Return Me.m_TortenixFormItemTypeList
    End Get
  End Property

  Public Property CurrentTortenixFormItemType As String
    Get
      ' Reads go through the 1 to 9 codes of TortenixFormItemType_Formatted, but writes below
      ' use enum members. The round trip holds only while the enum values equal those codes.
      Return TortenixFormItemType_Formatted
    End Get
    Set(value As String)
      ' oldValue is a plain Byte, so TortenixFormItemType must have a value when this setter
      ' runs.
      Dim oldValue As Byte = TortenixFormItemType
      ' These captions must match TortenixFormItemType_Formatted and TortenixFormItemTypeList
      ' exactly. Any other text, Nothing included, sets the type to Label.
      Select Case value
        ' Each branch assigns through the TortenixFormItemType setter, which marks the item
        ' modified and runs PropertyModified for TortenixFormItemType. The later call for
        ' SelectedTortenixFormItemType then refreshes the visibility flags a second time.
        Case = "Label"
          TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.Label
        Case = "Numeric"
          TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.Numeric
        Case = "Text Box Single Line"
          TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.TextBoxSingleLine
        Case = "Text Box Multi Line"
          TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.TextBoxMultiLine
        Case = "Date Value"
          TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.DateValue
        Case = "Email"
          TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.Email
        Case = "CheckBox"
          TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.CheckBox
        Case = "CheckBox and Text"
          TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.CheckBoxAndText
        Case = "Dropdown"
          TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.Dropdown
        Case Else
          TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.Label
      End Select
      ' Reported under SelectedTortenixFormItemType, which PropertyModified also treats as a
      ' type change.
      PropertyModified("SelectedTortenixFormItemType", oldValue)
    End Set
  End Property


  ''' <summary>
  ''' Returns one fixed string constant for each type code 1 to 9. A Nothing type or any other code
  ''' gives Nothing.
  ''' </summary>
  Public ReadOnly Property TortenixFormItemType_ImagePath As String
    Get
      Dim result As String = ""
      ' Uses the same nullable comparisons as the caption, so a Nothing type fails every test and
      ' reaches the last branch.
      Dim ValueList As Byte? = Me.TortenixFormItemType
      If ValueList = 1 Then
        result = "M9.4614787,7.2521966C8.897512,7.2521966 8.3335462,7.4671911 7.9035716,7.8961795 7.0456223,8.7541569 7.0456223,10.15112 7.9035716,11.010097 8.7355218,11.842075 10.186436,11.842075 11.018386,11.010097 11.876336,10.15112 11.876336,8.7541569 11.018386,7.8961795 10.588412,7.4671911 10.024445,7.2521966 9.4614787,7.2521966z M9.4617286,5.2529996C10.537916,5.2529991 11.613851,5.6627386 12.432303,6.4822172 14.069206,8.1201742 14.069206,10.786103 12.432303,12.424061 11.639349,13.217039 10.583413,13.655028 9.4614787,13.655028 8.3395457,13.655028 7.283608,13.217039 6.4896555,12.424061 4.8527527,10.786103 4.8527527,8.1201742 6.4896555,6.4822172 7.3091063,5.6627386 8.3855424,5.2529991 9.4617286,5.2529996z M12.752985,2.0839849L3.0529771,3.0440679 2.0839834,12.737062 18.512992,29.166996 29.173999,18.505007z M13.497004,0L32.002,18.505007 18.512992,31.994999 0,13.481081 1.2249749,1.2160647z"
      ElseIf ValueList = 2 Then
        result = "M16.200073,7.3999774C15.800049,7.8000023 15.400024,8.0000154 15,8.3999788 14.400024,8.599992 14,8.8000042 13.800049,9.0000174 13.200073,9.1999685 13,9.3999807 12.400024,9.5999939 11.800049,9.8000061 11.400024,10.000019 11,10.000019L11,12.6C11.800049,12.399986 12.400024,12.000023 13,11.80001 13.600098,11.599998 14.200073,11.199972 14.600098,10.800008L14.600098,25.400012 17.400024,25.400012 17.400024,7.3999774z M16,0C24.800049,-1.8527498E-07 32,7.1999647 32,16.00003 32,24.800035 24.800049,31.999999 16,31.999999 7.2000732,31.999999 0,24.800035 0,16.00003 0,7.1999647 7.2000732,-1.8527498E-07 16,0z"
      ElseIf ValueList = 3 Then
        result = "M0,0L2.42099,0 29.57901,0 32,0 32,3.1640015 32,7.9620361 31.031982,7.9620361 30.143982,3.1640015 17.703003,3.1640015 17.703003,29.751038 21.39801,29.751038 21.39801,32 11.328003,32 11.328003,29.751038 14.298004,29.751038 14.298004,3.1640015 1.8399963,3.1640015 0.96800232,7.9620361 0,7.9620361 0,3.1640015z"
      ElseIf ValueList = 4 Then
        result = "M27.468994,1.2859511L32,7.5940024 28.493011,7.5940024 28.493011,23.566981 32,23.566981 27.468994,29.876985 22.937012,23.566981 26.444,23.566981 26.444,7.5940024 22.937012,7.5940024z M0,0L2.131012,0 18.124023,0 20.255005,0 20.255005,2.9859649 20.255005,7.522957 19.402008,7.522957 18.631012,2.9859649 11.619019,2.9859649 11.619019,28.12503 14.868011,28.12503 14.868011,30.253999 6.0280151,30.253999 6.0280151,28.12503 8.6350098,28.12503 8.6350098,2.9859649 1.6240234,2.9859649 0.85202026,7.522957 0,7.522957 0,2.9859649z"
      ElseIf ValueList = 5 Then
        result = "M17.097015,25.169055L20.430007,25.169055 20.430007,28.607006 17.097015,28.607006z M11.537013,25.169055L14.870005,25.169055 14.870005,28.607006 11.537013,28.607006z M5.9770029,25.169033L9.3100028,25.169033 9.3100028,28.607034 5.9770029,28.607034z M22.655994,20.608029L25.988987,20.608029 25.988987,24.046041 22.655994,24.046041z M17.097015,20.608029L20.430007,20.608029 20.430007,24.046041 17.097015,24.046041z M11.537013,20.608029L14.870005,20.608029 14.870005,24.046041 11.537013,24.046041z M5.9770101,20.608029L9.3100023,20.608029 9.3100023,24.046041 5.9770101,24.046041z M22.655994,15.988025L25.988987,15.988025 25.988987,19.426036 22.655994,19.426036z M17.097015,15.988025L20.430007,15.988025 20.430007,19.426036 17.097015,19.426036z M11.537013,15.988025L14.870005,15.988025 14.870005,19.426036 11.537013,19.426036z M5.9770101,15.988025L9.3100023,15.988025 9.3100023,19.426036 5.9770101,19.426036z M22.655994,11.448003L25.988987,11.448003 25.988987,14.886014 22.655994,14.886014z M17.097015,11.448003L20.430007,11.448003 20.430007,14.886014 17.097015,14.886014z M11.537013,11.448003L14.870005,11.448003 14.870005,14.886014 11.537013,14.886014z M1.9999998,9.6550322L1.9999998,30.000002 30,30.000002 30,9.6550322z M1.9999998,5.1310177L1.9999998,7.6550331 30,7.6550331 30,5.1310177 27,5.1310177 27,6 25,6 25,5.1310177 8,5.1310177 8,6 5.9999999,6 5.9999999,5.1310177z M5.9999999,0L8,0 8,3.1310196 25,3.1310196 25,0 27,0 27,3.1310196 32,3.1310196 32,32 0,32 0,3.1310196 5.9999999,3.1310196z"
      ElseIf ValueList = 6 Then
        result = "M0,0.85201934L0.024002075,0.85201934 7.5710008,8.2449855 15.976002,16.49699 24.381009,8.2449855 31.928008,0.85201934 32.000001,0.85201934 32.000001,23.452 0,23.452z M1.902001,0L16.000003,0 30.096999,0 23.049009,5.9290093 16.000003,11.858019 8.9509985,5.9290093z"
      ElseIf ValueList = 7 Then
        result = "M23.699997,8.8999939L26.099991,11.699997 13.099991,23.099991 5.8000031,14.599991 8.5999908,12.199997 13.5,17.899994z M1.6999969,1.6999969L1.6999969,30.300003 30.300003,30.300003 30.300003,1.6999969z M0,0L32,0 32,32 0,32z"
      ElseIf ValueList = 8 Then
        result = "M27.440002,23.633999L32,23.633999 32,28.353 27.440002,28.353z M0,23.633999L4.5610352,23.633999 4.5610352,28.353 0,28.353z M6.9980469,3.9999996L25.004028,3.9999996 25.004028,8.6019962 18.356018,8.6019962 18.356018,24.351993 13.585999,24.351993 13.585999,8.6019962 6.9980469,8.6019962z M27.440002,0L32,0 32,4.7190011 27.440002,4.7190011z M0,0L4.5610352,0 4.5610352,4.7190011 0,4.7190011z"
      ElseIf ValueList = 9 Then
        result = "M23.200012,19.899989C23.600006,20.100001 23.900024,20.200008 24.100006,20.399989 24.400024,20.600001 24.600006,20.700008 24.800018,20.899989 25,21.100001 25.100006,21.299983 25.200012,21.499995 25.300018,21.700008 25.300018,21.899989 25.300018,22.200008 25.300018,22.700008 25.100006,23.100001 24.800018,23.299983 24.5,23.6 24,23.700006 23.300018,23.700006 22.600006,23.700006 22.100006,23.6 21.800018,23.299983 21.5,22.999995 21.300018,22.600001 21.300018,22.100001 21.300018,21.899989 21.300018,21.700008 21.400024,21.499995 21.5,21.299983 21.600006,21.100001 21.800018,20.999995 22,20.799983 22.200012,20.700008 22.400024,20.499995 22.600006,20.299983 22.900024,20.100001 23.200012,19.899989z M23.300018,15.299984C23.600006,15.299984 23.800018,15.299984 24,15.39999 24.200012,15.499996 24.400024,15.600002 24.5,15.700008 24.600006,15.799984 24.800018,15.999996 24.800018,16.200008 24.900024,16.399989 24.900024,16.600001 24.900024,16.799983 24.900024,17.200008 24.800018,17.600001 24.5,17.899989 24.200012,18.200008 23.800018,18.499995 23.300018,18.799983 23,18.600001 22.700012,18.499995 22.5,18.299983 22.300018,18.200008 22.100006,17.999995 21.900024,17.799983 21.800018,17.600001 21.600006,17.499995 21.600006,17.299983 21.5,17.100001 21.5,16.899989 21.5,16.700008 21.5,16.299983 21.600006,15.89999 21.900024,15.600002 22.300018,15.499996 22.700012,15.299984 23.300018,15.299984z M23.400024,14.299984C22.900024,14.299984 22.400024,14.39999 22,14.499996 21.600006,14.600002 21.300018,14.799984 21,14.999996 20.700012,15.200008 20.5,15.499996 20.400024,15.799984 20.300018,16.100001 20.200012,16.399989 20.200012,16.799983 20.200012,17.100001 20.200012,17.299983 20.300018,17.600001 20.400024,17.799983 20.5,18.100001 20.700012,18.299983 20.900024,18.499995 21.100006,18.700008 21.300018,18.899989 21.5,19.100001 21.800018,19.299983 22.100006,19.399989 21.700012,19.600001 21.400024,19.799983 21.100006,19.999995 20.800018,20.200008 20.600006,20.399989 20.400024,20.600001 20.200012,20.799983 20.100006,21.100001 20,21.299983 19.900024,21.600001 19.800018,21.899989 19.800018,22.200008 19.800018,22.600001 19.900024,22.999995 20,23.299983 20.200012,23.6 20.400024,23.899987 20.700012,24.1 21,24.299981 21.300018,24.499993 21.700012,24.6 22.100006,24.700006 22.600006,24.799981 23.100006,24.799981 23.700012,24.799981 24.200012,24.700006 24.600006,24.6 25,24.499993 25.400024,24.299981 25.700012,24.1 26,23.899987 26.200012,23.6 26.400024,23.200008 26.600006,22.899989 26.600006,22.499995 26.600006,21.999995 26.600006,21.700008 26.5,21.399989 26.400024,21.200008 26.300018,20.999995 26.200012,20.700008 26,20.499995 25.800018,20.299983 25.600006,20.100001 25.300018,19.899989 25,19.700008 24.700012,19.499995 24.300018,19.299983 24.600006,19.100001 24.900024,18.999995 25.100006,18.799983 25.300018,18.600001 25.5,18.399989 25.700012,18.200008 25.900024,17.999995 26,17.700008 26.100006,17.499995 26.200012,17.299983 26.200012,16.999995 26.200012,16.700008 26.200012,16.399989 26.100006,16.100001 26,15.799984 25.900024,15.499996 25.700012,15.299984 25.5,14.999996 25.300018,14.799984 25,14.600002 24.600006,14.499996 24.300018,14.299984 23.900024,14.299984 23.400024,14.299984z M14.700012,10.399991L31.5,10.399991C31.800018,10.399991,32,10.600003,32,10.899991L32,27.1C32,27.399987,31.800018,27.6,31.5,27.6L14.700012,27.6C14.400024,27.6,14.200012,27.399987,14.200012,27.1L14.200012,10.899991C14.200012,10.600003,14.400024,10.399991,14.700012,10.399991z M1.2000122,1.2000117L1.2000122,7.799986 22.400024,7.799986 22.400024,1.2000117z M23.900024,0L30.400024,0C31.100006,-7.3170668E-08,31.600006,0.60000588,31.600006,1.2000117L31.600006,7.799986C31.600006,8.4999982,31,8.9999982,30.400024,8.9999982L23.900024,8.9999982z M1.2000122,0L23.5,0 23.5,8.9999982 1.2000122,8.9999982C0.6000061,8.9999982,0,8.4999982,0,7.799986L0,1.2000117C0,0.60000588,0.6000061,-7.3170668E-08,1.2000122,0z"
      Else
        result = Nothing
      End If
      Return result
    End Get
  End Property


#Region "Control Visibility"

  ''' <summary>
  ''' This function will contain any user code to control the visibility of a property on the view
  ''' </summary>
  ''' <returns></returns>
  Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
    ' Decides field visibility from the item type; the _Visible getters pass in their field names.
    ' ColumnName shows for any type above Label, MinValue and MaxValue only for Numeric, the
    ' character limits for the two text-box types and CheckBoxAndText, and ValidFormula only for
    ' Dropdown. ValidRegex never shows. A Nothing type makes each comparison Nothing, which If
    ' treats as false, so those fields are hidden. Any other name returns Notspecified and leaves
    ' the getter's own rule in charge.
    Select Case PropertyName
      ' The comparison is numeric: a type byte greater than the Label member's value shows the
      ' column name, so a Label item hides it.
      Case "ColumnName" : Return If(TortenixFormItemType > TortenixFormItemModel.TortenixFormItemTypeEnum.Label, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
      Case "MinValue" : Return If(TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.Numeric, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
      Case "MaxValue" : Return If(TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.Numeric, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
      ' Or evaluates all three comparisons, and any single match shows the field.
      Case "MinChar" : Return If(TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.TextBoxSingleLine Or TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.TextBoxMultiLine Or TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.CheckBoxAndText, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
      Case "MaxChar" : Return If(TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.TextBoxSingleLine Or TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.TextBoxMultiLine Or TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.CheckBoxAndText, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
      Case "ValidFormula" : Return If(TortenixFormItemType = TortenixFormItemModel.TortenixFormItemTypeEnum.Dropdown, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
      Case "ValidRegex" : Return TortenixCoreEnums.CheckVisibilityEnum.Hide
      Case Else : Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
    End Select
  End Function

#End Region 'Control Visibility

  ''' <summary>
  ''' This virtual function can be used to implement propagating property changed events up to the VMColleciton or its parent 
  ''' </summary>
  ''' <param name="PropertyName"></param>
  Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
    ' The base handling runs first, so the type-specific notices below come after it.
    MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    ' CurrentTortenixFormItemType reports its change under SelectedTortenixFormItemType, and the
    ' plain setter reports under TortenixFormItemType. Either name counts as a type change and
    ' refreshes the visibilities.
    If PropertyName = NameOf(Me.SelectedTortenixFormItemType) OrElse PropertyName = NameOf(Me.TortenixFormItemType) Then
      Me.RefreshVisibilities()
    End If
    Select Case PropertyName
      Case NameOf(Me.TortenixFormItemType)
        ' FormItemTypeDetailDsc reads the type, so bindings on it re-read after a type change.
        Me.RaisePropertyChanged(NameOf(Me.FormItemTypeDetailDsc))
      Case NameOf(Me.SequenceNo)
        ' An item with no parent collection skips this notification. The notification lets a
        ' view bound to the ordered list re-sort.
        Me.ParentCollection?.RaisePropertyChanged(NameOf(Me.ParentCollection.VmFilteredList))
      Case Else

    End Select
  End Sub


  ''' <summary>
  ''' Raises change notices for SelectedTortenixFormItemType and six visibility flags, so bound
  ''' controls query UserCodeCheckVisibility again. It only notifies and changes no data.
  ''' </summary>
  Public Sub RefreshVisibilities()
    Me.RaisePropertyChanged(NameOf(Me.SelectedTortenixFormItemType))
    Me.RaisePropertyChanged(NameOf(Me.MinValue_Visible))
    Me.RaisePropertyChanged(NameOf(Me.MaxValue_Visible))
    Me.RaisePropertyChanged(NameOf(Me.MinChar_Visible))
    Me.RaisePropertyChanged(NameOf(Me.MaxChar_Visible))
    Me.RaisePropertyChanged(NameOf(Me.ValidFormula_Visible))
    Me.RaisePropertyChanged(NameOf(Me.ValidRegex_Visible))
  End Sub

#Region "Move Form Items"

  ''' <summary>
  ''' Moves the item one place toward lower SequenceNo values. It swaps numbers with the last item
  ''' in VmFilteredList that has a smaller number, so which item that is depends on that list's
  ''' order. For example, with items numbered 1, 2 and 3 in that order, moving 3 up swaps it with 2.
  ''' An ArithmeticException, such as a byte overflow, skips the remaining steps, including
  ''' RefreshCollectionList, while numbers already changed keep their new values.
  ''' </summary>
  Public Sub ShuffleFormsUpwards()
    Try
      ' The starting number is saved because the first assignment below overwrites Me.SequenceNo.
      Dim MyCurRank As Byte = Me.SequenceNo
      ' The filter reads Me.SequenceNo while it runs, before either number changes.
      Dim NewTortenixForm As TortenixFormItemViewModel = Me.ParentCollection.VmFilteredList.Where(Function(x) x.SequenceNo < Me.SequenceNo).LastOrDefault()
      ' Nothing here means no item has a smaller number, so this item is first or tied for first.
      If NewTortenixForm IsNot Nothing Then
        ' Both assignments go through the SequenceNo setter, so PropertyModified raises
        ' VmFilteredList on the parent once for each item.
        Me.SequenceNo = NewTortenixForm.SequenceNo
        NewTortenixForm.SequenceNo = MyCurRank
      Else
        'This is the lowest SequenceNo on the list so just increment the SequenceNo of all the items so this item drops to bottom of list
        Dim idx As Integer = 1
        ' Each item is compared with the number this item had before the shuffle, so every
        ' tied item is renumbered.
        For Each itm In Me.ParentCollection.VmFilteredList.Where(Function(x) x.SequenceNo = MyCurRank).ToList()
          ' Example: if this item and two others all hold 0, they become 1, 2 and 3 in list order.
          ' An item at 255 overflows the byte, and the loop ends through the Catch.
          itm.SequenceNo += idx
          idx += 1
        Next
      End If
      ' Reached only when no exception occurred; it asks the collection to refresh with the
      ' SetSequenceNo option after the numbers change.
      Me.ParentCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetSequenceNo)
    Catch ex As ArithmeticException
      'Canot change this form item so ignore error
    End Try
  End Sub

  ''' <summary>
  ''' Mirror of ShuffleFormsUpwards: it swaps numbers with the first item in VmFilteredList whose
  ''' SequenceNo is larger. When there is none, every item tied with this one is lowered by 1, so
  ''' tied items stay tied. At 0 the byte underflows, and the Catch ends the move with no refresh.
  ''' </summary>
  Public Sub ShuffleFormsDownwards()
    Try
      Dim MyCurRank As Byte = Me.SequenceNo
      ' The first match in list order is taken, so for items 1, 2 and 3 in that order, moving 1
      ' down swaps it with 2.
      Dim NewTortenixForm As TortenixFormItemViewModel = Me.ParentCollection.VmFilteredList.Where(Function(x) x.SequenceNo > Me.SequenceNo).FirstOrDefault()
      If NewTortenixForm IsNot Nothing Then
        Me.SequenceNo = NewTortenixForm.SequenceNo
        NewTortenixForm.SequenceNo = MyCurRank
      Else
        ' ToList fixes the set of tied items before any number changes, so lowered items are not
        ' picked up again.
        For Each itm In Me.ParentCollection.VmFilteredList.Where(Function(x) x.SequenceNo = MyCurRank).ToList()
          itm.SequenceNo -= 1
        Next
      End If
      Me.ParentCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetSequenceNo)
    Catch ex As ArithmeticException
      'Canot change this form item so ignore error
    End Try
  End Sub
#End Region 'Move Form Items

  ''' <summary>
  ''' Loads only when no model is present. Otherwise it returns a new ServerReplyContext without
  ''' calling the server, so repeated calls after a load do no further work.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    Dim Result As ServerReplyContext
    If Me.ItemModel Is Nothing Then
      Result = Await Me.GetItemAsync
    Else
      Result = New ServerReplyContext
    End If
    Return Result
  End Function

  Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Uses TortenixFormItem, which comes from the lookup row's ID while no model is loaded.
    Return Await Me.GetItemAsync(Me.TortenixFormItem, IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' Loads the model by ID. UpdateRequiredAsync gates the whole load; when it answers False, a new
  ''' ServerReplyContext is returned at once and the current model stays.
  ''' </summary>
  Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Dim ModelErrors As ServerModelReplyContext(Of TortenixFormItemModel)
    ' The mask is stored on the item before UpdateRequiredAsync is asked.
    Me.IncludeDependantsMask = IncludeDependantsMask
    If Await Me.UpdateRequiredAsync() Then
      ' Only an item without a collection loads its own lookups; items inside a collection skip
      ' this step.
      If Me.ParentCollection Is Nothing Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
      Me.BeforeGetItem()
      'Get root item (load)
      ModelErrors = Await New DataProxy.TortenixFormItemProxy(Me.UseMaster, False).GetTortenixFormItemModelAsync(ID)
      ' A successful call with no model means the ID was not found, and it is turned into a
      ' failure whose error names the ID. A failed call skips every step here, and its reply is
      ' returned as is.
      If ModelErrors.Success Then
        If ModelErrors.Model Is Nothing Then
          ModelErrors.ResultInformation = ""
          ModelErrors.Success = False
          ModelErrors.ErrorContext = New ErrorContext($"TortenixFormItem with ID {ID} not found", "", "")
          Return ModelErrors.ToServerReplyContext
        End If
        ' The model is assigned before LoadLinkedTablesAsync and AfterGetItemAsync run, so those
        ' steps see the loaded data. Modified is cleared last, so the freshly loaded item starts
        ' unmodified.
        Me.ItemModel = ModelErrors.Model
        ' The contexts from LoadLinkedTablesAsync and AfterGetItemAsync are kept only in sc. The
        ' value returned below comes from the proxy reply.
        Dim sc As ServerReplyContext = Await Me.LoadLinkedTablesAsync()
        sc = Await Me.AfterGetItemAsync()
        Me.Modified = False
      End If
    Else
      Return New ServerReplyContext
    End If
    Return ModelErrors.ToServerReplyContext
  End Function


  ''' <summary>
  ''' Produces a new ServerReplyContext and loads nothing.
  ''' </summary>
  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Loads nothing here; GetItemAsync receives a new ServerReplyContext at once.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

#Region "Save Item"

  ''' <summary>
  ''' This will Save or Insert as required.
  ''' </summary>
  ''' <returns></returns>
  Overrides Async Function SaveDataAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

    ' Runs BeforeUpdateUserCodeAsync, then the proxy update, then AfterUpdateUserCodeAsync, each
    ' only if the previous one succeeded. It returns the first failing context, or the last
    ' successful one. Modified is cleared and the sync copy pushed only after all three succeed.
    Dim sc As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()

    If sc.Success Then
      'This will do the save and update the attributes which were part of the save record
      Dim TortenixFormItemProxy As New DataProxy.TortenixFormItemProxy(Me.UseMaster, False)
      ' ItemModel must be loaded here. The same proxy instance is passed on to the sync step
      ' below.
      sc = Await TortenixFormItemProxy.UpdateTortenixFormItemModelAsync(Me.ItemModel)
      If sc.Success Then
        sc = Await Me.AfterUpdateUserCodeAsync()
        If sc.Success Then
          Me.Modified = False
          ' The sync step runs after Modified is cleared and returns no context, so its outcome
          ' does not change the returned sc.
          Await Me.UpdateLKDataAsync(TortenixFormItemProxy)
        End If
      End If
    End If
    Return sc
  End Function


  ''' <summary>
  ''' Chooses from the model's flags. An added or modified model is copied field by field, through
  ''' this class's getters, into a new TortenixFormItemModel and sent to the sync update. A deleted
  ''' model sends only the item key to the sync delete. A model with neither flag sends nothing.
  ''' ItemModel must not be Nothing when this runs.
  ''' </summary>
  Async Function UpdateLKDataAsync(TortenixFormItemProxy As DataProxy.TortenixFormItemProxy) As Task
    If Me.ItemModel.WasAddedOrModified Then
      Await TortenixFormItemProxy.UpdateTortenixFormItemToSyncAsync(True, New TortenixFormItemModel With {
                                                                      .TortenixFormItem = Me.TortenixFormItem,
                                                                      .TortenixForm = Me.TortenixForm,
                                                                      .TortenixFormItemType = Me.TortenixFormItemType,
                                                                      .SequenceNo = Me.SequenceNo,
                                                                      .Label = Me.Label,
                                                                      .SubLabel = Me.SubLabel,
                                                                      .MinValue = Me.MinValue,
                                                                      .MaxValue = Me.MaxValue,
                                                                      .ValidRegex = Me.ValidRegex,
                                                                      .ValidFormula = Me.ValidFormula,
                                                                      .MaxChar = Me.MaxChar,
                                                                      .MinChar = Me.MinChar,
                                                                      .ColumnName = Me.ColumnName
                                                                      })
    ElseIf Me.ItemModel.WasDeleted Then
      Await TortenixFormItemProxy.DeleteTortenixFormItemToSyncAsync(True, Me.TortenixFormItem)
    End If
  End Function

#End Region 'Save Item

  ''' <summary>
  ''' Loads no lookups: it sets LookupsLoaded and reports True, and GetItemAsync stores that result
  ''' in LookupsLoaded again for an item without a collection.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    LookupsLoaded = True
    Return Await Task.FromResult(Of Boolean)(True)
  End Function

End Class
