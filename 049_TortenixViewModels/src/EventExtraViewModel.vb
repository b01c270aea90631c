' Presents one event-extra record to the UI by wrapping an EventExtraModel inside an
' EventExtraViewModelCollection. Field getters read the loaded model and fall back to the lookup
' row. Setters update the model, flag the item and its attached collection as modified, and report
' the old value through PropertyModified. Companion _Label, _Visible, _ToolTip and _Formatted
' properties consult user-code hooks before built-in defaults. Event, ledger-code and VAT-code
' keys resolve against lookup lists, which come from the collection or from LoadLookups, and the
' resolved rows feed read-only display properties. GetItem fetches through a data proxy, and Save
' runs checks and hooks around the update, then mirrors it into a sync table.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports System.Collections.ObjectModel

Partial Public Class EventExtraViewModel
	Inherits ListModifyItemBaseViewModel

#Region " Storage "
  ''' <summary>
  ''' Backing store for ParentCollection. The base class holds the same reference as
  ''' ParentListCollection, so the two must be changed together through the property setter and not
  ''' by writing this field directly.
  ''' </summary>
  Dim m_ParentCollection As EventExtraViewModelCollection
#End Region

#Region " Properties "

  ''' <summary>
  ''' The owning collection. Only when ChangePropertyValue reports a real change does the setter
  ''' raise its notice and hand the same object to the base class's ParentListCollection; assigning
  ''' the current collection again does neither. The lookup lists, the parent record card and the
  ''' parent container are all reached through this reference. The field setters use it to flag the
  ''' collection as modified when the item is attached.
  ''' </summary>
  Public Property ParentCollection As EventExtraViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(value As EventExtraViewModelCollection)
      If MyBase.ChangePropertyValue(m_ParentCollection, value) Then
        RaisePropertyChanged(NameOf(ParentCollection))
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Shadows the base ItemModel with the concrete EventExtraModel type. Storage stays in the base
  ''' ItemModelBase, so this getter relies on whatever was stored there being an EventExtraModel.
  ''' GetItem and the design-mode factory both fill it.
  ''' </summary>
  Public Shadows Property ItemModel As EventExtraModel
    Get
      Return MyBase.ItemModelBase
    End Get
    Set(value As EventExtraModel)
      MyBase.ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' Key of this record. The getter takes the first available source: a fixed value in design mode,
  ''' then the loaded ItemModel, then the lookup row; with neither, Nothing converts to the default
  ''' Guid. The setter reads and writes ItemModel directly, so ItemModel must already be set. Every
  ''' editable field below follows the same sequence: capture the old value, change and notify, mark
  ''' the model modified, flag the attached collection and this item, then report the old value.
  ''' </summary>
  <VSEditor("tblEventExtra", "EventExtra")>
  Public Property EventExtra As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then Return ItemModel.EventExtra
      ' The lookup row holds this key under the column name ID. Every other field reads the lookup
      ' row by its own name.
      If LKEventExtraViewModel IsNot Nothing Then Return LKEventExtraViewModel.GetValue(Of Guid)("ID")
      Return Nothing
    End Get
    Set(value As Guid)
      ' Captured before the change so that PropertyModified receives the value the field held
      ' before this write.
      Dim oldValue As Guid = ItemModel.EventExtra

      If MyBase.ChangePropertyValue(ItemModel.EventExtra, value) Then
        RaisePropertyChanged(NameOf(EventExtra))
      End If
      ' This runs whether or not ChangePropertyValue saw a change. Writing the current value again
      ' therefore still marks the model and this item as modified.
      ItemModel.MarkAsModified()

      ' Only an attached item touches ParentCollection. An item built with Attach False sets just
      ' its own Modified flag on the next line.
      If Me.Attached Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(NameOf(EventExtra), oldValue)
    End Set
  End Property
  ''' <summary>
  ''' Label text for the field. UserGetLabelDsc gets the first chance and fills label through its
  ''' second argument. When it returns False, the text comes from GetTextString using the field key
  ''' and the built-in default text. Every _Label property in the class uses this same two-step
  ''' lookup.
  ''' </summary>
  Public ReadOnly Property EventExtra_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventExtra", label) Then
        label = GetTextString("EventExtra", "Event Extra")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Visibility for the field. UserCodeCheckVisibility can force the result with setFalse or
  ''' SetTrue. Normal falls through to a ViewMode check, and any other enum value hides the field.
  ''' Here both ViewMode branches return True, so under Normal this key is shown in every mode.
  ''' Fields whose value can be empty instead hide it in ViewSingle when it is empty.
  ''' </summary>
  Public ReadOnly Property EventExtra_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtra")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Tooltip for the field. UserDefinedToolTip may supply custom text, and the fixed prompt is used
  ''' when that text comes back empty or Nothing, because VB's string = treats Nothing and an empty
  ''' string alike.
  ''' </summary>
  Public ReadOnly Property EventExtra_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip(NameOf(EventExtra))
      If tt = "" Then
        tt = "Enter EventExtra"
      End If
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Description text, carrying a MaxLength of 50 in its VSEditor attribute. Unlike the Guid and
  ''' numeric setters, this setter ignores an assignment of Nothing entirely: the model keeps its
  ''' value, no flags are set and PropertyModified is not called. Any other string goes through the
  ''' full modification sequence described for EventExtra.
  ''' </summary>
  <VSEditor("tblEventExtra", "EventExtraDsc", MaxLength:=50)>
  Public Property EventExtraDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EventExtraDsc Value)"
      End If
      If ItemModel IsNot Nothing Then Return ItemModel.EventExtraDsc
      If LKEventExtraViewModel IsNot Nothing Then Return LKEventExtraViewModel.GetValue(Of String)("EventExtraDsc")
      Return Nothing
    End Get
    Set(value As String)
      ' This guard is the one difference between the string fields and the value-typed ones. A
      ' binding that pushes Nothing leaves the stored text and the modified flags unchanged.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.EventExtraDsc

        If MyBase.ChangePropertyValue(ItemModel.EventExtraDsc, value) Then
          RaisePropertyChanged(NameOf(EventExtraDsc))
        End If
        ItemModel.MarkAsModified()

        If Me.Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(NameOf(EventExtraDsc), oldValue)
      End If
    End Set
  End Property
  Public ReadOnly Property EventExtraDsc_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventExtraDsc", label) Then
        label = GetTextString("EventExtraDsc", "Event Extra")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Uses the same forcing rules as EventExtra_Visible, but in ViewSingle the field is hidden when
  ''' its text is empty or Nothing. Example: with Normal, ViewSingle and EventExtraDsc Nothing, the
  ''' result is False. The same record in any other view mode gives True.
  ''' </summary>
  Public ReadOnly Property EventExtraDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtraDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventExtraDsc = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property EventExtraDsc_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip(NameOf(EventExtraDsc))
      If tt = "" Then
        tt = "Enter EventExtraDsc"
      End If
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Longer free text, with a MaxLength of 1000 in its attribute. It uses the same read order and
  ''' the same Nothing-ignoring setter as EventExtraDsc.
  ''' </summary>
  <VSEditor("tblEventExtra", "EventExtraInfo", MaxLength:=1000)>
  Public Property EventExtraInfo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EventExtraInfo Value)"
      End If
      If ItemModel IsNot Nothing Then Return ItemModel.EventExtraInfo
      If LKEventExtraViewModel IsNot Nothing Then Return LKEventExtraViewModel.GetValue(Of String)("EventExtraInfo")
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.EventExtraInfo

        If MyBase.ChangePropertyValue(ItemModel.EventExtraInfo, value) Then
          RaisePropertyChanged(NameOf(EventExtraInfo))
        End If
        ItemModel.MarkAsModified()

        If Me.Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(NameOf(EventExtraInfo), oldValue)
      End If
    End Set
  End Property
  Public ReadOnly Property EventExtraInfo_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventExtraInfo", label) Then
        label = GetTextString("EventExtraInfo", "Event Extra Info")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Hidden in a single-record view when the info text is empty or Nothing, and shown in other view
  ''' modes under Normal.
  ''' </summary>
  Public ReadOnly Property EventExtraInfo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtraInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventExtraInfo = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property EventExtraInfo_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip(NameOf(EventExtraInfo))
      If tt = "" Then
        tt = "Enter EventExtraInfo"
      End If
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Foreign key to the owning event. Changing it does not clear m_EventID_EventLK directly;
  ''' EventID_EventLK sees the mismatch on its next read and searches the lookup list again. Like
  ''' the other value-typed setters, this one has no Nothing guard and needs ItemModel to be loaded.
  ''' </summary>
  <VSEditor("tblEventExtra", "EventID")>
  Public Property EventID As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then Return ItemModel.EventID
      If LKEventExtraViewModel IsNot Nothing Then Return LKEventExtraViewModel.GetValue(Of Guid)("EventID")
      Return Nothing
    End Get
    Set(value As Guid)
      Dim oldValue As Guid = ItemModel.EventID

      If MyBase.ChangePropertyValue(ItemModel.EventID, value) Then
        RaisePropertyChanged(NameOf(EventID))
      End If
      ItemModel.MarkAsModified()

      If Me.Attached Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(NameOf(EventID), oldValue)
    End Set
  End Property
  Public ReadOnly Property EventID_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID", label) Then
        label = GetTextString("EventID", "Event ID")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Under Normal this key is shown in every view mode, because its ViewSingle branch has no
  ''' emptiness test.
  ''' </summary>
  Public ReadOnly Property EventID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property EventID_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip(NameOf(EventID))
      If tt = "" Then
        tt = "Enter EventID"
      End If
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Tag text, with a MaxLength of 256 in its attribute. It reads and writes exactly like
  ''' EventExtraDsc, including the ignored Nothing assignment.
  ''' </summary>
  <VSEditor("tblEventExtra", "EventExtraTags", MaxLength:=256)>
  Public Property EventExtraTags As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EventExtraTags Value)"
      End If
      If ItemModel IsNot Nothing Then Return ItemModel.EventExtraTags
      If LKEventExtraViewModel IsNot Nothing Then Return LKEventExtraViewModel.GetValue(Of String)("EventExtraTags")
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.EventExtraTags

        If MyBase.ChangePropertyValue(ItemModel.EventExtraTags, value) Then
          RaisePropertyChanged(NameOf(EventExtraTags))
        End If
        ItemModel.MarkAsModified()

        If Me.Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(NameOf(EventExtraTags), oldValue)
      End If
    End Set
  End Property
  Public ReadOnly Property EventExtraTags_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventExtraTags", label) Then
        label = GetTextString("EventExtraTags", "Event Extra Tags")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventExtraTags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtraTags")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventExtraTags = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property EventExtraTags_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip(NameOf(EventExtraTags))
      If tt = "" Then
        tt = "Enter EventExtraTags"
      End If
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Display text for the fee. UserGetFormattedValue may supply it; otherwise String.Format applies
  ''' the currency specifier under the current culture. Example: a fee of 12.5 renders as £12.50
  ''' under en-GB and as $12.50 under en-US. The fee setter also raises a notice for this property,
  ''' so bound displays refresh when the amount changes.
  ''' </summary>
  Public ReadOnly Property EventExtraFee_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventExtraFee), formatted) Then
        formatted = String.Format("{0:c}", EventExtraFee)
      End If
      Return formatted

    End Get
  End Property

  ''' <summary>
  ''' Fee amount as a Decimal. It reads 1 in design mode, and with neither a model nor a lookup row,
  ''' Nothing converts to 0. This setter is the only one in the class that raises a second notice,
  ''' for EventExtraFee_Formatted, and it does so only when the value actually changed.
  ''' </summary>
  <VSEditor("tblEventExtra", "EventExtraFee")>
  Public Property EventExtraFee As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If ItemModel IsNot Nothing Then Return ItemModel.EventExtraFee
      If LKEventExtraViewModel IsNot Nothing Then Return LKEventExtraViewModel.GetValue(Of Decimal)("EventExtraFee")
      Return Nothing
    End Get
    Set(value As Decimal)
      Dim oldValue As Decimal = ItemModel.EventExtraFee

      If MyBase.ChangePropertyValue(ItemModel.EventExtraFee, value) Then
        RaisePropertyChanged(NameOf(EventExtraFee))
        RaisePropertyChanged(NameOf(EventExtraFee_Formatted))
      End If
      ItemModel.MarkAsModified()

      If Me.Attached Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(NameOf(EventExtraFee), oldValue)
    End Set
  End Property
  Public ReadOnly Property EventExtraFee_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventExtraFee", label) Then
        label = GetTextString("EventExtraFee", "Event Extra Fee")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' A zero fee counts as empty. In ViewSingle under Normal, a fee of 0 hides the field and 0.01
  ''' shows it.
  ''' </summary>
  Public ReadOnly Property EventExtraFee_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventExtraFee")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventExtraFee = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property EventExtraFee_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip(NameOf(EventExtraFee))
      If tt = "" Then
        tt = "Enter EventExtraFee"
      End If
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Foreign key to a ledger code, resolved through LedgerCode_LedgerCodeLK. It is a non-nullable
  ''' Guid, so unlike VATCode it has no _IsChecked companion.
  ''' </summary>
  <VSEditor("tblEventExtra", "LedgerCode")>
  Public Property LedgerCode As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then Return ItemModel.LedgerCode
      If LKEventExtraViewModel IsNot Nothing Then Return LKEventExtraViewModel.GetValue(Of Guid)("LedgerCode")
      Return Nothing
    End Get
    Set(value As Guid)
      Dim oldValue As Guid = ItemModel.LedgerCode

      If MyBase.ChangePropertyValue(ItemModel.LedgerCode, value) Then
        RaisePropertyChanged(NameOf(LedgerCode))
      End If
      ItemModel.MarkAsModified()

      If Me.Attached Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(NameOf(LedgerCode), oldValue)
    End Set
  End Property
  Public ReadOnly Property LedgerCode_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("LedgerCode", label) Then
        label = GetTextString("LedgerCode", "Ledger Code")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property LedgerCode_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip(NameOf(LedgerCode))
      If tt = "" Then
        tt = "Enter LedgerCode"
      End If
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Optional VAT code. The ItemModel branch returns the model's value when it has one and Nothing
  ''' otherwise, so an absent code surfaces as an empty Nullable rather than as a default Guid. The
  ''' setter accepts Nothing and records it like any other value, which is how VATCode_IsChecked
  ''' clears the code.
  ''' </summary>
  <VSEditor("tblEventExtra", "VATCode")>
  Public Property VATCode As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.VATCode.HasValue Then
          Return ItemModel.VATCode
        End If
        Return Nothing
      End If
      If LKEventExtraViewModel IsNot Nothing Then Return LKEventExtraViewModel.GetValue(Of Nullable(Of Guid))("VATCode")
      Return Nothing
    End Get
    Set(value As Nullable(Of Guid))
      Dim oldValue As Nullable(Of Guid) = ItemModel.VATCode

      If MyBase.ChangePropertyValue(ItemModel.VATCode, value) Then
        RaisePropertyChanged(NameOf(VATCode))
      End If
      ItemModel.MarkAsModified()

      If Me.Attached Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(NameOf(VATCode), oldValue)
    End Set
  End Property
  Public ReadOnly Property VATCode_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VATCode", label) Then
        label = GetTextString("VATCode", "VATCode")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Checkbox view of whether a VAT code is set. Unchecking clears VATCode. Checking assigns the
  ''' first entry of AvailableVATCodeLK to VATCode_VATCodeLK, whose setter copies that entry's ID
  ''' into VATCode. When the available list is empty, a message is shown instead, VATCode stays
  ''' Nothing and the getter still reports False. Example: with three available codes, ticking the
  ''' box sets VATCode to the first code's ID, and IsChecked then reads True.
  ''' </summary>
  Public Property VATCode_IsChecked() As Boolean
    Get
      Return VATCode IsNot Nothing
    End Get
    Set(value As Boolean)
      ' Read before any change so that PropertyModified gets the checkbox state as it was, for
      ' example False when the user ticks an unset code.
      Dim oldValue As Boolean = VATCode IsNot Nothing
      If Not value Then
        VATCode = Nothing
      Else
        If AvailableVATCodeLK.Count = 0 Then
          DisplayMessage("Select " + Me.VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
        Else
          VATCode_VATCodeLK = AvailableVATCodeLK(0)
          RaisePropertyChanged(NameOf(VATCode_VATCodeLK))
        End If
      End If
      ' These notices are raised on every path, including the empty-list path, so a box the user
      ' ticked is re-read from the real state. VATCode_Visible is refreshed because in ViewSingle
      ' it depends on whether VATCode has a value.
      RaisePropertyChanged(NameOf(VATCode_IsChecked))
      RaisePropertyChanged(NameOf(VATCode_Visible))
      PropertyModified(NameOf(VATCode_IsChecked), oldValue)
    End Set
  End Property
  ''' <summary>
  ''' In ViewSingle under Normal, the field is hidden while VATCode has no value. The usual forcing
  ''' rules apply otherwise.
  ''' </summary>
  Public ReadOnly Property VATCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If Not VATCode.HasValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VATCode_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip(NameOf(VATCode))
      If tt = "" Then
        tt = "Enter VATCode"
      End If
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Integer grouping value. It reads 1 in design mode and 0 when there is neither a model nor a
  ''' lookup row. A value of 0 hides it in ViewSingle, so group 0 displays as unset.
  ''' </summary>
  <VSEditor("tblEventExtra", "SelectionGroup")>
  Public Property SelectionGroup As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If ItemModel IsNot Nothing Then Return ItemModel.SelectionGroup
      If LKEventExtraViewModel IsNot Nothing Then Return LKEventExtraViewModel.GetValue(Of Integer)("SelectionGroup")
      Return Nothing
    End Get
    Set(value As Integer)
      Dim oldValue As Integer = ItemModel.SelectionGroup

      If MyBase.ChangePropertyValue(ItemModel.SelectionGroup, value) Then
        RaisePropertyChanged(NameOf(SelectionGroup))
      End If
      ItemModel.MarkAsModified()

      If Me.Attached Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(NameOf(SelectionGroup), oldValue)
    End Set
  End Property
  Public ReadOnly Property SelectionGroup_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("SelectionGroup", label) Then
        label = GetTextString("SelectionGroup", "Selection Group")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property SelectionGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SelectionGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If SelectionGroup = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SelectionGroup_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip(NameOf(SelectionGroup))
      If tt = "" Then
        tt = "Enter SelectionGroup"
      End If
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Capacity of this extra, separate from EventID_Capacity, which is read from the linked event.
  ''' It follows the same read order and setter sequence as SelectionGroup, and 0 hides it in a
  ''' single-record view.
  ''' </summary>
  <VSEditor("tblEventExtra", "Capacity")>
  Public Property Capacity As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If ItemModel IsNot Nothing Then Return ItemModel.Capacity
      If LKEventExtraViewModel IsNot Nothing Then Return LKEventExtraViewModel.GetValue(Of Integer)("Capacity")
      Return Nothing
    End Get
    Set(value As Integer)
      Dim oldValue As Integer = ItemModel.Capacity

      If MyBase.ChangePropertyValue(ItemModel.Capacity, value) Then
        RaisePropertyChanged(NameOf(Capacity))
      End If
      ItemModel.MarkAsModified()

      If Me.Attached Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(NameOf(Capacity), oldValue)
    End Set
  End Property
  Public ReadOnly Property Capacity_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("Capacity", label) Then
        label = GetTextString("Capacity", "Capacity")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property Capacity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Capacity")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If Capacity = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Capacity_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip(NameOf(Capacity))
      If tt = "" Then
        tt = "Enter Capacity"
      End If
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Integer position following the same pattern, with 0 likewise hidden in a single-record view.
  ''' </summary>
  <VSEditor("tblEventExtra", "Position")>
  Public Property Position As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If ItemModel IsNot Nothing Then Return ItemModel.Position
      If LKEventExtraViewModel IsNot Nothing Then Return LKEventExtraViewModel.GetValue(Of Integer)("Position")
      Return Nothing
    End Get
    Set(value As Integer)
      Dim oldValue As Integer = ItemModel.Position

      If MyBase.ChangePropertyValue(ItemModel.Position, value) Then
        RaisePropertyChanged(NameOf(Position))
      End If
      ItemModel.MarkAsModified()

      If Me.Attached Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(NameOf(Position), oldValue)
    End Set
  End Property
  Public ReadOnly Property Position_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("Position", label) Then
        label = GetTextString("Position", "Position")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property Position_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Position")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If Position = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Position_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip(NameOf(Position))
      If tt = "" Then
        tt = "Enter Position"
      End If
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Width for the hosting form. A positive value from UserGetFormWidth wins, and 0 or a negative
  ''' value falls back to 800. The hook is called twice on the positive path, so it has to give the
  ''' same answer both times. Example: a hook returning 950 gives 950, and a hook returning 0 gives
  ''' 800.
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
  ''' Height counterpart of FormWidth, falling back to 530 when UserGetFormHeight is not positive.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 530
      End If
    End Get
  End Property

#End Region

#Region " Linked Properties "
  Private Property vmLK As ObservableCollection(Of ILKEventExtraViewModel)
  ''' <summary>
  ''' Typed view of the base LKViewModel, which InitLookupViewModel fills with an
  ''' LKEventExtraViewModel. The field getters fall back to this row when no ItemModel is loaded.
  ''' CType throws if LKViewModel holds another type, and a Nothing LKViewModel yields Nothing here,
  ''' which the getters test for.
  ''' </summary>
  Public ReadOnly Property LKEventExtraViewModel As LKEventExtraViewModel
    Get
      Return CType(Me.LKViewModel, LKEventExtraViewModel)
    End Get
  End Property

  ''' <summary>
  ''' Gets a reference to the parent record card if we exist in a record card
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
    Get
      'return the record card viewmodel if we are on a recordcard, else nothing
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      End If
      ' Delegates to the collection, so an item outside any collection never has a parent record
      ' card. EventID_EventLK, LedgerCode_LedgerCodeLK and VATCode_VATCodeLK follow this same
      ' chain before searching their lookup lists.
      Return Me.ParentCollection.ParentRecordCardViewModel
    End Get
  End Property

  ''' <summary>
  ''' Gets a reference to the parent container if we exist in a container
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      'return the container viewmodel if we are in a container, else nothing
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      End If
      Return Me.ParentCollection.ParentContainerViewModel
    End Get
  End Property


#End Region

#Region " Construction "
  ''' <summary>
  ''' ParentCollection is assigned first for two reasons. Its setter wires the base
  ''' ParentListCollection, and the Attach branch adds the item to ParentCollection.vmList, which
  ''' needs a non-Nothing collection when Attach is True. An item built with Attach False is not in
  ''' that list and flags only itself when edited. Initialisation runs after list membership is
  ''' settled.
  ''' </summary>
  Public Sub New(ParentCollection As EventExtraViewModelCollection, Attach As Boolean)
    Me.ParentCollection = ParentCollection

    'if this is not the add new item placeholder then add this item to the collection
    Me.Attached = Attach
    If Attach Then
      Me.ParentCollection.vmList.Add(Me)
    End If

    ViewModelInitialisation()
  End Sub

  ''' <summary>
  ''' Resets the tab index to the first tab and sets the item-type text. Menus and toolbars are
  ''' defined only outside design mode, so design surfaces such as EventExtraViewModel_DesignMode
  ''' can construct instances without that setup.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    Me.SelectedTabIndex = 0

    Me.ItemTypeDsc = "EventExtras"

    If Not Bootstrapper.isDesignMode Then
      ' Define our menus and toolbars
      Me.DefineMenuToolBar()
    End If
  End Sub

  ''' <summary>
  ''' Empty override, so the call GetItem makes after each successful fetch does nothing for this
  ''' type.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub

  ''' <summary>
  ''' Supplies the lookup view model that LKEventExtraViewModel casts back to. It starts with a
  ''' newly constructed LKEventExtraModel rather than Nothing.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Me.LKViewModel = New LKEventExtraViewModel With {.LKEventExtraModel = New LKEventExtraModel}
  End Sub

