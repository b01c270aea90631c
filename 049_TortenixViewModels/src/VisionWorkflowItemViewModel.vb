' Binds one workflow-item record to a form: each column of VisionWorkflowItemModel gets a
' read/write property plus label, visibility and tooltip companions that ask user-code hooks first
' and fall back to built-in defaults. Getters read ItemModel, or the lookup view model from
' InitLookupViewModel when no model is loaded. Setters write ItemModel and flag the model, the
' item and an attached parent collection as modified. GetItem fetches the model through
' VisionWorkflowItemProxy, loading lookup lists first for a stand-alone item. Save chains
' validation, user-code steps, the proxy update and UpdateLKData's sync call, and form and
' observation links resolve against lists the parent collection shares.
#Region "Imports"

Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Threading


#End Region

Public Class VisionWorkflowItemViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Collection Parent"

    ''' <summary>
    ''' Backing field for ParentCollection. It is Nothing for a stand-alone item, which makes the
    ''' lookup-list, parent-view-model and selected-link properties fall back to this item's own
    ''' fields or return Nothing.
    ''' </summary>
    Dim m_ParentCollection As VisionWorkflowItemViewModelCollection
    ''' <summary>
    ''' Link to parent CollectionViewModel that contains this ListViewItem
    ''' Setting of ParentCollection is required to enable binding of properties in the ViewModel
    ''' </summary>
    Public Overloads Property ParentCollection As VisionWorkflowItemViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As VisionWorkflowItemViewModelCollection)
            ' ChangePropertyValue reports whether the field actually changed, so reassigning the
            ' same collection raises no notification and leaves ParentListCollection untouched. A
            ' real change keeps the base class's untyped link pointing at the same collection as
            ' this typed one.
            If ChangePropertyValue(m_ParentCollection, value) Then
                RaisePropertyChanged("ParentCollection")
                ParentListCollection = value
            End If
        End Set
    End Property

#End Region

#Region "ItemModel"

    ''' <summary>
    ''' Property ItemModel is a typed version of Model. 
    ''' References to this property to ensure that Intellisense can be used during code development
    ''' </summary>
    ''' <value>Typed model (MasterModel)</value>
    Public Overloads Property ItemModel As VisionWorkflowItemModel
        Get
            ' ItemModelBase lives in the base class; this accessor converts it to
            ' VisionWorkflowItemModel on read and stores the value unchanged on write, so both
            ' names always refer to the same object.
            Return ItemModelBase
        End Get
        Set(value As VisionWorkflowItemModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Master Table Model Properties"

    ''' <summary>
    ''' Property VisionWorkflowItemModel.VisionWorkflowItem
    ''' </summary>
    ''' <returns>System.Guid</returns>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItem")>
    Property VisionWorkflowItem As System.Guid
        Get
            ' Every column getter follows the same order: a fixed value in the designer, then the
            ' loaded ItemModel, then the lookup view model. A row built only from lookup data
            ' therefore still shows values before GetItem has run.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionWorkflowItem
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                ' The lookup row stores this item's key under the column name ID rather than
                ' VisionWorkflowItem, so the fallback reads that name.
                Return LKVisionWorkflowItemViewModel.GetValue(Of System.Guid)("ID")
            End If
            ' Reached with neither a model nor a lookup view model; Nothing converts to the Guid
            ' type's default value.
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' The setter dereferences ItemModel with no fallback to the lookup view model, so a
            ' model must be loaded or assigned before any column is set. The old value is captured
            ' first so PropertyModified can report what was replaced.
            Dim oldvalue As System.Guid = ItemModel.VisionWorkflowItem

            ' The notification is raised only when ChangePropertyValue reports a real change, so
            ' bindings see no event when an equal Guid is assigned.
            If ChangePropertyValue(ItemModel.VisionWorkflowItem, value, "VisionWorkflowItem") Then
                RaisePropertyChanged("VisionWorkflowItem")
            End If

            ' These steps run whether or not the value changed: even assigning the current value
            ' leaves the model, this item and, when Attached, the parent collection flagged as
            ' modified, and PropertyModified is still called.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' PropertyModified receives the column name and the value from before the assignment.
            ' It is called after the model and flags are updated, so user code sees the new value
            ' already in place alongside the old one.
            PropertyModified("VisionWorkflowItem", oldvalue)
        End Set
    End Property

    Public ReadOnly Property VisionWorkflowItem_Label As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc fills strLabel through its argument and returns True when user code
            ' supplies a caption. Otherwise the caption comes from
            ' EnsembleViewModel.GetTextString, keyed by the column name, with the literal second
            ' argument as the default text.
            If Not UserGetLabelDsc("VisionWorkflowItem", strLabel) Then
                Return EnsembleViewModel.GetTextString("VisionWorkflowItem",  "Vision Workflow Item")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Visible As Boolean
        Get
            ' UserCodeCheckVisibility lets user code force a field shown or hidden. ShowDefault
            ' defers to ViewMode, and for most columns the read-only View mode hides empty values.
            Select Case UserCodeCheckVisibility("VisionWorkflowItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    ' For this key column both view modes return True, so under ShowDefault it is
                    ' always shown.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value outside the three handled members; the
            ' field is then hidden.
            Return False
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_ToolTip As String
        Get
            ' A user tooltip wins when it is non-empty. VB's = treats a Nothing string as equal to
            ' an empty one, so a hook returning Nothing also falls back to the generated prompt.
            Dim strUserToolTip As String = UserDefinedToolTip("VisionWorkflowItem")
            If strUserToolTip = "" Then Return "Enter VisionWorkflowItem"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property VisionWorkflowItemModel.VisionWorkflow
    ''' </summary>
    ''' <returns>System.Guid</returns>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflow")>
    Property VisionWorkflow As System.Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionWorkflow
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                ' Unlike the key, the parent workflow is read from the lookup row under its own
                ' column name.
                Return LKVisionWorkflowItemViewModel.GetValue(Of System.Guid)("VisionWorkflow")
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)
            Dim oldvalue As System.Guid = ItemModel.VisionWorkflow

            If ChangePropertyValue(ItemModel.VisionWorkflow, value, "VisionWorkflow") Then
                RaisePropertyChanged("VisionWorkflow")
            End If

            ItemModel.MarkAsModified()
            ' When Attached is True, ParentCollection must be non-Nothing, because it is
            ' dereferenced here without a check. A detached item flags only itself.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VisionWorkflow", oldvalue)
        End Set
    End Property

    Public ReadOnly Property VisionWorkflow_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VisionWorkflow", strLabel) Then
                Return EnsembleViewModel.GetTextString("VisionWorkflow",  "Vision Workflow")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflow")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    ' Like the key, the parent workflow is shown in both view modes under
                    ' ShowDefault, even when it holds the type's default value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("VisionWorkflow")
            If strUserToolTip = "" Then Return "Enter VisionWorkflow"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property VisionWorkflowItemModel.VisionWorkflowItemDsc
    ''' </summary>
    ''' <returns>String</returns>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemDsc", MaxLength:=100)>
    Property VisionWorkflowItemDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(VisionWorkflowItemDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionWorkflowItemDsc
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                Return LKVisionWorkflowItemViewModel.GetValue(Of String)("VisionWorkflowItemDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored outright, with no notification, no modified flags
            ' and no PropertyModified call. The description therefore cannot be cleared to Nothing
            ' here; assigning an empty string clears it through the normal path.
            If value Is Nothing Then Exit Property

            ' The old text is read only after the Nothing check, so an ignored assignment has no
            ' effect at all.
            Dim oldvalue As String = ItemModel.VisionWorkflowItemDsc

            If ChangePropertyValue(ItemModel.VisionWorkflowItemDsc, value, "VisionWorkflowItemDsc") Then
                RaisePropertyChanged("VisionWorkflowItemDsc")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VisionWorkflowItemDsc", oldvalue)
        End Set
    End Property

    Public ReadOnly Property VisionWorkflowItemDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItemDsc", strLabel) Then
                ' The fallback caption is the same text as the key column's, so both fields read
                ' alike unless the text table or user code distinguishes them.
                Return EnsembleViewModel.GetTextString("VisionWorkflowItemDsc",  "Vision Workflow Item")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItemDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItemDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty description hides the field. Because VB's
                            ' string = treats Nothing as equal to an empty string, a Nothing
                            ' description is hidden too. In any other mode the field shows even
                            ' when empty.
                            If VisionWorkflowItemDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItemDsc_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("VisionWorkflowItemDsc")
            If strUserToolTip = "" Then Return "Enter VisionWorkflowItemDsc"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property VisionWorkflowItemModel.VisionWorkflowItemNo
    ''' </summary>
    ''' <returns>Integer</returns>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemNo")>
    Property VisionWorkflowItemNo As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionWorkflowItemNo
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                Return LKVisionWorkflowItemViewModel.GetValue(Of Integer)("VisionWorkflowItemNo")
            End If
            ' Nothing converts to 0 for Integer, so with no model and no lookup row the number
            ' reads 0, which VisionWorkflowItemNo_Visible treats as empty.
            Return Nothing
        End Get
        Set(value As Integer)
            Dim oldvalue As Integer = ItemModel.VisionWorkflowItemNo

            If ChangePropertyValue(ItemModel.VisionWorkflowItemNo, value, "VisionWorkflowItemNo") Then
                RaisePropertyChanged("VisionWorkflowItemNo")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VisionWorkflowItemNo", oldvalue)
        End Set
    End Property

    Public ReadOnly Property VisionWorkflowItemNo_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItemNo", strLabel) Then
                Return EnsembleViewModel.GetTextString("VisionWorkflowItemNo",  "Vision Workflow Item No")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItemNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItemNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Zero counts as no value: in View mode an item number of 0 hides the
                            ' field, while 3 or a negative number shows it.
                            If VisionWorkflowItemNo = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItemNo_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("VisionWorkflowItemNo")
            If strUserToolTip = "" Then Return "Enter VisionWorkflowItemNo"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property VisionWorkflowItemModel.VisionWorkflowItemPredecessor
    ''' </summary>
    ''' <returns>Integer</returns>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemPredecessor")>
    Property VisionWorkflowItemPredecessor As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionWorkflowItemPredecessor
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                Return LKVisionWorkflowItemViewModel.GetValue(Of Integer)("VisionWorkflowItemPredecessor")
            End If
            Return Nothing
        End Get
        Set(value As Integer)
            Dim oldvalue As Integer = ItemModel.VisionWorkflowItemPredecessor

            If ChangePropertyValue(ItemModel.VisionWorkflowItemPredecessor, value, "VisionWorkflowItemPredecessor") Then
                RaisePropertyChanged("VisionWorkflowItemPredecessor")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VisionWorkflowItemPredecessor", oldvalue)
        End Set
    End Property

    Public ReadOnly Property VisionWorkflowItemPredecessor_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItemPredecessor", strLabel) Then
                Return EnsembleViewModel.GetTextString("VisionWorkflowItemPredecessor",  "Vision Workflow Item Predecessor")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItemPredecessor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItemPredecessor")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A predecessor of 0 is treated as none and hidden in View mode; any
                            ' other number, for example 2, shows.
                            If VisionWorkflowItemPredecessor = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItemPredecessor_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("VisionWorkflowItemPredecessor")
            If strUserToolTip = "" Then Return "Enter VisionWorkflowItemPredecessor"
            Return strUserToolTip
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItemType_Formatted As String
        Get
            Dim _FormattedValue As String = ""
            ' UserGetFormattedValue can supply the display text through _FormattedValue. The
            ' built-in mapping is used only when it returns False.
            If Not UserGetFormattedValue("VisionWorkflowItemType", _FormattedValue) Then
                ' Maps the stored code to a name: 1 gives Form, 2 Observation, 3 Task and 4
                ' Upload. Any other code, for example 7, gives an empty string, and so does an
                ' empty Byte?, since comparing Nothing with a Case value never matches.
                Select Case VisionWorkflowItemType
                    Case 1
                        _FormattedValue = "Form"
                    Case 2
                        _FormattedValue = "Observation"
                    Case 3
                        _FormattedValue = "Task"
                    Case 4
                        _FormattedValue = "Upload"
                    Case Else
                        _FormattedValue = ""
                End Select
            End If
            Return _FormattedValue
        End Get
    End Property


    ''' <summary>
    ''' Property VisionWorkflowItemModel.VisionWorkflowItemType
    ''' </summary>
    ''' <returns>Byte</returns>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemType")>
    Property VisionWorkflowItemType As Byte?
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionWorkflowItemType
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                Return LKVisionWorkflowItemViewModel.GetValue(Of Byte?)("VisionWorkflowItemType")
            End If
            Return Nothing
        End Get
        Set(value As Byte?)
            ' An empty Byte? is ignored, so through this setter the type can only move between
            ' values, never back to empty.
            If value Is Nothing Then Exit Property

            Dim oldvalue As Byte? = ItemModel.VisionWorkflowItemType

            ' The Nothing check above guarantees .Value has something to unwrap; the plain Byte is
            ' what ChangePropertyValue receives.
            If ChangePropertyValue(ItemModel.VisionWorkflowItemType, value.Value, "VisionWorkflowItemType") Then
                RaisePropertyChanged("VisionWorkflowItemType")
                ' VisionWorkflowItemType_Formatted depends on this value and has no setter of its
                ' own, so its change is announced here alongside the raw column.
                RaisePropertyChanged("VisionWorkflowItemType_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VisionWorkflowItemType", oldvalue)
        End Set
    End Property

    Public ReadOnly Property VisionWorkflowItemType_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItemType", strLabel) Then
                Return EnsembleViewModel.GetTextString("VisionWorkflowItemType",  "Vision Workflow Item Type")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItemType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItemType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    ' The item type is shown under ShowDefault in both modes, including View mode
                    ' with no type set.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItemType_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("VisionWorkflowItemType")
            If strUserToolTip = "" Then Return "Enter VisionWorkflowItemType"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property VisionWorkflowItemModel.TortenixForm
    ''' </summary>
    ''' <returns>System.Guid</returns>
    <VSEditor("tblVisionWorkflowItem", "TortenixForm")>
    Property TortenixForm As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Both branches return the model's value. An unset TortenixForm comes back as an
                ' empty Guid?, which TortenixForm_IsChecked and the selected-link getter treat as
                ' no form linked.
                If ItemModel.TortenixForm IsNot Nothing Then
                    Return ItemModel.TortenixForm
                Else
                    Return Nothing
                End If
            Else
                If LKVisionWorkflowItemViewModel IsNot Nothing Then
                    Return LKVisionWorkflowItemViewModel.GetValue(Of System.Guid?)("TortenixForm")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Guid?)
            ' Unlike the string setters, this one accepts Nothing and clears the link;
            ' TortenixForm_IsChecked relies on that when the box is unchecked.
            Dim oldvalue As System.Guid? = ItemModel.TortenixForm

            If ChangePropertyValue(ItemModel.TortenixForm, value, "TortenixForm") Then
                RaisePropertyChanged("TortenixForm")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TortenixForm", oldvalue)
        End Set
    End Property

    Public ReadOnly Property TortenixForm_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TortenixForm", strLabel) Then
                Return EnsembleViewModel.GetTextString("TortenixForm",  "Tortenix Form")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Property TortenixForm_IsChecked As Boolean
        Get
            Return (TortenixForm IsNot Nothing)
        End Get
        Set(value As Boolean)
            ' The checked state is derived rather than stored, so it is captured before any
            ' assignment clears or sets TortenixForm.
            Dim oldvalue As Boolean = (TortenixForm IsNot Nothing)
            ' Unchecking clears the link. Checking links the first available form. With none
            ' available a message is shown and TortenixForm stays Nothing, so the box reads back
            ' as unchecked.
            If Not value Then
                ' Goes through the TortenixForm setter, so clearing also marks the item modified
                ' and reports through PropertyModified. The cached selected-form field is left as
                ' it was and is checked again only when TortenixForm holds a value.
                TortenixForm = Nothing
            Else
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & TortenixForm_Label, "No '" & "Tortenix Forms" & "' found. Please close this form and define at least one '" & "Tortenix Form" & "' in order to select this option")
                Else
                    ' Assigning the selection sets TortenixForm through the selection setter,
                    ' which also marks the item modified.
                    TortenixForm_TortenixFormLK = AvailableTortenixFormLK(0)
                    ' The selection setter raises no notification of its own, so the bound
                    ' selection control is told here that its value moved.
                    RaisePropertyChanged("TortenixForm_TortenixFormLK")
                End If
            End If
            ' Raised in every branch, including the refused one, so the binding rereads the
            ' getter. The visibility flag is included because TortenixForm_Visible hides the field
            ' in View mode when no form is linked.
            RaisePropertyChanged("TortenixForm_IsChecked")
            RaisePropertyChanged("TortenixForm_Visible")
            ' The old checked state is reported even when a refused check changed nothing, so user
            ' code may receive an unchanged value here.
            PropertyModified("TortenixForm_IsChecked", oldvalue)
        End Set
    End Property

    Public ReadOnly Property TortenixForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the form field is hidden when no form is linked.
                            If TortenixForm Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TortenixForm_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("TortenixForm")
            If strUserToolTip = "" Then Return "Enter TortenixForm"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property VisionWorkflowItemModel.VisionObservation
    ''' </summary>
    ''' <returns>System.Guid</returns>
    <VSEditor("tblVisionWorkflowItem", "VisionObservation")>
    Property VisionObservation As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.VisionObservation IsNot Nothing Then
                    Return ItemModel.VisionObservation
                Else
                    Return Nothing
                End If
            Else
                If LKVisionWorkflowItemViewModel IsNot Nothing Then
                    Return LKVisionWorkflowItemViewModel.GetValue(Of System.Guid?)("VisionObservation")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Guid?)
            Dim oldvalue As System.Guid? = ItemModel.VisionObservation

            If ChangePropertyValue(ItemModel.VisionObservation, value, "VisionObservation") Then
                RaisePropertyChanged("VisionObservation")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VisionObservation", oldvalue)
        End Set
    End Property

    Public ReadOnly Property VisionObservation_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VisionObservation", strLabel) Then
                Return EnsembleViewModel.GetTextString("VisionObservation",  "Vision Observation")
            Else
                Return strLabel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Works like TortenixForm_IsChecked for the observation link: the box is checked exactly when
    ''' VisionObservation holds a value.
    ''' </summary>
    Property VisionObservation_IsChecked As Boolean
        Get
            Return (VisionObservation IsNot Nothing)
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = (VisionObservation IsNot Nothing)
            ' Unchecking clears the observation link through the VisionObservation setter, which
            ' marks the item modified.
            If Not value Then
                VisionObservation = Nothing
            Else
                ' With no non-archived observations to choose from, the user gets a message and
                ' VisionObservation stays empty, so the box reads unchecked again after the
                ' notification below.
                If AvailableVisionObservationLK.Count = 0 Then
                    DisplayMessage("Select " & VisionObservation_Label, "No '" & "Vision Observations" & "' found. Please close this form and define at least one '" & "Vision Observation" & "' in order to select this option")
                Else
                    ' Checking links the first entry of the available list, and the selection
                    ' setter copies its ID into VisionObservation. Rechecking an already linked
                    ' item replaces that link with the first entry.
                    VisionObservation_VisionObservationLK = AvailableVisionObservationLK(0)
                    RaisePropertyChanged("VisionObservation_VisionObservationLK")
                End If
            End If
            RaisePropertyChanged("VisionObservation_IsChecked")
            RaisePropertyChanged("VisionObservation_Visible")
            PropertyModified("VisionObservation_IsChecked", oldvalue)
        End Set
    End Property

    Public ReadOnly Property VisionObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when no observation is linked.
                            If VisionObservation Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VisionObservation_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("VisionObservation")
            If strUserToolTip = "" Then Return "Enter VisionObservation"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property VisionWorkflowItemModel.TaskDescription
    ''' </summary>
    ''' <returns>String</returns>
    <VSEditor("tblVisionWorkflowItem", "TaskDescription", MaxLength:=4000)>
    Property TaskDescription As String
        Get
            If Bootstrapper.isDesignMode Then Return "(TaskDescription Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.TaskDescription
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                Return LKVisionWorkflowItemViewModel.GetValue(Of String)("TaskDescription")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored; assigning an empty string is the way to clear the task text.
            If value Is Nothing Then Exit Property

            Dim oldvalue As String = ItemModel.TaskDescription

            If ChangePropertyValue(ItemModel.TaskDescription, value, "TaskDescription") Then
                RaisePropertyChanged("TaskDescription")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TaskDescription", oldvalue)
        End Set
    End Property

    Public ReadOnly Property TaskDescription_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TaskDescription", strLabel) Then
                Return EnsembleViewModel.GetTextString("TaskDescription",  "Task Description")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property TaskDescription_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskDescription")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Same rule as for the item description: in View mode both an empty
                            ' and a Nothing task description hide the field.
                            If TaskDescription = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TaskDescription_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("TaskDescription")
            If strUserToolTip = "" Then Return "Enter TaskDescription"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property VisionWorkflowItemModel.StartDateOffset
    ''' </summary>
    ''' <returns>Integer</returns>
    <VSEditor("tblVisionWorkflowItem", "StartDateOffset")>
    Property StartDateOffset As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.StartDateOffset
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                Return LKVisionWorkflowItemViewModel.GetValue(Of Integer)("StartDateOffset")
            End If
            Return Nothing
        End Get
        Set(value As Integer)
            Dim oldvalue As Integer = ItemModel.StartDateOffset

            If ChangePropertyValue(ItemModel.StartDateOffset, value, "StartDateOffset") Then
                RaisePropertyChanged("StartDateOffset")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("StartDateOffset", oldvalue)
        End Set
    End Property

    Public ReadOnly Property StartDateOffset_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("StartDateOffset", strLabel) Then
                Return EnsembleViewModel.GetTextString("StartDateOffset",  "Start Date Offset")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property StartDateOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An offset of 0 hides the field in View mode; positive and negative
                            ' offsets, such as 5 or -2, both count as values and show.
                            If StartDateOffset = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDateOffset_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("StartDateOffset")
            If strUserToolTip = "" Then Return "Enter StartDateOffset"
            Return strUserToolTip
        End Get
    End Property

    Public ReadOnly Property ResponsibilityOf_Formatted As String
        Get
            Dim _FormattedValue As String = ""
            If Not UserGetFormattedValue("ResponsibilityOf", _FormattedValue) Then
                ' Checked before the Select, so a Nothing code yields an empty string without
                ' reaching the comparisons.
                If ResponsibilityOf Is Nothing Then
                    _FormattedValue = ""
                Else
                    ' Single-letter codes map to role names: M gives Moderator and T gives
                    ' Teacher. Any other code gives an empty string.
                    Select Case ResponsibilityOf
                        Case "M"
                            _FormattedValue = "Moderator"
                        Case "T"
                            _FormattedValue = "Teacher"
                        Case Else
                            _FormattedValue = ""
                    End Select
                End If
            End If
            Return _FormattedValue
        End Get
    End Property


    ''' <summary>
    ''' Property VisionWorkflowItemModel.ResponsibilityOf
    ''' </summary>
    ''' <returns>String</returns>
    <VSEditor("tblVisionWorkflowItem", "ResponsibilityOf", MaxLength:=1)>
    Property ResponsibilityOf As String
        Get
            If Bootstrapper.isDesignMode Then Return "M"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ResponsibilityOf
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                Return LKVisionWorkflowItemViewModel.GetValue(Of String)("ResponsibilityOf")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing code is ignored, so the responsibility can be replaced here but not
            ' cleared to Nothing.
            If value Is Nothing Then Exit Property

            Dim oldvalue As String = ItemModel.ResponsibilityOf

            If ChangePropertyValue(ItemModel.ResponsibilityOf, value, "ResponsibilityOf") Then
                RaisePropertyChanged("ResponsibilityOf")
                ' ResponsibilityOf_Formatted is derived from this value, so its change is
                ' announced together with it.
                RaisePropertyChanged("ResponsibilityOf_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ResponsibilityOf", oldvalue)
        End Set
    End Property

    Public ReadOnly Property ResponsibilityOf_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ResponsibilityOf", strLabel) Then
                Return EnsembleViewModel.GetTextString("ResponsibilityOf",  "Responsibility Of")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property ResponsibilityOf_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResponsibilityOf")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty or Nothing code hides the field in View mode.
                            If ResponsibilityOf = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ResponsibilityOf_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("ResponsibilityOf")
            If strUserToolTip = "" Then Return "Enter ResponsibilityOf"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property VisionWorkflowItemModel.Mandatory
    ''' </summary>
    ''' <returns>Boolean</returns>
    <VSEditor("tblVisionWorkflowItem", "Mandatory")>
    Property Mandatory As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.Mandatory
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                Return LKVisionWorkflowItemViewModel.GetValue(Of Boolean)("Mandatory")
            End If
            ' Nothing converts to False, so with no model and no lookup row the item reads as not
            ' mandatory.
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = ItemModel.Mandatory

            If ChangePropertyValue(ItemModel.Mandatory, value, "Mandatory") Then
                RaisePropertyChanged("Mandatory")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Mandatory", oldvalue)
        End Set
    End Property

    Public ReadOnly Property Mandatory_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Mandatory", strLabel) Then
                Return EnsembleViewModel.GetTextString("Mandatory",  "Mandatory")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property Mandatory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mandatory")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    ' A False flag is still shown in View mode; only user code can hide this
                    ' field.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Mandatory_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("Mandatory")
            If strUserToolTip = "" Then Return "Enter Mandatory"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property VisionWorkflowItemModel.Duration
    ''' </summary>
    ''' <returns>Integer</returns>
    <VSEditor("tblVisionWorkflowItem", "Duration")>
    Property Duration As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Duration
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                Return LKVisionWorkflowItemViewModel.GetValue(Of Integer)("Duration")
            End If
            Return Nothing
        End Get
        Set(value As Integer)
            Dim oldvalue As Integer = ItemModel.Duration

            If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then
                RaisePropertyChanged("Duration")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Duration", oldvalue)
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Duration", strLabel) Then
                Return EnsembleViewModel.GetTextString("Duration",  "Duration")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A duration of 0 hides the field in View mode.
                            If Duration = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("Duration")
            If strUserToolTip = "" Then Return "Enter Duration"
            Return strUserToolTip
        End Get
    End Property

    Public ReadOnly Property Submitted_Formatted As String
        Get
            Dim _FormattedValue As String = ""
            If Not UserGetFormattedValue("Submitted", _FormattedValue) Then
                ' Formats with the UI culture of the calling thread: a two-digit day, the
                ' culture's abbreviated month name and a two-digit year, joined by hyphens. An
                ' empty date gives an empty string.
                If Submitted IsNot Nothing Then _FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Submitted)
            End If
            Return _FormattedValue
        End Get
    End Property


    ''' <summary>
    ''' Property VisionWorkflowItemModel.Submitted
    ''' </summary>
    ''' <returns>Date</returns>
    <VSEditor("tblVisionWorkflowItem", "Submitted")>
    Property Submitted As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Submitted IsNot Nothing Then
                    Return ItemModel.Submitted
                Else
                    Return Nothing
                End If
            Else
                If LKVisionWorkflowItemViewModel IsNot Nothing Then
                    Return LKVisionWorkflowItemViewModel.GetValue(Of Date?)("Submitted")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            Dim oldvalue As Date? = ItemModel.Submitted

            ' Nothing is accepted here and clears the date; the formatted companion is announced
            ' together with the raw value.
            If ChangePropertyValue(ItemModel.Submitted, value, "Submitted") Then
                RaisePropertyChanged("Submitted")
                RaisePropertyChanged("Submitted_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Submitted", oldvalue)
        End Set
    End Property

    Public ReadOnly Property Submitted_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Submitted", strLabel) Then
                Return EnsembleViewModel.GetTextString("Submitted",  "Submitted")
            Else
                Return strLabel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when a submission date is present.
    ''' </summary>
    Property Submitted_IsChecked As Boolean
        Get
            Return (Submitted IsNot Nothing)
        End Get
        Set(value As Boolean)
            ' Derived from Submitted before it changes, so PropertyModified can report the prior
            ' state.
            Dim oldvalue As Boolean = (Submitted IsNot Nothing)
            If Not value Then
                Submitted = Nothing
            Else
                ' Checking stamps today's local date with the time part set to midnight. Checking
                ' an item that already has a date overwrites it with today's.
                Submitted = Date.Now.Date
            End If
            RaisePropertyChanged("Submitted_IsChecked")
            RaisePropertyChanged("Submitted_Visible")
            PropertyModified("Submitted_IsChecked", oldvalue)
        End Set
    End Property

    Public ReadOnly Property Submitted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Submitted")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode while no submission date is recorded.
                            If Submitted Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Submitted_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("Submitted")
            If strUserToolTip = "" Then Return "Enter Submitted"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property VisionWorkflowItemModel.Progress
    ''' </summary>
    ''' <returns>Single</returns>
    <VSEditor("tblVisionWorkflowItem", "Progress")>
    Property Progress As Single
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Progress
            ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
                Return LKVisionWorkflowItemViewModel.GetValue(Of Single)("Progress")
            End If
            ' Nothing converts to 0 for Single, the same value Progress_Visible treats as empty.
            Return Nothing
        End Get
        Set(value As Single)
            Dim oldvalue As Single = ItemModel.Progress

            If ChangePropertyValue(ItemModel.Progress, value, "Progress") Then
                RaisePropertyChanged("Progress")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Progress", oldvalue)
        End Set
    End Property

    Public ReadOnly Property Progress_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Progress", strLabel) Then
                Return EnsembleViewModel.GetTextString("Progress",  "Progress")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property Progress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Progress")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Progress is a Single compared with 0 exactly: 0 hides the field in
                            ' View mode, while any fraction such as 0.25 shows.
                            If Progress = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Progress_ToolTip As String
        Get
            Dim strUserToolTip As String = UserDefinedToolTip("Progress")
            If strUserToolTip = "" Then Return "Enter Progress"
            Return strUserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Defines Form Width for user defined forms.
    ''' </summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property FormWidth As Integer
        Get
            ' The user-code width is used only when it is positive; a result of 0 or -1 gives the
            ' default of 800. On the positive path the hook is called twice, once to test and once
            ' to return.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    ''' <summary>
    ''' Defines Form Height for user defined forms.
    ''' </summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule for the height: a positive user value wins, otherwise 650.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 650
        End Get
    End Property

