' Exposes the fields of one list item model as bindable properties for a UI. Each data property
' reads from and writes to ItemModel. Each one also has companion _Label, _Visible and _ToolTip
' properties, which use per-user overrides from the base class when there are any and fall back to
' built-in text or rules otherwise. Every write goes through ChangePropertyValue, then flags the
' model, this view model and, when attached, the parent collection as modified, and reports the
' previous value through PropertyModified. The constructor links the item to its collection and
' can add it to that collection's VmList. The parent view model links at the end are resolved
' through that same collection.
Imports CommunityToolkit.Mvvm.Input
Imports HtmlAgilityPack
Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Web

#Region "ViewModel"

Partial Public Class ProspectusItem_SelectByVenueViewModel
    Inherits ListItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Typed access to the base class's ParentListCollection. CType throws InvalidCastException if
    ''' the base holds a collection of another type, and yields Nothing when ParentListCollection is
    ''' Nothing, so callers that can run without a parent must test for Nothing.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ProspectusItem_SelectByVenueViewModelCollection
        Get
            ' A narrowing cast only, so no new collection is created here; the returned object is
            ' the one the constructor stored.
            Return CType(ParentListCollection, ProspectusItem_SelectByVenueViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Overloads hides a base member of the same name so that bindings see the concrete model type.
    ''' Every data property below reads and writes through this property.
    ''' </summary>
    Public Overloads Property ItemModel As ProspectusItem_SelectByVenueModel
        Get
            ' CType throws if ItemModelBase holds a model of a different type, and yields Nothing
            ' when no model has been assigned; every getter and setter below tests for that
            ' Nothing case.
            Return CType(ItemModelBase, ProspectusItem_SelectByVenueModel)
        End Get
        Set(value As ProspectusItem_SelectByVenueModel)
            ' Assigning a model raises no property-changed event and sets no Modified flag in this
            ' class, so bound controls refresh only if ItemModelBase does so itself.
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable Guid field. Unlike the nullable Guid fields further down, it has no _IsChecked
    ''' companion, and its setter raises no _Visible notification because its visibility does not
    ''' depend on its value.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Activity")>
    Public Property Activity As Guid
        Get
            ' The design-mode check comes before any model access, so a designer surface gets a
            ' fixed value even though no model was loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Activity
            Else
                ' For a non-nullable Guid, Return Nothing gives the type's default value rather
                ' than a null reference, so a missing model cannot be told apart from a model that
                ' holds that same value.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' With no model the assignment is dropped silently: no exception, no notification and
            ' no Modified flags.
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue can overwrite it,
                ' because PropertyModified needs the value from before the change.
                Dim oldValue As Guid = ItemModel.Activity
                ' ChangePropertyValue is given the model property, the new value and the property
                ' name, and its True result is the only thing that gates RaisePropertyChanged.
                ' Assigning the current value again therefore raises no event.
                If ChangePropertyValue(ItemModel.Activity, value, "Activity") Then
                    RaisePropertyChanged("Activity")
                End If
                ' This line and the lines after it run whatever ChangePropertyValue returned.
                ' Writing the same value still marks the model and this view model as modified and
                ' still calls PropertyModified.
                ItemModel.MarkAsModified()
                ' The collection is flagged only for attached items. An item built with Attach
                ' False is not in VmList, so its edits never mark the collection as modified.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The property name and the value before the edit are passed on, so whatever
                ' handles PropertyModified can compare them with the value now in the model.
                PropertyModified("Activity", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display label for Activity. A user-defined label takes priority over the language table.
    ''' </summary>
    Public ReadOnly Property Activity_Label As String
        Get
            ' Starts as an empty string so that a failed lookup still leaves a defined value
            ' before the fallback assigns the language string.
            Dim labelDsc As String = ""
            ' UserGetLabelDsc reports through its Boolean result whether a user label was found,
            ' and the code then returns labelDsc as filled in by that call. Only a False result
            ' falls through to XperiosLanguage, keyed by the property name and given the built-in
            ' English text.
            If Not UserGetLabelDsc("Activity", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Resolves visibility from the three-way setting for this field. Activity has no empty-value
    ''' rule, so Auto behaves exactly like Visible here.
    ''' </summary>
    Public ReadOnly Property Activity_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is called again on every read, so a change in its setting
            ' only reaches the UI when the UI reads this property again.
            Select Case UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                ' Any value outside Hidden, Visible and Auto hides the field rather than showing
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Activity. A user-defined tooltip wins; otherwise a fixed "Enter ..." text is
    ''' used.
    ''' </summary>
    Public ReadOnly Property Activity_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("Activity")
            ' VB string equality treats Nothing as equal to "". If UserDefinedToolTip returns
            ' either one, the fallback applies: for example, with no user tooltip the result is
            ' "Enter Activity".
            If toolTip = "" Then
                toolTip = "Enter Activity"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid field. It has an _IsChecked companion and an empty-value rule in _Visible,
    ''' both of which depend on HasValue.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate1")>
    Public Property ActivityRate1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches give the same result as ItemModel.ActivityRate1 itself: the stored
                ' Guid, or an empty Guid? when the model has none.
                If ItemModel.ActivityRate1.HasValue Then
                    Return ItemModel.ActivityRate1
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, this one accepts Nothing, so assigning Nothing clears the
            ' value in the model.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate1
                If ChangePropertyValue(ItemModel.ActivityRate1, value, "ActivityRate1") Then
                    RaisePropertyChanged("ActivityRate1")
                    ' _Visible is re-raised because, under Auto in View mode, visibility flips
                    ' with HasValue. For example, clearing a set value makes ActivityRate1_Visible
                    ' go from True to False.
                    RaisePropertyChanged("ActivityRate1_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ActivityRate1", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text for ActivityRate1, taken from the user override or the language table.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate1", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRate1", "Activity Rate 1")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Boolean projection of ActivityRate1 for check-box style bindings. Its getter is simply
    ''' whether ActivityRate1 holds a value.
    ''' </summary>
    Public Property ActivityRate1_IsChecked As Boolean
        Get
            Return ActivityRate1.HasValue
        End Get
        Set(value As Boolean)
            ' The old state is read before the assignment below. That assignment goes through the
            ' ActivityRate1 setter, so the ActivityRate1 notifications, the Modified flags and
            ' ActivityRate1's own PropertyModified call all run before the _IsChecked
            ' notifications.
            Dim oldValue As Boolean = ActivityRate1.HasValue
            If value = False Then
                ActivityRate1 = Nothing
            Else
                ActivityRate1 = Nothing
            End If
            ' These notifications and the PropertyModified call run every time the setter is used,
            ' whether or not the state changed.
            RaisePropertyChanged("ActivityRate1_IsChecked")
            RaisePropertyChanged("ActivityRate1_Visible")
            PropertyModified("ActivityRate1_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for ActivityRate1. Hidden and Visible are absolute; Auto hides an unset value
    ''' only while viewing.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Example under Auto: in View mode with ActivityRate1 unset the result is
                    ' False, and with a Guid set it is True. In any other view mode the result is
                    ' True whatever the value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ActivityRate1.HasValue Then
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

    ''' <summary>
    ''' Tooltip for ActivityRate1, using the same empty-or-Nothing fallback as the other tooltips.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ActivityRate1")
            If toolTip = "" Then
                toolTip = "Enter ActivityRate1"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Text field paired with ActivityRate1. MaxLength:=500 is declared only on the attribute; the
    ''' setter does not check or trim the length.
    ''' </summary>
    <VSEditor("", "ActivityRate1Dsc", MaxLength:=500)>
    Public Property ActivityRate1Dsc As String
        Get
            ' In design mode a readable sample string is returned, so layouts can be judged
            ' without a model.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRate1Dsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRate1Dsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, with no flags and no events. To clear this
            ' text, assign "" instead.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ActivityRate1Dsc
                If ChangePropertyValue(ItemModel.ActivityRate1Dsc, value, "ActivityRate1Dsc") Then
                    RaisePropertyChanged("ActivityRate1Dsc")
                    ' _Visible is re-raised because, under Auto in View mode, an empty text hides
                    ' the field.
                    RaisePropertyChanged("ActivityRate1Dsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ActivityRate1Dsc", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ActivityRate1Dsc, taken from the user override or the language string keyed
    ''' "ActivityRate1Dsc".
    ''' </summary>
    Public ReadOnly Property ActivityRate1Dsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate1Dsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRate1Dsc", "Activity Rate ")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ActivityRate1Dsc; in View mode under Auto, an empty text hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityRate1Dsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats Nothing as "", so a missing model (getter returns Nothing)
                        ' and an empty description both hide the field here.
                        If ActivityRate1Dsc = "" Then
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

    ''' <summary>
    ''' Tooltip for ActivityRate1Dsc, falling back to "Enter ActivityRate1Dsc" when there is no user
    ''' text.
    ''' </summary>
    Public ReadOnly Property ActivityRate1Dsc_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ActivityRate1Dsc")
            If toolTip = "" Then
                toolTip = "Enter ActivityRate1Dsc"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Second nullable Guid field. It follows the same get, set, check and visibility rules as
    ''' ActivityRate1.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate2")>
    Public Property ActivityRate2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returns exactly what the model holds; an unset model value and a missing model
                ' both give an empty Guid?.
                If ItemModel.ActivityRate2.HasValue Then
                    Return ItemModel.ActivityRate2
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is a valid assignment here and clears the model value; only a missing model
            ' stops the write.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate2
                If ChangePropertyValue(ItemModel.ActivityRate2, value, "ActivityRate2") Then
                    RaisePropertyChanged("ActivityRate2")
                    ' Notifies _Visible because, under Auto in View mode, the field's visibility
                    ' follows whether ActivityRate2 holds a value.
                    RaisePropertyChanged("ActivityRate2_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ActivityRate2", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ActivityRate2, with "Activity Rate 2" as the text given to the language lookup.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate2", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRate2", "Activity Rate 2")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box projection of ActivityRate2; reading it is the same as ActivityRate2.HasValue.
    ''' </summary>
    Public Property ActivityRate2_IsChecked As Boolean
        Get
            Return ActivityRate2.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment goes through the ActivityRate2 setter, which runs its
            ' own flagging and PropertyModified before the notifications below.
            Dim oldValue As Boolean = ActivityRate2.HasValue
            If value = False Then
                ActivityRate2 = Nothing
            Else
                ActivityRate2 = Nothing
            End If
            RaisePropertyChanged("ActivityRate2_IsChecked")
            RaisePropertyChanged("ActivityRate2_Visible")
            PropertyModified("ActivityRate2_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for ActivityRate2. Under Auto in View mode it is False when the value is unset,
    ''' and True otherwise.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ActivityRate2.HasValue Then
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

    ''' <summary>
    ''' Tooltip for ActivityRate2; with no user tooltip the result is "Enter ActivityRate2".
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ActivityRate2")
            If toolTip = "" Then
                toolTip = "Enter ActivityRate2"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Text field paired with ActivityRate2. The 500-character limit lives only on the attribute
    ''' and is not enforced by the setter.
    ''' </summary>
    <VSEditor("", "ActivityRate2Dsc", MaxLength:=500)>
    Public Property ActivityRate2Dsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRate2Dsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRate2Dsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is a no-op, so bindings that push Nothing leave the model
            ' unchanged.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ActivityRate2Dsc
                If ChangePropertyValue(ItemModel.ActivityRate2Dsc, value, "ActivityRate2Dsc") Then
                    RaisePropertyChanged("ActivityRate2Dsc")
                    ' Keeps ActivityRate2Dsc_Visible in step with the text, because under Auto in
                    ' View mode an empty text hides the field.
                    RaisePropertyChanged("ActivityRate2Dsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ActivityRate2Dsc", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ActivityRate2Dsc, using the user override when UserGetLabelDsc reports one.
    ''' </summary>
    Public ReadOnly Property ActivityRate2Dsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate2Dsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRate2Dsc", "Activity Rate ")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ActivityRate2Dsc. Outside View mode, Auto always shows the field so that it
    ''' can be filled in.
    ''' </summary>
    Public ReadOnly Property ActivityRate2Dsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' True for both Nothing and "", because of VB string comparison rules.
                        If ActivityRate2Dsc = "" Then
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

    ''' <summary>
    ''' Tooltip for ActivityRate2Dsc, with the same fallback rule as the other tooltips.
    ''' </summary>
    Public ReadOnly Property ActivityRate2Dsc_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ActivityRate2Dsc")
            If toolTip = "" Then
                toolTip = "Enter ActivityRate2Dsc"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Third nullable Guid field, with behaviour identical to ActivityRate1 and ActivityRate2.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate3")>
    Public Property ActivityRate3 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Either branch returns the model's own nullable value unchanged.
                If ItemModel.ActivityRate3.HasValue Then
                    Return ItemModel.ActivityRate3
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' The write is skipped only when there is no model; a Nothing value goes through and
            ' clears the field.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate3
                If ChangePropertyValue(ItemModel.ActivityRate3, value, "ActivityRate3") Then
                    RaisePropertyChanged("ActivityRate3")
                    ' _Visible is raised together with the value because, under Auto in View mode,
                    ' the field's visibility depends on HasValue.
                    RaisePropertyChanged("ActivityRate3_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ActivityRate3", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ActivityRate3, using the user label if UserGetLabelDsc returns True.
    ''' </summary>
    Public ReadOnly Property ActivityRate3_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate3", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRate3", "Activity Rate 3")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box projection of ActivityRate3; reading it is the same as testing HasValue.
    ''' </summary>
    Public Property ActivityRate3_IsChecked As Boolean
        Get
            Return ActivityRate3.HasValue
        End Get
        Set(value As Boolean)
            ' Old check state, read before the ActivityRate3 setter runs and raises its own
            ' notifications and flags.
            Dim oldValue As Boolean = ActivityRate3.HasValue
            If value = False Then
                ActivityRate3 = Nothing
            Else
                ActivityRate3 = Nothing
            End If
            RaisePropertyChanged("ActivityRate3_IsChecked")
            RaisePropertyChanged("ActivityRate3_Visible")
            PropertyModified("ActivityRate3_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for ActivityRate3. In View mode under Auto an unset value is hidden; in edit-type
    ''' modes the field stays visible.
    ''' </summary>
    Public ReadOnly Property ActivityRate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ActivityRate3.HasValue Then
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

    ''' <summary>
    ''' Tooltip for ActivityRate3; empty or Nothing user text gives "Enter ActivityRate3".
    ''' </summary>
    Public ReadOnly Property ActivityRate3_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ActivityRate3")
            If toolTip = "" Then
                toolTip = "Enter ActivityRate3"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Text paired with ActivityRate3. MaxLength applies to the editor attribute only.
    ''' </summary>
    <VSEditor("", "ActivityRate3Dsc", MaxLength:=500)>
    Public Property ActivityRate3Dsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRate3Dsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRate3Dsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Requires both a non-Nothing value and a model; otherwise nothing happens.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ActivityRate3Dsc
                If ChangePropertyValue(ItemModel.ActivityRate3Dsc, value, "ActivityRate3Dsc") Then
                    RaisePropertyChanged("ActivityRate3Dsc")
                    ' Re-raises _Visible because an empty text changes the Auto result in View
                    ' mode.
                    RaisePropertyChanged("ActivityRate3Dsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ActivityRate3Dsc", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ActivityRate3Dsc, using the user override first.
    ''' </summary>
    Public ReadOnly Property ActivityRate3Dsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate3Dsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRate3Dsc", "Activity Rate ")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ActivityRate3Dsc: under Auto in View mode it is hidden when the text is
    ''' Nothing or "".
    ''' </summary>
    Public ReadOnly Property ActivityRate3Dsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ActivityRate3Dsc = "" Then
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

    ''' <summary>
    ''' Tooltip for ActivityRate3Dsc, with the shared fallback rule.
    ''' </summary>
    Public ReadOnly Property ActivityRate3Dsc_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ActivityRate3Dsc")
            If toolTip = "" Then
                toolTip = "Enter ActivityRate3Dsc"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Fourth nullable Guid field, with the same rules as the other ActivityRate fields.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate4")>
    Public Property ActivityRate4 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The HasValue test does not change the result; the model's value is passed
                ' through as it is.
                If ItemModel.ActivityRate4.HasValue Then
                    Return ItemModel.ActivityRate4
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' A Nothing value is allowed and clears the model value; the write is skipped only
            ' when ItemModel is missing.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate4
                If ChangePropertyValue(ItemModel.ActivityRate4, value, "ActivityRate4") Then
                    RaisePropertyChanged("ActivityRate4")
                    ' _Visible follows the value, so it is raised whenever ChangePropertyValue
                    ' reports a change.
                    RaisePropertyChanged("ActivityRate4_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ActivityRate4", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ActivityRate4, with the user label taking priority over the language string.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate4", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRate4", "Activity Rate 4")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box projection of ActivityRate4; the getter is HasValue.
    ''' </summary>
    Public Property ActivityRate4_IsChecked As Boolean
        Get
            Return ActivityRate4.HasValue
        End Get
        Set(value As Boolean)
            ' Read before the ActivityRate4 setter runs, so it reflects the state before this
            ' call.
            Dim oldValue As Boolean = ActivityRate4.HasValue
            If value = False Then
                ActivityRate4 = Nothing
            Else
                ActivityRate4 = Nothing
            End If
            RaisePropertyChanged("ActivityRate4_IsChecked")
            RaisePropertyChanged("ActivityRate4_Visible")
            PropertyModified("ActivityRate4_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for ActivityRate4; under Auto in View mode it is False only when no Guid is set.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ActivityRate4.HasValue Then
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

    ''' <summary>
    ''' Tooltip for ActivityRate4, falling back to "Enter ActivityRate4".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ActivityRate4")
            If toolTip = "" Then
                toolTip = "Enter ActivityRate4"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Text paired with ActivityRate4; the attribute declares at most 500 characters, but this code
    ''' does not check that.
    ''' </summary>
    <VSEditor("", "ActivityRate4Dsc", MaxLength:=500)>
    Public Property ActivityRate4Dsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRate4Dsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRate4Dsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is rejected silently; assign "" to empty the field.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ActivityRate4Dsc
                If ChangePropertyValue(ItemModel.ActivityRate4Dsc, value, "ActivityRate4Dsc") Then
                    RaisePropertyChanged("ActivityRate4Dsc")
                    ' Re-raises _Visible because the Auto rule in View mode tests for an empty
                    ' string.
                    RaisePropertyChanged("ActivityRate4Dsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ActivityRate4Dsc", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ActivityRate4Dsc, looked up under the key "ActivityRate4Dsc".
    ''' </summary>
    Public ReadOnly Property ActivityRate4Dsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate4Dsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRate4Dsc", "Activity Rate ")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ActivityRate4Dsc; the empty-text rule applies only under Auto in View mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate4Dsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ActivityRate4Dsc = "" Then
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

    ''' <summary>
    ''' Tooltip for ActivityRate4Dsc, using the shared fallback.
    ''' </summary>
    Public ReadOnly Property ActivityRate4Dsc_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ActivityRate4Dsc")
            If toolTip = "" Then
                toolTip = "Enter ActivityRate4Dsc"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference. It has the same get, set, check-box and visibility rules as the
    ''' ActivityRate fields.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the model's nullable value unchanged, whichever branch runs.
                If ItemModel.AdditionalInformationForm.HasValue Then
                    Return ItemModel.AdditionalInformationForm
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is a valid assignment and clears the reference; only a missing model blocks
            ' the write.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.AdditionalInformationForm
                If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    ' Raised with the value because, under Auto in View mode, visibility depends
                    ' on whether a Guid is set.
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("AdditionalInformationForm", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for AdditionalInformationForm, taken from the user override or the language table.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box projection of AdditionalInformationForm; the getter mirrors HasValue.
    ''' </summary>
    Public Property AdditionalInformationForm_IsChecked As Boolean
        Get
            Return AdditionalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            ' State before the assignment, which runs through the AdditionalInformationForm setter
            ' and its flagging first.
            Dim oldValue As Boolean = AdditionalInformationForm.HasValue
            If value = False Then
                AdditionalInformationForm = Nothing
            Else
                AdditionalInformationForm = Nothing
            End If
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            PropertyModified("AdditionalInformationForm_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for AdditionalInformationForm; under Auto, an unset value is hidden only in View
    ''' mode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AdditionalInformationForm.HasValue Then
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

    ''' <summary>
    ''' Tooltip for AdditionalInformationForm, with the usual fallback text.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("AdditionalInformationForm")
            If toolTip = "" Then
                toolTip = "Enter AdditionalInformationForm"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' String field whose attribute names tblContact, with a declared limit of 100 characters that
    ''' this setter does not check.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing does nothing; only a non-Nothing value reaches the model.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ContactName
                ' Only ContactName itself is notified on change.
                If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then
                    RaisePropertyChanged("ContactName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ContactName", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ContactName; the built-in English text is "Contact Name".
    ''' </summary>
    Public ReadOnly Property ContactName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ContactName", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ContactName; under Auto in View mode it is hidden when the name is Nothing or
    ''' "".
    ''' </summary>
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactName = "" Then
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

    ''' <summary>
    ''' Tooltip for ContactName, with "Enter ContactName" as the fallback.
    ''' </summary>
    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ContactName")
            If toolTip = "" Then
                toolTip = "Enter ContactName"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Long text field with a declared limit of 4000 characters on the attribute; the setter
    ''' applies no length check.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
    Public Property DescriptionDetail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DescriptionDetail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DescriptionDetail
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so bound editors that send Nothing leave the stored detail as it
            ' is.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DescriptionDetail
                If ChangePropertyValue(ItemModel.DescriptionDetail, value, "DescriptionDetail") Then
                    RaisePropertyChanged("DescriptionDetail")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("DescriptionDetail", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for DescriptionDetail, using the user override when there is one.
    ''' </summary>
    Public ReadOnly Property DescriptionDetail_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("DescriptionDetail", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for DescriptionDetail; under Auto in View mode an empty text hides the field.
    ''' </summary>
    Public ReadOnly Property DescriptionDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DescriptionDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If DescriptionDetail = "" Then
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

    ''' <summary>
    ''' Tooltip for DescriptionDetail, with the standard fallback.
    ''' </summary>
    Public ReadOnly Property DescriptionDetail_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("DescriptionDetail")
            If toolTip = "" Then
                toolTip = "Enter DescriptionDetail"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Contact first name with a declared limit of 30 characters; longer values pass through this
    ''' setter unchanged.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Writes only a non-Nothing value to an existing model.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.FirstName
                If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                    RaisePropertyChanged("FirstName")
                    ' Keeps FirstName_Visible current, because under Auto in View mode an empty
                    ' name hides the field.
                    RaisePropertyChanged("FirstName_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("FirstName", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for FirstName, looked up first in the user labels.
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("FirstName", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for FirstName: Hidden and Visible are absolute, and Auto hides an empty name only
    ''' while viewing.
    ''' </summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If FirstName = "" Then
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

    ''' <summary>
    ''' Tooltip for FirstName; no user text gives "Enter FirstName".
    ''' </summary>
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("FirstName")
            If toolTip = "" Then
                toolTip = "Enter FirstName"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag. Design mode and a missing model both read as False, the same as an unset flag
    ''' in a loaded model.
    ''' </summary>
    <VSEditor("tblProspectusItem", "HireAvailable")>
    Public Property HireAvailable As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.HireAvailable
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' A missing model drops the write; any Boolean value is accepted otherwise.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.HireAvailable
                ' Only HireAvailable is notified on change, because its visibility does not depend
                ' on its value.
                If ChangePropertyValue(ItemModel.HireAvailable, value, "HireAvailable") Then
                    RaisePropertyChanged("HireAvailable")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("HireAvailable", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for HireAvailable, using the user label when one is found.
    ''' </summary>
    Public ReadOnly Property HireAvailable_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("HireAvailable", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so Auto always shows this field, in every view mode.
    ''' </summary>
    Public ReadOnly Property HireAvailable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireAvailable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for HireAvailable, with "Enter HireAvailable" as the fallback.
    ''' </summary>
    Public ReadOnly Property HireAvailable_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("HireAvailable")
            If toolTip = "" Then
                toolTip = "Enter HireAvailable"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference for hire information, following the same nullable pattern as
    ''' AdditionalInformationForm.
    ''' </summary>
    <VSEditor("tblProspectusItem", "HireInformationForm")>
    Public Property HireInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The model's nullable value is returned unchanged by either branch.
                If ItemModel.HireInformationForm.HasValue Then
                    Return ItemModel.HireInformationForm
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing clears the value; the write is skipped only when there is no model.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.HireInformationForm
                If ChangePropertyValue(ItemModel.HireInformationForm, value, "HireInformationForm") Then
                    RaisePropertyChanged("HireInformationForm")
                    ' Raised with the value because the Auto rule in View mode reads HasValue.
                    RaisePropertyChanged("HireInformationForm_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("HireInformationForm", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for HireInformationForm, taken from the user override or the language table.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("HireInformationForm", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("HireInformationForm", "Hire Information Form")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box projection of HireInformationForm; reading it is the same as HasValue.
    ''' </summary>
    Public Property HireInformationForm_IsChecked As Boolean
        Get
            Return HireInformationForm.HasValue
        End Get
        Set(value As Boolean)
            ' Taken before the HireInformationForm setter runs, so PropertyModified receives the
            ' state from before this call.
            Dim oldValue As Boolean = HireInformationForm.HasValue
            If value = False Then
                HireInformationForm = Nothing
            Else
                HireInformationForm = Nothing
            End If
            RaisePropertyChanged("HireInformationForm_IsChecked")
            RaisePropertyChanged("HireInformationForm_Visible")
            PropertyModified("HireInformationForm_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for HireInformationForm; under Auto in View mode it is False when no Guid is set.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not HireInformationForm.HasValue Then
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

    ''' <summary>
    ''' Tooltip for HireInformationForm, with the usual fallback.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("HireInformationForm")
            If toolTip = "" Then
                toolTip = "Enter HireInformationForm"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Contact last name with a 30-character limit declared on the attribute only.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Ignores Nothing; "" is the way to blank the field.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.LastName
                If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    RaisePropertyChanged("LastName")
                    ' Notifies LastName_Visible because the Auto rule in View mode hides an empty
                    ' name.
                    RaisePropertyChanged("LastName_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("LastName", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for LastName, with "Last Name" as the built-in text.
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("LastName", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for LastName; for example, under Auto in View mode with LastName "" the result is
    ''' False, and in any other mode it is True.
    ''' </summary>
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If LastName = "" Then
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

    ''' <summary>
    ''' Tooltip for LastName, falling back to "Enter LastName".
    ''' </summary>
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("LastName")
            If toolTip = "" Then
                toolTip = "Enter LastName"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid field. Like Activity, it reads as the Guid default when there is no model
    ''' and has no _IsChecked or empty-value rule.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ProspectusItem")>
    Public Property ProspectusItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ProspectusItem
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' A missing model drops the write; otherwise the value goes through
            ' ChangePropertyValue like every other field.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ProspectusItem
                If ChangePropertyValue(ItemModel.ProspectusItem, value, "ProspectusItem") Then
                    RaisePropertyChanged("ProspectusItem")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ProspectusItem", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ProspectusItem, taken from the user label or the language lookup.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ProspectusItem", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' No value test: under Auto this field is visible in all view modes.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ProspectusItem, with "Enter ProspectusItem" as the fallback.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ProspectusItem")
            If toolTip = "" Then
                toolTip = "Enter ProspectusItem"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag. It reads False in design mode and when no model is present.
    ''' </summary>
    <VSEditor("tblProspectusItem", "RequestCurrentLevel")>
    Public Property RequestCurrentLevel As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestCurrentLevel
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Any Boolean is accepted when a model exists; otherwise nothing happens.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequestCurrentLevel
                If ChangePropertyValue(ItemModel.RequestCurrentLevel, value, "RequestCurrentLevel") Then
                    RaisePropertyChanged("RequestCurrentLevel")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("RequestCurrentLevel", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for RequestCurrentLevel, taken from the user override or the language table.
    ''' </summary>
    Public ReadOnly Property RequestCurrentLevel_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("RequestCurrentLevel", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("RequestCurrentLevel", "Request Current Level")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Auto always shows this Boolean field, because it has no empty state.
    ''' </summary>
    Public ReadOnly Property RequestCurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestCurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for RequestCurrentLevel, with the standard fallback.
    ''' </summary>
    Public ReadOnly Property RequestCurrentLevel_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("RequestCurrentLevel")
            If toolTip = "" Then
                toolTip = "Enter RequestCurrentLevel"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid field. Without a model it yields the Guid default value rather than a null
    ''' reference.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Without a model the write is dropped; with one, it follows the shared
            ' flag-and-report sequence.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ServiceType
                If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ServiceType", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ServiceType, with "Service Type" as the built-in text.
    ''' </summary>
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Auto maps to visible regardless of view mode, because no value test applies.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ServiceType, falling back to "Enter ServiceType".
    ''' </summary>
    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ServiceType")
            If toolTip = "" Then
                toolTip = "Enter ServiceType"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid field with the full nullable pattern: pass-through getter, check-box
    ''' projection and a HasValue-based Auto rule.
    ''' </summary>
    <VSEditor("tblProspectusItem", "TeacherID")>
    Public Property TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The model's nullable value comes back unchanged whichever branch is taken.
                If ItemModel.TeacherID.HasValue Then
                    Return ItemModel.TeacherID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the stored Guid when a model exists.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.TeacherID
                If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                    RaisePropertyChanged("TeacherID")
                    ' _Visible is raised because, under Auto in View mode, the field hides once
                    ' TeacherID has no value.
                    RaisePropertyChanged("TeacherID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("TeacherID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for TeacherID, taken from the user override or the language string.
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TeacherID", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box projection of TeacherID; the getter is TeacherID.HasValue.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the TeacherID setter runs, so it shows the state before this
            ' assignment.
            Dim oldValue As Boolean = TeacherID.HasValue
            If value = False Then
                TeacherID = Nothing
            Else
                TeacherID = Nothing
            End If
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified("TeacherID_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for TeacherID; under Auto in View mode an unset value is hidden.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not TeacherID.HasValue Then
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

    ''' <summary>
    ''' Tooltip for TeacherID, with "Enter TeacherID" as the fallback.
    ''' </summary>
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("TeacherID")
            If toolTip = "" Then
                toolTip = "Enter TeacherID"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Title text with a declared limit of 200 characters on the attribute; the setter passes any
    ''' non-Nothing string through.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=200)>
    Public Property Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Title
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing leaves both the model and all flags untouched.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Title
                If ChangePropertyValue(ItemModel.Title, value, "Title") Then
                    RaisePropertyChanged("Title")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Title", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for Title; the key and the built-in text are both "Title".
    ''' </summary>
    Public ReadOnly Property Title_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("Title", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Title; under Auto in View mode a Nothing or empty title is hidden.
    ''' </summary>
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Title = "" Then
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

    ''' <summary>
    ''' Tooltip for Title, with the shared empty-or-Nothing fallback.
    ''' </summary>
    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("Title")
            If toolTip = "" Then
                toolTip = "Enter Title"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Contact town with a declared limit of 50 characters; the setter does not check the length.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public Property Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Town
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Writes only a non-Nothing value into an existing model.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Town
                If ChangePropertyValue(ItemModel.Town, value, "Town") Then
                    RaisePropertyChanged("Town")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Town", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for Town, from the user label or the language table.
    ''' </summary>
    Public ReadOnly Property Town_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("Town", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Town; under Auto, an empty town is hidden only in View mode.
    ''' </summary>
    Public ReadOnly Property Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Town = "" Then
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

    ''' <summary>
    ''' Tooltip for Town, falling back to "Enter Town".
    ''' </summary>
    Public ReadOnly Property Town_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("Town")
            If toolTip = "" Then
                toolTip = "Enter Town"
            End If
            Return toolTip
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Creates an item for the given collection. Attach decides whether the item joins the
    ''' collection's VmList and whether later edits flag the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As ProspectusItem_SelectByVenueViewModelCollection, Attach As Boolean)

        ' In design mode neither the collection link nor Attached is set, so ParentCollection and
        ' Attached keep whatever defaults the base class gives them.
        If Bootstrapper.IsDesignMode = False Then

            ParentListCollection = ParentCollection
            ' Attached is recorded from the argument, and every property setter reads it before
            ' touching ParentCollection.Modified.
            Me.Attached = Attach

            ' The item adds itself to VmList, so the caller must not add it again, or it would
            ' appear twice.
            If Attach = True Then
                'attach the ViewModel to the ParentCollection
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' Set in both modes, after the optional attach and before the initialisation calls below.
        ItemTypeDsc = "ProspectusItem_SelectByVenues"

        'initialise the (user-designed) ViewModel
        InitialiseViewModel()

        'define the user-designed ToolBar
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Each read builds a new item with its own new collection and an empty model, so two reads
    ''' never return the same instance.
    ''' </summary>
    Public Shared ReadOnly Property ProspectusItem_SelectByVenueViewModel_DesignMode As ProspectusItem_SelectByVenueViewModel
        Get

            ' Attach is True, but the constructor uses it only outside design mode. Outside design
            ' mode, this item joins the new collection's VmList.
            Dim vm As ProspectusItem_SelectByVenueViewModel = New ProspectusItem_SelectByVenueViewModel(New ProspectusItem_SelectByVenueViewModelCollection, True)

            Dim model As New ProspectusItem_SelectByVenueModel

            ' The empty model is assigned after the constructor has run, so InitialiseViewModel
            ' and DefineMenuToolBar ran before any model was set on this instance.
            vm.ItemModelBase = model
            Return vm

        End Get
    End Property

#End Region

#Region "IUpdateable - ViewModel"

    ''' <summary>
    ''' Resolves the updateable parent through the owning collection rather than storing its own
    ''' reference, so it follows whatever the collection reports.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' With no collection there is no parent to report, so the result is Nothing rather
            ' than an exception.
            If ParentCollection Is Nothing Then

                Return Nothing
            Else


                ' Delegates to the collection, so every item in one collection reports that
                ' collection's ParentUpdateableViewModel.
                Return ParentCollection.ParentUpdateableViewModel

            End If
        End Get
    End Property


    ''' <summary>
    ''' Resolves the container view model through the owning collection, in the same way as
    ''' ParentUpdateableViewModel.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Returns Nothing when the item has no collection, for example when the base class
            ' leaves ParentListCollection empty in design mode.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property


#End Region

End Class
#End Region

#Region "ViewModelCollection"

#End Region
