' Wraps one Event_SelectAvailabilityModel as a bindable list item, exposing the two delegate
' counts, capacity, event identifier, over-capacity option and threshold, each with a label, a
' visibility flag and a tooltip. Every value getter reads through ItemModel, returning a fixed
' sample in design mode and the type's default when no model is assigned. Every setter passes the
' value to ChangePropertyValue and then flags the model, the item and, when attached, the parent
' collection as modified. The constructor links the item to its
' Event_SelectAvailabilityViewModelCollection before initialising it, and the model is assigned
' afterwards through ItemModel.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

Partial Public Class Event_SelectAvailabilityViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection, which the constructor sets only outside
    ''' design mode; the setters and both parent pass-through properties below go through it.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Event_SelectAvailabilityViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the base ItemModelBase; every value property reads and writes this object,
    ''' and it is Nothing until a caller assigns it, since the constructor never does.
    ''' </summary>
    Public Property ItemModel() As Event_SelectAvailabilityModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As Event_SelectAvailabilityModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable count: Nothing means no value, which the matching _IsChecked property reports as
    ''' unchecked and which _Visible treats differently from zero.
    ''' </summary>
    <VSEditor("", "ActiveDelegateCount")>
    Public Property ActiveDelegateCount() As Integer?
        Get
            ' Design mode returns a fixed sample without touching the model, so a designer surface
            ' shows a value with no model loaded.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Nothing is returned both when no model is assigned and when the model holds no
                ' count, so callers cannot tell these two cases apart.
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.ActiveDelegateCount IsNot Nothing Then
                        Return Me.ItemModel.ActiveDelegateCount
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Integer?)
            ' Without a model the assignment is dropped silently: no event is raised and nothing
            ' is flagged as modified.
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ActiveDelegateCount
                ' ChangePropertyValue receives the model field, the new value and the property
                ' name; only when it returns True are change events raised, and _Visible is raised
                ' too because its View-mode check reads this value.
                If ChangePropertyValue(Of Integer?)(Me.ItemModel.ActiveDelegateCount, value, "ActiveDelegateCount") Then
                    Me.RaisePropertyChanged("ActiveDelegateCount")
                    Me.RaisePropertyChanged("ActiveDelegateCount_Visible")
                End If
                ' These steps run whether or not ChangePropertyValue returned True, so assigning
                ' the same value still marks the model, the item and an attached parent collection
                ' as modified.
                Me.ItemModel.MarkAsModified()
                ' Only an attached item passes the modified flag up to its parent collection; an
                ' item built with Attach False leaves the collection's flag alone.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' oldValue was captured before ChangePropertyValue, so PropertyModified receives
                ' what the model held before this assignment.
                Me.PropertyModified(Of Integer?)("ActiveDelegateCount", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label rule shared by every _Label property here: user-defined text first, then the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property ActiveDelegateCount_Label() As String
        Get
            Dim _defaultValue = ""
            ' When UserGetLabelDsc returns True, the empty branch leaves _defaultValue as it
            ' stands after that call and that is returned; otherwise GetLanguageString is asked
            ' for the key, with an English caption passed alongside.
            If UserGetLabelDsc("ActiveDelegateCount", _defaultValue) Then
            Else
                _defaultValue = XperiosLanguage.GetLanguageString("ActiveDelegateCount", "Active Delegate Count")
            End If
            Return _defaultValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable count: checked means the count has a value, so a count of 0 is
    ''' checked while Nothing is unchecked.
    ''' </summary>
    Public Property ActiveDelegateCount_IsChecked() As Boolean
        Get
            Return Me.ActiveDelegateCount.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.ActiveDelegateCount.HasValue
            ' Unchecking clears the count through the property setter, so modification tracking
            ' runs; checking supplies no value, so a missing count reads back unchecked until a
            ' number is entered.
            If Not value Then Me.ActiveDelegateCount = Nothing
            Me.RaisePropertyChanged("ActiveDelegateCount_IsChecked")
            Me.RaisePropertyChanged("ActiveDelegateCount_Visible")
            ' The events and PropertyModified run on every assignment, including setting True when
            ' the count already has a value.
            Me.PropertyModified(Of Boolean)("ActiveDelegateCount_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility rule shared with Capacity, Threshold and WaitingDelegateCount: a user override
    ''' decides first, and only UseCodeCheck falls through to the View-mode check.
    ''' </summary>
    Public ReadOnly Property ActiveDelegateCount_Visible() As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("ActiveDelegateCount")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceVisible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseCodeCheck
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Comparing a nullable count to 0 gives Nothing when the count is
                            ' missing, and If treats that as False. In View mode a count of 0
                            ' therefore hides the field, while both 5 and Nothing leave it
                            ' visible; any other mode shows it.
                            If Me.ActiveDelegateCount = 0 Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                ' Any override value outside the three handled cases hides the field.
                Case Else : Return False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the user-defined tooltip, or a fixed English prompt when that comes back as an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property ActiveDelegateCount_ToolTip() As String
        Get
            Dim _UserToolTip = UserDefinedToolTip("ActiveDelegateCount")
            If _UserToolTip = "" Then _UserToolTip = "Enter ActiveDelegateCount"
            Return _UserToolTip
        End Get
    End Property

    <VSEditor("tblEvent", "Capacity")>
    Public Property Capacity() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Capacity
                Else
                    ' Nothing converts to 0 for Integer, so without a model Capacity reads 0, and
                    ' in View mode Capacity_Visible then hides the field.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Integer)
            ' Unlike the nullable counts, this setter raises no Capacity_Visible change, so a
            ' bound visibility flag is not refreshed by this assignment alone.
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.Capacity
                If ChangePropertyValue(Of Integer)(Me.ItemModel.Capacity, value, "Capacity") Then
                    Me.RaisePropertyChanged("Capacity")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Integer)("Capacity", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Capacity_Label() As String
        Get
            Dim _defaultValue = ""
            If UserGetLabelDsc("Capacity", _defaultValue) Then
            Else
                _defaultValue = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return _defaultValue
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-View-mode rule; here 0 is the only value that hides, e.g. Capacity 0 in
    ''' View mode is hidden and 40 is shown.
    ''' </summary>
    Public ReadOnly Property Capacity_Visible() As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("Capacity")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceVisible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseCodeCheck
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            If Me.Capacity = 0 Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else : Return False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Capacity_ToolTip() As String
        Get
            Dim _UserToolTip = UserDefinedToolTip("Capacity")
            If _UserToolTip = "" Then _UserToolTip = "Enter Capacity"
            Return _UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Identifies the event row; in design mode the getter parses a fixed value instead of reading
    ''' the model.
    ''' </summary>
    <VSEditor("tblEvent", "EventID")>
    Public Property EventID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.EventID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.EventID
                If ChangePropertyValue(Of Guid)(Me.ItemModel.EventID, value, "EventID") Then
                    Me.RaisePropertyChanged("EventID")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("EventID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EventID_Label() As String
        Get
            Dim _defaultValue = ""
            If UserGetLabelDsc("EventID", _defaultValue) Then
            Else
                _defaultValue = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return _defaultValue
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so under UseCodeCheck the identifier is shown in every
    ''' mode and only the user override can hide it.
    ''' </summary>
    Public ReadOnly Property EventID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceVisible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseCodeCheck
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_ToolTip() As String
        Get
            Dim _UserToolTip = UserDefinedToolTip("EventID")
            If _UserToolTip = "" Then _UserToolTip = "Enter EventID"
            Return _UserToolTip
        End Get
    End Property

    <VSEditor("tblEvent", "OverCapacityOption")>
    Public Property OverCapacityOption() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.OverCapacityOption
                Else
                    ' Nothing converts to 0 for Byte, so without a model the option reads 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.OverCapacityOption
                If ChangePropertyValue(Of Byte)(Me.ItemModel.OverCapacityOption, value, "OverCapacityOption") Then
                    Me.RaisePropertyChanged("OverCapacityOption")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Byte)("OverCapacityOption", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OverCapacityOption_Label() As String
        Get
            Dim _defaultValue = ""
            If UserGetLabelDsc("OverCapacityOption", _defaultValue) Then
            Else
                _defaultValue = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If
            Return _defaultValue
        End Get
    End Property

    ''' <summary>
    ''' Like EventID_Visible, shown in every mode unless the user override says otherwise; an option
    ''' of 0 is not hidden, unlike Capacity and Threshold.
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OverCapacityOption")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceVisible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseCodeCheck
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OverCapacityOption_ToolTip() As String
        Get
            Dim _UserToolTip = UserDefinedToolTip("OverCapacityOption")
            If _UserToolTip = "" Then _UserToolTip = "Enter OverCapacityOption"
            Return _UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Follows the Capacity pattern: non-nullable, 0 when no model is assigned, and no _Visible
    ''' event from the setter.
    ''' </summary>
    <VSEditor("tblEvent", "Threshold")>
    Public Property Threshold() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Threshold
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.Threshold
                If ChangePropertyValue(Of Integer)(Me.ItemModel.Threshold, value, "Threshold") Then
                    Me.RaisePropertyChanged("Threshold")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Integer)("Threshold", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Threshold_Label() As String
        Get
            Dim _defaultValue = ""
            If UserGetLabelDsc("Threshold", _defaultValue) Then
            Else
                _defaultValue = XperiosLanguage.GetLanguageString("Threshold", "Threshold")
            End If
            Return _defaultValue
        End Get
    End Property

    Public ReadOnly Property Threshold_Visible() As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("Threshold")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceVisible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseCodeCheck
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A Threshold of 0 hides the field in View mode, including the 0 read
                            ' when no model is assigned.
                            If Me.Threshold = 0 Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else : Return False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Threshold_ToolTip() As String
        Get
            Dim _UserToolTip = UserDefinedToolTip("Threshold")
            If _UserToolTip = "" Then _UserToolTip = "Enter Threshold"
            Return _UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Second nullable count, handled like ActiveDelegateCount, including its _IsChecked and
    ''' _Visible companions.
    ''' </summary>
    <VSEditor("", "WaitingDelegateCount")>
    Public Property WaitingDelegateCount() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.WaitingDelegateCount IsNot Nothing Then
                        Return Me.ItemModel.WaitingDelegateCount
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Integer?)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.WaitingDelegateCount
                If ChangePropertyValue(Of Integer?)(Me.ItemModel.WaitingDelegateCount, value, "WaitingDelegateCount") Then
                    Me.RaisePropertyChanged("WaitingDelegateCount")
                    ' Raised alongside the value because WaitingDelegateCount_Visible reads this
                    ' count in View mode.
                    Me.RaisePropertyChanged("WaitingDelegateCount_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Integer?)("WaitingDelegateCount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property WaitingDelegateCount_Label() As String
        Get
            Dim _defaultValue = ""
            If UserGetLabelDsc("WaitingDelegateCount", _defaultValue) Then
            Else
                _defaultValue = XperiosLanguage.GetLanguageString("WaitingDelegateCount", "Waiting Delegate Count")
            End If
            Return _defaultValue
        End Get
    End Property

    Public Property WaitingDelegateCount_IsChecked() As Boolean
        Get
            Return Me.WaitingDelegateCount.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.WaitingDelegateCount.HasValue
            ' Only False has an effect: it sends Nothing through the setter above, which raises
            ' the value events and records the modification; True leaves a missing count missing.
            If Not value Then Me.WaitingDelegateCount = Nothing
            Me.RaisePropertyChanged("WaitingDelegateCount_IsChecked")
            Me.RaisePropertyChanged("WaitingDelegateCount_Visible")
            Me.PropertyModified(Of Boolean)("WaitingDelegateCount_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property WaitingDelegateCount_Visible() As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("WaitingDelegateCount")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceVisible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseCodeCheck
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing compared with 0 does not count as True, so a missing waiting
                            ' count stays visible in View mode while a count of 0 is hidden.
                            If Me.WaitingDelegateCount = 0 Then
                                result = False
                            Else
                                result = True
                            End If
                        Case Else
                            result = True
                    End Select
                Case Else : Return False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property WaitingDelegateCount_ToolTip() As String
        Get
            Dim _UserToolTip = UserDefinedToolTip("WaitingDelegateCount")
            If _UserToolTip = "" Then _UserToolTip = "Enter WaitingDelegateCount"
            Return _UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Passes through to the parent collection; an item built in design mode, or without a
    ''' collection, yields Nothing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through as ParentUpdateableViewModel, returning Nothing when there is no parent
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Attach decides whether the item joins the collection's VmList and whether later edits mark
    ''' the collection modified; ItemModel has to be assigned by the caller afterwards.
    ''' </summary>
    Public Sub New(ParentCollection As Event_SelectAvailabilityViewModelCollection, Attach As Boolean)
        ' In design mode the parent link, the Attached flag and list membership are all skipped,
        ' so ParentCollection stays unset there.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' ParentCollection reads back the ParentListCollection assigned just above, so
                ' these statements depend on that order.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' The type description, initialisation and menu setup run in both modes, after the parent
        ' link, so they run with the item already placed in its collection.
        Me.ItemTypeDsc = "Event_SelectAvailabilitys"
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Builds a new collection, item and empty model on every read, for design-time binding.
    ''' </summary>
    Public Shared ReadOnly Property Event_SelectAvailabilityViewModel_DesignMode() As Event_SelectAvailabilityViewModel
        Get
            Dim vmC As New Event_SelectAvailabilityViewModelCollection
            ' When IsDesignMode is True the constructor ignores both arguments, so this item is
            ' not added to vmC's list.
            Dim vm As New Event_SelectAvailabilityViewModel(vmC, True)
            Dim mdl As New Event_SelectAvailabilityModel()
            ' Assigning the model after construction matches the normal order, so outside design
            ' mode the getters read an empty model rather than Nothing.
            vm.ItemModelBase = mdl

            Return vm
        End Get
    End Property

End Class