#Region " EventID Lookup Properties "
#Region " _EventLK "
  ''' <summary>
  ''' Local event lookup list. It is read only when the item has no ParentCollection; items in a
  ''' collection share the collection's list.
  ''' </summary>
  Dim m_EventLK As List(Of LKEventViewModel)
  ''' <summary>
  ''' Event lookup list. The getter returns the parent collection's list whenever a parent exists,
  ''' so a write to m_EventLK is visible only for a standalone item. On a real change the setter
  ''' raises a notice named Event.
  ''' </summary>
  Public Property EventLK() As List(Of LKEventViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.EventLK 'get from the Parent Viewmodel List
      Return m_EventLK
    End Get
    Set(value As List(Of LKEventViewModel))
      If MyBase.ChangePropertyValue(m_EventLK, value) Then
        RaisePropertyChanged("Event")
      End If
    End Set
  End Property

  ''' <summary>
  ''' List offered for selection. GetAvailableLK may supply a filtered sequence, which is copied
  ''' into a new list. If it returns Nothing, the result is the non-archived entries of EventLK, or
  ''' Nothing when EventLK is Nothing. Example: with four entries in EventLK, one of them archived,
  ''' and no hook result, the list has three entries. Each read builds a new list.
  ''' </summary>
  Public ReadOnly Property AvailableEventLK() As List(Of LKEventViewModel)
    Get
      Dim filteredList = GetAvailableLK(Of LKEventViewModel)()
      If filteredList IsNot Nothing Then Return filteredList.ToList
      If EventLK Is Nothing Then Return Nothing
      Return EventLK.Where(Function(x) x.Archive = False).ToList
    End Get
  End Property
#End Region

#Region " _LedgerCodeLK "
  Dim m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
  ''' <summary>
  ''' Ledger-code lookup list with the same parent-first rule as EventLK. A real change raises a
  ''' notice for LedgerCode.
  ''' </summary>
  Public Property LedgerCodeLK() As List(Of LKLedgerCodeViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.LedgerCodeLK 'get from the Parent Viewmodel List
      Return m_LedgerCodeLK
    End Get
    Set(value As List(Of LKLedgerCodeViewModel))
      If MyBase.ChangePropertyValue(m_LedgerCodeLK, value) Then
        RaisePropertyChanged(NameOf(LedgerCode))
      End If
    End Set
  End Property

  ''' <summary>
  ''' Filtered ledger list built the same way as AvailableEventLK: the hook result if there is one,
  ''' else the non-archived entries, else Nothing.
  ''' </summary>
  Public ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
    Get
      Dim filteredList = GetAvailableLK(Of LKLedgerCodeViewModel)()
      If filteredList IsNot Nothing Then Return filteredList.ToList
      If LedgerCodeLK Is Nothing Then Return Nothing
      Return LedgerCodeLK.Where(Function(x) x.Archive = False).ToList
    End Get
  End Property
#End Region

#Region " _VATCodeLK "
  Dim m_VATCodeLK As List(Of LKVATCodeViewModel)
  ''' <summary>
  ''' VAT-code lookup list with the same parent-first rule. A real change raises a notice for
  ''' VATCode.
  ''' </summary>
  Public Property VATCodeLK() As List(Of LKVATCodeViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.VATCodeLK 'get from the Parent Viewmodel List
      Return m_VATCodeLK
    End Get
    Set(value As List(Of LKVATCodeViewModel))
      If MyBase.ChangePropertyValue(m_VATCodeLK, value) Then
        RaisePropertyChanged(NameOf(VATCode))
      End If
    End Set
  End Property

  ''' <summary>
  ''' VATCode_IsChecked takes the first entry of this list as the default code, so the order of this
  ''' list decides which code a ticked box selects.
  ''' </summary>
  Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
    Get
      Dim filteredList = GetAvailableLK(Of LKVATCodeViewModel)()
      If filteredList IsNot Nothing Then Return filteredList.ToList
      If VATCodeLK Is Nothing Then Return Nothing
      Return VATCodeLK.Where(Function(x) x.Archive = False).ToList
    End Get
  End Property
#End Region

#End Region

#Region " Lookup EventID "

#Region " EventID pf_EventLK Selected lookupItem "
  ''' <summary>
  ''' Cache of the event lookup row that matches EventID. It is checked against EventID on every
  ''' read and replaced when the two differ, so a change to EventID needs no explicit invalidation.
  ''' </summary>
  Dim m_EventID_EventLK As LKEventViewModel

  ''' <summary>
  ''' Resolves EventID to its lookup row. If the collection's parent record card is exactly an
  ''' EventViewModel, that card's own lookup row is returned without comparing IDs; GetType Is means
  ''' a subclass does not match. Otherwise the result is Nothing when no lookup list exists. With a
  ''' list, the cached row is reused while its ID equals EventID, and a linear search replaces it
  ''' when not.
  ''' </summary>
  Public Property EventID_EventLK() As LKEventViewModel
    Get
      'lookup the correct entry in the linked viewmodel collection
      'bypass for runtime error with the db where the FK has not been instantiated
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(EventViewModel) Then
        Return CType(ParentCollection.ParentRecordCardViewModel, EventViewModel).LKEventViewModel
      End If
      If ParentCollection IsNot Nothing Then
        If ParentCollection.EventLK Is Nothing Then
          Return Nothing
        End If
      Else
        If EventLK Is Nothing Then
          Return Nothing
        End If
      End If

      ' On a miss the field is cleared before the search, so a failed search yields Nothing rather
      ' than the stale row. Example: the cache holds ID A, EventID is now B, and B sits third in
      ' the list. The loop stops at B and B is returned; if B is absent, the result is Nothing.
      If m_EventID_EventLK Is Nothing OrElse m_EventID_EventLK.ID <> EventID Then  'check if we already have this value
        m_EventID_EventLK = Nothing
        If ParentCollection IsNot Nothing Then
          For Each item In ParentCollection.EventLK
            If item.ID = EventID Then
              m_EventID_EventLK = item
              Exit For
            End If
          Next
        Else
          For Each item In EventLK
            If item.ID = EventID Then
              m_EventID_EventLK = item
              Exit For
            End If
          Next
        End If
      End If
      Return m_EventID_EventLK
    End Get
    Set(value As LKEventViewModel)
      ' Selecting a row writes its ID back to EventID only when they differ, and that runs the
      ' full EventID setter sequence. Assigning Nothing empties the cache but leaves EventID
      ' unchanged, so the getter searches again on its next read. The extra modified flag goes to
      ' the collection when the item is attached, and to the item otherwise.
      m_EventID_EventLK = value
      If (m_EventID_EventLK IsNot Nothing) AndAlso EventID <> m_EventID_EventLK.ID Then
        EventID = m_EventID_EventLK.ID
        If Me.Attached Then ParentCollection.Modified = True Else Me.Modified = True
      End If
    End Set
  End Property