#End Region

#Region "vmLK"

    Private Property vmLK As ObservableCollection(Of ILKVisionWorkflowItemViewModel)

#End Region

#Region "LKViewModel"

    Public ReadOnly Property LKVisionWorkflowItemViewModel() As LKVisionWorkflowItemViewModel
        Get
            ' LKViewModel belongs to the base class and is filled by InitLookupViewModel. The
            ' column getters fall back to this typed accessor when ItemModel is Nothing.
            Return LKViewModel
        End Get
    End Property

#End Region

#Region "Parent ViewModels"

    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' A stand-alone item has no record card or container above it, so both parent
            ' accessors return Nothing instead of failing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "Linked Properties"

#Region "LKVisionWorkflowViewModel Lookup Source list"

    ''' <summary>
    ''' VisionWorkflowLK holds available items to select on Link for VisionWorkflow
    ''' </summary>
    Dim m_VisionWorkflowLK As List(Of LKVisionWorkflowViewModel)
    
    Public Property VisionWorkflowLK() As List(Of LKVisionWorkflowViewModel)
        Get
            ' This list serves only a stand-alone item. With a parent collection set, the getter
            ' throws instead of deferring to the collection the way TortenixFormLK and
            ' VisionObservationLK do.
            If Not ParentCollection Is Nothing Then Throw New Exception("You cannot refer to VisionWorkflowLK When using this model with a parent collection")
            ' For a stand-alone item this is the list LoadLookups filled, or Nothing before it has
            ' run.
            Return m_VisionWorkflowLK
        End Get
        Set(value As List(Of LKVisionWorkflowViewModel))
            ' Replacing the list announces VisionWorkflow rather than the list property itself.
            ' The setter works with or without a parent collection, unlike the getter.
            If ChangePropertyValue(m_VisionWorkflowLK, value) Then
                RaisePropertyChanged("VisionWorkflow")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableVisionWorkflowLK() As List(Of LKVisionWorkflowViewModel)
        Get
            ' GetAvailableLK lets the base class or user code supply the selectable entries; a
            ' sequence it returns is used as is, archived entries included. Otherwise entries with
            ' Archive set are filtered out of the full list.
            Dim availableLKs As IEnumerable(Of LKVisionWorkflowViewModel) = GetAvailableLK(Of LKVisionWorkflowViewModel)()
            If availableLKs IsNot Nothing Then Return availableLKs.ToList()
            If Not VisionWorkflowLK Is Nothing Then
                ' For example, a list of three workflows with one archived yields two. A Nothing
                ' list yields Nothing rather than an empty list.
                Return VisionWorkflowLK.Where(Function(x) x.Archive = False).ToList()
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "LKTortenixFormViewModel Lookup Source list"

    ''' <summary>
    ''' TortenixFormLK holds available items to select on Link for TortenixForm
    ''' </summary>
    Dim m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    
    Public Property TortenixFormLK() As List(Of LKTortenixFormViewModel)
        Get
            ' With a parent collection, every item shares the collection's list, so one lookup
            ' load serves all rows.
            If Not ParentCollection Is Nothing Then Return ParentCollection.TortenixFormLK
            ' A stand-alone item uses its own list, filled by LoadLookups, and gets Nothing before
            ' that.
            Return m_TortenixFormLK
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            ' The change notice names TortenixForm, so bindings on the link re-evaluate once the
            ' list arrives.
            If ChangePropertyValue(m_TortenixFormLK, value) Then
                RaisePropertyChanged("TortenixForm")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTortenixFormLK() As List(Of LKTortenixFormViewModel)
        Get
            ' Same resolution order as for workflows: a supplied sequence first, otherwise the
            ' non-archived entries of TortenixFormLK, otherwise Nothing.
            Dim availableLKs As IEnumerable(Of LKTortenixFormViewModel) = GetAvailableLK(Of LKTortenixFormViewModel)()
            If availableLKs IsNot Nothing Then Return availableLKs.ToList()
            If Not TortenixFormLK Is Nothing Then
                Return TortenixFormLK.Where(Function(x) x.Archive = False).ToList()
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "LKVisionObservationViewModel Lookup Source list"

    ''' <summary>
    ''' VisionObservationLK holds available items to select on Link for VisionObservation
    ''' </summary>
    Dim m_VisionObservationLK As List(Of LKVisionObservationViewModel)
    
    Public Property VisionObservationLK() As List(Of LKVisionObservationViewModel)
        Get
            ' Shared from the parent collection when one is set, like TortenixFormLK; otherwise
            ' the local list, which is Nothing until LoadLookups has run.
            If Not ParentCollection Is Nothing Then Return ParentCollection.VisionObservationLK
            Return m_VisionObservationLK
        End Get
        Set(value As List(Of LKVisionObservationViewModel))
            If ChangePropertyValue(m_VisionObservationLK, value) Then
                RaisePropertyChanged("VisionObservation")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableVisionObservationLK() As List(Of LKVisionObservationViewModel)
        Get
            Dim availableLKs As IEnumerable(Of LKVisionObservationViewModel) = GetAvailableLK(Of LKVisionObservationViewModel)()
            If availableLKs IsNot Nothing Then Return availableLKs.ToList()
            If Not VisionObservationLK Is Nothing Then
                Return VisionObservationLK.Where(Function(x) x.Archive = False).ToList()
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "LK Selected Item"


    Dim m_TortenixForm_TortenixFormLK As LKTortenixFormViewModel
    ''' <summary>
    ''' TortenixForm_TortenixFormLK holds the selected item in the list of options for TortenixForm
    ''' When this LK is selected, then TortenixForm is set to TortenixForm_TortenixFormLK.ID.
    ''' </summary>
    Public Property TortenixForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            ' No form linked means no selection, whatever is cached.
            If TortenixForm IsNot Nothing Then
                ' When the item sits under a form's own record card, that card's lookup view model
                ' is returned directly without consulting any list. GetType Is compares exact
                ' types, so a card of a type derived from TortenixFormViewModel does not take this
                ' branch.
                If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TortenixFormViewModel) Then
                    Return DirectCast(ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                    Return Nothing
                End If
                ' The cached selection is reused while its ID still matches TortenixForm.
                ' Otherwise the list is scanned in order and the first entry with that ID is
                ' cached. TortenixForm holds a value here, so the comparison is defined.
                If m_TortenixForm_TortenixFormLK Is Nothing OrElse m_TortenixForm_TortenixFormLK.ID <> TortenixForm Then
                    If Not ParentCollection Is Nothing Then
                        For Each vm As LKTortenixFormViewModel In ParentCollection.TortenixFormLK
                            If vm.ID = TortenixForm Then
                                m_TortenixForm_TortenixFormLK = vm
                                Exit For
                            End If
                        Next
                    Else
                        ' A stand-alone item scans its own list in the same first-match order.
                        For Each vm As LKTortenixFormViewModel In TortenixFormLK
                            If vm.ID = TortenixForm Then
                                m_TortenixForm_TortenixFormLK = vm
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' If no entry carries the ID and nothing was cached, Nothing is returned, and the
                ' display properties below then return Nothing as well.
                Return m_TortenixForm_TortenixFormLK
            End If
            Return Nothing
        End Get
        Set(value As LKTortenixFormViewModel)
            ' The cache is replaced first, so the getter keeps returning this entry as long as its
            ' ID matches TortenixForm.
            m_TortenixForm_TortenixFormLK = value
            ' A comparison with an empty TortenixForm gives no result rather than True, so the
            ' explicit Is Nothing test lets the first selection copy its ID across. Assigning
            ' Nothing only clears the cached selection; TortenixForm keeps its value.
            If m_TortenixForm_TortenixFormLK IsNot Nothing AndAlso (TortenixForm <> m_TortenixForm_TortenixFormLK.ID OrElse TortenixForm Is Nothing) Then
                TortenixForm = m_TortenixForm_TortenixFormLK.ID
                ' Attached items flag the parent collection; a detached item flags only itself.
                If Attached Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property TortenixForm_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Resolved through the selected-link getter on every read, so the name is Nothing when
            ' no form is linked or the ID is not in the list.
            Dim _vm As LKTortenixFormViewModel = TortenixForm_TortenixFormLK
            If _vm Is Nothing Then Return Nothing
            Return _vm.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' TortenixFormDsc Property of Linked LKTortenixFormViewModel for the property TortenixFormLK
    ''' </summary>
    ''' <returns>String</returns>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property TortenixForm_TortenixFormDsc As String
        Get
            ' The linked form's description and CSS are read from the resolved selection, so they
            ' are Nothing whenever TortenixForm_TortenixFormLK is.
            If Bootstrapper.isDesignMode Then Return "(TortenixFormDsc Value)"
            Dim _vm As LKTortenixFormViewModel = TortenixForm_TortenixFormLK
            If _vm Is Nothing Then Return Nothing
            Return _vm.TortenixFormDsc
        End Get
    End Property

    Public ReadOnly Property TortenixForm_TortenixFormDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TortenixForm_TortenixFormDsc", strLabel) Then
                ' User code is asked under the prefixed name TortenixForm_TortenixFormDsc, while
                ' the text table is keyed by the bare column name TortenixFormDsc.
                Return EnsembleViewModel.GetTextString("TortenixFormDsc",  "Tortenix Form")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property TortenixForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when the linked description is empty or no form
                            ' resolves, since a Nothing description equals an empty string under
                            ' VB's =.
                            If TortenixForm_TortenixFormDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' TortenixFormCSS Property of Linked LKTortenixFormViewModel for the property TortenixFormLK
    ''' </summary>
    ''' <returns>String</returns>
    <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
    Public ReadOnly Property TortenixForm_TortenixFormCSS As String
        Get
            If Bootstrapper.isDesignMode Then Return "(TortenixFormCSS Value)"
            Dim _vm As LKTortenixFormViewModel = TortenixForm_TortenixFormLK
            If _vm Is Nothing Then Return Nothing
            Return _vm.TortenixFormCSS
        End Get
    End Property

    Public ReadOnly Property TortenixForm_TortenixFormCSS_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TortenixForm_TortenixFormCSS", strLabel) Then
                Return EnsembleViewModel.GetTextString("TortenixFormCSS",  "Tortenix Form CSS")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property TortenixForm_TortenixFormCSS_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormCSS")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If TortenixForm_TortenixFormCSS = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Archive Property of Linked LKTortenixFormViewModel for the property TortenixFormLK
    ''' </summary>
    ''' <returns>Boolean</returns>
    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property TortenixForm_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim _vm As LKTortenixFormViewModel = TortenixForm_TortenixFormLK
            ' Nothing converts to False, so an unresolved link reports the form as not archived.
            If _vm Is Nothing Then Return Nothing
            Return _vm.Archive
        End Get
    End Property

    Public ReadOnly Property TortenixForm_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("TortenixForm_Archive", strLabel) Then
                ' The text key Archive is the same for the form and observation archive flags, so
                ' both share one caption unless user code, asked under the prefixed names,
                ' supplies its own.
                Return EnsembleViewModel.GetTextString("Archive",  "Archive")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property TortenixForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    ' The form's archive flag is shown under ShowDefault in every mode, even when
                    ' it is False or no form resolves.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Dim m_VisionObservation_VisionObservationLK As LKVisionObservationViewModel
    ''' <summary>
    ''' VisionObservation_VisionObservationLK holds the selected item in the list of options for VisionObservation
    ''' When this LK is selected, then VisionObservation is set to VisionObservation_VisionObservationLK.ID.
    ''' </summary>
    Public Property VisionObservation_VisionObservationLK As LKVisionObservationViewModel
        Get
            ' Follows the same resolution as TortenixForm_TortenixFormLK: first an owning
            ' observation record card, then a cached entry, then a first-match scan of the shared
            ' or local list.
            If VisionObservation IsNot Nothing Then
                ' Only an exact type match takes this branch, and the observation card's own
                ' lookup view model is then returned as the selection.
                If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VisionObservationViewModel) Then
                    Return DirectCast(ParentCollection.ParentRecordCardViewModel, VisionObservationViewModel).LKVisionObservationViewModel
                ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.VisionObservationLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso VisionObservationLK Is Nothing Then
                    Return Nothing
                End If
                ' The cache is kept while its ID equals VisionObservation; a differing ID triggers
                ' a new scan that stops at the first match.
                If m_VisionObservation_VisionObservationLK Is Nothing OrElse m_VisionObservation_VisionObservationLK.ID <> VisionObservation Then
                    If Not ParentCollection Is Nothing Then
                        For Each vm As LKVisionObservationViewModel In ParentCollection.VisionObservationLK
                            If vm.ID = VisionObservation Then
                                m_VisionObservation_VisionObservationLK = vm
                                Exit For
                            End If
                        Next
                    Else
                        For Each vm As LKVisionObservationViewModel In VisionObservationLK
                            If vm.ID = VisionObservation Then
                                m_VisionObservation_VisionObservationLK = vm
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_VisionObservation_VisionObservationLK
            End If
            Return Nothing
        End Get
        Set(value As LKVisionObservationViewModel)
            ' Storing Nothing only drops the cached selection; VisionObservation keeps its value,
            ' and the getter rebuilds the cache from the list on its next read.
            m_VisionObservation_VisionObservationLK = value
            ' The explicit Is Nothing test covers the first selection, where comparing with an
            ' empty VisionObservation gives no True result. An unchanged ID skips the write, so no
            ' modified flag is set.
            If m_VisionObservation_VisionObservationLK IsNot Nothing AndAlso (VisionObservation <> m_VisionObservation_VisionObservationLK.ID OrElse VisionObservation Is Nothing) Then
                VisionObservation = m_VisionObservation_VisionObservationLK.ID
                If Attached Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property VisionObservation_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Nothing when no observation is linked or its ID is missing from the list.
            Dim _vm As LKVisionObservationViewModel = VisionObservation_VisionObservationLK
            If _vm Is Nothing Then Return Nothing
            Return _vm.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' VisionObservationDsc Property of Linked LKVisionObservationViewModel for the property VisionObservationLK
    ''' </summary>
    ''' <returns>String</returns>
    <VSEditor("tblVisionObservation", "VisionObservationDsc", MaxLength:=100)>
    Public ReadOnly Property VisionObservation_VisionObservationDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(VisionObservationDsc Value)"
            Dim _vm As LKVisionObservationViewModel = VisionObservation_VisionObservationLK
            If _vm Is Nothing Then Return Nothing
            Return _vm.VisionObservationDsc
        End Get
    End Property

    Public ReadOnly Property VisionObservation_VisionObservationDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VisionObservation_VisionObservationDsc", strLabel) Then
                Return EnsembleViewModel.GetTextString("VisionObservationDsc",  "Vision Observation")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservation_VisionObservationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservation_VisionObservationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If VisionObservation_VisionObservationDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Archive Property of Linked LKVisionObservationViewModel for the property VisionObservationLK
    ''' </summary>
    ''' <returns>Boolean</returns>
    <VSEditor("tblVisionObservation", "Archive")>
    Public ReadOnly Property VisionObservation_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim _vm As LKVisionObservationViewModel = VisionObservation_VisionObservationLK
            ' Nothing converts to False, so an unresolved observation reports not archived.
            If _vm Is Nothing Then Return Nothing
            Return _vm.Archive
        End Get
    End Property

    Public ReadOnly Property VisionObservation_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("VisionObservation_Archive", strLabel) Then
                Return EnsembleViewModel.GetTextString("Archive",  "Archive")
            Else
                Return strLabel
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservation_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservation_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefault
                    ' The observation's archive flag is shown under ShowDefault in every mode,
                    ' even when it is False.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' ParentCollection is assigned through its property first, so ParentListCollection is linked
    ''' before the item is added. With Attach True, the item joins the collection's vmList and later
    ''' edits flag the collection modified; ParentCollection must then be non-Nothing.
    ''' </summary>
    Public Sub New(ParentCollection As VisionWorkflowItemViewModelCollection,
                                    Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Attached = Attach

        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If

        ' Runs last, after the parent link and Attached are in place.
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Selects the first tab and sets the plural item-type text. Outside the designer it also
    ''' builds the default menu and toolbar.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "VisionWorkflowItems"

        'Setup the default Menu and Toolbar
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()

    End Sub

    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' The lookup view model starts with an empty LKVisionWorkflowItemModel.
    ''' LKVisionWorkflowItemViewModel returns it, and the column getters read it when ItemModel is
    ''' Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim newLKViewModel As New LKVisionWorkflowItemViewModel()
        newLKViewModel.LKVisionWorkflowItemModel = New LKVisionWorkflowItemModel
        LKViewModel = newLKViewModel
    End Sub

    Public Shared ReadOnly Property VisionWorkflowItemViewModel_DesignMode() As VisionWorkflowItemViewModel
        Get
            ' Builds an attached item inside a new, empty collection and gives it a fresh model,
            ' so the designer can bind to every property; the getters return fixed values in
            ' design mode.
            Dim _VisionWorkflowItemViewModel As New VisionWorkflowItemViewModel(New VisionWorkflowItemViewModelCollection, True)
            With _VisionWorkflowItemViewModel
                .ItemModelBase = New VisionWorkflowItemModel
            End With
            Return _VisionWorkflowItemViewModel
        End Get
    End Property

#Region "GetItem"

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the key on the base ID before delegating, so the overload below fetches this
        ' record.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

#End Region

#Region "private GetItem Load the model and populate the VM properties"

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Dim result As ServerReplyContext
        ' The dependants mask is stored on the item even when no fetch happens.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports nothing to fetch, a new ServerReplyContext is returned and
        ' no lookup or proxy call is made.
        If Not UpdateRequired() Then
            result = New ServerReplyContext
        Else
            ' Only a stand-alone item loads lookups itself; inside a collection the shared lists
            ' come from the parent. LookupsLoaded takes the result, which LoadLookups returns as
            ' True.
            If ParentCollection Is Nothing Then
                LookupsLoaded = Await LoadLookups()
            End If
            BeforeGetItem()
            Dim VisionWorkflowItemProxy As New VisionWorkflowItemProxy()
            ' The fetch uses the ID stored on the item, so either the overload taking an ID or
            ' earlier code must have set it.
            Dim ServerReplyContext As ServerModelReplyContext(Of VisionWorkflowItemModel) = Await VisionWorkflowItemProxy.GetVisionWorkflowItemAsync(Me.ID, False)
            If ServerReplyContext.Success Then
                ' A successful call with no model is turned into a failure carrying a not-found
                ' message with the requested ID, and is returned before any state changes.
                If ServerReplyContext.Model Is Nothing Then
                    ServerReplyContext.ResultInformation = ""
                    ServerReplyContext.Success = False
                    ServerReplyContext.ErrorContext = New ErrorContext(String.Format("VisionWorkflowItem with ID {0} not found", Me.ID), "", "")
                    Return ServerReplyContext.ToServerReplyContext
                Else
                    ' Assigning the model first lets LoadLinkedTables and the AfterGetItem hook
                    ' see the loaded values.
                    ItemModel = ServerReplyContext.Model
                    LoadLinkedTables()
                    AfterGetItem()
                    ' An empty property name tells INotifyPropertyChanged listeners that every
                    ' property may have changed, so all bindings refresh at once.
                    RaisePropertyChanged("")
                    ' Cleared last, so anything set during loading or by AfterGetItem does not
                    ' leave the freshly read item flagged as modified.
                    Modified = False
                End If
            End If
            ' A failed proxy call skips the model assignment, and its reply is returned as it
            ' came.
            result = ServerReplyContext.ToServerReplyContext
        End If
        Return result
    End Function

#End Region

#Region "ViewModel Overrides"

#Region "Save"

    ''' <summary>
    ''' Save method updates the model into the database
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' Each stage returns a ServerReplyContext, and the first failure is returned at once with
        ' Modified untouched. The stages run in order: OKToSave, BeforeUpdateUserCode, the proxy
        ' update, then AfterUpdateUserCode.
        Dim result As ServerReplyContext
        result = OKToSave()
        If Not result.Success Then Return result

        result = Await BeforeUpdateUserCode()
        If Not result.Success Then Return result

        Dim VisionWorkflowItemProxy As New VisionWorkflowItemProxy
        ' The model is sent as it is held; a failure here stops the save before
        ' AfterUpdateUserCode runs.
        result = Await VisionWorkflowItemProxy.UpdateVisionWorkflowItemAsync(Me.ItemModel, False)
        If Not result.Success Then Return result

        result = Await AfterUpdateUserCode()
        If Not result.Success Then Return result

        ' The item is marked clean only after every stage has succeeded, and only then is the sync
        ' update attempted.
        Modified = False
        Await UpdateLKData(VisionWorkflowItemProxy)
        ' The result returned is the AfterUpdateUserCode reply; the sync step does not change it.
        Return result

    End Function

#End Region

#End Region

#Region "Update to Sync Model"

    ''' <summary>
    ''' Mirrors the saved item into the sync store through the same proxy. An added or modified
    ''' model is sent whole, a deleted one by key, and a model in neither state sends nothing.
    ''' </summary>
    Public Async Function UpdateLKData(VisionWorkflowItemProxy As VisionWorkflowItemProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim syncModel As New syncVisionWorkflowItemModel()
            With syncModel
                ' The sync fields are read through this view model's properties, which read
                ' ItemModel, so they carry the values just saved.
                .VisionWorkflowItem = VisionWorkflowItem
                .VisionWorkflow = VisionWorkflow
                .VisionWorkflowItemDsc = VisionWorkflowItemDsc
                .VisionWorkflowItemNo = VisionWorkflowItemNo
                .VisionWorkflowItemPredecessor = VisionWorkflowItemPredecessor
                ' VisionWorkflowItemType must hold a value here, because .Value on an empty Byte?
                ' throws InvalidOperationException.
                .VisionWorkflowItemType = VisionWorkflowItemType.Value
                .TortenixForm = TortenixForm
                .VisionObservation = VisionObservation
                .TaskDescription = TaskDescription
                .StartDateOffset = StartDateOffset
                .ResponsibilityOf = ResponsibilityOf
                .Mandatory = Mandatory
                .Duration = Duration
                .Submitted = Submitted
                .Progress = Progress

            End With
            Await VisionWorkflowItemProxy.UpdateVisionWorkflowItemToSyncAsync(True, syncModel, False)
        Else
            If ItemModel.WasDeleted() Then
                ' Deletion needs only the key, taken from VisionWorkflowItem.
                Await VisionWorkflowItemProxy.DeleteVisionWorkflowItemToSyncAsync(True, VisionWorkflowItem, False)
            End If
        End If
    End Function

#End Region

#Region "LoadLookups"

    ''' <summary>
    ''' Fills the three link lists once per item, in this order: workflows, forms, then
    ''' observations, each from its proxy's lookup call with an empty first argument.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded = False Then
            ' The flag is set before the first await, so a second call made while the loads are
            ' pending returns True at once instead of loading again.
            LookupsLoaded = True
            Dim VisionWorkflowProxy As New VisionWorkflowProxy
            ' ConfigureAwait(False) lets the code after each await continue without returning to
            ' the original synchronization context, so the list assignments and change
            ' notifications below may run on a pool thread.
            Dim serverLKModelListReply As ServerLKModelListReplyContext(Of LKVisionWorkflowModel) = Await VisionWorkflowProxy.VisionWorkflowLookupAsync("", False).ConfigureAwait(False)
            Dim items As New List(Of LKVisionWorkflowViewModel)
            If serverLKModelListReply.Success Then
                For Each item As LKVisionWorkflowModel In serverLKModelListReply.ModelList
                    ' Each lookup model is wrapped in its own LK view model in server order. The
                    ' first-match scans and the IsChecked default follow that order.
                    Dim vm As New LKVisionWorkflowViewModel With {.LKVisionWorkflowModel = item}
                    items.Add(vm)
                Next
                ' Assigned through the setter, which raises a change for VisionWorkflow.
                VisionWorkflowLK = items
            Else
                ' A failed lookup still assigns an empty list, so AvailableVisionWorkflowLK
                ' returns an empty list instead of Nothing.
                VisionWorkflowLK = New List(Of LKVisionWorkflowViewModel)
            End If
            ' AvailableVisionWorkflowLK is computed on read, so its new contents must be
            ' announced.
            RaisePropertyChanged("AvailableVisionWorkflowLK")
            RaisePropertyChanged("VisionWorkflow_DisplayName")
            RaisePropertyChanged("VisionWorkflow_DisplayName")

            Dim TortenixFormProxy As New TortenixFormProxy
            Dim ServerLKModelListReplyContextvar As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await TortenixFormProxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)
            Dim itemsvar As New List(Of LKTortenixFormViewModel)
            If ServerLKModelListReplyContextvar.Success Then
                For Each item As LKTortenixFormModel In ServerLKModelListReplyContextvar.ModelList
                    Dim vm As New LKTortenixFormViewModel With {.LKTortenixFormModel = item}
                    itemsvar.Add(vm)
                Next
                ' Assigning raises a change for TortenixForm. With a parent collection set, this
                ' local list is not the one TortenixFormLK returns.
                TortenixFormLK = itemsvar
            Else
                ' A failed lookup leaves an empty list, so AvailableTortenixFormLK has Count 0 and
                ' checking TortenixForm_IsChecked shows the "none found" message.
                TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            ' Announces the recomputed available forms and the display name, which now resolves
            ' against the new list.
            RaisePropertyChanged("AvailableTortenixFormLK")
            RaisePropertyChanged("TortenixForm_DisplayName")
            RaisePropertyChanged("TortenixForm_DisplayName")

            Dim VisionObservationProxy As New VisionObservationProxy
            Dim ServerLKModelListReplyContextvar1 As ServerLKModelListReplyContext(Of LKVisionObservationModel) = Await VisionObservationProxy.VisionObservationLookupAsync("", False).ConfigureAwait(False)
            Dim itemsvar1 As New List(Of LKVisionObservationViewModel)
            If ServerLKModelListReplyContextvar1.Success Then
                For Each item As LKVisionObservationModel In ServerLKModelListReplyContextvar1.ModelList
                    Dim vm As New LKVisionObservationViewModel With {.LKVisionObservationModel = item}
                    itemsvar1.Add(vm)
                Next
                ' Goes through the setter, which raises VisionObservation; with a parent
                ' collection set, the getter still returns the collection's list.
                VisionObservationLK = itemsvar1
            Else
                ' An empty list on failure gives AvailableVisionObservationLK a Count of 0, so
                ' checking VisionObservation_IsChecked shows the none-found message.
                VisionObservationLK = New List(Of LKVisionObservationViewModel)
            End If
            RaisePropertyChanged("AvailableVisionObservationLK")
            RaisePropertyChanged("VisionObservation_DisplayName")
            RaisePropertyChanged("VisionObservation_DisplayName")

        End If
        ' True is returned whether or not any lookup succeeded, and also when the lists were
        ' already loaded.
        Return True
    End Function

#End Region

End Class
