' Presents one study member item row to a UI as a bindable view model. Each stored field of the
' item model gets a getter and setter, plus _Label, _Visible and _ToolTip properties, and the
' money fields also get _Formatted ones; further read-only fields are copied from a linked study
' member record and a linked study item record. The setters write into ItemModel, raise
' PropertyChanged, mark the model, the row and, when attached, the parent collection as modified,
' then pass the old value to PropertyModified, which recalculates GoodsValue, resets VATValue and
' refreshes the totals when Cost or a discount changes. The study member record is fetched in the
' background when a StudyMember_ field is first read and is cached by ID, while the study item
' record is found in a lookup list shared through ParentCollection or loaded by LoadLookups for a
' row with no collection. GetItem loads and swaps in the model and clears Modified, and Save runs
' validation and user hooks around the update call.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' StudyMemberItemViewModel ViewModel
''' </summary>
Public Class StudyMemberItemViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing store for the owning collection. The shared StudyItemLK list, the record card
    ''' references, the sibling study item search and the collection-level Modified flag are all
    ''' reached through it. A row whose collection is Nothing falls back to its own m_StudyItemLK
    ''' list and reports no record card, but its setters still dereference ParentCollection whenever
    ''' Attached is True.
    ''' </summary>
    Private m_ParentCollection As StudyMemberItemViewModelCollection
    Public Property ParentCollection() As StudyMemberItemViewModelCollection
        Get
            ' Returned as stored. ParentRecordCardViewModel, ParentContainerViewModel, StudyItemLK
            ' and StudyItem_StudyItemLK test it for Nothing before use. The setters' Attached
            ' branch and the StudyItemViewModel property use it without a test.
            Return m_ParentCollection
        End Get
        Set(value As StudyMemberItemViewModelCollection)
            ' ParentListCollection is updated too, but only when the value actually changes.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged(NameOf(ParentCollection))
                ' ParentListCollection is the base-class reference to the same collection.
                ' Assigning it here keeps the base list logic and this typed property pointing at
                ' one object, so code that uses either one sees the same owner.
                ParentListCollection = value
            End If
        End Set
    End Property