#End Region
  ''' <summary>
  ''' Display name of the linked event, or Nothing when EventID does not resolve. Each read repeats
  ''' the EventID_EventLK resolution, which is cheap while the cache still matches.
  ''' </summary>
  Public ReadOnly Property EventID_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.DisplayName
    End Get
  End Property

#Region " Lookup Display Properties "

  ''' <summary>
  ''' The EventID_ properties in this region are read-only mirrors of the linked event row, so the
  ''' only way to change them is to change EventID. Each returns a fixed value in design mode and a
  ''' default when EventID_EventLK is Nothing. For value types, Nothing converts to that type's
  ''' default.
  ''' </summary>
  <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
  Public ReadOnly Property EventID_EventDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EventDsc Value)"
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.EventDsc
    End Get
  End Property
  Public ReadOnly Property EventID_EventDsc_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_EventDsc", label) Then
        label = GetTextString("EventDsc", "Event")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_EventDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_EventDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_EventDsc = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Centre key of the linked event. As a non-nullable Guid, it is shown under Normal in every view
  ''' mode.
  ''' </summary>
  <VSEditor("tblEvent", "CentreID")>
  Public ReadOnly Property EventID_CentreID As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.CentreID
    End Get
  End Property
  Public ReadOnly Property EventID_CentreID_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_CentreID", label) Then
        label = GetTextString("CentreID", "Centre ID")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_CentreID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_CentreID")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Venue text of the linked event. It is hidden in ViewSingle when empty or when no event
  ''' resolves.
  ''' </summary>
  <VSEditor("tblEvent", "VenueDsc", MaxLength:=255)>
  Public ReadOnly Property EventID_VenueDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(VenueDsc Value)"
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.VenueDsc
    End Get
  End Property
  Public ReadOnly Property EventID_VenueDsc_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_VenueDsc", label) Then
        label = GetTextString("VenueDsc", "Venue")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_VenueDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_VenueDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_VenueDsc = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Nullable key. In ViewSingle it is hidden both when the event has no venue room and when no
  ''' event resolves, since both cases give a Nullable without a value.
  ''' </summary>
  <VSEditor("tblEvent", "VenueRoom")>
  Public ReadOnly Property EventID_VenueRoom As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.VenueRoom
    End Get
  End Property
  Public ReadOnly Property EventID_VenueRoom_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_VenueRoom", label) Then
        label = GetTextString("VenueRoom", "Venue Room")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_VenueRoom_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_VenueRoom")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If Not EventID_VenueRoom.HasValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Date columns return Date.MinValue rather than Nothing when no event resolves, and their
  ''' _Visible properties treat MinValue as empty in ViewSingle.
  ''' </summary>
  <VSEditor("tblEvent", "StartDate")>
  Public ReadOnly Property EventID_StartDate As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      If EventID_EventLK Is Nothing Then Return Date.MinValue
      Return EventID_EventLK.StartDate
    End Get
  End Property
  ''' <summary>
  ''' Formats with dd-MMM-yy under the current UI culture: a two-digit day, the culture's
  ''' abbreviated month name and a two-digit year. The currency properties use the current culture,
  ''' but the dates pass the UI culture explicitly, so the month name follows the UI language. When
  ''' no event resolves, Date.MinValue is formatted rather than a blank.
  ''' </summary>
  Public ReadOnly Property EventID_StartDate_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventID_StartDate), formatted) Then
        formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_StartDate)
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property EventID_StartDate_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_StartDate", label) Then
        label = GetTextString("StartDate", "Start Date")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              ' Date.MinValue stands for no resolved event here, so a single-record view omits the
              ' date in that case.
              If EventID_StartDate = Date.MinValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "EndDate")>
  Public ReadOnly Property EventID_EndDate As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      If EventID_EventLK Is Nothing Then Return Date.MinValue
      Return EventID_EventLK.EndDate
    End Get
  End Property
  ''' <summary>
  ''' Same UI-culture dd-MMM-yy formatting as EventID_StartDate_Formatted.
  ''' </summary>
  Public ReadOnly Property EventID_EndDate_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventID_EndDate), formatted) Then
        formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_EndDate)
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property EventID_EndDate_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_EndDate", label) Then
        label = GetTextString("EndDate", "End Date")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_EndDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_EndDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_EndDate = Date.MinValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "Frequency", MaxLength:=1)>
  Public ReadOnly Property EventID_Frequency As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "B"
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.Frequency
    End Get
  End Property
  ''' <summary>
  ''' Maps the single-letter frequency code to a word: B, D, M, T and W each have a name, and any
  ''' other code gives an empty string. Nothing is handled before the Select Case and also gives an
  ''' empty string. Example: code M gives Monthly, and code X gives an empty string.
  ''' </summary>
  Public ReadOnly Property EventID_Frequency_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventID_Frequency), formatted) Then
        If EventID_Frequency Is Nothing Then
          formatted = ""
        Else
          Select Case EventID_Frequency
            Case "B"
              formatted = "BiWeekly"
            Case "D"
              formatted = "Daily"
            Case "M"
              formatted = "Monthly"
            Case "T"
              formatted = "Termly"
            Case "W"
              formatted = "Weekly"
            Case Else
              formatted = ""
          End Select
        End If
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property EventID_Frequency_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_Frequency", label) Then
        label = GetTextString("Frequency", "Frequency")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_Frequency_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Frequency")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              ' Tests the raw code, not the mapped text. A code outside the mapping still leaves
              ' the field visible in ViewSingle, with empty formatted text.
              If EventID_Frequency = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Long description text from the linked event. It is hidden in ViewSingle when empty or
  ''' unresolved.
  ''' </summary>
  <VSEditor("tblEvent", "FullDsc", MaxLength:=10000)>
  Public ReadOnly Property EventID_FullDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FullDsc Value)"
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.FullDsc
    End Get
  End Property
  Public ReadOnly Property EventID_FullDsc_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_FullDsc", label) Then
        label = GetTextString("FullDsc", "Full")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_FullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_FullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_FullDsc = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "Audience", MaxLength:=10000)>
  Public ReadOnly Property EventID_Audience As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Audience Value)"
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.Audience
    End Get
  End Property
  Public ReadOnly Property EventID_Audience_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_Audience", label) Then
        label = GetTextString("Audience", "Audience")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_Audience_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Audience")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_Audience = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Nullable key hidden in ViewSingle when it has no value, like EventID_VenueRoom.
  ''' </summary>
  <VSEditor("tblEvent", "ActivitySection")>
  Public ReadOnly Property EventID_ActivitySection As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.ActivitySection
    End Get
  End Property
  Public ReadOnly Property EventID_ActivitySection_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_ActivitySection", label) Then
        label = GetTextString("ActivitySection", "Activity Section")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_ActivitySection_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ActivitySection")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If Not EventID_ActivitySection.HasValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "ActivityLevel")>
  Public ReadOnly Property EventID_ActivityLevel As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.ActivityLevel
    End Get
  End Property
  Public ReadOnly Property EventID_ActivityLevel_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_ActivityLevel", label) Then
        label = GetTextString("ActivityLevel", "Activity Level")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_ActivityLevel_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ActivityLevel")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If Not EventID_ActivityLevel.HasValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "EventCode", MaxLength:=30)>
  Public ReadOnly Property EventID_EventCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EventCode Value)"
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.EventCode
    End Get
  End Property
  Public ReadOnly Property EventID_EventCode_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_EventCode", label) Then
        label = GetTextString("EventCode", "Event Code")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_EventCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_EventCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_EventCode = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "MinimumRequirements", MaxLength:=10000)>
  Public ReadOnly Property EventID_MinimumRequirements As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(MinimumRequirements Value)"
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.MinimumRequirements
    End Get
  End Property
  Public ReadOnly Property EventID_MinimumRequirements_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_MinimumRequirements", label) Then
        label = GetTextString("MinimumRequirements", "Minimum Requirements")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_MinimumRequirements_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_MinimumRequirements")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_MinimumRequirements = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "Instructions", MaxLength:=10000)>
  Public ReadOnly Property EventID_Instructions As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Instructions Value)"
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.Instructions
    End Get
  End Property
  Public ReadOnly Property EventID_Instructions_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_Instructions", label) Then
        label = GetTextString("Instructions", "Instructions")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_Instructions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Instructions")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_Instructions = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Byte columns return an explicit 0 when no event resolves. Under Normal, AgeFrom and AgeTo stay
  ''' visible in every view mode, so a zero age still shows in a single-record view.
  ''' </summary>
  <VSEditor("tblEvent", "AgeFrom")>
  Public ReadOnly Property EventID_AgeFrom As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If EventID_EventLK Is Nothing Then Return 0
      Return EventID_EventLK.AgeFrom
    End Get
  End Property
  Public ReadOnly Property EventID_AgeFrom_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_AgeFrom", label) Then
        label = GetTextString("AgeFrom", "Age From")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_AgeFrom_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_AgeFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "AgeTo")>
  Public ReadOnly Property EventID_AgeTo As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If EventID_EventLK Is Nothing Then Return 0
      Return EventID_EventLK.AgeTo
    End Get
  End Property
  Public ReadOnly Property EventID_AgeTo_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_AgeTo", label) Then
        label = GetTextString("AgeTo", "Age To")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_AgeTo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_AgeTo")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "ServiceType")>
  Public ReadOnly Property EventID_ServiceType As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.ServiceType
    End Get
  End Property
  Public ReadOnly Property EventID_ServiceType_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_ServiceType", label) Then
        label = GetTextString("ServiceType", "Service Type")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The money columns of the linked event (Cost, Deposit and LeadDelegateCost) return 0 when no
  ''' event resolves. They format with the currency specifier like EventExtraFee_Formatted, and they
  ''' are hidden in ViewSingle when 0.
  ''' </summary>
  <VSEditor("tblEvent", "Cost")>
  Public ReadOnly Property EventID_Cost As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.Cost
    End Get
  End Property
  Public ReadOnly Property EventID_Cost_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventID_Cost), formatted) Then
        formatted = String.Format("{0:c}", EventID_Cost)
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property EventID_Cost_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_Cost", label) Then
        label = GetTextString("Cost", "Cost")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_Cost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Cost")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_Cost = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "Deposit")>
  Public ReadOnly Property EventID_Deposit As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.Deposit
    End Get
  End Property
  Public ReadOnly Property EventID_Deposit_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventID_Deposit), formatted) Then
        formatted = String.Format("{0:c}", EventID_Deposit)
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property EventID_Deposit_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_Deposit", label) Then
        label = GetTextString("Deposit", "Deposit")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_Deposit_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Deposit")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_Deposit = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "LeadDelegateCost")>
  Public ReadOnly Property EventID_LeadDelegateCost As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.LeadDelegateCost
    End Get
  End Property
  Public ReadOnly Property EventID_LeadDelegateCost_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventID_LeadDelegateCost), formatted) Then
        formatted = String.Format("{0:c}", EventID_LeadDelegateCost)
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property EventID_LeadDelegateCost_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_LeadDelegateCost", label) Then
        label = GetTextString("LeadDelegateCost", "Lead Delegate Cost")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_LeadDelegateCost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_LeadDelegateCost")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_LeadDelegateCost = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "AdditionalInformationForm")>
  Public ReadOnly Property EventID_AdditionalInformationForm As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.AdditionalInformationForm
    End Get
  End Property
  Public ReadOnly Property EventID_AdditionalInformationForm_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_AdditionalInformationForm", label) Then
        label = GetTextString("AdditionalInformationForm", "Additional Information Form")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_AdditionalInformationForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If Not EventID_AdditionalInformationForm.HasValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The event's own capacity, distinct from this extra's Capacity field. Both are hidden at 0 in a
  ''' single-record view.
  ''' </summary>
  <VSEditor("tblEvent", "Capacity")>
  Public ReadOnly Property EventID_Capacity As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If EventID_EventLK Is Nothing Then Return 0
      Return EventID_EventLK.Capacity
    End Get
  End Property
  Public ReadOnly Property EventID_Capacity_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_Capacity", label) Then
        label = GetTextString("Capacity", "Capacity")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_Capacity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Capacity")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_Capacity = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Integer threshold of the linked event, 0 when unresolved and hidden in ViewSingle at 0.
  ''' </summary>
  <VSEditor("tblEvent", "Threshold")>
  Public ReadOnly Property EventID_Threshold As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If EventID_EventLK Is Nothing Then Return 0
      Return EventID_EventLK.Threshold
    End Get
  End Property
  Public ReadOnly Property EventID_Threshold_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_Threshold", label) Then
        label = GetTextString("Threshold", "Threshold")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_Threshold_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Threshold")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_Threshold = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Byte option code. It reads 2 in design mode, which the formatter below renders as Allow.
  ''' </summary>
  <VSEditor("tblEvent", "OverCapacityOption")>
  Public ReadOnly Property EventID_OverCapacityOption As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 2
      End If
      If EventID_EventLK Is Nothing Then Return 0
      Return EventID_EventLK.OverCapacityOption
    End Get
  End Property
  ''' <summary>
  ''' Only codes 2 and 3 have text. The value 0, which an unresolved event gives, and every other
  ''' code format as an empty string. The field itself remains visible under Normal even then,
  ''' because its ViewSingle branch has no test.
  ''' </summary>
  Public ReadOnly Property EventID_OverCapacityOption_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventID_OverCapacityOption), formatted) Then
        Select Case EventID_OverCapacityOption
          Case 2
            formatted = "Allow"
          Case 3
            formatted = "Add to waiting list"
          Case Else
            formatted = ""
        End Select
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property EventID_OverCapacityOption_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_OverCapacityOption", label) Then
        label = GetTextString("OverCapacityOption", "Over Capacity Option")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_OverCapacityOption_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_OverCapacityOption")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "LedgerCode")>
  Public ReadOnly Property EventID_LedgerCode As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.LedgerCode
    End Get
  End Property
  Public ReadOnly Property EventID_LedgerCode_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_LedgerCode", label) Then
        label = GetTextString("LedgerCode", "Ledger Code")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Single-letter status code. It reads C in design mode, which the formatter below renders as
  ''' Cancelled.
  ''' </summary>
  <VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
  Public ReadOnly Property EventID_EventStatus As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "C"
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.EventStatus
    End Get
  End Property
  ''' <summary>
  ''' Maps C, L and P to Cancelled, Live and Pending, and any other code or Nothing yields an empty
  ''' string. EventID_EventStatus_Visible hides the field in ViewSingle only when the raw code is
  ''' empty, not when the mapping gives no text.
  ''' </summary>
  Public ReadOnly Property EventID_EventStatus_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventID_EventStatus), formatted) Then
        If EventID_EventStatus Is Nothing Then
          formatted = ""
        Else
          Select Case EventID_EventStatus
            Case "C"
              formatted = "Cancelled"
            Case "L"
              formatted = "Live"
            Case "P"
              formatted = "Pending"
            Case Else
              formatted = ""
          End Select
        End If
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property EventID_EventStatus_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_EventStatus", label) Then
        label = GetTextString("EventStatus", "Event Status")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_EventStatus_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_EventStatus")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_EventStatus = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Nullable key hidden in ViewSingle when absent. Both a live event without a reason and an
  ''' unresolved event read as no value.
  ''' </summary>
  <VSEditor("tblEvent", "ActivityCancelReason")>
  Public ReadOnly Property EventID_ActivityCancelReason As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.ActivityCancelReason
    End Get
  End Property
  Public ReadOnly Property EventID_ActivityCancelReason_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_ActivityCancelReason", label) Then
        label = GetTextString("ActivityCancelReason", "Activity Cancel Reason")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_ActivityCancelReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ActivityCancelReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If Not EventID_ActivityCancelReason.HasValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "CreatedBy")>
  Public ReadOnly Property EventID_CreatedBy As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.CreatedBy
    End Get
  End Property
  Public ReadOnly Property EventID_CreatedBy_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_CreatedBy", label) Then
        label = GetTextString("CreatedBy", "Created By")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_CreatedBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_CreatedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If Not EventID_CreatedBy.HasValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "ApprovedBy")>
  Public ReadOnly Property EventID_ApprovedBy As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.ApprovedBy
    End Get
  End Property
  Public ReadOnly Property EventID_ApprovedBy_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_ApprovedBy", label) Then
        label = GetTextString("ApprovedBy", "Approved By")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_ApprovedBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ApprovedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If Not EventID_ApprovedBy.HasValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The linked event's VAT code is a non-nullable Guid and is independent of this extra's optional
  ''' VATCode. Nothing in this class copies one into the other.
  ''' </summary>
  <VSEditor("tblEvent", "VATCode")>
  Public ReadOnly Property EventID_VATCode As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.VATCode
    End Get
  End Property
  Public ReadOnly Property EventID_VATCode_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_VATCode", label) Then
        label = GetTextString("VATCode", "VATCode")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_VATCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean columns return False both in design mode and when no event resolves, so a False here
  ''' does not tell an unresolved event from a false flag. They are shown under Normal in every view
  ''' mode.
  ''' </summary>
  <VSEditor("tblEvent", "ApplicantsRequireApproval")>
  Public ReadOnly Property EventID_ApplicantsRequireApproval As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      If EventID_EventLK Is Nothing Then Return False
      Return EventID_EventLK.ApplicantsRequireApproval
    End Get
  End Property
  Public ReadOnly Property EventID_ApplicantsRequireApproval_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_ApplicantsRequireApproval", label) Then
        label = GetTextString("ApplicantsRequireApproval", "Applicants Require Approval")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_ApplicantsRequireApproval_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ApplicantsRequireApproval")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "EvidenceRequired")>
  Public ReadOnly Property EventID_EvidenceRequired As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      If EventID_EventLK Is Nothing Then Return False
      Return EventID_EventLK.EvidenceRequired
    End Get
  End Property
  Public ReadOnly Property EventID_EvidenceRequired_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_EvidenceRequired", label) Then
        label = GetTextString("EvidenceRequired", "Evidence Required")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_EvidenceRequired_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_EvidenceRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "EvidenceDsc", MaxLength:=10000)>
  Public ReadOnly Property EventID_EvidenceDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EvidenceDsc Value)"
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.EvidenceDsc
    End Get
  End Property
  Public ReadOnly Property EventID_EvidenceDsc_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_EvidenceDsc", label) Then
        label = GetTextString("EvidenceDsc", "Evidence")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_EvidenceDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_EvidenceDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_EvidenceDsc = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "PrimaryTeacherID")>
  Public ReadOnly Property EventID_PrimaryTeacherID As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If EventID_EventLK Is Nothing Then Return Nothing
      Return EventID_EventLK.PrimaryTeacherID
    End Get
  End Property
  Public ReadOnly Property EventID_PrimaryTeacherID_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_PrimaryTeacherID", label) Then
        label = GetTextString("PrimaryTeacherID", "Primary Teacher ID")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_PrimaryTeacherID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_PrimaryTeacherID")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If Not EventID_PrimaryTeacherID.HasValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same MinValue rule and UI-culture dd-MMM-yy formatting as EventID_StartDate.
  ''' </summary>
  <VSEditor("tblEvent", "OpenDate")>
  Public ReadOnly Property EventID_OpenDate As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      If EventID_EventLK Is Nothing Then Return Date.MinValue
      Return EventID_EventLK.OpenDate
    End Get
  End Property
  Public ReadOnly Property EventID_OpenDate_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventID_OpenDate), formatted) Then
        formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_OpenDate)
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property EventID_OpenDate_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_OpenDate", label) Then
        label = GetTextString("OpenDate", "Open Date")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_OpenDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_OpenDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_OpenDate = Date.MinValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same MinValue rule and formatting as EventID_OpenDate.
  ''' </summary>
  <VSEditor("tblEvent", "CloseDate")>
  Public ReadOnly Property EventID_CloseDate As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      If EventID_EventLK Is Nothing Then Return Date.MinValue
      Return EventID_EventLK.CloseDate
    End Get
  End Property
  Public ReadOnly Property EventID_CloseDate_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventID_CloseDate), formatted) Then
        formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_CloseDate)
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property EventID_CloseDate_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_CloseDate", label) Then
        label = GetTextString("CloseDate", "Close Date")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_CloseDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_CloseDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_CloseDate = Date.MinValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "OfferInstallments")>
  Public ReadOnly Property EventID_OfferInstallments As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      If EventID_EventLK Is Nothing Then Return False
      Return EventID_EventLK.OfferInstallments
    End Get
  End Property
  Public ReadOnly Property EventID_OfferInstallments_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_OfferInstallments", label) Then
        label = GetTextString("OfferInstallments", "Offer Installments")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_OfferInstallments_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_OfferInstallments")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same MinValue rule and formatting as the other event dates.
  ''' </summary>
  <VSEditor("tblEvent", "PaymentDueBy")>
  Public ReadOnly Property EventID_PaymentDueBy As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      If EventID_EventLK Is Nothing Then Return Date.MinValue
      Return EventID_EventLK.PaymentDueBy
    End Get
  End Property
  Public ReadOnly Property EventID_PaymentDueBy_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue(NameOf(EventID_PaymentDueBy), formatted) Then
        formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_PaymentDueBy)
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property EventID_PaymentDueBy_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_PaymentDueBy", label) Then
        label = GetTextString("PaymentDueBy", "Payment Due By")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_PaymentDueBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_PaymentDueBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If EventID_PaymentDueBy = Date.MinValue Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "RequestExperience")>
  Public ReadOnly Property EventID_RequestExperience As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      If EventID_EventLK Is Nothing Then Return False
      Return EventID_EventLK.RequestExperience
    End Get
  End Property
  Public ReadOnly Property EventID_RequestExperience_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_RequestExperience", label) Then
        label = GetTextString("RequestExperience", "Request Experience")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_RequestExperience_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_RequestExperience")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "RequestReason")>
  Public ReadOnly Property EventID_RequestReason As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      If EventID_EventLK Is Nothing Then Return False
      Return EventID_EventLK.RequestReason
    End Get
  End Property
  Public ReadOnly Property EventID_RequestReason_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_RequestReason", label) Then
        label = GetTextString("RequestReason", "Request Reason")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_RequestReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_RequestReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "ImageExists")>
  Public ReadOnly Property EventID_ImageExists As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      If EventID_EventLK Is Nothing Then Return False
      Return EventID_EventLK.ImageExists
    End Get
  End Property
  Public ReadOnly Property EventID_ImageExists_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_ImageExists", label) Then
        label = GetTextString("ImageExists", "Image Exists")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_ImageExists_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ImageExists")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Archived events are left out of AvailableEventLK, but resolution searches EventLK itself. An
  ''' archived event that is already linked still resolves, so this flag can read True for the
  ''' current link.
  ''' </summary>
  <VSEditor("tblEvent", "Archive")>
  Public ReadOnly Property EventID_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      If EventID_EventLK Is Nothing Then Return False
      Return EventID_EventLK.Archive
    End Get
  End Property
  Public ReadOnly Property EventID_Archive_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("EventID_Archive", label) Then
        label = GetTextString("Archive", "Archive")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property EventID_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region
#End Region

#Region " Lookup LedgerCode "

#Region " LedgerCode pf_LedgerCodeLK Selected lookupItem "
  ''' <summary>
  ''' Cache for the ledger row that matches LedgerCode. Like the event cache, it is validated
  ''' against the key on each read.
  ''' </summary>
  Dim m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel

  ''' <summary>
  ''' Resolves LedgerCode in the same way as EventID_EventLK. A parent record card that is exactly a
  ''' LedgerCodeViewModel supplies its own lookup row. Otherwise the cached row is reused while its
  ''' ID equals LedgerCode, and a linear search of the collection's list, or the local one, replaces
  ''' it when not.
  ''' </summary>
  Public Property LedgerCode_LedgerCodeLK() As LKLedgerCodeViewModel
    Get
      'lookup the correct entry in the linked viewmodel collection
      'bypass for runtime error with the db where the FK has not been instantiated
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(LedgerCodeViewModel) Then
        Return CType(ParentCollection.ParentRecordCardViewModel, LedgerCodeViewModel).LKLedgerCodeViewModel
      End If
      If ParentCollection IsNot Nothing Then
        If ParentCollection.LedgerCodeLK Is Nothing Then
          Return Nothing
        End If
      Else
        If LedgerCodeLK Is Nothing Then
          Return Nothing
        End If
      End If

      If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> LedgerCode Then  'check if we already have this value
        m_LedgerCode_LedgerCodeLK = Nothing
        If ParentCollection IsNot Nothing Then
          For Each item In ParentCollection.LedgerCodeLK
            If item.ID = LedgerCode Then
              m_LedgerCode_LedgerCodeLK = item
              Exit For
            End If
          Next
        Else
          For Each item In LedgerCodeLK
            If item.ID = LedgerCode Then
              m_LedgerCode_LedgerCodeLK = item
              Exit For
            End If
          Next
        End If
      End If
      Return m_LedgerCode_LedgerCodeLK
    End Get
    Set(value As LKLedgerCodeViewModel)
      ' The write-back works as in the event selector: LedgerCode is set only when the row's ID
      ' differs, and assigning Nothing leaves LedgerCode untouched.
      m_LedgerCode_LedgerCodeLK = value
      If (m_LedgerCode_LedgerCodeLK IsNot Nothing) AndAlso LedgerCode <> m_LedgerCode_LedgerCodeLK.ID Then
        LedgerCode = m_LedgerCode_LedgerCodeLK.ID
        If Me.Attached Then ParentCollection.Modified = True Else Me.Modified = True
      End If
    End Set
  End Property
#End Region
  ''' <summary>
  ''' Display name of the linked ledger code, or Nothing when LedgerCode does not resolve.
  ''' </summary>
  Public ReadOnly Property LedgerCode_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      If LedgerCode_LedgerCodeLK Is Nothing Then Return Nothing
      Return LedgerCode_LedgerCodeLK.DisplayName
    End Get
  End Property

