' Wraps one VisionAssignmentItemModel row for data binding. Each stored column is exposed as a
' property with _Label, _Visible, _ToolTip and sometimes _Formatted companions, and each companion
' first asks a user-code hook (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip,
' UserGetFormattedValue) before falling back to a built-in default. Reads come from ItemModel when
' it is loaded and otherwise from the LK view model by column name, while writes go only to
' ItemModel and flag the model, this item and, when attached, the parent collection as modified.
' The read-only VisionWorkflowItem_* properties copy columns from the workflow row selected
' through the VisionWorkflowItemLK list, which the parent collection supplies or LoadLookupsAsync
' fills for a detached item. GetItemAsync fetches the row through VisionAssignmentItemProxy, and
' SaveDataAsync chains the before-update hook, the proxy update, the after-update hook and
' UpdateLKDataAsync, stopping at the first failed reply.
Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class VisionAssignmentItemViewModel : Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Typed view of ParentListCollection. It is Nothing for an item built without a collection,
    ''' and RootViewModel, VisionWorkflowItemLK and GetItemAsync each check for that before using
    ''' it.
    ''' </summary>
    Public ReadOnly Property ParentCollection As VisionAssignmentItemViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed access to ItemModelBase. It is Nothing until the constructor receives a model or
    ''' GetItemAsync loads one. While it is Nothing, every getter falls back to the LK view model
    ''' and every setter ignores the assignment.
    ''' </summary>
    Public Property ItemModel As VisionAssignmentItemModel
        Get
            Return ItemModelBase
        End Get
        Set
            ItemModelBase = Value
        End Set
    End Property


#Region "View Properties"

#Region "AssignmentDate View Property"

    ''' <summary>
    ''' A value supplied by the UserGetFormattedValue hook wins. Otherwise a set date is rendered as
    ''' a two-digit day, the UI culture's abbreviated month name and a two-digit year, and a missing
    ''' date gives an empty string.
    ''' </summary>
    Public ReadOnly Property AssignmentDate_Formatted As String
        Get
            Dim res As String = ""
            If (UserGetFormattedValue("AssignmentDate", res) = False) Then
                If (Me.AssignmentDate.HasValue) Then
                    res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AssignmentDate)
                End If
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Read path shared by every stored column in this class. Design mode returns a fixed value
    ''' without touching any model. Otherwise a loaded ItemModel wins, then the LK view model is
    ''' asked by column name, and with neither source the result is Nothing.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "AssignmentDate")>
    Public Property AssignmentDate As Date?
        Get
            If (IsDesignMode) Then
                ' The string literal is turned into a Date? by Visual Basic's implicit conversion,
                ' so design-time tools get a date without any model being present.
                Return "01-Jan-2000"
            End If

            If Me.ItemModel IsNot Nothing Then
                If ItemModel.AssignmentDate.HasValue() Then
                    Return (ItemModel.AssignmentDate)
                Else
                    Return (Nothing)
                End If
            Else
                ' This branch covers items created from a list entry whose full row has not been
                ' fetched yet; GetValue reads the named column from the LK view model.
                If Me.LKViewModel IsNot Nothing Then
                    Return (LKVisionAssignmentItemViewModel.GetValue(Of Date?)("AssignmentDate"))
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(Value As Date?)
            ' With no ItemModel the assignment is silently ignored, so values can only be written
            ' after a row is loaded by GetItemAsync or passed to the constructor.
            If Me.ItemModel IsNot Nothing Then
                ' The prior value is captured before ChangePropertyValue writes into ItemModel,
                ' because PropertyModified below needs the value as it was before this assignment.
                Dim oldValue As Date? = Me.ItemModel.AssignmentDate
                ' Notifications fire only when ChangePropertyValue reports a change. Both
                ' _Formatted and _Visible read AssignmentDate, so without these two extra
                ' notifications bound views would keep showing the old text and the old
                ' visibility.
                If ChangePropertyValue(ItemModel.AssignmentDate, Value, "AssignmentDate") Then
                    RaisePropertyChanged("AssignmentDate")
                    RaisePropertyChanged("AssignmentDate_Formatted")
                    RaisePropertyChanged("AssignmentDate_Visible")
                End If
                ' The steps from here run even when the value is unchanged, so assigning the same
                ' value still marks the model, this item and its collection as modified and still
                ' calls PropertyModified.
                ItemModel.MarkAsModified()
                ' Only attached items push the flag up to the collection; a detached item sets
                ' only its own Modified.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("AssignmentDate", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A label supplied by UserGetLabelDsc wins. Otherwise the language table is asked for the
    ''' entry keyed by the column name, with the English text as the fallback when no entry exists.
    ''' </summary>
    Public ReadOnly Property AssignmentDate_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("AssignmentDate", res) Then
                res = XperiosLanguage.GetLanguageString("AssignmentDate", "Assignment Date")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable date: checked means a date is present, unchecked means none.
    ''' </summary>
    Public Property AssignmentDate_IsChecked As Boolean
        Get
            Return (AssignmentDate.HasValue)
        End Get
        Set(Value As Boolean)
            ' Presence is recorded before the change so PropertyModified receives the previous
            ' checked state rather than the previous date.
            Dim wasVisible As Boolean = AssignmentDate.HasValue

            ' Checking always writes today's date with the time cut off by Date.Now.Date,
            ' replacing any date that was already set; unchecking clears it. Both paths go through
            ' the AssignmentDate setter, so the modified flags and that setter's notifications
            ' fire there as well.
            If Value = True Then
                AssignmentDate = Date.Now.Date
            Else
                AssignmentDate = Nothing
            End If
            RaisePropertyChanged("AssignmentDate_IsChecked")
            RaisePropertyChanged("AssignmentDate_Visible")

            PropertyModified("AssignmentDate_IsChecked", wasVisible, True)
        End Set
    End Property

    ''' <summary>
    ''' A user-code Hide or Show decides outright. With no user decision the field is shown, except
    ''' in View mode when no date is set, so read-only screens leave out empty fields. Any other
    ''' enum value falls through to the final False.
    ''' </summary>
    Public ReadOnly Property AssignmentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignmentDate")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        If (Not AssignmentDate.HasValue) Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip supplies the text first. An empty result, and also Nothing, because
    ''' Visual Basic compares Nothing equal to an empty string, falls back to the language entry
    ''' with the English default.
    ''' </summary>
    Public ReadOnly Property AssignmentDate_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("AssignmentDate")
            If (res = "") Then
                res = XperiosLanguage.GetLanguageString("AssignmentDate_ToolTip", "Enter Assignment Date")
            End If
            Return res
        End Get
    End Property