#Region " Item Properties "
    ''' <summary>
    ''' Typed view over ItemModelBase, the model slot held by the base class. Every stored field
    ''' property in this class reads and writes through this getter, so each access repeats the
    ''' cast, and a wrong model type fails at the first field touched rather than when the model is
    ''' assigned.
    ''' </summary>
    Public Property ItemModel() As StudyMemberItemModel
        Get
            ' CType throws InvalidCastException if ItemModelBase holds a different model type.
            ' Nothing passes through unchanged.
            Return CType(ItemModelBase, StudyMemberItemModel)
        End Get
        Set(value As StudyMemberItemModel)
            ' Stores the model in the base-class slot. No notification is raised here, so GetItem
            ' follows its own assignment with RaisePropertyChanged("") to make bindings re-read
            ' every field from the new model.
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Each VSEditor attribute in this class carries a table name and a field name. The item's own
    ''' fields name tblStudyMemberItem, while the linked fields further down name the table their
    ''' value comes from, such as tblStudyMember, tblStudy or tblContact.
    ''' </summary>
    <VSEditor("tblStudyMemberItem", "StudyMemberItem")> _
    Public Property StudyMemberItem() As Guid
        Get
            ' Design mode is tested before the model, so a designer preview never depends on
            ' ItemModel being loaded. Every getter in this class that reads data follows the same
            ' order.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.StudyMemberItem
            ' With no model this returns the Guid default value, not a null.
            Return Nothing
        End Get
        Set(value As Guid)
            ' The setter reads ItemModel first, so it throws if no model is loaded. The getter
            ' tolerates a missing model; the setter does not.
            Dim OldValue As Guid = ItemModel.StudyMemberItem
            ' The value ChangePropertyValue returns controls only the notification. OldValue was
            ' read on the line before so that PropertyModified can still receive the key as it was
            ' before this assignment.
            If ChangePropertyValue(ItemModel.StudyMemberItem, value, NameOf(StudyMemberItem)) Then
                RaisePropertyChanged(NameOf(StudyMemberItem))
            End If
            ' These steps run whether or not the value changed. Assigning the current value still
            ' marks the model and this row modified and still calls PropertyModified.
            ItemModel.MarkAsModified()
            ' The collection's flag is raised only when this item was attached to its list at
            ' construction.
            If Attached Then ParentCollection.Modified = True
            ' The row's own Modified flag. The setters raise it, GetItem clears it after a load
            ' and Save clears it only after both the server update and AfterUpdateUserCode
            ' succeed.
            Modified = True
            ' PropertyModified receives the value from before the assignment. The override at the
            ' end of the class uses the property name to decide whether to recalculate.
            PropertyModified(NameOf(StudyMemberItem), OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Computed on every read and never cached, so a change made in user code or in the text store
    ''' shows at the next read. No code in this class raises a notification for any _Label property.
    ''' </summary>
    Public ReadOnly Property StudyMemberItem_Label() As String
        Get
            ' Starts empty and is given to UserGetLabelDsc, which may fill it. The text store is
            ' consulted only when that call returns False.
            Dim tmpLabel As String = ""
            ' A label supplied by user code wins. Otherwise the text store is asked for the key,
            ' and the literal is the fallback text.
            If UserGetLabelDsc(NameOf(StudyMemberItem), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("StudyMemberItem", "Study Member Item")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' No code in this class raises a notification for any _Visible property. Its value is re-read
    ''' only when a binding refreshes, for example after the RaisePropertyChanged("") in GetItem.
    ''' </summary>
    Public ReadOnly Property StudyMemberItem_Visible() As Boolean
        Get
            ' User code decides first. NotHandled falls back to the view-mode rules below, and any
            ' other result hides the field.
            Select Case UserCodeCheckVisibility(NameOf(StudyMemberItem))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    ' Every listed mode shows this field. A mode not listed also reaches the
                    ' Return True after the inner Select.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    ' Reached only by a ViewMode that none of the three cases above names, because
                    ' every listed case returns.
                    Return True
                ' Any result other than the three handled values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' User code can supply a tooltip for each property name. The fallback text is built from the
    ''' raw property name and, unlike the label, is not looked up in the text store, so it does not
    ''' follow the caption's wording.
    ''' </summary>
    Public ReadOnly Property StudyMemberItem_ToolTip() As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip(NameOf(StudyMemberItem))
            ' Both "" and Nothing from user code fall back to the generic prompt, because = "" is
            ' true for Nothing in VB.
            If tmpToolTip = "" Then tmpToolTip = "Enter StudyMemberItem"
            Return tmpToolTip
        End Get
    End Property

    ''' <summary>
    ''' Key of the linked study member record. StudyMember_StudyMemberLK compares the ID of its
    ''' cached record with this value to decide whether to start a load, and every StudyMember_
    ''' field below is read through that cached record.
    ''' </summary>
    <VSEditor("tblStudyMemberItem", "StudyMember")> _
    Public Property StudyMember() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.StudyMember
            Return Nothing
        End Get
        Set(value As Guid)
            ' Same sequence as StudyMemberItem: ItemModel must be loaded, and the row is marked
            ' modified even when the value is unchanged.
            Dim OldValue As Guid = ItemModel.StudyMember
            ' No lookup work starts here. The cached record and all StudyMember_ fields stay as
            ' they were until one of them is next read.
            If ChangePropertyValue(ItemModel.StudyMember, value, NameOf(StudyMember)) Then
                RaisePropertyChanged(NameOf(StudyMember))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' StudyMember is not in the recalculation list in PropertyModified, so only the base
            ' handler reacts. StudyMember_DisplayName and the linked fields are notified only
            ' after the background load finishes.
            PropertyModified(NameOf(StudyMember), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property StudyMember_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("StudyMember", "Study Member")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' In every view mode the field is shown unless user code decides otherwise. Unlike the money
    ''' fields and the text fields, the key is not tested against an empty value in View mode.
    ''' </summary>
    Public ReadOnly Property StudyMember_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StudyMember_ToolTip() As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip(NameOf(StudyMember))
            If tmpToolTip = "" Then tmpToolTip = "Enter StudyMember"
            Return tmpToolTip
        End Get
    End Property

    ''' <summary>
    ''' Key of the selected study item. StudyItem_StudyItemLK searches the lookup list for this ID,
    ''' and the StudyItemViewModel property looks for a sibling whose StudyItem has this same value.
    ''' </summary>
    <VSEditor("tblStudyMemberItem", "StudyItem")> _
    Public Property StudyItem() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.StudyItem
            Return Nothing
        End Get
        Set(value As Guid)
            ' Same sequence as StudyMemberItem. Assigning StudyItem_StudyItemLK also comes through
            ' here.
            Dim OldValue As Guid = ItemModel.StudyItem
            ' Changing the key leaves m_StudyItem_StudyItemLK in place. The cache is replaced only
            ' when StudyItem_StudyItemLK is next read and finds that the cached ID no longer
            ' matches.
            If ChangePropertyValue(ItemModel.StudyItem, value, NameOf(StudyItem)) Then
                RaisePropertyChanged(NameOf(StudyItem))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' StudyItem is not in the recalculation list, so choosing another item does not copy
            ' its Cost into this row's Cost or recompute GoodsValue. No notification is raised for
            ' StudyItem_DisplayName or the other StudyItem_ fields either.
            PropertyModified(NameOf(StudyItem), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property StudyItem_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyItem), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("StudyItem", "Study Item")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyItem_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyItem))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StudyItem_ToolTip() As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip(NameOf(StudyItem))
            If tmpToolTip = "" Then tmpToolTip = "Enter StudyItem"
            Return tmpToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 100 is carried on the attribute. The setter itself does not check or trim the
    ''' length.
    ''' </summary>
    <VSEditor("tblStudyMemberItem", "Narrative", MaxLength:=100)> _
    Public Property Narrative() As String
        Get
            ' Design mode returns a bracketed sample text for every string field, so a designer
            ' preview shows where each field sits.
            If Bootstrapper.isDesignMode Then Return "(Narrative Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Narrative
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored entirely: there is no change, no modified flag and no
            ' PropertyModified call. Assign "" to clear the narrative.
            If value IsNot Nothing Then
                ' Only a non-Nothing value reaches this point. OldValue can still be Nothing when
                ' the model's narrative was never set, and it is passed to PropertyModified in
                ' that form.
                Dim OldValue As String = ItemModel.Narrative
                If ChangePropertyValue(ItemModel.Narrative, value, NameOf(Narrative)) Then
                    RaisePropertyChanged(NameOf(Narrative))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Narrative is not in the recalculation list, so this call reaches only the base
                ' handler.
                PropertyModified(NameOf(Narrative), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Narrative_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(Narrative), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("Narrative", "Narrative")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Narrative))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty narrative is hidden. VB's = treats Nothing as
                            ' equal to "", so a missing narrative or a missing model is hidden
                            ' too. The editing modes always show it so a value can be entered.
                            If Narrative = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Narrative_ToolTip() As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip(NameOf(Narrative))
            If tmpToolTip = "" Then tmpToolTip = "Enter Narrative"
            Return tmpToolTip
        End Get
    End Property

    ''' <summary>
    ''' Read again whenever bindings refresh. The Cost setter raises this name each time Cost
    ''' actually changes, so the text keeps pace with the amount. A user-code result is kept in
    ''' tmpTransformed, and the method returns it through the same final line as the default text.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(Cost), tmpTransformed) = False Then
                ' {0:c} formats with the calling thread's CurrentCulture. For example, 1234.5
                ' under a UK culture gives "£1,234.50".
                tmpTransformed = String.Format("{0:c}", Cost)
            End If
            Return tmpTransformed
        End Get
    End Property
    <VSEditor("tblStudyMemberItem", "Cost")> _
    Public Property Cost() As Decimal
        Get
            ' In design mode this returns 1. Cost_Visible therefore shows it in View mode, because
            ' it is not zero, and Cost_Formatted shows one unit in the current currency format.
            If Bootstrapper.isDesignMode Then Return 1
            ' With no model, Nothing converts to 0. Cost_Visible then hides the field in View
            ' mode.
            If ItemModel IsNot Nothing Then Return ItemModel.Cost
            Return Nothing
        End Get
        Set(value As Decimal)
            ' OldValue is taken before ChangePropertyValue runs, so PropertyModified receives the
            ' cost from before the edit. The recalculation itself reads the new Cost through the
            ' getter.
            Dim OldValue As Decimal = ItemModel.Cost
            If ChangePropertyValue(ItemModel.Cost, value, NameOf(Cost)) Then
                RaisePropertyChanged(NameOf(Cost))
                ' The formatted text depends on Cost, so it is announced together with it.
                RaisePropertyChanged(NameOf(Cost_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Cost is in the recalculation list in PropertyModified, so changing Cost also
            ' recomputes GoodsValue.
            PropertyModified(NameOf(Cost), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property Cost_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(Cost), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("Cost", "Cost")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a zero cost is hidden, and so is a missing model, whose
                            ' Cost reads 0. Layout and editing modes always show the field.
                            If Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Cost_ToolTip() As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip(NameOf(Cost))
            If tmpToolTip = "" Then tmpToolTip = "Enter Cost"
            Return tmpToolTip
        End Get
    End Property

    ''' <summary>
    ''' The currency text of Bursary1Amt. The Bursary1Amt setter raises this name whenever the
    ''' amount changes, so the two stay in step.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(Bursary1Amt), tmpTransformed) = False Then
                tmpTransformed = String.Format("{0:c}", Bursary1Amt)
            End If
            Return tmpTransformed
        End Get
    End Property
    <VSEditor("tblStudyMemberItem", "Bursary1Amt")> _
    Public Property Bursary1Amt() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Bursary1Amt
            Return Nothing
        End Get
        Set(value As Decimal)
            ' Example: on a row with Cost 500 and no other discounts, raising Bursary1Amt from 0
            ' to 100 leads PropertyModified to set GoodsValue to 400 and VATValue to 0, and to
            ' raise TotalDiscount and TotalCharge.
            Dim OldValue As Decimal = ItemModel.Bursary1Amt
            If ChangePropertyValue(ItemModel.Bursary1Amt, value, NameOf(Bursary1Amt)) Then
                RaisePropertyChanged(NameOf(Bursary1Amt))
                RaisePropertyChanged(NameOf(Bursary1Amt_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' This call is what recomputes GoodsValue and resets VATValue (see PropertyModified).
            ' It runs even when the amount did not change.
            PropertyModified(NameOf(Bursary1Amt), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property Bursary1Amt_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(Bursary1Amt), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Zero amounts are hidden in View mode only, as for Cost.
                            If Bursary1Amt = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_ToolTip() As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip(NameOf(Bursary1Amt))
            If tmpToolTip = "" Then tmpToolTip = "Enter Bursary1Amt"
            Return tmpToolTip
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(Bursary2Amt), tmpTransformed) = False Then
                tmpTransformed = String.Format("{0:c}", Bursary2Amt)
            End If
            Return tmpTransformed
        End Get
    End Property
    <VSEditor("tblStudyMemberItem", "Bursary2Amt")> _
    Public Property Bursary2Amt() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Bursary2Amt
            Return Nothing
        End Get
        Set(value As Decimal)
            ' Example: with Cost 500 and Bursary1Amt 100, setting Bursary2Amt from 0 to 50 gives
            ' TotalDiscount 150 and GoodsValue 350.
            Dim OldValue As Decimal = ItemModel.Bursary2Amt
            If ChangePropertyValue(ItemModel.Bursary2Amt, value, NameOf(Bursary2Amt)) Then
                RaisePropertyChanged(NameOf(Bursary2Amt))
                RaisePropertyChanged(NameOf(Bursary2Amt_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Like Bursary1Amt, this triggers the GoodsValue recalculation in PropertyModified.
            PropertyModified(NameOf(Bursary2Amt), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property Bursary2Amt_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(Bursary2Amt), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary2Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Bursary2Amt = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_ToolTip() As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip(NameOf(Bursary2Amt))
            If tmpToolTip = "" Then tmpToolTip = "Enter Bursary2Amt"
            Return tmpToolTip
        End Get
    End Property

    <VSEditor("tblStudyMemberItem", "OtherDiscountDsc", MaxLength:=50)> _
    Public Property OtherDiscountDsc() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(OtherDiscountDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.OtherDiscountDsc
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored here as for Narrative. Assign "" to clear the description. The
            ' MaxLength of 50 is not enforced by the setter.
            If value IsNot Nothing Then
                ' The description takes no part in any calculation. PropertyModified passes its
                ' name to the base handler only.
                Dim OldValue As String = ItemModel.OtherDiscountDsc
                If ChangePropertyValue(ItemModel.OtherDiscountDsc, value, NameOf(OtherDiscountDsc)) Then
                    RaisePropertyChanged(NameOf(OtherDiscountDsc))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Unlike OtherDiscount, this name is not in the recalculation list, so editing the
                ' text never changes GoodsValue or VATValue.
                PropertyModified(NameOf(OtherDiscountDsc), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property OtherDiscountDsc_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(OtherDiscountDsc), tmpLabel) = False Then
                ' OtherDiscountDsc and OtherDiscount both default to "Other Discount". The two
                ' captions are the same unless the text store or user code tells them apart.
                tmpLabel = EnsembleViewModel.GetTextString("OtherDiscountDsc", "Other Discount")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property OtherDiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(OtherDiscountDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both Nothing and "" count as empty here.
                            If OtherDiscountDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OtherDiscountDsc_ToolTip() As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip(NameOf(OtherDiscountDsc))
            If tmpToolTip = "" Then tmpToolTip = "Enter OtherDiscountDsc"
            Return tmpToolTip
        End Get
    End Property

    Public ReadOnly Property OtherDiscount_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(OtherDiscount), tmpTransformed) = False Then
                tmpTransformed = String.Format("{0:c}", OtherDiscount)
            End If
            Return tmpTransformed
        End Get
    End Property
    <VSEditor("tblStudyMemberItem", "OtherDiscount")> _
    Public Property OtherDiscount() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.OtherDiscount
            Return Nothing
        End Get
        Set(value As Decimal)
            ' Example: Cost 500 with bursaries of 100 and 50, and OtherDiscount changed from 0 to
            ' 25, gives GoodsValue 325 and TotalCharge 325 once VATValue has been reset to 0.
            Dim OldValue As Decimal = ItemModel.OtherDiscount
            If ChangePropertyValue(ItemModel.OtherDiscount, value, NameOf(OtherDiscount)) Then
                RaisePropertyChanged(NameOf(OtherDiscount))
                RaisePropertyChanged(NameOf(OtherDiscount_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Like the bursary amounts, this triggers the GoodsValue recalculation in
            ' PropertyModified.
            PropertyModified(NameOf(OtherDiscount), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property OtherDiscount_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(OtherDiscount), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("OtherDiscount", "Other Discount")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property OtherDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(OtherDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If OtherDiscount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OtherDiscount_ToolTip() As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip(NameOf(OtherDiscount))
            If tmpToolTip = "" Then tmpToolTip = "Enter OtherDiscount"
            Return tmpToolTip
        End Get
    End Property

    ''' <summary>
    ''' The currency text of GoodsValue. The GoodsValue setter raises this name, and that setter
    ''' also runs when PropertyModified recalculates, so a discount edit refreshes this text as
    ''' well.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(GoodsValue), tmpTransformed) = False Then
                tmpTransformed = String.Format("{0:c}", GoodsValue)
            End If
            Return tmpTransformed
        End Get
    End Property
    ''' <summary>
    ''' Stored on the model and sent with it on Save. It is normally written by PropertyModified as
    ''' Cost minus TotalDiscount rather than typed directly.
    ''' </summary>
    <VSEditor("tblStudyMemberItem", "GoodsValue")> _
    Public Property GoodsValue() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' Read straight from the model, so it shows whatever the last load or recalculation
            ' stored. Nothing recomputes it on read.
            If ItemModel IsNot Nothing Then Return ItemModel.GoodsValue
            Return Nothing
        End Get
        Set(value As Decimal)
            Dim OldValue As Decimal = ItemModel.GoodsValue
            ' The discount recalculation assigns this value through the setter. A direct edit is
            ' overwritten the next time a discount amount changes.
            If ChangePropertyValue(ItemModel.GoodsValue, value, NameOf(GoodsValue)) Then
                RaisePropertyChanged(NameOf(GoodsValue))
                RaisePropertyChanged(NameOf(GoodsValue_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(GoodsValue), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property GoodsValue_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(GoodsValue), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GoodsValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If GoodsValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GoodsValue_ToolTip() As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip(NameOf(GoodsValue))
            If tmpToolTip = "" Then tmpToolTip = "Enter GoodsValue"
            Return tmpToolTip
        End Get
    End Property

    Public ReadOnly Property VATValue_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(VATValue), tmpTransformed) = False Then
                tmpTransformed = String.Format("{0:c}", VATValue)
            End If
            Return tmpTransformed
        End Get
    End Property
    ''' <summary>
    ''' Stored on the model and sent with it on Save. The only value this class itself assigns is
    ''' the 0 written in PropertyModified.
    ''' </summary>
    <VSEditor("tblStudyMemberItem", "VATValue")> _
    Public Property VATValue() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.VATValue
            Return Nothing
        End Get
        Set(value As Decimal)
            Dim OldValue As Decimal = ItemModel.VATValue
            ' Every discount change resets this to 0 through the setter.
            If ChangePropertyValue(ItemModel.VATValue, value, NameOf(VATValue)) Then
                RaisePropertyChanged(NameOf(VATValue))
                RaisePropertyChanged(NameOf(VATValue_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(VATValue), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property VATValue_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(VATValue), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property VATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If VATValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATValue_ToolTip() As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip(NameOf(VATValue))
            If tmpToolTip = "" Then tmpToolTip = "Enter VATValue"
            Return tmpToolTip
        End Get
    End Property

    ''' <summary>
    ''' Read-only, with no notification raised in this class. Each read calls the UserGetFormWidth
    ''' hook, so a hook that changes its answer takes effect the next time the width is read.
    ''' </summary>
    Public ReadOnly Property FormWidth() As Integer
        Get
            ' UserGetFormWidth is called twice. Zero or a negative result falls back to 800.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    ''' <summary>
    ''' As for FormWidth, this is re-evaluated on each read through the UserGetFormHeight hook. The
    ''' hook is called a second time when its first result is positive.
    ''' </summary>
    Public ReadOnly Property FormHeight() As Integer
        Get
            ' Zero or a negative result falls back to 300.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property
#End Region

#Region " Initialise Item View Model "
    ''' <summary>
    ''' The parameter has the same name as the property. The body uses Me. to reach the property,
    ''' which runs the property setter and so also updates ParentListCollection.
    ''' </summary>
    Public Sub New(ParentCollection As StudyMemberItemViewModelCollection, Attach As Boolean)
        ' Assigning through the property also sets ParentListCollection. Attached is set before
        ' the item is added, and only attached items go into vmList. The setters rely on Attached
        ' to decide whether to flag the collection.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        ' A detached item still holds the collection reference. It therefore uses the collection's
        ' StudyItemLK list and record-card links, even though it is not in vmList and its setters
        ' flag only its own Modified.
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ' Initialisation runs for both attached and detached items.
        ViewModelInitialisation()
    End Sub
    ''' <summary>
    ''' Come here wether attached to listView or not
    ''' </summary>
    Private Sub ViewModelInitialisation()
        ' The item always starts on its first tab, whatever tab was selected on an earlier
        ' instance.
        SelectedTabIndex = 0
        ' ItemTypeDsc is set to a fixed text on every construction, whether or not the item is
        ' attached.
        ItemTypeDsc = "StudyMemberItems"
        ' The toolbar is not built in design mode.
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub
#End Region

#Region " Properties "

#Region " Reference to Master classes "
    ''' <summary>
    ''' Passes through to the collection's record card. PropertyModified checks this for Nothing
    ''' before it refreshes the totals on that card, and StudyItem_StudyItemLK checks its exact
    ''' type.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
        Get
            ' An item with no collection has no record card.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' The same pass-through for the containing view model. It is Nothing for a row with no
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property
#End Region

#Region " Linked Properties Lookup Collections "

    ''' <summary>
    ''' No linked tables are loaded for this item. GetItem still calls this hook after assigning the
    ''' model.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' The row's own lookup list. It is used only while ParentCollection is Nothing, and
    ''' LoadLookups fills it through the StudyItemLK setter.
    ''' </summary>
    Private m_StudyItemLK As List(Of LKStudyItemViewModel)
    Public Property StudyItemLK() As List(Of LKStudyItemViewModel)
        Get
            ' Inside a collection, the collection's shared list is used, and the local field
            ' applies only to a standalone item. The setter always writes the local field, which
            ' this getter ignores while ParentCollection is set.
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.StudyItemLK
            Else
                Return m_StudyItemLK
            End If
        End Get
        Set(value As List(Of LKStudyItemViewModel))
            ' The comparison is made against the local field, not against the getter's result.
            ' Assigning a list to a row that has a collection therefore still counts as a change
            ' and raises StudyItem, even though StudyItemLK keeps returning the collection's list.
            If ChangePropertyValue(m_StudyItemLK, value, "") Then
                ' The change is raised for StudyItem, not for StudyItemLK.
                RaisePropertyChanged(NameOf(StudyItem))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Recomputed on each read. LoadLookups raises this name after it replaces the list, which
    ''' prompts bindings to read it again.
    ''' </summary>
    Public ReadOnly Property AvailableStudyItemLK() As List(Of LKStudyItemViewModel)
        Get
            ' A list supplied by GetAvailableLK takes precedence. Otherwise archived entries are
            ' dropped. The result is Nothing when no lookup list is loaded, and each read builds a
            ' new list.
            Dim val = GetAvailableLK(Of LKStudyItemViewModel)()
            If val Is Nothing Then
                If StudyItemLK IsNot Nothing Then
                    ' Example: a lookup list of five entries, two of them with Archive set, yields
                    ' a new list of three. An archived item already chosen on this row is left out
                    ' here, but StudyItem_StudyItemLK still finds it, because that getter searches
                    ' the full list.
                    Return StudyItemLK.Where(Function(x) x.Archive = False).ToList
                Else
                    Return Nothing
                End If
            Else
                ' ToList copies the supplied sequence into a new list on each read, so changes
                ' made to the returned list do not reach the source.
                Return val.ToList
            End If
        End Get
    End Property

#End Region

#Region " Linked Table View Models (in LK condition) "

#Region " Linked Table View Models (in LK condition) "
    ''' <summary>
    ''' Get/Set for linked record for StudyMember - will force load if not already loaded
    ''' </summary>
    Private m_StudyMember_StudyMemberLK As LKStudyMemberViewModel
    ''' <summary>
    ''' The getter may start a background load, and the setter lets a caller pick a record directly.
    ''' Either way, m_StudyMember_StudyMemberLK is the cache that every StudyMember_ field reads
    ''' through.
    ''' </summary>
    Public Property StudyMember_StudyMemberLK() As LKStudyMemberViewModel
        Get
            ' No lookup starts while StudyMember holds its default value. In that case the
            ' property returns whatever is cached, which may be Nothing.
            If StudyMember <> Nothing Then
                ' A load is needed when nothing is cached or the cached record carries a different
                ' ID. For example, after StudyMember is reassigned, the old record stays in the
                ' cache until the new one has loaded.
                If m_StudyMember_StudyMemberLK Is Nothing OrElse m_StudyMember_StudyMemberLK.ID <> StudyMember Then
                    ' The load is not awaited. This read returns the current cache at once, which
                    ' is Nothing or the record for the previous ID. The new record arrives later
                    ' through the PropertyChanged calls in EnsureStudyMember_StudyMemberLKLoaded.
                    ' Nothing marks a load as running, so every read made before it finishes
                    ' starts another lookup. Because the work runs under Task.Run, those
                    ' notifications are raised on a thread-pool thread rather than on the reader's
                    ' thread.
                    Task.Run(Async Function()
                                 Await EnsureStudyMember_StudyMemberLKLoaded()
                             End Function)
                End If
            End If
            ' Callers cannot wait for the load from here. To have the record in place before
            ' reading, await EnsureStudyMember_StudyMemberLKLoaded directly.
            Return m_StudyMember_StudyMemberLK
        End Get
        Set(value As LKStudyMemberViewModel)
            ' Assigning Nothing only clears the cache. StudyMember keeps its value.
            m_StudyMember_StudyMemberLK = value
            ' The ID test uses the record just stored. Assigning a record whose ID already equals
            ' StudyMember only replaces the cache and flags nothing.
            If Not m_StudyMember_StudyMemberLK Is Nothing AndAlso StudyMember <> m_StudyMember_StudyMemberLK.ID Then
                ' This keeps the foreign key in step with the chosen record. The StudyMember
                ' setter also marks the model and this row modified.
                StudyMember = m_StudyMember_StudyMemberLK.ID
                ' An attached row flags the collection and a detached row flags itself. The
                ' StudyMember setter called above has already set this row's own Modified, and the
                ' collection's flag as well when the row is attached.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access to LK record's "display" property value (DisplayName)
    ''' </summary>
    Public ReadOnly Property StudyMember_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Reading through the property may start a background load. Until that load completes,
            ' this returns Nothing.
            Dim LKViewModel = StudyMember_StudyMemberLK
            ' While the record is loading this returns Nothing. A load started by this read
            ' arrives later with a PropertyChanged for StudyMember_DisplayName, which makes
            ' bindings read this property again.
            If LKViewModel Is Nothing Then Return Nothing
            Return LKViewModel.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (Study)
    ''' </summary>
    <VSEditor("tblStudyMember", "Study")> _
    Public ReadOnly Property StudyMember_Study() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Every StudyMember_* field reads through StudyMember_StudyMemberLK. Each read may
            ' start a load, and each field shows its type's default until the record has loaded.
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' After a load, only StudyMember_StudyMemberLK and StudyMember_DisplayName are raised,
            ' not this field's name. A binding on this field re-reads it only when something else
            ' refreshes the view.
            Return LKModel.Study
        End Get
    End Property
    Public ReadOnly Property StudyMember_Study_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_Study), tmpLabel) = False Then
                ' StudyMember_Study and StudyItem_Study share the key "Study", so a text change
                ' applies to both captions.
                tmpLabel = EnsembleViewModel.GetTextString("Study", "Study")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' Like the other non-nullable Guid fields of the linked record, this field is shown in every
    ''' view mode unless user code hides it, even while its record has not loaded.
    ''' </summary>
    Public ReadOnly Property StudyMember_Study_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_Study))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (PupilID)
    ''' </summary>
    <VSEditor("tblStudyMember", "PupilID")> _
    Public ReadOnly Property StudyMember_PupilID() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' The ID is read from the record cached for the current StudyMember. It can belong to
            ' the previous key for a moment after StudyMember changes, until the new load
            ' finishes.
            Return LKModel.PupilID
        End Get
    End Property
    Public ReadOnly Property StudyMember_PupilID_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_PupilID), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_PupilID))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (Debtor)
    ''' </summary>
    <VSEditor("tblStudyMember", "Debtor")> _
    Public ReadOnly Property StudyMember_Debtor() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.Debtor
        End Get
    End Property
    Public ReadOnly Property StudyMember_Debtor_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_Debtor), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (ApplicationRef)
    ''' </summary>
    <VSEditor("tblStudyMember", "ApplicationRef", MaxLength:=20)> _
    Public ReadOnly Property StudyMember_ApplicationRef() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ApplicationRef Value)"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' MaxLength 20 on the attribute describes the source field only. The property is
            ' read-only and applies no limit.
            Return LKModel.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property StudyMember_ApplicationRef_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_ApplicationRef), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_ApplicationRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_ApplicationRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A record that has not loaded gives Nothing, which also counts as
                            ' empty. The field therefore stays hidden in View mode until the load
                            ' completes and the view re-reads it.
                            If StudyMember_ApplicationRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (Status)
    ''' </summary>
    <VSEditor("tblStudyMember", "Status", MaxLength:=1)> _
    Public ReadOnly Property StudyMember_Status() As String
        Get
            ' In design mode this returns "A", so unless user code formats it,
            ' StudyMember_Status_Formatted shows "Active" in the designer.
            If Bootstrapper.isDesignMode Then Return "A"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' A single-character code, as the attribute's MaxLength of 1 states.
            ' StudyMember_Status_Formatted maps the known codes to captions.
            Return LKModel.Status
        End Get
    End Property
    Public ReadOnly Property StudyMember_Status_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            ' Here, unlike the item's own fields, a successful user-code result returns at once.
            If UserGetFormattedValue(NameOf(StudyMember_Status), tmpTransformed) Then
                Return tmpTransformed
            End If
            ' Select Case compares strings with =, so the Nothing case also catches "". Codes not
            ' listed show as blank.
            Select Case StudyMember_Status
                Case Nothing
                    Return ""
                ' Example: "O" maps to "Offer Placed" and "R" to "Requested Cancellation". Any
                ' code not among the seven listed formats as an empty string.
                Case "A"
                    Return "Active"
                Case "C"
                    Return "Cancelled"
                Case "E"
                    Return "Evaluating"
                Case "M"
                    Return "Modification Requested"
                Case "O"
                    Return "Offer Placed"
                Case "P"
                    Return "Progressed"
                Case "R"
                    Return "Requested Cancellation"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property StudyMember_Status_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_Status), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' The test is on the raw code, not the formatted text. A code with no caption, which formats
    ''' to "", is still shown in View mode because the code itself is not empty.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_Status = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (AuditionApplicant)
    ''' </summary>
    <VSEditor("tblStudyMember", "AuditionApplicant")> _
    Public ReadOnly Property StudyMember_AuditionApplicant() As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyMember_StudyMemberLK
            ' When the record has not loaded, this is Nothing, which the View-mode rule hides.
            If LKModel Is Nothing Then Return Nothing
            ' As a Guid?, this keeps Nothing distinct from a Guid value, so the View-mode rule
            ' below can use Is Nothing. The non-nullable Guid fields cannot make that distinction.
            Return LKModel.AuditionApplicant
        End Get
    End Property
    Public ReadOnly Property StudyMember_AuditionApplicant_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_AuditionApplicant), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("AuditionApplicant", "Audition Applicant")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_AuditionApplicant_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_AuditionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing here covers two cases: the linked record has no value, or
                            ' the record has not loaded yet. Both hide the field in View mode.
                            If StudyMember_AuditionApplicant Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (Notes)
    ''' </summary>
    <VSEditor("tblStudyMember", "Notes", MaxLength:=250)> _
    Public ReadOnly Property StudyMember_Notes() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Notes Value)"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.Notes
        End Get
    End Property
    Public ReadOnly Property StudyMember_Notes_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_Notes), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_Notes))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_Notes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (LeaveRequestDate)
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveRequestDate")> _
    Public ReadOnly Property StudyMember_LeaveRequestDate() As DateTime?
        Get
            ' The design-time value is a string returned from a DateTime? property. It relies on
            ' Visual Basic's implicit conversion, which is allowed only with Option Strict Off.
            ' Every linked date field in this class uses the same pattern.
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.LeaveRequestDate
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveRequestDate_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(StudyMember_LeaveRequestDate), tmpTransformed) Then
                Return tmpTransformed
            End If
            ' Both the HasValue test and the format call read the property again, and each read
            ' goes through StudyMember_StudyMemberLK, which may start a load when the cache is
            ' missing or stale.
            If StudyMember_LeaveRequestDate.HasValue Then
                ' Dates use CurrentUICulture, while the currency fields use CurrentCulture, and
                ' the two can differ. The pattern gives a two-digit day, the abbreviated month
                ' name and a two-digit year. An unset date gives "".
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_LeaveRequestDate)
            End If
            ' Also reached while the linked record has not loaded, because the date then reads
            ' Nothing.
            Return tmpTransformed
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveRequestDate_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_LeaveRequestDate), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_LeaveRequestDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_LeaveRequestDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (LeaveRequestInfo)
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveRequestInfo", MaxLength:=255)> _
    Public ReadOnly Property StudyMember_LeaveRequestInfo() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LeaveRequestInfo Value)"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.LeaveRequestInfo
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveRequestInfo_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_LeaveRequestInfo), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_LeaveRequestInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_LeaveRequestInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (LeaveReason)
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReason")> _
    Public ReadOnly Property StudyMember_LeaveReason() As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.LeaveReason
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveReason_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_LeaveReason), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_LeaveReason))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when there is no leave reason or the record has
                            ' not loaded, and shown in every other view mode even when empty.
                            If StudyMember_LeaveReason Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (LeaveReasonInfo)
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReasonInfo", MaxLength:=255)> _
    Public ReadOnly Property StudyMember_LeaveReasonInfo() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LeaveReasonInfo Value)"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.LeaveReasonInfo
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveReasonInfo_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_LeaveReasonInfo), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveReasonInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_LeaveReasonInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_LeaveReasonInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (FinishDate)
    ''' </summary>
    <VSEditor("tblStudyMember", "FinishDate")> _
    Public ReadOnly Property StudyMember_FinishDate() As DateTime?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.FinishDate
        End Get
    End Property
    Public ReadOnly Property StudyMember_FinishDate_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(StudyMember_FinishDate), tmpTransformed) Then
                Return tmpTransformed
            End If
            If StudyMember_FinishDate.HasValue Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_FinishDate)
            End If
            Return tmpTransformed
        End Get
    End Property
    Public ReadOnly Property StudyMember_FinishDate_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_FinishDate), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_FinishDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_FinishDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_FinishDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (InvoiceTransID)
    ''' </summary>
    <VSEditor("tblStudyMember", "InvoiceTransID")> _
    Public ReadOnly Property StudyMember_InvoiceTransID() As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.InvoiceTransID
        End Get
    End Property
    Public ReadOnly Property StudyMember_InvoiceTransID_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_InvoiceTransID), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_InvoiceTransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_InvoiceTransID))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_InvoiceTransID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (Bursary1)
    ''' </summary>
    <VSEditor("tblStudyMember", "Bursary1")> _
    Public ReadOnly Property StudyMember_Bursary1() As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' The linked record's Bursary1 is a nullable Guid and is separate from this row's
            ' Bursary1Amt amount. No code in this class derives either one from the other.
            Return LKModel.Bursary1
        End Get
    End Property
    Public ReadOnly Property StudyMember_Bursary1_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_Bursary1), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_Bursary1))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_Bursary1 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (Bursary2)
    ''' </summary>
    <VSEditor("tblStudyMember", "Bursary2")> _
    Public ReadOnly Property StudyMember_Bursary2() As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' As with Bursary1, this key is only displayed. Bursary2Amt on this row is entered and
            ' calculated independently of it.
            Return LKModel.Bursary2
        End Get
    End Property
    Public ReadOnly Property StudyMember_Bursary2_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_Bursary2), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_Bursary2))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_Bursary2 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (VATCode)
    ''' </summary>
    <VSEditor("tblStudyMember", "VATCode")> _
    Public ReadOnly Property StudyMember_VATCode() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' Displayed only. No code in this class uses the VAT code to compute VATValue.
            Return LKModel.VATCode
        End Get
    End Property
    Public ReadOnly Property StudyMember_VATCode_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_VATCode), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (VATRate)
    ''' </summary>
    <VSEditor("tblStudyMember", "VATRate")> _
    Public ReadOnly Property StudyMember_VATRate() As Single
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LKModel = StudyMember_StudyMemberLK
            ' When the record has not loaded, Nothing converts to 0, which the View-mode rule
            ' hides.
            If LKModel Is Nothing Then Return Nothing
            ' VATRate is a Single and is read here only for display and visibility.
            ' PropertyModified resets VATValue to 0 and does not use this rate.
            Return LKModel.VATRate
        End Get
    End Property
    Public ReadOnly Property StudyMember_VATRate_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_VATRate), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The comparison with 0 is exact. Any non-zero rate, however small,
                            ' shows the field in View mode.
                            If StudyMember_VATRate = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (OfferDate)
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferDate")> _
    Public ReadOnly Property StudyMember_OfferDate() As DateTime?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.OfferDate
        End Get
    End Property
    Public ReadOnly Property StudyMember_OfferDate_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(StudyMember_OfferDate), tmpTransformed) Then
                Return tmpTransformed
            End If
            If StudyMember_OfferDate.HasValue Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_OfferDate)
            End If
            Return tmpTransformed
        End Get
    End Property
    Public ReadOnly Property StudyMember_OfferDate_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_OfferDate), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("OfferDate", "Offer Date")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_OfferDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_OfferDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_OfferDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (InviteDate)
    ''' </summary>
    <VSEditor("tblStudyMember", "InviteDate")> _
    Public ReadOnly Property StudyMember_InviteDate() As DateTime?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.InviteDate
        End Get
    End Property
    Public ReadOnly Property StudyMember_InviteDate_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(StudyMember_InviteDate), tmpTransformed) Then
                Return tmpTransformed
            End If
            If StudyMember_InviteDate.HasValue Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_InviteDate)
            End If
            Return tmpTransformed
        End Get
    End Property
    Public ReadOnly Property StudyMember_InviteDate_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_InviteDate), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("InviteDate", "Invite Date")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_InviteDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_InviteDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_InviteDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (AcceptDate)
    ''' </summary>
    <VSEditor("tblStudyMember", "AcceptDate")> _
    Public ReadOnly Property StudyMember_AcceptDate() As DateTime?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.AcceptDate
        End Get
    End Property
    Public ReadOnly Property StudyMember_AcceptDate_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(StudyMember_AcceptDate), tmpTransformed) Then
                Return tmpTransformed
            End If
            If StudyMember_AcceptDate.HasValue Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_AcceptDate)
            End If
            Return tmpTransformed
        End Get
    End Property
    Public ReadOnly Property StudyMember_AcceptDate_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_AcceptDate), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("AcceptDate", "Accept Date")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_AcceptDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_AcceptDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_AcceptDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (OfferInfo)
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferInfo", MaxLength:=10000)> _
    Public ReadOnly Property StudyMember_OfferInfo() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(OfferInfo Value)"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' The attribute's MaxLength of 10000 describes the source field. This read-only
            ' property returns the full text as stored on the record.
            Return LKModel.OfferInfo
        End Get
    End Property
    Public ReadOnly Property StudyMember_OfferInfo_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_OfferInfo), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("OfferInfo", "Offer Info")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_OfferInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_OfferInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_OfferInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (ChangeRequestDate)
    ''' </summary>
    <VSEditor("tblStudyMember", "ChangeRequestDate")> _
    Public ReadOnly Property StudyMember_ChangeRequestDate() As DateTime?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.ChangeRequestDate
        End Get
    End Property
    Public ReadOnly Property StudyMember_ChangeRequestDate_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(StudyMember_ChangeRequestDate), tmpTransformed) Then
                Return tmpTransformed
            End If
            If StudyMember_ChangeRequestDate.HasValue Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_ChangeRequestDate)
            End If
            Return tmpTransformed
        End Get
    End Property
    Public ReadOnly Property StudyMember_ChangeRequestDate_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_ChangeRequestDate), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("ChangeRequestDate", "Change Request Date")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_ChangeRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_ChangeRequestDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_ChangeRequestDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (ChangeRequestInfo)
    ''' </summary>
    <VSEditor("tblStudyMember", "ChangeRequestInfo", MaxLength:=10000)> _
    Public ReadOnly Property StudyMember_ChangeRequestInfo() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ChangeRequestInfo Value)"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' Like OfferInfo, this long text is passed through unchanged, and an empty value hides
            ' the field in View mode.
            Return LKModel.ChangeRequestInfo
        End Get
    End Property
    Public ReadOnly Property StudyMember_ChangeRequestInfo_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_ChangeRequestInfo), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("ChangeRequestInfo", "Change Request Info")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_ChangeRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_ChangeRequestInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_ChangeRequestInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (PreviousStudyMember)
    ''' </summary>
    <VSEditor("tblStudyMember", "PreviousStudyMember")> _
    Public ReadOnly Property StudyMember_PreviousStudyMember() As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' A nullable link to another study member record. It is displayed only and is never
            ' followed to load that record.
            Return LKModel.PreviousStudyMember
        End Get
    End Property
    Public ReadOnly Property StudyMember_PreviousStudyMember_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_PreviousStudyMember), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("PreviousStudyMember", "Previous Study Member")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_PreviousStudyMember_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_PreviousStudyMember))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_PreviousStudyMember Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (StudyDsc)
    ''' </summary>
    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)> _
    Public ReadOnly Property StudyMember_StudyDsc() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(StudyDsc Value)"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' The attribute names tblStudy rather than tblStudyMember, but the value still comes
            ' from the same cached study member record as the other StudyMember_ fields.
            Return LKModel.StudyDsc
        End Get
    End Property
    Public ReadOnly Property StudyMember_StudyDsc_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_StudyDsc), tmpLabel) = False Then
                ' The key StudyDsc falls back to "Study", the same caption StudyMember_Study gets.
                tmpLabel = EnsembleViewModel.GetTextString("StudyDsc", "Study")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_StudyDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_StudyDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_StudyDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (ServiceType)
    ''' </summary>
    <VSEditor("tblStudy", "ServiceType")> _
    Public ReadOnly Property StudyMember_ServiceType() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' This field also comes from tblStudy according to its attribute, and it is shown in
            ' every mode because the Guid cannot be tested for empty.
            Return LKModel.ServiceType
        End Get
    End Property
    Public ReadOnly Property StudyMember_ServiceType_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_ServiceType), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (FirstName)
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public ReadOnly Property StudyMember_FirstName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' The attribute names tblContact. Like the other linked fields, the value is read from
            ' the one cached study member record, so it is Nothing until that record loads.
            Return LKModel.FirstName
        End Get
    End Property
    Public ReadOnly Property StudyMember_FirstName_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_FirstName), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An unloaded record or a blank first name both hide the field in View
                            ' mode. In the editing modes it is shown, although it cannot be edited
                            ' through this read-only property.
                            If StudyMember_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (LastName)
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
    Public ReadOnly Property StudyMember_LastName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.LastName
        End Get
    End Property
    Public ReadOnly Property StudyMember_LastName_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_LastName), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (BlockAllCommunication)
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> _
    Public ReadOnly Property StudyMember_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim LKModel = StudyMember_StudyMemberLK
            ' Without a loaded record this reads False, which cannot be told apart from a loaded
            ' False.
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property StudyMember_BlockAllCommunication_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_BlockAllCommunication), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Shown in every mode, so a False value is displayed rather than
                            ' hidden. This differs from the numeric fields, where zero is hidden
                            ' in View mode.
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' NonVSeditor Property with LK record's field (TransValue)
    ''' </summary>
    <VSEditor("", "TransValue")> _
    Public ReadOnly Property StudyMember_TransValue() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            ' The attribute carries an empty table name, unlike the linked fields above. The value
            ' is still read from the cached study member record.
            Return LKModel.TransValue
        End Get
    End Property
    Public ReadOnly Property StudyMember_TransValue_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(StudyMember_TransValue), tmpTransformed) Then
                Return tmpTransformed
            End If
            ' If the enrolment record has not loaded, TransValue reads 0 and this shows a zero
            ' amount in the current currency format.
            Return String.Format("{0:c}", StudyMember_TransValue)

        End Get
    End Property
    Public ReadOnly Property StudyMember_TransValue_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_TransValue), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_TransValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_TransValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' NonVSeditor Property with LK record's field (PaidValue)
    ''' </summary>
    <VSEditor("", "PaidValue")> _
    Public ReadOnly Property StudyMember_PaidValue() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LKModel = StudyMember_StudyMemberLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.PaidValue
        End Get
    End Property
    Public ReadOnly Property StudyMember_PaidValue_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(StudyMember_PaidValue), tmpTransformed) Then
                Return tmpTransformed
            End If
            ' Example: a PaidValue of 0 still formats as a zero currency amount, but
            ' StudyMember_PaidValue_Visible hides the field in View mode, so the text is not
            ' displayed there.
            Return String.Format("{0:c}", StudyMember_PaidValue)

        End Get
    End Property
    Public ReadOnly Property StudyMember_PaidValue_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyMember_PaidValue), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyMember_PaidValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyMember_PaidValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Cache for the matched study item record. The getter fills it again whenever its ID no longer
    ''' equals StudyItem, and the setter lets a caller choose a record directly.
    ''' </summary>
    Private m_StudyItem_StudyItemLK As LKStudyItemViewModel
    Public Property StudyItem_StudyItemLK() As LKStudyItemViewModel
        Get
            ' If this list belongs to a StudyItemViewModel record card, the card's own lookup
            ' record is returned and this row's StudyItem is not consulted. GetType Is matches the
            ' exact type only, so a class derived from StudyItemViewModel goes through the list
            ' search below instead.
            If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(StudyItemViewModel) Then
                ' The CType succeeds here because the exact type was checked on the line above.
                Return CType(ParentCollection.ParentRecordCardViewModel, StudyItemViewModel).LKStudyItemViewModel
            ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.StudyItemLK Is Nothing Then
                ' This exit and the next one return Nothing without clearing
                ' m_StudyItem_StudyItemLK. The old record stays in the field until a list is
                ' present and the search below runs.
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso StudyItemLK Is Nothing Then
                Return Nothing
            Else
                ' A search runs only when nothing is cached or the cached record has another ID.
                ' The search is linear over the lookup list and stops at the first match.
                If m_StudyItem_StudyItemLK Is Nothing OrElse m_StudyItem_StudyItemLK.ID <> StudyItem Then
                    ' The cache is cleared before searching, so a search that finds no match
                    ' returns Nothing instead of the previous record.
                    m_StudyItem_StudyItemLK = Nothing
                    If Not ParentCollection Is Nothing Then
                        ' If no entry matches, the result is Nothing.
                        For Each rec In ParentCollection.StudyItemLK
                            ' Example: with StudyItem equal to the ID of the third entry, the loop
                            ' stops on that entry and caches it. Later reads skip the loop for as
                            ' long as the ID still matches.
                            If rec.ID = StudyItem Then
                                m_StudyItem_StudyItemLK = rec
                                Exit For
                            End If
                        Next
                    Else
                        ' For a row with no collection the same search runs over the row's own
                        ' list, which LoadLookups fills.
                        For Each rec In StudyItemLK
                            If rec.ID = StudyItem Then
                                m_StudyItem_StudyItemLK = rec
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_StudyItem_StudyItemLK
            End If
        End Get
        Set(value As LKStudyItemViewModel)
            ' Assigning Nothing only clears the cache. StudyItem keeps its value.
            m_StudyItem_StudyItemLK = value
            ' Assigning a record whose ID already equals StudyItem only replaces the cache and
            ' sets no flags.
            If Not m_StudyItem_StudyItemLK Is Nothing AndAlso StudyItem <> m_StudyItem_StudyItemLK.ID Then
                ' This keeps the foreign key in step with the chosen record. The StudyItem setter
                ' also marks the model and this row modified.
                StudyItem = m_StudyItem_StudyItemLK.ID
                ' The same split as in the setter of StudyMember_StudyMemberLK: the StudyItem
                ' setter has already set the row's Modified, and this adds the collection flag for
                ' an attached row.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Return the display fields value (DisplayName) 
    ''' </summary>
    Public ReadOnly Property StudyItem_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim LKModel = StudyItem_StudyItemLK
            If LKModel Is Nothing Then Return Nothing
            ' No background load is involved here. The record comes from the in-memory list, so
            ' the name is available as soon as the list is, and it is Nothing before that.
            Return LKModel.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (StudyItemDsc)
    ''' </summary>
    <VSEditor("tblStudyItem", "StudyItemDsc", MaxLength:=100)> _
    Public ReadOnly Property StudyItem_StudyItemDsc() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(StudyItemDsc Value)"
            ' Reads through StudyItem_StudyItemLK. The value is Nothing until the study item
            ' lookup list is available.
            Dim LKModel = StudyItem_StudyItemLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.StudyItemDsc
        End Get
    End Property
    Public ReadOnly Property StudyItem_StudyItemDsc_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyItem_StudyItemDsc), tmpLabel) = False Then
                ' "Study Item" is also the fallback caption of StudyItem, so the two read alike
                ' unless the text store separates them.
                tmpLabel = EnsembleViewModel.GetTextString("StudyItemDsc", "Study Item")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyItem_StudyItemDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyItem_StudyItemDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyItem_StudyItemDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (Study)
    ''' </summary>
    <VSEditor("tblStudyItem", "Study")> _
    Public ReadOnly Property StudyItem_Study() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyItem_StudyItemLK
            If LKModel Is Nothing Then Return Nothing
            ' The study of the selected study item. It comes from a different record than
            ' StudyMember_Study, which reads the study of the linked study member record.
            Return LKModel.Study
        End Get
    End Property
    Public ReadOnly Property StudyItem_Study_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyItem_Study), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("Study", "Study")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyItem_Study_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyItem_Study))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (Cost)
    ''' </summary>
    <VSEditor("tblStudyItem", "Cost")> _
    Public ReadOnly Property StudyItem_Cost() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LKModel = StudyItem_StudyItemLK
            If LKModel Is Nothing Then Return Nothing
            ' The study item's own cost. This row's Cost is a separately stored value, and no code
            ' in this class copies this cost into it.
            Return LKModel.Cost
        End Get
    End Property
    Public ReadOnly Property StudyItem_Cost_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(StudyItem_Cost), tmpTransformed) Then
                Return tmpTransformed
            End If
            Return String.Format("{0:c}", StudyItem_Cost)

        End Get
    End Property
    Public ReadOnly Property StudyItem_Cost_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyItem_Cost), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("Cost", "Cost")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyItem_Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyItem_Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If StudyItem_Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (StudyItemType)
    ''' </summary>
    <VSEditor("tblStudyItem", "StudyItemType", MaxLength:=1)> _
    Public ReadOnly Property StudyItem_StudyItemType() As String
        Get
            ' In design mode this returns "C", so StudyItem_StudyItemType_Formatted shows "Core
            ' Subject" unless user code formats it.
            If Bootstrapper.isDesignMode Then Return "C"
            Dim LKModel = StudyItem_StudyItemLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.StudyItemType
        End Get
    End Property
    Public ReadOnly Property StudyItem_StudyItemType_Formatted() As String
        Get
            Dim tmpTransformed As String = ""
            If UserGetFormattedValue(NameOf(StudyItem_StudyItemType), tmpTransformed) Then
                Return tmpTransformed
            End If
            ' As with the status codes, "" and Nothing both give "", and codes not listed show as
            ' blank.
            Select Case StudyItem_StudyItemType
                Case Nothing
                    Return ""
                Case "C"
                    ' Example: "E" maps to "Elective". Only the two codes listed here have
                    ' captions.
                    Return "Core Subject"
                Case "E"
                    Return "Elective"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property StudyItem_StudyItemType_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyItem_StudyItemType), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("StudyItemType", "Study Item Type")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyItem_StudyItemType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyItem_StudyItemType))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The test is on the raw code, so an unmapped code is still shown in
                            ' View mode even though its formatted text is empty.
                            If StudyItem_StudyItemType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSeditor Property with LK record's field (LedgerCode)
    ''' </summary>
    <VSEditor("tblStudyItem", "LedgerCode")> _
    Public ReadOnly Property StudyItem_LedgerCode() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModel = StudyItem_StudyItemLK
            If LKModel Is Nothing Then Return Nothing
            Return LKModel.LedgerCode
        End Get
    End Property
    Public ReadOnly Property StudyItem_LedgerCode_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc(NameOf(StudyItem_LedgerCode), tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property StudyItem_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StudyItem_LedgerCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Layout
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditRow, TortenixCoreEnums.ViewModeEnum.InsertRow
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region 'Linked Table View Models
#End Region 'Properties

#Region " DesignMode Constructor "
    Public Shared ReadOnly Property StudyMemberItemViewModel_DesignMode As StudyMemberItemViewModel
        Get
            ' The design-time instance is attached to a new empty collection and given an empty
            ' model. The getters' design-mode branches supply the values shown.
            Dim NewCollection As New StudyMemberItemViewModelCollection
            ' Passing True adds the instance to the new collection's vmList and sets Attached, so
            ' the design-time setters would also flag that collection.
            Dim RecordCardVM As New StudyMemberItemViewModel(NewCollection, True)
            Dim Model As New StudyMemberItemModel
            ' Assigned through ItemModelBase, the same slot that the ItemModel setter writes.
            RecordCardVM.ItemModelBase = Model
            Return RecordCardVM
        End Get
    End Property
#End Region

    ''' <summary>
    ''' This value comes from the sibling StudyItemViewModel in the enrolment's collection, not from
    ''' the lookup record behind StudyItem_StudyItemDsc. When no sibling is found it is "".
    ''' </summary>
    Public ReadOnly Property StudyItemDsc As String
        Get
            ' The property is evaluated twice here, and each evaluation searches the sibling list
            ' again and repeats the casts described on StudyItemViewModel.
            If StudyItemViewModel IsNot Nothing Then
                Return StudyItemViewModel.StudyItemDsc
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' This needs ParentCollection to be set and its ParentViewModel to be a StudyMemberViewModel
    ''' that has a ParentCollection. The CType throws for any other type, and a missing parent
    ''' throws on the member access. It returns Nothing only when StudyItemViewModelCollection is
    ''' not set, or when no entry has this row's StudyItem.
    ''' </summary>
    Public ReadOnly Property StudyItemViewModel As StudyItemViewModel
        Get
            With ParentCollection
                ' The path runs from this row's collection to its parent StudyMemberViewModel, and
                ' from there to that view model's own collection, which holds
                ' StudyItemViewModelCollection.
                With CType(.ParentViewModel, StudyMemberViewModel).ParentCollection
                    If Not .StudyItemViewModelCollection Is Nothing Then
                        ' The first entry whose StudyItem matches is returned. Any later matches
                        ' are ignored.
                        Return .StudyItemViewModelCollection.vmList.Where(Function(x) x.StudyItem = Me.StudyItem).FirstOrDefault
                    Else
                        ' Nothing here makes StudyItemDsc return "", because that property tests
                        ' for Nothing.
                        Return Nothing
                    End If
                End With
            End With
        End Get
    End Property

#Region " Calculated Read Only properties"

    ''' <summary>
    ''' Example: bursaries of 100 and 50 plus another discount of 25 give 175. The value is
    ''' recomputed on each read, so it needs an explicit notification when an input changes.
    ''' </summary>
    Public ReadOnly Property TotalDiscount As Decimal
        Get
            ' No model is needed. Without one, each operand reads 0 and the total is 0. In design
            ' mode each getter returns 1, so this gives 3.
            Return Bursary1Amt + Bursary2Amt + OtherDiscount
        End Get
    End Property

    ''' <summary>
    ''' Example: GoodsValue 325 and VATValue 0 give 325. After any discount change VATValue is 0, so
    ''' this equals Cost minus TotalDiscount until VATValue is set again.
    ''' </summary>
    Public ReadOnly Property TotalCharge As Decimal
        Get
            ' In design mode both inputs read 1, giving 2. Without a model both read 0.
            Return GoodsValue + VATValue
        End Get
    End Property

#End Region

#Region " Table Constraints "

    ''' <summary>
    ''' Recomputes the money fields when Cost or a discount amount changes. The base handler runs first.
    ''' Only the names listed below start the recalculation. A change to GoodsValue or
    ''' VATValue passes straight through, which is also why the GoodsValue and VATValue assignments
    ''' inside this branch do not re-enter it.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(ByVal PropertyName As String, ByVal OldValue As T, Optional SetModified As Boolean = True)
        ' Running the base handler first means it sees this change before the nested GoodsValue
        ' and VATValue assignments below make their own PropertyModified calls.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            ' Unlike the other names, "DiscountCodeAmt" is a literal string, not a NameOf. Any
            ' call of PropertyModified that passes that name also triggers the recalculation.
            Case "DiscountCodeAmt", NameOf(Cost), NameOf(Bursary1Amt), NameOf(Bursary2Amt), NameOf(OtherDiscount)
                ' Example: Cost 500, Bursary1Amt 100, Bursary2Amt 50 and OtherDiscount 25 give
                ' TotalDiscount 175 and GoodsValue 325. Nothing clamps the result, so discounts
                ' larger than Cost give a negative GoodsValue: Cost 100 with discounts of 150
                ' gives -50.
                GoodsValue = Cost - TotalDiscount
                ' VAT is set to zero on every discount change and is not derived from a rate.
                ' After this branch TotalCharge therefore equals GoodsValue, which is 325 in the
                ' example above.
                VATValue = 0
                ' The two totals are computed properties with no setter, so their change has to be
                ' announced here for bindings to re-read them.
                RaisePropertyChanged(NameOf(TotalDiscount))
                RaisePropertyChanged(NameOf(TotalCharge))
                ' This is skipped for an item with no collection or no record card. The names
                ' raised belong to StudyMemberViewModel, so the enrolment's own formatted totals
                ' refresh.
                If ParentRecordCardViewModel IsNot Nothing Then
                    ' The card is reached again through ParentCollection. The check above covers
                    ' this, because ParentRecordCardViewModel returns Nothing whenever
                    ' ParentCollection is Nothing. The record card is not type-checked before its
                    ' members are called.
                    ParentCollection.ParentRecordCardViewModel.RaisePropertyChanged(NameOf(StudyMemberViewModel.TotalCharge_Formatted))
                    ParentCollection.ParentRecordCardViewModel.RaisePropertyChanged(NameOf(StudyMemberViewModel.TotalDiscount_Formatted))
                End If
        End Select
    End Sub