#Region " Lookup Display Properties "

  ''' <summary>
  ''' Description of the linked ledger code, hidden in ViewSingle when empty or unresolved.
  ''' </summary>
  <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
  Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LedgerCodeDsc Value)"
      End If
      If LedgerCode_LedgerCodeLK Is Nothing Then Return Nothing
      Return LedgerCode_LedgerCodeLK.LedgerCodeDsc
    End Get
  End Property
  Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("LedgerCode_LedgerCodeDsc", label) Then
        label = GetTextString("LedgerCodeDsc", "Ledger Code")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If LedgerCode_LedgerCodeDsc = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
  Public ReadOnly Property LedgerCode_LedgerCodeRef As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LedgerCodeRef Value)"
      End If
      If LedgerCode_LedgerCodeLK Is Nothing Then Return Nothing
      Return LedgerCode_LedgerCodeLK.LedgerCodeRef
    End Get
  End Property
  Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("LedgerCode_LedgerCodeRef", label) Then
        label = GetTextString("LedgerCodeRef", "Ledger Code Ref")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If LedgerCode_LedgerCodeRef = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' An archived ledger code that is already linked still resolves, because resolution searches
  ''' LedgerCodeLK rather than AvailableLedgerCodeLK.
  ''' </summary>
  <VSEditor("tblLedgerCode", "Archive")>
  Public ReadOnly Property LedgerCode_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      If LedgerCode_LedgerCodeLK Is Nothing Then Return False
      Return LedgerCode_LedgerCodeLK.Archive
    End Get
  End Property
  Public ReadOnly Property LedgerCode_Archive_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("LedgerCode_Archive", label) Then
        label = GetTextString("Archive", "Archive")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region
#End Region

#Region " Lookup VATCode "

#Region " VATCode pf_VATCodeLK Selected lookupItem "
  ''' <summary>
  ''' Cache for the VAT row that matches VATCode. Like the other caches, it is validated against the
  ''' key on each read.
  ''' </summary>
  Dim m_VATCode_VATCodeLK As LKVATCodeViewModel

  ''' <summary>
  ''' Resolves the optional VATCode. With no VAT code it returns Nothing at once, before the parent
  ''' record card check, so an item inside a VATCodeViewModel card has no selected code until
  ''' VATCode is set. With a value, resolution follows the same steps as the event and ledger
  ''' lookups.
  ''' </summary>
  Public Property VATCode_VATCodeLK() As LKVATCodeViewModel
    Get
      'lookup the correct entry in the linked viewmodel collection
      'bypass for runtime error with the db where the FK has not been instantiated
      If VATCode IsNot Nothing Then
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VATCodeViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, VATCodeViewModel).LKVATCodeViewModel
        End If
        If ParentCollection IsNot Nothing Then
          If ParentCollection.VATCodeLK Is Nothing Then
            Return Nothing
          End If
        Else
          If VATCodeLK Is Nothing Then
            Return Nothing
          End If
        End If

        ' VATCode is known to have a value in this branch, so comparing it with the row ID gives a
        ' definite result.
        If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then  'check if we already have this value
          m_VATCode_VATCodeLK = Nothing
          If ParentCollection IsNot Nothing Then
            For Each item In ParentCollection.VATCodeLK
              If item.ID = VATCode Then
                m_VATCode_VATCodeLK = item
                Exit For
              End If
            Next
          Else
            For Each item In VATCodeLK
              If item.ID = VATCode Then
                m_VATCode_VATCodeLK = item
                Exit For
              End If
            Next
          End If
        End If
        Return m_VATCode_VATCodeLK
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKVATCodeViewModel)
      ' Unlike the other two selectors, this one also writes the ID when VATCode is Nothing;
      ' VATCode_IsChecked relies on that to give a ticked box its first code. Example: with
      ' VATCode Nothing, assigning a row with ID K sets VATCode to K and raises the modified flag.
      ' Assigning the row whose ID already equals VATCode changes only the cache.
      m_VATCode_VATCodeLK = value
      If (m_VATCode_VATCodeLK IsNot Nothing) AndAlso ((VATCode IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID) OrElse VATCode Is Nothing) Then
        VATCode = m_VATCode_VATCodeLK.ID
        If Me.Attached Then ParentCollection.Modified = True Else Me.Modified = True
      End If
    End Set
  End Property
#End Region
  ''' <summary>
  ''' Display name of the linked VAT code, or Nothing when VATCode is unset or does not resolve.
  ''' </summary>
  Public ReadOnly Property VATCode_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      If VATCode_VATCodeLK Is Nothing Then Return Nothing
      Return VATCode_VATCodeLK.DisplayName
    End Get
  End Property