#End Region

#Region "Complete View Property"

    ''' <summary>
    ''' Same read path as AssignmentDate. Being a Boolean column, it reads False when there is
    ''' neither ItemModel nor LK view model.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "Complete")>
    Public Property Complete As Boolean
        Get
            If (IsDesignMode) Then
                Return False
            End If

            If Me.ItemModel IsNot Nothing Then
                Return (ItemModel.Complete)
            Else
                If Me.LKViewModel IsNot Nothing Then
                    Return (LKVisionAssignmentItemViewModel.GetValue(Of Boolean)("Complete"))
                Else
                    Return False
                End If
            End If
        End Get
        Set(Value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = Me.ItemModel.Complete
                ' Only Complete itself is notified, since no other property in this class derives
                ' from it.
                If ChangePropertyValue(ItemModel.Complete, Value, "Complete") Then
                    RaisePropertyChanged("Complete")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Complete", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Complete_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Complete", res) Then
                res = XperiosLanguage.GetLanguageString("Complete", "Complete")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Complete has no empty state to hide in View mode, so without a user decision it is always
    ''' shown.
    ''' </summary>
    Public ReadOnly Property Complete_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Complete")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property Complete_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("Complete")
            If (res = "") Then
                res = XperiosLanguage.GetLanguageString("Complete_ToolTip", "Enter Complete")
            End If
            Return res
        End Get
    End Property

#End Region

#Region "TortenixFormXML View Property"

    ''' <summary>
    ''' Without a user-supplied value the raw XML text is passed through
    ''' CoreFunctions.FormatXMLContent for display.
    ''' </summary>
    Public ReadOnly Property TortenixFormXML_Formatted As String
        Get
            Dim res As String = ""
            If (UserGetFormattedValue("TortenixFormXML", res) = False) Then
                res = CoreFunctions.FormatXMLContent(TortenixFormXML)
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Same read path as the other stored columns. Its setter also re-notifies
    ''' TortenixFormXML_Formatted, which derives from this value.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "TortenixFormXML", MaxLength:=10000)>
    Public Property TortenixFormXML As String
        Get
            If (IsDesignMode) Then
                Return "(TortenixFormXML Value)"
            End If

            If Me.ItemModel IsNot Nothing Then
                Return (ItemModel.TortenixFormXML)
            Else
                If Me.LKViewModel IsNot Nothing Then
                    Return (LKVisionAssignmentItemViewModel.GetValue(Of String)("TortenixFormXML"))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            ' Nothing is dropped before any flag is touched, so this column cannot be set back to
            ' Nothing through the setter. An empty string still passes, is stored and marks the
            ' item modified.
            If (Value Is Nothing) Then
                Exit Property
            End If
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.TortenixFormXML
                If ChangePropertyValue(ItemModel.TortenixFormXML, Value, "TortenixFormXML") Then
                    RaisePropertyChanged("TortenixFormXML")
                    RaisePropertyChanged("TortenixFormXML_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("TortenixFormXML", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TortenixFormXML_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TortenixFormXML", res) Then
                res = XperiosLanguage.GetLanguageString("TortenixFormXML", "Tortenix Form XML")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TortenixFormXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormXML")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Nothing and an empty string both compare equal to "" in Visual Basic, so
                        ' either one hides the field in View mode.
                        If (TortenixFormXML = "") Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property TortenixFormXML_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("TortenixFormXML")
            If (res = "") Then
                res = XperiosLanguage.GetLanguageString("TortenixFormXML_ToolTip", "Enter Tortenix Form XML")
            End If
            Return res
        End Get
    End Property