#End Region

#Region " Data Access "

    ''' <summary>
    ''' Callers that have already set ID can call the parameterless overload directly. Both routes
    ''' send the same request.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' ID is set before delegating, because the other overload reads ID for its request.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance. The proxy call below passes only ID and False, so
        ' the mask matters only to code that reads IncludeDependantsMask.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports nothing to do, no request is sent and a new
        ' ServerReplyContext is returned.
        If Not UpdateRequired() Then Return New ServerReplyContext
        ' A standalone item loads its own study item lookup. An item inside a collection uses the
        ' collection's list, which is what StudyItemLK returns in that case.
        If ParentCollection Is Nothing Then
            ' LookupsLoaded takes the result of LoadLookups, which is False when its lookup
            ' failed. The item load below goes ahead either way.
            LookupsLoaded = Await LoadLookups()
        End If
        ' The BeforeGetItem hook runs after the lookups and before the request.
        BeforeGetItem()
        ' A new proxy is created for each load, and nothing is kept between calls.
        Dim Proxy As New StudyMemberItemProxy
        Dim Reply = Await Proxy.GetStudyMemberItemAsync(ID, False)
        If Reply.Success Then
            ' A successful reply with no model is turned into a failure that carries a not-found
            ' message. ItemModel is left as it was.
            If Reply.Model Is Nothing Then
                ' ResultInformation is cleared, so the caller sees only the not-found error built
                ' on the next lines.
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("StudyMemberItem with ID {0} not found", ID), "", "")
                Return Reply.ToServerReplyContext
            End If
            ' The model is swapped in before LoadLinkedTables and AfterGetItem, so both work on
            ' the new record.
            ItemModel = Reply.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name asks bindings to re-read every property of this view model.
            RaisePropertyChanged("")
            ' Modified is cleared last, after all refreshes, so the freshly loaded row starts
            ' unmodified.
            Modified = False
        End If
        ' When the proxy fails, ItemModel is unchanged and the proxy's reply is passed back.
        Return Reply.ToServerReplyContext
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' The steps run in order and stop at the first failure, returning that failure's reply.
        ' Modified is not cleared on any of those early returns.
        Dim Reply As ServerReplyContext = OKToSave()
        ' OKToSave runs before any awaited step, so a row that fails it never reaches the user
        ' code or the server.
        If Not Reply.Success Then Return Reply
        ' BeforeUpdateUserCode can stop the save by returning a failed reply, and the model is
        ' then not sent.
        Reply = Await BeforeUpdateUserCode()
        If Not Reply.Success Then Return Reply
        Dim Proxy As New StudyMemberItemProxy
        ' The whole ItemModel is sent, not only the changed fields.
        Reply = Await Proxy.UpdateStudyMemberItemAsync(ItemModel, False)
        ' A server failure returns before AfterUpdateUserCode, so the after hook runs only for an
        ' update the server accepted.
        If Not Reply.Success Then Return Reply
        Reply = Await AfterUpdateUserCode()
        ' If AfterUpdateUserCode fails, the update has already been sent, but the row stays marked
        ' modified.
        If Reply.Success Then
            ' Only the row's own flag is cleared. The collection's Modified flag, which the
            ' setters raise for attached rows, is left as it is.
            Modified = False
        End If
        Return Reply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the await, so a second call made while the lookup is running
            ' skips the load. It is cleared again when the lookup fails, so a later call retries
            ' the load.
            LookupsLoaded = True
            Dim Proxy As New StudyItemProxy
            ' Without ConfigureAwait the code after this await, including the PropertyChanged
            ' calls, resumes on the caller's synchronization context.
            Dim Reply = Await Proxy.StudyItemLookupAsync("")
            Dim LKList As New List(Of LKStudyItemViewModel)
            If Reply.Success Then
                For Each rec In Reply.ModelList
                    ' Each returned model is wrapped in its own LKStudyItemViewModel, keeping the
                    ' order of Reply.ModelList.
                    LKList.Add(New LKStudyItemViewModel With {.LKStudyItemModel = rec})
                Next
                ' The assignment goes through the StudyItemLK setter, which writes the local field
                ' and raises StudyItem only when the list object changes. For a row inside a
                ' collection, the getter keeps returning the collection's list.
                StudyItemLK = LKList
            Else
                ' A failed lookup leaves an empty list rather than Nothing. StudyItem_StudyItemLK
                ' then searches, finds nothing and does not take its early exit.
                StudyItemLK = New List(Of LKStudyItemViewModel)
                LookupsLoaded = False
                DisplayErrorMessage("Lookup StudyItem", Reply.ErrorContext, Nothing)
            End If
            ' The list and the display name are notified after the list is replaced, so bindings
            ' re-read them against the new entries.
            RaisePropertyChanged(NameOf(AvailableStudyItemLK))
            ' Raised so that a row whose StudyItem was set before the list arrived shows its item
            ' name once the list is in place.
            RaisePropertyChanged(NameOf(StudyItem_DisplayName))
            RaisePropertyChanged(NameOf(StudyItem_DisplayName))
        End If
        ' Returns False when the lookup made by this call failed.
        Return LookupsLoaded
    End Function

    ''' <summary>
    ''' The StudyMember_StudyMemberLK getter calls this through Task.Run. It can also be awaited
    ''' directly, so that the record is cached before the StudyMember_ fields are read.
    ''' </summary>
    Public Async Function EnsureStudyMember_StudyMemberLKLoaded() As Task
        ' The condition is checked again because the getter may have queued several loads. A call
        ' that finds a matching record already cached does nothing.
        If m_StudyMember_StudyMemberLK Is Nothing OrElse m_StudyMember_StudyMemberLK.ID <> StudyMember Then
            Dim Proxy As New StudyMemberProxy
            ' StudyMember is read once, here. If it changes while this call is waiting, the record
            ' stored below belongs to the old ID, and the next read of StudyMember_StudyMemberLK
            ' starts another load.
            Dim Reply = Await Proxy.StudyMemberLookupItemAsync(StudyMember, False)
            ' A failed reply does not clear or replace the cached record, so a record loaded for
            ' an earlier ID stays readable until a later load succeeds.
            If Not Reply.Success Then
                ' On failure the cache is left as it was and an error is shown. The next read of
                ' the property tries the lookup again.
                DisplayErrorMessage("Lookup StudyMember", Reply.ErrorContext, Nothing)
            Else
                ' The new record replaces the cache before any notification, so handlers that read
                ' StudyMember_StudyMemberLK see it.
                m_StudyMember_StudyMemberLK = New LKStudyMemberViewModel With {.LKStudyMemberModel = Reply.Model}
                ' Only these two names are raised. The individual StudyMember_ field names are not
                ' notified here.
                RaisePropertyChanged(NameOf(StudyMember_StudyMemberLK))
                RaisePropertyChanged(NameOf(StudyMember_DisplayName))
                ' LookupPopulated runs last, after the cache and both notifications are in place,
                ' and receives the property name of the loaded record.
                LookupPopulated(NameOf(StudyMember_StudyMemberLK))
            End If
        End If
    End Function

#End Region

End Class