#Region " Lookup Display Properties "

  <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
  Public ReadOnly Property VATCode_VATCodeDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(VATCodeDsc Value)"
      End If
      If VATCode_VATCodeLK Is Nothing Then Return Nothing
      Return VATCode_VATCodeLK.VATCodeDsc
    End Get
  End Property
  Public ReadOnly Property VATCode_VATCodeDsc_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VATCode_VATCodeDsc", label) Then
        label = GetTextString("VATCodeDsc", "VATCode")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If VATCode_VATCodeDsc = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Rate stored as a Single. When no row resolves, Nothing converts to 0, which
  ''' VATCode_VATRate_Visible treats as empty in ViewSingle; a zero rate on a real row is hidden
  ''' there too.
  ''' </summary>
  <VSEditor("tblVATCode", "VATRate")>
  Public ReadOnly Property VATCode_VATRate As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      If VATCode_VATCodeLK Is Nothing Then Return Nothing
      Return VATCode_VATCodeLK.VATRate
    End Get
  End Property
  Public ReadOnly Property VATCode_VATRate_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VATCode_VATRate", label) Then
        label = GetTextString("VATRate", "VATRate")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property VATCode_VATRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              If VATCode_VATRate = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' False when no VAT row resolves and when the row is not archived alike. It is shown under
  ''' Normal in every view mode.
  ''' </summary>
  <VSEditor("tblVATCode", "Archive")>
  Public ReadOnly Property VATCode_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      If VATCode_VATCodeLK Is Nothing Then Return False
      Return VATCode_VATCodeLK.Archive
    End Get
  End Property
  Public ReadOnly Property VATCode_Archive_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VATCode_Archive", label) Then
        label = GetTextString("Archive", "Archive")
      End If
      Return label
    End Get
  End Property
  Public ReadOnly Property VATCode_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.setFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewSingle
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region
#End Region

#Region " Design support for the datanavigator control "
  ''' <summary>
  ''' Builds a fresh instance for design surfaces: a new collection, an item attached to it so that
  ''' it lands in that collection's vmList, and a blank EventExtraModel assigned straight to
  ''' ItemModelBase. Menus and toolbars are skipped only when this runs while isDesignMode is True.
  ''' </summary>
  Public Shared ReadOnly Property EventExtraViewModel_DesignMode As EventExtraViewModel
    Get
      Dim ItemViewModel As New EventExtraViewModel(New EventExtraViewModelCollection, True)
      Dim ItemModel As New EventExtraModel
      ItemViewModel.ItemModelBase = ItemModel
      Return ItemViewModel
    End Get
  End Property