#End Region

#Region "Venue View Property"

    ''' <summary>
    ''' Same pattern as TortenixFormXML, including ignoring Nothing in the setter, but with no
    ''' Formatted companion, so only Venue is notified on change.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "Venue", MaxLength:=100)>
    Public Property Venue As String
        Get
            If (IsDesignMode) Then
                Return "(Venue Value)"
            End If

            If Me.ItemModel IsNot Nothing Then
                Return (ItemModel.Venue)
            Else
                If Me.LKViewModel IsNot Nothing Then
                    Return (LKVisionAssignmentItemViewModel.GetValue(Of String)("Venue"))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            If (Value Is Nothing) Then
                Exit Property
            End If
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.Venue
                If ChangePropertyValue(ItemModel.Venue, Value, "Venue") Then
                    RaisePropertyChanged("Venue")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Venue", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Venue_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Venue", res) Then
                res = XperiosLanguage.GetLanguageString("Venue", "Venue")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Venue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Venue")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        If (Venue = "") Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property Venue_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("Venue")
            If (res = "") Then
                res = XperiosLanguage.GetLanguageString("Venue_ToolTip", "Enter Venue")
            End If
            Return res
        End Get
    End Property

#End Region

#Region "VisionAssignment View Property"

    ''' <summary>
    ''' Key of the owning assignment row. With neither model nor LK view model, Nothing gives the
    ''' default Guid value.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "VisionAssignment")>
    Public Property VisionAssignment As Guid
        Get
            If (IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel IsNot Nothing Then
                Return (ItemModel.VisionAssignment)
            Else
                If Me.LKViewModel IsNot Nothing Then
                    Return (LKVisionAssignmentItemViewModel.GetValue(Of Guid)("VisionAssignment"))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Guid = Me.ItemModel.VisionAssignment
                If ChangePropertyValue(ItemModel.VisionAssignment, Value, "VisionAssignment") Then
                    RaisePropertyChanged("VisionAssignment")
                    ' The setter also raises a change for VisionAssignment_VisionAssignmentLK, so
                    ' any binding on that name refreshes when the key changes.
                    RaisePropertyChanged("VisionAssignment_VisionAssignmentLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("VisionAssignment", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionAssignment_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionAssignment", res) Then
                res = XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionAssignment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignment")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property VisionAssignment_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VisionAssignment")
            If (res = "") Then
                res = XperiosLanguage.GetLanguageString("VisionAssignment_ToolTip", "Enter Vision Assignment")
            End If
            Return res
        End Get
    End Property

#End Region