#End Region

#Region " Standard Viewmodel Functions "

  ''' <summary>
  ''' Retrieve the record with the given ID
  ''' </summary>
  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The ID is set first because the parameterless overload fetches by Me.ID.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' Retrieve the record requested
  ''' </summary>
  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Stores the dependants mask, then does nothing unless UpdateRequired says so; the skip path
    ' returns a newly constructed ServerReplyContext. After a successful fetch, the model is
    ' installed, LoadLinkedTables and AfterGetItem run, bindings are notified, and Modified is
    ' cleared.
    Me.IncludeDependantsMask = IncludeDependantsMask
    If UpdateRequired() Then

      ' Only a standalone item loads lookups here, and only once. Inside a collection, EventLK and
      ' the other lists come from ParentCollection.
      If Me.ParentCollection Is Nothing Then
        If Not LookupsLoaded Then
          LookupsLoaded = Await LoadLookups()
        End If
      End If

      BeforeGetItem()

      Dim Proxy As New Tortenix.DataProxy.EventExtraProxy
      Dim ModelReplyContext = Await Proxy.GetEventExtraAsync(Me.ID, False)

      ' A proxy call that succeeds but returns no model is turned into a failure carrying a
      ' not-found error with the ID, so callers need to check only Success. A failed proxy call
      ' leaves the item untouched and passes its reply through.
      If ModelReplyContext.Success Then
        If ModelReplyContext.Model Is Nothing Then
          ModelReplyContext.ResultInformation = ""
          ModelReplyContext.Success = False
          ModelReplyContext.ErrorContext = New ErrorContext(String.Format("EventExtra with ID {0} not found", ID), "", "")
          Return ModelReplyContext.ToServerReplyContext
        Else
          ' The model is installed before LoadLinkedTables and AfterGetItem so both see the loaded
          ' values. From here on, every field getter reads the model rather than the lookup row.
          Me.ItemModel = ModelReplyContext.Model
          LoadLinkedTables()
          AfterGetItem()
          RaisePropertyChanged("")

          ' Cleared last, so the record ends up unmodified even if the steps above set the flag
          ' while it was being installed.
          Me.Modified = False
        End If
      End If
      Return ModelReplyContext.ToServerReplyContext
    End If
    Return New ServerReplyContext
  End Function

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)

    ' Each stage of this save pipeline returns its own context on failure: OKToSave validation,
    ' BeforeUpdateUserCode, the proxy update of ItemModel, then AfterUpdateUserCode. Modified is
    ' cleared and UpdateLKData runs only when all four succeed. Any failure leaves Modified True,
    ' so the changes stay pending.
    Dim SaveContext = Me.OKToSave
    If Not SaveContext.Success Then
      Return SaveContext
    End If
    SaveContext = Await Me.BeforeUpdateUserCode
    If Not SaveContext.Success Then
      Return SaveContext
    End If

    Dim EventExtraProxy As New Tortenix.DataProxy.EventExtraProxy
    ' The proxy reply replaces SaveContext, so a failed update is exactly what Save returns, and
    ' AfterUpdateUserCode does not run.
    SaveContext = Await EventExtraProxy.UpdateEventExtraAsync(Me.ItemModel, False)
    If SaveContext.Success Then
      SaveContext = Await Me.AfterUpdateUserCode

      If SaveContext.Success Then
        'indicate that we have no changes to save
        MyBase.Modified = False
        'update our LK viewmodel to reflect the new model values
        Await UpdateLKData(EventExtraProxy)
      End If

    End If
    Return SaveContext
  End Function

  ''' <summary>
  ''' Mirrors the saved record into the sync table through the same proxy. For an added or modified
  ''' model, the eleven values are copied through this view model's getters, which read ItemModel. A
  ''' deleted model is removed by its EventExtra key, and a model that is neither leaves the sync
  ''' table alone. A field not listed here is not carried into the sync record.
  ''' </summary>
  Public Async Function UpdateLKData(EventExtraProxy As DataProxy.EventExtraProxy) As Task

    If Me.ItemModel.WasAddedOrModified Then
      Dim newSync As New Models.syncEventExtraModel 'create new model from ItemModel
      newSync.EventExtra = EventExtra
      newSync.EventExtraDsc = EventExtraDsc
      newSync.EventExtraInfo = EventExtraInfo
      newSync.EventID = EventID
      newSync.EventExtraTags = EventExtraTags
      newSync.EventExtraFee = EventExtraFee
      newSync.LedgerCode = LedgerCode
      newSync.VATCode = VATCode
      newSync.SelectionGroup = SelectionGroup
      newSync.Capacity = Capacity
      newSync.Position = Position

      'update the value in the synceventextra table
      Await EventExtraProxy.UpdateEventExtraToSyncAsync(True, newSync, False)

    ElseIf Me.ItemModel.WasDeleted Then
      'remove the value from the syncEventExtra table
      Await EventExtraProxy.DeleteEventExtraToSyncAsync(True, Me.EventExtra, False)
    End If

  End Function

#End Region

#Region " Standard LookupLoads "

  ''' <summary>
  ''' Loads the event, ledger-code and VAT-code lookup lists in that order, each through its own
  ''' proxy, and wraps every returned model in its LK view model. A failed reply gives an empty list
  ''' rather than Nothing. The Available properties then return empty lists, and VATCode_IsChecked
  ''' shows its message instead of picking a code.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
      ' If any proxy call or list assignment throws, LookupsLoaded is reset so that a later call
      ' retries all three loads, and the exception is rethrown to the caller.
      Try
          If Not LookupsLoaded Then


              'Retrieve the EventLK list
              LookupsLoaded = True

              ' LookupsLoaded was set to True just before this first await. A second call that
              ' arrives while the loads are in progress therefore skips them instead of starting
              ' duplicates, and on success the flag stays True.
              Dim proxy As New DataProxy.EventProxy
              ' ConfigureAwait(False) lets the rest of the method continue without returning to
              ' the captured context. The list assignments and change notices that follow may run
              ' on a thread-pool thread.
              Dim msg = Await proxy.EventLookupAsync("", False).ConfigureAwait(False)
              Dim vmlist As New List(Of LKEventViewModel)
              If msg.Success Then
                  'load the returned model values into our retriebing list
                  For Each item In msg.ModelList
                      Dim vmEventViewModel As New LKEventViewModel
                      vmEventViewModel.LKEventModel = item
                      vmlist.Add(vmEventViewModel)
                  Next
                  ' The list is stored locally only when there is no parent collection for EventLK
                  ' to read from. GetItem calls LoadLookups only for such standalone items.
                  EventLK = vmlist
              Else
                  EventLK = New List(Of LKEventViewModel) 'create empty list to avoid fail errors
              End If
              ' These notices let bound selectors and display names re-read now that the list
              ' exists. EventID_DisplayName can resolve only after EventLK is filled.
              RaisePropertyChanged(NameOf(AvailableEventLK))
              RaisePropertyChanged("Event_DisplayName")
              RaisePropertyChanged(NameOf(EventID_DisplayName))


              'Retrieve the LedgerCodeLK list
              Dim proxyLedgerCode As New DataProxy.LedgerCodeProxy
              Dim msgLedgerCode = Await proxyLedgerCode.LedgerCodeLookupAsync("", False).ConfigureAwait(False)
              Dim vmlistLedgerCode As New List(Of LKLedgerCodeViewModel)
              If msgLedgerCode.Success Then
                  'load the returned model values into our retriebing list
                  For Each item In msgLedgerCode.ModelList
                      Dim vmLedgerCodeViewModel As New LKLedgerCodeViewModel
                      vmLedgerCodeViewModel.LKLedgerCodeModel = item
                      vmlistLedgerCode.Add(vmLedgerCodeViewModel)
                  Next
                  ' Same wrapping and empty-list fallback for ledger codes. LedgerCode_DisplayName
                  ' is notified once the list is installed.
                  LedgerCodeLK = vmlistLedgerCode
              Else
                  LedgerCodeLK = New List(Of LKLedgerCodeViewModel) 'create empty list to avoid fail errors
              End If
              RaisePropertyChanged(NameOf(AvailableLedgerCodeLK))
              RaisePropertyChanged(NameOf(LedgerCode_DisplayName))
              RaisePropertyChanged(NameOf(LedgerCode_DisplayName))


              'Retrieve the VATCodeLK list
              Dim proxyVATCode As New DataProxy.VATCodeProxy
              Dim msgVATCode = Await proxyVATCode.VATCodeLookupAsync("", False).ConfigureAwait(False)
              Dim vmlistVATCode As New List(Of LKVATCodeViewModel)
              If msgVATCode.Success Then
                  'load the returned model values into our retriebing list
                  For Each item In msgVATCode.ModelList
                      Dim vmVATCodeViewModel As New LKVATCodeViewModel
                      vmVATCodeViewModel.LKVATCodeModel = item
                      vmlistVATCode.Add(vmVATCodeViewModel)
                  Next
                  ' VAT codes load last. AvailableVATCodeLK, which VATCode_IsChecked draws its
                  ' default code from, is notified right after.
                  VATCodeLK = vmlistVATCode
              Else
                  VATCodeLK = New List(Of LKVATCodeViewModel) 'create empty list to avoid fail errors
              End If
              RaisePropertyChanged(NameOf(AvailableVATCodeLK))
              RaisePropertyChanged(NameOf(VATCode_DisplayName))
              RaisePropertyChanged(NameOf(VATCode_DisplayName))

          End If
          ' Reached both after a load and when LookupsLoaded was already True, so GetItem's
          ' assignment keeps the flag True in either case.
          Return True
      Catch ex As Exception
          LookupsLoaded = False
          Throw
      End Try
  End Function
#End Region

#End Region

End Class