#Region "VisionAssignmentItem View Property"

    ''' <summary>
    ''' This item's own key. GetItemAsync() without an ID fetches by it, and UpdateLKDataAsync sends
    ''' it with every sync call.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "VisionAssignmentItem")>
    Public Property VisionAssignmentItem As Guid
        Get
            If (IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel IsNot Nothing Then
                Return (ItemModel.VisionAssignmentItem)
            Else
                If Me.LKViewModel IsNot Nothing Then
                    ' The LK view model stores this key under the column name ID rather than
                    ' VisionAssignmentItem. That lets an item that has not been loaded still tell
                    ' GetItemAsync which row to fetch.
                    Return (LKVisionAssignmentItemViewModel.GetValue(Of Guid)("ID"))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Guid = Me.ItemModel.VisionAssignmentItem
                If ChangePropertyValue(ItemModel.VisionAssignmentItem, Value, "VisionAssignmentItem") Then
                    RaisePropertyChanged("VisionAssignmentItem")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("VisionAssignmentItem", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionAssignmentItem_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionAssignmentItem", res) Then
                res = XperiosLanguage.GetLanguageString("VisionAssignmentItem", "Vision Assignment Item")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignmentItem")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VisionAssignmentItem")
            If (res = "") Then
                res = XperiosLanguage.GetLanguageString("VisionAssignmentItem_ToolTip", "Enter Vision Assignment Item")
            End If
            Return res
        End Get
    End Property

#End Region

#Region "VisionWorkflowItem View Property"

    ''' <summary>
    ''' Key of the selected workflow item. Every read-only VisionWorkflowItem_* property below reads
    ''' its value from the row that this key selects.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "VisionWorkflowItem")>
    Public Property VisionWorkflowItem As Guid
        Get
            If (IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel IsNot Nothing Then
                Return (ItemModel.VisionWorkflowItem)
            Else
                If Me.LKViewModel IsNot Nothing Then
                    Return (LKVisionAssignmentItemViewModel.GetValue(Of Guid)("VisionWorkflowItem"))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Guid = Me.ItemModel.VisionWorkflowItem
                If ChangePropertyValue(ItemModel.VisionWorkflowItem, Value, "VisionWorkflowItem") Then
                    RaisePropertyChanged("VisionWorkflowItem")
                    ' Notifying VisionWorkflowItem_VisionWorkflowItemLK lets bindings pick up the
                    ' newly selected workflow row.
                    RaisePropertyChanged("VisionWorkflowItem_VisionWorkflowItemLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("VisionWorkflowItem", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionWorkflowItem_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem", res) Then
                res = XperiosLanguage.GetLanguageString("VisionWorkflowItem", "Vision Workflow Item")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VisionWorkflowItem")
            If (res = "") Then
                res = XperiosLanguage.GetLanguageString("VisionWorkflowItem_ToolTip", "Enter Vision Workflow Item")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Typed view of LKViewModel, used by the getters' fallback path to read columns by name when
    ''' ItemModel is not loaded.
    ''' </summary>
    Public ReadOnly Property LKVisionAssignmentItemViewModel As LKVisionAssignmentItemViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Items inside a collection report the collection's root. A detached item has none and returns
    ''' Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection may be Nothing for a detached item, but Attach may only be True when a
    ''' collection is given, because VmList is reached without a null check. All fields are assigned
    ''' before InitialiseViewModel runs, so it sees the parent, the model and the LK view model.
    ''' </summary>
    Public Sub New(ParentCollection As VisionAssignmentItemViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The ?. operator keeps a Nothing collection from throwing here, and leaves
        ' ParentViewModel as Nothing.
        ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If (Attach) Then
            ' Attaching registers the item in the collection's VmList as part of construction.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "VisionAssignmentItems"
        InitialiseViewModel()
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Replaces LKViewModel with a new LKVisionAssignmentItemViewModel built over an empty
        ' LKVisionAssignmentItemModel, so the fallback getters read from an empty row.
        Me.LKViewModel = New LKVisionAssignmentItemViewModel() With {
            .LKVisionAssignmentItemModel = New LKVisionAssignmentItemModel()
        }
    End Sub

    ''' <summary>
    ''' The getter prefers the parent collection's list, so all attached items share one list. The
    ''' setter writes only the private field, and the getter reads that field only when there is no
    ''' collection.
    ''' </summary>
    Public Property VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            If (ParentCollection IsNot Nothing) Then
                Return (ParentCollection.VisionWorkflowItemLK)
            Else
                Return m_VisionWorkflowItemLK
            End If
        End Get
        Set(value As List(Of LKVisionWorkflowItemViewModel))
            ' When the list reference changes, VisionWorkflowItem is notified rather than the
            ' list's own name, so bindings on the selected key refresh against the new list.
            If (ChangePropertyValue(m_VisionWorkflowItemLK, value, "")) Then
                RaisePropertyChanged("VisionWorkflowItem")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Lookup list for a detached item; LoadLookupsAsync fills it through the setter.
    ''' </summary>
    Private m_VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
    Private m_VisionWorkflowItem_VisionWorkflowItemLK As LKVisionWorkflowItemViewModel

    ''' <summary>
    ''' A non-Nothing result from the GetAvailableLK hook wins and is copied into a new list on
    ''' every read. Otherwise the lookup list is passed through FilterLookup for the
    ''' VisionWorkflowItem column. Nothing comes back when neither source exists, for example on a
    ''' detached item before LoadLookupsAsync has run.
    ''' </summary>
    Public ReadOnly Property AvailableVisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            Dim res As IEnumerable(Of LKVisionWorkflowItemViewModel) = GetAvailableLK(Of LKVisionWorkflowItemViewModel)()
            If (res IsNot Nothing) Then
                Return (res.ToList())
            Else
                If Me.VisionWorkflowItemLK IsNot Nothing Then
                    Return (FilterLookup(Of LKVisionWorkflowItemViewModel)("VisionWorkflowItem", Me.VisionWorkflowItemLK))
                End If
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Pattern for every VisionWorkflowItem_* column below. Design mode gives a fixed value;
    ''' otherwise the column is read from the row in VisionWorkflowItem_VisionWorkflowItemLK. With
    ''' no selected row, Nothing converts to the type's default: 0 for numbers, False for Boolean,
    ''' the default Guid, or Nothing for strings and nullables.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflow")>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflow As Guid
        Get
            If (IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                Return Nothing
            Else
                Return (lite.VisionWorkflow)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user hook is asked with the prefixed name, but the language table is asked with the bare
    ''' column name, so the language entry is shared with any other use of that column name.
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflow_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionWorkflow", res) Then
                res = XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflow")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemDsc", MaxLength:=100)>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemDsc As String
        Get
            If (IsDesignMode) Then
                Return "(VisionWorkflowItemDsc Value)"
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                Return Nothing
            Else
                Return (lite.VisionWorkflowItemDsc)
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemDsc_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionWorkflowItemDsc", res) Then
                res = XperiosLanguage.GetLanguageString("VisionWorkflowItemDsc", "Vision Workflow Item")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemDsc")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    ' In View mode an empty description hides the field. With no selected row the
                    ' value is Nothing, which also compares equal to "" and hides it too.
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        If (VisionWorkflowItem_VisionWorkflowItemDsc = "") Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemNo")>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemNo As Integer
        Get
            If (IsDesignMode) Then
                Return 1
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                ' With no selected row, Nothing becomes 0 for an Integer, so the View-mode check
                ' in _Visible hides the number exactly as it would hide a stored 0.
                Return Nothing
            Else
                Return (lite.VisionWorkflowItemNo)
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemNo_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionWorkflowItemNo", res) Then
                res = XperiosLanguage.GetLanguageString("VisionWorkflowItemNo", "Vision Workflow Item No")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemNo")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        If (VisionWorkflowItem_VisionWorkflowItemNo = 0) Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemPredecessor")>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemPredecessor As Integer
        Get
            If (IsDesignMode) Then
                Return 1
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                ' Same conversion as the item number: no selected row reads as 0, and 0 hides the
                ' predecessor in View mode.
                Return Nothing
            Else
                Return (lite.VisionWorkflowItemPredecessor)
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemPredecessor_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionWorkflowItemPredecessor", res) Then
                res = XperiosLanguage.GetLanguageString("VisionWorkflowItemPredecessor", "Vision Workflow Item Predecessor")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemPredecessor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemPredecessor")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        If (VisionWorkflowItem_VisionWorkflowItemPredecessor = 0) Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemType")>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType As Byte
        Get
            If (IsDesignMode) Then
                Return 1
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                Return Nothing
            Else
                Return (lite.VisionWorkflowItemType)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored type code to text: 1 gives Form, 2 Observation, 3 Task and 4 Upload. Any
    ''' other code gives an empty string, including the 0 read when no row is selected. A value from
    ''' the user formatting hook bypasses this table entirely.
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType_Formatted As String
        Get
            Dim res As String = ""
            If (UserGetFormattedValue("VisionWorkflowItem_VisionWorkflowItemType", res) = False) Then
                Select Case VisionWorkflowItem_VisionWorkflowItemType
                    Case 1
                        res = "Form"
                    Case 2
                        res = "Observation"
                    Case 3
                        res = "Task"
                    Case 4
                        res = "Upload"
                    Case Else
                        res = ""
                End Select
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionWorkflowItemType", res) Then
                res = XperiosLanguage.GetLanguageString("VisionWorkflowItemType", "Vision Workflow Item Type")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemType")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' Visibility of a single type option, decided only by the user hook and shown by default. The
    ''' same shape repeats for the Observation, Task and Upload options.
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType_Form_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemType_Form")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType_Observation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemType_Observation")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType_Task_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemType_Task")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType_Upload_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemType_Upload")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so having no selected row and having a row without a form both give Nothing, and
    ''' both hide the field in View mode.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "TortenixForm")>
    Public ReadOnly Property VisionWorkflowItem_TortenixForm As Guid?
        Get
            If (IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                Return Nothing
            Else
                Return (lite.TortenixForm)
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_TortenixForm_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_TortenixForm", res) Then
                res = XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_TortenixForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_TortenixForm")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        If (VisionWorkflowItem_TortenixForm Is Nothing) Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' Same nullable behaviour as TortenixForm: no selected row and a row without an observation
    ''' both read as Nothing.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "VisionObservation")>
    Public ReadOnly Property VisionWorkflowItem_VisionObservation As Guid?
        Get
            If (IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                Return Nothing
            Else
                Return (lite.VisionObservation)
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionObservation_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionObservation", res) Then
                res = XperiosLanguage.GetLanguageString("VisionObservation", "Vision Observation")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_VisionObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionObservation")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        If (VisionWorkflowItem_VisionObservation Is Nothing) Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' String column copied from the selected row; Nothing when no row is selected, which the
    ''' View-mode check treats as empty.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "TaskDescription", MaxLength:=4000)>
    Public ReadOnly Property VisionWorkflowItem_TaskDescription As String
        Get
            If (IsDesignMode) Then
                Return "(TaskDescription Value)"
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                Return Nothing
            Else
                Return (lite.TaskDescription)
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_TaskDescription_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_TaskDescription", res) Then
                res = XperiosLanguage.GetLanguageString("TaskDescription", "Task Description")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_TaskDescription_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_TaskDescription")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        If (VisionWorkflowItem_TaskDescription = "") Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    <VSEditor("tblVisionWorkflowItem", "StartDateOffset")>
    Public ReadOnly Property VisionWorkflowItem_StartDateOffset As Integer
        Get
            If (IsDesignMode) Then
                Return 1
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                Return Nothing
            Else
                Return (lite.StartDateOffset)
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_StartDateOffset_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_StartDateOffset", res) Then
                res = XperiosLanguage.GetLanguageString("StartDateOffset", "Start Date Offset")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_StartDateOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_StartDateOffset")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' A stored offset of 0 cannot be told apart from having no selected row,
                        ' and both hide the field in View mode.
                        If (VisionWorkflowItem_StartDateOffset = 0) Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    <VSEditor("tblVisionWorkflowItem", "ResponsibilityOf", MaxLength:=1)>
    Public ReadOnly Property VisionWorkflowItem_ResponsibilityOf As String
        Get
            If (IsDesignMode) Then
                Return "M"
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                Return Nothing
            Else
                Return (lite.ResponsibilityOf)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nothing is tested first and gives an empty string. Otherwise "M" maps to Moderator, "T" maps
    ''' to Teacher, and any other code gives an empty string. A value from the user formatting hook
    ''' bypasses this mapping.
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem_ResponsibilityOf_Formatted As String
        Get
            Dim res As String = ""
            If (UserGetFormattedValue("VisionWorkflowItem_ResponsibilityOf", res) = False) Then
                If VisionWorkflowItem_ResponsibilityOf Is Nothing Then
                    res = ""
                Else
                    Select Case VisionWorkflowItem_ResponsibilityOf
                        Case "M"
                            res = "Moderator"
                        Case "T"
                            res = "Teacher"
                        Case Else
                            res = ""
                    End Select
                End If
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_ResponsibilityOf_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_ResponsibilityOf", res) Then
                res = XperiosLanguage.GetLanguageString("ResponsibilityOf", "Responsibility Of")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_ResponsibilityOf_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_ResponsibilityOf")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' An empty code, or Nothing when no row is selected, hides the field in
                        ' View mode.
                        If (VisionWorkflowItem_ResponsibilityOf = "") Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' Visibility of a single responsibility option, decided only by the user hook and shown by
    ''' default; the Teacher option below follows the same shape.
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem_ResponsibilityOf_Moderator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_ResponsibilityOf_Moderator")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_ResponsibilityOf_Teacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_ResponsibilityOf_Teacher")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    <VSEditor("tblVisionWorkflowItem", "Mandatory")>
    Public ReadOnly Property VisionWorkflowItem_Mandatory As Boolean
        Get
            If (IsDesignMode) Then
                Return False
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                ' Nothing becomes False for a Boolean, so having no selected row reads as not
                ' mandatory. The _Visible property never hides this field because of its value.
                Return Nothing
            Else
                Return (lite.Mandatory)
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Mandatory_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_Mandatory", res) Then
                res = XperiosLanguage.GetLanguageString("Mandatory", "Mandatory")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Mandatory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_Mandatory")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    <VSEditor("tblVisionWorkflowItem", "Duration")>
    Public ReadOnly Property VisionWorkflowItem_Duration As Integer
        Get
            If (IsDesignMode) Then
                Return 1
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                Return Nothing
            Else
                Return (lite.Duration)
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Duration_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_Duration", res) Then
                res = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_Duration")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' A duration of 0, or no selected row, hides the field in View mode.
                        If (VisionWorkflowItem_Duration = 0) Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    ''' <summary>
    ''' Nullable date copied from the selected row. The design-mode literal is converted the same
    ''' way as in AssignmentDate.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "Submitted")>
    Public ReadOnly Property VisionWorkflowItem_Submitted As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                Return Nothing
            Else
                Return (lite.Submitted)
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Submitted_Formatted As String
        Get
            Dim res As String = ""
            If (UserGetFormattedValue("VisionWorkflowItem_Submitted", res) = False) Then
                If (Me.VisionWorkflowItem_Submitted.HasValue) Then
                    ' Uses the same day, abbreviated month and two-digit year pattern as
                    ' AssignmentDate_Formatted, in the current UI culture.
                    res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VisionWorkflowItem_Submitted)
                End If
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Submitted_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_Submitted", res) Then
                res = XperiosLanguage.GetLanguageString("Submitted", "Submitted")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Submitted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_Submitted")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        If (VisionWorkflowItem_Submitted Is Nothing) Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property

    <VSEditor("tblVisionWorkflowItem", "Progress")>
    Public ReadOnly Property VisionWorkflowItem_Progress As Single
        Get
            If (IsDesignMode) Then
                Return 1
            End If
            Dim lite = Me.VisionWorkflowItem_VisionWorkflowItemLK
            If lite Is Nothing Then
                Return Nothing
            Else
                Return (lite.Progress)
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Progress_Formatted As String
        Get
            Dim res As String = ""
            If (UserGetFormattedValue("VisionWorkflowItem_Progress", res) = False) Then
                ' String.Format without a provider uses the current culture, not the UI culture
                ' used for the dates. For example, 0.5 shows with a point or a comma depending on
                ' that culture's decimal separator.
                res = String.Format("{0}", VisionWorkflowItem_Progress)
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Progress_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_Progress", res) Then
                res = XperiosLanguage.GetLanguageString("Progress", "Progress")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Progress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_Progress")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Progress of 0, which is also what having no selected row gives, hides
                        ' the field in View mode.
                        If (VisionWorkflowItem_Progress = 0) Then
                            Return (False)
                        End If
                    End If
                    Return (True)
            End Select
            Return (False)
        End Get
    End Property
    ''' <summary>
    ''' A model already in memory is kept and a fresh reply is returned without contacting the
    ''' server. Otherwise the row is fetched by this item's key.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If (ItemModel IsNot Nothing) Then
            Return (New ServerReplyContext())
        End If
        Return (Await GetItemAsync())
    End Function

    ''' <summary>
    ''' Fetches by VisionAssignmentItem. When ItemModel is not loaded, that key comes from the LK
    ''' view model's ID column.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return (Await GetItemAsync(VisionAssignmentItem, IncludeDependantsMask))
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before any check, so it is kept on the instance even when no fetch
        ' follows.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports that no fetch is needed, the current state is kept and
        ' a fresh reply is returned without calling the server.
        If (Await Me.UpdateRequiredAsync() = False) Then
            Return (New ServerReplyContext())
        End If

        ' Only detached items load lookups here; attached items read the collection's list through
        ' VisionWorkflowItemLK.
        If Me.ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' The BeforeGetItem hook runs after lookups are loaded and before the server is called.
        BeforeGetItem()

        ' A new proxy is built for each call, with UseMaster passed through.
        Dim model As ServerModelReplyContext(Of VisionAssignmentItemModel) = Await New VisionAssignmentItemProxy(UseMaster, False).GetVisionAssignmentItemModelAsync(ID)
        If (model.Success = True) Then
            ' A successful call that returns no model is turned into a failure carrying a
            ' not-found message that names the ID, and ItemModel is left unchanged.
            If (model.Model Is Nothing) Then
                model.ResultInformation = ""
                model.Success = False
                model.ErrorContext = New ErrorContext(String.Format("VisionAssignmentItem with ID {0} not found", ID), "", "")
                Return (model.ToServerReplyContext())
            Else
                ' Assigning ItemModel only swaps the stored model; none of the column setters run,
                ' so the load itself raises no modified flags.
                Me.ItemModel = model.Model
                ' The replies from loading linked tables and from AfterGetItemAsync are not folded
                ' into the result; the caller only sees the fetch reply.
                Dim reply = Await Me.LoadLinkedTablesAsync()
                reply = Await Me.AfterGetItemAsync()
                ' Cleared after the hooks, which may assign properties whose setters set Modified,
                ' so a freshly loaded item always starts unmodified.
                Me.Modified = False
            End If
        End If

        ' On a failed fetch the proxy's own reply is returned and the item keeps whatever model it
        ' had before.
        Return (model.ToServerReplyContext())
    End Function

    ''' <summary>
    ''' Returns a fresh reply at once; this class fetches no linked tables.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return (Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext()))
    End Function

    ''' <summary>
    ''' Called by GetItemAsync after a row loads, and returns a fresh reply at once because this
    ''' item has no linked tables to load.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return (Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext()))
    End Function

    ''' <summary>
    ''' The before-update hook can stop the save before the server is called. Each later step runs
    ''' only if the previous reply succeeded, and the first failed reply is the one returned.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()

        If (reply.Success) Then
            Dim proxy As New VisionAssignmentItemProxy(UseMaster, False)
            ' Sends ItemModel itself, so all the values the setters wrote into it are what gets
            ' saved.
            reply = Await proxy.UpdateVisionAssignmentItemModelAsync(ItemModel)
            If (reply.Success) Then
                reply = Await AfterUpdateUserCodeAsync()

                If (reply.Success) Then
                    ' Modified is cleared only after both the update and the after-update hook
                    ' succeed. Any failure leaves it set, so the item still counts as changed.
                    Me.Modified = False
                    ' The outcome of the sync step is not reflected in the reply that
                    ' SaveDataAsync returns.
                    Await UpdateLKDataAsync(proxy)
                End If
            End If
        End If
        Return (reply)
    End Function

    ''' <summary>
    ''' Requires a loaded ItemModel. Rows that were added or modified are copied into a fresh model
    ''' and pushed through the proxy's sync update, and deleted rows send only their key. A row in
    ''' neither state sends nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(VisionAssignmentItemProxy As VisionAssignmentItemProxy) As Task
        If (ItemModel.WasAddedOrModified()) Then
            ' Values are read through this class's getters, so the copy carries exactly these
            ' seven columns as the item currently shows them.
            Dim m As New VisionAssignmentItemModel With {
                .VisionAssignmentItem = VisionAssignmentItem,
                .VisionAssignment = VisionAssignment,
                .VisionWorkflowItem = VisionWorkflowItem,
                .TortenixFormXML = TortenixFormXML,
                .Venue = Venue,
                .Complete = Complete,
                .AssignmentDate = AssignmentDate
            }

            Await VisionAssignmentItemProxy.UpdateVisionAssignmentItemToSyncAsync(True, m)
        Else
            If Me.ItemModel.WasDeleted() Then
                Await VisionAssignmentItemProxy.DeleteVisionAssignmentItemToSyncAsync(True, VisionAssignmentItem)
            End If
        End If
    End Function


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If (LookupsLoaded = False) Then
            ' The flag is set before the first await, so a second call arriving while the fetch is
            ' in flight skips the fetch instead of starting another one.
            LookupsLoaded = True
            Dim vr As ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel)

            ' An empty filter string is passed to the lookup. ConfigureAwait(False) lets the rest
            ' of this method, including the list assignment and the change notifications, run on a
            ' thread-pool thread rather than the caller's context.
            vr = Await New VisionWorkflowItemProxy(UseMaster, False).VisionWorkflowItemLookupAsync("").ConfigureAwait(False)
            Dim lstVisionWorkflowItemLK As New List(Of LKVisionWorkflowItemViewModel)
            If (vr.Success) Then
                For Each m As LKVisionWorkflowItemModel In vr.ModelList
                    ' Each lookup model is wrapped in its own LKVisionWorkflowItemViewModel, in
                    ' the order the server returned them.
                    lstVisionWorkflowItemLK.Add(New LKVisionWorkflowItemViewModel() With {.LKVisionWorkflowItemModel = m})
                Next
                VisionWorkflowItemLK = lstVisionWorkflowItemLK
            Else
                ' A failed fetch still leaves an empty list rather than Nothing, so a detached
                ' item never keeps a Nothing list after this call.
                VisionWorkflowItemLK = New List(Of LKVisionWorkflowItemViewModel)()
            End If

            ' Bindings on the filtered list and on VisionWorkflowItem_DisplayName are told to
            ' re-read now that the lookup list is in place.
            RaisePropertyChanged("AvailableVisionWorkflowItemLK")
            RaisePropertyChanged("VisionWorkflowItem_DisplayName")
        End If
        ' This runs on every call, even when lookups were already loaded. The method always
        ' returns True, so the LookupsLoaded assignment in GetItemAsync always stores True.
        Await LoadLookupsCompletedAsync()
        Return (True)
    End Function

End Class
